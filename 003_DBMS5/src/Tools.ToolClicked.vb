' Routes each click on an Office-style DotNetBar ButtonItem to an action chosen by the button's
' GlobalName. Most actions are numeric commands or configuration changes sent to the viewer
' through FLAPI on the shared gChannel; the rest open dialogs, arrange MDI windows or set flags in
' gVars. Many buttons act as toggles: the handler flips e.Checked itself and picks the on or off
' command from the new state, while a few act on the Checked value as it arrives. After the main
' dispatch, the listed redline drawing tools get their entity toolbar refreshed. The same
' ButtonItem is then passed to DBMS_Main, DataStub and DBMS_TempMenus, and any exception is caught
' once and reported through HandleError.
Option Strict Off
Option Explicit On
Imports PictureDBLibrary.PictureDB
Imports DBMS5.DBMS_Main
Imports DevComponents.DotNetBar
Imports DBMS5.Data_Stub
Partial Module Tools


    ' PURPOSE: This Sub is called when an Office style toolbar button is clicked
    Public Sub ToolClicked(ByVal e As ButtonItem)
        Dim I As Integer
        Dim bar As DotNetBarManager
        Dim s As String
        Dim sb As Text.StringBuilder

        Try
            ' While IsUpdatingTools is set, the click is dropped before anything runs, including
            ' the forwarding to the other modules at the end.
            If IsUpdatingTools Then
                Return
            End If
            bar = frmMain.DotNetBarManager1

            DebugOutput("ToolClicked: " & e.GlobalName)

            ' A name with no Case below does nothing in this block but still reaches the refresh
            ' check and the forwarding calls after it.
            Select Case e.GlobalName
                Case "ID_F5" 'refresh
                    DebugOutput("F5")
                    ' Without the navigation panel, or before DirPanel exists, Exit Sub also skips
                    ' the forwarding at the end. Folders are refreshed before files, and the
                    ' groups view is refreshed only if GroupsObj has been created.
                    If gVars.UseNavPanel = False Or DirPanel Is Nothing Then Exit Sub
                    DirPanel.RefreshFolderList()
                    DirPanel.RefreshFileList()
                    If Not GroupsObj Is Nothing Then
                        GroupsObj.Refresh()
                    End If

                Case "ID_F11"
                    DebugOutput("F11")
                    F11_Function()
                Case "ID_F12"
                    F12_Function()
                Case "ID_CTRL_B"
                    FLAPI.DrawDwgFile(gChannel, "")
                Case "ID_CTRL_D"

                Case "ID_CTRL_R"
                    ' ShowVersions receives the main form's window handle narrowed to a 32-bit
                    ' integer.
                    FLAPI.ShowVersions(frmMain.Handle.ToInt32())
                Case "ID_CTRL_T"
                    FLAPI.SendFLCommand(gChannel, 53, 0)
                Case "ID_CTRL_V"

                Case "mAboutDBMS"

                    Dim fr As New AboutForm

                    fr.ShowDialog()
                Case "mAbout"
                    Dim fr As New AboutForm

                    ' Product is set before ShowDialog, whereas mAboutDBMS shows the same form
                    ' without setting it.
                    fr.Product = "FastLook"
                    fr.ShowDialog()

                Case "mAutoFill"
                    ' The check mark is flipped by hand, so the test below reads the new state: a
                    ' click that turns the item on sends the first command, and a click that turns
                    ' it off sends the second. Every later case written with this one-line flip
                    ' follows the same rule.
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 392, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 393, 0)
                    End If

                Case "mAutoTile"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' Only gVars.AutoTile records the new state, and no window layout is changed
                    ' here.
                    gVars.AutoTile = e.Checked
                Case "mArrangeIcons"
                    frmMain.LayoutMdi(MdiLayout.ArrangeIcons)
                Case "mBlockAttributeList"
                    FLAPI.SendFLCommand(gChannel, 132, 0)
                Case "mChangePassword"
                    FLAPI.ChangePassword()
                Case "mClipboardDataOptions"
                    FLAPI.SendFLCommand(gChannel, 426, 0)
                Case "mCopyBitmap"
                    FLAPI.SendFLCommand(gChannel, 70, 0)
                Case "mCopyBWVector"
                    FLAPI.SendFLCommand(gChannel, 115, 0)
                Case "mCopyVector"
                    FLAPI.SendFLCommand(gChannel, 71, 0)
                Case "mCopyData"
                    FLAPI.SendFLCommand(gChannel, 425, 0)
                Case "mCreateCatalog"
                    LaunchCatalogExe()

                Case "mDisplayFileSize"
                    ' In a single-line If, the statements joined by colons belong to their branch,
                    ' so the check mark and gVars.DisplayFileSize always receive the same new
                    ' value.
                    If e.Checked Then e.Checked = False : gVars.DisplayFileSize = False Else e.Checked = True : gVars.DisplayFileSize = True
                Case "mDisplaySolidEntities"
                    ' Unlike the toggle cases, Checked is not flipped here, and the command is
                    ' chosen from the Checked value the button already carries when this runs.
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 203, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 204, 0)
                    End If
                Case "mEditFTPSites"
                    DisplayFTPDialog()

                Case "mExitAndClose"
                    ' The standby flag is written before Close, so it already holds the chosen
                    ' mode while the main form closes. The two exit items differ only in this
                    ' value.
                    gVars.UseStandbyMode = False
                    frmMain.Close()
                Case "mExitToStandby"
                    gVars.UseStandbyMode = True
                    frmMain.Close()
                Case "mFileInfo"
                    FLAPI.SendFLCommand(gChannel, 52, 0)
                Case "mFilePreferences"
                    FLAPI.SendFLCommand(gChannel, 102, 0)
                Case "mFileType"
                    DisplayFileTypesList(New Point(-1, -1))
                Case "mFind"
                    FLAPI.SendFLCommand(gChannel, 725, 0)
                Case "mHatchPatern"
                    FLAPI.SendFLCommand(gChannel, 150, 0)
                Case "mHelpDlg"
                    ' The help location comes from the HelpPath setting, with the PATH setting as
                    ' the fallback when HelpPath is empty.
                    s = FLUser.ReadString("HelpPath", "")
                    If s = "" Then
                        s = FLUser.ReadString("PATH", "")
                    End If
                    ' LCase lets the %helpdir% token match in any letter case. For example, an
                    ' empty setting gives fastlook.chm beside the running executable, and
                    ' %HELPDIR% gives WinPath followed by help\fastlook.chm. C:\Docs becomes
                    ' C:\Docs\fastlook.chm once the missing backslash is added.
                    Select Case LCase(s)
                        Case ""
                            s = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath()) & "\fastlook.chm"
                        Case "%helpdir%"
                            s = FLUser.WinPath & "help\fastlook.chm"
                        Case Else
                            If Not s.EndsWith("\") Then
                                s = s & "\"
                            End If
                            s = s & "fastlook.chm"
                    End Select
                    ' Process.Start opens the .chm path with the program the shell associates with
                    ' it. A missing file is both shown to the user and logged through HandleError
                    ' without an exception object.
                    If System.IO.File.Exists(s) = True Then
                        System.Diagnostics.Process.Start(s)
                    Else
                        MsgboxA("The Help file does not exist!")
                        HandleError(False, Nothing, "Help file: '" & s & "' does not exist!", "")
                    End If
                Case "mDBMS_HelpDlg"
                    ' This item reads HelpPath from fldbUser rather than FLUser and has no PATH
                    ' fallback. The path rules below otherwise match the other help item but name
                    ' FLDB.chm.
                    s = DBMS_Main.fldbUser.ReadString("HelpPath", "")
                    Select Case LCase(s)
                        Case ""
                            s = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath()) & "\FLDB.chm"
                        Case "%helpdir%"
                            s = FLUser.WinPath & "help\FLDB.chm"
                        Case Else
                            If Not s.EndsWith("\") Then
                                s = s & "\"
                            End If
                            s = s & "FLDB.chm"
                    End Select
                    If System.IO.File.Exists(s) = True Then
                        System.Diagnostics.Process.Start(s)
                    Else
                        MsgboxA("The Help file does not exist!")
                        HandleError(False, Nothing, "Help file: '" & s & "' does not exist!", "")
                    End If

                Case "mHighlightFill"
                    ' As with the solid entities item, the command follows the incoming Checked
                    ' value without flipping it.
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 207, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 208, 0)
                    End If
                Case "mHPGLPenColors"
                    FLAPI.SendFLCommand(gChannel, 381, 0)
                Case "mLogin"
                    ReLogin()
                Case "mObjectData"
                    ' This and several data-query commands below pass 1 as the last argument,
                    ' where most commands pass 0.
                    FLAPI.SendFLCommand(gChannel, 177, 1)
                Case "mOpenFilesInNewWindow"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        gVars.OpenFilesInNewWindow = True
                    Else
                        gVars.OpenFilesInNewWindow = False
                    End If
                Case "mOptionsDlg"
                    Try
                        ' The dialog's Tag is seeded with gVars.LastOptionPanel before it opens. A
                        ' failure here is reported under Tools:mOptionsDlg by this inner handler,
                        ' so the rest of the routine, including the forwarding calls, still runs.
                        Dim OD As New OptionsDialog
                        OD.Tag = gVars.LastOptionPanel
                        OD.ShowDialog()
                    Catch ex As Exception
                        HandleError(True, ex, "", "Tools:mOptionsDlg")
                    End Try

                Case "mOptionsRedline"
                    FLAPI.SendFLCommand(gChannel, 398, 0)
                Case "mReportProblem"
                    ReportProblems.ReportAProblem()

                Case "mSaveLastDirectory"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        gVars.UseLastDir = True
                    Else
                        gVars.UseLastDir = False
                    End If
                Case "mSaveOptions"
                    SaveOptions()
                Case "mSetupPrinter"
                    FLAPI.SendFLCommand(gChannel, 24, 0)
                Case "mSolidFill"
                    ' The solid fill command is chosen from Checked as it arrives, with no flip.
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 205, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 206, 0)
                    End If
                Case "mUseTabs"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' The tab setting is kept in two places, gVars and FL_Wind_Collection, and
                    ' both receive the same new value.
                    gVars.UseMDITabs = e.Checked
                    FL_Wind_Collection.UseMDITabs = e.Checked
                Case "ID_3DRotate"
                    FLAPI.SendFLCommand(gChannel, 798, 0)
                Case "ID_3D_WireFrame"
                    ' This item acts only when it is checked: it writes the shading mode to
                    ' configuration item 51 and reloads the current file into its existing window
                    ' (NW_None). The four 3D items differ only in the value written, which is 0,
                    ' 2, 3 or 4, and an unchecked click does nothing.
                    If e.Checked = True Then
                        FLAPI.SetFLConfig(gChannel, 51, 0, "")
                        ViewFile(gVars.CurrentFile, VT.File_Input, NEW_WINDOW.NW_None, "")
                    End If
                Case "ID_3D_Hide"
                    If e.Checked = True Then
                        FLAPI.SetFLConfig(gChannel, 51, 2, "")
                        ViewFile(gVars.CurrentFile, VT.File_Input, NEW_WINDOW.NW_None, "")
                    End If
                Case "ID_3D_Shade"
                    If e.Checked = True Then
                        FLAPI.SetFLConfig(gChannel, 51, 3, "")
                        ViewFile(gVars.CurrentFile, VT.File_Input, NEW_WINDOW.NW_None, "")
                    End If
                Case "ID_3D_ShadeWOutline"
                    If e.Checked = True Then
                        FLAPI.SetFLConfig(gChannel, 51, 4, "")
                        ViewFile(gVars.CurrentFile, VT.File_Input, NEW_WINDOW.NW_None, "")
                    End If

                Case "ID_AssocFiles"
                    FLAPI.SendFLCommand(gChannel, 116, 0)
                Case "ID_BackgroundColor"
                    ' Status item 5 chooses which of two background colour commands is sent.
                    If (FLAPI.GetFLStatus(gChannel, 5)) = 1 Then
                        FLAPI.SendFLCommand(gChannel, 170, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 62, 0)
                    End If
                Case "ID_Blocks"
                    FLAPI.SendFLCommand(gChannel, 15, 0)
                Case "ID_BlockAttr"
                    FLAPI.SendFLCommand(gChannel, 171, 1)
                    ' After a pick-style command is sent, DataStub clears its own pick mode. Each
                    ' measuring and data-query case below repeats this pair in the same order.
                    DataStub.Data_ClearPickMode()
                Case "ID_CalcCombDist"
                    FLAPI.SendFLCommand(gChannel, 80, 0)
                    DataStub.Data_ClearPickMode()
                Case "ID_CalcDist"
                    FLAPI.SendFLCommand(gChannel, 79, 0)
                    DataStub.Data_ClearPickMode()
                Case "ID_CalcPolyArea"
                    FLAPI.SendFLCommand(gChannel, 390, 0)
                    DataStub.Data_ClearPickMode()
                Case "ID_CalibrateMeasure"
                    FLAPI.SendFLCommand(gChannel, 411, 0)
                    DataStub.Data_ClearPickMode()
                Case "ID_Cascade"
                    frmMain.LayoutMdi(MdiLayout.Cascade)
                Case "ID_CloseAllWindows"
                    FL_Wind_Collection.CloseAllWindows()
                Case "ID_Compare"
                    CompareFilesProc()
                Case "ID_Config"
                    ' This opens the same dialog as mOptionsDlg but without the inner handler, so
                    ' a failure goes to the outer Catch and skips the forwarding calls.
                    Dim OD As New OptionsDialog

                    OD.Tag = gVars.LastOptionPanel
                    OD.ShowDialog()

                Case "ID_ContrastDark"
                    ' The four contrast items act only on a checked click and send nothing when
                    ' the item is unchecked.
                    If e.Checked = True Then
                        FLAPI.SendFLCommand(gChannel, 421, 0)
                    End If
                Case "ID_ContrastDarkest"
                    If e.Checked = True Then
                        FLAPI.SendFLCommand(gChannel, 422, 0)
                    End If
                Case "ID_ContrastLight"
                    If e.Checked = True Then
                        FLAPI.SendFLCommand(gChannel, 420, 0)
                    End If
                Case "ID_ContrastLightest"
                    If e.Checked = True Then
                        FLAPI.SendFLCommand(gChannel, 419, 0)
                    End If
                Case "ID_DefaultLayerConfig"
                    FLAPI.SendFLCommand(gChannel, 143, 0)
                Case "ID_Exit"

                Case "ID_Export"
                    ExportProc()
                Case "ID_FirstPage"
                    FLAPI.SendFLCommand(gChannel, 495, 0)
                Case "ID_GetDBLinks"
                    FLAPI.SendFLCommand(gChannel, 172, 1)
                    DataStub.Data_ClearPickMode()
                Case "ID_GetExtData"
                    FLAPI.SendFLCommand(gChannel, 173, 1)
                    DataStub.Data_ClearPickMode()

                Case "ID_GoToPage"
                    Dim frm As New GoToForm
                    Dim cp As Integer
                    Dim ep As Integer

                    ' The current and last page numbers are read from the viewer for the label,
                    ' and the last page is also stored in the form's Tag.
                    cp = FLAPI.GetFLStatus(gChannel, 58)
                    ep = FLAPI.GetFLStatus(gChannel, 86)

                    frm.Label1.Text = "Current Page: " & cp.ToString & " of " & ep.ToString
                    frm.Tag = ep
                    If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                        ' Val reads the leading digits of the text, so 12abc yields 12 and an
                        ' empty box yields 0. CInt then rounds that number into the go-to-page
                        ' argument, and a value outside Integer range throws into the outer Catch.
                        FLAPI.SendFLCommand(gChannel, 492, CInt(Val(frm.txtPage.Text)))
                    End If
                    ' Close runs whether or not the dialog returned OK.
                    frm.Close()

                Case "ID_GrayScale"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 461, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 462, 0)
                    End If
                Case "ID_IdentifyEntity"
                    FLAPI.SendFLCommand(gChannel, 174, 1)
                    DataStub.Data_ClearPickMode()
                Case "ID_InitialView"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        ' The initial-view setting is written first, then command 103 is sent, the
                        ' same command ID_Redraw sends.
                        FLAPI.SetFLConfig(gChannel, 22, 1, "")
                    Else
                        FLAPI.SetFLConfig(gChannel, 22, 0, "")
                    End If
                    FLAPI.SendFLCommand(gChannel, 103, 0)

                Case "ID_InvertRaster"
                    FLAPI.SendFLCommand(gChannel, 410, 0)
                Case "ID_LastPage"
                    FLAPI.SendFLCommand(gChannel, 496, 0)
                Case "ID_Launch"

                    ' The launch target is chosen in two steps: the single file selected in the
                    ' navigation panel if there is one, and otherwise the drawing currently shown.
                    s = ""
                    If Not DirPanel Is Nothing Then
                        If gVars.UseNavPanel = True Then
                            I = DirPanel.NumSelectedFiles
                            ' Zero selected files falls through to the current drawing. More than
                            ' one file stops with a message, and Exit Sub then skips the
                            ' forwarding at the end.
                            If I > 0 Then
                                If I = 1 Then
                                    s = DirPanel.FullPath
                                Else
                                    MsgBox("Only one file may be selected for Launch!", MsgBoxStyle.OkOnly, "Launch Error")
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    If s = "" Then
                        ' GetDwgName fills a StringBuilder created with capacity 256, and an empty
                        ' result means nothing is launched.
                        sb = New Text.StringBuilder(256)
                        FLAPI.GetDwgName(gChannel, sb)
                        s = sb.ToString
                    End If
                    If s <> "" Then
                        Try
                            ' ErrorDialog lets the system show its own dialog when the file cannot
                            ' be opened. Any exception from Start is reported as a missing
                            ' association and leaves through Exit Sub.
                            Dim proc As New Process
                            proc.StartInfo.FileName = s
                            proc.StartInfo.ErrorDialog = True
                            proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                            proc.Start()
                        Catch ex As Exception
                            MsgboxA("There is no associated application for this file type!")
                            Exit Sub
                        End Try
                    End If
                Case "ID_Layers"
                    FLAPI.SendFLCommand(gChannel, 14, 0)
                Case "ID_MonoVector"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 175, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 176, 0)
                    End If
                Case "ID_NewWindow"
                    OpenFastLookWindow(False)

                Case "ID_NextPage"
                    FLAPI.SendFLCommand(gChannel, 494, 0)
                Case "ID_OpenFile"
                    OpenFile()
                Case "ID_OverLook"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        ' Checking opens the overview window through OpenFLOverLookWindow, and
                        ' unchecking closes it directly through FLAPI.
                        OpenFLOverLookWindow()
                    Else
                        FLAPI.CloseOverLookWindow()
                    End If

                Case "ID_Pan"
                    FLAPI.SendFLCommand(gChannel, 23, 0)
                Case "ID_PaperSpace"
                    Dim v As Integer

                    ' Status 93 decides the path. With v = 3, 437 is always sent. With v = 2 and
                    ' status 16 equal to 1, the toggle branch runs and 437 is never sent; with v =
                    ' 2 otherwise, 437 is sent. With v of 1 or less and status 16 not 1, nothing
                    ' is sent.
                    v = FLAPI.GetFLStatus(gChannel, 93)
                    If v > 2 Then
                        FLAPI.SendFLCommand(gChannel, 437, 0)
                    ElseIf FLAPI.GetFLStatus(gChannel, 16) = 1 Then
                        ' The check mark is flipped only when status 81 also reads 1, so on every
                        ' other path the button keeps the state it came in with.
                        If FLAPI.GetFLStatus(gChannel, 81) = 1 Then
                            If e.Checked Then e.Checked = False Else e.Checked = True
                            If e.Checked Then
                                FLAPI.SendFLCommand(gChannel, 435, 0)
                            Else
                                FLAPI.SendFLCommand(gChannel, 436, 0)
                            End If
                        End If
                    Else
                        If v > 1 Then
                            FLAPI.SendFLCommand(gChannel, 437, 0)
                        End If
                    End If

                Case "ID_PreviousPage"
                    FLAPI.SendFLCommand(gChannel, 493, 0)
                Case "ID_Print"
                    DBMS_PrintProc()
                Case "ID_Redraw"
                    FLAPI.SendFLCommand(gChannel, 103, 0)
                Case "ID_RotateRight"
                    FLAPI.SendFLCommand(gChannel, 382, 0)
                Case "ID_RotateLeft"
                    FLAPI.SendFLCommand(gChannel, 384, 0)
                Case "ID_Rotate0"
                    FLAPI.SendFLCommand(gChannel, 388, 0)
                Case "ID_Rotate180"
                    FLAPI.SendFLCommand(gChannel, 386, 0)
                Case "ID_Rotate270"
                    FLAPI.SendFLCommand(gChannel, 387, 0)
                Case "ID_Rotate90"
                    FLAPI.SendFLCommand(gChannel, 385, 0)
                Case "ID_SearchForFile"
                    ' The search form is created once and kept in frmSearch. It is placed at the
                    ' main form's location only when created, so later openings do not reposition
                    ' it.
                    If frmSearch Is Nothing Then
                        frmSearch = New SearchForFilesForm
                        frmSearch.Location = frmMain.Location
                    End If

                    frmSearch.ShowDialog()
                Case "ID_SendMail"

                    SendMailProc(Nothing)
                Case "ID_StoredViews"
                    FLAPI.SendFLCommand(gChannel, 67, 0)
                Case "ID_Tile"
                    frmMain.LayoutMdi(MdiLayout.TileHorizontal)
                Case "ID_ViewPoint"
                    FLAPI.SendFLCommand(gChannel, 21, 0)
                Case "ID_ZoomExtents"
                    FLAPI.SendFLCommand(gChannel, 10, 0)
                Case "ID_ZoomIn"
                    FLAPI.SendFLCommand(gChannel, 12, 0)
                Case "ID_ZoomLimits"
                    FLAPI.SendFLCommand(gChannel, 66, 0)
                Case "ID_ZoomOut"
                    FLAPI.SendFLCommand(gChannel, 13, 0)
                Case "ID_ZoomPrevious"
                    FLAPI.SendFLCommand(gChannel, 65, 0)
                Case "ID_AdditionalRedlineFiles"
                    Dim mr As New MultiRedlineForm
                    mr.ShowDialog()

                Case "ID_R_Arcs"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        ' Checking the arc group button replays the arc type remembered in
                        ' LastArcUsed. If LastArcUsed holds none of the three names, nothing is
                        ' sent even though the button is now checked. Unchecking sends 404, the
                        ' off command shared by the drawing tools in this routine.
                        Select Case LastArcUsed
                            Case "ID_R_Arc_3P" : FLAPI.SendFLCommand(gChannel, 213, 0)
                            Case "ID_R_Arc_CP" : FLAPI.SendFLCommand(gChannel, 118, 0)
                            Case "ID_R_Arc_SER" : FLAPI.SendFLCommand(gChannel, 214, 0)
                        End Select
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ' ResetRedLinkToolStates is called with DrawTool after every drawing tool
                    ' click, whether it turns the tool on or off.
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Arc_3P"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 213, 0)
                        ' Each arc button records its own name in LastArcUsed on a checked click,
                        ' and the arc group button replays that name later.
                        LastArcUsed = "ID_R_Arc_3P"
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Arc_CP"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 118, 0)
                        LastArcUsed = "ID_R_Arc_CP"
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Arc_SER"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 214, 0)
                        LastArcUsed = "ID_R_Arc_SER"
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Box"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 95, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Capture"
                    FLAPI.SendFLCommand(gChannel, 400, 0)
                Case "ID_R_Circle"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 96, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Cloud"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 120, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_CreateDWG"
                    FLAPI.SendFLCommand(gChannel, 93, 0)
                Case "ID_R_CreateSymbol"
                    FLAPI.SendFLCommand(gChannel, 211, 0)
                Case "ID_R_DeleteFile"
                    FLAPI.SendFLCommand(gChannel, 100, 0)
                Case "ID_DisplayViewMarks"
                    FLAPI.SendFLCommand(gChannel, 510, 0)
                Case "ID_R_EditMode"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' Turning edit on also turns redline viewing on and sends 92, the same command
                    ' ID_R_On uses. Turning it off clears only the edit flag and leaves viewing
                    ' on.
                    If e.Checked Then
                        gVars.RedlineEditIsOn = True
                        gVars.RedlineViewIsOn = True
                        FLAPI.SendFLCommand(gChannel, 92, 0)
                    Else
                        gVars.RedlineEditIsOn = False
                    End If
                    ' Menus and bars are rebuilt from the flags before the status of the redline
                    ' tool group is updated.
                    SetRedlineMenusAndBars()
                    UpdateToolStatus(TOOL_GROUP.Redline)
                Case "ID_R_Fill"
                    FLAPI.SendFLCommand(gChannel, 210, 0)
                Case "ID_R_Hatch"
                    FLAPI.SendFLCommand(gChannel, 148, 0)
                Case "ID_R_InsertSymbol"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 212, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Leader"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 73, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Line"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 94, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Note"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 99, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_On"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' Turning viewing off also clears the edit flag and rebuilds the menus and
                    ' bars. Turning it on leaves the edit flag as it was and does not rebuild
                    ' them.
                    If e.Checked Then 'it was checked
                        gVars.RedlineViewIsOn = True
                        FLAPI.SendFLCommand(gChannel, 92, 0)
                    Else
                        gVars.RedlineViewIsOn = False
                        gVars.RedlineEditIsOn = False
                        FLAPI.SendFLCommand(gChannel, 161, 0)
                        SetRedlineMenusAndBars()
                    End If
                    UpdateToolStatus(TOOL_GROUP.Redline)
                Case "ID_R_Ortho"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then
                        'ID_ORTHO_ON  = 463
                        FLAPI.SendFLCommand(gChannel, 463, 0)
                    Else
                        'ID_ORTHO_OFF = 464
                        FLAPI.SendFLCommand(gChannel, 464, 0)
                    End If
                Case "ID_R_PlaceViewMark"
                    FLAPI.SendFLCommand(gChannel, 511, 0)
                Case "ID_R_Pline"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 119, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_FilePref"
                    FLAPI.SendFLCommand(gChannel, 102, 0)

                Case "ID_R_SelectEntity"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' The select tool has its own off command, 216, rather than the shared 404.
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 215, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 216, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Sketch"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 98, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_Sticky"
                    If e.Checked Then e.Checked = False Else e.Checked = True 'it was checked
                    If e.Checked Then
                        FLAPI.SendFLCommand(gChannel, 209, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_R_UndoDelete"
                    FLAPI.SendFLCommand(gChannel, 449, 0)
                Case "ID_L_Box"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 105, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_L_Circle"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 405, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_L_Cloud"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 406, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_L_DeleteFile"
                    FLAPI.SendFLCommand(gChannel, 111, 0)
                Case "ID_L_EditMode"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' Enabling link edit follows the same pattern as redline edit: it also sets
                    ' LinkViewIsOn and sends 110, the ID_L_On command. Disabling it clears only
                    ' the edit flag.
                    If e.Checked Then
                        gVars.LinkEditIsOn = True
                        FLAPI.SendFLCommand(gChannel, 110, 0)
                        gVars.LinkViewIsOn = True
                    Else
                        gVars.LinkEditIsOn = False
                    End If
                    SetLinkMenusAndBars()
                    UpdateToolStatus(TOOL_GROUP.Link)
                Case "ID_L_FirstLink"
                    FLAPI.SendFLCommand(gChannel, 167, 0)
                Case "ID_L_History"
                    FLAPI.SendFLCommand(gChannel, 135, 0)
                Case "ID_L_On"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' Turning link viewing off clears LinkEditIsOn as well. Neither branch calls
                    ' SetLinkMenusAndBars.
                    If e.Checked Then 'it was checked
                        gVars.LinkViewIsOn = True
                        FLAPI.SendFLCommand(gChannel, 110, 0)
                    Else
                        gVars.LinkViewIsOn = False
                        gVars.LinkEditIsOn = False
                        FLAPI.SendFLCommand(gChannel, 162, 0)
                    End If
                    UpdateToolStatus(TOOL_GROUP.Link)
                Case "ID_L_Polyline"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 168, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_L_Previous"
                    FLAPI.SendFLCommand(gChannel, 104, 0)
                Case "ID_L_Symbol"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 407, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 404, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_L_SelectEntity"
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    ' The link select tool has its own off command, 218, instead of 404.
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 217, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 218, 0)
                    End If
                    ResetRedLinkToolStates("DrawTool")
                Case "ID_L_ShowHidden"
                    ' ShowHidden switches between two commands of its own and does not reset the
                    ' draw tool states.
                    If e.Checked Then e.Checked = False Else e.Checked = True
                    If e.Checked Then 'it was checked
                        FLAPI.SendFLCommand(gChannel, 164, 0)
                    Else
                        FLAPI.SendFLCommand(gChannel, 165, 0)
                    End If
                Case "ID_AcornFindDrawing"

                    Dim resp As String
                    Dim rc As Integer
                    Dim first2 As String
                    Dim onec As String


                    ' This case runs only when gVars.AcornSpecialFolder is set. The folder is
                    ' joined to the rest of the path without adding a separator, so it must
                    ' already end with one.
                    If gVars.AcornSpecialFolder <> "" Then
                        onec = InputBox("Please enter your drawing number:", "Find Drawing")
                        If onec <> "" Then
                            ' A drawing number that starts with a digit uses its first two
                            ' characters as the subfolder; any other number uses its first three.
                            ' For example, 12-3456-789 is looked for as 12\12-3456-789.slddrw
                            ' under the special folder. An entry shorter than that prefix makes
                            ' Substring throw, and the exception lands in the outer Catch.
                            If IsNumeric(onec.Substring(0, 1)) = True Then
                                s = gVars.AcornSpecialFolder & onec.Substring(0, 2) & "\" & onec & ".slddrw"
                            Else
                                s = gVars.AcornSpecialFolder & onec.Substring(0, 3) & "\" & onec & ".slddrw"
                            End If
                            If System.IO.File.Exists(s) = True Then
                                ViewFile(s, VT.File_Input, NEW_WINDOW.NW_Decide, "")
                            Else
                                ' When the .slddrw file is missing, the same subfolder is searched
                                ' for a .dwg file named from the drawing number.
                                resp = ""
                                'Make the folder name
                                If IsNumeric(onec.Substring(0, 1)) = True Then
                                    s = gVars.AcornSpecialFolder & onec.Substring(0, 2)
                                Else
                                    s = gVars.AcornSpecialFolder & onec.Substring(0, 3)
                                End If
                                'Make the file name from the last eight digits of the drawing number
                                For rc = onec.Length - 1 To 0 Step -1
                                    ' The loop walks backwards from the last character, prepends
                                    ' every character except hyphens and stops at eight. For
                                    ' example, 12-3456-789 builds 9, 89 and 789, skips the hyphen,
                                    ' then builds 6789 up to 23456789, so the file tried is
                                    ' 12\23456789.dwg. A number with fewer than eight non-hyphen
                                    ' characters uses all of them.
                                    first2 = onec.Substring(rc, 1)
                                    If first2 <> "-" Then resp = onec.Substring(rc, 1) & resp
                                    If resp.Length = 8 Then Exit For
                                Next rc
                                s = s & "\" & resp & ".dwg"
                                If System.IO.File.Exists(s) = True Then
                                    ViewFile(s, VT.File_Input, NEW_WINDOW.NW_Decide, "")
                                Else
                                    MsgboxA("Drawing does not exist!")
                                End If
                            End If
                        End If
                    End If
            End Select

            ' This second pass over the same name refreshes the redline entity toolbar after any
            ' drawing tool in this list. ID_R_SelectEntity and the ID_L_ drawing tools are not in
            ' the list.
            Select Case e.GlobalName
                Case "ID_R_Arcs", "ID_R_Box", "ID_R_Arc_CP", "ID_R_Circle", "ID_R_Cloud", "ID_R_Leader", "ID_R_Line", "ID_R_Arc_3P", "ID_R_Arc_SER", "ID_R_Pline", "ID_R_Sketch", "ID_R_Sticky", "ID_R_InsertSymbol", "ID_R_Note"
                    RefreshRedlineEntityToolBar()
                Case Else

            End Select
            ' Every click that reaches this point, whether handled above or not, goes to
            ' DBMS_Main, DataStub and DBMS_TempMenus in that order. Each module therefore sees the
            ' button after this routine has changed its Checked state.
            DBMS_Main.DBMS_ToolClicked(e)
            DataStub.Data_ToolClicked(e)
            DBMS_TempMenus.TempToolClicked(e)
        Catch ex As Exception
            ' Any exception not caught inside a branch, including one from the forwarding calls,
            ' ends the routine here and is reported under ToolClicked. Forwarding calls after the
            ' failing point do not run.
            HandleError(True, ex, "", "ToolClicked")
        End Try
    End Sub

End Module
