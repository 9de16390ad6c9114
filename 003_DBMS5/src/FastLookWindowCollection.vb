' Owns the lifetime of a native drawing engine loaded from a DLL, and keeps the list of engine
' windows (channels) hosted in an MDI parent, either as child forms or as DotNetBar document tabs.
' The constructor loads and checks the engine. ConnectToForm must then supply the parent form and
' bar manager before OpenWindow, OpenPrintWindow or the tab code can run, and Dispose closes the
' listed channels and unloads the library. Most members find a FastLookWindow by channel, form,
' handle or panel by scanning mWindowList from slot 1, then read or write either its ParentTab or
' its ParentForm according to mUseMDITabs. Changing UseMDITabs after the first window is open
' moves every live window between forms and tabs, while DotNetBar tab events feed back into
' CloseWindow, the global active channel and the tool state.
Option Explicit On
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar
Imports System.Windows.Forms
Imports System.IO

Public Class FastLookWindowCollection
    Implements IDisposable
    ''' <summary>
    ''' MDI parent set by ConnectToForm; OpenWindow, OpenPrintWindow and GetMDIClientRect all read
    ''' it, so ConnectToForm has to run before them.
    ''' </summary>
    Private mParentObj As Form
    ''' <summary>
    ''' Module handle returned by LoadLibrary; zero means the engine was not loaded, and Dispose
    ''' frees engine resources and the library only when it is non-zero.
    ''' </summary>
    Private mFLEngineHndl As Integer
    Private mLastChannel As Integer
    ''' <summary>
    ''' Slot 0 is never filled: every loop by index starts at 1, and For Each loops meet slot 0 as
    ''' Nothing and skip it. An array with upper bound 0 is therefore an empty list, and closed
    ''' windows leave Nothing holes until LastWindowWasClosed resets the array.
    ''' </summary>
    Private mWindowList() As FastLookWindow
    ''' <summary>
    ''' Cursor shared by GetFirstWindowChannel and GetNextWindowChannel; it holds the slot after the
    ''' last channel returned.
    ''' </summary>
    Private mCurWindowIndex As Integer
    Private Const mCaptionForNewWindow As String = "UNTITLED"
    Private Const mCaptionForCompare As String = "COMPARE FILES"
    ''' <summary>
    ''' Copied from the failed FastLookWindow just before its slot is dropped; a later successful
    ''' open does not clear it.
    ''' </summary>
    Private mWindowOpenError As Integer 'error code from Open Window


    ''' <summary>
    ''' Raised by LastWindowWasClosed, and only while OpenWindowWhenLastWindowIsClosed is True.
    ''' </summary>
    Public Event LastWindowClosed()
    ''' <summary>
    ''' Raised at the end of SwitchToMDITabs once every window has been moved into a tab.
    ''' </summary>
    Public Event SwitchedToTabs()
    'BarMngrEvents
    Private WithEvents mBarMngr As DotNetBarManager
    'to use fast look with tabs
    Private mUseMDITabs As Boolean
    ''' <summary>
    ''' Dock site hosting the document bars; ConnectToForm and SwitchToMDIForms hide it, while
    ''' CreateDocBar, SwitchToMDITabs and RestoreTabs show it.
    ''' </summary>
    Private mDockSite As DockSite
    ''' <summary>
    ''' Main document bar made by CreateDocBar; SwitchToMDITabs selects tabs in it, and
    ''' CloseAllWindows and RestoreTabs make it visible again.
    ''' </summary>
    Private WithEvents mMDIBar As Bar
    ''' <summary>
    ''' Lets OpenWindow and SwitchToMDITabs create the document bar only once.
    ''' </summary>
    Private mDocBarIsCreated As Boolean
    'to add a new tab
    Private documentCount As Integer = 0
    ''' <summary>
    ''' Bar that receives new tabs in CreateNewDocument; it is updated when a channel is activated,
    ''' a tab changes or a bar is torn off, so new documents open beside the one in use.
    ''' </summary>
    Private mLastActiveDocBar As Bar
    ''' <summary>
    ''' Set by the first successful OpenWindow; until then UseMDITabs only records the mode instead
    ''' of moving windows.
    ''' </summary>
    Private mFirstWindowIsOpen As Boolean = False
    ''' <summary>
    ''' While True, DocumentBar_DockTabClosing lets tabs go without closing their drawing windows;
    ''' SwitchToMDIForms holds it True while it removes tabs.
    ''' </summary>
    Private mForcedClose As Boolean
    ''' <summary>
    ''' Applied to the main document bar, to torn-off bars, and by the BarStyle setter to every
    ''' document-side bar.
    ''' </summary>
    Private mBarStyle As eDotNetBarStyle = eDotNetBarStyle.Office2007
    Private mOpenWindowWhenLastWindowIsClosed As Boolean = True
    ''' <summary>
    ''' Print and bitmap windows live outside mWindowList, so channel lookups, counts and the tab
    ''' and form code never see them; PrintChannel and BitmapChannel report 0 while they are not
    ''' open.
    ''' </summary>
    Private mPrintWindow As FastLookWindow
    Private mBitmapWindow As FastLookWindow
    Private mNoWindowsAreOpen As Boolean = True
    Private mDisplayLinkOnRollover As Boolean = False

    ''' <summary>
    ''' Loads the engine library, applies engine switches and checks the installed signature. A
    ''' missing engine file or a failed check ends the process with End, while a failed LoadLibrary
    ''' only shows a message and returns with a zero handle and an empty list.
    ''' </summary>
    Public Sub New()
        DebugOutput("Loading FastLook")
        Try
            ' The engine path comes from the configured folder, so gDB must be set up before this
            ' collection is created.
            Dim FLEnginePath As String = gDB.FastLookFolder & "\fleng32.dll"
            DebugOutput("FLEnginePath = " & FLEnginePath)
            If File.Exists(FLEnginePath) = False Then
                MsgboxA("Cannot find the FastLook Engine!")
                End
            End If
            mFLEngineHndl = FLAPI.LoadLibrary(FLEnginePath)
            If mFLEngineHndl = 0 Then
                MsgboxA("Failed to load the FastLook Engine!")
                ' The list still gets its empty slot 0 here, so the index loops and ReDim Preserve
                ' calls elsewhere work even without an engine.
                ReDim mWindowList(0)
                Exit Sub
            End If
            FLAPI.SetBypassSwitch(3, 99123811)
            If FLData.SerialNumber = 15 Then
                FLAPI.SetBypassSwitch(256, 99123811)
            End If
            DebugOutput("gVars.Version: " & gVars.Version)
            ' Str puts a leading space before a non-negative number and Trim removes it, so a
            ' version of 5 is compared as FASTLOOK5.
            If FLData.Signature = "FASTLOOK" & Trim(Str(gVars.Version)) Then

            Else
                HandleError(True, Nothing, "An improper FastLook installation was detected!", "Main")
                End
            End If
            ' An empty list is a single Nothing slot at index 0.
            ReDim mWindowList(0)
            ' Debug logging is best effort; any exception from the engine call is ignored.
            If IsDebug Then
                Try
                    FLAPI.FLSetDebugLoggingMode(255)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ' Any other failure while loading is reported and the process is ended.
            HandleError(True, ex, , "FastLookWindowCollection.New")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Error code from the most recent failed OpenWindow.
    ''' </summary>
    Public ReadOnly Property WindowOpenError() As Integer
        Get
            Return mWindowOpenError
        End Get
    End Property
    ''' <summary>
    ''' Returns the live array itself, slot 0 and Nothing holes included, so callers must skip
    ''' Nothing entries.
    ''' </summary>
    Public ReadOnly Property Windows() As FastLookWindow()
        Get
            Return Me.mWindowList
        End Get
    End Property
    ''' <summary>
    ''' Number of slots after slot 0, counting holes left by closed windows. With two windows opened
    ''' and one closed, this gives 2 while WindowCount gives 1.
    ''' </summary>
    Public ReadOnly Property NumWindows() As Integer
        Get
            Return Me.mWindowList.GetUpperBound(0)
        End Get
    End Property
    ''' <summary>
    ''' Default property, so the collection can be indexed by a form to get the channel of the
    ''' window whose ParentForm is that form; it returns 0 when none matches or on error.
    ''' </summary>
    Default Public ReadOnly Property ChannelForThisForm(ByVal ThisForm As Form) As Integer
        Get
            Dim i As Integer
            Try
                For i = 1 To Me.mWindowList.GetUpperBound(0)
                    If Not IsNothing(Me.mWindowList(i)) Then
                        If Me.mWindowList(i).ParentForm Is ThisForm Then
                            Return Me.mWindowList(i).Channel
                        End If
                    End If
                Next
                Return 0
            Catch ex As Exception
                HandleError(True, ex, , "FastLookWindowCollection.ChannelForThisForm")
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Both accessors act on the first window with the given channel. The getter falls through to
    ''' False when no window matches, and the setter then changes nothing.
    ''' </summary>
    Public Property WindowIsUsed(ByVal ThisChannel As Integer) As Boolean
        Get
            For i As Integer = 1 To Me.mWindowList.GetUpperBound(0)
                If Not IsNothing(Me.mWindowList(i)) Then
                    If Me.mWindowList(i).Channel = ThisChannel Then
                        Return Me.mWindowList(i).IsUsed
                    End If
                End If
            Next
        End Get
        Set(ByVal Value As Boolean)
            For i As Integer = 1 To Me.mWindowList.GetUpperBound(0)
                If Not IsNothing(Me.mWindowList(i)) Then
                    If Me.mWindowList(i).Channel = ThisChannel Then
                        Me.mWindowList(i).IsUsed = Value
                        Exit Property
                    End If
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Same lookup as WindowIsUsed, applied to the compare flag that OpenWindow sets from its
    ''' IsCompare argument.
    ''' </summary>
    Public Property WindowIsCompare(ByVal ThisChannel As Integer) As Boolean
        Get
            For i As Integer = 1 To Me.mWindowList.GetUpperBound(0)
                If Not IsNothing(Me.mWindowList(i)) Then
                    If Me.mWindowList(i).Channel = ThisChannel Then
                        Return Me.mWindowList(i).IsCompare
                    End If
                End If
            Next
        End Get
        Set(ByVal Value As Boolean)
            For i As Integer = 1 To Me.mWindowList.GetUpperBound(0)
                If Not IsNothing(Me.mWindowList(i)) Then
                    If Me.mWindowList(i).Channel = ThisChannel Then
                        Me.mWindowList(i).IsCompare = Value
                        Exit Property
                    End If
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Setting the style restyles every bar the manager holds on the document side, torn-off ones
    ''' included, and later bars pick it up in CreateDocBar and DotNetBarManager1_BarTearOff. The
    ''' setter needs ConnectToForm to have supplied a bar manager.
    ''' </summary>
    Public Property BarStyle() As eDotNetBarStyle
        Get
            Return Me.mBarStyle
        End Get
        Set(ByVal Value As eDotNetBarStyle)
            Dim ThisBar As Bar
            Me.mBarStyle = Value
            For Each ThisBar In Me.mBarMngr.Bars
                If ThisBar.DockSide = eDockSide.Document Then
                    ThisBar.Style = Me.mBarStyle
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Changing the mode before the first window opens only stores the flag, and OpenWindow then
    ''' builds forms or tabs to match. Once a window is open, a change moves all windows between
    ''' tabs and child forms.
    ''' </summary>
    Public Property UseMDITabs() As Boolean
        Get
            Return Me.mUseMDITabs
        End Get
        Set(ByVal Value As Boolean)
            If Me.mUseMDITabs <> Value Then
                Me.mUseMDITabs = Value
                If Me.mFirstWindowIsOpen Then
                    If Me.mUseMDITabs Then
                        Me.SwitchToMDITabs()
                    Else
                        Me.SwitchToMDIForms()
                        ' After the windows move back to forms, they are tiled horizontally when
                        ' AutoTile is enabled.
                        If gVars.AutoTile Then
                            frmMain.LayoutMdi(MdiLayout.TileHorizontal)
                        End If
                    End If
                End If
            End If
            Me.mUseMDITabs = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike NumWindows, this skips Nothing holes, so it gives the number of live drawing windows.
    ''' </summary>
    Public ReadOnly Property WindowCount() As Integer
        Get
            'Counts how many windows are open
            Dim i, n As Integer
            For i = 1 To Me.mWindowList.GetUpperBound(0)
                If Not IsNothing(Me.mWindowList(i)) Then
                    n = n + 1
                End If
            Next
            Return n
        End Get
    End Property

    Public ReadOnly Property PrintChannel() As Integer
        Get
            If Me.mPrintWindow IsNot Nothing Then
                Return Me.mPrintWindow.Channel
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads or writes the caption of the tab or form holding the channel, depending on the current
    ''' mode. The getter returns an empty string when the channel or its holder is missing, and the
    ''' setter then does nothing.
    ''' </summary>
    Public Property CaptionForThisChannel(ByVal ChannelNumber As Integer) As String
        Get
            Dim ThisWindow As FastLookWindow
            Try
                ThisWindow = Me.GetThisWindow(ChannelNumber)
                If ThisWindow IsNot Nothing Then
                    If Me.mUseMDITabs Then
                        If ThisWindow.ParentTab IsNot Nothing Then
                            Return ThisWindow.ParentTab.Text
                        End If
                    Else
                        If ThisWindow.ParentForm IsNot Nothing Then
                            Return ThisWindow.ParentForm.Text
                        End If
                    End If
                End If
                Return ""
            Catch ex As Exception
                HandleError(True, ex, , "FastLookWindowCollection.CaptionForThisChannel.Get")
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Dim ThisWindow As FastLookWindow
            Try
                ThisWindow = Me.GetThisWindow(ChannelNumber)
                If ThisWindow IsNot Nothing Then
                    If Me.mUseMDITabs Then
                        If ThisWindow.ParentTab IsNot Nothing Then
                            ThisWindow.ParentTab.Text = Value
                        End If
                    Else
                        If ThisWindow.ParentForm IsNot Nothing Then
                            ThisWindow.ParentForm.Text = Value
                        End If
                    End If
                End If
            Catch ex As Exception
                HandleError(True, ex, , "FastLookWindowCollection.CaptionForThisChannel.Set")
            End Try
        End Set
    End Property

    Public Property OpenWindowWhenLastWindowIsClosed() As Boolean
        Get
            Return Me.mOpenWindowWhenLastWindowIsClosed
        End Get
        Set(ByVal Value As Boolean)
            Me.mOpenWindowWhenLastWindowIsClosed = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting a channel brings its window forward. In tab mode it first records which document bar
    ''' owns the tab, so CreateNewDocument adds later tabs there, and then selects the tab; in form
    ''' mode it activates the child form.
    ''' </summary>
    Public Property ActiveChannel() As Integer
        Get
        End Get
        Set(ByVal Value As Integer)
            Dim ThisWindow As FastLookWindow
            Dim ThisBar As Bar
            Try
                ThisWindow = GetThisWindow(Value)
                If ThisWindow IsNot Nothing Then
                    If Me.mUseMDITabs Then
                        For Each ThisBar In Me.mBarMngr.Bars
                            If ThisBar.DockSide = eDockSide.Document Then
                                For Each ThisTab As DockContainerItem In ThisBar.Items
                                    If ThisTab Is ThisWindow.ParentTab Then
                                        Me.mLastActiveDocBar = ThisBar
                                    End If
                                Next
                            End If
                        Next
                        ThisWindow.ParentTab.Selected = True
                    Else
                        ThisWindow.ParentForm.Activate()
                    End If
                End If
            Catch ex As Exception
                HandleError(True, ex, , "FastLookWindowCollection.ActiveChannel.Set")
            End Try
        End Set
    End Property

    Public ReadOnly Property BitmapChannel() As Integer
        Get
            If Me.mBitmapWindow Is Nothing Then
                Return 0
            Else
                Return Me.mBitmapWindow.Channel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Width available to the channel's window: the tab width in tab mode, otherwise the child
    ''' form's client width; 0 when the channel is not found.
    ''' </summary>
    Public ReadOnly Property WindowWidth(ByVal ThisChannel As Integer) As Integer
        Get
            Dim ThisWindow As FastLookWindow
            Try
                ThisWindow = Me.GetThisWindow(ThisChannel)
                If ThisWindow IsNot Nothing Then
                    If Me.mUseMDITabs Then
                        If ThisWindow.ParentTab IsNot Nothing Then
                            Return ThisWindow.ParentTab.Width
                        End If
                    Else
                        If ThisWindow.ParentForm IsNot Nothing Then
                            Return ThisWindow.ParentForm.ClientSize.Width
                        End If
                    End If
                End If
            Catch ex As Exception
                HandleError(True, ex, , "FastLookWindowCollection.WindowWidth.Get")
            End Try
        End Get
    End Property

    Public ReadOnly Property CaptionForNewWindow() As String
        Get
            Return FastLookWindowCollection.mCaptionForNewWindow
        End Get
    End Property

    ''' <summary>
    ''' Maps the handle stored as ParentHandle to the engine's own window handle for that window; 0
    ''' when none matches.
    ''' </summary>
    Public ReadOnly Property HandleForThisWindow(ByVal WindowHandle As Integer) As Integer
        Get
            Dim i As Integer
            Try
                For i = 1 To Me.mWindowList.GetUpperBound(0)
                    If Not IsNothing(Me.mWindowList(i)) Then
                        If Me.mWindowList(i).ParentHandle = WindowHandle Then
                            Return Me.mWindowList(i).FLWindowHandle
                        End If
                    End If
                Next
                Return 0
            Catch ex As Exception
                HandleError(True, ex, , "FastLookWindowCollection.HandleForThisWindow.Get")
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no listed window has that channel, which includes the print and bitmap
    ''' windows.
    ''' </summary>
    Public Function GetParentPanelForThisWindow(ByVal Channel As Integer) As Panel
        Dim i As Integer
        Try
            'Returns the parent panel of the window on this Channel
            For i = 1 To Me.mWindowList.GetUpperBound(0)
                If Not IsNothing(Me.mWindowList(i)) Then
                    If Me.mWindowList(i).Channel = Channel Then
                        Return Me.mWindowList(i).ParentPanel
                    End If
                End If
            Next
            Return Nothing
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.GetParentPanelForThisWindow")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Must be called before any window is opened. The bar manager and dock site are stored only
    ''' when a manager is supplied, and the dock site stays hidden until tabs are needed. Reading
    ''' Handle makes the parent create its window handle, and an exception there is shown as a
    ''' message, not rethrown.
    ''' </summary>
    Public Sub ConnectToForm(ByVal Parent As Form, BarMngr As DotNetBarManager, ByVal DockSite As DockSite)
        DebugOutput("in ConnectToForm")
        Me.mParentObj = Parent

        If BarMngr IsNot Nothing Then
            Me.mBarMngr = BarMngr
            Me.mDockSite = DockSite
            Me.mDockSite.Visible = False
        End If
        DebugOutput("Getting ParentHandle")
        Try
            Me.mParentObj.Handle.ToInt32()
        Catch ex As Exception
            MsgboxA("The object you are trying to attach FastLook to does not have a window handle property ('hWind')!")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only in tab mode: it toggles the dock site off and on, removes bars whose name starts
    ''' with docDock, and makes the main document bar visible again.
    ''' </summary>
    Public Sub RestoreTabs()
        Dim i As Integer
        If Me.mUseMDITabs Then
            Me.mDockSite.Visible = False
            Me.mDockSite.Visible = True
            ' Walks the bar collection backwards, so removing a bar does not shift the indices
            ' still to be visited.
            For i = Me.mBarMngr.Bars.Count - 1 To 0 Step -1
                If Left(Me.mBarMngr.Bars(i).Name, 7) = "docDock" Then
                    Me.mBarMngr.Bars.Remove(Me.mBarMngr.Bars(i))
                End If
            Next
            If Me.mMDIBar IsNot Nothing Then
                Me.mMDIBar.Visible = True
            End If
            Me.mDockSite.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Sets what a right click does in the engine, for one channel when thisChannelOnly is non-zero
    ''' or for every listed window when it is 0. None sends the FL_AUTO_DETECT command,
    ''' ExecuteCommand binds SingleCommand, and DisplayMenu switches to a popup and adds items;
    ''' other action values change nothing.
    ''' </summary>
    Public Sub SetUpRightClickAction(ByVal ThisActionObj As RightClickAction, Optional ByVal thisChannelOnly As Integer = 0)
        Dim ThisWindow As FastLookWindow
        Dim CurTool As Integer
        Dim ThisMenuItem As FLContextMenuItem
        Try
            If ThisActionObj.Action = RightClickAction.ACTION_TYPE.None Then
                If thisChannelOnly <> 0 Then
                    FLAPI.MouseClickAction(thisChannelOnly, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_AUTO_DETECT, 1, 0, "")
                Else
                    For Each ThisWindow In Me.mWindowList
                        If ThisWindow IsNot Nothing Then
                            FLAPI.MouseClickAction(ThisWindow.Channel, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_AUTO_DETECT, 1, 0, "")
                        End If
                    Next
                End If
            ElseIf ThisActionObj.Action = RightClickAction.ACTION_TYPE.ExecuteCommand Then
                If thisChannelOnly <> 0 Then
                    FLAPI.MouseClickAction(thisChannelOnly, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_EXECUTE_COMMAND, ThisActionObj.SingleCommand, 0, "")
                Else
                    For Each ThisWindow In Me.mWindowList
                        If ThisWindow IsNot Nothing Then
                            FLAPI.MouseClickAction(ThisWindow.Channel, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_EXECUTE_COMMAND, ThisActionObj.SingleCommand, 0, "")
                        End If
                    Next
                End If
            ElseIf ThisActionObj.Action = RightClickAction.ACTION_TYPE.DisplayMenu Then
                If thisChannelOnly <> 0 Then
                    ' The popup command goes first; each FL_ADD_POPUP_ITEM call after it sends the
                    ' command, extra parameter and caption that FLContextMenuItem builds from the
                    ' tool id, and zero ids are skipped.
                    FLAPI.MouseClickAction(thisChannelOnly, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_DISPLAY_POPUP, 0, 0, "")
                    For Each CurTool In ThisActionObj.CurrentTools
                        If CurTool <> 0 Then
                            ThisMenuItem = New FLContextMenuItem(CurTool)
                            FLAPI.MouseClickAction(thisChannelOnly, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_ADD_POPUP_ITEM, ThisMenuItem.Command, ThisMenuItem.ThirdParam, ThisMenuItem.DisplayStr)
                        End If
                    Next
                Else
                    For Each ThisWindow In Me.mWindowList
                        If ThisWindow IsNot Nothing Then
                            FLAPI.MouseClickAction(ThisWindow.Channel, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_DISPLAY_POPUP, 0, 0, "")
                            For Each CurTool In ThisActionObj.CurrentTools
                                If CurTool <> 0 Then
                                    ThisMenuItem = New FLContextMenuItem(CurTool)
                                    FLAPI.MouseClickAction(ThisWindow.Channel, MOUSE_EVENT_TYPE.MOUSE_RIGHT_CLICK, COMMAND.FL_ADD_POPUP_ITEM, ThisMenuItem.Command, ThisMenuItem.ThirdParam, ThisMenuItem.DisplayStr)
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.SetUpRightClickAction")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the engine window on a channel and removes it from the list; with CloseParent it also
    ''' closes the hosting tab or form. n counts the live windows seen and drops by one for the
    ''' removed window. For example, with windows on channels 5 and 7, closing 5 leaves n at 1 and
    ''' nothing more happens; closing 7 afterwards leaves n at 0, which resets the list.
    ''' </summary>
    Public Sub CloseWindow(ByVal ChannelToClose As Integer, Optional ByVal CloseParent As Boolean = False)
        Dim i, n As Integer
        Try
            DebugOutput("in CloseWindow: " & ChannelToClose)
            ' A channel of 0 or less closes nothing and never counts as the last window.
            If ChannelToClose > 0 Then
                For i = 1 To Me.mWindowList.GetUpperBound(0)
                    If Not IsNothing(Me.mWindowList(i)) Then
                        n = n + 1
                        If Me.mWindowList(i).Channel = ChannelToClose Then
                            DebugOutput("Cleared WindowList: " & i)
                            DebugOutput("CloseWindow - CloseDwgWindow" & ChannelToClose)
                            ' The engine window is closed even when the window is already marked
                            ' IsClosing. Only the list removal and parent closing are skipped in
                            ' that case, and such a window still counts in n.
                            FLAPI.CloseDwgWindow(ChannelToClose)
                            If Not Me.mWindowList(i).IsClosing Then
                                ' The window is kept in a local so its tab or form can be closed
                                ' after its slot is cleared; any handler triggered by that close
                                ' then no longer finds it in the list.
                                Dim ClosingWindow As FastLookWindow = Me.mWindowList(i)
                                'clear this window from the list
                                Me.mWindowList(i) = Nothing
                                n = n - 1
                                If CloseParent Then
                                    If Me.mUseMDITabs Then
                                        If ClosingWindow.ParentTab IsNot Nothing Then
                                            DebugOutput("CloseWindow calling CloseThisTab")
                                            Me.CloseThisTab(ClosingWindow.ParentTab)
                                        End If
                                    ElseIf ClosingWindow.ParentForm IsNot Nothing Then
                                        ClosingWindow.ParentForm.Close()
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                If n = 0 Then
                    Me.LastWindowWasClosed()
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.CloseWindow")
        End Try
    End Sub

    ''' <summary>
    ''' Each window is marked IsClosing before its form or tab is closed, so any CloseWindow call
    ''' reached through those closes leaves its slot alone. Afterwards the list is reset through
    ''' LastWindowWasClosed, which may raise LastWindowClosed.
    ''' </summary>
    Public Sub CloseAllWindows()
        Dim ThisWind As FastLookWindow
        Try
            'Closes all windows and releases all references to those windows
            For Each ThisWind In Me.mWindowList
                If ThisWind IsNot Nothing AndAlso Not ThisWind.IsClosing Then
                    'closing all
                    ThisWind.IsClosing = True
                    If Not Me.mUseMDITabs Then
                        If ThisWind.ParentForm IsNot Nothing Then
                            ThisWind.ParentForm.Close()
                        End If
                    Else
                        If ThisWind.ParentTab IsNot Nothing Then
                            DebugOutput("CloseAllWindows calling CloseThisTab")
                            Me.CloseThisTab(ThisWind.ParentTab)
                        End If
                    End If
                    ' This only clears the loop variable; the array itself is reset by
                    ' LastWindowWasClosed below.
                    ThisWind = Nothing
                End If
            Next
            ' Keeps the main document bar shown and laid out even when all its tabs are gone.
            If Me.mUseMDITabs AndAlso Me.mMDIBar IsNot Nothing Then
                Me.mMDIBar.Visible = True
                Me.mMDIBar.RecalcLayout()
            End If
            Me.LastWindowWasClosed()
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.CloseAllWindows")
        End Try
    End Sub

    ''' <summary>
    ''' The Finally clears the field even when the engine call throws, so a later OpenPrintWindow
    ''' always starts a new window.
    ''' </summary>
    Public Sub ClosePrintWindow()
        If Me.mPrintWindow IsNot Nothing Then
            Try
                DebugOutput("ClosePrintWindow: " & Me.mPrintWindow.Channel.ToString)
                FLAPI.CloseDwgWindow(Me.mPrintWindow.Channel)
            Catch
            Finally
                Me.mPrintWindow = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' An engine exception here reaches the caller, and the field keeps its value.
    ''' </summary>
    Public Sub CloseBitmapWindow()
        If Me.mBitmapWindow IsNot Nothing Then
            DebugOutput("CloseBitmapWindow: " & Me.mBitmapWindow.Channel.ToString)
            FLAPI.CloseDwgWindow(Me.mBitmapWindow.Channel)
            Me.mBitmapWindow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the channel of the first listed window not marked IsUsed, or 0 when every window is
    ''' in use or on error; errors go to HandleError with False as its first argument.
    ''' </summary>
    Public Function GetFreeWindow() As Integer
        'returns the channel of an unused window so that it can be opened
        Dim retval As Integer
        Try
            If Me.mWindowList IsNot Nothing Then
                For i As Integer = 1 To Me.mWindowList.GetUpperBound(0)
                    If Me.mWindowList(i) IsNot Nothing AndAlso Not Me.mWindowList(i).IsUsed Then
                        retval = Me.mWindowList(i).Channel
                        Exit For
                    End If
                Next
            End If
            Return retval
        Catch ex As Exception
            HandleError(False, ex, , "FastLookWindowCollection.GetFreeWindow")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Index 0 of the result is always 0 and the channels follow from index 1, as in the window
    ''' list. Unused windows on channels 3 and 8 give {0, 3, 8}, and no unused window gives {0}.
    ''' </summary>
    Public Function GetFreeWindowList() As Integer()
        'returns the channels of the unused windows so that they can be opened
        Dim retval(0) As Integer
        Try
            For ThisWindow As Integer = 1 To Me.mWindowList.GetUpperBound(0)
                If Me.mWindowList(ThisWindow) IsNot Nothing AndAlso Not Me.mWindowList(ThisWindow).IsUsed Then
                    ReDim Preserve retval(retval.GetUpperBound(0) + 1)
                    retval(retval.GetUpperBound(0)) = Me.mWindowList(ThisWindow).Channel
                End If
            Next
            Return retval
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.GetFreeWindowList")
            Return retval
        End Try
    End Function

    ''' <summary>
    ''' Opens at most one print window, sized to the parent's client area; a call while one exists
    ''' returns True without opening another. A result of 0 or less from OpenFastLookWindow counts
    ''' as failure, and the field is cleared.
    ''' </summary>
    Public Function OpenPrintWindow() As Boolean
        Try
            If Me.mPrintWindow IsNot Nothing Then
                Return True
            End If
            Me.mPrintWindow = New FastLookWindow
            If Me.mPrintWindow.OpenFastLookWindow(Me.mParentObj, 0, 0, Me.mParentObj.ClientSize.Width, Me.mParentObj.ClientSize.Height) > 0 Then
                Return True
            Else
                Me.mPrintWindow = Nothing
                Return False
            End If
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.OpenPrintWindow")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens one engine window in a new panel of the requested size that is not placed on any form.
    ''' Returns the new channel, -1 when a bitmap window is already open, or 0 on failure; on
    ''' failure the field is cleared so a later call can retry.
    ''' </summary>
    Public Function OpenBitmapWindow(ByVal BitmapWidth As Integer, ByVal BitmapHeight As Integer) As Integer
        Dim thisPanel As Panel
        Dim Res As Integer

        Try
            If Me.mBitmapWindow IsNot Nothing Then
                Return -1
            End If
            thisPanel = New Panel
            thisPanel.Size = New Size(BitmapWidth, BitmapHeight)
            Me.mBitmapWindow = New FastLookWindow
            Res = Me.mBitmapWindow.OpenFastLookWindow(thisPanel, 0, 0, thisPanel.Width, thisPanel.Height)
            If Res > 0 Then
                Return Res
            Else
                Me.mBitmapWindow = Nothing
                Return 0
            End If
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.OpenBitmapWindow")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' OpenWindow
    ''' </summary>
    ''' <param name="IsCompare">Optional Parameter: Determines whether to place window in Compare mode
    ''' for displaying minidrawings</param>
    ''' <returns>The channel number if succesful, 0 if failed</returns>
    ''' <history>
    ''' adds a window to the windowList array. If Not UseMDITabs: a new childform is created to hold the window
    ''' IF UseMDItabs;  this window is placed in a new tab
    ''' </history>
    Public Function OpenWindow(Optional ByVal IsCompare As Boolean = False) As Integer
        Dim thisPanel As Panel
        Dim ParentChildForm As ChildForm
        Dim Res As Integer
        Dim Wid, Hite As Integer
        Dim ThisDoc As DockContainerItem
        Dim AnyBarDeleted As Boolean
        Try
            ' The panel hosts the engine window in both modes, and Panel_Resize, attached below,
            ' forwards its size changes to the engine.
            thisPanel = New Panel
            If Not Me.mUseMDITabs Then
                AddHandler thisPanel.Resize, AddressOf Panel_Resize
                ParentChildForm = New ChildForm()
                DebugOutput("OpenWindow Form Created: " & ParentChildForm.Handle.ToString)
                ParentChildForm.Text = Me.mCaptionForNewWindow
                thisPanel.Parent = ParentChildForm
                thisPanel.Dock = DockStyle.Fill
                ' The form becomes an MDI child of the parent passed to ConnectToForm.
                ParentChildForm.MdiParent = Me.mParentObj
                If IsCompare Then
                    ' Fits the compare form to the docked panel left of Splitter1. With
                    ' Splitter1.Left at 216 and pnlDockedNavContainer.Left at 0, RightSide is 216,
                    ' so the form is 196 wide at (10,10) and 300 high.
                    Dim RightSide As Integer = frmMain.Splitter1.Left - frmMain.pnlDockedNavContainer.Left
                    With ParentChildForm
                        .WindowState = FormWindowState.Normal
                        .Left = 10
                        .Top = 10
                        .Height = 300 ' frmMain.ClientRectangle.Height - .Top * 2
                        .Width = RightSide - .Left * 2
                    End With
                Else
                    ' Upper bound 0 means no slot is in use yet, so the first form opens
                    ' maximised.
                    If Me.mWindowList.GetUpperBound(0) = 0 Then
                        'this is the first window that is being opened
                        ParentChildForm.WindowState = FormWindowState.Maximized
                    End If
                End If
                ParentChildForm.Show()
                DebugOutput("OpenWindow Form shown: " & ParentChildForm.Handle.ToString)
                ' The size is read after Show and docking, so the engine window starts at the
                ' panel's real client size.
                Wid = thisPanel.Width
                Hite = thisPanel.Height
                ' A new slot is appended before opening so the window can be filled in at the top
                ' index; on failure ReDim Preserve drops the slot again.
                ReDim Preserve mWindowList(mWindowList.GetUpperBound(0) + 1)
                mWindowList(mWindowList.GetUpperBound(0)) = New FastLookWindow
                Res = mWindowList(Me.mWindowList.GetUpperBound(0)).OpenFastLookWindow(thisPanel, 0, 0, Wid, Hite)
                mWindowList(Me.mWindowList.GetUpperBound(0)).ParentForm = ParentChildForm
                mWindowList(Me.mWindowList.GetUpperBound(0)).IsCompare = IsCompare
                ' A channel of 0 means the engine failed: the form is closed, the window's error
                ' code is kept for WindowOpenError, and the slot is removed.
                If Res = 0 Then
                    ParentChildForm.Close()
                    mWindowOpenError = mWindowList(Me.mWindowList.GetUpperBound(0)).WindowOpenError
                    ReDim Preserve mWindowList(mWindowList.GetUpperBound(0) - 1)
                    Return 0
                Else
                    Try
                        ' Upper bound 1 after a successful add means this is the only slot, so the
                        ' first window is maximised again once the engine window exists.
                        If Me.mWindowList.GetUpperBound(0) = 1 Then
                            'this is the first window that is being opened
                            ParentChildForm.WindowState = FormWindowState.Maximized
                        End If
                    Catch ex2 As Exception
                        Return 0
                    End Try
                End If
            Else
                'TRY MDI TABS
                If Not Me.mDocBarIsCreated Then
                    'Create the DocBar
                    Me.CreateDocBar()
                End If
                'add handler to be notified when the panel is resized;
                AddHandler thisPanel.Resize, AddressOf Panel_Resize
                ' CreateNewDocument adds the tab to the last active document bar and selects it.
                ThisDoc = Me.CreateNewDocument(thisPanel)
                ThisDoc.Text = Me.mCaptionForNewWindow
                Wid = thisPanel.Width
                Hite = thisPanel.Height
                ReDim Preserve mWindowList(mWindowList.GetUpperBound(0) + 1)
                mWindowList(Me.mWindowList.GetUpperBound(0)) = New FastLookWindow
                Res = mWindowList(Me.mWindowList.GetUpperBound(0)).OpenFastLookWindow(thisPanel, 0, 0, Wid, Hite)
                ' On failure the new tab is closed in whichever document bar holds it, the error
                ' code is kept and the slot is removed, as in form mode.
                If Res = 0 Then
                    For Each bar As Bar In Me.mBarMngr.Bars
                        If bar.DockSide = eDockSide.Document Then
                            For Each DocItems As DockContainerItem In bar.Items
                                If DocItems Is ThisDoc Then
                                    bar.CloseDockTab(DocItems)
                                    AnyBarDeleted = True
                                    Exit For
                                End If
                            Next
                        End If
                        If AnyBarDeleted Then Exit For
                    Next
                    mWindowOpenError = mWindowList(Me.mWindowList.GetUpperBound(0)).WindowOpenError
                    ReDim Preserve mWindowList(mWindowList.GetUpperBound(0) - 1)
                    Return 0
                Else
                    ' ParentTab is set only once the engine window exists; ParentForm stays unset
                    ' in tab mode.
                    mWindowList(Me.mWindowList.GetUpperBound(0)).ParentTab = ThisDoc
                End If
            End If
            ' From here on, a UseMDITabs change moves windows instead of only storing the flag.
            Me.mFirstWindowIsOpen = True
            Return Res
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.OpenWindow")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Starts a walk over the live channels: it returns the first one and moves the shared cursor
    ''' past it, or returns 0 when the list is empty. Call it before GetNextWindowChannel; a 0
    ''' return ends the walk.
    ''' </summary>
    Public Function GetFirstWindowChannel() As Integer
        Dim i As Integer
        Try
            'for getting all of the channels
            For i = 1 To Me.mWindowList.GetUpperBound(0)
                If Not IsNothing(Me.mWindowList(i)) Then
                    Me.mCurWindowIndex = i + 1
                    Return Me.mWindowList(i).Channel
                End If
            Next
            Return 0
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.GetFirstWindowChannel")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the next live channel from the cursor on and advances the cursor, or 0 when none is
    ''' left. With slot 2 empty and slots 1 and 3 filled, the First and Next calls return the
    ''' channels of slots 1 and 3 and then 0.
    ''' </summary>
    Public Function GetNextWindowChannel() As Integer
        Dim i As Integer
        Try
            'for getting all of the channels
            If Me.mCurWindowIndex > Me.mWindowList.GetUpperBound(0) Then
                Return 0
            Else
                For i = Me.mCurWindowIndex To Me.mWindowList.GetUpperBound(0)
                    If Not IsNothing(Me.mWindowList(i)) Then
                        Me.mCurWindowIndex = i + 1
                        Return Me.mWindowList(i).Channel
                    End If
                Next
            End If
            Return 0
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.GetNextWindowChannel")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Passes through to the channel's window; an unknown channel does nothing.
    ''' </summary>
    Public Sub UpdateExtents(ByVal Channel As Integer)
        Dim ThisWindow As FastLookWindow
        ThisWindow = Me.GetThisWindow(Channel)
        If ThisWindow IsNot Nothing Then
            ThisWindow.UpdateExtents()
        End If
    End Sub

    ''' <summary>
    ''' Converts a rectangle in engine coordinates to pixels through the channel's window; an
    ''' unknown channel gives an empty rectangle at the origin.
    ''' </summary>
    Public Function FLRectToPixelRect(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Rectangle
        Dim ThisWindow As FastLookWindow
        ThisWindow = Me.GetThisWindow(Channel)
        If ThisWindow IsNot Nothing Then
            Return ThisWindow.FLRectToPixelRect(X1, Y1, X2, Y2)
        Else
            Return New Rectangle(0, 0, 0, 0)
        End If
    End Function
#Region "Close Windows"

    ''' <summary>
    ''' Resets the list to just the empty slot 0, dropping holes and any windows still marked
    ''' IsClosing, then raises LastWindowClosed if OpenWindowWhenLastWindowIsClosed is set.
    ''' </summary>
    Private Sub LastWindowWasClosed()
        ReDim Me.mWindowList(0)
        If Me.mOpenWindowWhenLastWindowIsClosed Then
            RaiseEvent LastWindowClosed()
        End If
    End Sub

    ''' <summary>
    ''' Moves every listed window from its child form into a new tab. Each window's existing panel
    ''' becomes the tab's Control, the tab takes the form's caption, and the form is tagged
    ''' ForcedClose, closed and released. gVars.SwitchingToTabs is True while the windows move.
    ''' </summary>
    Private Sub SwitchToMDITabs()
        Dim ThisWindow As FastLookWindow
        Dim ThisTab As DockContainerItem
        Dim TabText As String
        Try
            gVars.SwitchingToTabs = True
            Me.mDockSite.Visible = True
            ' With an existing bar, new tabs are routed to the main bar; otherwise CreateDocBar
            ' makes it and points mLastActiveDocBar at it.
            If Me.mDocBarIsCreated Then
                Me.mLastActiveDocBar = Me.mMDIBar
            Else
                Me.CreateDocBar()
            End If
            For Each ThisWindow In Me.mWindowList
                If ThisWindow IsNot Nothing Then
                    ' Windows on channel 0 are left in their forms.
                    If ThisWindow.Channel <> 0 Then
                        AddHandler ThisWindow.ParentPanel.Resize, AddressOf Panel_Resize
                        ThisTab = Me.CreateNewDocument(ThisWindow.ParentPanel)
                        TabText = ThisWindow.ParentForm.Text
                        ThisTab.Text = TabText
                        ThisWindow.ParentTab = ThisTab
                        ThisWindow.ParentForm.Tag = "ForcedClose"
                        ThisWindow.ParentForm.Close()
                        ThisWindow.ParentForm = Nothing
                        ' Each new tab is selected in turn, so the last window moved ends up as
                        ' the selected tab.
                        mMDIBar.SelectedDockTab = mMDIBar.Items.IndexOf(ThisWindow.ParentTab)
                    End If
                Else
                    ThisWindow = Nothing
                End If
            Next

            Me.mMDIBar.Style = Me.mBarStyle
            Me.mMDIBar.Visible = True
            gVars.SwitchingToTabs = False
            RaiseEvent SwitchedToTabs()
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.SwitchToMDITabs")
        End Try
    End Sub

    ''' <summary>
    ''' Moves every window back from its tab into a new child form. SetParent moves the engine
    ''' window into a brand new panel, and the tab is then closed in whichever document bar holds
    ''' it. mForcedClose is True throughout, so the tab-closing handler does not close the drawing
    ''' windows.
    ''' </summary>
    Private Sub SwitchToMDIForms()
        Dim ThisWindow As FastLookWindow
        Dim ThisForm As ChildForm
        Dim ThisPanel As Panel = New Panel
        Dim thisbar As Bar
        Dim Deleted As Boolean
        Try
            Me.mForcedClose = True
            For Each ThisWindow In Me.mWindowList
                If ThisWindow IsNot Nothing Then
                    If ThisWindow.ParentPanel IsNot Nothing Then
                        'parent panel can be something if we never opened a window(gray pane)
                        'in mdi tabs
                        ThisForm = New ChildForm()
                        If ThisWindow.ParentTab IsNot Nothing Then
                            ThisForm.Text = ThisWindow.ParentTab.Text
                        End If
                        ThisForm.Show()
                        ThisForm.MdiParent = Me.mParentObj
                        ThisWindow.ParentForm = ThisForm
                        ThisPanel = New Panel
                        ThisWindow.ParentPanel = ThisPanel
                        AddHandler ThisPanel.Resize, AddressOf Panel_Resize
                        ' FLAPI.SetParent reparents the engine window under the new panel's
                        ' handle; without it the engine window would stay inside the old tab
                        ' panel.
                        FLAPI.SetParent(ThisWindow.FLWindowHandle, ThisPanel.Handle.ToInt32())
                        ThisPanel.Parent = ThisForm
                        ThisPanel.Dock = DockStyle.Fill
                        ThisWindow.ParentTab.Control = Nothing
                        For Each thisbar In Me.mBarMngr.Bars
                            Deleted = False
                            If thisbar.DockSide = eDockSide.Document Then
                                For Each docItems As DockContainerItem In thisbar.Items
                                    If docItems Is ThisWindow.ParentTab Then
                                        thisbar.CloseDockTab(ThisWindow.ParentTab)
                                        Deleted = True
                                        Exit For
                                    End If
                                Next
                            End If
                            If Deleted Then Exit For
                        Next
                        ThisWindow.ParentTab = Nothing
                    End If
                End If
            Next
            ' The dock site is hidden once the windows have left the tabs.
            Me.mDockSite.Visible = False
            Me.mForcedClose = False
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.SwitchToMDIForms")
        End Try
    End Sub

    ''' <summary>
    ''' Linear search for the first listed window with that channel; Nothing when absent, which
    ''' includes the print and bitmap windows.
    ''' </summary>
    Private Function GetThisWindow(ByVal ThisChannel As Integer) As FastLookWindow
        Dim ThisWindow As FastLookWindow
        For Each ThisWindow In Me.mWindowList
            If ThisWindow IsNot Nothing Then
                If ThisWindow.Channel = ThisChannel Then
                    Return ThisWindow
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Computes an area to the right of the parent's Splitter1, less fixed margins of 80 pixels in
    ''' width and 150 in height. With a client area of 1200 by 900 and Splitter1 at left 216 and 4
    ''' wide, the result is 900 by 750 at the origin. The cast requires the parent to be a Form1.
    ''' </summary>
    Private Function GetMDIClientRect() As Rectangle
        Dim ParentForm As Form1
        Dim retRect As New Rectangle
        ParentForm = CType(Me.mParentObj, Form1)
        retRect.X = 0
        retRect.Y = 0
        retRect.Width = ParentForm.ClientSize.Width - ParentForm.Splitter1.Left - ParentForm.Splitter1.Width - 80
        retRect.Height = ParentForm.ClientSize.Height - 150
        Return retRect
    End Function

    ''' <summary>
    ''' Closes the given tab in the first document bar that contains it and stops there; a Nothing
    ''' tab does nothing.
    ''' </summary>
    Private Sub CloseThisTab(ByVal ThisTab As DockContainerItem)
        Dim ThisBar As Bar
        Dim AnyBarDeleted As Boolean
        Dim ThisDoc As DockContainerItem
        DebugOutput("in CloseThisTab")
        Try
            If ThisTab IsNot Nothing Then
                For Each ThisBar In Me.mBarMngr.Bars
                    AnyBarDeleted = False
                    If ThisBar.DockSide = eDockSide.Document Then
                        For Each ThisDoc In ThisBar.Items
                            If ThisDoc Is ThisTab Then
                                ThisBar.CloseDockTab(ThisTab)
                                AnyBarDeleted = True
                                Exit For
                            End If
                        Next
                    End If
                    If AnyBarDeleted Then Exit For
                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.CloseThisTab")
        End Try
    End Sub

    ''' <summary>
    ''' The finalizer is suppressed after the managed cleanup below has run.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' With disposing, every listed window with a positive channel is closed in the engine, each in
    ''' its own Try, so one failure does not stop the rest. Engine resources are then released and
    ''' the library unloaded only if the constructor obtained a handle.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Try
            DebugOutput("in FastLookWindowCollection.Dispose")
            If disposing Then
                For i As Integer = 1 To Me.mWindowList.GetUpperBound(0)
                    If Not IsNothing(Me.mWindowList(i)) AndAlso Me.mWindowList(i).Channel > 0 Then
                        Try
                            DebugOutput("Dispose CloseDwgWindow: " & Me.mWindowList(i).Channel.ToString)
                            FLAPI.CloseDwgWindow(Me.mWindowList(i).Channel)
                        Catch ex As Exception

                        End Try
                        Me.mWindowList(i) = Nothing
                    End If
                Next
            End If

            ' An Integer used as a condition is True when non-zero, so this runs only when
            ' LoadLibrary succeeded.
            If Me.mFLEngineHndl Then
                Try
                    ' Engine resources are freed before FreeLibrary, while the library's code is
                    ' still loaded.
                    FLAPI.FLFreeResources()
                Catch ex As Exception
                End Try

                DebugOutput("Freeing FLENG32")
                FLAPI.FreeLibrary(mFLEngineHndl)
            End If
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.Dispose")
        End Try
    End Sub

#End Region

#Region "MDI Tab Code"
    'this code was adapted from PopupPanelTabbedMDI.zip
    'http://www.devcomponents.com/tips/examples/PopupPanelTabbedMDI.zip

    Public Sub CreateDocBar()
        ' Creates the main document bar and docks it in the document dock site, which is made
        ' visible. The BarTearOff handler is removed before being added, so repeated calls leave
        ' one subscription on the manager; the closing and change handlers go on the new bar.
        Try
            ' Add document dock site
            Me.mDockSite.Visible = True

            '    ' Create a document bar creates a bar with some predefined
            '    ' settings ideal for use with the DocumentDock
            Me.mMDIBar = BarUtilities.CreateDocumentBar()
            Me.mMDIBar.Name = "MDIbar"

            '    ' We will listen for events to know when new tabstrip is created so it can
            '    ' hook the click message and bring selected MDI child to front
            RemoveHandler Me.mBarMngr.BarTearOff, AddressOf DotNetBarManager1_BarTearOff
            AddHandler Me.mBarMngr.BarTearOff, AddressOf DotNetBarManager1_BarTearOff
            AddHandler Me.mMDIBar.DockTabClosing, AddressOf DocumentBar_DockTabClosing
            AddHandler Me.mMDIBar.DockTabChange, AddressOf DocumentBar_DockTabChange


            '    ' Dock tab bar to the document dock site
            Me.mDockSite.GetDocumentUIManager().Dock(Me.mMDIBar)
            Me.mMDIBar.Style = Me.mBarStyle
            Me.mMDIBar.AcceptDropItems = False
            ' New documents go to this bar until another bar becomes active.
            Me.mLastActiveDocBar = Me.mMDIBar
            Me.mDocBarIsCreated = True
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.CreateDocBar")
        End Try
    End Sub
    
    ''' <summary>
    ''' Adds a tab whose Control is the given panel to the last active document bar, or to the main
    ''' bar when none is recorded, then selects it and lays the bar out again. documentCount only
    ''' grows, so names stay unique: the third tab made is docDock3 with caption Document [3], which
    ''' callers then replace. Returns Nothing if anything throws.
    ''' </summary>
    Public Function CreateNewDocument(ByVal ThisPanel As Panel) As DockContainerItem
        Dim dockTab As DockContainerItem
        Dim ThisBar As Bar
        Try
            '    ' Increment number of documents open
            Me.documentCount += 1

            '    ' Create document object
            dockTab = New DockContainerItem("docDock" & Me.documentCount.ToString(), "Document [" & Me.documentCount.ToString() & "]")
            '    ' To tie this tab into DocumentDock (similar to a TabItem and TabControlPanel in
            '    ' TabStrip control), we need to set its Control property to the control that
            '    ' we want the dock tab to display when it is selected.  Here we set it to
            '    ' a panel control that host is within the host form.
            dockTab.Control = ThisPanel

            '    ' Add tab to the tab strip
            If Me.mLastActiveDocBar IsNot Nothing Then
                ThisBar = Me.mLastActiveDocBar
            Else
                ThisBar = Me.mMDIBar
            End If
            ThisBar.Items.Add(dockTab)

            '    ' Select it
            ThisBar.SelectedDockTab = ThisBar.Items.IndexOf(dockTab)
            'Added to show new tab and force recalculation of layout
            ThisBar.RecalcLayout()

            '    ' track clicking on the tabstrip/control box
            If ThisBar.Tag Is Nothing Then
                AddHandler ThisBar.DockTabControl.Click, AddressOf Me.DocumentTab_Click
                ThisBar.Tag = 1 ' only 1 time
            End If
            Return dockTab
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.CreateNewDocument")
            Return Nothing
        End Try

    End Function

    Private Sub DocumentTab_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' When a tab becomes active, the window it hosts becomes the global active channel and its bar
    ''' becomes the target for new tabs. The tool states, the file list and, when open, the OverLook
    ''' window then switch to that channel. A tab that hosts no listed window changes nothing.
    ''' </summary>
    Private Sub DocumentBar_DockTabChange(ByVal sender As Object, ByVal e As DockTabChangeEventArgs)
        DebugOutput("DocumentBar_DockTabChange: " & e.NewTab.Name)
        Dim ThisWindow As FastLookWindow
        Try
            For Each ThisWindow In Me.mWindowList
                If ThisWindow IsNot Nothing AndAlso ThisWindow.ParentTab IsNot Nothing AndAlso ThisWindow.ParentTab Is e.NewTab Then
                    gChannel = ThisWindow.Channel
                    DebugOutput("gChannel: " & gChannel)
                    Me.mLastActiveDocBar = CType(sender, Bar)

                    Tools.UpdateToolStatus(TOOL_GROUP.All)
                    Tools.ResetRedLinkToolStates("DrawTool")
                    Tools.RefreshRedlineEntityToolBar()
                    SetFileListToThisChannel(ThisWindow.Channel)
                    If gVars.OverLookWindowIsOpen Then
                        FLAPI.OverLookChangeChannel(gChannel)
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.DocumentBar_DockTabChange")
        End Try
    End Sub

    ''' <summary>
    ''' RemoveDockTab is set before anything else, so the tab is removed in every case. During a
    ''' forced close from SwitchToMDIForms the drawing window stays open. Otherwise the hosted
    ''' channel is closed through CloseWindow without CloseParent, since the bar is already removing
    ''' the tab.
    ''' </summary>
    Private Sub DocumentBar_DockTabClosing(ByVal sender As Object, ByVal e As DockTabClosingEventArgs)
        Dim ThisWindow As FastLookWindow
        e.RemoveDockTab = True
        Try
            If Me.mForcedClose Then
                'we are switching to MDI forms
                'not really closing
            Else
                DebugOutput("DocumentBar_DockTabClosing: " & e.DockContainerItem.Name)
                For Each ThisWindow In Me.mWindowList
                    If ThisWindow IsNot Nothing AndAlso ThisWindow.ParentTab IsNot Nothing AndAlso ThisWindow.ParentTab Is e.DockContainerItem Then
                        Me.CloseWindow(ThisWindow.Channel)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.DocumentBar_DockTabClosing")
        End Try
    End Sub

    ''' <summary>
    ''' A torn-off document bar is a new Bar, so it gets the same closing and change handlers and
    ''' the current style, and it becomes the target for new tabs. Further work is deferred through
    ''' frmMain's procedure timer, set to fire after 100 ms with DelayedProcedure naming
    ''' DocTabStripCreated, and DoEvents then processes pending window messages.
    ''' </summary>
    Private Sub DotNetBarManager1_BarTearOff(ByVal sender As Object, ByVal e As EventArgs)
        Dim bar As Bar = CType(sender, Bar)
        Try
            ' If a document bar is being torn off, then we need to hook some events from it.
            AddHandler bar.DockTabClosing, AddressOf DocumentBar_DockTabClosing
            AddHandler bar.DockTabChange, AddressOf DocumentBar_DockTabChange

            ' Add our current style to it.
            bar.Style = Me.mBarStyle
            Me.mLastActiveDocBar = bar
            gVars.DelayedProcedure = "DocTabStripCreated"
            frmMain.tmrProcedureDelay.Interval = 100
            frmMain.tmrProcedureDelay.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.DotNetBarManager1_BarTearOff")
        End Try
    End Sub

    ''' <summary>
    ''' Attaches the click handler to the last active bar's tab control when its Tag shows none was
    ''' attached yet; unlike CreateNewDocument, it does not set Tag.
    ''' </summary>
    Public Sub RegisterDocTabstripEvents()
        If Me.mLastActiveDocBar IsNot Nothing AndAlso Me.mLastActiveDocBar.Tag Is Nothing Then
            ' track clicking on the tabstrip/control box
            AddHandler Me.mLastActiveDocBar.DockTabControl.Click, AddressOf Me.DocumentTab_Click
        End If
    End Sub

    ''' <summary>
    ''' The sender is matched against each window's ParentPanel by reference, and the engine window
    ''' is resized to the panel's full width and height at 0,0; a panel with no listed window is
    ''' ignored.
    ''' </summary>
    Private Sub Panel_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'This procedure handles the resizing of a panel that Contains a window
        'and sends a window resize to the engine
        Dim thisPanel As Panel = CType(sender, Panel)
        Dim ThisWindow As FastLookWindow
        DebugOutput("Panel_Resize")
        Try
            For Each ThisWindow In Me.mWindowList
                If ThisWindow IsNot Nothing Then
                    If ThisWindow.ParentPanel IsNot Nothing Then
                        If ThisWindow.ParentPanel Is thisPanel Then
                            DebugOutput("Resizing: " & ThisWindow.Channel)
                            FLAPI.DwgWindowSize(ThisWindow.Channel, 0, 0, thisPanel.Width, thisPanel.Height)
                            Exit For
                        Else
                            DebugOutput("Wind.ParentPanel Is not me")
                        End If
                    Else
                        DebugOutput("Wind.ParentPanel Is Nothing")
                    End If
                End If
            Next
        Catch ex As Exception
            HandleError(True, ex, , "FastLookWindowCollection.Panel_Resize")
        End Try
    End Sub

#End Region

End Class
