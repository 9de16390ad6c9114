' Lets the user build an ordered list of fields by moving items between lstALL (available) and
' lstSelected (chosen). Items move by drag and drop, by the Remove, Clear and All buttons, and by
' dragging within lstSelected to reorder it, with a red line showing where the item will land. The
' caller sets Tag before the form is first activated, and Tag picks the Export, Import, Report or
' AdvancedSearch layout. In Report mode the buttons hand work to the object set through
' ReportObject, and the chosen sort field is drawn in red. OK and Cancel only hide the form, so
' the caller can still read SelectedItemsChanged and both lists afterwards.
Option Strict On
Public Class DBMS_ImportExportForm
    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag keeps the layout setup in
    ''' Form_Activated to the first activation only.
    ''' </summary>
    Dim FirstActivate As Boolean = True
    ''' <summary>
    ''' Both lists carry only the item text in a drag, so this records which list the drag started
    ''' from. lstSelected_DragDrop uses it to choose between adding from lstALL and reordering
    ''' within lstSelected.
    ''' </summary>
    Dim DroppedFrom As ListBox
    ''' <summary>
    ''' Set when a drag starts in lstSelected or enters it. lstALL_DragDrop needs it set before it
    ''' will move an item back.
    ''' </summary>
    Dim DraggingFile As Boolean = False
    ''' <summary>
    ''' Insertion index the red marker was last drawn for. lstSelected_DragOver redraws only when
    ''' the computed index differs from this value.
    ''' </summary>
    Dim DragIndex As Integer
    Dim MouseIsDown As Integer
    ''' <summary>
    ''' Where the mouse was pressed in lstSelected, so that lstSelected_MouseMove starts a drag only
    ''' after the pointer has moved more than 3 pixels.
    ''' </summary>
    Dim MouseDownPoint As Point
    ''' <summary>
    ''' Coordinates of the red marker now on screen. The marker is erased by drawing the same line
    ''' again in the list's background colour.
    ''' </summary>
    Dim DropLine As LINE_STRUCT

    ''' <summary>
    ''' Set by every path that changes lstSelected and cleared on first activation, so the caller
    ''' can tell whether the user changed the selection.
    ''' </summary>
    Private mSelectedListChanged As Boolean = False
    Private mReportObject As DBMS_ReportClass
    ''' <summary>
    ''' Text of the item chosen as the sort field. lst_DrawItem compares it with each item's text,
    ''' and the remove paths compare it with a Field_Info Name.
    ''' </summary>
    Private mSortField As String

    ''' <summary>
    ''' Every report button handler calls this object directly, so it must be set before the form is
    ''' shown in Report mode.
    ''' </summary>
    Public Property ReportObject() As DBMS_ReportClass
        Get
            Return mReportObject
        End Get
        Set(ByVal Value As DBMS_ReportClass)
            mReportObject = Value
        End Set
    End Property

    Public ReadOnly Property SelectedItemsChanged() As Boolean
        Get
            Return mSelectedListChanged
        End Get

    End Property

    ''' <summary>
    ''' Endpoints of the insertion marker, plus whether it is currently drawn.
    ''' </summary>
    Private Structure LINE_STRUCT
        Dim X As Integer
        Dim Y As Integer
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim IsDrawn As Boolean
    End Structure
