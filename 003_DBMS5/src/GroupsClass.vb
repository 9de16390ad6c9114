' Keeps SmartGroups: named lists of file paths, each stored as a .flg text file in one folder,
' with the group name on the first line and one path on each line after it. The class builds a
' file ListBox, a splitter and a group ListView inside a parent panel. Selecting a group reads its
' .flg file through GetFilesFromGroup and FillFilesList, and the two right-click menus send
' create, rename, delete, paste, remove, print and send actions back into the file helpers.
' GroupsDir must be set, or chosen through GetGroupsDirectory, before groups can be listed or
' created. The path arrays passed around here keep slot 0 empty, so an array's upper bound equals
' its number of paths, and an item tagged "|New" stands in for an empty group list.
Imports System.IO
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports PictureDBLibrary

''' <summary>
''' Nothing is cached between calls: both lists are rebuilt from the .flg files on disk whenever a
''' group is selected, created, renamed or edited.
''' </summary>
Public Class GroupsClass
    Private mParent As TabControlPanel
    ''' <summary>
    ''' Shows the paths of the selected group as List_Item entries; multi-select lets several be
    ''' viewed, copied, removed, sent or printed together.
    ''' </summary>
    Private WithEvents mFileList As ListBox
    ''' <summary>
    ''' One item per .flg file: Text is the group name read from the file's first line and Tag is
    ''' the full .flg path, which every group operation uses to reach the file.
    ''' </summary>
    Private WithEvents mGroupsList As ListView
    Private mSplitter As Splitter
    ''' <summary>
    ''' Once set through GroupsDir it is either empty or ends in a backslash, so file names are
    ''' appended to it directly.
    ''' </summary>
    Private mGroupsDir As String    'directory of groups .flg files.
    ''' <summary>
    ''' Shows the full path of the hovered file item; it stays inactive until MouseHover turns it on
    ''' and MouseLeave turns it off again.
    ''' </summary>
    Private mToolTip As ToolTip
    Private mContainerPanel As Panel

    'this is used to ask for a group name
    Private WithEvents mfrmNewGrp As Form
    ''' <summary>
    ''' The text box and both buttons are recreated on every AskForGroupName call; the click and key
    ''' handlers reach the dialog only through these fields.
    ''' </summary>
    Private mtxtGroupName As TextBox
    Private mbOK As DevComponents.DotNetBar.ButtonX
    Private mbCancel As DevComponents.DotNetBar.ButtonX

    ''' <summary>
    ''' Index of the file item whose path the tooltip last showed, or -1 when the mouse is over no
    ''' item, so MouseMove resets the tip only when the hovered item changes.
    ''' </summary>
    Private mLastListIndex As Integer = -1
    ''' <summary>
    ''' Mirrors ListBox.Sorted on the file list; changed only through SortFileList so the reload
    ''' rule there is applied.
    ''' </summary>
    Private mSortFileList As Boolean = False
    ''' <summary>
    ''' Raised by GetGroupsDirectory after the user picks a folder, carrying the normalized,
    ''' backslash-terminated path.
    ''' </summary>
    Public Event GroupsFolderChanged(ByVal NewFolder As String)
    ''' <summary>
    ''' Creates no controls, so members that touch the lists work only on instances built with the
    ''' panel constructor.
    ''' </summary>
    Public Sub New()
    End Sub
    'constructor with a parent panel to work with  
    Public Sub New(ByVal Parent As TabControlPanel)
        ' With no parent the user is told and construction stops, leaving every control field
        ' Nothing.
        If Parent Is Nothing Then
            MsgboxA("Invalid parent for groups panel!")
            Exit Sub
        End If
        mParent = Parent
        mFileList = New ListBox
        mSplitter = New Splitter
        mGroupsList = New ListView
        ' The file list takes a fixed 200 px strip at the top; the splitter below it lets the user
        ' resize that strip.
        With mFileList
            .Dock = DockStyle.Top
            .Font = New Font("Arial", 10, FontStyle.Regular)
            .Height = 200
            .TabIndex = 0
            .SelectionMode = SelectionMode.MultiExtended
        End With
        With mSplitter
            .Dock = DockStyle.Top
            .Height = 6
            .TabStop = False
            .TabIndex = 1
            .BackColor = Color.FromArgb(208, 228, 255)
        End With
        With mGroupsList
            .Dock = DockStyle.Fill
            ' Image 2 marks an unselected group and image 3 the selected one, as set in
            ' FillGroupList and the selection handler.
            .SmallImageList = frmMain.ImageList1
            .Sorting = SortOrder.Ascending
            .View = View.List
            .MultiSelect = False
            ' In-place label editing is the second rename path; BeforeLabelEdit blocks it for the
            ' placeholder and without permission, and AfterLabelEdit does the file work.
            .LabelEdit = True
            .TabIndex = 2
        End With
        ' WinForms lays out docking from the last control in the collection back to the first, so
        ' the file list takes the top edge, the splitter docks under it and the group list fills
        ' what is left; reordering this array changes the layout.
        mParent.Controls.AddRange(New Control() {mGroupsList, mSplitter, mFileList})

        mToolTip = New ToolTip

        With mToolTip
            .ShowAlways = True
            .ReshowDelay = 3000
            .InitialDelay = 1000
            .AutoPopDelay = 2000
            ' Starts inactive so no tip shows until the pointer hovers over the file list.
            .Active = False
        End With

        ' The events are wired here by hand because no handler in this class carries a Handles
        ' clause.
        AddHandler mGroupsList.SelectedIndexChanged, AddressOf lstGroups_SelectedIndexChanged
        AddHandler mGroupsList.MouseUp, AddressOf lstGroups_MouseUp
        AddHandler mGroupsList.AfterLabelEdit, AddressOf lstGroups_AfterLabelEdit
        AddHandler mGroupsList.BeforeLabelEdit, AddressOf lstGroups_BeforeLabelEdit

        AddHandler mFileList.MouseHover, AddressOf lstGroupFiles_MouseHover
        AddHandler mFileList.MouseMove, AddressOf lstGroupFiles_MouseMove
        AddHandler mFileList.DoubleClick, AddressOf lstGroupFiles_DoubleClick
        AddHandler mFileList.MouseUp, AddressOf lstGroupFiles_MouseUp
        AddHandler mFileList.MouseLeave, AddressOf lstGroupFiles_MouseLeave

    End Sub
    ''' <summary>
    ''' Setting this is the only way the folder changes; each assignment also clears the file list
    ''' and rebuilds the group list for the new folder.
    ''' </summary>
    Public Property GroupsDir() As String
        Get
            Return mGroupsDir
        End Get
        Set(ByVal Value As String)
            ' An empty value clears the folder, so FillGroupList finds no files and shows only the
            ' "No Groups Found" placeholder.
            If Value = "" Then
                mGroupsDir = ""
                mFileList.Items.Clear()
                FillGroupList()
                Exit Property
            End If
            ' A folder that does not exist is treated like an empty value rather than raising an
            ' error.
            If Directory.Exists(Value) Then
                mGroupsDir = Value
                ' For example "C:\Groups" is stored as "C:\Groups\", so mGroupsDir & name & ".flg"
                ' forms a valid path.
                If mGroupsDir.EndsWith("\") = False Then _
                mGroupsDir &= "\"
                'also get groups list
                mFileList.Items.Clear()
                FillGroupList()
            Else
                mGroupsDir = ""
                mFileList.Items.Clear()
                FillGroupList()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns a 1-based array: with two selected items it has length 3 and slot 0 empty. Unlike
    ''' GetSelectedFiles it keeps items whose path is empty.
    ''' </summary>
    Public ReadOnly Property SelectedFiles() As String()
        Get
            Dim SelFiles(0) As String
            Dim x As Integer
            For x = 0 To mFileList.SelectedItems.Count - 1
                ReDim Preserve SelFiles(UBound(SelFiles) + 1)
                SelFiles(UBound(SelFiles)) = DirectCast(mFileList.SelectedItems(x), List_Item).FullPath
            Next
            Return SelFiles
        End Get

    End Property
    ''' <summary>
    ''' Switching sort on sorts the visible items in place; switching it off reloads from the file.
    ''' </summary>
    Public Property SortFileList() As Boolean
        Get
            Return mSortFileList
        End Get
        Set(ByVal value As Boolean)
            If value <> mSortFileList Then
                mSortFileList = value
                mFileList.Sorted = mSortFileList
                ' A ListBox does not restore its original order when Sorted is turned off, so the
                ' selected group's file is read again to get back the order stored on disk.
                If mSortFileList = False AndAlso mGroupsList.SelectedItems.Count > 0 Then
                    FillFilesList(mGroupsList.SelectedItems.Item(0).Tag)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Takes a 1-based path array, lets the user choose a group in a modal dialog and appends the
    ''' paths to that group's file.
    ''' </summary>
    Public Sub AddTheseFilesToGroup(ByVal FileList() As String)
        Dim groupsform As New GroupsForm
        Try
            ' An upper bound of 0 means the array holds only the empty slot, so there is nothing
            ' to add.
            If UBound(FileList) = 0 Then Exit Sub
            'bust out if the group directories required are not set
            If mGroupsDir = "" AndAlso GetGroupsDirectory() = False Then _
            Exit Sub

            Dim sMsg As String = "SmartGroups are a method of organizing files from different locations without physically "
            sMsg &= "moving the files.  By adding a file to a group, you are merely referencing the file where it currently resides."
            sMsg &= vbCrLf & vbCrLf & "If you rename, delete or move the file from it's current location, the "
            sMsg &= "SmartGroups reference will no longer be valid."
            ' The dialog's result is read back from its Tag after it closes; only the value "OK"
            ' together with a selected item leads to files being added.
            groupsform.Tag = "Groups"
            With groupsform
                .btnNew.Text = "New Group"
                .lblHeader.Text = sMsg
                .Text = "Add Files to SmartGroup"
                .MaximizeBox = False
                .MinimizeBox = False
                .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
                .StartPosition = FormStartPosition.CenterScreen
            End With
            groupsform.ListView1.SmallImageList = frmMain.ImageList1
            groupsform.ListView1.Sorting = SortOrder.Ascending
            groupsform.ListView1.View = View.List

            ' The dialog list is filled from the same folder as mGroupsList, so with no groups it
            ' also holds the "|New" placeholder.
            FillGroupList(groupsform.ListView1)

            groupsform.ShowDialog()

            'now we should have some selection
            If groupsform.Tag Is "OK" AndAlso groupsform.ListView1.SelectedItems.Count > 0 Then
                ' Only the group name is passed; AddTheseFilesToThisGroup finds the file by
                ' matching that name against mGroupsList, not against the dialog's list.
                Dim lvItem As ListViewItem = groupsform.ListView1.SelectedItems.Item(0)
                AddTheseFilesToThisGroup(FileList, lvItem.Text)
            Else
                'canceled- don't add files
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.AddTheseFilesToGroup")
            groupsform.Close()
        Finally
            ' Dispose runs after both the normal path and the error path, which has already closed
            ' the dialog.
            groupsform.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Asks the user for a name and creates the group; GroupName and GroupFile are returned through
    ''' ByRef, and GroupName comes back empty on cancel.
    ''' </summary>
    Public Function CreateAGroup(ByRef GroupName As String, ByRef GroupFile As String, Optional ByVal SelectGroup As Boolean = False) As Boolean
        If mGroupsDir = "" AndAlso GetGroupsDirectory() = False Then _
        Return False

        ' AskForGroupName returns "Canceled" when the dialog is dismissed and "" when it fails, so
        ' both are treated as cancellation.
        GroupName = AskForGroupName("Please enter the name for the new SmartGroup", "New Group")
        If GroupName = "Canceled" Or GroupName = "" Then
            GroupName = ""
            Return False
        End If
        ' This path is provisional: CreateThisGroup recomputes it and may add a number, writing
        ' the final path back through the ByRef argument.
        GroupFile = mGroupsDir & GroupName & ".flg"

        Return CreateThisGroup(GroupName, GroupFile, SelectGroup)

    End Function
    ''' <summary>
    ''' Prints every path in the group file in stored order; a nonzero UseDialog passes 1 only for
    ''' the first file, so a print dialog is requested at most once per group.
    ''' </summary>
    Public Sub PrintGroupFile(ByVal ChannelNo As Integer, ByVal GroupFile As String, ByVal UseDialog As Integer)
        Dim FileList(0) As String

        'check to see if it's been demo'ed
        If DemoHasPrinted Then
            MsgBox("This demo will only print once per session!", MsgBoxStyle.Exclamation, "Demo Limitation")
            Exit Sub
        End If
        Try

            ' Fills FileList 1-based; a missing or unreadable file leaves it with only slot 0, so
            ' nothing prints.
            GetFilesFromGroup(GroupFile, FileList)
            If UBound(FileList) > 0 Then
                If UseDialog Then
                    FLAPI.PrintFile(ChannelNo, FileList(1), 1)
                Else
                    FLAPI.PrintFile(ChannelNo, FileList(1), 0)
                End If
                ' The first file was printed above with the dialog choice, so the rest start at
                ' index 2 with no dialog.
                For x As Integer = 2 To UBound(FileList)
                    FLAPI.PrintFile(ChannelNo, FileList(x), 0)
                Next
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.PrintGroupFile")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the user answers Yes and confirms a folder in the browser; every
    ''' other path, including an error, returns False.
    ''' </summary>
    Public Function GetGroupsDirectory() As Boolean
        Try
            Dim ans As MsgBoxResult
            ans = MsgBox("You must first set a directory where your Group files will reside!" & _
              vbCrLf & "Would you like to set this path now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, _
              "Select a SmartGroups Folder")
            If ans = MsgBoxResult.Yes Then
                Dim bf As New FolderBrowserDialog
                With bf
                    .Description = "Select a path to use for your SmartGroup files:"
                    .SelectedPath = "c:\"
                    .ShowNewFolderButton = True
                End With
                If bf.ShowDialog() = DialogResult.OK Then
                    ' Assigning through the property normalizes the path and refreshes the lists
                    ' before the event is raised with the stored value.
                    GroupsDir = bf.SelectedPath
                    RaiseEvent GroupsFolderChanged(mGroupsDir)
                    Return True
                End If
            End If
            Return False

        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.GetGroupsDirectory")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds only the group list from disk; the file list keeps its current items.
    ''' </summary>
    Public Sub Refresh()
        FillGroupList()
    End Sub
    ''' <summary>
    ''' Builds a 1-based array of the selected paths, skipping items with an empty path; with
    ''' nothing selected the result has length 1.
    ''' </summary>
    Private Function GetSelectedFiles() As String()
        Dim SelectedList(0) As String

        If mFileList.SelectedItems.Count > 0 Then
            For Each lItem As List_Item In mFileList.SelectedItems
                If lItem.FullPath <> "" Then
                    ReDim Preserve SelectedList(UBound(SelectedList) + 1)
                    SelectedList(UBound(SelectedList)) = lItem.FullPath
                End If
            Next
        End If

        Return SelectedList
    End Function
    ''' <summary>
    ''' Finds the group by name, reads its current paths and appends only the incoming paths not
    ''' already in the file, then by default selects the group and reloads its file list.
    ''' </summary>
    Private Sub AddTheseFilesToThisGroup(ByVal FileList() As String, ByVal GroupName As String, _
     Optional ByVal SelectGroup As Boolean = True)
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim NewList(0) As String
        Dim liGroup As ListViewItem = Nothing   'group file

        Try
            ' Only slot 0 is present, so there are no paths to add.
            If UBound(FileList) = 0 Then Exit Sub

            Dim CurrentFileName As String = ""
            'first find the file
            For Each liGroup In mGroupsList.Items
                ' Names match case-insensitively and the first match wins; liGroup keeps that item
                ' for the selection step below.
                If LCase(liGroup.Text) = LCase(GroupName) Then
                    CurrentFileName = liGroup.Tag
                    Exit For
                End If
            Next
            ' If no item matches the name, or its .flg file is gone, nothing is written.
            If CurrentFileName = "" OrElse File.Exists(CurrentFileName) = False Then
                'there are no files to add to...
            Else
                'make sure it's not already in the file
                Dim CurrentFiles(0) As String
                Dim x As Integer, y As Integer
                Dim FileAlreadyInGroup As Boolean
                Try
                    ReDim CurrentFiles(0)
                    GetFilesFromGroup(CurrentFileName, CurrentFiles)
                    'check to see if we add to the existing list, or just replace it
                    If UBound(CurrentFiles) > 0 Then
                        'add these files
                        For x = 1 To UBound(FileList)
                            FileAlreadyInGroup = False
                            ' Duplicates are checked against the paths already in the file,
                            ' ignoring case, but not among the incoming paths, so a path repeated
                            ' in FileList is written once for each repeat.
                            For y = 1 To UBound(CurrentFiles)
                                If LCase(FileList(x)) = LCase(CurrentFiles(y)) Then
                                    FileAlreadyInGroup = True
                                    Exit For
                                End If
                            Next
                            ' For example, a file holding A and B with incoming b and C gives
                            ' NewList with slot 0 empty and C in slot 1, since b matches B.
                            If FileAlreadyInGroup = False Then
                                ReDim Preserve NewList(UBound(NewList) + 1)
                                'this file isn't in the list.  Add it
                                NewList(UBound(NewList)) = FileList(x)
                            End If
                        Next
                    Else
                        ' When the group is empty the whole incoming array is used; its empty slot
                        ' 0 is skipped by the write loop, which starts at 1.
                        NewList = FileList
                    End If


                    If UBound(NewList) > 0 Then
                        ' The existing file is opened and the position moved to its end, so the
                        ' name line and earlier paths are kept and the new paths follow them.
                        fs = New FileStream(CurrentFileName, FileMode.Open, FileAccess.ReadWrite)
                        sw = New StreamWriter(fs)
                        fs.Seek(0, SeekOrigin.End)   'append to the end of the file
                        For x = 1 To UBound(NewList)
                            sw.WriteLine(NewList(x))
                        Next
                        sw.Close()
                        fs.Close()
                    End If

                Catch ex As Exception
                    HandleError(True, ex, "", "GroupsClass.AddTheseFilesToThisGroup")
                    'just means we never added any files
                    Exit Sub
                End Try
            End If

            ' SelectGroup defaults to True, so callers that omit it see the group selected and its
            ' refreshed paths shown.
            If SelectGroup Then
                liGroup.Selected = True
                FillFilesList(CurrentFileName)
                mGroupsList.Focus()
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.AddTheseFilesToThisGroup")
        Finally
            ' The writers are closed here as well in case an error skipped the closes above;
            ' closing a stream that is already closed has no effect.
            If sw IsNot Nothing Then sw.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Lists every .flg file in the groups folder into the given ListView, or into mGroupsList when
    ''' none is given, and adds the "|New" placeholder when none is found.
    ''' </summary>
    Private Sub FillGroupList(Optional ByVal ThisList As ListView = Nothing)
        Try
            If ThisList Is Nothing Then ThisList = mGroupsList
            Dim FileName As String
            Dim txt As String   'name of group inside .flg file
            Dim lvItem As ListViewItem

            ThisList.Items.Clear()
            ThisList.Sorting = SortOrder.Ascending
            If mGroupsDir <> "" Then
                ' Dir with a pattern starts a search over *.flg in the folder, and each later
                ' Dir() call with no arguments returns the next match until it returns an empty
                ' string.
                FileName = Dir(mGroupsDir & "*.flg", FileAttribute.Normal)
                While FileName <> ""
                    ' The displayed name comes from the file's first line, not its file name, so a
                    ' renamed file on disk keeps its group name; files with an empty first line
                    ' are left out.
                    txt = GetGroupName(mGroupsDir & FileName)
                    If txt <> "" Then
                        'found one- check to get the file name
                        lvItem = New ListViewItem
                        lvItem.ImageIndex = 2
                        lvItem.Text = txt
                        lvItem.Tag = mGroupsDir & FileName
                        ThisList.Items.Add(lvItem)
                    End If
                    FileName = Dir()
                End While
            End If
            ' The "|New" tag marks the placeholder: selecting it starts group creation, label
            ' edits on it are cancelled, and CreateThisGroup removes it when the first real group
            ' is added.
            If ThisList.Items.Count = 0 Then
                'there are no groups found
                lvItem = New ListViewItem
                lvItem.Text = "No Groups Found"
                lvItem.Tag = "|New"
                ThisList.Items.Add(lvItem)
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.FillGroupList")
        End Try
    End Sub
    ''' <summary>
    ''' Creates the group file with only its name line and adds it to the list; GroupFile gives back
    ''' the file written, which may carry a number.
    ''' </summary>
    Private Function CreateThisGroup(ByVal GroupName As String, ByRef GroupFile As String, Optional ByVal SelectGroup As Boolean = False) As Boolean
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing

        If GroupName = "" Then Return False
        ' The duplicate check is against the names shown in mGroupsList, ignoring case, not
        ' against the files on disk.
        If GroupNameExists(GroupName) Then
            MsgboxA("This Group Name already exists! Please select" & vbCrLf & "a new name for your group.")
            Return False
        End If

        GroupFile = mGroupsDir & GroupName & ".flg"
        ' When the file name is taken but the group name is not, numbers 1 to 50 are tried: if
        ' "Parts.flg" exists, "Parts1.flg", "Parts2.flg" and so on are tested, and creation fails
        ' if all 50 exist.
        If File.Exists(GroupFile) Then
            Dim z As Integer
            Dim UseFile As Boolean = False
            For z = 1 To 50
                GroupFile = mGroupsDir & GroupName & z & ".flg"
                If File.Exists(GroupFile) = False Then
                    UseFile = True
                    Exit For
                End If
            Next
            If UseFile = False Then
                MsgboxA("Could not establish a good file name!")
                Return False
            End If
        End If

        Try
            ' CreateNew throws if the file appeared after the checks above; the Catch reports it
            ' and returns False.
            fs = New FileStream(GroupFile, FileMode.CreateNew, FileAccess.ReadWrite)
            sw = New StreamWriter(fs)
            sw.WriteLine(GroupName)
            sw.Close()
            fs.Close()
            'create at list view selection
            If mGroupsList.Items.Count = 1 AndAlso mGroupsList.Items(0).Tag Is "|New" Then
                ' Removes the placeholder so the first real group does not appear beside "No
                ' Groups Found".
                mGroupsList.Items.Clear()
            End If
            Dim lvItem As New ListViewItem
            lvItem.ImageIndex = 2
            lvItem.Text = GroupName
            lvItem.Tag = GroupFile
            ' Ascending sorting on the ListView places the new item in name order.
            mGroupsList.Items.Add(lvItem)
            If SelectGroup Then
                lvItem.Selected = True
                mGroupsList.Focus()
                'show files in this group
                FillFilesList(GroupFile)
            End If
            Return True
        Catch ex As Exception
            MsgboxA("Could not create Group file, error: " & ex.Message)
            Return False
        Finally
            If sw Is Nothing = False Then sw.Close()
            If fs Is Nothing = False Then fs.Close()
        End Try

    End Function
    ''' <summary>
    ''' Compares against every displayed item ignoring case, so the placeholder text "No Groups
    ''' Found" also counts as an existing name.
    ''' </summary>
    Private Function GroupNameExists(ByVal GroupName As String) As Boolean
        Dim lvItem As ListViewItem
        For Each lvItem In mGroupsList.Items
            If LCase(lvItem.Text) = LCase(GroupName) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Renames by writing a copy with the new name on its first line to a new .flg file and then
    ''' deleting the old file; invalid input leaves through Exit Function and returns the default
    ''' False.
    ''' </summary>
    Private Function RenameThisGroup(ByVal IndxNo As Integer, ByVal NewName As String) As Boolean
        Dim OldGroupFile As String
        Dim NewGroupFile As String
        If IndxNo < 0 Or NewName = "" Then Exit Function
        OldGroupFile = mGroupsList.Items(IndxNo).Tag
        ' The target file is named after the new group name; as in CreateThisGroup, a number from
        ' 1 to 50 is added when that file already exists.
        NewGroupFile = mGroupsDir & NewName & ".flg"
        If File.Exists(OldGroupFile) Then
            Dim fs As FileStream = Nothing
            Dim sr As StreamReader = Nothing
            Dim fs2 As FileStream = Nothing
            Dim sw As StreamWriter = Nothing
            Try
                If GroupNameExists(NewName) Then
                    MsgboxA("This Group Name already exists!  Please use another name.")
                    Return False
                End If

                If File.Exists(NewGroupFile) Then
                    Dim z As Integer
                    Dim UseFile As Boolean = False
                    For z = 1 To 50
                        NewGroupFile = mGroupsDir & NewName & z & ".flg"
                        If File.Exists(NewGroupFile) = False Then
                            UseFile = True
                            Exit For
                        End If
                    Next
                    If UseFile = False Then
                        MsgboxA("No file Name was successful!")
                        Return False
                    End If
                End If

                fs = New FileStream(OldGroupFile, FileMode.Open)
                sr = New StreamReader(fs)
                fs.Seek(0, SeekOrigin.Begin)
                Dim Description As String = sr.ReadToEnd
                sr.Close()
                fs.Close()
                ' Everything from the first CRLF onward is kept: "Old\r\nC:\a.txt\r\n" renamed to
                ' "New" becomes "New\r\nC:\a.txt\r\n". A file with no CRLF makes the rename return
                ' False.
                Dim Index As Integer = Description.IndexOf(vbCrLf)
                If Index > -1 Then
                    Description = Description.Substring(Index)
                    Description = NewName & Description
                    ' The new file is complete before the list item changes and the old file is
                    ' deleted, so a failed write leaves the old group untouched.
                    fs2 = New FileStream(NewGroupFile, FileMode.Create)
                    sw = New StreamWriter(fs2)
                    fs2.Seek(0, SeekOrigin.Begin)
                    sw.Write(Description)
                    sw.Close()
                    fs2.Close()
                    mGroupsList.Items(IndxNo).Text = NewName
                    mGroupsList.Items(IndxNo).Tag = NewGroupFile
                    mGroupsList.Focus()
                    File.Delete(OldGroupFile)
                    Return True
                Else
                    Return False
                End If
            Catch ex As System.IO.IOException
                MsgboxA("You do not have rights to alter the Groups file!")
                Return False
            Catch ex As Exception
                HandleError(True, ex, "", "GroupsClass.RenameThisGroup")
                Return False
            Finally
                If sr Is Nothing = False Then sr.Close()
                If fs Is Nothing = False Then fs.Close()
                If sw Is Nothing = False Then sw.Close()
                If fs2 Is Nothing = False Then fs2.Close()
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Deletes the group's file if it exists, then removes the list item and clears the file list;
    ''' a file that cannot be deleted keeps its item in the list.
    ''' </summary>
    Private Function DeleteThisGroup(ByVal IndxNo As Integer) As Boolean
        Dim GroupFile As String
        Try
            GroupFile = mGroupsList.Items(IndxNo).Tag
            If File.Exists(GroupFile) Then
                Try
                    File.Delete(GroupFile)
                Catch ex As Exception
                    MsgboxA("You do not have permissions to delete the Groups file!")
                    Return False
                End Try
            End If
            mGroupsList.Items.Remove(mGroupsList.Items(IndxNo))
            mGroupsList.Focus()
            mFileList.Items.Clear()
            Return True
        Catch ex As Exception
            HandleError(True, ex, "Could delete the Groups file!", "GroupsClass.DeleteThisGroup")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the first line of the file, or "" when the file is missing or empty; FillGroupList
    ''' relies on "" to skip a file.
    ''' </summary>
    Private Function GetGroupName(ByVal GroupFile As String) As String
        Dim sr As StreamReader
        Dim fs As FileStream
        Dim s As String
        If File.Exists(GroupFile) Then
            fs = New FileStream(GroupFile, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs)
            s = sr.ReadLine
            sr.Close()
            If s Is Nothing Then
                Return ""
            Else
                Return s
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Replaces the file list with the paths in the group file, in file order; the ListBox re-sorts
    ''' them when Sorted is on.
    ''' </summary>
    Private Sub FillFilesList(ByVal GroupFile As String)
        Dim FileList(0) As String
        Dim x As Integer

        GetFilesFromGroup(GroupFile, FileList)

        mFileList.Items.Clear()
        For x = 1 To UBound(FileList)
            mFileList.Items.Add(New List_Item(FileList(x)))
        Next

    End Sub
    ''' <summary>
    ''' Resets FileList to one empty slot, skips the name line and appends each non-blank later
    ''' line, so a file holding only its name, or a missing file, gives an upper bound of 0.
    ''' </summary>
    Private Sub GetFilesFromGroup(ByVal GroupFile As String, ByRef FileList() As String)
        Dim s As String
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing

        ReDim FileList(0)

        If File.Exists(GroupFile) Then
            Try
                fs = New FileStream(GroupFile, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs)
                s = sr.ReadLine
                If s Is Nothing = False Then
                    Do
                        s = sr.ReadLine
                        ' Blank lines are skipped so stray empty lines never become list entries.
                        If s IsNot Nothing And s <> "" Then
                            ReDim Preserve FileList(UBound(FileList) + 1)
                            FileList(UBound(FileList)) = s
                        End If
                    Loop While s Is Nothing = False
                End If

            Catch im As IO.IOException
                MsgboxA("Could not open your group file!")
            Catch ex As Exception
                HandleError(True, ex, "", "GroupsClass.GetFilesFromGroup")
                'sloppy, or maybe corrupted groups file
            Finally
                If sr Is Nothing = False Then sr.Close()
                If fs Is Nothing = False Then fs.Close()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Removes the selected paths from the list and rewrites the group file from what remains in
    ''' the ListBox.
    ''' </summary>
    Private Sub DeleteSelectedFilesFromSeletedGroup()
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim GroupName As String
        Dim z As Integer
        Dim GroupFile As String
        Dim filename As String

        If mFileList.SelectedItems.Count > 0 And mGroupsList.SelectedItems.Count > 0 Then
            GroupName = mGroupsList.SelectedItems(0).Text
            GroupFile = mGroupsList.SelectedItems(0).Tag
            If File.Exists(GroupFile) Then
                'delete selected files
                Try
                    ' The file is deleted and recreated first, so its new contents are exactly the
                    ' name line plus the remaining ListBox items; with sorting on, the stored
                    ' order becomes the sorted order.
                    File.Delete(GroupFile)
                    fs = New FileStream(GroupFile, FileMode.Create)
                    sw = New StreamWriter(fs)
                    ' Removal goes from the last selected item back to the first because each
                    ' removal shrinks SelectedItems.
                    For z = mFileList.SelectedItems.Count - 1 To 0 Step -1
                        mFileList.Items.Remove(mFileList.SelectedItems(z))
                    Next
                    fs.Seek(0, SeekOrigin.Begin)
                    sw.WriteLine(GroupName)
                    For z = 0 To mFileList.Items.Count - 1
                        filename = DirectCast(mFileList.Items(z), List_Item).FullPath
                        If filename <> "" Then sw.WriteLine(filename)
                    Next

                Catch ex As Exception
                    HandleError(True, ex, "", "GroupsClass.DeleteSelectedFilesFromSeletedGroup")
                Finally
                    If sw Is Nothing = False Then sw.Close()
                    If fs Is Nothing = False Then fs.Close()
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the file list's right-click menu each time, enabling each entry by the number of
    ''' selected files, the shared CopiedFiles array and the groups permission.
    ''' </summary>
    Private Sub CreateFileListContextMenu()
        Try
            Dim cm As New ContextMenu
            Dim mi As MenuItem
            Dim SelectedFiles As Integer = mFileList.SelectedItems.Count

            cm.MenuItems.Clear()

            'view
            mi = cm.MenuItems.Add("View", AddressOf ViewFileMenu_Clicked)
            If SelectedFiles = 0 Then mi.Enabled = False
            'copy
            mi = cm.MenuItems.Add("Copy", AddressOf CopyFileMenu_Clicked)
            If SelectedFiles = 0 Then mi.Enabled = False
            'paste
            mi = cm.MenuItems.Add("Paste", AddressOf PasteFileMenu_Clicked)
            mi.Enabled = False
            ' CopiedFiles uses the same 1-based layout, so a length above 1 means at least one
            ' copied path; Paste then also needs a selected group and the groups permission.
            If CopiedFiles.Length > 1 _
             AndAlso mGroupsList.SelectedItems.Count > 0 Then _
             mi.Enabled = flPerm.GroupsOK
            'remove
            mi = cm.MenuItems.Add("Remove from Group", AddressOf DeleteFileMenu_Clicked)
            mi.Enabled = False
            If SelectedFiles > 0 Then mi.Enabled = flPerm.GroupsOK
            'send
            mi = cm.MenuItems.Add("Send...", AddressOf SendFileMenu_Clicked)
            ' Send is first set from mail availability and then forced off when nothing is
            ' selected, so both conditions must hold.
            mi.Enabled = MapiObj.IsAvailable
            If SelectedFiles = 0 Then mi.Enabled = False
            'print
            mi = cm.MenuItems.Add("Print", AddressOf PrintFileMenu_Clicked)
            If SelectedFiles = 0 Then mi.Enabled = False

            mi = cm.MenuItems.Add("Properties", AddressOf PropertiesFileMenu_Clicked)
            If SelectedFiles <> 1 Then mi.Enabled = False

            mi = cm.MenuItems.Add("-")
            mi = cm.MenuItems.Add("Sorted", AddressOf SortFileMenu_Clicked)
            mi.Checked = mSortFileList

            ' The menu is shown on the main form at the cursor position converted to that form's
            ' client coordinates.
            cm.Show(frmMain, frmMain.PointToClient(Cursor.Position))
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.CreateFileListContextMenu")
        End Try
    End Sub
    ''' <summary>
    ''' Length above 1 means at least one non-empty path was selected.
    ''' </summary>
    Private Sub ViewFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FileList() As String = GetSelectedFiles()
        If FileList.Length > 1 Then
            ViewFile(FileList, VT.VT_Default)
        End If
    End Sub
    Private Sub CopyFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores the selected paths in the shared CopiedFiles array, which both Paste entries read
        ' later.
        CopiedFiles = GetSelectedFiles()
    End Sub
    ''' <summary>
    ''' AddTheseFilesToThisGroup already selects the group and reloads its list; the second reload
    ''' shows the same result.
    ''' </summary>
    Private Sub PasteFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If CopiedFiles.Length > 1 AndAlso mGroupsList.SelectedItems.Count > 0 Then
            AddTheseFilesToThisGroup(CopiedFiles, mGroupsList.SelectedItems.Item(0).Text)
            FillFilesList(mGroupsList.SelectedItems.Item(0).Tag)
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation with wording for one or several files; only Yes changes the group
    ''' file.
    ''' </summary>
    Private Sub DeleteFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim SelectedFiles As Integer = mFileList.SelectedItems.Count
            If SelectedFiles > 0 Then
                Dim mb As MsgBoxResult
                Dim ms As String
                If SelectedFiles = 1 Then
                    ms = "Are you sure you wish to remove this file from the group?"
                Else
                    ms = "Are you sure you wish to remove these files from the group?"
                End If
                mb = MsgBox(ms, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Remove a File")
                If mb = MsgBoxResult.Yes Then
                    DeleteSelectedFilesFromSeletedGroup()
                End If
                mFileList.Focus()
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.DeleteFileMenu_Clicked")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a 1-based array of all selected paths, including empty ones, and hands it to the mail
    ''' routine.
    ''' </summary>
    Private Sub SendFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FileList(0) As String
        Try
            If mFileList.SelectedItems.Count > 0 Then
                'put file list into "filelist" string array and send it
                For z As Integer = 0 To mFileList.SelectedItems.Count - 1
                    ReDim Preserve FileList(UBound(FileList) + 1)
                    FileList(UBound(FileList)) = DirectCast(mFileList.SelectedItems(z), List_Item).FullPath
                Next
                If UBound(FileList) > 0 Then
                    SendMailProc(FileList)
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.SendFileMenu_Clicked")
        End Try
    End Sub
    ''' <summary>
    ''' Prints the selected non-empty paths on the shared print channel.
    ''' </summary>
    Private Sub PrintFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FileList() As String = GetSelectedFiles()
        If FileList.Length > 1 Then
            PrintListOfDrawings(gChannel, FileList)
        End If
    End Sub
    ''' <summary>
    ''' The properties form receives the selected path through its Tag.
    ''' </summary>
    Private Sub PropertiesFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If mFileList.SelectedItems.Count = 1 Then
            Dim fr As New FilePropertiesForm
            fr.Tag = DirectCast(mFileList.SelectedItems(0), List_Item).FullPath
            fr.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Toggles through the property so the ListBox sorting and the reload on switching off both
    ''' happen.
    ''' </summary>
    Private Sub SortFileMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mi As MenuItem = sender
        If mSortFileList Then
            SortFileList = False
        Else
            SortFileList = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the group list's right-click menu; New needs only the groups permission, while
    ''' Delete, Rename and Paste also need a selected group.
    ''' </summary>
    Private Sub CreateGroupsContextMenu()
        Try
            Dim cm As New ContextMenu
            Dim mi As MenuItem
            Dim SelCount As Integer = mGroupsList.SelectedItems.Count

            cm.MenuItems.Clear()

            'new
            mi = cm.MenuItems.Add("New Group", AddressOf NewGroupMenu_Clicked)
            mi.Enabled = flPerm.GroupsOK

            'delete
            mi = cm.MenuItems.Add("Delete", AddressOf DeleteGroupMenu_Clicked)
            mi.Enabled = False
            If SelCount > 0 Then mi.Enabled = flPerm.GroupsOK

            'rename
            mi = cm.MenuItems.Add("Rename", AddressOf RenameGroupMenu_Clicked)
            mi.Enabled = False
            If SelCount > 0 Then mi.Enabled = flPerm.GroupsOK

            'paste
            mi = cm.MenuItems.Add("Paste", AddressOf PasteGroupMenu_Clicked)
            mi.Enabled = False
            If CopiedFiles.Length > 1 AndAlso SelCount > 0 Then _
             mi.Enabled = flPerm.GroupsOK

            'print
            mi = cm.MenuItems.Add("Print", AddressOf PrintGroupMenu_Clicked)
            If SelCount = 0 Then mi.Enabled = False

            cm.Show(frmMain, frmMain.PointToClient(Cursor.Position))
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.CreateGroupsContextMenu")
        End Try
    End Sub
    ''' <summary>
    ''' Creates a group and selects it so its empty file list is shown at once.
    ''' </summary>
    Private Sub NewGroupMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim GroupName As String = ""
        Dim GroupFile As String = ""
        CreateAGroup(GroupName, GroupFile, True)
    End Sub
    ''' <summary>
    ''' AndAlso ensures the confirmation is only asked, and the item only read, when a group is
    ''' selected.
    ''' </summary>
    Private Sub DeleteGroupMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If mGroupsList.SelectedItems.Count > 0 AndAlso _
          MsgBox("Are you sure you wish to delete the group '" & _
          mGroupsList.SelectedItems(0).Text & "'?", MsgBoxStyle.YesNo Or _
          MsgBoxStyle.Question, "Delete a SmartGroup") = MsgBoxResult.Yes Then
            DeleteThisGroup(mGroupsList.SelectedIndices(0))
        End If
    End Sub
    ''' <summary>
    ''' Renames through a dialog; the same RenameThisGroup call handles in-place label edits.
    ''' </summary>
    Private Sub RenameGroupMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If mGroupsList.SelectedItems.Count > 0 Then
            Dim NewName As String
            NewName = AskForGroupName("Please enter a new name for this SmartGroup:", "Rename Group")
            If NewName <> "" And NewName <> "Canceled" Then
                RenameThisGroup(mGroupsList.Items.IndexOf(mGroupsList.SelectedItems(0)), NewName)
            End If
        End If
    End Sub
    Private Sub PasteGroupMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If CopiedFiles.Length > 1 AndAlso mGroupsList.SelectedItems.Count > 0 Then
            AddTheseFilesToThisGroup(CopiedFiles, mGroupsList.SelectedItems.Item(0).Text)
            FillFilesList(mGroupsList.SelectedItems.Item(0).Tag)
        End If
    End Sub
    ''' <summary>
    ''' Prints the group's paths with a print dialog for the first file.
    ''' </summary>
    Private Sub PrintGroupMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If mGroupsList.SelectedItems.Count > 0 Then
            PrintGroupFile(gChannel, mGroupsList.SelectedItems(0).Tag, 1)
        End If
    End Sub
    ''' <summary>
    ''' Selecting the placeholder starts group creation when permitted; selecting a real group loads
    ''' its files and marks it with image 3 while every other item is set back to image 2.
    ''' </summary>
    Private Sub lstGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lvMain As ListView = sender
        Try
            If lvMain.SelectedItems.Count > 0 Then
                If lvMain.SelectedItems(0).Tag Is "|New" Then
                    If flPerm.GroupsOK Then
                        Dim GroupName As String = ""
                        Dim GroupFile As String = ""
                        ' The new group is created unselected; CreateThisGroup removes the
                        ' placeholder once the file is written.
                        CreateAGroup(GroupName, GroupFile, False)
                    Else
                        MsgboxA("You do not have permissions to create groups!")
                    End If

                Else
                    FillFilesList(lvMain.SelectedItems(0).Tag)
                    lvMain.SelectedItems(0).ImageIndex = 3
                End If
                Dim lvItem As ListViewItem
                For Each lvItem In lvMain.Items
                    ' Selection is checked again inside the loop because creating a group above
                    ' changes the list's items.
                    If lvMain.SelectedItems.Count > 0 Then
                        If lvItem Is lvMain.SelectedItems.Item(0) Then
                            Continue For
                        Else
                            lvItem.ImageIndex = 2
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.lstGroups_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub lstGroups_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            'take care of context menu
            CreateGroupsContextMenu()
        End If
    End Sub
    ''' <summary>
    ''' Both checks can cancel; the edit goes ahead only for a real group when the permission is not
    ''' 0.
    ''' </summary>
    Private Sub lstGroups_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)
        If mGroupsList.Items(e.Item).Tag Is "|New" Then _
         e.CancelEdit = True

        If flPerm.GroupsOK = 0 Then e.CancelEdit = True
    End Sub
    ''' <summary>
    ''' e.Label is Nothing when the edit is cancelled or unchanged; otherwise the rename is
    ''' attempted and a failure cancels the edit so the old name stays.
    ''' </summary>
    Private Sub lstGroups_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)
        If e.Label <> Nothing Then
            If Not RenameThisGroup(e.Item, e.Label) Then e.CancelEdit = True
        End If
    End Sub
    Private Sub lstGroupFiles_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            mToolTip.Active = True
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.lstGroupFiles_MouseHover")
        End Try
    End Sub
    ''' <summary>
    ''' Converts the screen mouse position to list coordinates; IndexFromPoint gives -1 when the
    ''' pointer is below the last item.
    ''' </summary>
    Private Sub lstGroupFiles_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim lstMain As ListBox = sender
            Dim IndxNo As Integer = lstMain.IndexFromPoint(lstMain.PointToClient(Control.MousePosition))
            If IndxNo > -1 Then
                If IndxNo <> mLastListIndex Then
                    ' The tip is set only when the hovered item changes, so moving within one item
                    ' does not reset it.
                    mToolTip.SetToolTip(lstMain, DirectCast(lstMain.Items(IndxNo), List_Item).FullPath)
                    mLastListIndex = IndxNo
                End If
            Else
                mToolTip.SetToolTip(lstMain, "")
                mLastListIndex = -1
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.lstGroupFiles_MouseMove")
        End Try
    End Sub
    Private Sub lstGroupFiles_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        mToolTip.Active = False
    End Sub
    ''' <summary>
    ''' Opens the double-clicked file in the viewer.
    ''' </summary>
    Private Sub lstGroupFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim LB As ListBox = sender
        If LB.SelectedIndex > -1 Then
            ViewFile(DirectCast(LB.Items(LB.SelectedIndex), List_Item).FullPath, VT.VT_Viewer, NEW_WINDOW.NW_Decide, "")
        End If
    End Sub
    Private Sub lstGroupFiles_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            'take care of context menu
            CreateFileListContextMenu()
        End If
    End Sub

    'asks the user for a group name
    Private Function AskForGroupName(ByVal DisplayText As String, ByVal Title As String) As String
        ' Builds a fresh modal dialog each call and returns the typed text on OK, "Canceled" on
        ' Cancel or when the window is closed, and "" if building or showing it fails.
        Try
            mfrmNewGrp = New Form
            With mfrmNewGrp
                .Text = Title
                .StartPosition = FormStartPosition.CenterScreen
                .Size = New Size(400, 150)
                .FormBorderStyle = FormBorderStyle.FixedDialog
                .MaximizeBox = False
                .MinimizeBox = False
                .StartPosition = FormStartPosition.CenterScreen
                ' KeyPreview lets the form's KeyDown see Enter typed in the text box, so Enter
                ' works as OK.
                .KeyPreview = True
            End With
            Dim lblTag As New Label
            With lblTag
                .AutoSize = True
                .Text = DisplayText
            End With
            mfrmNewGrp.Controls.Add(lblTag)
            mtxtGroupName = New TextBox
            mfrmNewGrp.Controls.Add(mtxtGroupName)
            lblTag.Location = New Point(10, 10)
            ' The text box is placed 15 px below the label and spans the client width less a 10 px
            ' margin on each side.
            mtxtGroupName.Location = New Point(lblTag.Left, lblTag.Top + lblTag.Height + 15)
            mtxtGroupName.Size = New Size(mfrmNewGrp.ClientSize.Width - lblTag.Left * 2, 40)
            mbOK = New DevComponents.DotNetBar.ButtonX
            mbCancel = New DevComponents.DotNetBar.ButtonX
            mfrmNewGrp.Controls.Add(mbOK)
            mfrmNewGrp.Controls.Add(mbCancel)
            With mbOK
                .Size = New Size(75, 24)
                ' The two 75 px buttons and their 25 px gap are centred as a pair: a client width
                ' of 384 gives (384 - 150 - 25) / 2 = 104.5, which rounds to 104.
                .Location = New Point((mfrmNewGrp.ClientSize.Width - mbOK.Width * 2 - 25) / 2, mtxtGroupName.Top + mtxtGroupName.Height + 20)
                .Text = "OK"
            End With
            With mbCancel
                .Size = mbOK.Size
                .Location = New Point(mbOK.Left + mbOK.Width + 25, mbOK.Top)
                .Text = "Cancel"
            End With
            AddHandler mfrmNewGrp.KeyDown, AddressOf mfrmNewGrp_KeyDown
            AddHandler mbOK.Click, AddressOf bOK_Click
            AddHandler mbCancel.Click, AddressOf bCancel_Click
            ' The buttons hide the form, which ends ShowDialog; closing the window leaves Tag
            ' unset, which reads as a cancel below.
            mfrmNewGrp.ShowDialog()
            Dim retStr As String
            If mfrmNewGrp.Tag Is "OK" Then
                ' Reads the text box through the form's Controls collection; this is the same
                ' control as mtxtGroupName.
                retStr = mfrmNewGrp.Controls(mfrmNewGrp.Controls.IndexOf(mtxtGroupName)).Text
            Else
                retStr = "Canceled"
            End If
            mfrmNewGrp.Close()
            Return retStr
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.AskForGroupName")
            Return ""
        End Try
    End Function
    Private Sub mfrmNewGrp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter is treated as a click on OK.
        If e.KeyCode = Keys.Enter Then bOK_Click(Nothing, Nothing)
    End Sub
    Private Sub bOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tag is set before Hide so AskForGroupName can read the result once ShowDialog returns.
        mfrmNewGrp.Tag = "OK"
        mfrmNewGrp.Hide()
    End Sub

    Private Sub bCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mfrmNewGrp.Tag = "Canceled"
        mfrmNewGrp.Hide()
    End Sub
End Class
