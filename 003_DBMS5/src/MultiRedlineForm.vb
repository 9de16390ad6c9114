' Shows the redline reference files that FLAPI reports for gChannel and lets the user change, add,
' remove and save them. The load loop walks the references with GetFirstRedlineReference and
' GetNextRedlineReference, labels the first one as master, ticks each item whose status kind 1 is
' 1, and shows the file whose status kind 2 is 1 in txtCurrentFile. Every tick change on an item
' goes through ListView1_ItemCheck, which writes status kind 1 back to FLAPI. The batch buttons
' set SuppressRedraw around their loops so that SendFLCommand 103 is sent once at the end rather
' than once per item.
Imports DBMS_Main.FLAPI

Public Class MultiRedlineForm

    ''' <summary>
    ''' Stays True until the load loop ends, so that ItemCheck ignores any Checked values set while
    ''' the list is being filled and writes no status back to FLAPI.
    ''' </summary>
    Dim InFormLoad As Boolean = True
    ''' <summary>
    ''' When True, ItemCheck still writes the status but skips command 103. For example, hiding
    ''' three selected items gives three SetRedlineFileStatus calls and one SendFLCommand instead of
    ''' three.
    ''' </summary>
    Dim SuppressRedraw As Boolean = False

    Private Sub MultiRedlineForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor

        Dim file As String
        Dim isMasterFile As Boolean = True

        Me.ListView1.View = View.List

        Dim refName As New Text.StringBuilder(256)

        Dim tempitem As ListViewItem

        ' A return of 0 or less ends the walk, so if there are no references the list stays empty
        ' and txtCurrentFile keeps its existing text.
        Dim rc As Integer = FLAPI.GetFirstRedlineReference(gChannel, Nothing, refName)

        Do While rc > 0

            file = refName.ToString

            tempitem = New ListViewItem
            tempitem.Tag = file
            ' Only the first reference returned gets the master label, because isMasterFile is
            ' cleared after the first item is added.
            If isMasterFile Then
                tempitem.Text = "[Master] - " & file
            Else
                tempitem.Text = file
            End If

            If FLAPI.GetRedlineFileStatus(gChannel, file, 1, "") = 1 Then
                tempitem.Checked = True
            Else
                tempitem.Checked = False
            End If

            Me.ListView1.Items.Add(tempitem)

            isMasterFile = False
            ' If more than one file reports status kind 2 as 1, the last one enumerated ends up in
            ' txtCurrentFile.
            If FLAPI.GetRedlineFileStatus(gChannel, file, 2, "") = 1 Then
                Me.txtCurrentFile.Text = file
            End If

            refName.Length = 0       '//  reinitialize string to zero length
            rc = FLAPI.GetNextRedlineReference(gChannel, refName)
        Loop

        ' From here on, every tick change is pushed to FLAPI by ListView1_ItemCheck.
        InFormLoad = False

    End Sub


    Private Sub MultiRedlineForm_Paint(ByVal sender As System.Object, ByVal _
                                       e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws a frame one pixel outside the list on every side.
        e.Graphics.DrawRectangle(Pens.CornflowerBlue, ListView1.Left - 1, _
                                 ListView1.Top - 1, ListView1.Width + 1, _
                                 ListView1.Height + 1)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        ' All buttons start disabled and are enabled again from the selection. For example,
        ' selecting items 0 and 2 enables Visible and Invisible, but not Make Current, which needs
        ' exactly one item, and not Remove, because item 0 (the master) is selected.
        Me.btnInvisible.Enabled = False
        Me.btnVisible.Enabled = False
        Me.btnMakeCurrent.Enabled = False
        Me.btnRemove.Enabled = False

        If Me.ListView1.SelectedItems.Count > 0 Then
            Me.btnInvisible.Enabled = True
            Me.btnVisible.Enabled = True
            If Me.ListView1.SelectedItems.Count = 1 Then
                Me.btnMakeCurrent.Enabled = True
            End If
            If Me.ListView1.Items(0).Selected = False Then
                Me.btnRemove.Enabled = True
            End If
        End If
        Me.ListView1.Focus()
    End Sub

    Private Sub btnMakeCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeCurrent.Click
        If Me.ListView1.SelectedItems.Count = 1 Then
            ' Sets status kind 2 of the selected file to 1, the same status the load loop reads to
            ' fill txtCurrentFile.
            FLAPI.SetRedlineFileStatus(gChannel, CStr(Me.ListView1.SelectedItems(0).Tag), 2, 1, "")
            Me.txtCurrentFile.Text = CStr(Me.ListView1.SelectedItems(0).Tag)
            ' Checking the item fires ItemCheck, which makes the new editable file visible and
            ' redraws it. An item that is already checked raises no ItemCheck, so it is redrawn here.
            If Me.ListView1.SelectedItems(0).Checked Then
                FLAPI.SendFLCommand(gChannel, 103, 0)
            Else
                Me.ListView1.SelectedItems(0).Checked = True
            End If
        End If
        Me.ListView1.Focus()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If Me.ListView1.SelectedItems.Count > 0 Then
            SuppressRedraw = True
            Dim i As Integer
            ' Runs backwards because removing an item also drops it from SelectedItems. With two
            ' selected, i=1 removes the second and i=0 still refers to the first.
            For i = Me.ListView1.SelectedItems.Count - 1 To 0 Step -1
                FLAPI.RemoveRedlineReference(gChannel, CStr(Me.ListView1.SelectedItems(i).Tag), 0)
                Me.ListView1.Items.Remove(Me.ListView1.SelectedItems(i))
            Next
            ' Sends the command once, after every selected reference is gone.
            FLAPI.SendFLCommand(gChannel, 103, 0)
            SuppressRedraw = False
        End If
        Me.ListView1.Focus()
    End Sub

    Private Sub btnInvisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvisible.Click
        If Me.ListView1.SelectedItems.Count > 0 Then
            SuppressRedraw = True
            Dim i As Integer
            For i = 0 To Me.ListView1.SelectedItems.Count - 1
                ' Each change raises ItemCheck, which writes status 0; SuppressRedraw keeps it
                ' from sending the command per item.
                Me.ListView1.SelectedItems(i).Checked = False
            Next
            FLAPI.SendFLCommand(gChannel, 103, 0)
            SuppressRedraw = False
        End If
        Me.ListView1.Focus()
    End Sub

    Private Sub btnVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVisible.Click
        If Me.ListView1.SelectedItems.Count > 0 Then
            SuppressRedraw = True
            Dim i As Integer
            For i = 0 To Me.ListView1.SelectedItems.Count - 1
                Me.ListView1.SelectedItems(i).Checked = True
            Next
            FLAPI.SendFLCommand(gChannel, 103, 0)
            SuppressRedraw = False
        End If
        Me.ListView1.Focus()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        FLAPI.SaveRedlineReferencesToFile(gChannel)
        Me.ListView1.Focus()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim dlg As New OpenFileDialog

        Dim fileref As New Text.StringBuilder(256)

        ' Fills fileref with the folder FLAPI reports, which is used below as the dialog's
        ' starting folder.
        FLAPI.GetRedlinePath(gChannel, fileref)

        dlg.Filter = "Redline Files|*.red"
        dlg.FilterIndex = 1
        dlg.InitialDirectory = fileref.ToString
        dlg.Multiselect = False
        dlg.Title = "Add Redline Reference File"
        dlg.CheckFileExists = True

        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim tempitem As New ListViewItem
            tempitem.Text = dlg.FileName
            tempitem.Tag = dlg.FileName
            Me.ListView1.Items.Add(tempitem)
            ' The reference is added before the item is ticked, so the status write in ItemCheck
            ' names a file FLAPI already holds. Because InFormLoad and SuppressRedraw are both
            ' False here, ticking sets status kind 1 and sends command 103.
            FLAPI.AddRedlineReference(gChannel, dlg.FileName, 0)
            tempitem.Checked = True
        End If

        Me.ListView1.Focus()
    End Sub

    Private Sub ListView1_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        If InFormLoad = False Then
            ' NewValue is the state the item is about to take; Items(e.Index).Checked still holds
            ' the old value during this event.
            If e.NewValue = CheckState.Checked Then
                FLAPI.SetRedlineFileStatus(gChannel, CStr(Me.ListView1.Items(e.Index).Tag), 1, 1, "")
            Else
                FLAPI.SetRedlineFileStatus(gChannel, CStr(Me.ListView1.Items(e.Index).Tag), 1, 0, "")
            End If

            If Not SuppressRedraw Then
                FLAPI.SendFLCommand(gChannel, 103, 0)
            End If
            Me.ListView1.Focus()
        End If
    End Sub


End Class
