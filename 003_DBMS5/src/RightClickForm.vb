' Lets the user build a right-click menu by moving entries between two owner-drawn lists: lstALL
' shows every available tool, and lstSelected shows the menu being edited. The caller sets
' RightClickMenu to an array of command indices before the form first activates, and on that
' activation both lists are filled. Dragging from lstALL copies an entry into lstSelected,
' dragging inside lstSelected reorders it, and dragging from lstSelected onto lstALL removes it.
' While dragging, DragOver draws a red line where the drop will land. OK writes the list back into
' RightClickMenu, which the caller reads after the form hides.
Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Windows.Forms.MdiClient

Public Class RightClickForm
Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the lists from being refilled, and the user's edits from being lost, each time the
    ''' form regains focus.
    ''' </summary>
    Dim FirstActivate As Boolean = True

    ''' <summary>
    ''' A drop-marker line and whether it is on screen now. It is erased by redrawing it in the
    ''' list's background color.
    ''' </summary>
    Private Structure LINE_STRUCT
        Dim X As Integer
        Dim Y As Integer
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim IsDrawn As Boolean
    End Structure
    ''' <summary>
    ''' The list where the current drag started. The DragDrop handlers use it to decide whether to
    ''' copy, reorder or remove.
    ''' </summary>
    Dim DroppedFrom As ListBox
    Dim mRightClickMenu() As Integer
    ''' <summary>
    ''' Set when a drag from lstSelected starts or enters lstSelected. lstALL_DragDrop removes an
    ''' item only while it is set.
    ''' </summary>
    Dim DraggingFile As Boolean = False
    ''' <summary>
    ''' The insertion index the drop line is drawn for. The line is redrawn only when this changes,
    ''' which avoids flicker on every DragOver.
    ''' </summary>
    Dim DragIndex As Integer
    Dim MouseIsDown As Integer
    ''' <summary>
    ''' Where the button went down in lstSelected. It is the origin for the drag threshold in
    ''' lstSelected_MouseMove.
    ''' </summary>
    Dim MouseDownPoint As Point
    Dim DropLine As LINE_STRUCT

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property RightClickMenu() As Integer()
        Get
            Return mRightClickMenu
        End Get
        Set(ByVal Value As Integer())
            mRightClickMenu = Value
        End Set
    End Property

    Private Sub RightClickForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
    End Sub

    ''' <summary>
    ''' RightClickMenu must already be set. A For Each over Nothing throws, and that error reaches
    ''' HandleError.
    ''' </summary>
    Private Sub RightClickForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If FirstActivate = True Then
            FirstActivate = False
            Try

                'Populate  All Menu with default list of menu objects:
                lstALL.Items.Clear()
                Dim X As FLContextMenuItem
                Dim OopsIndex As Integer
                For Each OopsIndex In RightClickContextObj.AllToolsCollection
                    ' Only positive indices become entries, so a 0 placeholder in either
                    ' collection is skipped.
                    If OopsIndex > 0 Then
                        X = New FLContextMenuItem(OopsIndex)
                        lstALL.Items.Add(X)
                    End If
                Next

                'Populate the Selected list with current Right-Click Menu:
                lstSelected.Items.Clear()
                For Each OopsIndex In Me.mRightClickMenu
                    If OopsIndex > 0 Then
                        X = New FLContextMenuItem(OopsIndex)
                        lstSelected.Items.Add(X)
                    End If
                Next
            Catch ex As Exception
                Call HandleError(True, ex, "", "RightClickForm_Activated")
            End Try
        End If
    End Sub

    Private Sub lstALL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstALL.MouseDown
        If lstALL.SelectedIndex < 0 Then Exit Sub
        DroppedFrom = lstALL
        ' Starts the drag at once on a press in lstALL. There is no movement threshold here, since
        ' this list is only copied from.
        lstALL.DoDragDrop(lstALL.Items(lstALL.SelectedIndex).ToString(), DragDropEffects.Copy Or DragDropEffects.Move)
    End Sub

    Private Sub lstSelected_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSelected.MouseDown
        If lstSelected.SelectedIndex < 0 Then Exit Sub
        MouseDownPoint.X = e.X
        MouseDownPoint.Y = e.Y
        DroppedFrom = lstSelected
    End Sub

    Private Sub lstSelected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSelected.MouseMove
        ' A drag starts only after the pointer moves more than 3 pixels on either axis. A plain
        ' click therefore still just selects an item.
        If (e.Button = MouseButtons.Left) AndAlso (lstSelected.SelectedIndex >= 0) AndAlso _
            ((System.Math.Abs(MouseDownPoint.X - e.X) > 3) Or (System.Math.Abs(MouseDownPoint.Y - e.Y) > 3)) Then
            MouseDownPoint.Y = e.Y
            DraggingFile = True
            ' DoDragDrop does not return until the drop or cancel is finished.
            lstSelected.DoDragDrop(lstSelected.Items(lstSelected.SelectedIndex).ToString(), DragDropEffects.Copy Or DragDropEffects.Move)
        End If
    End Sub

    Private Sub lstSelected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSelected.MouseUp

    End Sub


    Private Sub lstSelected_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSelected.DragEnter
        ' Accepting all effects lets both copies from lstALL and moves within lstSelected be
        ' dropped here.
        e.Effect = DragDropEffects.All
        DraggingFile = True
    End Sub

    Private Sub lstSelected_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.DragLeave
        ' Erases the marker when the drag leaves, so no stale line stays on the list.
        If DropLine.IsDrawn Then
            Using g As Graphics = lstSelected.CreateGraphics, ErasePen As New Pen(lstSelected.BackColor)
                g.DrawLine(ErasePen, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
            End Using
            DropLine.IsDrawn = False
        End If
    End Sub

    Private Sub lstALL_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstALL.DragEnter
        ' Lets lstALL accept a drop, which lstALL_DragDrop turns into a removal from lstSelected.
        e.Effect = DragDropEffects.All
    End Sub


    Private Sub lstSelected_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSelected.DragOver
        Dim TempPoint As Point
        Dim TempIndex As Integer
        Dim R As Rectangle
        Dim MyG As Graphics

        TempPoint = lstSelected.PointToClient(Cursor.Position)
        TempIndex = lstSelected.IndexFromPoint(TempPoint)
        ' An empty list or a miss gives insertion index 0. IndexFromPoint reports
        ' ListBox.NoMatches, a value above 65000, when the cursor is past the last item; that case
        ' means "append".
        If TempIndex = -1 Or lstSelected.Items.Count = 0 Then
            TempIndex = 0
        ElseIf TempIndex > 65000 Then
            TempIndex = lstSelected.Items.Count
        Else
            R = lstSelected.GetItemRectangle(TempIndex)
            ' In the lower part past an item's rectangle, the target becomes the slot after it.
            If TempPoint.Y > R.Y + R.Height Then
                TempIndex = TempIndex + 1
            End If

        End If
        If TempIndex <> DragIndex Then
            MyG = lstSelected.CreateGraphics()
            'Clean up old line:
            DragIndex = TempIndex

            If DropLine.IsDrawn Then
                Using OldPen As New Pen(lstSelected.BackColor)
                    MyG.DrawLine(OldPen, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
                End Using
                DropLine.IsDrawn = False
            End If

            'An empty list has no item to mark:
            If lstSelected.Items.Count = 0 Then
                MyG.Dispose()
                Exit Sub
            End If

            'Draw New Line:
            If DragIndex > lstSelected.Items.Count - 1 Then
                DragIndex = lstSelected.Items.Count
                R = lstSelected.GetItemRectangle(DragIndex - 1)
                DropLine.X = R.X
                DropLine.Y = R.Y + R.Height
                DropLine.X2 = R.X + R.Width
                DropLine.Y2 = R.Y + R.Height
            Else
                ' Otherwise the line goes along the top edge of the target item, which marks
                ' "insert before".
                R = lstSelected.GetItemRectangle(DragIndex)
                DropLine.X = R.X
                DropLine.Y = R.Y
                DropLine.X2 = R.X + R.Width
                DropLine.Y2 = R.Y
            End If
            MyG.DrawLine(Pens.Red, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
            DropLine.IsDrawn = True
            MyG.Dispose()

        End If
    End Sub

    Private Sub lstSelected_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSelected.DragDrop
        Try
            Dim TempPoint As Point
            Dim TempIndex As Integer
            Dim R As Rectangle
            DraggingFile = False
            ' e.X and e.Y are screen coordinates, so they are converted before hit-testing.
            TempPoint = lstSelected.PointToClient(New Point(e.X, e.Y))
            TempIndex = lstSelected.IndexFromPoint(TempPoint)
            If TempIndex > 65000 Then TempIndex = -1

            If DroppedFrom Is lstALL Then
                ' A copy from lstALL is appended on a miss or an empty list, and also below an
                ' item's rectangle. Otherwise it is inserted before the item under the cursor.
                If TempIndex = -1 Or lstSelected.Items.Count = 0 Then
                    lstSelected.Items.Add(lstALL.Items(lstALL.SelectedIndex))
                Else
                    R = lstSelected.GetItemRectangle(TempIndex)
                    If TempPoint.Y > R.Y + R.Height Then
                        lstSelected.Items.Add(lstALL.Items(lstALL.SelectedIndex))
                    Else
                        lstSelected.Items.Insert(TempIndex, lstALL.Items(lstALL.SelectedIndex))
                    End If

                End If
            Else
                If TempIndex = -1 Then
                    'Insert failure just returns to selected list:
                    lstSelected.Items.Add(lstSelected.Items(lstSelected.SelectedIndex))
                    lstSelected.Items.Remove(lstSelected.Items(lstSelected.SelectedIndex))
                Else
                    'We did not leave lstSelected, so the item is just moving within lstSelected:
                    Dim CC As FLContextMenuItem
                    'Store the item we are moving:
                    CC = CType(lstSelected.Items(lstSelected.SelectedIndex), FLContextMenuItem)
                    ' Moving down, the insert goes first and Remove then drops the earlier
                    ' original. Example: A,B,C,D with A dropped on C gives A,B,A,C,D, then
                    ' B,A,C,D. Moving up, the remove goes first: D dropped on B gives A,D,B,C.
                    If TempIndex > lstSelected.SelectedIndex Then
                        lstSelected.Items.Insert(TempIndex, CC)
                        lstSelected.Items.Remove(CC)
                    Else
                        lstSelected.Items.Remove(CC)
                        lstSelected.Items.Insert(TempIndex, CC)
                    End If
                End If
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "lstSelected_DragDrop")
        End Try

    End Sub
    Private Sub lstALL_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstALL.DragDrop
        ' Dropping a lstSelected entry onto lstALL deletes it from the menu. lstALL itself is
        ' never changed.
        If DraggingFile = True And DroppedFrom Is lstSelected And lstSelected.SelectedIndex >= 0 Then
            lstSelected.Items.Remove(lstSelected.Items(lstSelected.SelectedIndex))

            DraggingFile = False
        End If

    End Sub

    Private Sub lst_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstSelected.DrawItem, lstALL.DrawItem
        Try
            ' DrawItem can fire with index -1, for example for an empty list, and there is nothing
            ' to draw then.
            If e.Index < 0 Then Exit Sub 'Skip until fully initialized.
            Dim lb As ListBox = DirectCast(sender, ListBox)
            Dim MenuItem As FLContextMenuItem = CType(lb.Items(e.Index), FLContextMenuItem)
            e.DrawBackground()


            ' The icon is drawn at x=3 from the main form's button image list, only when the item
            ' has one. The text always starts at x=23, so entries line up with or without an icon.
            If MenuItem.ImageIndex >= 0 Then
                e.Graphics.DrawImage(frmMain.Ilist_Buttons.Images.Item(MenuItem.ImageIndex), 3, e.Bounds.Y)
            End If
            e.Graphics.DrawString(MenuItem.DisplayStr, e.Font, Brushes.Black, 23, e.Bounds.Y + 2)

            e.DrawFocusRectangle()
        Catch ex As Exception
            Call HandleError(True, ex, "", "lst_DrawItem")
        End Try
    End Sub

    Private Sub RightClickForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws a one-pixel frame just outside each list.
        e.Graphics.DrawRectangle(Pens.CornflowerBlue, lstALL.Left - 1, lstALL.Top - 1, lstALL.Width + 1, lstALL.Height + 1)
        e.Graphics.DrawRectangle(Pens.CornflowerBlue, lstSelected.Left - 1, lstSelected.Top - 1, lstSelected.Width + 1, lstSelected.Height + 1)
    End Sub

    ''' <summary>
    ''' Rebuilds the array from the list order. Slot 0 stays 0 and entries start at index 1: three
    ''' items give {0, a, b, c}. The load loop skips values that are not positive, so the
    ''' placeholder never shows up as an entry.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'OK, we loop through our list, reading:
        ReDim mRightClickMenu(0)

        Dim Y As Integer
        Dim X As FLContextMenuItem

        For Y = 0 To lstSelected.Items.Count - 1
            ReDim Preserve mRightClickMenu(UBound(mRightClickMenu) + 1)
            X = DirectCast(lstSelected.Items(Y), FLContextMenuItem)
            mRightClickMenu(UBound(mRightClickMenu)) = X.CommandIndex

        Next Y



        DialogResult = System.Windows.Forms.DialogResult.OK
        ' The form is hidden and not closed, so the caller can still read RightClickMenu and
        ' DialogResult.
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Leaves RightClickMenu unchanged, so the caller keeps its old menu.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Replaces the selection with RightClickContextObj's default tools. It uses the same
    ''' positive-index filter as the first load.
    ''' </summary>
    Private Sub btnResoreDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResoreDefaults.Click
        Try
            'Restore the Right-Click Context Menu:
            lstSelected.Items.Clear()
            Dim X As FLContextMenuItem
            Dim Y As Integer
            For Each Y In RightClickContextObj.DefaultToolsCollection
                If Y > 0 Then
                    X = New FLContextMenuItem(Y)
                    lstSelected.Items.Add(X)
                End If
            Next
            ' Lets the list repaint before the handler returns.
            Application.DoEvents()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Empties the menu being edited. Nothing is written back until OK.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        lstSelected.Items.Clear()
    End Sub

    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged
        ' Remove is usable only while an entry is selected.
        If lstSelected.SelectedIndex > -1 Then
            btnRemove.Enabled = True
        Else
            btnRemove.Enabled = False
        End If
    End Sub

    Private Sub lstSelected_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lstSelected.QueryContinueDrag
        ' Only writes a debug trace. The drag continues or ends as the system decides.
        Debug.WriteLine("End Drag")
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If lstSelected.SelectedIndex > -1 Then
            lstSelected.Items.Remove(lstSelected.Items(lstSelected.SelectedIndex))
        End If
    End Sub
End Class
