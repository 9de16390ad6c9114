' Provides a dialog that searches a chosen drive or folder for files matching a wildcard pattern
' and lists the hits for viewing. On load it fills the Look In combo with special folders, drives
' of four kinds, a Browse entry and the current directory, and restores saved patterns into a
' floating list box under the pattern box. The Search button runs
' SearchThreadClass.GetMatchingFiles on a worker thread. The form reacts to numbered messages
' delivered through MsgWindow.MessageReceived, which update the status label and add rows to
' ListView1. SearchInProcess and ThisThread are shared between the button and the message handler,
' and the pattern history is written back when the form closes.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class SearchForFilesForm
    Inherits System.Windows.Forms.Form

    Declare Function FreeLibrary Lib "kernel32.dll" (ByVal LibHandle As Integer) As Integer

    Declare Function LoadLibrary Lib "kernel32.dll" Alias "LoadLibraryA" _
    (ByVal FLLib As String) As Integer

    ''' <summary>
    ''' Fills the caller's preallocated string buffers; the callers here pass a zero size for the
    ''' file-system name buffer, so only the volume label is read back.
    ''' </summary>
    Declare Function GetVolumeInformation Lib "kernel32.dll" Alias _
    "GetVolumeInformationA" (ByVal lpRootPathName As String, _
                             ByVal lpVolumeNameBuffer As String, _
                             ByVal nVolumeNameSize As Integer, _
                             ByRef lpVolumeSerialNumber As Integer, _
                             ByRef lpMaximumComponentLength As Integer, _
                             ByRef lpFileSystemFlags As Integer, _
                             ByVal lpFileSystemNameBuffer As String, _
                             ByVal nFileSystemNameSize As Integer) As Integer


    ''' <summary>
    ''' Drive kinds returned by GetDriveType; FillDriveCombo lists only removable, fixed, remote and
    ''' CD drives, and adds nothing for the other three.
    ''' </summary>
    Public Const DRIVE_UNKNOWN = &H0
    Public Const DRIVE_NO_ROOT_DIR = &H1
    Public Const DRIVE_REMOVABLE = &H2
    Public Const DRIVE_FIXED = &H3
    Public Const DRIVE_REMOTE = &H4
    Public Const DRIVE_CDROM = &H5
    Public Const DRIVE_RAMDISK = &H6

    Public Declare Function GetDriveType Lib "kernel32.dll" Alias _
            "GetDriveTypeA" (ByVal nDrive As String) As Int32

    ''' <summary>
    ''' Writes the remote name of a mapped drive, in the form \\server\share, into lpRemoteName;
    ''' lpnLength gives the size of that buffer.
    ''' </summary>
    Public Declare Function WNetGetConnection Lib "mpr.dll" Alias _
                            "WNetGetConnectionA" _
                            (ByVal lpLocalName As String, _
                            ByVal lpRemoteName As String, _
                            ByRef lpnLength As Integer) As Integer

    ''' <summary>
    ''' Supplies the combo images, indexed by FolderImageClass.FolderType.
    ''' </summary>
    Dim Folderimages As FolderImageClass
    ''' <summary>
    ''' True while a search runs; btnSearch_Click uses it to choose between starting and stopping,
    ''' and the completion and abort messages clear it.
    ''' </summary>
    Dim SearchInProcess As Boolean = False
    Dim NeedToQuit As Boolean = False
    ''' <summary>
    ''' Worker thread of the current search; it is aborted on stop, on completion, on abort and on
    ''' close.
    ''' </summary>
    Dim ThisThread As Thread
    ''' <summary>
    ''' Set on first activation, so Load's setup runs only while it is still False and the message
    ''' handler is attached once.
    ''' </summary>
    Dim mFormIsLoaded As Boolean = False

    ''' <summary>
    ''' Saved patterns, read as one '|'-joined string; e.g. '*.txt|*.jpg' gives two entries.
    ''' </summary>
    Private mSearchPatterns() As String
    ''' <summary>
    ''' Drop-down history under the pattern box; clicking the pattern box shows it and most other
    ''' clicks hide it.
    ''' </summary>
    Private WithEvents mPaternListBox As ListBox

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor

        ' The guard relies on mFormIsLoaded, which only Form1_Activated sets to True.
        If mFormIsLoaded = False Then
            Me.Icon = frmMain.Icon

            Dim item As DevComponents.Editors.ComboItem
            Dim ThisPattern As String
            Dim CharPoint As Point

            item = New DevComponents.Editors.ComboItem
            Folderimages = New FolderImageClass(gVars.FLToolsHandle)
            ThisPattern = FLUser.ReadString("SearchPattern", "")
            ' An empty saved string splits into one empty entry, which the loop below drops.
            mSearchPatterns = ThisPattern.Split("|")

            mPaternListBox = New ListBox
            ' Takes the bottom-left corner of txtFilePattern in GroupPanel1 coordinates and maps
            ' it through screen space into form coordinates, because the list box is added to the
            ' form itself, not the panel.
            CharPoint.Y = Me.txtFilePattern.Top + Me.txtFilePattern.Height
            CharPoint.X = Me.txtFilePattern.Left
            CharPoint = Me.GroupPanel1.PointToScreen(CharPoint)
            CharPoint = Me.PointToClient(CharPoint)

            With mPaternListBox
                .BorderStyle = BorderStyle.None
                .Location = CharPoint
                .Width = Me.txtFilePattern.Width
                .Height = 100
                ' Sorted keeps the history alphabetic, whatever order the patterns were saved or
                ' added in.
                .Sorted = True
                .Visible = False
            End With
            For Each ThisPattern In mSearchPatterns
                If ThisPattern <> "" Then
                    mPaternListBox.Items.Add(ThisPattern)
                End If
            Next
            Me.Controls.Add(mPaternListBox)
            AddHandler mPaternListBox.SelectedIndexChanged, AddressOf mPaternListBox_SelectedIndexChanged

            Me.txtFilePattern.Text = "*.*"
            Me.cboLookIn.ItemHeight = 16
            Me.cboLookIn.DropDownStyle = ComboBoxStyle.DropDownList
            ' Folderimages must already exist here, since FillDriveCombo reads its images from it.
            FillDriveCombo(Me.cboLookIn)
            Me.ListView1.Sorting = Windows.Forms.SortOrder.None
            Me.LabelItem1.Text = ""
        End If
    End Sub

    Private Sub mPaternListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' SelectedIndex is -1 when the selection is cleared, and that case changes nothing.
        If mPaternListBox.SelectedIndex > -1 Then
            Me.txtFilePattern.Text = mPaternListBox.Items.Item(mPaternListBox.SelectedIndex)
            mPaternListBox.Visible = False
        End If
    End Sub

    Private Sub FillDriveCombo(ByVal ThisCombo As DevComponents.DotNetBar.Controls.ComboBoxEx)
        Dim ThisDrive As String
        Dim VolumeLabel As String
        Dim FullDriveName As String
        Dim SystemName As String
        Dim VolumeSerialNumber As Integer
        Dim MaximumFilenameLength As Integer
        Dim FileSystemFlags As Integer
        Dim item As DevComponents.Editors.ComboItem = Nothing
        Dim DriveKind As Integer
        Dim buf As String
        Const DriveBufferSize As Integer = 256 'Long Path=255 + 0
        Dim ShareName() As String

        ' Adds, in order, My Computer (tag 'All'), My Documents, Desktop, one item per listed
        ' drive, Browse..., and last the current directory if no item has it yet. Each tag holds
        ' the path the search uses, and drive tags keep no trailing backslash.
        Try
            SystemName = ""
            Dim oItem As DevComponents.Editors.ComboItem
            oItem = New DevComponents.Editors.ComboItem
            oItem.Text = "My Computer"
            oItem.Tag = "All"
            oItem.Image = Folderimages(FolderImageClass.FolderType.MYCOMPUTER)
            ThisCombo.Items.Add(oItem)

            oItem = New DevComponents.Editors.ComboItem
            oItem.Text = "My Documents"
            oItem.Tag = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            oItem.Image = Folderimages(FolderImageClass.FolderType.MYDOCUMENTS)
            ThisCombo.Items.Add(oItem)

            oItem = New DevComponents.Editors.ComboItem
            oItem.Text = "Desktop"
            oItem.Tag = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            oItem.Image = Folderimages(FolderImageClass.FolderType.DESKTOP)
            ThisCombo.Items.Add(oItem)

            For Each ThisDrive In Directory.GetLogicalDrives
                ' GetDriveType receives the root form, such as 'C:\'; the three empty cases skip
                ' unknown, rootless and RAM-disk drives.
                DriveKind = GetDriveType(ThisDrive)
                Select Case DriveKind
                    Case DRIVE_UNKNOWN
                    Case DRIVE_NO_ROOT_DIR
                    Case DRIVE_RAMDISK
                    Case DRIVE_REMOVABLE
                        buf = New String(Chr(0), DriveBufferSize)
                        FullDriveName = ThisDrive
                        ' Strips the root backslash, e.g. 'E:\' becomes 'E:', for both the caption
                        ' and the tag.
                        If FullDriveName.EndsWith("\") = True Then FullDriveName = Microsoft.VisualBasic.Left(FullDriveName, FullDriveName.Length - 1)
                        VolumeLabel = New String(Chr(0), 256)
                        GetVolumeInformation(ThisDrive, VolumeLabel, VolumeLabel.Length, VolumeSerialNumber, MaximumFilenameLength, FileSystemFlags, SystemName, 0)
                        ' Cuts the label at its first null; e.g. 'DATA' followed by nulls gives
                        ' InStr 5, and Left keeps 4 characters.
                        VolumeLabel = Microsoft.VisualBasic.Left(VolumeLabel, InStr(VolumeLabel, Chr(0)) - 1)
                        If VolumeLabel = "" Then
                            ' Drive A with no label is shown as '3.5 Floppy (A:)'; any other
                            ' unlabeled removable drive is shown as, e.g., 'Removable Drive (E:)'.
                            If ThisDrive.StartsWith("a") Or ThisDrive.StartsWith("A") Then
                                buf = "3.5 Floppy"
                            Else
                                buf = "Removable Drive"
                            End If
                        Else
                            buf = VolumeLabel
                        End If
                        buf = buf & " (" & FullDriveName & ")"
                        item = New DevComponents.Editors.ComboItem
                        item.Text = buf
                        item.Image = Folderimages(FolderImageClass.FolderType.HARDDRIVE)
                        item.Tag = FullDriveName
                        ThisCombo.Items.Add(item)
                    Case DRIVE_FIXED
                        buf = New String(Chr(0), DriveBufferSize)
                        FullDriveName = ThisDrive
                        If FullDriveName.EndsWith("\") = True Then FullDriveName = Microsoft.VisualBasic.Left(FullDriveName, FullDriveName.Length - 1)
                        VolumeLabel = New String(Chr(0), 256)
                        GetVolumeInformation(ThisDrive, VolumeLabel, VolumeLabel.Length, VolumeSerialNumber, MaximumFilenameLength, FileSystemFlags, SystemName, 0)
                        VolumeLabel = Microsoft.VisualBasic.Left(VolumeLabel, InStr(VolumeLabel, Chr(0)) - 1)
                        ' e.g. an unlabeled C: becomes 'Local Drive (C:)'.
                        If VolumeLabel = "" Then
                            buf = "Local Drive"
                        Else
                            buf = VolumeLabel
                        End If
                        buf = buf & " (" & FullDriveName & ")"
                        item = New DevComponents.Editors.ComboItem
                        item.Text = buf
                        item.Image = Folderimages(FolderImageClass.FolderType.HARDDRIVE)
                        item.Tag = FullDriveName
                        ThisCombo.Items.Add(item)
                    Case DRIVE_REMOTE
                        buf = New String(Chr(0), DriveBufferSize)
                        FullDriveName = ThisDrive
                        If FullDriveName.EndsWith("\") = True Then FullDriveName = Microsoft.VisualBasic.Left(FullDriveName, FullDriveName.Length - 1)
                        ' The local name passed here has no backslash, e.g. 'Z:', and the result
                        ' is cut at its first null like the labels.
                        WNetGetConnection(FullDriveName, buf, DriveBufferSize)
                        buf = Microsoft.VisualBasic.Left(buf, InStr(buf, Chr(0)) - 1)
                        ' Reformats '\\server\share' as 'SHARE on 'Server' (Z:)': the leading
                        ' backslashes go, the share is upper-cased and only the server's first
                        ' letter is upper-cased. A result that does not start with two backslashes
                        ' becomes the caption unchanged.
                        If buf.StartsWith("\\") Then
                            buf = buf.Substring(2)  'remove start backslashes
                            ShareName = buf.Split("\")
                            buf = UCase(ShareName(1)) & " on '" _
                                & UCase(ShareName(0)(0)) & (ShareName(0).Substring(1)) _
                                & "' " _
                                & "(" & FullDriveName & ")"
                        End If
                        item = New DevComponents.Editors.ComboItem
                        item.Text = buf
                        item.Image = Folderimages(FolderImageClass.FolderType.MAPPEDDRIVE)
                        item.Tag = FullDriveName
                        ThisCombo.Items.Add(item)
                    Case DRIVE_CDROM
                        'CD or DVD drive
                        buf = New String(Chr(0), DriveBufferSize)
                        FullDriveName = ThisDrive
                        If FullDriveName.EndsWith("\") = True Then FullDriveName = Microsoft.VisualBasic.Left(FullDriveName, FullDriveName.Length - 1)
                        VolumeLabel = New String(Chr(0), 256)
                        GetVolumeInformation(ThisDrive, VolumeLabel, VolumeLabel.Length, VolumeSerialNumber, MaximumFilenameLength, FileSystemFlags, SystemName, 0)
                        VolumeLabel = Microsoft.VisualBasic.Left(VolumeLabel, InStr(VolumeLabel, Chr(0)) - 1)
                        ' An unlabeled CD or DVD drive reads, e.g., 'CD/DVD Drive (D:)'.
                        If VolumeLabel = "" Then
                            buf = "CD/DVD Drive"
                        Else
                            buf = VolumeLabel
                        End If
                        buf = buf & " (" & FullDriveName & ")"
                        item = New DevComponents.Editors.ComboItem
                        item.Text = buf
                        item.Image = Folderimages(FolderImageClass.FolderType.CDROM)
                        item.Tag = FullDriveName
                        ThisCombo.Items.Add(item)
                End Select
            Next
            item = New DevComponents.Editors.ComboItem
            item.Text = "Browse..."
            ' The 'Browse' tag is what cboLookIn_SelectedIndexChanged checks before it opens the
            ' folder dialog.
            item.Tag = "Browse"
            ThisCombo.Items.Add(item)

            Dim ThisDir As String
            ' Starts from DirPanel's current folder when DirPanel exists, and from the process
            ' current directory otherwise.
            If DirPanel IsNot Nothing Then
                ThisDir = DirPanel.CurrentPath
            Else
                ThisDir = CurDir()
            End If
            If ThisDir.EndsWith("\") = True Then ThisDir = Microsoft.VisualBasic.Left(ThisDir, ThisDir.Length - 1)
            ' Shows the folder under its last path segment, e.g. 'C:\Data\Pics' as 'Pics', and
            ' selects it. Selecting it raises cboLookIn_SelectedIndexChanged, which does nothing
            ' for a tag other than 'Browse'.
            If Not ItemIsInList(ThisDir) Then
                item = New DevComponents.Editors.ComboItem
                item.Text = ThisDir.Substring(ThisDir.LastIndexOf("\") + 1)
                item.Tag = ThisDir
                item.Image = Folderimages(FolderImageClass.FolderType.FOLDERCLOSED)
                ThisCombo.Items.Add(item)
                ThisCombo.SelectedItem = item
            End If
            Application.DoEvents()
        Catch ex As Exception
            HandleError(True, ex, "", "SearchForFilesForm.FillDriveCombo")
        End Try
    End Sub

    Private Sub cboLookIn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookIn.SelectedIndexChanged
        Try
            ' Choosing a folder adds and selects it, which re-enters this handler with a folder
            ' tag and stops there. If the folder is already listed or the dialog is cancelled,
            ' Browse... stays selected.
            If CType(Me.cboLookIn.Items.Item(Me.cboLookIn.SelectedIndex), DevComponents.Editors.ComboItem).Tag = "Browse" Then
                Dim ChangeDirForm As New FolderBrowserDialog()
                ChangeDirForm.ShowNewFolderButton = False

                If ChangeDirForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If ItemIsInList(ChangeDirForm.SelectedPath) = False Then
                        Dim item As New DevComponents.Editors.ComboItem
                        item.Text = ChangeDirForm.SelectedPath.Substring(ChangeDirForm.SelectedPath.LastIndexOf("\") + 1)
                        item.Tag = ChangeDirForm.SelectedPath
                        item.Image = Folderimages(FolderImageClass.FolderType.FOLDERCLOSED)
                        Me.cboLookIn.Items.Add(item)
                        Me.cboLookIn.SelectedItem = item
                    End If
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "SearchForFilesForm.cboLookIn_SelectedIndexChanged")
        End Try
    End Sub

    Private Function ItemIsInList(ByVal ThisPath As String) As Boolean
        Dim i As Integer

        ' Strips one trailing backslash and compares the path with each item's tag as a string;
        ' e.g. 'D:\' matches the drive item tagged 'D:'.
        If ThisPath.EndsWith("\") = True Then ThisPath = Microsoft.VisualBasic.Left(ThisPath, ThisPath.Length - 1)
        For i = 0 To Me.cboLookIn.Items.Count - 1
            If CStr(CType(Me.cboLookIn.Items.Item(i), DevComponents.Editors.ComboItem).Tag) = ThisPath Then Return (True)
        Next
        Return (False)
    End Function

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim SearchThread As SearchThreadClass
        Dim ThisPath As String
        Dim ThisPattern As String
        Dim i As Integer
        Dim AlreadyAdded As Boolean

        Try
            mPaternListBox.Visible = False
            ' The button toggles: while a search runs it acts as a stop, restoring the caption and
            ' colour and aborting the worker.
            If SearchInProcess = True Then
                SearchInProcess = False
                NeedToQuit = True
                With Me.btnSearch
                    .Text = "Search"
                    .ForeColor = Color.CornflowerBlue
                End With
                If ThisThread IsNot Nothing Then ThisThread.Abort()
                LabelItem1.Text = "User Aborted."
            Else
                ' The results are cleared and the button switches to 'End Search' before the
                ' inputs are checked.
                Me.ListView1.Items.Clear()
                SearchInProcess = True
                With Me.btnSearch
                    .Text = "End Search"
                    .ForeColor = Color.Red
                End With

                If Me.cboLookIn.SelectedItem Is Nothing Then
                    Exit Sub
                End If

                ThisPattern = Me.txtFilePattern.Text
                If ThisPattern = "" Then
                    ThisPattern = "*.*"
                    Me.txtFilePattern.Text = "*.*"
                End If
                ' Adds the pattern to the history only if no entry matches it ignoring case, so
                ' '*.JPG' is not added when '*.jpg' exists.
                For i = 0 To mPaternListBox.Items.Count - 1
                    If LCase(DirectCast(mPaternListBox.Items(i), String)) = LCase(ThisPattern) Then
                        AlreadyAdded = True
                        Exit For
                    End If
                Next
                If AlreadyAdded = False Then
                    mPaternListBox.Items.Add(ThisPattern)
                End If

                ThisPath = CType(Me.cboLookIn.SelectedItem, DevComponents.Editors.ComboItem).Tag
                If ThisPath = "" Then Exit Sub
                ' Drive tags are stored as 'C:', and the backslash makes them the root 'C:\'
                ' rather than that drive's current directory; folder tags and 'All' pass
                ' unchanged.
                If ThisPath.EndsWith(":") Then ThisPath = ThisPath & "\"
                Application.DoEvents()

                ' The worker gets the form handle as an Int32, along with the list view, status
                ' label, path and pattern; GetMatchingFiles then runs on its own thread.
                SearchThread = New SearchThreadClass(Me.Handle.ToInt32, ListView1, LabelItem1, ThisPath, ThisPattern)
                ThisThread = New Thread(AddressOf SearchThread.GetMatchingFiles)
                ThisThread.Start()
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "SearchForFilesForm.btnSearch_Click")
        End Try
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' View is enabled only while at least one row is selected.
        If Me.ListView1.SelectedItems.Count > 0 Then
            Me.btnView.Enabled = True
        Else
            Me.btnView.Enabled = False
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Try
            If Me.ListView1.SelectedItems.Count = 1 Then
                ' Rebuilds the full path from the folder column (subitem 1) and the name column,
                ' e.g. 'C:\Pics' and 'a.jpg' give 'C:\Pics\a.jpg'. A double-click opens only when
                ' exactly one row is selected.
                ViewFile(ListView1.SelectedItems(0).SubItems(1).Text & "\" & Me.ListView1.SelectedItems(0).Text, VT.VT_Image, NEW_WINDOW.NW_Decide, "")
            End If
            Me.ListView1.Focus()
        Catch ex As Exception
            HandleError(True, ex, "", "SearchForFilesForm.ListView1_DoubleClick")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        mPaternListBox.Visible = False
        ' Hides rather than closes, so the results and history stay for the next showing; the
        ' history is saved only in the Closed handler.
        Me.Hide()
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Dim fnamestg As String
        Dim i As Integer
        Dim fnames() As String

        Try
            mPaternListBox.Visible = False
            ' One selected row passes a single path; several rows pass the array built below.
            If Me.ListView1.SelectedItems.Count = 1 Then
                fnamestg = ListView1.SelectedItems(0).SubItems(1).Text & "\" & Me.ListView1.SelectedItems(0).Text
                ViewFile(fnamestg, VT.VT_Image, NEW_WINDOW.NW_Decide, "")
            ElseIf Me.ListView1.SelectedItems.Count > 1 Then
                ' Element 0 stays unused, as ViewFile reads the list from index 1; the array grows
                ' by one element for each selected item.
                fnames = New String() {""}
                For i = 0 To ListView1.SelectedItems.Count - 1
                    ReDim Preserve fnames(UBound(fnames) + 1)
                    fnamestg = ListView1.SelectedItems(i).SubItems(1).Text & "\" & Me.ListView1.SelectedItems(i).Text
                    fnames(UBound(fnames)) = fnamestg
                Next
                ViewFile(fnames, VT.VT_Image)
            End If
            Me.ListView1.Focus()
        Catch ex As Exception
            HandleError(True, ex, "", "SearchForFilesForm.btnView_Click")
        End Try
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If mFormIsLoaded = False Then
            ' Subscribes only once, so the same message is not handled twice after the form is
            ' activated again.
            AddHandler MsgWindow.MessageReceived, AddressOf MsgFilter_MessageReceived
            mFormIsLoaded = True
        End If
    End Sub

    Private Sub MsgFilter_MessageReceived(ByVal Message As Integer, ByVal wParam As Integer, ByVal lParam As Integer)
        Dim ThisFilename As String
        Dim ThisPath As String
        Dim ThisPtr As IntPtr
        Dim oItem As ListViewItem

        ' Codes 16001 and 16002 end the search and reset the button. For 16003 and 16004, wParam
        ' points to an ANSI string that is read and then freed with FreeHGlobal, so each pointer
        ' must come from unmanaged global memory and be delivered only once. Other codes are
        ' ignored.
        Select Case Message
            Case 16001  'Task Complete
                ' The count comes from the rows already added by 16004 messages.
                Me.LabelItem1.Text = "Found " & Me.ListView1.Items.Count & " files."
                SearchInProcess = False
                NeedToQuit = True
                With Me.btnSearch
                    .Text = "Search"
                    .ForeColor = Color.CornflowerBlue
                End With
                If ThisThread IsNot Nothing Then ThisThread.Abort()
            Case 16002  'Task Aborted
                Me.LabelItem1.Text = "Task Aborted."
                SearchInProcess = False
                NeedToQuit = True
                With Me.btnSearch
                    .Text = "Search"
                    .ForeColor = Color.CornflowerBlue
                End With
                If ThisThread IsNot Nothing Then ThisThread.Abort()
            Case 16003  'Progress Report
                ThisPtr = New IntPtr(wParam)
                ThisPath = Marshal.PtrToStringAnsi(ThisPtr)
                Marshal.FreeHGlobal(ThisPtr)
                Me.LabelItem1.Text = ThisPath
            Case 16004  'Adding file
                ThisPtr = New IntPtr(wParam)
                ThisPath = Marshal.PtrToStringAnsi(ThisPtr)
                Marshal.FreeHGlobal(ThisPtr)
                ' Splits the full path into the name column and the folder column, e.g.
                ' 'C:\Pics\a.jpg' gives 'a.jpg' and 'C:\Pics'.
                ThisFilename = Path.GetFileName(ThisPath)
                oItem = New ListViewItem(ThisFilename)
                ' The folder column is stored without a trailing backslash.
                oItem.SubItems.Add(Path.GetDirectoryName(ThisPath).TrimEnd("\"c))
                Me.ListView1.Items.Add(oItem)
        End Select
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Aborts any running worker when the form closes; any exception from the abort is
            ' swallowed.
            If Not ThisThread Is Nothing Then ThisThread.Abort()
        Catch
        End Try
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim c As Integer = e.Column
        ' A click on the name column moves sorting from None or Descending to Ascending and from
        ' Ascending to Descending; ListView sorts by item text, which is the file name. A click on
        ' the path column leaves the order as it is.
        Select Case c
            Case 0  'sort by name
                Select Case Me.ListView1.Sorting
                    Case Windows.Forms.SortOrder.None
                        Me.ListView1.Sorting = Windows.Forms.SortOrder.Ascending
                    Case Windows.Forms.SortOrder.Ascending
                        Me.ListView1.Sorting = Windows.Forms.SortOrder.Descending
                    Case Windows.Forms.SortOrder.Descending
                        Me.ListView1.Sorting = Windows.Forms.SortOrder.Ascending
                End Select
            Case 1  'sort by path
        End Select
    End Sub

    Private Sub txtFilePattern_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilePattern.TextChanged
        ' Typing a pattern and picking one from the history both hide the drop-down.
        mPaternListBox.Visible = False
    End Sub

    Private Sub txtFilePattern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilePattern.Click
        ' Shows the history only when it has entries, and brings it in front of the group panels
        ' it overlaps.
        If mPaternListBox.Items.Count > 0 Then
            mPaternListBox.Visible = True
            mPaternListBox.BringToFront()
        End If
    End Sub

    Private Sub SearchForFilesForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim i As Integer
        Dim result As String

        ' Joins the history into the '|'-separated string that Form1_Load reads back, in the
        ' list's sorted order; e.g. entries '*.doc' and '*.txt' are saved as '*.doc|*.txt'.
        result = ""
        For i = 0 To mPaternListBox.Items.Count - 1
            If Not (mPaternListBox.Items(i) Is "") Then
                If result <> "" Then
                    result = result & "|" & DirectCast(mPaternListBox.Items(i), String)
                Else
                    result = CStr(mPaternListBox.Items(i))
                End If
            End If
        Next
        FLUser.WriteString("SearchPattern", result)
    End Sub

    Private Sub cboLookIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookIn.Click
        ' This handler and the click handlers below hide the history drop-down whenever the user
        ' clicks elsewhere on the form.
        mPaternListBox.Visible = False
    End Sub

    Private Sub GroupPanel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupPanel1.Click
        mPaternListBox.Visible = False
    End Sub

    Private Sub GroupPanel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupPanel2.Click
        mPaternListBox.Visible = False
    End Sub

    Private Sub SearchForFilesForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        mPaternListBox.Visible = False
    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        mPaternListBox.Visible = False
    End Sub
End Class
