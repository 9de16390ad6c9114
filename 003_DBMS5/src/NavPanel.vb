''' <summary>
''' Places a navigation panel on the main form in one of two modes. In pinned mode it is docked
''' beside a splitter. In unpinned mode it collapses to a narrow strip and floats over the form when
''' expanded. MakeNavPanelDecisions is the entry point: it lazily builds DirPanel, then calls
''' PinNavPanel or UnPinNavPanel according to NavPnlStatus.IsFixed. UnPinNavPanel ends by calling
''' HideNavPanel, which ExpandNavPanel undoes. The NavPnlStatus flags IsFixed and IsExpanded tell
''' these routines which layout is current, and NavTimer runs only while an unpinned panel is
''' expanded.
''' </summary>
Module NavPanel

    Public Sub MakeNavPanelDecisions()
        Try
            If gVars.UseNavPanel = True Then
                ' DirPanel is built only on the first call and takes the location and size of
                ' TabControlPanel2 at that moment.
                If DirPanel Is Nothing Then
                    DebugOutput("DirPanel Is Nothing")
                    Try
                        With frmMain.TabControlPanel2
                            DirPanel = New Directory_Panel(frmMain.TabControlPanel2, .Location.X, .Location.Y, .Width, .Height, True)
                            DirPanel.IsSmartList = gVars.UseSmartFileList
                            ' Creating the panel changes the tab control's contents, so the
                            ' default tab is reselected afterwards.
                            frmMain.TabControl1.SelectedTab = frmMain.TabControl1.Tabs(DefaultSelectedTabName)
                        End With
                    Catch e As Exception
                        HandleError(True, e, "", "MakeNavPanelDecisions1")
                    End Try
                End If

                ' Enabling also acts as a once-only guard, so the starting path is applied only
                ' the first time the panel is turned on, not on every call.
                If DirPanel.Enabled = False Then
                    DirPanel.Enabled = True
                    DebugOutput("MakeNavPanelDecisions: InitialWorkingDir = " & gVars.InitialWorkingDir & ", gVars.CurrentFile = " & gVars.CurrentFile)
                    ' An open file takes precedence, so the panel opens at that file; with no file
                    ' it starts at the initial working directory.
                    If gVars.CurrentFile <> "" Then
                        DirPanel.FullPath = gVars.CurrentFile
                    Else
                        DirPanel.InitialPath = gVars.InitialWorkingDir
                    End If
                End If

                If NavPnlStatus.IsFixed = True Then
                    DebugOutput("MakeNavPanelDecisions")
                    PinNavPanel()
                Else
                    UnPinNavPanel()
                End If
            Else
                ' Turning the feature off hides the container and panel and shrinks the splitter
                ' to 1 pixel, leaving only a sliver that cannot be dragged.
                If Not DirPanel Is Nothing Then DirPanel.Enabled = False
                frmMain.pnlDockedNavContainer.Visible = False
                frmMain.Splitter1.Width = 1
                frmMain.Splitter1.Enabled = False
                frmMain.NavPanel.Visible = False
            End If
        Catch e As Exception
            HandleError(True, e, "", "MakeNavPanelDecisions")
        End Try
    End Sub

    Public Sub PinNavPanel()
        Try
            If gVars.UseNavPanel Then
                DebugOutput("Pinning Panel")
                With frmMain.pnlDockedNavContainer
                    ' The width is written only when it differs, which avoids a needless relayout.
                    If .Width <> NavPnlStatus.ExpandedWidth Then
                        DebugOutput("Pinning Panel: Changing pnlDockedNavContainer.width ")
                        .Width = NavPnlStatus.ExpandedWidth
                    End If
                    .Visible = True
                End With

                With frmMain.Splitter1
                    .Enabled = True
                    ' A 4-pixel enabled splitter lets the user resize the pinned panel, unlike the
                    ' 1-pixel disabled splitter used when unpinned.
                    .Width = 4
                End With

                With frmMain.NavPanel
                    .Parent = frmMain.pnlDockedNavContainer
                    .Dock = DockStyle.Fill
                    .DockPadding.Right = 0
                    .Visible = True
                End With
                ' A pinned panel is never considered expanded, and stopping NavTimer prevents a
                ' pending retract from collapsing it.
                NavPnlStatus.IsFixed = True
                frmMain.tbHide.ImageIndex = 0
                NavPnlStatus.IsExpanded = False
                frmMain.NavTimer.Enabled = False
            End If
        Catch e As Exception
            HandleError(True, e, "", "PinNavPanel")
        End Try
    End Sub

    Public Sub UnPinNavPanel()
        Try
            If gVars.UseNavPanel = True Then
                DebugOutput("Un-Pinning Panel")
                ' The collapsed width is the tab control's width not covered by the selected
                ' panel, plus its left offset. For example, 300 - 270 + 2 gives 32, so roughly
                ' only the tab strip stays visible.
                Dim newWidth As Integer = frmMain.TabControl1.Width - frmMain.TabControl1.SelectedPanel.Width + frmMain.TabControl1.Left
                If frmMain.pnlDockedNavContainer.Width <> newWidth Then
                    DebugOutput("Un-Pinning Panel: Changing pnlDockedNavContainer.width ")
                    frmMain.pnlDockedNavContainer.Width = newWidth
                End If
                frmMain.pnlDockedNavContainer.Visible = True
                With frmMain.Splitter1
                    .Width = 1
                    .Enabled = False
                End With

                With frmMain.NavPanel
                    .Parent = frmMain.pnlDockedNavContainer
                    .Dock = DockStyle.Fill
                    .Visible = True
                End With
                NavPnlStatus.IsFixed = False
                frmMain.tbHide.ImageIndex = 1

                ' After being docked into the narrow container, the panel is immediately put into
                ' its collapsed state.
                HideNavPanel()
            End If
        Catch e As Exception
            HandleError(True, e, "", "UnPinNavPanel")
        End Try
    End Sub

    Public Sub HideNavPanel()
        Try
            DebugOutput("Hiding Nav Panel")
            ' Preview resize handling is suppressed while the panel is resized here, then restored
            ' before returning.
            If Not PreviewObj Is Nothing Then PreviewObj.IgnoreResizeEvent = True
            With frmMain.NavPanel
                ' The panel is laid exactly over the container, which also undoes a floating
                ' expanded layout left by ExpandNavPanel.
                If Not .Size.Equals(frmMain.pnlDockedNavContainer.Size) Then
                    DebugOutput("Hiding Nav Panel - changing pnlDockedNavContainer.Size")
                    .Size = frmMain.pnlDockedNavContainer.Size
                End If
                If Not .Location.Equals(frmMain.pnlDockedNavContainer.Location) Then
                    DebugOutput("Hiding Nav Panel - changing pnlDockedNavContainer.location")
                    .Location = frmMain.pnlDockedNavContainer.Location
                End If
                .BringToFront()
                .DockPadding.Right = 0
                DebugOutput("NavPanel.DockPadding.Right = " & CStr(.DockPadding.Right))
            End With
            NavPnlStatus.IsExpanded = False
            frmMain.NavTimer.Enabled = False
            If Not PreviewObj Is Nothing Then PreviewObj.IgnoreResizeEvent = False
            ' Pending paint and layout messages are processed so the collapse shows at once.
            Application.DoEvents()
        Catch e As Exception
            HandleError(True, e, "", "HideNavPanel")
        End Try
    End Sub

    Sub ExpandNavPanel()
        Try
            DebugOutput("Expanding nav panel")
            ' Expanding only applies to an unpinned panel that is still collapsed, so repeated
            ' calls do nothing.
            If NavPnlStatus.IsFixed = False AndAlso NavPnlStatus.IsExpanded = False Then
                If Not PreviewObj Is Nothing Then PreviewObj.IgnoreResizeEvent = True
                DebugOutput("In Expand - pnlDockedNavContainer: " & CStr(frmMain.pnlDockedNavContainer.Left) & ", " & CStr(frmMain.pnlDockedNavContainer.Width))

                With frmMain.NavPanel
                    ' The panel is moved onto the form with docking off, so it can grow wider than
                    ' its container and overlap the content beside it.
                    If .Parent IsNot frmMain Then
                        .Parent = frmMain
                        .Dock = DockStyle.None
                    End If
                    .Location = frmMain.pnlDockedNavContainer.Location
                    .Height = frmMain.pnlDockedNavContainer.Height
                    ' The 5-pixel right padding is set while expanded and cleared by HideNavPanel
                    ' and PinNavPanel.
                    .DockPadding.Right = 5
                    .BringToFront()
                    DebugOutput("NavPanel.DockPadding.Right = " & CStr(.DockPadding.Right))
                End With

                ' On the preview tab the full width is set at once and the preview resized. Other
                ' tabs leave widening to ExpandTimer.
                If NavPnlStatus.CurrentTab = "tbPreview" Then
                    frmMain.NavPanel.Width = NavPnlStatus.ExpandedWidth
                    If Not PreviewObj Is Nothing Then
                        PreviewObj.IgnoreResizeEvent = False
                        PreviewObj.Resize()
                    End If
                    NavPnlStatus.IsExpanded = True
                Else
                    NavPnlStatus.IsExpanded = True
                    frmMain.ExpandTimer.Enabled = True
                End If
                ' NavTimer is started with the retract interval, and HideNavPanel stops it again.
                frmMain.NavTimer.Interval = NavPnlStatus.TimerRetractInterval
                frmMain.NavTimer.Enabled = True
            End If
        Catch e As Exception
            HandleError(True, e, "", "ExpandNavPanel")
        End Try
    End Sub

End Module
