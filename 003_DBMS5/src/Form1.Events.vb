' Handles the main form's lifecycle and UI events: loading, first activation, closing into standby
' or shutdown, the slide-out navigation panel, the recently viewed list, toolbar and menu events,
' and tab switching. Load does only light setup and then enables a one-shot startup timer. That
' timer's tick builds the groups and record panels, toolbars, menus and data objects, opens the
' first window and restores the last selected tab. The navigation panel runs on state shared
' through NavPnlStatus: ExpandTimer widens it in steps, NavTimer collapses it when the mouse
' leaves, and the panel's mouse handlers let the user drag its right edge to set ExpandedWidth.
' SelectedTabChanging vets each tab change and lazily creates panel objects, and
' SelectedTabChanged then records the current tab and refreshes those objects.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports DevComponents.DotNetBar

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before the form is first shown. The heavier setup is left to tmrStartupDelay_Tick,
    ''' which the timer enabled below starts once the window has had a chance to paint.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'used by dotnetbar to get menu items
        BarUtilities.CreateDocumentBar()

        'create the status bar handler - must be done before sizing the main form
        StatusBar = New StatusBarHandler(StatusBar1)
        ' ReadInt falls back to 1 when a setting is absent, and CType to Boolean maps 0 to False
        ' and any other value to True. So the status bar and coordinates are on unless they were
        ' saved as 0.
        StatusBar.Visible = CType(FLUser.ReadInt("StatusBarOn", 1), Boolean)
        StatusBar.DisplayCoordinates = CType(FLUser.ReadInt("ShowCoords", 1), Boolean)

        SizeMainForm()

        FL_Wind_Collection.UseMDITabs = gVars.UseMDITabs

        'allow the screen to draw
        tmrStartupDelay.Enabled = True

        ' Tabs_MouseEnter is attached through a Handles clause on this field, so it receives no
        ' events until the tab strip is assigned here.
        mTabControlInternalTabStrip = Me.TabControl1.TabStrip
        '
        'Navigation Panel
        '
        Me.pnlDockedNavContainer.BackColor = FormBackgroundColor
        ' Both splitters and both panels get the same RGB color (208, 228, 255); change all four
        ' together to keep them matching.
        Me.Splitter1.BackColor = System.Drawing.Color.FromArgb(CType(208, Byte), CType(228, Byte), CType(255, Byte))
        Me.NavPanel.BackColor = System.Drawing.Color.FromArgb(CType(208, Byte), CType(228, Byte), CType(255, Byte))

        'Data Workspace
        Me.pnlDataTable.BackColor = System.Drawing.Color.FromArgb(CType(208, Byte), CType(228, Byte), CType(255, Byte))
        Me.Splitter2.BackColor = System.Drawing.Color.FromArgb(CType(208, Byte), CType(228, Byte), CType(255, Byte))

        Me.lstLastViewed.Dock = DockStyle.Fill

        ' Tooltip delays are in milliseconds: a tip appears after 1 s, hides after 2 s, and waits
        ' 3 s before reappearing. ShowAlways lets tips show even when the form is not active.
        ToolTip1.ShowAlways = True
        ToolTip1.ReshowDelay = 3000
        ToolTip1.InitialDelay = 1000
        ToolTip1.AutoPopDelay = 2000

        AddHandler Me.tbDataAll.MouseEnter, AddressOf thisTabItem_MouseEnter
        AddHandler Me.tbDataAll.MouseLeave, AddressOf thisTabItem_MouseLeave

    End Sub

    ''' <summary>
    ''' Fires on every activation. FirstActivate splits the one-time startup work from later
    ''' activations, which only bring the window to the front.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' While InFormLoad is True, TabControl1_SelectedTabChanging returns at once, so
            ' clearing it here turns tab vetting on.
            InFormLoad = False

            If FirstActivate Then
                FirstActivate = False
                ' In stealth mode the window is hidden. Otherwise, on a network setup with standby
                ' mode enabled and no successful login, the form goes straight into standby.
                If gVars.InStealthMode Then
                    Me.Hide()
                Else
                    If gVars.IsNetwork And gVars.UseStandbyMode And Not gVars.LoginSuccessful Then
                        EnterStandByMode()

                    End If
                End If

                ' The About dialog is modal and shows on the first activation in every branch, so
                ' the message filter below is only added after it closes. Because the filter sits
                ' inside the first-activation branch, it is registered only once.
                Dim AbtFrm As New AboutForm
                AbtFrm.ShowDialog()

                System.Windows.Forms.Application.AddMessageFilter(New TestMessageFilter())

            Else
                ' Every activation after the first pushes the main window to the foreground by its
                ' handle.
                FLAPI.SetForegroundWindow(Me.Handle.ToInt32)
                FLAPI.BringWindowToTop(Me.Handle.ToInt32)

            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Form1.Form1_Activated")
        End Try

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        DebugOutput("Form1_Resize")

    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Cleared before any windows are closed or disposed below.
        FL_Wind_Collection.OpenWindowWhenLastWindowIsClosed = False

        If (Not (ThumbNailObj Is Nothing)) Then
            If ThumbNailObj.IsVisible Then
                ThumbNailObj.Close()
                ' DoEvents lets the thumbnail window's close messages be processed before shutdown
                ' goes on.
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If gVars.OverLookWindowIsOpen Then
            FLAPI.CloseOverLookWindow()
        End If

        'the whole thing is called when standby - no need for this
        If gVars.InStandbyMode = False Then

            If gVars.UseStandbyMode Then

                ' When standby is in use and no other instance is running, the close is cancelled
                ' and the application enters standby instead. If another instance is running,
                ' nothing more is done here and the form closes without saving settings.
                If Not (MsgWindow.AnotherInstanceIsRunning()) Then
                    e.Cancel = True

                    'enter standby mode
                    EnterStandByMode()
                    Exit Sub

                End If

                'else close fastlook and all windows
            Else
                ' Without standby, settings are saved first, then the window collection is
                ' disposed and the directory panel is closed.
                SaveSettingsOnExit()

                FL_Wind_Collection.Dispose()

                If (Not DirPanel Is Nothing) Then
                    DirPanel.Close()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs only when Closing did not cancel. Hiding the notify icon takes it out of the tray
    ''' before CloseApplication runs.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        NotifyIcon1.Visible = False
        If (Not IR_Form Is Nothing) Then IR_Form.Close()
        CloseApplication()
    End Sub

    Private Sub Form1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        DebugOutput("Form1_MouseWheel: " & e.Delta)

        ' The wheel delta goes to the preview only while it is the current tab.
        ' NavPnlStatus.CurrentTab is set in TabControl1_SelectedTabChanged.
        If NavPnlStatus.CurrentTab = "tbPreview" Then
            PreviewObj.Scroll(e.Delta)
        End If

    End Sub

    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim i As Integer
        Dim s() As String

        With e

            ' Enter opens whatever is selected in the recently viewed list. Handled is set
            ' whenever that tab is current, even when nothing is selected.
            If .KeyCode = Keys.Enter Then
                If gVars.UseNavPanel Then
                    If NavPnlStatus.CurrentTab = "tbLastViewed" Then
                        With lstLastViewed
                            If .SelectedItems.Count = 1 Then
                                'open the selected file
                                ViewFile(CType(.SelectedItems(0), List_Item).FullPath, VT.VT_Raster, NEW_WINDOW.NW_Decide, "")

                            ElseIf .SelectedItems.Count > 1 Then
                                ' The array is 1-based. ReDim s(n) gives indices 0..n and slot 0
                                ' stays empty, so with 3 items selected s(1) to s(3) hold the
                                ' paths.
                                ReDim s(.SelectedItems.Count)

                                For i = 0 To .SelectedItems.Count - 1
                                    s(i + 1) = CType(.SelectedItems(i), List_Item).FullPath
                                Next

                                'open them
                                ViewFile(s, VT.VT_Raster)

                            End If
                        End With
                        .Handled = True
                    End If
                End If
            End If
        End With

    End Sub

    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        DebugOutput("Splitter1_SplitterMoved")
        ' After a splitter drag, the docked container's width becomes the width that ExpandTimer
        ' grows the panel to.
        NavPnlStatus.ExpandedWidth = frmMain.pnlDockedNavContainer.Width
    End Sub

    ''' <summary>
    ''' Polls the mouse position so that an expanded, unpinned panel collapses once the pointer
    ''' leaves it.
    ''' </summary>
    Private Sub NavTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavTimer.Tick
        Try
            Dim pt As Point
            Dim BeyondBorder As Boolean

            DebugOutput("NavTimer_Tick: NavPnlStatus.IsExpanded = " & NavPnlStatus.IsExpanded)
            DebugOutput("NavTimer_Tick: NavPnlStatus.IsSizing = " & NavPnlStatus.IsSizing)

            'mouse is not over the nav panel - so made appropriate changes
            If (NavPnlStatus.IsExpanded = False) Or (NavPnlStatus.IsSizing) Or (gVars.ExtensionListIsActive) Then
                DebugOutput("NavTimer_Tick: Exit sub")
                Exit Sub
            End If

            pt = New Point

            'position of mouse on the form
            pt = Me.PointToClient(MousePosition)

            'develop a boundary, beyond which is considered off the tab
            BeyondBorder = False

            ' Only three edges are tested: right of the panel's right edge, above its top, or
            ' below its bottom. With the panel at X 0 and width 200, pt.X 201 counts as beyond and
            ' pt.X 200 does not.
            If pt.X > (Me.NavPanel.Location.X + Me.NavPanel.Width) Then
                'mouse is not on the nav panel
                BeyondBorder = True
            ElseIf pt.Y < Me.NavPanel.Location.Y Then
                'mouse is not on the nav panel
                BeyondBorder = True
            ElseIf pt.Y > (Me.NavPanel.Location.Y + Me.NavPanel.Height) Then
                'mouse is not on the nav panel
                BeyondBorder = True
            End If

            DebugOutput("IsOffTab = " & BeyondBorder)

            If BeyondBorder Then
                ' Collapsing also stops any expansion still in progress. Resetting the step width
                ' to 0 makes the next expansion start again at 10.
                ExpandTimer.Enabled = False
                IncrPanelWidth = 0
                HideNavPanel()
                Me.NavPanel.Cursor = Cursors.Default
            Else
                pt = New Point
                pt = Me.NavPanel.PointToClient(Control.MousePosition)

                ' The last 5 pixels of the panel show a resize cursor, for example X 196 to 200 on
                ' a 200-pixel panel. NavPanel_MouseDown accepts a 7-pixel band, 194 to 200, to
                ' start sizing.
                If pt.X <= Me.NavPanel.Width And pt.X > (Me.NavPanel.Width - 5) Then
                    Me.NavPanel.Cursor = Cursors.SizeWE
                    DebugOutput("Cursor = SizeWE")
                Else
                    Me.NavPanel.Cursor = Cursors.Default
                    DebugOutput("Cursor = Default")
                End If

            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Form1.NavTimer_Tick")
        End Try

    End Sub

    ''' <summary>
    ''' Animates the panel open by widening it on each tick until it reaches
    ''' NavPnlStatus.ExpandedWidth.
    ''' </summary>
    Private Sub ExpandTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExpandTimer.Tick
        Dim t As Timer

        Try
            DebugOutput("ExpandTimer_Tick")

            ' A value of 0 marks a fresh expansion. With ExpandedWidth 100, the ticks set widths
            ' 10, 35, 60 and 85; the step then reaches 110, which is at least 100, so the width
            ' snaps to 100, the timer stops and the step resets to 0.
            If IncrPanelWidth = 0 Then IncrPanelWidth = 10

            If IncrPanelWidth < NavPnlStatus.ExpandedWidth Then
                NavPanel.Width = IncrPanelWidth
                IncrPanelWidth = IncrPanelWidth + 25
            Else
                t = CType(sender, Timer)
                NavPanel.Width = NavPnlStatus.ExpandedWidth

                t.Enabled = False
                IncrPanelWidth = 0
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Form1.ExpandTimer_Tick")
        End Try
    End Sub

    Private Sub lstLastViewed_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLastViewed.MouseHover
        Try
            ' Reactivates the tooltip, which lstLastViewed_MouseLeave turns off.
            ToolTip1.Active = True

        Catch ex As Exception
            HandleError(True, ex, "", "Form1.lstLastViewed_MouseHover")
        End Try
    End Sub

    Private Sub lstLastViewed_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstLastViewed.MouseMove
        Dim lstbox As ListBox
        Dim ind As Integer

        Try
            lstbox = CType(sender, ListBox)
            ind = lstbox.IndexFromPoint(lstbox.PointToClient(MousePosition))

            ' IndexFromPoint returns -1 when the pointer is not over an item; the tooltip text is
            ' then cleared.
            If ind > -1 Then
                ' The tooltip is only replaced when the pointer moves to a different item, so
                ' moving within one item does not reset the tip. LastListIndex remembers that item
                ' between moves.
                If ind <> LastListIndex Then
                    ToolTip1.SetToolTip(lstbox, CType(lstbox.Items(ind), List_Item).FullPath)
                End If
                LastListIndex = ind

            Else
                ToolTip1.SetToolTip(lstbox, "")
                LastListIndex = -1

            End If
        Catch ex As Exception
            HandleError(True, ex, "", "Form1.lstLastViewed_MouseMove")
        End Try
    End Sub

    Private Sub lstLastViewed_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLastViewed.MouseEnter
    End Sub

    Private Sub lstLastViewed_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLastViewed.MouseLeave
        ' Clearing the tips and resetting LastListIndex makes re-entering the same item set its
        ' tooltip again.
        ToolTip1.Active = False
        ToolTip1.RemoveAll()
        LastListIndex = -1
    End Sub

    Private Sub lstLastViewed_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLastViewed.DoubleClick
        Dim lb As ListBox

        lb = CType(sender, ListBox)
        ' A double-click opens the selected entry with VT_Vector and lets NW_Decide choose the
        ' window.
        If lb.SelectedIndex > -1 Then
            ViewFile(CType(lb.Items(lb.SelectedIndex), List_Item).FullPath, VT.VT_Vector, NEW_WINDOW.NW_Decide, "")
        End If
    End Sub

    Private Sub NavPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavPanel.MouseMove
        ' While the edge is being dragged, the width follows the pointer plus 2 pixels: e.X 180
        ' gives a width of 182.
        If NavPnlStatus.IsExpanded And NavPnlStatus.IsSizing Then
            Me.NavPanel.Width = e.X + 2
        End If
    End Sub

    Private Sub NavPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavPanel.MouseDown
        DebugOutput("NavPanel_MouseDown,  NavPnlStatus.IsExpanded: " & NavPnlStatus.IsExpanded)
        Dim Pnl As Panel

        If NavPnlStatus.IsExpanded Then
            Pnl = CType(sender, Panel)
            ' Sizing starts only when the panel is expanded and the press falls within its last 7
            ' pixels.
            If e.X <= Pnl.Width And e.X > (Pnl.Width - 7) Then
                NavPnlStatus.IsSizing = True
            End If

        End If

    End Sub

    Private Sub NavPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavPanel.MouseUp
        DebugOutput("NavPanel_MouseUp ")
        ' On release after a drag, ExpandedWidth becomes the pointer's X. IsSizing is always
        ' cleared so NavTimer resumes its collapse checks.
        If NavPnlStatus.IsSizing Then
            NavPnlStatus.ExpandedWidth = e.X
        End If

        NavPnlStatus.IsSizing = False

    End Sub

    Private Sub tmrProcedureDelay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrProcedureDelay.Tick
        ' One-shot: the timer is disabled first. Only the "DocTabStripCreated" request is acted
        ' on; any other DelayedProcedure value does nothing.
        tmrProcedureDelay.Enabled = False

        If gVars.DelayedProcedure = "DocTabStripCreated" Then
            FL_Wind_Collection.RegisterDocTabstripEvents()
        End If

    End Sub

    ''' <summary>
    ''' One-shot continuation of Form1_Load. Disabling the timer first keeps this setup from running
    ''' twice.
    ''' </summary>
    Private Sub tmrStartupDelay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStartupDelay.Tick
        Dim StartupTimer As Timer
        StartupTimer = CType(sender, Timer)

        Try
            StartupTimer.Enabled = False

            DebugOutput("in tmrStartupDelay_Tick")

            ' Replaces the coordinates setting that Form1_Load read from the user settings with
            ' gVars.CoordinatesOn.
            StatusBar.DisplayCoordinates = gVars.CoordinatesOn

            'create the groups object
            GroupsObj = New GroupsClass(frmMain.TabControlPanel4)
            GroupsObj.GroupsDir = gVars.SmartGroupsFolder
            AddHandler GroupsObj.GroupsFolderChanged, AddressOf GroupsObj_GroupsFolderChanged

            'setup the data record object
            SingleRecordObj = New DBMS_DataPanelClass(frmMain.TabControlPanel_Data)
            SingleRecordObj.HasEditPermission = gDB.HasEditPermission
            SingleRecordObj.MaximumNumberOfLines = gDB.MaxDisplayLines
            ' A custom field font is used only when both a font name and a nonzero size are
            ' configured.
            If gDB.FieldFontName <> "" And gDB.FieldFontSize <> 0 Then
                SingleRecordObj.Font = New Font(gDB.FieldFontName, gDB.FieldFontSize)
            End If
            AddHandler SingleRecordObj.PositionChanged, AddressOf SingleRecordObj_PositionChanged
            AddHandler SingleRecordObj.EditModeChanged, AddressOf SingleRecordObj_EditModeChanged

            'these tabs are not assigned until they are used
            Me.tbGroups.Visible = False
            Me.tbLastViewed.Visible = False
            Me.tbPreview.Visible = False

            'create the toolbar tools
            If GetSavedDBMSToolSettings() = False Then
                ' When GetSavedDBMSToolSettings returns False, the toolbars and menus are built
                ' from scratch. Otherwise the saved layout is used, patched below.
                DebugOutput("tmrStartupDelay_Tick - Creating tools")
                CreateToolbarTools()

                'create the menus
                CreateMainMenus()

                Tools.CreateFunctionToolbar()
                Tools.CreateRedlineToolbar()
                Tools.CreateLinkToolbar()
                Tools.CreateDataToolbar()

            Else
                'function keys can be missing from the function menu if redline has been run before 5.0.1
                If frmMain.DotNetBarManager1.GetItem("ID_CTRL_N") Is Nothing Then
                    Dim SubMenu As ButtonItem
                    Dim MenuItem As ButtonItem

                    ' Ctrl-N and Ctrl-P are added only when the FunctionKeys submenu exists;
                    ' without it, nothing is added.
                    SubMenu = CType(frmMain.DotNetBarManager1.GetItem("FunctionKeys"), ButtonItem)
                    If Not (SubMenu Is Nothing) Then
                        'Add Ctrl-N
                        MenuItem = New ButtonItem("ID_CTRL_N")
                        MenuItem.GlobalName = "ID_CTRL_N"
                        MenuItem.Shortcuts.Add(eShortcut.CtrlN)
                        SubMenu.SubItems.Add(MenuItem)

                        'Add Ctrl-P
                        MenuItem = New ButtonItem("ID_CTRL_P")
                        MenuItem.GlobalName = "ID_CTRL_P"
                        MenuItem.Shortcuts.Add(eShortcut.CtrlP)
                        SubMenu.SubItems.Add(MenuItem)
                    End If
                End If

                DebugOutput("tmrStartupDelay_Tick - Loaded tools from DAT")
            End If

            'create data buttons
            CreateTabularEditButtons()

            'disable the data toolbar icons
            EnableDataButtons(Nothing)

            'initialize the data objects
            Data_Initialize()

            SetToobarVisibility()
            Me.DockSite9.Visible = False

            'create the redline dropdown list
            InitializeRedlineEntityToolBar()

            'set tool to false
            ResetRedLinkToolStates("DrawTool")

            'register that the menus and toolbar have been created
            MenuHasBeenCreated = True

            GetFLPermissions()

            MakeNavPanelDecisions()

            'mapi - reset when sending Captions.dat 
            MapiObj = New MAPI(Me.Handle.ToInt32)

            ' Stealth is a one-time start state: the flag is cleared, standby is entered, and Exit
            ' Sub skips the splash hide, status bar resize and tab restore below.
            If gVars.InStealthMode Then
                gVars.InStealthMode = False
                EnterStandByMode()
                Exit Sub
            Else

                ' The first window is opened only once. gListOfFiles is 1-based, so a UBound above
                ' 0 means it holds at least one file to open.
                If FirstFLWindowIsOpen = False Then
                    If OpenFastLookWindow(False) Then

                        If UBound(gListOfFiles) > 0 Then
                            'open files that might have been copied to the c:\fastlook\openfiles.nme file
                            For tFile As Integer = 1 To UBound(gListOfFiles)
                                ViewFile(gListOfFiles(tFile), VT.CommandLine, NEW_WINDOW.NW_Decide, "")

                            Next

                        End If

                        'display any database windows
                        OpenDefaultDB()

                        'set back to nothing so files don't get opened over and over again
                        ReDim gListOfFiles(0)

                        'bring up FastLook if minimized
                        UpdateToolStatus(TOOL_GROUP.All)
                        FLAPI.SetForegroundWindow(Me.Handle.ToInt32)
                        FLAPI.SetActiveWindow(Me.Handle.ToInt32)

                        FirstFLWindowIsOpen = True

                    Else
                        ' If the first window cannot be opened, the application goes to standby
                        ' when that mode is used, and otherwise closes the main form.
                        If gVars.UseStandbyMode Then
                            EnterStandByMode()
                        Else
                            frmMain.Close()
                        End If
                    End If

                End If

            End If

            If Not (SplashFrm Is Nothing) Then SplashFrm.Hide()

            StatusBar.ResizeAll()

            DebugOutput("tmrStartupDelay_Tick - gDB.LastTabName: " & gDB.LastTabName)

            ' The last tab is restored by name if it still exists; if it is gone, the stored name
            ' is cleared. With no stored name, the single-record tab or the search tab is chosen
            ' based on DisplaySingleRecordPanel.
            If gDB.LastTabName <> "" Then
                'the database could have been changed since the last tab was loaded
                If frmMain.TabControl1.Tabs(gDB.LastTabName) IsNot Nothing Then
                    frmMain.TabControl1.SelectedTab = frmMain.TabControl1.Tabs(gDB.LastTabName)

                Else
                    gDB.LastTabName = ""
                End If

            ElseIf gDB.DisplaySingleRecordPanel Then
                'the last tab wasn't set and gDB.DisplaySingleRecordPanel is True
                frmMain.TabControl1.SelectedTab = frmMain.tbSingleView

            Else
                'the last tab wasn't set and gDB.DisplaySingleRecordPanel is False
                frmMain.TabControl1.SelectedTab = frmMain.tbSearch

            End If

            DBMS_UpdateToolStatus()

        Catch ex As Exception
            HandleError(True, ex, "", "Form1.tmrStartupDelay_Tick")
        End Try

    End Sub

    Private Sub DotNetBarManager1_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.ItemClick
        Dim bi As ButtonItem
        Dim ci As ComboBoxItem

        ' Dispatches by the full runtime type name. Buttons go to ToolClicked, combo boxes to
        ' ComboToolValueChanged, and any other item type is ignored.
        If (sender.GetType.ToString = "DevComponents.DotNetBar.ButtonItem") Then
            bi = CType(sender, ButtonItem)
            DebugOutput("Item Click: " & bi.GlobalName)

            ToolClicked(bi)

        ElseIf (sender.GetType.ToString = "DevComponents.DotNetBar.ComboBoxItem") Then
            ci = CType(sender, ComboBoxItem)
            ComboToolValueChanged(ci)

        End If
    End Sub

    Private Sub DotNetBarManager1_ItemTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.ItemTextChanged
    End Sub

    Private Sub DotNetBarManager1_TextBoxItemTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.TextBoxItemTextChanged
    End Sub

    Private Sub DotNetBarManager1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.LostFocus
        Dim ti As DevComponents.DotNetBar.TextBoxItem
        Dim ci As DevComponents.DotNetBar.ComboBoxItem

        ' Losing focus commits what was typed into a text box item; combo boxes are handled only
        ' for the line-width item.
        If (sender.GetType.ToString = "DevComponents.DotNetBar.TextBoxItem") Then
            ti = CType(sender, TextBoxItem)
            TextToolValueChanged(ti)
        ElseIf (sender.GetType.ToString = "DevComponents.DotNetBar.ComboBoxItem") Then
            ci = CType(sender, ComboBoxItem)
            'this causes problems to the font drop down - dont do it
            If (ci.GlobalName = "ID_RE_LineWidth") Then
                ComboToolValueChanged(ci)
            End If
        End If


    End Sub

    Private Sub DotNetBarManager1_PopupShowing(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.PopupShowing
        Dim bi As ButtonItem

        ' Lets MenuExpanded act on a button's submenu just before it appears.
        If (sender.GetType.ToString = "DevComponents.DotNetBar.ButtonItem") Then
            bi = CType(sender, ButtonItem)
            MenuExpanded(bi)

        End If
    End Sub

    Private Sub DotNetBarManager1_ExpandedChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.ExpandedChange
        Dim bi As ButtonItem

        If (sender.GetType.ToString = "DevComponents.DotNetBar.ButtonItem") Then
            bi = CType(sender, ButtonItem)
            ' ToolDropDown runs only when the pointer is over the button's expand arrow, not when
            ' the expand change comes from elsewhere.
            If (bi.IsMouseOverExpand) Then
                ToolDropDown(bi)
            End If

        End If
    End Sub


    Private Sub TabControl1_SelectedTabChanging(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.TabStripTabChangingEventArgs) Handles TabControl1.SelectedTabChanging
        Try
            ' Returns while InFormLoad is True, which Form1_Activated clears. While a record is
            ' being edited, every tab change is cancelled.
            If InFormLoad Then Exit Sub

            DebugOutput("in TabControl1_SelectedTabChanging")

            If gDB.InEditMode Then
                DebugOutput("TabControl1_SelectedTabChanging: gDB.InEditMode = True - exit sub")
                e.Cancel = True
                Exit Sub

            ElseIf e Is Nothing Then
                DebugOutput("TabControl1_SelectedTabChanging: e is nothing - exit sub")
                Exit Sub

            ElseIf e.NewTab Is Nothing Then
                DebugOutput("TabControl1_SelectedTabChanging: e.NewTab is nothing - exit sub")
                Exit Sub
            End If

            DebugOutput("TabControl1_SelectedTabChanging: before Select Case e.NewTab.Name")
            If e.NewTab.Name Is Nothing Then
                DebugOutput("TabControl1_SelectedTabChanging: e.NewTab.Name is nothing - exit sub")
                Exit Sub
            End If

            Select Case e.NewTab.Name

                ' tbHide acts as a command, not a page: the switch is cancelled, the pin state is
                ' flipped, and the previous tab is reselected.
                Case "tbHide"
                    DebugOutput("TabControl1_SelectedTabChanging: tbHide")
                    e.Cancel = True

                    If NavPnlStatus.IsFixed Then
                        'also calls NavPanel.ExpandNavPanel
                        UnPinNavPanel()
                    Else
                        'also calls NavPanel.ExpandNavPanel
                        PinNavPanel()
                    End If

                    If Not (e.OldTab Is Nothing) Then
                        TabControl1.SelectedTab = e.OldTab
                    Else
                        DebugOutput("TabControl1_SelectedTabChanging: e.OldTab is nothing")
                    End If

                Case "tbGroups"

                Case "tbPreview"
                    DebugOutput("TabControl1_SelectedTabChanging: tbPreview")
                    ' The preview is created on the first visit, with 150x112 thumbnails and a
                    ' width of ExpandedWidth. Catalog checking is on only when CreateCatalogOK is
                    ' 1. On error the object is dropped and the switch cancelled, so the next
                    ' visit tries again.
                    If PreviewObj Is Nothing Then
                        Dim CheckCatalog As Boolean
                        CheckCatalog = False
                        If flPerm.CreateCatalogOK = 1 Then CheckCatalog = True

                        PreviewObj = New FLBitmapClass(TabControlPanel6, NavPnlStatus.ExpandedWidth, TabControlPanel6.Height, New Size(150, 112), CheckCatalog)

                        If PreviewObj.HadError Then
                            PreviewObj = Nothing
                            e.Cancel = True
                            Exit Sub
                        Else
                            PreviewObj.BitmapDBPath = gVars.AppSettingsFolder & "Preview\"
                        End If

                    End If

                Case "tbLayers"
                    DebugOutput("TabControl1_SelectedTabChanging: tbLayers")
                    ' A LayerManipulateOK value of 0 blocks the tab.
                    If flPerm.LayerManipulateOK = 0 Then
                        MsgboxA("You do not have permission to manipulate layers!")
                        e.Cancel = True
                    End If

                Case "tbSearch"

                Case "tbAdmin"
                    DebugOutput("TabControl1_SelectedTabChanging: tbAdmin")
                    ' The admin object is created once and only reparented on later visits. Its
                    ' DataTable is reset to CurTable on every visit.
                    If AdminObj Is Nothing Then
                        AdminObj = New DBMS_AdminClass(TabControlPanel_Admin, FormBackgroundColor)
                    Else
                        AdminObj.Parent = TabControlPanel_Admin
                    End If

                    AdminObj.DataTable = CurTable

            End Select

            If (Not (e.OldTab Is Nothing)) Then
                Select Case e.OldTab.Name
                    ' Leaving the preview copies its selection back to the directory panel so both
                    ' show the same files.
                    Case "tbPreview"

                        DebugOutput("TabControl1_SelectedTabChanging: OldTab.Name=tbPreview")
                        If (Not (PreviewObj Is Nothing)) Then
                            If (Not (DirPanel Is Nothing)) Then
                                DirPanel.SelectedIndexes = PreviewObj.SelectedIndexes
                            End If
                        End If

                    Case "tbAdmin"

                End Select
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Form1.TabControl1_SelectedTabChanging")
        End Try

    End Sub

    Private Sub TabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.TabStripTabChangedEventArgs) Handles TabControl1.SelectedTabChanged
        Dim tFiles() As String

        ' CurrentTab is what Form1_MouseWheel and Form1_KeyUp check to decide what to do.
        NavPnlStatus.CurrentTab = e.NewTab.Name

        Select Case e.NewTab.Name
            ' Relies on PreviewObj having been created in TabControl1_SelectedTabChanging. Resize
            ' handling is turned back on, and tFiles starts as a one-element array that is handed
            ' to GetAllFilesInList before being passed on as the folder's file list.
            Case "tbPreview"
                ReDim tFiles(0)
                PreviewObj.IgnoreResizeEvent = False
                PreviewObj.Resize()
                DirPanel.GetAllFilesInList(tFiles)
                PreviewObj.DisplayBitmapsForThisFolder(DirPanel.CurrentPath, tFiles, DirPanel.SelectedFiles)

            Case "tbViews"
                If mLayoutViewsObj Is Nothing Then
                    mLayoutViewsObj = New LayoutViewsClass(TabControlPanel_Views)
                End If
                mLayoutViewsObj.Refresh()

            Case "tbLayers"
                If mLayerObj Is Nothing Then
                    mLayerObj = New LayersClass(TabControlPanel_Layers)
                    mLayerObj.HasLayerConfigPermission = flPerm.LayerConfigOK
                End If
                mLayerObj.Refresh(False)

            Case "tbSingleView"
                If Not SingleRecordObj Is Nothing Then
                    SingleRecordObj.Resize()
                End If

            Case "tbSearch"
                ' SearchPanelObj is used right after this call, so GetSearchPanel must leave it
                ' set.
                If SearchPanelObj Is Nothing Then
                    GetSearchPanel()
                End If
                SearchPanelObj.DataTable = CurrentTable()
                SearchPanelObj.AttachLookupControls()

            Case Else
                ' Any other tab stops the hidden preview from reacting to resize events.
                If PreviewObj IsNot Nothing Then
                    PreviewObj.IgnoreResizeEvent = True
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Hovering over the tab strip expands the navigation panel. The event arrives through the
    ''' field that Form1_Load assigns.
    ''' </summary>
    Private Sub Tabs_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTabControlInternalTabStrip.MouseEnter
        'configure the focus for the swipe
        DebugOutput("TabControl1_MouseEnter: NavPnlStatus.IsExpanded = " & NavPnlStatus.IsExpanded)

        ExpandNavPanel()

    End Sub


End Class
