''' <summary>
''' Edits the extension-to-background-colour exceptions held in the shared FL_BG_Exceptions array.
''' Load copies that array into an owner-drawn list of BG_Exception objects; Add and Edit gather
''' colours through frmAddBackgroundException and change only the list. Only OK writes the list back
''' into the array and calls SetFLBackgroundColor, so Cancel discards every change. DrawItem renders
''' each entry as extension, colour swatch and colour label.
''' </summary>
Public Class frmBackgroundColor

    Private Sub frmBackgroundColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Me.Icon = Module1.frmMain.Icon
        Me.BackColor = FormBackgroundColor
        ' Slot 0 of the array is not used; entries start at index 1, matching how btnOK_Click
        ' rebuilds it.
        For i = 1 To UBound(FL_BG_Exceptions)
            ListBox1.Items.Add(FL_BG_Exceptions(i))
        Next i

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim Frm As New frmAddBackgroundException
        Try
            If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Frm.txtExtension.Text <> "" Then
                    AddToListFromForm(Frm)
                End If
            End If
            Frm.Close()
            Frm.Dispose()
        Catch ex As Exception
            HandleError(True, ex, "", "btnAdd_Click")
        End Try

    End Sub

    Private Sub AddToListFromForm(ByVal frm As frmAddBackgroundException)
        ' Input is normalised to upper case with a leading dot, so "jpg" becomes ".JPG"; an
        ' extension already in the list is added again as a separate entry.
        Dim Ext As String = UCase(frm.txtExtension.Text)
        Dim BgEx As BG_Exception
        If Not Ext.StartsWith(".") Then
            Ext = "." & Ext
        End If
        BgEx = New BG_Exception(Ext, frm.CurrentColorIndex, frm.CurrentColor)
        ListBox1.Items.Add(BgEx)
        ListBox1.Refresh()
    End Sub
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then
            btnEdit.Enabled = True
            btnRemove.Enabled = True
        Else
            btnEdit.Enabled = False
            btnRemove.Enabled = False
        End If
    End Sub

    Private Sub ListBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem
        ' DrawItem can be raised with index -1, for example when the list is empty.
        If e.Index < 0 Then Return
        Try
            Dim BG As BG_Exception = ListBox1.Items(e.Index)
            Dim hm As Integer
            e.DrawBackground()
            Dim f As Font = e.Font
            Using fb As New SolidBrush(e.ForeColor), cb As New SolidBrush(BG.Color), p As New Pen(Color.Black)
                e.Graphics.DrawString(BG.Extension, f, fb, e.Bounds.X + 1, e.Bounds.Y + 2) 'text
                e.Graphics.DrawString(BG.ColorString, f, fb, e.Bounds.X + 100, e.Bounds.Y + 2) 'text
                ' Centres the 12-pixel swatch vertically: height 16 gives 2; height 17 gives 2.5,
                ' which the Integer conversion rounds to even, 2.
                hm = (e.Bounds.Height - 12) / 2
                ' The swatch sits at a fixed x of 80, not offset by Bounds.X, between the
                ' extension text at +1 and the colour label at +100.
                e.Graphics.FillRectangle(cb, 80, e.Bounds.Y + hm, 12, 12) 'color
                e.Graphics.DrawRectangle(p, 80, e.Bounds.Y + hm, 12, 12) 'color outline
            End Using
            e.DrawFocusRectangle()
        Catch ex As Exception
            HandleError(True, ex, "", "ListBox1_DrawItem")
        End Try

    End Sub
    Private Sub frmBackgroundColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws a one-pixel frame just outside the list box.
        e.Graphics.DrawRectangle(Pens.CornflowerBlue, ListBox1.Left - 1, ListBox1.Top - 1, ListBox1.Width + 1, ListBox1.Height + 1) 'listbox border
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Integer
        Dim LenBGE As Integer
        ' Clearing to a single empty slot 0 and appending each item at UBound+1 gives, for n list
        ' items, an array 0..n with entries in list order.
        ReDim FL_BG_Exceptions(0)
        For i = 0 To ListBox1.Items.Count - 1
            LenBGE = UBound(FL_BG_Exceptions)
            ReDim Preserve FL_BG_Exceptions(LenBGE + 1)
            FL_BG_Exceptions(LenBGE + 1) = ListBox1.Items(i)
        Next i
        SetFLBackgroundColor()
        Me.Close()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If ListBox1.SelectedIndex > -1 Then
            Dim Frm As New frmAddBackgroundException
            Dim BGX As BG_Exception
            BGX = ListBox1.SelectedItem
            Frm.txtExtension.Text = BGX.Extension
            ' The extension is locked so an edit changes only the colour.
            Frm.txtExtension.Enabled = False
            Frm.CurrentColorIndex = BGX.ColorIndex
            Frm.CurrentColor = BGX.Color
            If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The selected item is replaced by a new object with the new colour, and Refresh
                ' redraws it.
                ListBox1.Items(ListBox1.SelectedIndex) = New BG_Exception(BGX.Extension, Frm.CurrentColorIndex, Frm.CurrentColor)
                ListBox1.Refresh()
            End If
            Frm.Close()
            Frm.Dispose()
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If ListBox1.SelectedIndex > -1 Then
            ListBox1.Items.Remove(ListBox1.SelectedItem)
        End If
    End Sub

End Class
