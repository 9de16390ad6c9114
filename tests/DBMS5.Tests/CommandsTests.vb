Imports System.Reflection

''' <summary>Command line, SmartGroups and tool states (the parts that run without the viewer).</summary>
Public Class CommandsTests

    Public Sub New()
        StartBehindTheChecks()
    End Sub

    ' "/p" with a full path, as another instance forwards it: the path reaches the print list.
    <Fact>
    Public Sub CommandLinePutsAFileGivenByFullPathOnThePrintList()
        Dim Drawing As String = TestFolder & "part.dwg"
        File.WriteAllText(Drawing, "")
        ReDim gListOfFiles(0)
        gVars.FilesToPrint = False

        ParseCommandLine("/p " & Drawing)

        Assert.True(gVars.FilesToPrint)
        Assert.Equal({Nothing, Drawing}, gListOfFiles)
    End Sub

    ' Renaming a group whose file holds only the name line (no line break) is refused quietly:
    ' no error, and the group keeps its file.
    <Fact>
    Public Sub RenamingAGroupFileWithoutALineBreakIsRefusedWithoutAnError()
        MainForm()
        Dim Folder As String = TestFolder & "Groups\"
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Folder & "Old.flg", "Old")
        Dim Panel As New DevComponents.DotNetBar.TabControlPanel
        Dim Groups As New GroupsClass(Panel)
        Groups.GroupsDir = Folder
        Dim List As ListView = Panel.Controls.OfType(Of ListView)().Single()
        Dim Edit As New LabelEditEventArgs(0, "New")

        Dim Seen = Answering(Sub() GetType(ListView).GetMethod("OnAfterLabelEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(List, {Edit}))

        Assert.Empty(Seen)
        Assert.True(Edit.CancelEdit)
        Assert.True(File.Exists(Folder & "Old.flg"))
        Assert.False(File.Exists(gVars.LogFolder & "FLDB_Error.log"))
    End Sub

    ' The Configuration button the toolbar builds is the one the click handler knows: it opens
    ' the Options dialog.
    <Fact>
    Public Sub ConfigurationButtonOpensTheOptionsDialog()
        Dim Seen = Dialogs(Sub() ToolClicked(ConfigurationButton()))

        Assert.Contains("Options", Seen)
    End Sub

    ' A tool refresh that fails (here: no viewer engine) leaves the tools answering clicks.
    <Fact>
    Public Sub ToolsStillAnswerClicksAfterAFailedToolRefresh()
        Dim Config = ConfigurationButton()
        MenuHasBeenCreated = True
        gVars.ToolsAreDisabledWaitingForLastFile = False
        gVars.RedlineEditIsOn = True

        Dialogs(Sub() UpdateToolStatus())
        Dim AfterToolStatus = Dialogs(Sub() ToolClicked(Config))
        Dialogs(Sub() FillLineWidthCombo(True))
        Dim AfterLineWidths = Dialogs(Sub() ToolClicked(Config))
        MenuHasBeenCreated = False
        gVars.RedlineEditIsOn = False

        Assert.Contains("Options", AfterToolStatus)
        Assert.Contains("Options", AfterLineWidths)
    End Sub

    ''' <summary>The toolbar's Configuration button, as the start's first tick builds it.</summary>
    Private Function ConfigurationButton() As DevComponents.DotNetBar.ButtonItem
        Dim Main As Form1 = MainForm()
        If Main.DotNetBarManager1.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)().All(Function(b) b.Text <> "Configuration") Then
            GetType(Form1).GetMethod("CreateToolbarTools", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Main, Nothing)
        End If
        Return Main.DotNetBarManager1.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)().Single(Function(b) b.Text = "Configuration")
    End Function

    ''' <summary>
    ''' Runs Job, closing each dialog it opens, the newest first (the Options dialog's Load reports
    ''' the settings host's absence in a message over it); gives their captions. The Options
    ''' dialog is hidden, not closed: closing writes its bounds through the absent settings host.
    ''' </summary>
    Private Function Dialogs(ByVal Job As Action) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick,
            Sub()
                Dim d = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
                If d Is Nothing Then Exit Sub
                Seen.Add(d.Text)
                If TypeOf d Is OptionsDialog Then d.Hide() Else d.DialogResult = DialogResult.Cancel
            End Sub
        Driver.Start()
        Try
            Job()
        Finally
            Driver.Dispose()
        End Try
        Return Seen
    End Function

End Class
