''' <summary>
''' Manages a data panel that can be pinned into a docked area or auto-hidden as a thin strip that
''' slides up over the form. When it is pinned, mParentPanel fills mDockedPanel at mExpandedHeight
''' and the splitter resizes it. When it is unpinned, mDockedPanel shrinks to a 26-pixel strip, and
''' a MouseEnter on the trigger control calls ExpandPanel. ExpandPanel moves mParentPanel onto the
''' form and starts two timers: a 9 ms timer grows the panel upward in 25-pixel steps, and a 300 ms
''' timer collapses it once the mouse leaves. Dragging the top edge of the expanded panel, or moving
''' the splitter, updates the shared mExpandedHeight.
''' </summary>
Public Class DataTableClass

    ''' <summary>
    ''' Set by PinPanel and UnPinPanel themselves, so both the constructor and the Pinned setter
    ''' leave it consistent with the layout.
    ''' </summary>
    Private mIsPinned As Boolean
    ''' <summary>
    ''' The content panel. It is reparented between mDockedPanel (pinned or collapsed) and
    ''' mParentForm (expanded); after a collapse it stays on the form until it is pinned again.
    ''' </summary>
    Private mParentPanel As Panel
    Private mDockedPanel As Panel
    Private mParentForm As Form
    Private mSplitter As Splitter
    ''' <summary>
    ''' True only while the unpinned panel floats expanded over the form; it gates the hover timer,
    ''' the sizing drag and a second call to ExpandPanel.
    ''' </summary>
    Private mIsExpanded As Boolean
    ''' <summary>
    ''' Shared height used by PinPanel, by the expand animation as its target, and by the drag and
    ''' splitter handlers, which overwrite it.
    ''' </summary>
    Private mExpandedHeight As Integer = 200
    ''' <summary>
    ''' Hover check every 300 ms that collapses the expanded panel when the pointer leaves it.
    ''' </summary>
    Private mTimer As Timer
    ''' <summary>
    ''' Animation timer that steps the panel height every 9 ms until it reaches mExpandedHeight.
    ''' </summary>
    Private mAutomationTimer As Timer
    ''' <summary>
    ''' Current animation height; it goes back to 0 when the animation ends or the panel collapses.
    ''' </summary>
    Private mIncrPanelHeight As Integer
    ''' <summary>
    ''' True between a mouse-down in the top grab zone and the next mouse-up; while it is set,
    ''' MouseMove resizes the panel and the hover timer does nothing.
    ''' </summary>
    Private mIsSizing As Boolean = False

    ''' <summary>
    ''' Both timers start disabled. The layout method is called directly, not through the Pinned
    ''' property, because the setter does nothing when the value equals the initial mIsPinned of
    ''' False.
    ''' </summary>
    Public Sub New(ByVal Parent As Panel, ByVal DockedPanel As Panel, ByVal ThisSplitter As Splitter, ByVal ParentForm As Form, Optional ByVal Pinned As Boolean = True)
        mParentPanel = Parent
        mDockedPanel = DockedPanel
        mParentForm = ParentForm
        mSplitter = ThisSplitter
        mTimer = New Timer
        mAutomationTimer = New Timer
        With mTimer
            .Enabled = False
            .Interval = 300
        End With
        With mAutomationTimer
            .Enabled = False
            .Interval = 9
        End With

        AddHandler mParentPanel.MouseDown, AddressOf ParentPanel_MouseDown
        AddHandler mParentPanel.MouseUp, AddressOf ParentPanel_MouseUp
        AddHandler mParentPanel.MouseMove, AddressOf ParentPanel_MouseMove
        AddHandler mTimer.Tick, AddressOf Timer_Tick
        AddHandler mAutomationTimer.Tick, AddressOf AutomationTimer_Tick
        AddHandler mParentPanel.MouseEnter, AddressOf ParentPanel_MouseEnter
        AddHandler mSplitter.SplitterMoved, AddressOf Splitter_SplitterMoved

        If Pinned Then
            PinPanel()
        Else
            UnPinPanel()
        End If

    End Sub

    Public WriteOnly Property ControlToTriggerExpand As Control
        Set(ByVal value As Control)
            ' Each assignment adds one more MouseEnter handler; controls assigned earlier keep
            ' theirs.
            AddHandler value.MouseEnter, AddressOf Control_MouseEnter
        End Set
    End Property

    Public Property ExpandedHeight As Integer
        Get
            Return mExpandedHeight
        End Get
        Set(ByVal value As Integer)
            ' A new value does not resize anything now; it is used at the next pin or the next
            ' expand animation.
            mExpandedHeight = value
        End Set
    End Property

    Public Property Pinned() As Boolean
        Get
            Return mIsPinned
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the current value does nothing, so the layout is rebuilt only when the
            ' state actually flips.
            If mIsPinned <> Value Then
                mIsPinned = Value
                If mIsPinned Then
                    PinPanel()
                Else
                    UnPinPanel()
                End If
            End If
        End Set
    End Property

#Region "Private Methods"

    Private Sub PinPanel()
        '====================================
        '===== Action required when pinning
        '=====
        '===== Invoked by Pinned = True
        '====================================
        Try
            DebugOutput("Pinning Panel")
            With mDockedPanel
                ' The pinned height is the shared expanded height, 200 by default or the last
                ' dragged or splitter height.
                If (.Height <> mExpandedHeight) Then
                    DebugOutput("Pinning Panel: Changing mDockedPanel.width")
                    .Height = mExpandedHeight
                End If
                .Visible = True
            End With
            ' The splitter is usable only while pinned; its SplitterMoved handler copies the new
            ' docked height back into mExpandedHeight.
            mSplitter.Enabled = True
            mSplitter.Height = 4
            With mParentPanel
                ' Moves the content back into the docked area even if an earlier expand left it on
                ' the form.
                .Parent = mDockedPanel
                .Dock = DockStyle.Fill
                .DockPadding.Top = 0
                .Visible = True
            End With
            mIsPinned = True
            mIsExpanded = False
            ' Pinning stops the hover timer so a pinned panel is never collapsed.
            mTimer.Enabled = False

        Catch ex As Exception
            HandleError(True, ex, "", "DataTableClass.PinPanel")
        End Try

    End Sub

    Private Sub UnPinPanel()
        '=======================================
        '===== Action required when UnPinning
        '=====
        '===== Invoked by Pinned = False
        '=======================================
        Try
            DebugOutput("DataTableClass Un-Pinning Panel")
            ' Height of the collapsed strip that stays visible while unpinned.
            Dim Height As Integer = 26
            With mDockedPanel
                If (.Height <> Height) Then
                    DebugOutput("Un-Pinning Panel: Changing mDockedPanel.height ")
                    .Height = Height
                End If
                .Visible = True
            End With
            ' A 1-pixel, disabled splitter keeps the user from resizing the collapsed strip.
            mSplitter.Height = 1
            mSplitter.Enabled = False
            With mParentPanel
                .Parent = mDockedPanel
                .Dock = DockStyle.Fill
                .Visible = True
            End With
            mIsPinned = False
            ' Leaves the panel in the collapsed state, with mIsExpanded False and the hover timer
            ' off.
            HidePanel()
        Catch ex As Exception
            HandleError(True, ex, "", "DataTableClass.UnPinPanel")
        End Try

    End Sub

    Private Sub HidePanel()
        '======================================================
        '===== Action required when hiding expanded panel
        '====================================================== 
        Try
            DebugOutput("DataTableClass Hiding Panel")
            ' Snaps the panel back onto the docked strip's bounds; its parent is not changed, so
            ' after an expand it remains on the form, sized over the strip.
            With mParentPanel
                ' check that size and location are equivalent to mDockedPanel
                ' only change them when they differ
                If Not (.Size.Equals(mDockedPanel.Size)) Then
                    DebugOutput("Hiding Data Panel - changing mDockedPanel.Size")
                    .Size = mDockedPanel.Size
                End If
                If Not (.Location.Equals(mDockedPanel.Location)) Then
                    DebugOutput("Hiding Data Panel - changing mDockedPanel.location")
                    .Location = mDockedPanel.Location
                End If
                .BringToFront()
                .DockPadding.Top = 0
            End With
            mIsExpanded = False
            mTimer.Enabled = False
            ' Processes pending window messages before returning so the collapse is handled right
            ' away.
            Application.DoEvents()

        Catch ex As Exception
            HandleError(True, ex, "", "DataTableClass.HidePanel")
        End Try

    End Sub

#End Region

#Region "protected Methods"

    Public Sub ExpandPanel(Optional ByVal ForcedOpen As Boolean = False)
        '================================================
        '===== Action required Expanding the panel
        '================================================
        Try
            DebugOutput("DataTableClass Expanding panel")
            ' Does nothing while pinned or while already expanded.
            If Not mIsPinned Then
                ' no-op if already expanded
                If Not mIsExpanded Then

                    With mParentPanel
                        ' The panel is reparented onto the form only the first time; later expands
                        ' reuse that parent.
                        If (Not Object.ReferenceEquals(.Parent, mParentForm)) Then
                            ' we are not working with the parent form yet, so lets change it 
                            .Parent = mParentForm
                            .Dock = DockStyle.None
                        End If

                        ' The expanded panel starts at the strip's bounds, and the animation timer
                        ' then grows it upward from there.
                        .Location = mDockedPanel.Location
                        .Height = mDockedPanel.Height
                        .Top = mDockedPanel.Top
                        .Width = mDockedPanel.Width

                        ' Leaves a 5-pixel band at the top, matching the band where Timer_Tick
                        ' shows the resize cursor.
                        .DockPadding.Top = 5
                        .BringToFront()

                        If (ForcedOpen) Then
                            ' Moves the pointer to 5,5 inside the panel so the first hover check
                            ' finds it inside and does not collapse the panel at once.
                            Cursor.Position = .PointToScreen(New Point(5, 5))
                        End If
                    End With
                    mIsExpanded = True
                    ' Both timers start together: one animates the height and the other watches
                    ' for the pointer leaving.
                    mAutomationTimer.Enabled = True
                    mTimer.Enabled = True
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DataTableClass.ExpandPanel")
        End Try

    End Sub
#End Region

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        '==========================================
        '===== Checks if mouse pointer is within
        '===== Expanded Data Table space 
        '==========================================
        Try
            ' While collapsed or while a drag resize is in progress, the pointer position is
            ' ignored.
            If (Not mIsExpanded Or mIsSizing) Then
                DebugOutput("DataTableClass.Timer_Tick: Exit sub")
                Exit Sub
            End If

            Dim ptMousePos As New Point
            ' determine the current location of the mouse with respect to the parentForm 
            ptMousePos = mParentForm.PointToClient(Control.MousePosition)

            Dim IsOffTab As Boolean = False

            ' Only the right, top and bottom edges are tested; a pointer to the left of the panel
            ' counts as inside.
            If (ptMousePos.X > (mParentPanel.Location.X + mParentPanel.Width)) Then
                'x greater than width
                IsOffTab = True
                DebugOutput("x is outside: " & CStr(ptMousePos.X))
                DebugOutput("mParentPanel.Width: " & CStr(mParentPanel.Width))
            ElseIf (ptMousePos.Y < mParentPanel.Location.Y) Then
                'y less than top
                IsOffTab = True
                DebugOutput("y is less")
            ElseIf (ptMousePos.Y > (mParentPanel.Location.Y + mParentPanel.Height)) Then
                'y is greater than bottom
                IsOffTab = True
                DebugOutput("y is greater")
            End If

            DebugOutput("IsOffTab = " & CStr(IsOffTab))

            ' Leaving the panel stops any running animation, resets its step and collapses the
            ' panel.
            If IsOffTab Then
                mAutomationTimer.Enabled = False
                mIncrPanelHeight = 0
                HidePanel()
                mParentPanel.Cursor = Cursors.Default
            ElseIf (ptMousePos.Y >= mParentPanel.Top And ptMousePos.Y < (mParentPanel.Top + 5)) Then
                mParentPanel.Cursor = Cursors.SizeNS
                DebugOutput("Cursor = SizeNS")
            Else
                mParentPanel.Cursor = Cursors.Default
                DebugOutput("Cursor = Default")
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DataTableClass.Timer_Tick")
            Return
        End Try
    End Sub

    Private Sub AutomationTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        '============================================================
        '===== Steps the panel height for the expanding animation
        '============================================================
        Try

            DebugOutput("AutomationTimer_Tick")
            ' With the default height of 200, ticks set heights 0, 25, 50 and so on up to 175, and
            ' the ninth tick sets 200 exactly and stops the timer.
            If mIncrPanelHeight < mExpandedHeight Then
                With mParentPanel
                    .Height = mIncrPanelHeight
                    ' The bottom edge stays pinned to the strip's bottom, so the panel grows
                    ' upward.
                    .Top = mDockedPanel.Top + mDockedPanel.Height - .Height
                End With
                mIncrPanelHeight = mIncrPanelHeight + 25
            Else
                mParentPanel.Height = mExpandedHeight
                mParentPanel.Top = mDockedPanel.Top + mDockedPanel.Height - mParentPanel.Height
                mIncrPanelHeight = 0
                ' Stops the timer that raised this tick, which is mAutomationTimer.
                CType(sender, Timer).Enabled = False
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DataTableClass.AutomationTimer_Tick")
        End Try
    End Sub

#Region "Events"

    Private Sub ParentPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' e.Y is relative to the panel's top, so dragging up gives a negative value; for example,
        ' Top 400, bottom 600 and e.Y -10 give Top 390 and height 210, with the bottom edge kept
        ' fixed.
        If (mIsExpanded And mIsSizing) Then
            With mParentPanel
                .Top += e.Y
                ' set the height of the panel
                mExpandedHeight = mDockedPanel.Top + mDockedPanel.Height - .Top
                .Height = mExpandedHeight
            End With
        End If
    End Sub

    Private Sub ParentPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim ThisPanel As Panel = CType(sender, Panel)

        ' The mouse event will be true only when the panel is expanded
        If (mIsExpanded AndAlso (e.Y >= 0 And e.Y < 7)) Then
            mIsSizing = True
        End If


    End Sub

    Private Sub ParentPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Cleared on every mouse-up, whether or not a drag was started.
        mIsSizing = False
    End Sub

    Private Sub Control_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        DebugOutput("ParentPanel_MouseEnter: mIsExpanded = " & CStr(mIsExpanded))
        ' Expands only when the panel is both collapsed and unpinned.
        If Not mIsExpanded And Not mIsPinned Then
            ' if the Data Table isn't pinned, expand it when the mouse moves into the trigger control
            ExpandPanel(False)
        End If
    End Sub

    Private Sub ParentPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' no-op just to add a placeholder if future debugging is necessary
    End Sub

    ''' <summary>
    ''' Keeps the height chosen with the splitter so a later pin or expand uses it.
    ''' </summary>
    Private Sub Splitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        ' whenever the splitter is moved, set the mExpandedHeight = mDockedPanel.height
        mExpandedHeight = mDockedPanel.Height
    End Sub


#End Region

End Class
