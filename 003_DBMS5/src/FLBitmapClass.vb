Imports System.IO
Imports DevComponents.DotNetBar
Imports PictureDBLibrary

''' <summary>
''' Shows the files of one folder as a grid of thumbnails inside a tab panel, or one of several
''' message pages in place of the grid: catalog options, cataloging in progress, FTP not supported,
''' or no files. Thumbnails are read from a picture catalog database through PictureClass, which is
''' opened for each redraw. Files that are missing from the catalog get one of three shared
''' placeholder bitmaps. Cataloging runs in an external executable. The CatalogTask* properties let
''' a caller record that task's window handle and percentage under the index passed to it as /CI.
''' </summary>
Public Class FLBitmapClass
#Region "Declarations"
    Private mParent As TabControlPanel
    Private mBitMapChannel As Integer = 0
    Private WithEvents mDisplayPanel As PanelEx
    Private WithEvents mButtonPanel As PanelEx
    Private WithEvents mScrollBar As VScrollBar
    Private WithEvents mProgressBar As ProgressBar
    Private mtxtCatalogFolder, mlblCatalogHeader, mtxtCatalogAll, mlblFooter As Label
    Private WithEvents mbtnCatalogFolder, mbtnCatalogAll, mbtnEndCatalog As ButtonX
    Private WithEvents mbtnCatalogFolderGraphic, mbtnCatalogAllGraphic As ButtonX
    Private mPicturBoxArray() As Panel
    Private mBitmapWidth, mBitmapHeight As Integer
    ''' <summary>
    ''' Set in DisplayBitmapsForThisList from the folder's catalog entry. These colors are used only
    ''' when drawing the placeholder bitmaps.
    ''' </summary>
    Private mBitmapBackground, mBitmapForground As Color
    ''' <summary>
    ''' The three placeholders are drawn on first use and then shared by every cell that needs them.
    ''' DisplayBitmapsForThisList disposes them before showing a cataloged folder, so they are
    ''' redrawn in that folder's colors and bitmap size.
    ''' </summary>
    Private mUnsupportedBitmap As Bitmap
    Private mUnUnCatalogedBitmap As Bitmap
    Private mSupportedInProBitmap As Bitmap
    ''' <summary>
    ''' Set once a file list is painted into the grid and reset by Clear. SetUpPictureBoxGrid reads
    ''' it to decide whether a layout change must also restore the scroll position and repaint.
    ''' </summary>
    Private FilesAreBeingDisplayed As Boolean
    ''' <summary>
    ''' This list is 1-based: element 0 is never filled and UBound equals the file count. Selection
    ''' is kept here rather than in the picture cells, so it survives scrolling when cells are
    ''' rebound to other files.
    ''' </summary>
    Private mFileList() As FILE_LIST_W_INFO
    Private mFileLables() As Label
    ''' <summary>
    ''' While True, the panel Resize handler only records the new size and does not lay anything
    ''' out.
    ''' </summary>
    Private mIgnoreResizeEvent As Boolean
    ''' <summary>
    ''' Holds the grid geometry, the visible window into mFileList, and the catalog database state
    ''' shared by the layout, paint and scroll routines.
    ''' </summary>
    Private m As VARS
    Private mToolTip As ToolTip
    Private mCBObj As PictureClass
    Private mHadError As Boolean = False
    Private mDirTreeObj As DirTreeClass
    Private mDirPanel As ExpandablePanel
    ''' <summary>
    ''' A 1-based table of folders handed to the cataloger. An entry's index is the /CI value passed
    ''' on its command line, so finished or cancelled entries are blanked rather than removed, which
    ''' keeps later indexes stable.
    ''' </summary>
    Private mFoldersBeingCataloged() As CATALOG_TASK
    ''' <summary>
    ''' A 1-based array of picture cells, one per grid position; the count is NumRows * NumCols.
    ''' Cells are reused across layouts and only created or disposed when that count changes.
    ''' </summary>
    Private mPictureArray() As PictureItem
    Private WithEvents mContextMenu As ContextMenu
    Private mMouseDelta As Integer
    ''' <summary>
    ''' 16, 17 and 18 are the standard Windows virtual-key codes for Shift, Ctrl and Alt. 9999 lies
    ''' outside that range and is matched in PictureObj_Click as the right-click case.
    ''' </summary>
    Private Const VK_SHIFT As Integer = 16
    Private Const VK_CONTROL As Integer = 17
    Private Const VK_MENU As Integer = 18
    Private Const VK_RIGHT_CLICK As Integer = 9999
    ''' <summary>
    ''' The anchor for Shift range selection, as a 1-based mFileList index. A value of 0 means no
    ''' anchor has been set yet.
    ''' </summary>
    Private mLastSelectedIndex As Integer
    ''' <summary>
    ''' The bitmap size the grid was last built for. SetUpPictureBoxGrid compares it so that a
    ''' thumbnail size change forces a rebuild even when the row and column counts stay the same.
    ''' </summary>
    Private mGridBitmapSize As Size
#End Region
#Region "Structures"
    Private Structure VARS
        Dim NumRows As Integer
        ''' <summary>
        ''' Counts only the rows that fit completely. NumRows may include one extra partial row, and
        ''' page scrolling steps by complete rows only so that no file is skipped.
        ''' </summary>
        Dim NumCompleteRows As Integer
        Dim NumCols As Integer
        Dim NumFiles As Integer
        Dim CurFolder As String
        ''' <summary>
        ''' The 1-based mFileList index of the file shown in the first cell. Clear resets it to 0.
        ''' </summary>
        Dim ListStartIndex As Integer
        Dim ListLastIndex As Integer
        Dim PanelWidth As Integer
        Dim PanelHeight As Integer
        Dim Initialized As Boolean
        Dim BitmapDBPath As String
        Dim BitmapDBName As String
        Dim BitmapDBExists As Boolean
        Dim BitMapDBIsOpen As Boolean
        ''' <summary>
        ''' WaitingForScrollEnd suppresses repeated arrow or page events until EndScroll arrives.
        ''' WaitingForThumbScrollEnd records that a thumb drag happened, so the EndScroll event can
        ''' apply the final position.
        ''' </summary>
        Dim WaitingForScrollEnd As Boolean
        Dim WaitingForThumbScrollEnd As Boolean
        Dim CreateBitmapEXE As String
        Dim OkToCatalog As Boolean
    End Structure
    Structure FILE_LIST_W_INFO
        Dim FileName As String
        Dim IsSelected As Boolean
    End Structure
    ''' <summary>
    ''' Task_Window holds a window handle as an Integer. A value of 0 means none is known, and
    ''' mbtnEndCatalog_Click then posts nothing.
    ''' </summary>
    Structure CATALOG_TASK
        Dim Folder As String
        Dim Task_Window As Integer
        Dim PercentComplete As Integer
    End Structure
    ''' <summary>
    ''' Cataloged and OutOfDate can both be True when the database returns a bitmap but flags it as
    ''' older than the file.
    ''' </summary>
    Private Structure BITMAP_RECORD
        Dim Bitmap As Bitmap
        Dim Cataloged, OutOfDate, FileTypeSupported As Boolean
    End Structure
#End Region
#Region "API"
    Private Declare Function GetDwgBitMap Lib "fleng32.dll" (ByVal Channel As Integer, ByRef hBitmap As Integer) As Integer
    Private Declare Function DeleteObject Lib "Gdi32.dll" (ByVal hObject As Integer) As Integer
#End Region
#Region "Initialization"

    ' FLBitmapClass - Constructor
    Public Sub New(ByVal Parent As TabControlPanel, ByVal Width As Integer, ByVal Height As Integer, ByVal BitmapSize As Size, ByVal HasCatalogPermission As Boolean)
        ' If PictureClass reports an error, mHadError is set and the constructor returns before
        ' any control is created. Callers therefore have to check HadError before using the
        ' object.
        Try
            mCBObj = New PictureClass
            If mCBObj.GetLastError.Number <> 0 Then
                mHadError = True
                Exit Sub
            End If
            m.OkToCatalog = HasCatalogPermission

            m.CreateBitmapEXE = "FL_Catalog.exe"

            m.CreateBitmapEXE = "FL_Catalog2.exe"

            ' ReDim to 0 leaves one unused slot, so UBound is 0 and the 1-based task loops do
            ' nothing until the first task is appended.
            ReDim mFoldersBeingCataloged(0)
            If TextMeasurer Is Nothing Then TextMeasurer = New MeasureTextClass
            ' Raised during construction so that the Resize handler, which is attached below, only
            ' records sizes while controls are added and docked.
            mIgnoreResizeEvent = True
            mParent = Parent

            ' Create mDisplayPanel object
            mDisplayPanel = New PanelEx

            With mDisplayPanel
                ' Set the objs back ground color to the btn face color
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
            End With

            ' Set the fl_BirmapPanel obj to the full size of the parent
            mDisplayPanel.Location = New Point(0, 0)
            ' The size is stored in m only when both values are positive. Otherwise m.PanelWidth
            ' and m.PanelHeight stay 0 until a Resize event arrives, and SetUpPictureBoxGrid exits
            ' early while either is 0.
            If Width > 0 And Height > 0 Then
                m.PanelWidth = Width
                m.PanelHeight = Height
                mDisplayPanel.Size = New Size(Width, Height)
            Else
                mDisplayPanel.Size = mParent.Size
            End If
            ' Fill docking makes the panel follow its parent, so parent size changes arrive
            ' through mDisplayPanel_Resize and drive the relayout.
            mDisplayPanel.Dock = DockStyle.Fill
            mScrollBar = New VScrollBar
            mDisplayPanel.Controls.Add(mScrollBar)
            AddHandler mDisplayPanel.Resize, AddressOf mDisplayPanel_Resize
            AddHandler mScrollBar.Scroll, AddressOf mScrollBar_Scroll

            mBitmapWidth = BitmapSize.Width
            mBitmapHeight = BitmapSize.Height

            ' ReDim to 0 means no picture cells exist yet; SetUpPictureBoxGrid grows the array
            ' from index 1.
            ReDim mPictureArray(0)

            ' Add mDisplayPanel to mParent
            mParent.Controls.Add(mDisplayPanel)

            ' Create tooltip
            mToolTip = New ToolTip
            ' Stays inactive until the mouse enters a picture cell.
            mToolTip.Active = False

            mIgnoreResizeEvent = False

            ' Set ScrollBar vals
            mScrollBar.Minimum = 1
            mScrollBar.Maximum = 100

            ' Setup context menu
            m.BitmapDBName = "flcatalog"
            mContextMenu = New ContextMenu
            AddHandler mContextMenu.Popup, AddressOf mContextMenu_Popup
            ' The order of the items matters, because mContextMenu_Popup enables and disables them
            ' by position: 0 is View and 1 is Print.
            mContextMenu.MenuItems.Add("View", New System.EventHandler(AddressOf mContextMenu_View))
            mContextMenu.MenuItems.Add("Print", New System.EventHandler(AddressOf mContextMenu_Print))

            ' Both layout routines create the directory panel if it is missing. The catalog page
            ' goes first so the grid layout finds the panel already sized.
            SetUpCatalogPage()
            SetUpPictureBoxGrid()
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.New")
        End Try
    End Sub
    ''' <summary>
    ''' Starts the multi-folder cataloger for the current folder, exactly as the Run Catalog Program
    ''' buttons do.
    ''' </summary>
    Public Sub LaunchCatalogExe()
        CatalogAll()
    End Sub
    Public ReadOnly Property HadError() As Boolean
        Get
            HadError = mHadError
        End Get
    End Property
    ''' <summary>
    ''' Only indexes 1..UBound are valid. Index 0, an out-of-range index, or a task that has been
    ''' removed all return "".
    ''' </summary>
    Default Public ReadOnly Property CatalogTaskFolder(ByVal TaskIndex As Integer) As String
        Get
            If TaskIndex > 0 And TaskIndex <= UBound(mFoldersBeingCataloged) Then
                CatalogTaskFolder = mFoldersBeingCataloged(TaskIndex).Folder
            Else
                CatalogTaskFolder = ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Blanks only the folder and leaves the array length unchanged. Other task indexes stay valid,
    ''' and CatalogIsInProcess no longer matches this folder.
    ''' </summary>
    Public Sub RemoveCatalogTask(ByVal TaskIndex As Integer)
        If TaskIndex > 0 And TaskIndex <= UBound(mFoldersBeingCataloged) Then
            mFoldersBeingCataloged(TaskIndex).Folder = ""
        End If
    End Sub
    ''' <summary>
    ''' GetProgressForThisFolder reads the stored value when the in-progress page is presented.
    ''' Out-of-range writes are ignored.
    ''' </summary>
    Public Property CatalogTaskPercentComplete(ByVal TaskIndex As Integer) As Integer
        Get
            If TaskIndex > 0 And TaskIndex <= UBound(mFoldersBeingCataloged) Then
                CatalogTaskPercentComplete = mFoldersBeingCataloged(TaskIndex).PercentComplete
            Else
                CatalogTaskPercentComplete = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            If TaskIndex > 0 And TaskIndex <= UBound(mFoldersBeingCataloged) Then
                mFoldersBeingCataloged(TaskIndex).PercentComplete = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' mbtnEndCatalog_Click posts the cancel message to this handle. Writes to an invalid index are
    ''' dropped silently.
    ''' </summary>
    Public Property CatalogTaskWindowHandle(ByVal TaskIndex As Integer) As Integer
        Get
            If TaskIndex > 0 And TaskIndex <= UBound(mFoldersBeingCataloged) Then
                CatalogTaskWindowHandle = mFoldersBeingCataloged(TaskIndex).Task_Window
            Else
                CatalogTaskWindowHandle = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            If TaskIndex > 0 And TaskIndex <= UBound(mFoldersBeingCataloged) Then
                mFoldersBeingCataloged(TaskIndex).Task_Window = Value
            End If
        End Set
    End Property
#End Region
#Region "Clients Access"
    ''' <summary>
    ''' Handles wheel scrolling one row at a time. A positive delta moves back by NumCols and a
    ''' negative delta moves forward. Example with 4 columns: start 9 moves up to 5, but start 3 is
    ''' not greater than 4, so it stays put. With 20 files, start 13 moves down to 17 because 13
    ''' &lt; 16. The grid repaints only when the index actually changes.
    ''' </summary>
    Public Sub Scroll(ByVal MouseDelta As Integer)
        DebugOutput("Sub Scroll")
        If Not mScrollBar Is Nothing Then
            If mScrollBar.Visible Then
                Dim NumColumns As Integer = m.NumCols
                Dim ScrollIncrement As Integer

                ScrollIncrement = NumColumns

                Dim ScrollIndex As Integer = m.ListStartIndex
                If MouseDelta > 0 Then
                    If m.ListStartIndex > NumColumns Then
                        ScrollIndex = m.ListStartIndex - ScrollIncrement
                    End If
                Else
                    If m.ListStartIndex < (m.NumFiles - NumColumns) Then
                        ScrollIndex = m.ListStartIndex + ScrollIncrement
                    End If
                End If
                If ScrollIndex <> m.ListStartIndex Then
                    DisplayBitmaps(ScrollIndex)
                End If
            End If
        End If
    End Sub
    '------------------
    Public Sub Scroll_old(ByVal MouseDelta As Integer)
        DebugOutput("Sub Scroll")
        If Not mScrollBar Is Nothing Then
            If mScrollBar.Visible Then
                If MouseDelta > 0 Then
                    If mScrollBar.Value > mScrollBar.SmallChange Then
                        mScrollBar.Value = mScrollBar.Value - mScrollBar.SmallChange
                        If mScrollBar.Value <> m.ListStartIndex Then
                            DisplayBitmaps(mScrollBar.Value)
                        End If
                    End If
                Else
                    If mScrollBar.Value < mScrollBar.Maximum - mScrollBar.SmallChange Then
                        mScrollBar.Value = mScrollBar.Value + mScrollBar.SmallChange
                        If mScrollBar.Value <> m.ListStartIndex Then
                            DisplayBitmaps(mScrollBar.Value)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the progress bar text and value for the folder being cataloged. DoEvents lets the bar
    ''' repaint immediately, even while the caller is busy.
    ''' </summary>
    Public WriteOnly Property TaskProgress() As Integer
        Set(ByVal value As Integer)
            'This is to stop the occasional resurrection from the dead of Cataloger.
            If Val(value) > 100 Then
                Exit Property
            End If
            ' Values above 100 were already rejected above.
            DebugOutput("TaskProgress: " & value)
            mProgressBar.Text = value.ToString & " %"
            DebugOutput("mProgressBar.Text: " & mProgressBar.Text)
            mProgressBar.Value = value
            Application.DoEvents()
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the normalized path. The setter adds a trailing backslash only when the
    ''' directory exists, and sets BitmapDBExists only if flcatalog.dbf is found in it. An empty or
    ''' missing directory leaves BitmapDBExists False.
    ''' </summary>
    Public Property BitmapDBPath() As String
        Get
            BitmapDBPath = m.BitmapDBPath
        End Get
        Set(ByVal Value As String)
            m.BitmapDBPath = Value
            m.BitmapDBExists = False
            If m.BitmapDBPath <> "" Then
                If IO.Directory.Exists(m.BitmapDBPath) Then
                    If Not m.BitmapDBPath.EndsWith("\") Then m.BitmapDBPath = m.BitmapDBPath & "\"
                    If File.Exists(m.BitmapDBPath & m.BitmapDBName & ".dbf") Then
                        m.BitmapDBExists = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Empty or nonexistent folders are ignored silently and the previous value is kept. Accepted
    ''' values always end with a backslash.
    ''' </summary>
    Public Property CurrentFolder() As String
        Get
            CurrentFolder = m.CurFolder
        End Get
        Set(ByVal Value As String)
            If Value <> "" Then
                If IO.Directory.Exists(Value) Then
                    m.CurFolder = Value
                    If Not m.CurFolder.EndsWith("\") Then m.CurFolder = m.CurFolder & "\"
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Converts the 1-based list positions to 0-based indexes for the caller's list view. Example:
    ''' files 2 and 5 selected gives {1, 4}. An empty array is returned when nothing is selected.
    ''' </summary>
    Public ReadOnly Property SelectedIndexes() As Integer()
        Get
            Dim Selected() As Integer = New Integer() {}
            For i As Integer = 1 To UBound(mFileList)
                If mFileList(i).IsSelected Then
                    ReDim Preserve Selected(UBound(Selected) + 1)
                    'The returned array will be 0 based to match with the calling classes listview index
                    Selected(UBound(Selected)) = i - 1
                End If
            Next
            SelectedIndexes = Selected
        End Get
    End Property
    Public WriteOnly Property IgnoreResizeEvent() As Boolean
        Set(ByVal Value As Boolean)
            mIgnoreResizeEvent = Value
        End Set
    End Property
    ''' <summary>
    ''' Reruns both layouts from the sizes last stored in m. Callers use it after a resize that was
    ''' ignored while IgnoreResizeEvent was set.
    ''' </summary>
    Public Sub Resize()
        DebugOutput("In FLBitmapClass:Resize")
        SetUpCatalogPage()
        SetUpPictureBoxGrid()
    End Sub
    ''' <summary>
    ''' Empties the file list, hides every cell and every page control, and leaves only the
    ''' directory panel visible. Cells are hidden but not disposed, so the grid layout can be
    ''' reused. Each Present routine and DisplayBitmapsForThisList call this first, so only one page
    ''' is ever visible.
    ''' </summary>
    Public Sub Clear()
        FilesAreBeingDisplayed = False
        m.ListStartIndex = 0
        m.ListLastIndex = 0
        m.CurFolder = ""
        ReDim mFileList(0)
        If Not mPictureArray Is Nothing Then
            For i As Integer = 1 To UBound(mPictureArray)
                mPictureArray(i).Visible = False
            Next
        End If
        ' The scrollbar is shown again only when DisplayBitmapsForThisList paints a list.
        If Not mScrollBar Is Nothing Then mScrollBar.Visible = False

        If Not mlblCatalogHeader Is Nothing Then
            mlblCatalogHeader.Visible = False
            mtxtCatalogFolder.Visible = False
            mbtnCatalogFolder.Visible = False
            mtxtCatalogAll.Visible = False
            mbtnCatalogAll.Visible = False
            mProgressBar.Visible = False
            mbtnEndCatalog.Visible = False
        End If
        If Not mbtnCatalogFolderGraphic Is Nothing Then
            mButtonPanel.Visible = False
        End If
        mlblFooter.Visible = False
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The checks run in a fixed order, and the order decides which page is shown. A folder being
    ''' cataloged always shows progress, even if it has files. FileList and SelList are treated as
    ''' 1-based, with element 0 ignored.
    ''' </summary>
    Public Sub DisplayBitmapsForThisFolder(ByVal Folder As String, ByVal FileList() As String, ByVal SelList() As String)

        ' we make the assumption that if the folder is not null, then
        ' the directory param is legitimate. Note that this param is
        ' set by frmSearch, which we have gone to great pains there to check

        DebugOutput("in DisplayBitmapsForThisFolder")

        ' 1) If it is currently being cataloged, then present the InProgressPage 
        '    and exit
        '    Note - If m.CurFolder = the one in the process, then InProgressPage
        '           would already be being displayed, so if we call the Page up again
        '           it will just update
        If CatalogIsInProcess(Folder) Then
            PresentInProgressPage(Folder)
            Exit Sub
        End If

        ' 2) If it is an FTP site, then return an unsupported error 
        '    FOR NOW!
        If IsFTPSite(Folder) Then
            PresentFTPPage(Folder)
            Exit Sub
        End If


        ' 3) Else, if the listfiles.GetFilesForFolder method returned files, then
        '    we know that the user has enabled at least 1 file type, and that there
        '    are files in this directory which match those file types. So we 
        '    present them. ( See 4 below )
        If UBound(FileList) > 0 Then
            DisplayBitmapsForThisList(Folder, FileList, SelList)
            Exit Sub
        End If

        ' 4) Lastly, in cases where no files are present (either because no file
        '    types are selected, or because there are none which match the type(s)
        '    which are selected) then Present the NoFiles page and exit
        PresentNoFilesPage(Folder)
    End Sub
    ''' <summary>
    ''' Decides between the catalog options page and the thumbnail grid, then fills mFileList,
    ''' copies the selection and paints the first screen.
    ''' </summary>
    Private Sub DisplayBitmapsForThisList(ByVal Folder As String, ByVal FileList() As String, ByVal SelList() As String)
        Try
            Dim DBIsHere As Boolean = False
            Dim CIFolders As New PictureClass.FolderInfo
            Clear()
            '1) Folder is already tested for if it is a CatalogInProcess folder in public Sub
            '2) Folder is already tested for if it is an FTP site in public Sub
            '3) Before we physically display stuff, we need to check that it has been
            '   at least cataloged before we try to display the drawings
            If Folder <> "" Then
                If Not IO.Directory.Exists(Folder) Then
                    MsgboxA("Directory does not exist!")
                    Exit Sub
                End If
                ' Lowercased and given a trailing backslash so it matches the form used in
                ' m.CurFolder and in the cataloging task table.
                Folder = LCase(Folder)
                If Not Folder.EndsWith("\") Then Folder = Folder & "\"
            End If
            If Not m.CurFolder Is Nothing And Not mFileList Is Nothing Then
                If Folder = m.CurFolder And UBound(FileList) = UBound(mFileList) Then
                    'Then they have clicked on a node that they already have
                    'displayed and nothing has changed
                    Exit Sub
                End If
            End If
            m.CurFolder = Folder
            ' Checked again here rather than relying on the BitmapDBPath setter, so a database the
            ' cataloger created in the meantime is found.
            m.BitmapDBExists = File.Exists(m.BitmapDBPath & m.BitmapDBName & ".dbf")
            ' DBIsHere ends up True when the options page must be shown instead of the grid: the
            ' database file is missing, it fails to open, or the folder is not cataloged.
            ' CIFolders, passed to FolderHasBeenCataloged, supplies the bitmap color and size read
            ' below.
            If m.BitmapDBExists Then
                If mCBObj.OpenPictureDatabase(m.BitmapDBPath, m.BitmapDBName, PictureDBLibrary.PictureClass.Access.OPEN4DENY_NONE) Then
                    If Not mCBObj.FolderHasBeenCataloged(Folder, CIFolders) Then
                        DBIsHere = True
                    End If
                    ' Closed straight away; DisplayBitmaps reopens the database for each redraw.
                    mCBObj.CloseDatabase()
                Else
                    DBIsHere = True
                End If
            Else
                DBIsHere = True
            End If
            If DBIsHere Then
                PresentCatalogOptions(Folder)
            Else
                If Not mlblCatalogHeader Is Nothing Then
                    mlblCatalogHeader.Visible = False
                    mtxtCatalogFolder.Visible = False
                    mbtnCatalogFolder.Visible = False
                    mtxtCatalogAll.Visible = False
                    mbtnCatalogAll.Visible = False
                    mProgressBar.Visible = False
                    mbtnEndCatalog.Visible = False
                    mButtonPanel.Visible = True
                End If
                ' The placeholders are disposed so that the next use redraws them with this
                ' folder's colors and size.
                If Not mUnsupportedBitmap Is Nothing Then
                    mUnsupportedBitmap.Dispose()
                    mUnsupportedBitmap = Nothing
                End If
                If Not mUnUnCatalogedBitmap Is Nothing Then
                    mUnUnCatalogedBitmap.Dispose()
                    mUnUnCatalogedBitmap = Nothing
                End If
                If Not mSupportedInProBitmap Is Nothing Then
                    mSupportedInProBitmap.Dispose()
                    mSupportedInProBitmap = Nothing
                End If
                ' A stored color value of 7 selects a white background with black text. Every
                ' other value gives the inverse.
                Select Case CIFolders.BitmapColor
                    Case 7
                        mBitmapBackground = Color.White
                        mBitmapForground = Color.Black
                    Case Else
                        mBitmapBackground = Color.Black
                        mBitmapForground = Color.White
                End Select
                ' On the first display the panel size is taken from the control, because the
                ' constructor may have left m's sizes at 0. Later displays rebuild the grid only
                ' when the folder's bitmap size differs from the current one.
                If Not m.Initialized Then
                    m.PanelHeight = mDisplayPanel.Height
                    m.PanelWidth = mDisplayPanel.Width
                    SetUpPictureBoxGrid()
                Else
                    If CIFolders.BitmapSize.Width <> mBitmapWidth Or CIFolders.BitmapSize.Height <> mBitmapHeight Then
                        mBitmapWidth = CIFolders.BitmapSize.Width
                        mBitmapHeight = CIFolders.BitmapSize.Height
                        SetUpPictureBoxGrid()
                    End If
                End If

                ' No cells means the panel had no usable size, so there is nothing to paint into.
                If UBound(mPictureArray) = 0 Then
                    MsgboxA("No pictureboxes to fill!")
                    Exit Sub
                End If
                If UBound(FileList) = 0 Then
                    MsgboxA("No files to display!")
                    Exit Sub
                End If
                ' Sized to match FileList and kept 1-based. Selection is copied by exact string
                ' match against SelList, checking each file against every entry.
                ReDim mFileList(UBound(FileList))
                For i As Integer = 1 To UBound(FileList)
                    mFileList(i).FileName = FileList(i)
                    For j As Integer = 1 To UBound(SelList)
                        If SelList(j) = FileList(i) Then
                            mFileList(i).IsSelected = True
                        End If
                    Next
                Next
                m.NumFiles = UBound(mFileList)

                'Set up and load the 1st screen.
                mScrollBar.Minimum = 1
                mScrollBar.Maximum = m.NumFiles
                mScrollBar.Visible = True
                mDirPanel.TitleText = m.CurFolder
                DisplayBitmaps(1)
                FilesAreBeingDisplayed = True
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.DisplayBitmapsForThisList")
        End Try
    End Sub
#End Region

#Region "Formatting"
    ''' <summary>
    ''' Builds the collapsible folder tree header. DirTreeClass draws into this panel's window, in
    ''' the area below the title row: its height is the expanded height minus the collapsed height.
    ''' A folder chosen in the tree comes back through DirectoryChanged and is routed into
    ''' DisplayBitmapsForThisFolder.
    ''' </summary>
    Private Sub CreateDirectoryPanel()
        Try
            DebugOutput("In CreateDirectoryPanel")
            mDirPanel = New ExpandablePanel
            ' Set the objs back ground color to the btn face color
            With mDirPanel
                .CanvasColor = SystemColors.Control
                .ColorScheme.ItemDesignTimeBorder = Color.Black

                .ColorSchemeStyle = eDotNetBarStyle.Office2007

                .Style.Alignment = StringAlignment.Center
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.PanelBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.PanelBackground2
                .Style.Border = eBorderType.SingleLine
                .Style.BorderColor.ColorSchemePart = eColorSchemePart.BarDockedBorder
                .Style.ForeColor.ColorSchemePart = eColorSchemePart.ItemText
                .Style.GradientAngle = 90

                .TitleStyle.Alignment = StringAlignment.Center
                .TitleStyle.BackColor1.ColorSchemePart = eColorSchemePart.PanelBackground
                .TitleStyle.BackColor2.ColorSchemePart = eColorSchemePart.PanelBackground2
                .TitleStyle.Border = eBorderType.RaisedInner
                .TitleStyle.BorderColor.ColorSchemePart = eColorSchemePart.PanelBorder
                .TitleStyle.ForeColor.ColorSchemePart = eColorSchemePart.PanelText
                .TitleStyle.GradientAngle = 90
            End With

            AddHandler mDirPanel.ExpandedChanging, AddressOf mDirPanel_ExpandedChanging

            mDisplayPanel.Controls.Add(mDirPanel)

            mDirTreeObj = New DirTreeClass(mDirPanel.Handle.ToInt32, 0, mDirPanel.Height, mDirPanel.ExpandedBounds.Width, mDirPanel.ExpandedBounds.Height - mDirPanel.Height, True)
            'Register for the directory changed event
            AddHandler mDirTreeObj.DirectoryChanged, AddressOf mDirTreeObj_DirectoryChanged
            DebugOutput("Finished CreateDirectoryPanel")
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.CreateDirectoryPanel")
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when the panel opens, so the Expanded = False set in ResizeDirPanel does not
    ''' trigger it again.
    ''' </summary>
    Private Sub mDirPanel_ExpandedChanging(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ExpandedChangeEventArgs)

        If e.NewExpandedValue Then
            'Need to resize the control (maybe to itself for scrollbars and directory tree) sooner than
            'the CF's system does it, so that the control's scrollbars don't resize the control!
            ResizeDirPanel()
        End If
    End Sub
    ''' <summary>
    ''' Works out rows and columns from the panel and bitmap sizes, reuses or adjusts the cells,
    ''' positions them row by row, and repaints when the cell count changes. It is called from the
    ''' constructor, Resize, the panel resize event, and when a folder's bitmap size differs.
    ''' </summary>
    Private Sub SetUpPictureBoxGrid()
        Try
            DebugOutput("In SetUpPictureBoxGrid")
            If mDirPanel Is Nothing Then CreateDirectoryPanel()
            ' The directory panel is still created first, so the message pages can use it even
            ' before the size is known.
            If m.PanelWidth = 0 Or m.PanelHeight = 0 Then Exit Sub

            ' Created once and kept hidden. It is shown only beside a painted thumbnail grid, and
            ' every message page hides it.
            If mbtnCatalogFolderGraphic Is Nothing Then
                DebugOutput("Creating PictureBox Page items")

                mButtonPanel = New PanelEx
                ' Set the objs back ground color to the btn face color
                mButtonPanel.Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                mButtonPanel.Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                mButtonPanel.ColorSchemeStyle = eDotNetBarStyle.Office2007

                mButtonPanel.Height = 24
                mButtonPanel.Dock = DockStyle.Bottom
                mDisplayPanel.Controls.Add(mButtonPanel)

                mbtnCatalogFolderGraphic = New ButtonX
                mButtonPanel.Controls.Add(mbtnCatalogFolderGraphic)
                mbtnCatalogAllGraphic = New ButtonX
                mButtonPanel.Controls.Add(mbtnCatalogAllGraphic)

                ' These small buttons share their click handlers with the text buttons on the
                ' catalog page.
                AddHandler mbtnCatalogFolderGraphic.Click, AddressOf mbtnCatalogFolder_Click
                AddHandler mbtnCatalogAllGraphic.Click, AddressOf mbtnCatalogAll_Click

                mButtonPanel.Visible = False
            End If

            ' Runs before the grid is measured, because the scrollbar top, the usable height and
            ' the first row are all measured from the directory panel's bottom edge.
            ResizeDirPanel()

            ' Setup the picture box
            With mScrollBar
                .Top = mDirPanel.Top + mDirPanel.Height + 5
                .Width = 16
                .Left = mDisplayPanel.Width - .Width
                .Height = mDisplayPanel.Height - .Top
            End With

            ' Setup the btnCatalog
            With mbtnCatalogFolderGraphic
                .Tooltip = "Re-Catalog This Folder"
                .Image = frmMain.Ilist_Buttons.Images(111)
                .Height = 20
                .Width = 20
                .Top = 2
                ' Centers two 20 px buttons with a 10 px gap between them. Example for a 400 px
                ' panel: Left = (400 - 40 - 10) / 2 = 175, and the second button starts at 205.
                .Left = (mDisplayPanel.Width - (.Width * 2) - 10) / 2
            End With

            ' Setup the btnCatalogAll
            With mbtnCatalogAllGraphic
                .Tooltip = "Run Catalog Program"
                .Image = frmMain.Ilist_Buttons.Images(112)
                .Top = mbtnCatalogFolderGraphic.Top
                .Width = mbtnCatalogFolderGraphic.Width
                .Left = mbtnCatalogFolderGraphic.Left + mbtnCatalogFolderGraphic.Width + 10
                .Height = mbtnCatalogFolderGraphic.Height
            End With

            ' Keeps the tree's selection in step with the folder being shown.
            mDirTreeObj.CurrentPath = m.CurFolder

            Dim UsableHeight As Integer
            Dim VSpace As Integer = 10
            Dim HSpace As Integer = 1
            ' Each cell is the bitmap plus 4 px of width and 25 px of height. VSpace (10) is the
            ' gap between cells in both directions, and HSpace (1) is the outer margin.
            Dim BorderWidth As Integer = mBitmapWidth + 4
            Dim BorderHeight As Integer = mBitmapHeight + 25
            Dim NumRows, NumCols As Single
            Dim ListIndex As Integer
            ' The old cell count, read later to decide whether the visible files need repainting.
            Dim PreviousTotalPictures As Integer = m.NumRows * m.NumCols
            Dim NewTotalPictures As Integer
            ' The usable height excludes the directory panel, its top offset and the bottom button
            ' bar.
            UsableHeight = m.PanelHeight - mDirPanel.Height - mDirPanel.Top - mButtonPanel.Height
            ' Example: UsableHeight 500 with 100 px bitmaps gives BorderHeight 125, so NumRows =
            ' 498 / 135, about 3.69.
            NumRows = (UsableHeight - HSpace * 2) / (BorderHeight + VSpace)

            DebugOutput("NumRows = " & NumRows)

            'Set Numrows to its Integer value if it is less than 1/2+ of a row over its int
            If NumRows - Int(NumRows) > 0 Then

                DebugOutput("NumRows: " & NumRows & " - checking further - Int(NumRows): " & Int(NumRows))
                DebugOutput("UsableHeight - (Margin * 2) - (Space * Int(NumRows)): " & (UsableHeight - (HSpace * 2) - (VSpace * Int(NumRows))))
                DebugOutput("ThisHeight * (Int(NumRows) + 1): " & (BorderHeight * (Int(NumRows) + 1)))
                If (UsableHeight - (HSpace * 2) - (VSpace * Int(NumRows))) > (BorderHeight * (Int(NumRows) + 1)) Then
                    m.NumCompleteRows = CInt(NumRows)
                    NumRows = Int(NumRows) + 1
                ElseIf (UsableHeight - (HSpace * 2) - (VSpace * Int(NumRows))) > (BorderHeight * Int(NumRows) + BorderHeight * 0.1) Then
                    m.NumCompleteRows = CInt(Int(NumRows))
                    NumRows = Int(NumRows) + 1
                Else
                    NumRows = Int(NumRows)
                    m.NumCompleteRows = CInt(NumRows)
                End If
            Else
                NumRows = Int(NumRows)
                m.NumCompleteRows = CInt(NumRows)
            End If
            ' Example: a 600 px panel with a 16 px scrollbar and 100 px bitmaps gives BorderWidth
            ' 104, so NumCols = 592 / 114, about 5.19. The fraction is not above 0.25, so 5
            ' columns are used. A larger fraction adds one partially visible column.
            NumCols = (m.PanelWidth - mScrollBar.Width - (HSpace * 2) + VSpace) / (BorderWidth + VSpace)
            DebugOutput("PW: " & CStr(m.PanelWidth) & _
                        ", ScrW: " & CStr(mScrollBar.Width) & _
                        ", BorderWidth: " & CStr(BorderWidth) & _
                        ", VSpace: " & CStr(VSpace) & _
                        ", HSpace: " & CStr(HSpace) & _
                        ", NumCols: " & CStr(NumCols))
            If NumCols - Int(NumCols) > 0.25 Then
                NumCols = Int(NumCols) + 1
            Else
                NumCols = Int(NumCols)
            End If
            DebugOutput("NumCols: " & NumCols)

            ' Nothing changes when the rows, columns and bitmap size all match the last build, so
            ' resizes that leave the grid the same do no rebuild or repaint.
            If NumRows = m.NumRows And NumCols = m.NumCols And mGridBitmapSize = New Size(mBitmapWidth, mBitmapHeight) Then
                DebugOutput("NumRows = m.NumRows And NumCols = m.NumCols")
                Exit Sub
            End If

            ' At least one column is forced. NumRows can still be 0, which yields no cells at all.
            If NumCols = 0 Then NumCols = 1
            DebugOutput("NumRows = " & NumRows & ", NumCols = " & NumCols)
            'The picture array could be reused to save time and resources, however, the size of the array will
            'vary depending on the size of the panel.  Therefore, I will reuse the objects that exist in the array
            'and create new ones only when needed.  Conversely, dispose and remove ones that are
            'no longer needed.

            'Get the NEW total of PictureBox objects to be displayed.
            NewTotalPictures = NumRows * NumCols

            'Find out how many need to be disposed, so that we can re-dim the array smaller,
            'after disposal.  ("array[1..5]" now becomes "array[1..3]")
            If (UBound(mPictureArray) >= 1) Then
                If (m.NumRows * m.NumCols) > NewTotalPictures Then
                    'Dispose and remove ones we'll no longer need
                    For i As Integer = NewTotalPictures + 1 To UBound(mPictureArray)
                        DebugOutput("Disposing: " & i)
                        mPictureArray(i).Dispose()
                    Next
                    ReDim Preserve mPictureArray(NewTotalPictures)
                End If
            End If

            'Find if new PictureBox objects must be created:
            For i As Integer = UBound(mPictureArray) + 1 To NewTotalPictures
                DebugOutput("Adding: " & i)
                ReDim Preserve mPictureArray(UBound(mPictureArray) + 1)
                mPictureArray(UBound(mPictureArray)) = New PictureItem(mBitmapWidth, mBitmapHeight)
                ' The array grows by exactly one per pass, so index i and UBound refer to the same
                ' new cell here.
                mDisplayPanel.Controls.Add(mPictureArray(i).Panel())
                With mPictureArray(UBound(mPictureArray))
                    .Visible = False
                    .ContextMenu = mContextMenu
                End With

                'Add event handlers
                AddHandler mPictureArray(UBound(mPictureArray)).Click, AddressOf PictureObj_Click
                AddHandler mPictureArray(UBound(mPictureArray)).DoubleClick, AddressOf PictureObj_DoubleClick
                AddHandler mPictureArray(UBound(mPictureArray)).MouseEnter, AddressOf PictureObj_MouseEnter
                AddHandler mPictureArray(UBound(mPictureArray)).MouseLeave, AddressOf PictureObj_MouseLeave
            Next

            'Set size of all
            Dim NewBitmapSize As Size = New Size(mBitmapWidth, mBitmapHeight)
            ' Every cell, old and new, gets the current bitmap size.
            For i As Integer = 1 To UBound(mPictureArray)
                mPictureArray(i).BitmapSize = NewBitmapSize
            Next
            mGridBitmapSize = NewBitmapSize

            If mlblFooter Is Nothing Then
                mlblFooter = New Label
                mDisplayPanel.Controls.Add(mlblFooter)
            End If
            With mlblFooter
                .AutoSize = True
                ' Kept 13 px above the bottom edge and shown only when DisplayBitmaps finds an
                ' out-of-date thumbnail.
                .Location = New Point(5, m.PanelHeight - 13)
                .ForeColor = Color.Red
            End With

            ' Stored only now, so the shrink test above compared against the earlier layout.
            m.NumRows = NumRows
            m.NumCols = NumCols

            ' Cells are placed row by row, so cell k sits at row (k - 1) \ NumCols + 1. Example
            ' with 100 px bitmaps: column x positions are 1, 115, 229 and so on. The first row
            ' starts 1 px below the directory panel.
            Dim LeftLoc As Integer = HSpace
            Dim TopLoc As Integer = HSpace + mDirPanel.Top + mDirPanel.Height

            ListIndex = 1
            For i As Integer = 1 To NumRows
                For j As Integer = 1 To NumCols
                    mPictureArray(ListIndex).Location = New Point(LeftLoc, TopLoc)
                    ListIndex += 1
                    LeftLoc = LeftLoc + BorderWidth + VSpace
                Next
                LeftLoc = HSpace
                TopLoc = TopLoc + BorderHeight + VSpace
            Next

            'Set the scrollbar's SmallChange value to the number of columns...
            mScrollBar.SmallChange = m.NumCols
            mScrollBar.LargeChange = (m.NumRows * m.NumCols)

            DebugOutput("FilesAreBeingDisplayed: " & CStr(FilesAreBeingDisplayed))
            ' With a list showing, the thumb is restored to the first visible file. A repaint
            ' happens only if the cell count changed; otherwise the cells just moved and keep
            ' their images.
            If FilesAreBeingDisplayed Then
                'Stamp the scrollbar and reload the displayed pictures.
                mScrollBar.Value = m.ListStartIndex
                DebugOutput("m.ListStartIndex: " & CStr(m.ListStartIndex))
                If PreviousTotalPictures <> NewTotalPictures Then
                    DebugOutput("PrevNumPictures <> NewNumPictures")
                    DisplayBitmaps(m.ListStartIndex)
                End If
            End If

            m.Initialized = True
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.SetUpPictureBoxGrid")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the collapsed title bar to 26 px high and 10 px narrower than the panel, and the
    ''' expanded height to 60% of the display height. Example: a 400 x 500 panel gives a 390 px bar
    ''' that expands to 300 px. The tree below it is then 274 px high and 381 px wide while the
    ''' scrollbar is visible.
    ''' </summary>
    Private Sub ResizeDirPanel()
        Dim ExpandedHeight As Integer
        Dim NewWidth As Integer
        Dim TotalWidth As Integer

        DebugOutput("In ResizeDirPanel")

        'If the user has expanded the tree, then this will be the new height
        ExpandedHeight = mDisplayPanel.Height * 0.6
        NewWidth = m.PanelWidth - 10

        If mScrollBar.Visible Then
            TotalWidth = m.PanelWidth - 19
        Else
            TotalWidth = NewWidth
        End If


        ' Setup the dir panel
        With mDirPanel
            .Location = New Point(5, 5)
            .Size = New Size(NewWidth, 26)
            .ExpandedBounds = New Rectangle(5, 5, NewWidth, ExpandedHeight)
            ' Every relayout collapses the tree, and the tree control is moved to sit under the
            ' title row.
            .Expanded = False
            mDirTreeObj.Move(0, .Height, TotalWidth, .ExpandedBounds.Height - .Height)
        End With
    End Sub
    ''' <summary>
    ''' Creates the message page controls once and lays them out again on every call. Label heights
    ''' are measured with MeasureString at the label's width, so wrapped text fits. For that reason
    ''' this must run again after any label text changes, which the Present routines do.
    ''' </summary>
    Private Sub SetUpCatalogPage()
        DebugOutput("In SetUpCatalogPage")
        If Me.mDirPanel Is Nothing Then CreateDirectoryPanel()
        ResizeDirPanel()
        Try
            Dim NewSize As SizeF
            Dim LeftMargin As Integer = 8
            Dim g As Graphics = mDisplayPanel.CreateGraphics
            If Me.mlblCatalogHeader Is Nothing Then
                DebugOutput("Creating CatalogPage items")
                mlblCatalogHeader = New Label
                mDisplayPanel.Controls.Add(mlblCatalogHeader)

                mtxtCatalogFolder = New Label
                mDisplayPanel.Controls.Add(mtxtCatalogFolder)
                mtxtCatalogAll = New Label
                mDisplayPanel.Controls.Add(mtxtCatalogAll)
                mbtnCatalogFolder = New ButtonX
                mDisplayPanel.Controls.Add(mbtnCatalogFolder)
                mbtnCatalogAll = New ButtonX
                mDisplayPanel.Controls.Add(mbtnCatalogAll)
                mProgressBar = New ProgressBar
                mDisplayPanel.Controls.Add(mProgressBar)
                mbtnEndCatalog = New ButtonX
                mDisplayPanel.Controls.Add(mbtnEndCatalog)

                AddHandler mbtnCatalogFolder.Click, AddressOf mbtnCatalogFolder_Click
                AddHandler mbtnCatalogAll.Click, AddressOf mbtnCatalogAll_Click
                AddHandler mbtnEndCatalog.Click, AddressOf mbtnEndCatalog_Click

                mlblCatalogHeader.Visible = False
                mtxtCatalogFolder.Visible = False
                mbtnCatalogFolder.Visible = False
                mtxtCatalogAll.Visible = False
                mbtnCatalogAll.Visible = False
                mProgressBar.Visible = False
                mbtnEndCatalog.Visible = False
            End If
            ' Setup the Catalog Header Label
            With mlblCatalogHeader
                ' The page starts 20 px below the directory panel, and every control below is
                ' positioned relative to the one above it.
                .Top = mDirPanel.Top + mDirPanel.Height + 20
                .Left = LeftMargin
                .Width = mDisplayPanel.Width - (.Left * 2)
                NewSize = g.MeasureString(mlblCatalogHeader.Text, mlblCatalogHeader.Font, .Width)
                .Height = NewSize.Height
            End With
            ' Setup the Progress bar
            With mProgressBar
                ' The progress bar and cancel button use the same space as the option texts and
                ' buttons. Clear hides everything before each page, so only one set is visible at
                ' a time.
                .Top = mlblCatalogHeader.Top + mlblCatalogHeader.Height + 20
                .Left = LeftMargin
                .Width = mDisplayPanel.Width - (.Left * 2)
                .Height = 20
                .Minimum = 0
                .Maximum = 100
                .ForeColor = System.Drawing.Color.Black
            End With

            ' Setup the End Catalog Button
            With mbtnEndCatalog
                .Text = "Cancel"
                .Top = mProgressBar.Top + mProgressBar.Height + 20
                .Width = 150
                .Height = 24
                ' Centers a 150 px button. Example: a 400 px panel gives Left = 125.
                .Left = (mDisplayPanel.Width - .Width) / 2
            End With

            ' Setup the Catalog this Folder Text
            With mtxtCatalogFolder
                .Top = mlblCatalogHeader.Top + mlblCatalogHeader.Height + 25
                .Left = LeftMargin
                .Width = mDisplayPanel.Width - (.Left * 2)
                NewSize = g.MeasureString(mtxtCatalogFolder.Text, mtxtCatalogFolder.Font, .Width)
                .Height = NewSize.Height
            End With

            ' Setup the btnCatalog
            With mbtnCatalogFolder
                .Text = "Catalog This Folder"
                .Top = mtxtCatalogFolder.Top + mtxtCatalogFolder.Height + 10
                .Width = 150
                .Left = (mDisplayPanel.Width - .Width) / 2
                .Height = 24
            End With

            ' Setup the txtCatalogAll
            With mtxtCatalogAll
                ' A 70 px gap separates the single-folder option from the catalog-all option.
                .Top = mbtnCatalogFolder.Top + mbtnCatalogFolder.Height + 70
                .Left = mtxtCatalogFolder.Left
                .Width = mtxtCatalogFolder.Width
                NewSize = g.MeasureString(mtxtCatalogAll.Text, mtxtCatalogAll.Font, .Width)
                .Height = NewSize.Height
            End With

            ' Setup the btnCatalogAll
            With mbtnCatalogAll
                .Text = "Run Catalog Program"
                .Top = mtxtCatalogAll.Top + mtxtCatalogAll.Height + 10
                .Width = 150
                .Left = (mDisplayPanel.Width - .Width) / 2
                .Height = 24
            End With
            g.Dispose()
            DebugOutput("SetUpCatalogPage - End")
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.SetUpCatalogPage")
        End Try
    End Sub
#End Region

#Region "Formatting routines for the given pages"
    ''' <summary>
    ''' Shows the header, the progress bar and the Cancel button for a folder being cataloged.
    ''' mbtnCatalogFolder_Click calls it right after starting the cataloger, and
    ''' DisplayBitmapsForThisFolder calls it when the folder is already in the task table.
    ''' </summary>
    Private Sub PresentInProgressPage(ByVal Folder As String)
        Dim Header As String

        DebugOutput("In PresentInProgressPage")

        'Not much we have to do for this page.  Just set the variables and present
        'the "Currently being cataloged" message
        Clear()
        Folder = LCase(Folder)
        If Not Folder.EndsWith("\") Then Folder = Folder & "\"
        m.CurFolder = Folder

        SetUpCatalogPage()
        mDirPanel.TitleText = m.CurFolder
        mDirTreeObj.CurrentPath = m.CurFolder

        ' Taken from the task table, so the bar shows whatever percentage was last stored, or 0 if
        ' none.
        mProgressBar.Value = GetProgressForThisFolder(m.CurFolder)

        Header = "This folder is currently being cataloged!"
        mlblCatalogHeader.Text = Header

        mlblCatalogHeader.Visible = True
        mProgressBar.Visible = True
        mbtnEndCatalog.Visible = True

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Returns the stored percentage of the first task whose folder matches after lowercasing and
    ''' adding a trailing backslash, or 0 when no task matches.
    ''' </summary>
    Private Function GetProgressForThisFolder(ByVal Folder As String) As Integer
        Folder = LCase(Folder)
        If Not Folder.EndsWith("\") Then Folder = Folder & "\"
        For i As Integer = 1 To UBound(mFoldersBeingCataloged)
            If mFoldersBeingCataloged(i).Folder = Folder Then
                GetProgressForThisFolder = mFoldersBeingCataloged(i).PercentComplete
                Exit Function
            End If
        Next
        GetProgressForThisFolder = 0
    End Function
    ''' <summary>
    ''' Unlike the other pages, no trailing backslash is added here, so the title shows the FTP path
    ''' only lowercased.
    ''' </summary>
    Private Sub PresentFTPPage(ByVal Folder As String)
        DebugOutput("In PresentFTPPage")

        Clear()
        Folder = LCase(Folder)
        m.CurFolder = Folder

        SetUpCatalogPage()
        mDirPanel.TitleText = m.CurFolder
        mDirTreeObj.CurrentPath = m.CurFolder

        Dim Text As String = "FTP sites are not supported for Preview!"
        mlblCatalogHeader.Text = Text
        mlblCatalogHeader.Visible = True

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Shown when the caller passes no files, whether because no file types are enabled or because
    ''' nothing matches them.
    ''' </summary>
    Private Sub PresentNoFilesPage(ByVal Folder As String)
        DebugOutput("In PresentNoFilesPage")

        Clear()
        Folder = LCase(Folder)
        If Not Folder.EndsWith("\") Then Folder = Folder & "\"
        m.CurFolder = Folder

        SetUpCatalogPage()
        mDirPanel.TitleText = m.CurFolder
        mDirTreeObj.CurrentPath = m.CurFolder

        Dim Text As String = "There are no files in this folder which match your current File Types selection!"
        mlblCatalogHeader.Text = Text
        mlblCatalogHeader.Visible = True

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The header depends on BitmapDBExists as last computed. The permission flag from the
    ''' constructor decides whether the two catalog buttons appear or only a no-permission notice.
    ''' The texts are set before SetUpCatalogPage, so their heights are measured on the new wording.
    ''' </summary>
    Private Sub PresentCatalogOptions(ByVal Folder As String)

        Dim Header As String
        Dim Text As String
        DebugOutput("In PresentNoFilesPage")

        Clear()
        Folder = LCase(Folder)
        If Not Folder.EndsWith("\") Then Folder = Folder & "\"
        m.CurFolder = Folder

        mDirPanel.TitleText = m.CurFolder
        mDirTreeObj.CurrentPath = m.CurFolder

        If m.BitmapDBExists Then
            Header = "The current folder has not yet been cataloged!"
        Else
            Header = "The catalog database does not exist!"
        End If
        mlblCatalogHeader.Text = Header

        If m.OkToCatalog Then
            Text = "If you wish to silently catalog the current folder in order to be able to preview the drawings in this folder, "
            Text = Text & "press the button below.  You will be notified when the cataloging is complete."
            mtxtCatalogFolder.Text = Text

            Text = "If you wish to catalog multiple folders in order to be able to preview your drawings, "
            Text = Text & "press the button below.  You will be presented an interface from which to "
            Text = Text & "select the folders to be cataloged."
            mtxtCatalogAll.Text = Text
            mDirPanel.TitleText = m.CurFolder
            SetUpCatalogPage()

            mlblCatalogHeader.Visible = True
            mtxtCatalogFolder.Visible = True
            mbtnCatalogFolder.Visible = True
            mtxtCatalogAll.Visible = True
            mbtnCatalogAll.Visible = True
            ' The grid's small catalog buttons belong only to the thumbnail view, so they are
            ' hidden on this page.
            mButtonPanel.Visible = False
        Else
            Text = "You do not currently have permissions to catalog drawings. "
            Text = Text & "Contact your administrator if you feel this is in error."
            mtxtCatalogFolder.Text = Text
            mDirPanel.TitleText = m.CurFolder
            SetUpCatalogPage()

            mlblCatalogHeader.Visible = True
            mtxtCatalogFolder.Visible = True
            mbtnCatalogFolder.Visible = False
            mtxtCatalogAll.Visible = False
            mbtnCatalogAll.Visible = False
            mButtonPanel.Visible = False
        End If

        Application.DoEvents()
    End Sub
#End Region

#Region "Paint Routines"
    ''' <summary>
    ''' Resets every cell and binds them in order to files starting at StartingIndex, opening the
    ''' database once per redraw. It then shows the out-of-date footer if needed and moves the
    ''' thumb. Example: 12 cells, 30 files, start 25: cells 1 to 6 get files 25 to 30, the loop
    ''' stops at the last file, and cells 7 to 12 stay hidden.
    ''' </summary>
    Private Sub DisplayBitmaps(ByVal StartingIndex As Integer)
        Dim bFooterColorSet As Boolean
        Try
            DebugOutput("StartingIndex: " & StartingIndex)

            ' A start beyond the list leaves the current screen untouched.
            If StartingIndex > UBound(mFileList) Then
                Exit Sub
            End If
            Dim StartingDisplayIndex As Integer = StartingIndex
            Dim EndingDisplayIndex As Integer = m.ListStartIndex
            Dim BMapRec As BITMAP_RECORD
            Dim a As Integer
            Dim SLFile As String

            ' Clear the paint reference table
            If mPictureArray.Length > 0 Then
                For i As Integer = 1 To UBound(mPictureArray)
                    mPictureArray(i).Visible = False
                    mPictureArray(i).Selected = False
                    mPictureArray(i).FileName = ""
                    mPictureArray(i).ListIndex = -1
                    DebugOutput("mPictureArray(" & CStr(i) & ").Visible = False")
                Next
            End If

            m.ListStartIndex = StartingIndex
            a = m.ListStartIndex

            ' With no database path set, BitMapDBIsOpen stays False. GetBitMapFromDB then reports
            ' every file as not cataloged, and placeholders are used.
            If m.BitmapDBPath <> "" Then
                m.BitMapDBIsOpen = mCBObj.OpenPictureDatabase(m.BitmapDBPath, m.BitmapDBName, PictureDBLibrary.PictureClass.Access.OPEN4DENY_NONE)
            Else
                m.BitMapDBIsOpen = False
            End If
            For i As Integer = 1 To UBound(mPictureArray)
                DebugOutput("DisplayBitmaps, i = " & CStr(i) & ", a = " & CStr(a))
                ' Empty names leave their cell hidden but still use up one grid position.
                If mFileList(a).FileName <> "" Then
                    SLFile = m.CurFolder & mFileList(a).FileName
                    BMapRec = GetBitMapForThisDrawing(SLFile)
                    ' A cell is shown only when it received an image, either a catalog bitmap or a
                    ' placeholder.
                    If BMapRec.Bitmap IsNot Nothing Then
                        mPictureArray(i).ListIndex = a
                        mPictureArray(i).Image = BMapRec.Bitmap
                        mPictureArray(i).FileName = SLFile
                        mPictureArray(i).Visible = True
                        mPictureArray(i).Selected = mFileList(a).IsSelected
                        DebugOutput("mPictureArray(" & CStr(i) & ").Visible = True")
                    End If
                    If BMapRec.OutOfDate Then
                        bFooterColorSet = True
                    End If
                    mPictureArray(i).OutOfDate = BMapRec.OutOfDate
                    mPictureArray(i).FileTypeSupported = BMapRec.FileTypeSupported
                End If
                ' Stops at the last file so that trailing cells remain hidden.
                If a = UBound(mFileList) Then
                    Exit For
                Else
                    a = a + 1
                End If
            Next
            If m.BitMapDBIsOpen Then
                m.BitMapDBIsOpen = False
                mCBObj.CloseDatabase()
            End If

            If bFooterColorSet Then
                mlblFooter.Text = "Red = Bitmap is out of date"
                mlblFooter.Visible = True
            Else
                mlblFooter.Visible = False
            End If

            If Not mScrollBar Is Nothing Then
                ' Keeps the thumb in line with the first visible file, since the scrollbar range
                ' equals the file index range.
                mScrollBar.Value = m.ListStartIndex
            End If
            FilesAreBeingDisplayed = True
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.DisplayBitmaps")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the catalog bitmap when the file is cataloged. Otherwise the Select Case on
    ''' FLCanHandleThisFile sets the final placeholder: FLNONE gives Unsupported, FLRASTER gives Not
    ''' Cataloged and FLCAD gives Supported in Pro Version. Other values keep the choice made by the
    ''' If above it.
    ''' </summary>
    Private Function GetBitMapForThisDrawing(ByVal FileName As String) As BITMAP_RECORD
        Dim BMapRec As BITMAP_RECORD

        BMapRec = GetBitMapFromDB(FileName)
        If Not BMapRec.Cataloged Then
            ' The file type result is stored in a Boolean, so any non-zero type counts as
            ' supported. mContextMenu_Popup and PictureObj_DoubleClick use this flag.
            BMapRec.FileTypeSupported = FLCanHandleThisFile(FileName)
            If BMapRec.FileTypeSupported Then
                BMapRec.Bitmap = GetUnCatalogedBitmap()
            Else
                BMapRec.Bitmap = GetUnsupportedBitmap()
            End If
            'CAD files are only supported in the Pro version
            Select Case FLCanHandleThisFile(FileName)

                Case PictureClass.FL_FILE_TYPE.FLNONE
                    BMapRec.Bitmap = GetUnsupportedBitmap()
                Case PictureClass.FL_FILE_TYPE.FLRASTER
                    BMapRec.Bitmap = GetUnCatalogedBitmap()
                Case PictureClass.FL_FILE_TYPE.FLCAD
                    BMapRec.Bitmap = GetSupportedInProBitmap()
            End Select
        End If
        Return BMapRec
    End Function
    ''' <summary>
    ''' Draws the two-line Supported in / Pro Version placeholder once and then returns the same
    ''' instance to every cell. Cells must therefore not dispose it, and only
    ''' DisplayBitmapsForThisList releases it.
    ''' </summary>
    Private Function GetSupportedInProBitmap() As Bitmap
        If mSupportedInProBitmap Is Nothing Then
            Dim f As SolidBrush
            Dim TopLoc, LeftLoc As Integer

            mSupportedInProBitmap = New Bitmap(mBitmapWidth, mBitmapHeight)

            Dim g As Graphics = Graphics.FromImage(mSupportedInProBitmap)
            f = New SolidBrush(mBitmapForground)
            g.Clear(mBitmapBackground)
            Dim ItalicFont As Font
            ItalicFont = New Font("Arial", 12, FontStyle.Bold)
            Dim SF As New SizeF
            SF = g.MeasureString("Supported in", ItalicFont)
            LeftLoc = (mBitmapWidth - SF.Width) / 2
            ' The top is chosen so that two font-height lines are centered vertically. The second
            ' line is placed one measured text height below the first.
            TopLoc = (mBitmapHeight - (ItalicFont.Height * 2)) / 2
            g.DrawString("Supported in", ItalicFont, f, LeftLoc, TopLoc)
            SF = g.MeasureString("Pro Version", ItalicFont)
            LeftLoc = (mBitmapWidth - SF.Width) / 2
            TopLoc = (TopLoc + SF.Height)
            g.DrawString("Pro Version", ItalicFont, f, LeftLoc, TopLoc)
            ItalicFont.Dispose()
            f.Dispose()
            g.Dispose()
        End If

        Return mSupportedInProBitmap
    End Function
    ''' <summary>
    ''' Draws the two-line Unsupported FileType placeholder once, centered the same way, and returns
    ''' the shared instance on every later call.
    ''' </summary>
    Private Function GetUnsupportedBitmap() As Bitmap
        If mUnsupportedBitmap Is Nothing Then
            Dim f As SolidBrush
            Dim TopLoc, LeftLoc As Integer

            mUnsupportedBitmap = New Bitmap(mBitmapWidth, mBitmapHeight)

            Dim g As Graphics = Graphics.FromImage(mUnsupportedBitmap)
            f = New SolidBrush(mBitmapForground)
            g.Clear(mBitmapBackground)
            Dim ItalicFont As Font
            ItalicFont = New Font("Arial", 12, FontStyle.Bold)
            Dim SF As New SizeF
            SF = g.MeasureString("Unsupported", ItalicFont)
            LeftLoc = (mBitmapWidth - SF.Width) / 2
            TopLoc = (mBitmapHeight - (ItalicFont.Height * 2)) / 2
            g.DrawString("Unsupported", ItalicFont, f, LeftLoc, TopLoc)
            SF = g.MeasureString("FileType", ItalicFont)
            LeftLoc = (mBitmapWidth - SF.Width) / 2
            TopLoc = (TopLoc + SF.Height)
            g.DrawString("FileType", ItalicFont, f, LeftLoc, TopLoc)
            ItalicFont.Dispose()
            f.Dispose()
            g.Dispose()
        End If

        Return mUnsupportedBitmap
    End Function
    ''' <summary>
    ''' Draws the single-line Not Cataloged placeholder, centered both ways, on first use and
    ''' returns the same instance afterwards.
    ''' </summary>
    Private Function GetUnCatalogedBitmap() As Bitmap
        If Not mUnUnCatalogedBitmap Is Nothing Then
            'Use mUnUnCatalogedBitmap
        Else
            Dim TopLoc, LeftLoc As Integer

            mUnUnCatalogedBitmap = New Bitmap(mBitmapWidth, mBitmapHeight)

            Dim g As Graphics = Graphics.FromImage(mUnUnCatalogedBitmap)
            g.Clear(mBitmapBackground)
            Dim Font As Font
            Font = New Font("Arial", 12, FontStyle.Bold)
            Dim SF As New SizeF
            SF = g.MeasureString("Not Cataloged", Font)
            LeftLoc = CInt((mBitmapWidth - SF.Width) / 2)
            TopLoc = CInt((mBitmapHeight - (Font.Height)) / 2)
            Dim b As New SolidBrush(mBitmapForground)
            g.DrawString("Not Cataloged", Font, b, LeftLoc, TopLoc)
            b.Dispose()
            Font.Dispose()
            g.Dispose()
        End If

        Return mUnUnCatalogedBitmap
    End Function
    ''' <summary>
    ''' Splits the full path into folder and file name and asks the open database for a bitmap,
    ''' passing the file's last write date for comparison. A returned bitmap marks the file as
    ''' cataloged. Any exception returns the structure's default values, so the caller falls back to
    ''' a placeholder.
    ''' </summary>
    Private Function GetBitMapFromDB(ByVal FileName As String) As BITMAP_RECORD
        Dim BitmapRec As New BITMAP_RECORD

        Try

            'Set default values
            BitmapRec.Cataloged = False
            BitmapRec.FileTypeSupported = True
            'Set this to false by default so that they won't get a false outofdate classification
            BitmapRec.OutOfDate = False
            Dim FileDate As String
            Dim Folder As String

            'The short date format is the standard for the DB record
            FileDate = File.GetLastWriteTime(FileName).ToShortDateString

            Folder = IO.Path.GetDirectoryName(FileName)

            FileName = IO.Path.GetFileName(FileName)

            If m.BitMapDBIsOpen Then
                ' Errors are cleared first, so an out-of-date error left over from an earlier file
                ' is not read as belonging to this one.
                mCBObj.ClearErrors()
                BitmapRec.Bitmap = mCBObj.GetBitmapForThisFile(Folder, FileName, FileDate)
                If BitmapRec.Bitmap IsNot Nothing Then
                    BitmapRec.Cataloged = True
                End If
                If mCBObj.GetLastError.Number = PictureClass.ERR_NUMBER.BITMAP_OUT_OF_DATE Then
                    BitmapRec.OutOfDate = True
                End If

            End If

            GetBitMapFromDB = BitmapRec
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.GetBitMapFromDB")
            GetBitMapFromDB = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Performs an exact match against the task table after lowercasing and adding a trailing
    ''' backslash. Blanked entries never match a folder that is not empty.
    ''' </summary>
    Private Function CatalogIsInProcess(ByVal Folder As String) As Boolean
        DebugOutput("in CatalogIsInProcess")

        Folder = LCase(Folder)
        If Not Folder.EndsWith("\") Then Folder = Folder & "\"

        For i As Integer = 1 To UBound(mFoldersBeingCataloged)
            If mFoldersBeingCataloged(i).Folder = Folder Then
                CatalogIsInProcess = True
                Exit Function
            End If
        Next
        CatalogIsInProcess = False
    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' The new size is always recorded, even while resizes are ignored, so a later Resize() call
    ''' lays out with the current dimensions.
    ''' </summary>
    Private Sub mDisplayPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

        DebugOutput("mDisplayPanel_Resize, mIgnoreResizeEvent = " & mIgnoreResizeEvent)

        m.PanelWidth = mDisplayPanel.Width
        m.PanelHeight = mDisplayPanel.Height

        'Need to ignore resize events when FolderBrowser causes us to.
        If Not mIgnoreResizeEvent Then
            SetUpCatalogPage()
            SetUpPictureBoxGrid()
        End If
    End Sub
    ''' <summary>
    ''' Arrow and page clicks move the view once and then ignore the repeated events until
    ''' EndScroll. A thumb drag does nothing while it moves and jumps to e.NewValue at EndScroll.
    ''' Example: 5 columns and 3 complete rows give a page of 15; with 40 files, pages go 1, 16, 31,
    ''' and then stop because 31 is not below 25.
    ''' </summary>
    Private Sub mScrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
        'Ignore event if we are waiting for scroll end.
        If m.WaitingForScrollEnd And e.Type <> ScrollEventType.EndScroll Then
            Exit Sub
        End If
        'Get row and last photo/row value
        Dim NumColumns As Integer = m.NumCols
        Dim NumPhotosAtATime As Integer = m.NumCols * m.NumCompleteRows

        DebugOutput("e.Type: " & e.Type.ToString & ", E.NewValue: " & CStr(e.NewValue))
        Dim NextIndex As Integer = m.ListStartIndex
        Select Case e.Type
            Case ScrollEventType.ThumbTrack
                m.WaitingForThumbScrollEnd = True
            Case ScrollEventType.SmallIncrement
                m.WaitingForScrollEnd = True
                If m.ListStartIndex < (m.NumFiles - NumColumns) Then
                    NextIndex = m.ListStartIndex + NumColumns
                End If

            Case ScrollEventType.LargeIncrement
                m.WaitingForScrollEnd = True
                If m.ListStartIndex < (m.NumFiles - NumPhotosAtATime) Then
                    NextIndex = m.ListStartIndex + NumPhotosAtATime
                End If

            Case ScrollEventType.EndScroll
                'Only a thumb movement is displayed from the end of the scroll,
                'using NextIndex = e.NewValue.
                m.WaitingForScrollEnd = False

                If Not m.WaitingForThumbScrollEnd Then
                    Exit Sub
                End If
                m.WaitingForThumbScrollEnd = False
                ' The thumb value is used directly as the first file, so after a drag the grid may
                ' start partway through a row.
                NextIndex = e.NewValue
            Case ScrollEventType.LargeDecrement
                m.WaitingForScrollEnd = True
                If m.ListStartIndex > NumPhotosAtATime Then
                    NextIndex = m.ListStartIndex - NumPhotosAtATime
                End If
            Case ScrollEventType.SmallDecrement
                m.WaitingForScrollEnd = True
                If m.ListStartIndex > NumColumns Then
                    NextIndex = m.ListStartIndex - NumColumns
                End If

        End Select
        If NextIndex <> m.ListStartIndex Then
            DebugOutput("NextIndex: " & CStr(NextIndex) & ", e.Type: " & e.Type.ToString)
            DisplayBitmaps(NextIndex)
        End If
    End Sub
    ''' <summary>
    ''' Enables View and Print according to the first selected cell found on screen. If no visible
    ''' cell is selected, the items keep the state they had last time.
    ''' </summary>
    Private Sub mContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        For i As Integer = 1 To UBound(mPictureArray)
            If mPictureArray(i).Selected Then
                'Disable the menu on unsupported bitmaps.
                If mPictureArray(i).FileTypeSupported Then
                    mContextMenu.MenuItems(0).Enabled = True
                    mContextMenu.MenuItems(1).Enabled = True
                Else
                    mContextMenu.MenuItems(0).Enabled = False
                    mContextMenu.MenuItems(1).Enabled = False
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Collects every selected file in the list, including ones scrolled off screen. The array is
    ''' 1-based, so a non-zero UBound means at least one file was selected.
    ''' </summary>
    Private Sub mContextMenu_View(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim FilesToShowArray(0) As String

        For i As Integer = 1 To UBound(mFileList)
            If mFileList(i).IsSelected Then
                ReDim Preserve FilesToShowArray(UBound(FilesToShowArray) + 1)
                FilesToShowArray(UBound(FilesToShowArray)) = m.CurFolder & mFileList(i).FileName
            End If
        Next
        If UBound(FilesToShowArray) Then
            ViewFile(FilesToShowArray, VT.Master)
        End If
    End Sub
    ''' <summary>
    ''' Prints every selected file on gChannel. The DemoHasPrinted guard stops the print before
    ''' anything is collected.
    ''' </summary>
    Private Sub mContextMenu_Print(ByVal sender As Object, ByVal e As System.EventArgs)
        If DemoHasPrinted Then
            MsgBox("This demo will only print once per session!", MsgBoxStyle.Exclamation, "Demo Limitation")
            Exit Sub
        End If

        Dim FilesToPrintArray(0) As String

        For i As Integer = 1 To UBound(mFileList)
            If mFileList(i).IsSelected Then
                ReDim Preserve FilesToPrintArray(UBound(FilesToPrintArray) + 1)
                FilesToPrintArray(UBound(FilesToPrintArray)) = m.CurFolder & mFileList(i).FileName
            End If
        Next
        If UBound(FilesToPrintArray) Then
            PrintListOfDrawings(gChannel, FilesToPrintArray)
        End If
    End Sub
    ''' <summary>
    ''' Starts the cataloger for the current folder with /ISF=1. The switches are separated by |,
    ''' and the user name and password are added only when a user name is set. No task entry is
    ''' recorded, so this run never shows the in-progress page. The executable is looked for next to
    ''' the running application.
    ''' </summary>
    Private Sub CatalogAll()
        Dim CommandLine As String

        CommandLine = "/F=" & m.CurFolder & "|/ISF=1"
        If gVars.UserName <> "" Then CommandLine = CommandLine & "|/U=" & gVars.UserName & "|/P=" & gVars.UserPassword
        If IsDebug Then CommandLine = CommandLine & "|/debug"
        Dim ExeName As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & m.CreateBitmapEXE

        If File.Exists(ExeName) Then
            System.Diagnostics.Process.Start(ExeName, CommandLine)
        Else
            MsgboxA("Cannot find " & m.CreateBitmapEXE & "!")
        End If
    End Sub
    Private Sub mbtnCatalogAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CatalogAll()
    End Sub
    ''' <summary>
    ''' Posts message 15560 to the matching task's window, with the task index as the first
    ''' parameter. It then blanks the entry whatever the result, and returns to the options page.
    ''' Only the first matching entry is handled.
    ''' </summary>
    Private Sub mbtnEndCatalog_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            For i As Integer = 0 To UBound(mFoldersBeingCataloged)
                If mFoldersBeingCataloged(i).Folder = m.CurFolder Then
                    'The window may be gone if the process has recently completed
                    If mFoldersBeingCataloged(i).Task_Window Then
                        DebugOutput("mbtnEndCatalog_Click, PostMessage: " & 15560 & " for hWnd: " & mFoldersBeingCataloged(i).Task_Window)
                        'Use i as the structure index
                        DBMS_Main.FLAPI.PostMessage(mFoldersBeingCataloged(i).Task_Window, 15560, i, 0)
                    End If
                    ' The cataloger only needs an end call from the GUI, so the task is removed here
                    mFoldersBeingCataloged(i).Folder = ""
                    Exit For
                End If
            Next
            PresentCatalogOptions(m.CurFolder)
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.mbtnEndCatalog_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Appends the task before launching, so its index can travel to the cataloger as /CI, along
    ''' with the handle of MsgWindow as /H. If the executable is missing, the entry just added is
    ''' removed again so the table stays unchanged.
    ''' </summary>
    Private Sub mbtnCatalogFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ReDim Preserve mFoldersBeingCataloged(UBound(mFoldersBeingCataloged) + 1)
            mFoldersBeingCataloged(UBound(mFoldersBeingCataloged)).Folder = m.CurFolder
            Dim CommandLine As String
            CommandLine = "/S|/F=" & m.CurFolder & "|/ISF=0|/CI=" & UBound(mFoldersBeingCataloged) & "|/H=" & MsgWindow.Handle
            If gVars.UserName <> "" Then CommandLine = CommandLine & "|/U=" & gVars.UserName & "|/P=" & gVars.UserPassword
            If IsDebug Then CommandLine = CommandLine & "|/debug"
            Dim ExeName As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & m.CreateBitmapEXE
            If File.Exists(ExeName) Then
                Process.Start(ExeName, CommandLine)

                PresentInProgressPage(m.CurFolder)
            Else
                ReDim Preserve mFoldersBeingCataloged(UBound(mFoldersBeingCataloged) - 1)
                MsgboxA("Cannot find " & m.CreateBitmapEXE & "!")
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.mbtnCatalogFolder_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the window found by FindWindow for the given class name, or 0 when there is none or
    ''' the call throws.
    ''' </summary>
    Private Function CheckForAnotherInstance() As Integer
        Try
            CheckForAnotherInstance = DBMS_Main.FLAPI.FindWindow("FL13_CREATE_BM", vbNullString)
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.CheckForAnotherInstance")
            CheckForAnotherInstance = 0
        End Try
    End Function
    ''' <summary>
    ''' Handles a folder chosen in the tree. It collapses the panel, points DirPanel at the new
    ''' path, collects its file list and selection, and routes them through
    ''' DisplayBitmapsForThisFolder so that the in-progress, FTP and no-files checks still apply.
    ''' </summary>
    Private Sub mDirTreeObj_DirectoryChanged(ByVal sender As Object)
        Try
            Dim obj As DirTreeClass = DirectCast(sender, DirTreeClass)

            DebugOutput("mDirTreeObj_DirectoryChanged: " & obj.CurrentPath)

            ' Picking the folder already shown does nothing.
            If obj.CurrentPath = m.CurFolder Then Exit Sub
            mDirPanel.TitleText = obj.CurrentPath
            mDirPanel.Expanded = False

            DirPanel.CurrentPath = obj.CurrentPath

            Dim DirectoryArray(0) As String

            'Use this for Normal filtered file load.
            IgnoreResizeEvent = False
            DirPanel.GetAllFilesInList(DirectoryArray)

            DisplayBitmapsForThisFolder(DirPanel.CurrentPath, DirectoryArray, DirPanel.SelectedFiles)
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.mDirTreeObj_DirectoryChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Applies Windows-style selection rules to mFileList, then redraws selection on the visible
    ''' cells. A plain click selects one file and sets the anchor. Shift selects from the anchor to
    ''' the clicked file inclusive, so anchor 7 and a click on 3 select files 3 to 7. Ctrl toggles
    ''' one file. Right-click keeps an existing selection.
    ''' </summary>
    Private Sub PictureObj_Click(ByVal sender As Object, ByVal VirtualKey As Integer)
        Dim this As PictureItem = DirectCast(sender, PictureItem)
        Dim RangeL, RangeH As Integer

        Try
            DebugOutput("PictureObj_Click, VirtualKey = " & VirtualKey & ", this.ListIndex = " & this.ListIndex)

            Select Case VirtualKey
                Case 0
                    mLastSelectedIndex = this.ListIndex
                    RangeL = mLastSelectedIndex
                    RangeH = mLastSelectedIndex
                Case VK_SHIFT
                    ' With no anchor yet, Shift behaves like a plain click.
                    If mLastSelectedIndex = 0 Then
                        mLastSelectedIndex = this.ListIndex
                        RangeL = mLastSelectedIndex
                        RangeH = mLastSelectedIndex
                    ElseIf this.ListIndex > mLastSelectedIndex Then
                        RangeL = mLastSelectedIndex
                        RangeH = this.ListIndex
                    Else
                        RangeL = this.ListIndex
                        RangeH = mLastSelectedIndex
                    End If
                Case VK_CONTROL
                    ' RangeL of -1 skips the rebuild below, so Ctrl changes only the clicked file
                    ' and leaves the anchor where it was.
                    RangeL = -1
                    If this.Selected Then
                        this.Selected = False
                        mFileList(this.ListIndex).IsSelected = False
                    Else
                        this.Selected = True
                        mFileList(this.ListIndex).IsSelected = True
                    End If
                Case VK_RIGHT_CLICK
                    If this.Selected Then
                        ' Right-clicking an already selected file keeps a multi-selection, so the
                        ' context menu acts on all of it.
                        RangeL = -1
                    Else
                        this.Selected = True
                        mLastSelectedIndex = this.ListIndex
                        RangeL = mLastSelectedIndex
                        RangeH = mLastSelectedIndex
                    End If
            End Select
            DebugOutput("PictureObj_Click, RangeL = " & RangeL & ", RangeH = " & RangeH)
            ' Any other key value leaves both bounds at 0, and the rebuild then treats that as a
            ' range containing no file.
            If RangeL >= 0 Then
                For i As Integer = 1 To UBound(mFileList)
                    If i >= RangeL And i <= RangeH Then
                        mFileList(i).IsSelected = True
                    Else
                        mFileList(i).IsSelected = False
                    End If
                Next
                DebugOutput("PictureObj_Click, After mFileList")
                For i As Integer = 1 To UBound(mPictureArray)
                    DebugOutput("PictureObj_Click, mPictureArray(i).ListIndex = " & mPictureArray(i).ListIndex & ", Ubound(mFileList) = " & UBound(mFileList))
                    'The list indexes are -1 unless they are paintable
                    If mPictureArray(i).ListIndex > -1 Then
                        If mFileList(mPictureArray(i).ListIndex).IsSelected Then
                            mPictureArray(i).Selected = True
                        Else
                            mPictureArray(i).Selected = False
                        End If
                    End If
                Next
                DebugOutput("PictureObj_Click, After mPictureArray")
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.PictureObj_Click")
        End Try

    End Sub
    ''' <summary>
    ''' A supported file opens in the viewer. Any other file is passed to DrawDwgFile with an empty
    ''' name. The double-clicked file also becomes the new Shift anchor.
    ''' </summary>
    Private Sub PictureObj_DoubleClick(ByVal sender As Object)
        Dim PicItem As PictureItem = DirectCast(sender, PictureItem)
        If Not PicItem.FileName Is Nothing Then
            If PicItem.FileTypeSupported = True Then
                ViewFile(PicItem.FileName, VT.Master, NEW_WINDOW.NW_Decide, "")
            Else
                DBMS_Main.FLAPI.DrawDwgFile(gChannel, "")
            End If
        End If
        mLastSelectedIndex = PicItem.ListIndex
    End Sub
    Private Sub PictureObj_MouseEnter(ByVal sender As Object)
        Dim PicItem As PictureItem = DirectCast(sender, PictureItem)
        ' The tooltip shows the full path, because DisplayBitmaps stores the folder plus the file
        ' name in each cell.
        mToolTip.SetToolTip(PicItem.PictureBox, PicItem.FileName)
        mToolTip.Active = True
    End Sub
    Private Sub PictureObj_MouseLeave(ByVal sender As Object)
        mToolTip.Active = False
    End Sub
#End Region

#Region "Helper Methods"
    ''' <summary>
    ''' Performs a case-insensitive test on the first three characters. Left returns fewer
    ''' characters for shorter strings, so inputs like "" or "ft" give False.
    ''' </summary>
    Private Function IsFTPSite(ByVal Folder As String) As Boolean
        'The first three chars of Folder will be "ftp" no matter what
        If LCase(Left(Folder, 3)) = "ftp" Then
            IsFTPSite = True
        Else
            IsFTPSite = False
        End If
    End Function
#End Region

End Class
