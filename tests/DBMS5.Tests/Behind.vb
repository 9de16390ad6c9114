' The program's globals (gDB, gVars, CurTable, frmMain) are shared: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Where DBMS5's jobs begin in these tests: behind DBMSMain's host and licence checks (no FastLook,
''' FLData.dll or FLDBData.dll here), with the globals DBMSMain sets after them.
''' </summary>
Public Module Behind

    ''' <summary>This test's own folder: settings (FLDB5.DAT), logs and copied data files.</summary>
    Public TestFolder As String

    ''' <summary>Sets what DBMSMain sets once the checks have passed, on a fresh settings folder.</summary>
    Public Sub StartBehindTheChecks()
        ' Another test's extra tabs go first, while its table is still the current one.
        If frmMain IsNot Nothing Then
            For i As Integer = frmMain.tcData.Tabs.Count - 1 To 1 Step -1
                frmMain.tcData.Tabs.Remove(frmMain.tcData.Tabs.Item(i))
            Next
        End If
        TestFolder = Path.Combine(Path.GetTempPath(), "DBMS5.Tests", Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(TestFolder & "Logs")

        gDB.Version = 5
        gDB.UserSettingsDBName = "FLDB5.DAT"
        gDB.UserSettingsDBTemplate = "FLDBTMP.DAT"
        DefaultSelectedTabName = "tbSingleView"
        gDB.ToolBarDatFile = "FLDBMS5_Tools.dat"
        ' DBMSMain takes the folder of the running assembly; the test runner runs a shadow copy of it.
        gVars.AppPath = Path.GetDirectoryName(New Uri(GetType(DBMS_DataClass).Assembly.CodeBase).LocalPath)
        gVars.Version = 15
        LogEncodingType = System.Text.Encoding.Unicode
        gVars.AppSettingsFolder = TestFolder
        gDB.SettingsFile = gVars.AppSettingsFolder & gDB.UserSettingsDBName
        gDB.LookUpDBTemplate = gVars.AppPath & "\FLDBLookUp.lkp5"
        gVars.LogFolder = gVars.AppSettingsFolder & "Logs\"
        gVars.AppTitle = "FastLook DBMS V5.2"
        gVars.FL_TempPath = TestFolder
        ' IsOKToRunDBMS (the demo build):
        gDB.IsAdmin = 1
        gDB.HasEditPermission = 1
        ' GetSettingsDB's first step (it then asks the host for the Windows folder):
        File.Copy(gVars.AppPath & "\" & gDB.UserSettingsDBTemplate, gDB.SettingsFile)
        ' The search panel's legend colours as GetSavedLegendColors sets them before it reads the
        ' settings library:
        gDB.LegendColors = New LEGEND_COLORS With {.BooleanType = Color.Green, .DateType = Color.Cyan,
                                                   .NumericType = Color.Magenta, .TextType = Color.Yellow}

        ' No data objects left over from another test.
        CurDb = Nothing
        CurTable = Nothing
        LookUpOBJ = Nothing
        AttributeObj = Nothing
        SingleRecordObj = Nothing
        SearchPanelObj = Nothing
        GridInfoObj = Nothing
        dGridAll = Nothing
    End Sub

    Private mFormMadeUp As Form1

    ''' <summary>
    ''' The main form as DBMSMain makes it (made once, kept) with its data panel, and the tabular
    ''' edit buttons its start timer adds.
    ''' </summary>
    Public Function MainForm() As Form1
        If frmMain Is Nothing Then frmMain = New Form1
        If mFormMadeUp IsNot frmMain Then
            mFormMadeUp = frmMain
            DataTablePanel = New DataTableClass(frmMain.pnlDataTable, frmMain.pnlDockedDataContainer, frmMain.Splitter2, frmMain, True)
            DataTablePanel.ControlToTriggerExpand = frmMain.tcData.TabStrip
            CreateTabularEditButtons()
        End If
        Return frmMain
    End Function

    ''' <summary>
    ''' A copy of the demo file (or DataFile, changed first by Prepare if given) opened as
    ''' OpenThisTable opens it for a user with edit permission (OpenThisTable itself is joined to
    ''' the host: ChangeDemoPath reads the FastLook settings library), with the status bar and the
    ''' single-record panel the start makes.
    ''' </summary>
    Public Function OpenDemoTable(Optional ByVal DataFile As String = Nothing, Optional ByVal Prepare As Action(Of String) = Nothing) As DataTable
        Dim Seen = Answering(
            Sub()
                If DataFile Is Nothing Then
                    StartBehindTheChecks()
                    DataFile = CopyDataFile("fldbdemo.mdb")
                End If
                MainForm()
                StatusBar = New StatusBarHandler(frmMain.StatusBar1)
                SingleRecordObj = New DBMS_DataPanelClass(frmMain.TabControlPanel_Data)
                SingleRecordObj.HasEditPermission = gDB.HasEditPermission
                SingleRecordObj.MaximumNumberOfLines = gDB.MaxDisplayLines
                ReportObj = Nothing

                If Prepare IsNot Nothing Then Prepare(DataFile)
                CurDb = New DBMS_DataClass.Database
                Assert.True(CurDb.OpenDatabase(DataFile))
                CurTable = CurDb.OpenTable("FastLook", CBool(gDB.HasEditPermission * -1), True)
                dGridAll = New DataGridClass(frmMain.TabControlPanel_DataAll, FormBackgroundColor, "")
                With dGridAll
                    .EditEnabled = False
                    .DataView = CurTable.DefaultView
                    .ViewType = DataGridClass.VIEW_TYPE.AllRecords
                    .TabItem = frmMain.tbDataAll
                    frmMain.tbDataAll.Tag = dGridAll
                End With
                SingleRecordObj.DataView = CurTable.DefaultView
                frmMain.tcData.SelectedTabIndex = 0
            End Sub)
        Assert.Empty(Seen)
        Return CurTable
    End Function

    ''' <summary>Copies a data file shipped beside DBMS5.exe into this test's folder; gives its path.</summary>
    Public Function CopyDataFile(ByVal Name As String) As String
        Dim Copy As String = TestFolder & Name
        File.Copy(Path.Combine(gVars.AppPath, Name), Copy, True)
        Return Copy
    End Function

    ''' <summary>
    ''' Runs Job while a timer hands each dialog (MsgBox, InputBox, ShowDialog) that opens to the
    ''' next answer in turn; a dialog with no answer left is cancelled. Gives "caption: text" of
    ''' every dialog seen, in order.
    ''' </summary>
    Public Function Answering(ByVal Job As Action, ByVal ParamArray Answers() As Action(Of Form)) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim Queue As New Queue(Of Action(Of Form))(Answers)
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick,
            Sub()
                For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If d.Visible AndAlso d.Modal AndAlso Known.Add(d) Then
                        Seen.Add(d.Text & ": " & DialogText(d))
                        If Queue.Count > 0 Then
                            Queue.Dequeue()(d)
                        Else
                            d.DialogResult = DialogResult.Cancel
                        End If
                        Exit For
                    End If
                Next
            End Sub
        Driver.Start()
        Try
            Job()
        Finally
            Driver.Dispose()
        End Try
        Return Seen
    End Function

    Public ReadOnly Yes As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.Yes
    Public ReadOnly No As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.No
    Public ReadOnly OK As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.OK
    Public ReadOnly Cancel As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.Cancel

    ''' <summary>A message box's text (Mono keeps it in a field), else the dialog's own text.</summary>
    Private Function DialogText(ByVal d As Form) As String
        Dim f = d.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If f IsNot Nothing Then Return CStr(f.GetValue(d))
        Return ""
    End Function

End Module
