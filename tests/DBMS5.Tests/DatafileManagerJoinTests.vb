''' <summary>
''' DBMS5's "Modify data file" and "Create data file" start DatafileManager.exe, built beside DBMS5.exe.
''' The manager runs in its own process: the test reads what it was given and ends it.
''' </summary>
Public Class DatafileManagerJoinTests

    ' Modify closes the open data file, starts the manager on it, waits for it to exit and opens the
    ' file and table again.
    <Fact>
    Public Sub ModifyDataFileStartsTheManagerOnTheOpenFileAndReopensIt()
        StartBehindTheChecks()
        MainForm()
        Dim DataFile As String = TestFolder & "Parts.mdb"
        Using Conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DataFile)
            Conn.Open()
            Using Cmd = Conn.CreateCommand()
                Cmd.CommandText = "CREATE TABLE [Parts] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [Part Name] VARCHAR(50)); INSERT INTO [Parts] ([Part Name]) VALUES ('Bolt')"
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        CurDb = New DBMS_DataClass.Database
        Assert.True(CurDb.OpenDatabase(DataFile))
        CurTable = CurDb.OpenTable("Parts", False, True)
        Dim Before = CurDb

        ' The manager is ended once it holds the data file open.
        Dim Manager As New ManagerWatch(Function(Id) Holds(Id, DataFile))
        Dim Dialogs = Answering(Sub() DBMS_ToolClicked(Command("mModifyDatabase")))
        Manager.Join()

        ' The reopen ends in OpenThisTable's calls to the viewer host, which report errors here.
        Assert.DoesNotContain(Dialogs, Function(d) d.Contains("does not exist"))
        Assert.Equal(Path.Combine(gVars.AppPath, "DatafileManager.exe"), Manager.Args(Manager.Args.Length - 2))
        Assert.Equal("IsAdmin|ASF=" & TestFolder & "|DB=" & DataFile & "|TBL=Parts", Manager.Args.Last())
        Assert.True(Manager.WasReady)
        Assert.NotSame(Before, CurDb)
        Assert.Equal(DataFile, CurDb.DataFile)
        Assert.Equal(ConnectionState.Open, CurDb.Connection.State)
        Assert.Equal("Parts", CurTable.TableName)
        Assert.Equal("Bolt", CurTable.Rows(0)("Part Name"))
    End Sub

    ' The settings folder DBMSMain makes ends in "\"; the argument is quoted, and the manager must
    ' still get the folder (a "\" before the closing quote escapes it).
    <Fact>
    Public Sub CreateDataFileHandsTheManagerTheSettingsFolder()
        StartBehindTheChecks()
        MainForm()
        gVars.AppSettingsFolder = TestFolder & "Dordevel Software\FastLook DBMS 5\"

        Dim Manager As New ManagerWatch(Function(Id) True)
        Dim Dialogs = Answering(Sub() DBMS_ToolClicked(Command("mCreateDBFromTemplate")))
        Manager.Join()

        Assert.Empty(Dialogs)
        Assert.Equal("IsAdmin|CreateDB|ASF=" & TestFolder & "Dordevel Software\FastLook DBMS 5", Manager.Args.Last().TrimEnd("\"c))
    End Sub

    Private Function Command(ByVal Name As String) As DevComponents.DotNetBar.ButtonItem
        Return New DevComponents.DotNetBar.ButtonItem(Name) With {.GlobalName = Name}
    End Function

    ''' <summary>
    ''' Watches for DatafileManager.exe started by this process: keeps its argv (/proc/id/cmdline),
    ''' waits until Ready(id) (60 s at most) and ends it.
    ''' </summary>
    Private Class ManagerWatch
        Public Args() As String
        Public WasReady As Boolean
        Private ReadOnly Watcher As Threading.Thread

        Public Sub New(ByVal Ready As Func(Of Integer, Boolean))
            Watcher = New Threading.Thread(
                Sub()
                    Dim Until = Date.Now.AddSeconds(60)
                    Dim Id As Integer = 0
                    While Date.Now < Until
                        If Id = 0 Then Id = Started()
                        If Id <> 0 AndAlso Ready(Id) Then WasReady = True : Exit While
                        Threading.Thread.Sleep(100)
                    End While
                    If Id <> 0 Then Process.GetProcessById(Id).Kill()
                End Sub)
            Watcher.Start()
        End Sub

        Public Sub Join()
            Watcher.Join()
        End Sub

        Private Function Started() As Integer
            Dim Parent As String = Process.GetCurrentProcess().Id.ToString()
            For Each Dir As String In Directory.GetDirectories("/proc")
                Try
                    Dim Stat() As String = File.ReadAllText(Dir & "/stat").Split(")"c).Last().Trim().Split(" "c)
                    If Stat(1) <> Parent Then Continue For
                    Dim Argv() As String = File.ReadAllText(Dir & "/cmdline").TrimEnd(ChrW(0)).Split(ChrW(0))
                    If Argv.Any(Function(a) a.EndsWith("DatafileManager.exe")) Then
                        Args = Argv
                        Return CInt(Path.GetFileName(Dir))
                    End If
                Catch ex As Exception
                End Try
            Next
            Return 0
        End Function
    End Class

    ''' <summary>Whether process Id has File open (/proc/id/fd).</summary>
    Private Shared Function Holds(ByVal Id As Integer, ByVal File As String) As Boolean
        Try
            For Each Fd As String In Directory.GetFiles("/proc/" & Id & "/fd")
                If New Mono.Unix.UnixSymbolicLinkInfo(Fd).ContentsPath = File Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

End Class
