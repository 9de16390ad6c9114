' Wraps a native files panel from a tools library: the constructor loads the library when needed,
' creates and shows the panel inside a tab panel, and registers FilesPanelEvent as its callback.
' Properties read and change the panel's folder, selection and position by calling through
' mFLTools with the handle in mFilesPanelInstance, which Close sets back to zero. The panel
' reports clicks, key presses and menu requests to FilesPanelEvent, which dispatches on WParam.
' Depending on the code it views files, refreshes the thumbnail preview, or builds a shared
' context menu whose handlers copy, paste, delete, rename, print and send files. Selected names
' arrive as one vertical-bar separated string that GetFilesPanelSelFileList splits into a 1-based
' array, and GetSelectedFiles prefixes each name with the current folder. InitialPath changes
' folder on a worker thread, and a file requested meanwhile through FullPath waits in
' mPathWaitingToBeSet until that thread applies it.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Directory_Panel

    ' "NavPopUpIndex" variable keeps track of what feature needs to be
    ' initiated when a file is selected in the Files Panel and a FL-4 Files Panel is
    ' currently performing a related function that must be completed. Currently this 
    ' index can be set to the following values:
    '   0 - Indicates that no NAV Pop-Up feature is active
    '   1 - Indicates that "View" needs to be initiated when a file is selected
    '       implemented in a "Smart List" fashion
    '   2 - Indicates that "Print" needs to be initiated when a file is selected
    '       implemented in a "Smart List" fashion
    '
    Public NavPopUpIndex As NAV_INDEX


    ''' <summary>
    ''' Handle of the panel object from the tools library; zero means no panel, and most members
    ''' check it before calling into the library.
    ''' </summary>
    Private mFilesPanelInstance As Integer
    Private InTreeCreate As Boolean
    ''' <summary>
    ''' Kept in a field so the delegate handed to native code stays referenced for the object's
    ''' lifetime; a delegate held only by unmanaged code can be collected by the garbage collector.
    ''' </summary>
    Private CB_Delegate As FilesPanelCallBack
    ''' <summary>
    ''' Nonzero only when this instance loaded the library itself, so Close frees only a library
    ''' this instance loaded.
    ''' </summary>
    Private mFLToolsHandle As Integer
    Private mIsSmartList As Boolean = True
    ''' <summary>
    ''' Gates the FullPath and InitialPath setters; while False both ignore their value.
    ''' </summary>
    Private mEnabled As Boolean = False
    ''' <summary>
    ''' Screen rectangle of the panel as last passed to Move, after conversion from parent client
    ''' coordinates.
    ''' </summary>
    Private mClientRect As New Rectangle()
    Private mParent As DevComponents.DotNetBar.TabControlPanel
    Private mInitialPath As String
    ''' <summary>
    ''' Guarded by mPathLock together with ThreadIsRunning; holds a file passed to FullPath while
    ''' the InitialPath worker runs, or "" when nothing is pending.
    ''' </summary>
    Private mPathWaitingToBeSet As String
    Private ThreadIsRunning As Boolean
    Private ReadOnly mPathLock As New Object
    Private mPreserveCase As Boolean = False
    ''' <summary>
    ''' Folder the open context menu acts on: CurrentPath for the file-list menu, the clicked folder
    ''' for the folder menu; the paste, new-folder and rename handlers read it.
    ''' </summary>
    Private mSelectedFolder As String

    Private Const WM_KEYDOWN = &H100
    Private Const WM_KEYUP = &H101

    ''' <summary>
    ''' Chosen in the constructor from gVars.Version; every panel operation goes through it.
    ''' </summary>
    Private mFLTools As FLTools_Interface

    Public Sub New(ByVal Parent As DevComponents.DotNetBar.TabControlPanel, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, Optional ByVal FLToolsIsLoaded As Boolean = False)
        Try
            mParent = Parent

            Dim FLToolsString As String
            If gVars.Version > 14 Then
                'Version 5
                FLToolsString = gVars.AppPath & "\FLTools32.dll"
            Else
                'Versions 2, 3, 4
                FLToolsString = gVars.AppPath & "\FLTools.dll"
            End If

            ' Callers that have already loaded the library pass True, which leaves mFLToolsHandle
            ' at zero so Close will not free it.
            If Not FLToolsIsLoaded Then
                mFLToolsHandle = FLAPI.LoadLibrary(FLToolsString)
                ' A failed load ends the whole application with End after the message, since no
                ' member of this class can work without the library.
                If mFLToolsHandle = 0 Then
                    'Could not load FLTOOLS
                    MsgboxA("Could not load FLTOOLS!")
                    End
                End If
            End If

            If gVars.Version > 14 Then
                mFLTools = New FLTools15
            Else
                mFLTools = New FLTools14
            End If

            InTreeCreate = True
            mFilesPanelInstance = mFLTools.GetControl(20)
            ' Returning here leaves mFilesPanelInstance at 0, so members that check the handle
            ' skip their native calls.
            If mFilesPanelInstance = 0 Then 'Couldn't retrieve FilesPanel object
                MsgboxA("Could not get a Files Panel Object!")
                Exit Sub
            End If

            'Create the FilesPanel Object
            mFLTools.FilesPanelCreate(mFilesPanelInstance, CType(CType(mParent, Control).Handle.ToInt32, IntPtr), x, y, nWidth, nHeight)

            'Make the window visible
            mFLTools.FilesPanelShow(mFilesPanelInstance)

            ' Set the FilesPanel callback routine
            SetFilesPanelCallback(mFilesPanelInstance)

            ' The panel is created with the parent tab panel's window as its native parent, shown,
            ' and only then given its callback, because the callback is attached to the created
            ' panel handle.
            InTreeCreate = False
        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.New")
        End Try
    End Sub

    Public Sub Close()
        Try

            ' Zeroed before the library is freed so later property reads take their no-panel
            ' branches; any error during release is swallowed.
            mFilesPanelInstance = 0

            If mFLToolsHandle <> 0 Then FLAPI.FreeLibrary(mFLToolsHandle)
        Catch
        End Try
    End Sub

    Public Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal Value As Boolean)
            mEnabled = Value
        End Set
    End Property


    Public Sub SendKeyStroke(ByVal KeyCode As Integer, ByVal lparam As Integer)
        ' A zero key code is ignored.
        If KeyCode = 0 Then Exit Sub

        ' Down and up are both posted with the same key code and lParam so the panel receives a
        ' complete keystroke.
        mFLTools.FilesPanelPostMessage(mFilesPanelInstance, WM_KEYDOWN, CType(KeyCode, IntPtr), CType(lparam, IntPtr))
        mFLTools.FilesPanelPostMessage(mFilesPanelInstance, WM_KEYUP, CType(KeyCode, IntPtr), CType(lparam, IntPtr))
    End Sub

    Public Sub SetFocus()
        mFLTools.FilesPanelSetFocus(mFilesPanelInstance)
    End Sub

    Public Event DirectoryChanged(ByVal NewPath As String)

    Public Property FullPath() As String
        Get
            ' The result is the current folder joined directly with the first selected name;
            ' folder "C:\Docs\" and selection "a.txt|b.txt" give "C:\Docs\a.txt". It is empty when
            ' there is no panel, no folder or no selection.
            If mFilesPanelInstance <> 0 Then
                Dim ipan As Integer
                Dim buff As New System.Text.StringBuilder

                Dim ThisDir As String = CurrentPath
                If ThisDir = "" Then Return ""

                'Get the buffer size to receive the data
                ipan = mFLTools.FilesPanelGetCurFileSel_GetSize(mFilesPanelInstance, Nothing)
                ' The size is queried first so the builder can hold the whole separated selection
                ' string.
                buff.EnsureCapacity(ipan)

                mFLTools.FilesPanelGetCurFileSel(mFilesPanelInstance, buff)

                ' Get the list of files from FLTOOLS
                Dim FileList(0) As String
                If GetFilesPanelSelFileList(buff.ToString, FileList) <> 0 Then
                    DebugOutput("ThisDir & FileList(1):" & ThisDir & FileList(1))
                    Return ThisDir & FileList(1)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            Try
                ' Only an enabled smart-list panel accepts a path, and only for an existing file;
                ' anything else is ignored without error.
                If mIsSmartList And mEnabled Then
                    If File.Exists(Value) Then
                        ' While the background SetCurDir is still running, the file is parked in
                        ' mPathWaitingToBeSet so SetInitialPath selects it after the folder
                        ' change. A later value replaces an earlier pending one.
                        ' The lock covers only the flag and the parked path, never a call into the
                        ' tools library, so neither thread waits on the other's call.
                        Dim IsParked As Boolean
                        SyncLock mPathLock
                            IsParked = ThreadIsRunning
                            If IsParked Then mPathWaitingToBeSet = Value
                        End SyncLock
                        If Not IsParked Then mFLTools.FilesPanelSetFullPath(mFilesPanelInstance, Value)
                    End If
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.FullPath.Set")
            End Try
        End Set
    End Property

    Public Property IsSmartList() As Boolean
        Get
            Return mIsSmartList
        End Get
        Set(ByVal value As Boolean)
            mIsSmartList = value
        End Set
    End Property

    Public ReadOnly Property FileCount() As Integer
        Get
            ' Any nonzero handle counts as True here, so with no panel the count is 0.
            If mFilesPanelInstance Then
                Return mFLTools.FilesPanelGetCount(mFilesPanelInstance)
            Else
                Return 0
            End If
        End Get
    End Property

    Public Property SelectedIndex() As Integer
        Get
            If mFilesPanelInstance <> 0 Then
                Dim iSelectedIndex As Integer = mFLTools.FilesPanelGetCurSel(mFilesPanelInstance)
                ' The native -1 for no selection is reported as 0, the same value as the first
                ' item.
                If iSelectedIndex > -1 Then
                    Return (iSelectedIndex)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            Dim ItemCount As Integer
            ItemCount = mFLTools.FilesPanelGetCount(mFilesPanelInstance)
            ' Only 0 through count-1 are accepted; with 5 items, 5 or -1 leaves the selection
            ' unchanged. The current item is deselected first so that only the new item stays
            ' selected.
            If Value > -1 And Value <= (ItemCount - 1) Then
                Dim CurSel As Integer = mFLTools.FilesPanelGetCurSel(mFilesPanelInstance)
                mFLTools.FilesPanelSetSel(mFilesPanelInstance, CurSel, 0)
                mFLTools.FilesPanelSetSel(mFilesPanelInstance, Value, 1)
            End If
        End Set
    End Property

    Public Property SelectedIndexes() As Integer()
        Get
            ' With no panel or no selection the result is a one-element array holding 0.
            Dim Ret(0) As Integer
            If mFilesPanelInstance <> 0 Then
                Dim i As Integer
                Dim SelCount As Integer
                Dim SelIndex As Integer
                Dim ItemCount As Integer

                'get the count of items in the list
                ItemCount = mFLTools.FilesPanelGetCount(mFilesPanelInstance)

                'get the count of selected items in the list
                SelCount = mFLTools.FilesPanelGetSelCount(mFilesPanelInstance)

                If (SelCount > 0) Then

                    ReDim Ret(SelCount - 1)
                    SelIndex = 0
                    'set the return array of selected indexes
                    For i = 0 To ItemCount - 1
                        ' Every item is scanned and selected indexes are recorded in order until
                        ' SelCount are found; five items with 1 and 3 selected give {1, 3}.
                        If SelIndex < SelCount AndAlso (mFLTools.FilesPanelGetSel(mFilesPanelInstance, i) = 1) Then
                            Ret(SelIndex) = i
                            SelIndex = SelIndex + 1
                        End If
                    Next
                End If
            End If

            Return Ret
        End Get
        Set(ByVal Value As Integer())

            Dim i As Integer
            Dim ItemCount As Integer

            ' All items are cleared first, so the value replaces the selection rather than adding
            ' to it, and Nothing leaves no item selected. Indexes in the value are passed to the
            ' panel without a range check.
            ItemCount = mFLTools.FilesPanelGetCount(mFilesPanelInstance) - 1

            For i = 0 To ItemCount
                mFLTools.FilesPanelSetSel(mFilesPanelInstance, i, 0)
            Next i

            If Not Value Is Nothing Then
                For Each i In Value
                    mFLTools.FilesPanelSetSel(mFilesPanelInstance, i, 1)
                Next
            End If
        End Set
    End Property

    Public Property CurrentPath() As String
        Get
            Try
                If mFilesPanelInstance <> 0 Then
                    Dim FullPath As New System.Text.StringBuilder(256)
                    mFLTools.FilesPanelGetCurDir(mFilesPanelInstance, FullPath, 255)
                    Return FullPath.ToString
                Else
                    Return ""
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.CurrentPath.Get")
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            ' Unlike InitialPath, this change runs on the calling thread, and a folder that does
            ' not exist is ignored.
            If mFilesPanelInstance <> 0 AndAlso Directory.Exists(Value) Then
                mFLTools.FilesPanelSetCurDir(mFilesPanelInstance, Value)
            End If
        End Set
    End Property

    Public Sub ClearSelections()
        If mFilesPanelInstance = 0 Then Exit Sub

        Dim i, ItemCount As Integer

        ' ItemCount holds the last index, so the loop covers every item; with an empty list it is
        ' -1 and the loop does not run.
        ItemCount = mFLTools.FilesPanelGetCount(mFilesPanelInstance) - 1

        For i = 0 To ItemCount
            mFLTools.FilesPanelSetSel(mFilesPanelInstance, i, 0)
        Next i
    End Sub

    Public ReadOnly Property NumSelectedFiles() As Integer
        Get
            If mFilesPanelInstance <> 0 Then
                Dim iNumSelectedFiles As Integer = mFLTools.FilesPanelGetSelCount(mFilesPanelInstance)
                ' Counts below 1 are reported as 0.
                If iNumSelectedFiles > 0 Then
                    Return (iNumSelectedFiles)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedFiles() As String()
        Get
            Try
                Dim ipan As Integer
                Dim buff As New System.Text.StringBuilder

                'Get the buffer size to receive the data
                ipan = mFLTools.FilesPanelGetCurFileSel_GetSize(mFilesPanelInstance, Nothing)
                ' Names come back without their folder, in a 1-based array whose slot 0 is unused;
                ' an error returns a one-element array. GetSelectedFiles gives full paths instead.
                buff.EnsureCapacity(ipan)

                mFLTools.FilesPanelGetCurFileSel(mFilesPanelInstance, buff)

                ' Get the list of files from FLTOOLS
                Dim FileList(0) As String

                GetFilesPanelSelFileList(buff.ToString, FileList)
                Return FileList
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.SelectedFiles.Get")
                Dim Ret(0) As String
                Return Ret
            End Try
        End Get
    End Property

    Public WriteOnly Property InitialPath() As String
        Set(ByVal Value As String)
            Try
                ' An empty path or a disabled panel leaves the folder unchanged and starts no
                ' thread.
                If Value = "" Or mEnabled = False Then Exit Property

                If mFilesPanelInstance <> 0 Then
                    mInitialPath = Value

                    'On Windows Vista, the SetCurDir() command eats up too long and takes max CPU.
                    'this causes other apps, like Access, to run incredibly slow.  Here, we use a new 
                    'thread to set the Initial Path value.  Fortunately, Windows runs threads in parallel fashion
                    Dim st As New System.Threading.Thread(AddressOf SetInitialPath)
                    ' The flag is raised before the thread starts, so a FullPath set arriving
                    ' after this point is parked instead of racing the folder change.
                    ThreadIsRunning = True
                    st.Start()

                End If
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.InitialPath.Set")
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Runs on the worker thread. The pending full path is taken and the flag cleared together, so no
    ''' new path is parked after the check; the path is applied only after the directory change.
    ''' </summary>
    Private Sub SetInitialPath()
        Dim PathToSet As String
        ' This call runs outside the lock, so a FullPath setter on another thread never waits for
        ' it; it only parks its file.
        mFLTools.FilesPanelSetCurDir(mFilesPanelInstance, mInitialPath)
        SyncLock mPathLock
            PathToSet = mPathWaitingToBeSet
            mPathWaitingToBeSet = ""
            ThreadIsRunning = False
        End SyncLock
        ' The pending file is applied after the lock is released, keeping every tools call outside
        ' the lock.
        If PathToSet <> "" Then mFLTools.FilesPanelSetFullPath(mFilesPanelInstance, PathToSet)
    End Sub

    Public Sub RefreshFileList()
        Try
            If mFilesPanelInstance <> 0 Then
                ' Reloads only the file list; RefreshFolderList reloads the folder tree instead.
                mFLTools.FilesPanelRefreshFileList(mFilesPanelInstance)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.Refresh")
        End Try
    End Sub

    Public Sub RefreshFolderList()
        Try
            If mFilesPanelInstance <> 0 Then
                ' Called after a folder is created or renamed so the tree shows the change.
                mFLTools.FilesPanelRefreshDirTree(mFilesPanelInstance)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.Refresh")
        End Try
    End Sub

    Public Sub Move(ByVal X As Integer, ByVal Y As Integer, ByVal width As Integer, ByVal Height As Integer)
        Try
            'Set DirPanel location
            If mFilesPanelInstance <> 0 Then mFLTools.FilesPanelSetPos(mFilesPanelInstance, X, Y, width, Height)
            mClientRect.X = X
            mClientRect.Y = Y
            mClientRect.Width = width
            mClientRect.Height = Height
            ' The stored rectangle is converted to screen coordinates: if the parent's client area
            ' starts at screen (100, 50), Move(10, 20, w, h) stores (110, 70, w, h). It is updated
            ' even when no panel exists.
            mClientRect = CType(mParent, Control).RectangleToScreen(mClientRect)
        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.Move")
        End Try
    End Sub

    Public Sub UpdateLinkText()
        ' Skipped when no panel exists.
        If mFilesPanelInstance <> 0 Then mFLTools.FilesPanelSetFileTypeLinkText(mFilesPanelInstance)
    End Sub

    'Add extra menu options and create the context menu
    Private Sub CreateContextMenu()
        Try

            ' See if the selected file supports thumbnails
            Dim bSupportsThumbnails As Boolean
            Dim sSelectedFiles(0) As String
            ' GetSelectedFiles fills a 1-based array of full paths and returns the count.
            Dim iNumSelectedFiles As Integer = GetSelectedFiles(sSelectedFiles)

            ' With nothing selected the menu keeps its previous items and is not rebuilt.
            If iNumSelectedFiles = 0 Then Exit Sub

            ' Thumbnail preview is offered only for exactly one file whose identified type is in
            ' the first list; any other type, including those in the second list, leaves it off.
            If iNumSelectedFiles = 1 Then
                Select Case FLAPI.IdentifyFileType(sSelectedFiles(1))
                    Case 1, 2, 4, 28, 29, 32, 33, 34
                        bSupportsThumbnails = True
                    Case 3, 30, 31

                End Select
            End If

            Dim mMenu As ContextMenu = frmMain.FilesPanelMenu
            Dim NewItem As MenuItem
            ' The menu is shared with CreateDirectoryContextMenu, so it is cleared and rebuilt on
            ' every request; the handlers are bound through DirPanel rather than Me.
            mMenu.MenuItems.Clear()

            NewItem = mMenu.MenuItems.Add("View", New EventHandler(AddressOf DirPanel.ViewMenu_Clicked))
            If iNumSelectedFiles = 0 Then NewItem.Enabled = False

            NewItem = mMenu.MenuItems.Add("Copy", New EventHandler(AddressOf DirPanel.CopyMenu_Clicked))
            If iNumSelectedFiles = 0 Or flPerm.CopyFileOK = 0 Then NewItem.Enabled = False

            NewItem = mMenu.MenuItems.Add("Paste", New EventHandler(AddressOf DirPanel.PasteMenu_Clicked))
            ' CopiedFiles is 1-based, so an upper bound below 1 means nothing has been copied yet.
            If UBound(CopiedFiles) < 1 Or flPerm.CopyFileOK = 0 Then NewItem.Enabled = False

            NewItem = mMenu.MenuItems.Add("Delete", New EventHandler(AddressOf DirPanel.DeleteMenu_Clicked))
            If iNumSelectedFiles = 0 Or flPerm.DeleteFileOK = 0 Then NewItem.Enabled = False

            NewItem = mMenu.MenuItems.Add("Rename", New EventHandler(AddressOf DirPanel.RenameMenu_Clicked))
            ' Rename and Properties act on a single file, so they stay off when several files are
            ' selected.
            If iNumSelectedFiles <> 1 Or flPerm.RenameFileOK = 0 Then NewItem.Enabled = False

            NewItem = mMenu.MenuItems.Add("Send...", New EventHandler(AddressOf DirPanel.SendMenu_Clicked))
            ' Send needs both the mail service and the permission: availability is applied first,
            ' and the check below can only turn the item off.
            NewItem.Enabled = MapiObj.IsAvailable
            If iNumSelectedFiles = 0 Or flPerm.EmailOK = 0 Then NewItem.Enabled = False

            NewItem = mMenu.MenuItems.Add("Print", New EventHandler(AddressOf DirPanel.PrintMenu_Clicked))
            If iNumSelectedFiles = 0 Or flPerm.PrintOK = 0 Then NewItem.Enabled = False

            NewItem = mMenu.MenuItems.Add("Properties", New EventHandler(AddressOf DirPanel.PropertiesMenu_Clicked))
            If iNumSelectedFiles <> 1 Then NewItem.Enabled = False

            mMenu.MenuItems.Add("-")

            NewItem = mMenu.MenuItems.Add("Thumbnail Preview", New EventHandler(AddressOf DirPanel.PreviewMenu_Clicked))
            NewItem.Enabled = bSupportsThumbnails

            mMenu.MenuItems.Add("-")

            NewItem = mMenu.MenuItems.Add("Add to Table", New EventHandler(AddressOf DirPanel.AddToTableMenu_Clicked))
            If iNumSelectedFiles = 0 Or gDB.HasEditPermission = 0 Then NewItem.Enabled = False

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "Directory_Panel.CreateContextMenu")
        End Try

    End Sub

    Private Sub CreateDirectoryContextMenu()
        Try
            Dim NewFolder As MenuItem
            Dim bFTPSite As Boolean = IsFTPSite(mSelectedFolder)

            Dim mMenu As ContextMenu = frmMain.FilesPanelMenu
            mMenu.MenuItems.Clear()

            NewFolder = mMenu.MenuItems.Add("New Folder", New EventHandler(AddressOf DirPanel.NewDirectoryMenu_Clicked))
            ' Folders whose path starts with "ftp" get all three items disabled; New Folder and
            ' Rename also follow the copy permission.
            If bFTPSite Or flPerm.CopyFileOK = 0 Then NewFolder.Enabled = False

            NewFolder = mMenu.MenuItems.Add("Rename", New EventHandler(AddressOf DirPanel.RenameDirectoryMenu_Clicked))
            If bFTPSite Or flPerm.CopyFileOK = 0 Then NewFolder.Enabled = False

            NewFolder = mMenu.MenuItems.Add("Paste", New EventHandler(AddressOf DirPanel.PasteDirectoryMenu_Clicked))
            ' Length below 2 is the same empty test as an upper bound below 1 in the file menu.
            If bFTPSite Or CopiedFiles.Length < 2 Or flPerm.CopyFileOK = 0 Then NewFolder.Enabled = False

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.CreateDirectoryContextMenu")
        End Try

    End Sub

    Private Sub NewDirectoryMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mForm As FileDialog = New FileDialog
        Try

            mForm.Location = frmMain.PointToScreen(New Point(0, 0))
            mForm.Text = "New Folder"
            mForm.Label1.Text = "Current Folder:"
            mForm.Label2.Text = "Enter the new sub-folder name:"
            Dim sCurDirectory As String = mSelectedFolder
            ' The trailing backslash is dropped so the last segment can be shown:
            ' "C:\Data\Reports\" displays "Reports".
            If sCurDirectory.EndsWith("\") Then sCurDirectory = Strings.Left(sCurDirectory, sCurDirectory.Length - 1)
            mForm.txtCurrent.Text = sCurDirectory.Substring(sCurDirectory.LastIndexOf("\") + 1)
            mForm.txtNew.Text = "New Folder"
            mForm.txtCurrent.Enabled = False
            Dim bDone As Boolean = False
            ' The dialog is shown again until a folder is created, the user cancels, or the name
            ' is left empty; an existing name only shows a message and loops.
            Do While Not bDone
                mForm.ShowDialog()
                If mForm.DialogResult = Windows.Forms.DialogResult.OK And mForm.txtNew.Text <> "" Then
                    ' The separator is restored before joining: "C:\Data\Reports" plus "Q1"
                    ' creates "C:\Data\Reports\Q1".
                    If Not sCurDirectory.EndsWith("\") Then sCurDirectory = sCurDirectory & "\"
                    If Directory.Exists(sCurDirectory & mForm.txtNew.Text) Then
                        MsgboxA("This folder already Exists!")
                    Else
                        bDone = True
                        System.IO.Directory.CreateDirectory(sCurDirectory & mForm.txtNew.Text)
                        RefreshFolderList()
                    End If
                Else
                    bDone = True
                End If
            Loop

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.NewDirectoryMenu_Clicked")
        Finally
            mForm.Dispose()
        End Try
    End Sub

    Private Sub RenameDirectoryMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mForm As FileDialog = New FileDialog
        Try

            mForm.Location = frmMain.PointToScreen(New Point(0, 0))
            mForm.Text = "Rename Folder"
            mForm.Label1.Text = "Current Name:"
            mForm.Label2.Text = "Enter the new folder name:"
            Dim sCurDirectory As String = mSelectedFolder
            If sCurDirectory.EndsWith("\") Then
                sCurDirectory = Strings.Left(sCurDirectory, sCurDirectory.Length - 1)
            End If
            mForm.txtCurrent.Text = sCurDirectory.Substring(sCurDirectory.LastIndexOf("\") + 1)
            ' The parent keeps its trailing backslash: "C:\Data\Reports" gives parent "C:\Data\"
            ' and current name "Reports".
            Dim ParentDirectory As String = Strings.Left(sCurDirectory, sCurDirectory.LastIndexOf("\") + 1)
            mForm.txtNew.Text = mForm.txtCurrent.Text
            mForm.txtCurrent.Enabled = False
            Dim bDone As Boolean = False
            Do While Not bDone
                mForm.ShowDialog()
                If mForm.DialogResult = Windows.Forms.DialogResult.OK And mForm.txtNew.Text <> "" Then
                    If Not ParentDirectory.EndsWith("\") Then ParentDirectory &= "\"
                    If Directory.Exists(ParentDirectory & mForm.txtNew.Text) Then
                        MsgboxA("A folder already exists with this name!")
                    Else
                        Try
                            ' bDone is set before the rename, so a failure shows the message and
                            ' ends the loop instead of prompting again.
                            bDone = True
                            Rename(ParentDirectory & mForm.txtCurrent.Text, ParentDirectory & mForm.txtNew.Text)
                            RefreshFolderList()
                        Catch
                            MsgboxA("Cannot rename this folder!")
                        End Try
                    End If
                Else
                    bDone = True
                End If
            Loop

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.RenameDirectoryMenu_Clicked")
        Finally
            mForm.Dispose()
        End Try
    End Sub

    Private Sub PasteDirectoryMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' CopiedFiles slot 0 is unused, so copying starts at 1; each target is the chosen
            ' folder joined directly with the source file name.
            For i As Integer = 1 To UBound(CopiedFiles)
                Dim CopiedFileName As String = mSelectedFolder & Path.GetFileName(CopiedFiles(i))
                ' Yes copies with overwrite, since the user has already agreed to replace; No
                ' skips this file; Cancel stops the remaining copies; any other answer skips the
                ' file.
                Select Case OKtoCopy(CopiedFileName)
                    Case MsgBoxResult.Cancel
                        Exit For
                    Case MsgBoxResult.Yes
                        System.IO.File.Copy(CopiedFiles(i), CopiedFileName, True)
                    Case MsgBoxResult.No
                        'do nothing
                End Select
            Next i

            ' The list is refreshed once, after all copies.
            RefreshFileList()

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.PasteDirectoryMenu_Clicked")
        End Try
    End Sub

    Private Sub ViewMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim FileList(0) As String

            If OKForDemo("View") = False Then Exit Sub

            If GetSelectedFiles(FileList) = 1 Then
                ViewFile(FileList(1), VT.FileList, NEW_WINDOW.NW_Decide, "")
            Else
                ViewFile(FileList, VT.FileList)
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.ViewMenu_Clicked")
        End Try
    End Sub

    Private Sub PasteMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            For i As Integer = 1 To UBound(CopiedFiles)
                ' Same loop as PasteDirectoryMenu_Clicked; here mSelectedFolder is the current
                ' folder, recorded when the file-list menu opened.
                Dim CopiedFileName As String = mSelectedFolder & Path.GetFileName(CopiedFiles(i))
                Select Case OKtoCopy(CopiedFileName)
                    Case MsgBoxResult.Cancel
                        Exit For
                    Case MsgBoxResult.Yes
                        System.IO.File.Copy(CopiedFiles(i), CopiedFileName, True)
                    Case MsgBoxResult.No
                        'do nothing
                End Select
            Next i

            RefreshFileList()

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.PasteMenu_Clicked")
        End Try
    End Sub

    Private Function OKtoCopy(ByVal DestinationFile As String) As MsgBoxResult
        ' A destination that does not exist yet returns Yes with no prompt; only an existing file
        ' asks the user.
        If File.Exists(DestinationFile) Then
            Return MsgBox("This folder already contains a file named: '" & Path.GetFileName(DestinationFile) & "'." & vbCrLf & vbCrLf & "Do you wish to replace this file?", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle), "Confirm File Replacement")
        Else
            Return MsgBoxResult.Yes
        End If
    End Function

    Private Sub RenameMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mForm As FileDialog = New FileDialog
        Dim CurrentFile As String
        Dim NewFile As String

        Try

            ' Get the selected file
            Dim FileList(0) As String
            GetSelectedFiles(FileList)
            ' Exactly one file must be selected, which is the only case where FileList has upper
            ' bound 1.
            If UBound(FileList) <> 1 Then Exit Sub
            CurrentFile = FileList(1)

            mForm.Location = frmMain.PointToScreen(New Point(0, 0))
            mForm.Text = "Rename File"
            mForm.Label1.Text = "Current Name:"
            mForm.Label2.Text = "Enter the new file name:"
            mForm.txtCurrent.Text = Path.GetFileName(CurrentFile)
            mForm.txtNew.Text = mForm.txtCurrent.Text
            mForm.txtCurrent.Enabled = False
            Dim bDone As Boolean = False
            Do While Not bDone
                mForm.ShowDialog()
                If mForm.DialogResult = Windows.Forms.DialogResult.OK And mForm.txtNew.Text <> "" Then
                    'Check if the NewFile already exists
                    NewFile = Path.GetDirectoryName(CurrentFile) & "\" & mForm.txtNew.Text
                    ' The new name stays in the same folder: "C:\Docs\a.txt" renamed to "b.txt" is
                    ' checked and renamed as "C:\Docs\b.txt".
                    If File.Exists(NewFile) Then
                        MsgboxA("A file already exists with this name!")
                    Else
                        Try
                            bDone = True
                            Rename(CurrentFile, NewFile)
                            RefreshFileList()
                        Catch
                            MsgboxA("Cannot rename this folder!")
                        End Try
                    End If
                Else
                    bDone = True
                End If
            Loop

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.RenameMenu_Clicked")
        Finally
            mForm.Dispose()
        End Try

    End Sub

    Private Sub DeleteMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim FileList(0) As String

        Try
            If GetSelectedFiles(FileList) > 0 Then
                ' One confirmation covers every selected file.
                If MsgBox("Are you sure you wish to delete these files?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Confirm Deletion") <> MsgBoxResult.Yes Then Exit Sub

                For i = 1 To UBound(FileList)
                    ' Files that no longer exist are skipped. Each failure is reported for that
                    ' file, and the loop goes on to the next file, refreshing the list after each
                    ' deletion.
                    If File.Exists(FileList(i)) Then
                        Try
                            File.Delete(FileList(i))
                            RefreshFileList()
                        Catch ioex As IOException
                            MsgboxA("Could not delete """ & FileList(i) & """. Another application is using this file.")
                        Catch uaex As UnauthorizedAccessException
                            MsgboxA("Could not delete """ & FileList(i) & """. Be sure this file is not set as read-only.")
                        Catch ex As Exception
                            HandleError(True, ex, "", "Directory_Panel.DeleteMenu_Clicked")
                        End Try
                    End If
                Next i
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.DeleteMenu_Clicked")
        End Try
    End Sub

    Private Sub CopyMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only paths are recorded, full and 1-based, in the shared CopiedFiles array; files are
        ' copied when a paste handler runs, and a later Copy replaces the list.
        GetSelectedFiles(CopiedFiles)
    End Sub

    Private Sub SendMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FileList(0) As String
        If GetSelectedFiles(FileList) > 0 Then SendMailProc(FileList)
    End Sub

    Private Sub PrintMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If DemoHasPrinted = True Then
                MsgBox("This demo will only print once per session!", MsgBoxStyle.Exclamation, "Demo Limitation")
                Exit Sub
            End If

            Dim filename(0) As String
            If GetSelectedFiles(filename) > 0 Then
                ' The first file passes 1 and each later file passes 0 as the third PrintFile
                ' argument, all on gChannel.
                FLAPI.PrintFile(gChannel, filename(1), 1)
                For i As Integer = 2 To UBound(filename)
                    FLAPI.PrintFile(gChannel, filename(i), 0)
                Next i
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.PrintMenu_Clicked")
        End Try
    End Sub

    Private Sub PropertiesMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FileList(0) As String

        If GetSelectedFiles(FileList) = 1 Then
            Dim mForm As New FilePropertiesForm
            ' The full path reaches the form through Tag.
            mForm.Tag = FileList(1)
            mForm.ShowDialog()
        End If
    End Sub

    Private Function GetSelectedFiles(ByRef FileList() As String) As Integer
        Try
            Dim iRet As Integer
            Dim ipan As Integer
            Dim buff As System.Text.StringBuilder

            Dim FullPath As New System.Text.StringBuilder(256)
            mFLTools.FilesPanelGetCurDir(mFilesPanelInstance, FullPath, 255)
            ' The array is reset to one empty slot first, because GetFilesPanelSelFileList appends
            ' after the current upper bound and older entries would otherwise remain.
            ReDim FileList(0)

            If FullPath.ToString = "" Then Return 0

            'Get the buffer size to receive the data
            ipan = mFLTools.FilesPanelGetCurFileSel_GetSize(mFilesPanelInstance, Nothing)
            buff = New System.Text.StringBuilder(ipan)
            mFLTools.FilesPanelGetCurFileSel(mFilesPanelInstance, buff)

            ' Get the list of files from FLTOOLS
            iRet = GetFilesPanelSelFileList(buff.ToString, FileList)
            If iRet = 0 Then Return 0
            For i As Integer = 1 To UBound(FileList)
                ' Names are joined to the folder with no separator added: "C:\Docs\" and "a.txt"
                ' give "C:\Docs\a.txt". The return is the count, equal to the upper bound; on an
                ' error the function returns 0.
                FileList(i) = FullPath.ToString & FileList(i)
            Next i
            Return UBound(FileList)
        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.GetSelectedFiles")
        End Try
    End Function

    Private Function OKForDemo(ByVal Action As String) As Boolean
        'silly demo controls
        Dim i As Integer
        ' Any selected item at index 3 or above blocks the action with a message and returns
        ' False; a selection only among indexes 0 to 2 passes.
        For i = 3 To mFLTools.FilesPanelGetCount(mFilesPanelInstance)
            If mFLTools.FilesPanelGetSel(mFilesPanelInstance, i) = 1 Then
                Select Case Action
                    Case "View"
                        MsgBox("This Demo will only view the first three files in the File List!", MsgBoxStyle.Exclamation, "Demo Limitation")
                    Case "Print"
                        MsgBox("This Demo will only print the first three files in the File List!", MsgBoxStyle.Exclamation, "Demo Limitation")
                End Select
                Return False
            End If
        Next i
        Return True
    End Function

    ' This method puts all of the filenames in the current FilesPanel in FileList()
    '   This is used to preload the FILES_TO_ADD() array used in MovePage.New().
    Public Function GetAllFilesInList(ByRef FileList() As String) As Boolean
        Dim ItemCount As Integer
        Try
            ReDim FileList(0)

            Dim ipan As Integer
            Dim buff As System.Text.StringBuilder
            Dim FullPath As New System.Text.StringBuilder(256)
            mFLTools.FilesPanelGetCurDir(mFilesPanelInstance, FullPath, 255)
            If FullPath.ToString = "" Then Return False

            ItemCount = mFLTools.FilesPanelGetCount(mFilesPanelInstance)
            If ItemCount > 0 Then
                ' The result is 1-based, holding the panel's text for each item, with item 0 in
                ' slot 1; the names are not joined to the folder. It is False for no folder, an
                ' empty list or an error.
                ReDim FileList(ItemCount)
                For ipan = 0 To ItemCount - 1
                    buff = New System.Text.StringBuilder(256)
                    mFLTools.FilesPanelGetText(mFilesPanelInstance, ipan, buff)
                    FileList(ipan + 1) = buff.ToString
                Next ipan
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.GetAllFilesInList")
        End Try
    End Function

    Public Sub PreviewMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The preview object is created on first use; from then on, view requests and selection
        ' changes send the file to it.
        If ThumbNailObj Is Nothing Then ThumbNailObj = New PreviewClass

        'Launch the thumbnail preview
        Dim FileList(0) As String
        If GetSelectedFiles(FileList) = 1 Then ThumbNailObj.CurrentFile = FileList(1)
    End Sub

    Public Sub AddToTableMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FileList(0) As String
        If GetSelectedFiles(FileList) > 0 Then
            ' Files matches FileList index for index, so slot 0 keeps its default values; only
            ' filled slots receive a name and an identified type.
            Dim Files(FileList.Length - 1) As FILES_TO_ADD
            For i As Integer = 0 To FileList.Length - 1
                If FileList(i) <> "" Then
                    Files(i).FileName = FileList(i)
                    Files(i).FileType = CType(FLAPI.IdentifyFileType(FileList(i)), FILE_TYPE)
                End If
            Next i

            AddTheseFilesToTable(Files, CurTable, 0)
        End If
    End Sub

    Public Sub AddToGroupsMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FileList(0) As String
        If GetSelectedFiles(FileList) > 0 Then GroupsObj.AddTheseFilesToGroup(FileList)
    End Sub


    ''' <summary>
    ''' Selects the dialog layout in ShowFolderDialog.
    ''' </summary>
    Private Enum DIALOG_ACTION
        RenameFolder = 1
        NewFolder = 2
    End Enum

    ''' <summary>
    ''' Named values start at 1, and NAV_ADD_DATA adds a value beyond those listed at the field;
    ''' NavPopUpIndex starts at 0, which has no named member.
    ''' </summary>
    Public Enum NAV_INDEX
        NAV_VIEW = 1
        NAV_PRINT = 2
        NAV_ADD_DATA = 3
    End Enum

#Region " FilesPanelEvent Code "
    ''' <summary>
    ''' The tools library calls this through CB_Delegate with the panel handle, an event code in
    ''' WParam and event data in lParam. Code 8 returns 1; every other handled code, any unhandled
    ''' code and any error return 0.
    ''' </summary>
    Public Function FilesPanelEvent(ByVal ipan As Integer, ByVal WParam As Integer, ByVal lParam As Integer) As Integer
        Dim FileList(0) As String
        Try

            DebugOutput("FilesPanel - WParam: " & CStr(WParam) & ", lParam: " & CStr(lParam))

            Select Case WParam

                Case 11  'FILE_TAB_EVENT_FILE_SEL_CHANGE
                    'The selected index in the files list has changed
                    'Update the tooltip that displays on the status bar
                    'Update the FL-4 Insert Image tool tip to indicate
                    'the number of selected files
                    Dim iNumSelectedFiles As Integer = mFLTools.FilesPanelGetSelCount(ipan)

                    If ThumbNailObj IsNot Nothing Then
                        'Update the thumbnail image if-and-only-if exactly one item is selected
                        Dim slFileList(0) As String
                        ' The preview follows the selection only when exactly one file is
                        ' selected; otherwise it keeps showing its previous file.
                        If GetSelectedFiles(slFileList) = 1 Then ThumbNailObj.CurrentFile = slFileList(1)
                    End If

                    If iNumSelectedFiles > 0 Then
                        ' The Print button state is refreshed only while something is selected;
                        ' clearing the selection leaves it as it was.
                        frmMain.DotNetBarManager1.Items("ID_Print").Enabled = Tools.IsOKToPrint()
                    End If
                    Return 0

                    'FILES_TAB_EVENT_FILE_VIEW_REQUEST
                Case 4
                    Try
                        ' A blocked demo selection returns 0 through Exit Function, the same as a
                        ' handled view.
                        If Not OKForDemo("View") Then Exit Function
                        ViewFromFilesSelected(ipan)
                        Return 0
                    Catch ex As Exception
                        HandleError(True, ex, "", "Directory_Panel.FilesPanelEvent.FILE_TAB_EVENT_FILE_DBLCLK")
                        Return 0
                    End Try

                    'FL_FT_PERMITS = 12
                Case 12
                    Return 0

                    'FILES_TAB_EVENT_CONTEXT_MENU_REQUEST
                Case 13

                    'If there is no file selected then do nothing
                    If mFLTools.FilesPanelGetSelCount(ipan) = 0 Then Exit Function

                    'Get the current directory 
                    mSelectedFolder = CurrentPath

                    'Put up the files panel list context menu
                    CreateContextMenu()
                    ' Nothing is shown when no file is selected. The current folder is recorded so
                    ' that paste targets it, and the menu appears at the cursor in frmMain client
                    ' coordinates.
                    frmMain.FilesPanelMenu.Show(frmMain, frmMain.PointToClient(Cursor.Position))
                    Return 0

                    'FL_DP_EXT_LIST_RQST
                Case 8

                    'User wants to display the extension list.  This event is sent when user
                    'clicks the right arrow to the right of the file types link.  We will
                    'display the extension list retrieving the text directly from the files
                    'panel.
                    DisplayFileTypesList(mParent.PointToScreen(New Point(0, 20)))
                    Return 1

                    'FL_DP_CL_EXT_LIST
                Case 9
                    gVars.ExtensionListIsActive = False
                    Return 0

                    'FILES_TAB_EVENT_FOLDER_CONTEXT_MENU_REQUEST 
                Case 14

                    'Get the selected directory
                    Dim CurDirectory As String = Marshal.PtrToStringAnsi(New IntPtr(lParam))

                    'Put up the folder list context menu
                    If CurDirectory <> "" Then
                        ' lParam carries the address of an ANSI string with the clicked folder
                        ' path, copied above into a managed string; an empty path shows no menu.
                        mSelectedFolder = CurDirectory
                        CreateDirectoryContextMenu()
                        frmMain.FilesPanelMenu.Show(frmMain, frmMain.PointToClient(Cursor.Position))
                    End If
                    Return 0
                Case 15 'WM_KEYDOWN
                    Select Case lParam
                        Case 13 'vbEnter
                            ' Enter (lParam 13) views the selection the same way as a view
                            ' request; OKForDemo is not consulted on this path.
                            ViewFromFilesSelected(ipan)
                    End Select
                    Return 0
            End Select

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.FilesPanelEvent")
        End Try

    End Function

    Private Sub ViewFromFilesSelected(ByVal ipan As Integer)
        Try
            'Get the current directory and ensure it is not empty
            Dim Curdir As String = CurrentPath
            If Curdir = "" Then Exit Sub

            'Get the buffer size to receive the data
            Dim FileListLen As Integer = mFLTools.FilesPanelGetCurFileSel_GetSize(ipan, Nothing)
            Dim CurFileSel As New System.Text.StringBuilder(FileListLen)
            'Get the selected filename(s)
            mFLTools.FilesPanelGetCurFileSel(ipan, CurFileSel)

            ' Get the list of files from FLTOOLS
            Dim FileList(0) As String
            If GetFilesPanelSelFileList(CurFileSel.ToString, FileList) = 0 Then Exit Sub
            DebugOutput("ThisDir & FileList(1):" & Curdir & FileList(1))
            If ThumbNailObj Is Nothing Then
                ' Length includes the unused slot 0, so above 2 means two or more names; three
                ' names give Length 4 and a four-slot FLs with slot 0 empty.
                If FileList.Length > 2 Then
                    Dim FLs(UBound(FileList)) As String
                    For x As Integer = 1 To UBound(FileList)
                        FLs(x) = Curdir & FileList(x)
                    Next x

                    'Launch the viewer for a multifile view
                    ViewFile(FLs, VT.FileList)
                Else
                    'Launch the viewer with a single selected file
                    ViewFile(Curdir & FileList(1), VT.FileList, NEW_WINDOW.NW_Decide, "")
                End If
            Else
                ' While the preview is open, only the first selected file is sent to it and no
                ' viewer opens.
                ThumbNailObj.CurrentFile = Curdir & FileList(1)
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.ViewFromFilesSelected")
        End Try
    End Sub

    Private Function GetFilesPanelSelFileList(ByVal FileBuff As String, ByRef FileList() As String) As Integer
        Const ASCII_VBAR As Byte = 124

        Try
            GetFilesPanelSelFileList = 0

            ' An empty buffer returns 0 and leaves FileList untouched.
            If FileBuff = "" Then Exit Function

            ' Chop up Source file name(s) into FileList()
            Dim pszFileChar() As String
            ' Names are separated by vertical bars, and empty pieces are dropped: "a.txt||b.txt|"
            ' splits into "a.txt", "", "b.txt", "" and appends only a.txt and b.txt.
            pszFileChar = FileBuff.Split(Chr(ASCII_VBAR))
            For i As Integer = 0 To UBound(pszFileChar)
                If pszFileChar(i) <> "" Then
                    ' Each name is appended after the current upper bound, so callers pass a fresh
                    ' one-slot array to get a 1-based list.
                    ReDim Preserve FileList(UBound(FileList) + 1)
                    FileList(UBound(FileList)) = pszFileChar(i)
                End If

            Next i
            ' The return is the final upper bound, which equals the name count only when the array
            ' started with one slot; an error before this line returns 0.
            GetFilesPanelSelFileList = UBound(FileList)

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "Directory_Panel.GetFilesPanelSelFileList")
        End Try
    End Function

    ''' <summary>
    ''' Registration uses the handle passed in, while the guard tests mFilesPanelInstance; the
    ''' constructor passes the same value for both.
    ''' </summary>
    Private Sub SetFilesPanelCallback(ByVal ipan As Integer)
        'Set the files panel parent event callback
        If mFilesPanelInstance <> 0 Then
            'set a delegate callback EventParent procedure. 
            CB_Delegate = New FilesPanelCallBack(AddressOf FilesPanelEvent)
            'Set the FILES_PANEL parent object event handler to be FilesPanelEvent
            mFLTools.FilesPanelSetParentEventCallback(ipan, CB_Delegate, 0)
        End If
    End Sub

#End Region

#Region " FilesPanel Support Functions "

    Private Function IsFTPSite(ByVal Folder As String) As Boolean
        If Strings.LCase(Strings.Left(Folder, 3)) = "ftp" Then Return True Else Return False
    End Function

#End Region

#Region " Directory Dialog Form "
    ''' <summary>
    ''' Fills a dialog for NewFolder with the current folder minus its trailing backslash and "New
    ''' Folder" as the suggested name; RenameFolder has no branch here.
    ''' </summary>
    Private Sub ShowFolderDialog(ByVal ActionType As DIALOG_ACTION)
        Dim mFileDialog As FileDialog = New FileDialog
        mFileDialog.Location = frmMain.PointToScreen(New Point(0, 0))


        Select Case ActionType
            Case DIALOG_ACTION.NewFolder
                mFileDialog.Label1.Text = "Current Folder:"
                mFileDialog.Label2.Text = "Enter the new sub-folder name:"
                mFileDialog.txtCurrent.Text = CurrentPath
                If mFileDialog.txtCurrent.Text.EndsWith("\") Then
                    mFileDialog.txtCurrent.Text = Strings.Left(mFileDialog.txtCurrent.Text, mFileDialog.txtCurrent.Text.Length - 1)
                End If
                mFileDialog.txtNew.Text = "New Folder"
        End Select

    End Sub
#End Region

End Class
