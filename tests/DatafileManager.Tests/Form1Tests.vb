Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' The jobs of DatafileManager through Form1 and Module1 as the program joins them, on data files made from the
''' shipped template. Form1's Load (which reads the command line and ends a run started without one) is taken off;
''' each test then does what a start with "IsAdmin|ASF=..|DB=<file>|TBL=<table>" does. Dialogs are answered from a
''' timer while they are open; any other dialog (an error shown by HandleError) fails the test.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' The default Form1 of the test's own thread, set in Run and used by every test body.
    ''' </summary>
    Private F As Form1
    ''' <summary>
    ''' A new GUID per test instance, so each test gets its own folder of data files; Run deletes it
    ''' afterwards unless KeepDir was set.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "DatafileManager.Tests", Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Dialog answers in the order the dialogs are expected to open; Answer takes one per new
    ''' dialog, and Run checks the queue is empty, so an expected dialog that never opened fails the
    ''' test.
    ''' </summary>
    Private ReadOnly Steps As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' Filled by Answer with the title and text of dialogs that opened with no step left; Run
    ''' requires it to be empty.
    ''' </summary>
    Private ReadOnly Unexpected As New List(Of String)
    ''' <summary>Mono's file dialog starts in the last folder it saw and hangs if that folder is gone, so such a folder stays.</summary>
    Private KeepDir As Boolean

    ''' <summary>Runs a test on a thread of its own, so it has its own default Form1, shown and left behind Load.</summary>
    Private Sub Run(ByVal body As Action)
        ' Set on the worker thread and rethrown on the calling thread after Join, so xUnit reports
        ' the test's own failure.
        Dim err As Exception = Nothing
        Dim th As New Thread(Sub()
                                 ' F goes in first, so Answer never treats Form1 itself as a
                                 ' dialog.
                                 Dim seen As New HashSet(Of Form)
                                 ' A Windows Forms timer ticks on this thread's message loop,
                                 ' which keeps running inside a modal dialog, so Answer can reach
                                 ' dialogs while body is blocked on them.
                                 Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
                                 Try
                                     Directory.CreateDirectory(Dir)
                                     F = Global.DatafileManager.My.MyProject.Forms.Form1
                                     ' The delegate made here to F's Form1_Load equals the one
                                     ' wired to Load, so RemoveEventHandler finds and removes it;
                                     ' without this, Show would run Load and read the command
                                     ' line.
                                     GetType(Form).GetEvent("Load").RemoveEventHandler(F, [Delegate].CreateDelegate(GetType(EventHandler), F, "Form1_Load"))
                                     seen.Add(F)
                                     AddHandler t.Tick, Sub() Answer(seen)
                                     t.Start()
                                     SetGlobalVars()
                                     ' Set after SetGlobalVars, so the log folder in effect is the
                                     ' test folder that is removed afterwards.
                                     LogFolder = Dir & "/"
                                     ' Showing the form gives its controls handles and visibility,
                                     ' which Focus and GetItemRectangle in the tests depend on.
                                     F.Show()
                                     body()
                                     ' Checked inside the Try so a leftover step or unexpected
                                     ' dialog is captured in err and reported like any other
                                     ' failure.
                                     Assert.Empty(Steps)
                                     Assert.Empty(Unexpected)
                                 Catch ex As Exception
                                     err = ex
                                 Finally
                                     ' The timer is disposed before the form, so no later tick
                                     ' acts on a closed Form1.
                                     t.Dispose()
                                     F.Close()
                                     F.Dispose()
                                     If Not KeepDir Then Directory.Delete(Dir, True)
                                 End Try
                             End Sub)
        ' Windows Forms, file dialogs and drag-and-drop data objects need a single-threaded
        ' apartment.
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        th.Join()
        ' Capture keeps the exception's original stack trace when it is thrown again here.
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Hands the next dialog that has opened to the next step; a dialog with no step left is closed and noted.</summary>
    Private Sub Answer(ByVal seen As HashSet(Of Form))
        ' A snapshot, because answering or closing a dialog changes OpenForms while the loop runs.
        For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' HashSet.Add returns False for a form already handled, so each dialog is acted on at
            ' most once.
            If d.Visible AndAlso seen.Add(d) Then
                If Steps.Count > 0 Then
                    Steps.Dequeue()(d)
                Else
                    ' msgbox_text is read only where the dialog's type has such a field; ?. yields
                    ' Nothing otherwise and CStr turns that into an empty string.
                    Unexpected.Add(d.Text & ": " & CStr(d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(d)))
                    d.Close()
                End If
                ' At most one dialog per tick; a dialog opened by a step is picked up on a later
                ' tick, 100 ms on.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first through nested controls; returns the first control of type T that matches, or
    ''' Nothing.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal c As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each x As Control In c.Controls
            If TypeOf x Is T AndAlso match(CType(x, T)) Then Return CType(x, T)
            Dim inner = Find(x, match)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Shared Sub Click(ByVal d As Form, ByVal text As String)
        ' "&" is removed so a mnemonic caption such as "&Yes" matches "Yes"; when no button
        ' matches, PerformClick is called on Nothing and throws, failing the test.
        Find(Of Button)(d, Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    ''' <summary>Clicks a button of Form1 as the mouse does, focus first (focus leaving a box ends its "user in" flag).</summary>
    Private Shared Sub Press(ByVal b As Button)
        b.Focus()
        b.PerformClick()
    End Sub

    Private Shared Sub Yes(ByVal d As Form)
        Click(d, "Yes")
    End Sub

    Private Shared Sub Input(ByVal d As Form, ByVal text As String)
        ' The first TextBox found in the dialog takes the answer.
        Find(Of TextBox)(d, Function(b) True).Text = text
        Click(d, "OK")
    End Sub

    ''' <summary>Types the file name into the file dialog's name box (the empty one) and clicks Save.</summary>
    Private Sub SaveAs(ByVal d As Form, ByVal file As String)
        KeepDir = True
        Find(Of ComboBox)(d, Function(c) c.Text = "").Text = file
        Click(d, "Save")
    End Sub

    Private Shared Sub FillField(ByVal d As Form, ByVal name As String, ByVal type As String, ByVal size As String)
        ' The cast throws if the dialog that opened is not an AddFieldForm, so a dialog arriving
        ' out of order fails the test.
        Dim dlg = CType(d, AddFieldForm)
        dlg.txtFieldName.Text = name
        ' The data type is chosen by its display text, e.g. "Text"; First throws when no item has
        ' that text.
        dlg.cboDataType.SelectedItem = dlg.cboDataType.Items.Cast(Of Object).First(Function(i) i.ToString = type)
        dlg.txtFieldSize.Text = size
        dlg.btnAdd.PerformClick()
    End Sub

    Private Sub Expect(ByVal ParamArray answers() As Action(Of Form))
        For Each a In answers
            Steps.Enqueue(a)
        Next
    End Sub

    ''' <summary>A copy of the template in the test's folder, with the given SQL run on it.</summary>
    Private Function NewFile(ByVal name As String, Optional ByVal sql As String = Nothing) As String
        Dim file = Path.Combine(Dir, name)
        ' Copy throws if the name is already taken, so each file name is used once per test.
        IO.File.Copy(Path.Combine(AppPath, "template.fl"), file)
        ' The SQL runs on its own connection, which Query closes before Form1 opens the file.
        If sql IsNot Nothing Then Query(file, sql)
        Return file
    End Function

    ''' <summary>The rows the SQL returns, columns joined by "|" and rows by ";".</summary>
    Private Shared Function Query(ByVal file As String, ByVal sql As String) As String
        Dim rows As New List(Of String)
        ' Opened and disposed per call, so no connection from the test stays open while Form1
        ' works on the file.
        Using cn As New SqliteConnection("Data Source=" & file), cmd As New SqliteCommand(sql, cn)
            cn.Open()
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    ' A row with ID 1 and FileName d1.dwg gives "1|d1.dwg"; a NULL column gives an
                    ' empty string.
                    rows.Add(String.Join("|", Enumerable.Range(0, rd.FieldCount).Select(Function(i) rd.GetValue(i).ToString())))
                End While
            End Using
        End Using
        ' No rows give "", which the tests use to assert that nothing is left.
        Return String.Join(";", rows)
    End Function

    Private Shared Function Columns(ByVal file As String, ByVal table As String) As String
        Return Query(file, "SELECT name || ' ' || type FROM pragma_table_info('" & table & "')")
    End Function

    Private Shared Function Items(ByVal list As IList) As String
        ' Items are joined by their ToString with commas; an empty list gives "".
        Return String.Join(",", list.Cast(Of Object))
    End Function

    <Fact>
    Public Sub OpenShowsTablesFieldsAndIndexes()
        Run(Sub()
                F.OpenThisDB(NewFile("a.mdb", "CREATE TABLE [Parts] ([PartNo] VARCHAR(20))"), "Drawings")
                ' The list holds the template's Drawings table and the Parts table the SQL added.
                Assert.Equal("Drawings,Parts", Items(F.cboTables.Items))
                Assert.Equal("ID,FileName,Path", Items(F.lstFields.Items))
                Assert.Equal("ID", Items(F.cboIndexes.Items))
                Assert.Equal("Access 2000/2003", F.lblDatabaseVersion.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub CreateDatabaseFromTemplate()
        Run(Sub()
                Dim file = Path.Combine(Dir, "new.mdb")
                ' The file dialog is the only dialog expected; the name typed there becomes
                ' CurDb.Name.
                Expect(Sub(d) SaveAs(d, file))
                F.mCreateDatabase.PerformClick()
                Assert.Equal(file, CurDb.Name)
                Assert.Equal("Drawings", Items(F.cboTables.Items))
                Assert.Equal("ID,FileName,Path", Items(F.lstFields.Items))
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveDatabaseAs()
        Run(Sub()
                F.OpenThisDB(NewFile("a.mdb", "INSERT INTO [Drawings] ([FileName]) VALUES ('d1.dwg')"), "Drawings")
                Dim file = Path.Combine(Dir, "b.mdb")
                Expect(Sub(d) SaveAs(d, file))
                F.mSaveDatabaseAs.PerformClick()
                Assert.Equal(file, CurDb.Name)
                Assert.Equal("Drawings", F.cboTables.SelectedItem)
                Assert.Equal("1|d1.dwg", Query(file, "SELECT ID, FileName FROM Drawings"))
                ' Saving as writes a new file and leaves a.mdb in place, so both files are in the
                ' folder.
                Assert.Equal({"a.mdb", "b.mdb"}, Directory.GetFiles(Dir, "*.mdb").Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
            End Sub)
    End Sub

    <Fact>
    Public Sub AddField()
        Run(Sub()
                Dim file = NewFile("a.mdb")
                F.OpenThisDB(file, "Drawings")
                Expect(Sub(d) FillField(d, "Rev", "Text", "10"))
                ' Press, not PerformClick alone, so focus moves to the button as it would with the
                ' mouse.
                Press(F.btnAddField)
                Assert.Equal("ID,FileName,Path,Rev", Items(F.lstFields.Items))
                ' Type "Text" with size "10" is stored in the file as VARCHAR(10).
                Assert.Equal("ID INTEGER;FileName VARCHAR(255);Path VARCHAR(255);Rev VARCHAR(10)", Columns(file, "Drawings"))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteField()
        Run(Sub()
                Dim file = NewFile("a.mdb")
                F.OpenThisDB(file, "Drawings")
                F.lstFields.SelectedItem = "FileName"
                ' One confirmation is expected before the field is deleted.
                Expect(AddressOf Yes)
                Press(F.btnDeleteField)
                Assert.Equal("ID,Path", Items(F.lstFields.Items))
                Assert.Equal("ID INTEGER;Path VARCHAR(255)", Columns(file, "Drawings"))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteFieldShownInViewMapDropsItsViewMapRow()
        Run(Sub()
                Dim file = NewFile("a.mdb", "INSERT INTO [View_Map] ([TableName], [Path_Field], [FileNmeFld]) VALUES ('Drawings', 'Path', 'FileName')")
                F.OpenThisDB(file, "Drawings")
                F.lstFields.SelectedItem = "Path"
                ' Two confirmations are answered here; the field named in View_Map also takes its
                ' View_Map row with it, leaving the table empty.
                Expect(AddressOf Yes, AddressOf Yes)
                Press(F.btnDeleteField)
                Assert.Equal("ID,FileName", Items(F.lstFields.Items))
                Assert.Equal("", Query(file, "SELECT * FROM View_Map"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ReorderFields()
        Run(Sub()
                Dim file = NewFile("a.mdb", "INSERT INTO [Drawings] ([FileName], [Path]) VALUES ('d1.dwg', '/p')")
                F.OpenThisDB(file, "Drawings")
                F.lstFields.SelectedItem = "Path"
                ' Path is dropped on the first item, as a drag with the mouse would.
                Dim r = F.lstFields.GetItemRectangle(0)
                ' Five pixels in from the left and halfway down the first item, in screen
                ' coordinates, which DragEventArgs carries.
                Dim p = F.lstFields.PointToScreen(New Point(r.X + 5, r.Y + r.Height \ 2))
                ' OnDragDrop is protected, so it is invoked through reflection; the DataObject
                ' carries the field name as text.
                GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.lstFields,
                    {New DragEventArgs(New DataObject("Path"), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move)})
                ' The new order reaches the file only when saved, after which SELECT * returns
                ' Path first.
                Press(F.btnSaveFieldPosition)
                Assert.Equal("Path,ID,FileName", Items(F.lstFields.Items))
                Assert.Equal("/p|1|d1.dwg", Query(file, "SELECT * FROM Drawings"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ModifyField()
        Run(Sub()
                Dim file = NewFile("a.mdb", "INSERT INTO [View_Map] ([TableName], [Path_Field], [FileNmeFld]) VALUES ('Drawings', 'Path', 'FileName')")
                F.OpenThisDB(file, "Drawings")
                F.lstFields.SelectedItem = "FileName"
                ' Each box is focused before its text changes, as when typing; the next Focus or
                ' Press moves focus away from it.
                F.txtFieldName.Focus()
                F.txtFieldName.Text = "DwgName"
                F.txtFieldSize.Focus()
                F.txtFieldSize.Text = "100"
                Press(F.btnModifyField)
                Assert.Equal("ID,DwgName,Path", Items(F.lstFields.Items))
                Assert.Equal("ID INTEGER;DwgName VARCHAR(100);Path VARCHAR(255)", Columns(file, "Drawings"))
                ' The rename carries into View_Map, whose FileNmeFld now names DwgName.
                Assert.Equal("Path|DwgName", Query(file, "SELECT Path_Field, FileNmeFld FROM View_Map"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ModifyFieldTypeAsksWhenValuesDoNotFit()
        Run(Sub()
                ' '12' fits a Long but 'd1.dwg' does not, so changing the type raises a question,
                ' answered Yes.
                Dim file = NewFile("a.mdb", "INSERT INTO [Drawings] ([FileName]) VALUES ('12'), ('d1.dwg')")
                F.OpenThisDB(file, "Drawings")
                F.lstFields.SelectedItem = "FileName"
                F.cboDataType.Focus()
                F.cboDataType.SelectedItem = F.cboDataType.Items.Cast(Of Object).First(Function(i) i.ToString = "Long")
                Expect(AddressOf Yes)
                Press(F.btnModifyField)
                Assert.Equal("ID INTEGER;FileName INT;Path VARCHAR(255)", Columns(file, "Drawings"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ModifyFieldNameRenamesTheIndexNamedAfterIt()
        Run(Sub()
                Dim file = NewFile("a.mdb")
                F.OpenThisDB(file, "Drawings")
                F.lstFields.SelectedItem = "ID"
                F.txtFieldName.Focus()
                F.txtFieldName.Text = "Key"
                Press(F.btnModifyField)
                Assert.Equal("Key", Items(F.cboIndexes.Items))
                ' The index is stored as table name, dot, field name, so renaming ID to Key gives
                ' the unique index "Drawings.Key".
                Assert.Equal("Drawings.Key|1", Query(file, "SELECT name, [unique] FROM pragma_index_list('Drawings')"))
            End Sub)
    End Sub

    <Fact>
    Public Sub NewTable()
        Run(Sub()
                Dim file = NewFile("a.mdb")
                F.OpenThisDB(file, "Drawings")
                ' Two dialogs in order: the input box for the table's name, then the add-field
                ' form for its first field.
                Expect(Sub(d) Input(d, "Parts"), Sub(d) FillField(d, "PartNo", "Text", "20"))
                Press(F.btnNewTable)
                Assert.Equal("Parts", F.cboTables.SelectedItem)
                Assert.Equal("ID,PartNo", Items(F.lstFields.Items))
                Assert.Equal("ID", Items(F.cboIndexes.Items))
                Assert.Equal("ID INTEGER;PartNo VARCHAR(20)", Columns(file, "Parts"))
            End Sub)
    End Sub

    <Fact>
    Public Sub RenameTable()
        Run(Sub()
                Dim file = NewFile("a.mdb", "INSERT INTO [View_Map] ([TableName], [Path_Field], [FileNmeFld]) VALUES ('Drawings', 'Path', 'FileName')")
                F.OpenThisDB(file, "Drawings")
                Expect(Sub(d) Input(d, "Sheets"))
                Press(F.btnRenameTable)
                Assert.Equal("Sheets", Items(F.cboTables.Items))
                Assert.Equal("ID,FileName,Path", Items(F.lstFields.Items))
                ' Renaming the table also updates TableName in its View_Map row.
                Assert.Equal("Sheets", Query(file, "SELECT TableName FROM View_Map"))
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveTable()
        Run(Sub()
                Dim file = NewFile("a.mdb", "CREATE TABLE [Parts] ([PartNo] VARCHAR(20))")
                F.OpenThisDB(file, "Drawings")
                Expect(AddressOf Yes)
                Press(F.btnRemoveTable)
                Assert.Equal("Parts", Items(F.cboTables.Items))
                ' An empty result shows the table is gone from sqlite_master.
                Assert.Equal("", Query(file, "SELECT name FROM sqlite_master WHERE name = 'Drawings'"))
            End Sub)
    End Sub

    <Fact>
    Public Sub NewIndex()
        Run(Sub()
                Dim file = NewFile("a.mdb")
                F.OpenThisDB(file, "Drawings")
                Expect(Sub(d)
                           Dim dlg = CType(d, AddIndexForm)
                           dlg.txtIndexName.Text = "ByFile"
                           dlg.cboFields.SelectedItem = "FileName"
                           dlg.chkUnique.Checked = True
                           dlg.btnAdd.PerformClick()
                       End Sub)
                Press(F.btnNewIndex)
                Assert.Equal("ByFile,ID", Items(F.cboIndexes.Items))
                Assert.Equal("ByFile", F.cboIndexes.SelectedItem)
                Assert.Equal("FileName", Query(file, "SELECT name FROM pragma_index_info('Drawings.ByFile')"))
                Assert.Equal("1", Query(file, "SELECT [unique] FROM pragma_index_list('Drawings') WHERE name = 'Drawings.ByFile'"))
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveIndex()
        Run(Sub()
                Dim file = NewFile("a.mdb")
                F.OpenThisDB(file, "Drawings")
                F.cboIndexes.SelectedItem = "ID"
                Expect(AddressOf Yes)
                Press(F.btnRemoveIndex)
                ' Removing the only index leaves none in the list or in the file.
                Assert.Equal("", Items(F.cboIndexes.Items))
                Assert.Equal("", Query(file, "SELECT name FROM pragma_index_list('Drawings')"))
            End Sub)
    End Sub
End Class