#Region "Form handlers"
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
    End Sub

    ''' <summary>
    ''' If Tag is Nothing, ToString throws and the empty Catch leaves the designer layout as it is.
    ''' AdvancedSearch only hides pnlMiddle and shrinks the form, and it leaves both panels as
    ''' designed.
    ''' </summary>
    Private Sub Form_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If FirstActivate Then
            FirstActivate = False

            mSelectedListChanged = False
            Try
                Select Case Me.Tag.ToString
                    Case "Export"
                        pnlReport.Visible = False
                        pnlImportExport.Visible = True
                        pnlImportExport.Dock = DockStyle.Fill
                        Me.Height = 395
                    Case "Import"
                        pnlReport.Visible = False
                        pnlImportExport.Visible = True
                        pnlImportExport.Dock = DockStyle.Fill
                        Me.Height = 395
                    Case "Report"
                        pnlReport.Visible = True
                        pnlImportExport.Visible = False
                        pnlReport.Dock = DockStyle.Fill
                        Me.Height = 430
                        btnOK.Text = "Run Report"
                        CheckButtons()
                    Case "AdvancedSearch"
                        pnlMiddle.Visible = False
                        Me.Height = 315
                End Select
            Catch ex As Exception


            End Try


        End If

    End Sub

    ''' <summary>
    ''' The drag starts at once on press, with no movement threshold. DoDragDrop returns only after
    ''' the drop, so DroppedFrom tells the drop handlers the source.
    ''' </summary>
    Private Sub lstALL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstALL.MouseDown
        If lstALL.SelectedIndex >= 0 Then
            DroppedFrom = lstALL
            lstALL.DoDragDrop(lstALL.Items(lstALL.SelectedIndex).ToString, DragDropEffects.Copy Or DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>
    ''' Only records the press point and the source list. lstSelected_MouseMove starts the actual
    ''' drag once the pointer has moved far enough.
    ''' </summary>
    Private Sub lstSelected_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSelected.MouseDown


        If lstSelected.SelectedIndex >= 0 Then
            MouseDownPoint.X = e.X
            MouseDownPoint.Y = e.Y
            DroppedFrom = lstSelected
        End If

    End Sub

    ''' <summary>
    ''' Example: a press at (10,20) and the left button held at (14,20) gives an X distance of 4,
    ''' which is over 3, so the drag starts. A move to (12,22) starts nothing.
    ''' </summary>
    Private Sub lstSelected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSelected.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso lstSelected.SelectedIndex >= 0 Then
            If (Math.Abs(MouseDownPoint.X - e.X) > 3) Or (Math.Abs(MouseDownPoint.Y - e.Y) > 3) Then

                MouseDownPoint.Y = e.Y
                DraggingFile = True
                lstSelected.DoDragDrop(lstSelected.Items(lstSelected.SelectedIndex).ToString, DragDropEffects.Copy Or DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub lstSelected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSelected.MouseUp
    End Sub

    ''' <summary>
    ''' Accepts any effect so that drops from either list are allowed here.
    ''' </summary>
    Private Sub lstSelected_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSelected.DragEnter
        e.Effect = DragDropEffects.All
        DraggingFile = True
    End Sub

    ''' <summary>
    ''' Removes the marker when the drag leaves, so no red line is left behind.
    ''' </summary>
    Private Sub lstSelected_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.DragLeave
        If DropLine.IsDrawn Then
            Using g As Graphics = lstSelected.CreateGraphics, ErasePen As New Pen(lstSelected.BackColor)
                g.DrawLine(ErasePen, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
            End Using
            DropLine.IsDrawn = False
        End If
    End Sub

    Private Sub lstALL_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstALL.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Works out the index the dragged item would be inserted at, and moves the red marker when
    ''' that index changes.
    ''' </summary>
    Private Sub lstSelected_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSelected.DragOver
        Dim p As Point
        Dim rect As Rectangle
        Dim LineGraphic As Graphics
        Dim nDragIndex As Integer

        p = lstSelected.PointToClient(Cursor.Position)
        nDragIndex = lstSelected.IndexFromPoint(p)

        ' No item under the cursor, or an empty list, means insert at the top. A value above 65000
        ' is treated as past the end.
        If (nDragIndex = -1) Or (lstSelected.Items.Count = 0) Then
            nDragIndex = 0
        ElseIf nDragIndex > 65000 Then
            nDragIndex = lstSelected.Items.Count
        Else

            rect = lstSelected.GetItemRectangle(nDragIndex)

            ' If the item returned lies wholly above the cursor, the insertion point is after it.
            If p.Y > (rect.Y + rect.Height) Then
                nDragIndex = nDragIndex + 1
            End If

        End If

        ' No marker is drawn in an empty list.
        If nDragIndex <> DragIndex AndAlso lstSelected.Items.Count > 0 Then
            LineGraphic = lstSelected.CreateGraphics

            DragIndex = nDragIndex
            If DropLine.IsDrawn Then
                Using ErasePen As New Pen(lstSelected.BackColor)
                    LineGraphic.DrawLine(ErasePen, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
                End Using
            End If

            ' Past the last item, the line goes under the bottom edge of the last item. Otherwise
            ' it sits on the top edge of the target item, meaning "insert before this one".
            If DragIndex > lstSelected.Items.Count - 1 Then
                DragIndex = lstSelected.Items.Count
                rect = lstSelected.GetItemRectangle(DragIndex - 1)
                DropLine.X = rect.X
                DropLine.Y = rect.Y + rect.Height
                DropLine.X2 = rect.X + rect.Width
                DropLine.Y2 = rect.Y + rect.Height
            Else
                rect = lstSelected.GetItemRectangle(DragIndex)
                DropLine.X = rect.X
                DropLine.Y = rect.Y
                DropLine.X2 = rect.X + rect.Width
                DropLine.Y2 = rect.Y
            End If

            Using MarkerPen As New Pen(Color.Red)
                LineGraphic.DrawLine(MarkerPen, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
            End Using
            DropLine.IsDrawn = True
            LineGraphic.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Items.Remove removes the first matching entry, so each path here adds or inserts the copy
    ''' first and then removes the original. Any exception is swallowed, leaving the lists as they
    ''' were at that point.
    ''' </summary>
    Private Sub lstSelected_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSelected.DragDrop
        Dim p As Point
        Try


            Dim rect As Rectangle
            Dim nNewDragIndex As Integer
            Dim o As Object

            DraggingFile = False

            p = lstSelected.PointToClient(New Point(e.X, e.Y))

            nNewDragIndex = lstSelected.IndexFromPoint(p)

            ' From lstALL, the item is appended when the drop is below every item or the list is
            ' empty. Otherwise it goes before the item under the cursor, and then it leaves
            ' lstALL.
            If DroppedFrom Is lstALL Then

                'Just insert goodfile into its new list position
                If (nNewDragIndex = -1) Or (lstSelected.Items.Count = 0) Then
                    lstSelected.Items.Add(lstALL.Items(lstALL.SelectedIndex))
                Else
                    rect = lstSelected.GetItemRectangle(nNewDragIndex)

                    If p.Y > (rect.Y + rect.Height) Then
                        lstSelected.Items.Add(lstALL.Items(lstALL.SelectedIndex))
                    Else
                        lstSelected.Items.Insert(nNewDragIndex, lstALL.Items(lstALL.SelectedIndex))
                    End If
                End If

                lstALL.Items.Remove(lstALL.Items(lstALL.SelectedIndex))
            Else

                ' With no item under the drop point, the item is added at the end. The following
                ' Remove drops the earlier original, so only the copy at the end remains.
                If (nNewDragIndex = -1) Then
                    'Just insert goodfile into its new list position

                    lstSelected.Items.Add(lstSelected.Items(lstSelected.SelectedIndex))

                    lstSelected.Items.Remove(lstSelected.Items(lstSelected.SelectedIndex))
                Else

                    o = lstSelected.Items(lstSelected.SelectedIndex)
                    ' Moving down: for [A,B,C,D] with A dropped on C (index 2), the insert gives
                    ' [A,B,A,C,D] and the Remove takes the first A, giving [B,A,C,D]. A lands just
                    ' above C.
                    If nNewDragIndex > lstSelected.SelectedIndex Then
                        rect = lstSelected.GetItemRectangle(nNewDragIndex)

                        If p.Y > (rect.Y + rect.Height) Then
                            lstSelected.Items.Add(o)
                        Else
                            lstSelected.Items.Insert(nNewDragIndex, o)
                        End If

                        lstSelected.Items.Remove(o)
                    Else
                        ' Moving up: the item is removed first so the target index still points at
                        ' the intended item, and the item is inserted before it.
                        lstSelected.Items.Remove(o)
                        lstSelected.Items.Insert(nNewDragIndex, o)
                    End If
                End If
            End If
            CheckButtons()
            mSelectedListChanged = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Acts only on drags that started in lstSelected. The item is appended to the end of lstALL.
    ''' </summary>
    Private Sub lstALL_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstALL.DragDrop
        If DraggingFile And DroppedFrom Is lstSelected And lstSelected.SelectedIndex >= 0 Then
            lstALL.Items.Add(lstSelected.Items(lstSelected.SelectedIndex))
            ' In Report mode the items are expected to be Field_Info, and removing the sort field
            ' clears the sort.
            If Me.Tag.ToString = "Report" Then
                If mSortField = DirectCast(lstSelected.Items(lstSelected.SelectedIndex), DBMS_ReportClass.Field_Info).Name Then
                    mSortField = ""
                    btnSort.Text = "Set Sort Order"
                End If
            End If
            lstSelected.Items.Remove(lstSelected.Items(lstSelected.SelectedIndex))
            DraggingFile = False
            mSelectedListChanged = True
            CheckButtons()
        End If
    End Sub

    ''' <summary>
    ''' Draws each item itself so that the sort field shows in red. e.Index is -1 when there is
    ''' nothing to draw, for example in an empty list.
    ''' </summary>
    Private Sub lst_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstALL.DrawItem, lstSelected.DrawItem
        Dim BColor As Color
        Try
            If e.Index >= 0 Then
                Dim myList As ListBox = CType(sender, ListBox)
                e.DrawBackground()
                If myList.Items(e.Index).ToString = mSortField Then
                    BColor = Color.Red
                Else
                    BColor = Color.Black
                End If
                Using TextBrush As New SolidBrush(BColor)
                    e.Graphics.DrawString(myList.Items(e.Index).ToString, e.Font, TextBrush, 2, e.Bounds.Y + 2)
                End Using
                e.DrawFocusRectangle()
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "lst_DrawItem")
        End Try
    End Sub


    ''' <summary>
    ''' Draws a one-pixel frame just outside each list box.
    ''' </summary>
    Private Sub RightClickForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using FramePen As New Pen(Color.CornflowerBlue)
            e.Graphics.DrawRectangle(FramePen, lstALL.Left - 1, lstALL.Top - 1, lstALL.Width + 1, lstALL.Height + 1)
            e.Graphics.DrawRectangle(FramePen, lstSelected.Left - 1, lstSelected.Top - 1, lstSelected.Width + 1, lstSelected.Height + 1)
        End Using

    End Sub


#End Region
#Region "Button handlers"

    ''' <summary>
    ''' Hides rather than closes, so the instance and its lists stay readable after the dialog
    ''' returns.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Walks backwards so that removing an entry does not shift the items not yet visited. Each
    ''' item goes back to the end of lstALL, which reverses their order there.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim X As Integer
        For X = lstSelected.Items.Count - 1 To 0 Step -1

            lstALL.Items.Add(lstSelected.Items(X))
            lstSelected.Items.Remove(lstSelected.Items(X))
            mSortField = ""
            btnSort.Text = "Set Sort Order"

        Next
        mSelectedListChanged = True
        btnSort.Enabled = False
        btnColumnWidths.Enabled = False
        btnAll.Enabled = True
        CheckButtons()

    End Sub

    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged
        CheckButtons()
    End Sub

    Private Sub lstSelected_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lstSelected.QueryContinueDrag
    End Sub

    ''' <summary>
    ''' Same move as dropping onto lstALL, but with no drag state needed.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If lstSelected.SelectedIndex > -1 Then
            lstALL.Items.Add(lstSelected.Items(lstSelected.SelectedIndex))
            If Me.Tag.ToString = "Report" Then
                If mSortField = DirectCast(lstSelected.Items(lstSelected.SelectedIndex), DBMS_ReportClass.Field_Info).Name Then
                    mSortField = ""
                    btnSort.Text = "Set Sort Order"
                End If
            End If
            lstSelected.Items.Remove(lstSelected.Items(lstSelected.SelectedIndex))
            mSelectedListChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Comma-delimited with quotes fixes the delimiter, so the delimiter combo and its label are
    ''' disabled.
    ''' </summary>
    Private Sub rdoDelimiter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSelectedDelimiterQuotes.CheckedChanged, _
                                                                                                         rdoSelectedDelimiterNoQuotes.CheckedChanged, _
                                                                                                         rdoCommaDelimitedQuotes.CheckedChanged
        If rdoCommaDelimitedQuotes.Checked Then
            cboDilimeter.Enabled = False
            Label1.Enabled = False
        Else
            cboDilimeter.Enabled = True
            Label1.Enabled = True
        End If
    End Sub

    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        mReportObject.GetFilter()
    End Sub

    ''' <summary>
    ''' Stores the item's text, and lst_DrawItem then draws that item in red.
    ''' </summary>
    Private Sub btnSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSort.Click
        If lstSelected.SelectedIndex > -1 Then
            mSortField = lstSelected.SelectedItem.ToString
            btnSort.Text = "Sort on: " & mSortField
        End If
    End Sub

    Private Sub lstSelected_ValueMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.ValueMemberChanged

    End Sub

    Private Sub btnColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnWidths.Click
        mReportObject.SetColumnWidths()

    End Sub

    Private Sub btnOpenReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenReport.Click
        mReportObject.OpenReportDialog()

    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        mReportObject.RunReportFromForm(True)

    End Sub

    Private Sub btnPageProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageProperties.Click
        mReportObject.SetPageProperties()

    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        mReportObject.SetFont()

    End Sub

    Private Sub btnHeaderFooter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderFooter.Click
        mReportObject.SetHeaderFooter()

    End Sub

    Private Sub btnSaveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveReport.Click
        mReportObject.SaveReportDialog()
    End Sub

#End Region

    ''' <summary>
    ''' With an empty lstSelected, nothing can be sorted, previewed, saved or confirmed. btnRemove
    ''' is left in whatever state it was in.
    ''' </summary>
    Public Sub CheckButtons()
        If lstSelected.Items.Count = 0 Then
            btnSort.Enabled = False
            btnColumnWidths.Enabled = False
            btnPreview.Enabled = False
            btnSaveReport.Enabled = False
            btnOK.Enabled = False
        Else
            btnColumnWidths.Enabled = True
            btnPreview.Enabled = True
            btnSaveReport.Enabled = True
            btnOK.Enabled = True
            If lstSelected.SelectedIndex > -1 Then
                btnRemove.Enabled = True
                btnSort.Enabled = True
            Else
                btnRemove.Enabled = False
                btnSort.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when lstSelected is empty, so no item ends up in both lists. Items keep their
    ''' lstALL order.
    ''' </summary>
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        Dim X As Integer
        If lstSelected.Items.Count <= 0 Then
            For X = 0 To lstALL.Items.Count - 1

                lstSelected.Items.Add(lstALL.Items(X))
                mSortField = ""
                btnSort.Text = "Set Sort Order"
            Next
            lstALL.Items.Clear()
            btnAll.Enabled = False
            mSelectedListChanged = True
            CheckButtons()
        End If
    End Sub

End Class
