' Event handlers for a nine-page options form. On load, the form restores its saved bounds and
' builds two 1-based arrays that pair nine page buttons with nine panels stacked at the origin of
' a container panel. It then fills the background colour combo and pulls in the current values
' through GetOptions, with mInFormLoad held True so the change handlers ignore that work. The
' first activation picks the starting page from the form's Tag, and closing the form writes the
' bounds back under the keys read at load. Several handlers write straight into global state such
' as gVars, NavPnlStatus and the window collection. Cancel restores the PCP file and reverts
' dynamic settings, OK applies settings through SetOptions, and Save also calls SaveOptions.
Option Strict Off
Option Explicit On

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports System.Windows.Forms

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before the form is shown. The saved bounds are read and clamped, the button and panel
    ''' arrays are built, and the colour combo is filled before GetOptions sets control values.
    ''' mInFormLoad is set only after the bounds are applied and is cleared on both the success path
    ''' and the error path; if it stayed True, every guarded handler would keep ignoring user
    ''' changes.
    ''' </summary>
    Private Sub OptionsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim li As Integer
        Dim ri As Integer
        Dim wi As Integer
        Dim hi As Integer
        Dim rc As Rectangle
        Dim i As Integer
        Dim bgci As BG_COLOR_ITEM
        Dim cstmColor As Boolean

        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor

        Try
            Me.pnlOpt.Location = New Point(8, 8)

            ' -10000 is the default returned when no position has been stored. It is turned into 0
            ' below, so a first run opens at the top-left before FitOnScreen adjusts the
            ' rectangle.
            li = FLUser.ReadInt("OptX", -10000)
            ri = FLUser.ReadInt("OptY", -10000)
            wi = FLUser.ReadInt("OptW", 646)
            hi = FLUser.ReadInt("OptH", 420)

            If li = -10000 Then li = 0
            If ri = -10000 Then ri = 0
            ' Only minimums are enforced here. For example, a stored width of 250 becomes 300,
            ' while an oversized stored size is later capped at 800 by the Resize handler when the
            ' size is assigned.
            If wi < 300 Then wi = 300
            If hi < 200 Then hi = 200
            rc = FitOnScreen(li, ri, wi, hi)

            Me.Location = rc.Location
            Me.Size = rc.Size

            mInFormLoad = True

            Dim myColorScheme As New ColorScheme
            ' ReDim(9) gives indexes 0 to 9, and index 0 is left empty, so both arrays are
            ' 1-based. Button n and panel n share an index, and the order here must match the Tag
            ' mapping in OptionsDialog_Activated.
            ReDim mOptionButtons(9)
            mOptionButtons(1) = btnOpt1
            mOptionButtons(2) = btnOpt2
            mOptionButtons(3) = btnOpt3
            mOptionButtons(4) = btnOpt4
            mOptionButtons(5) = btnOpt5
            mOptionButtons(6) = btnOpt6
            mOptionButtons(7) = btnOpt7
            mOptionButtons(8) = btnOpt8
            mOptionButtons(9) = btnOpt9

            ReDim mDisplayPanels(9)
            mDisplayPanels(1) = pnlAppearance
            mDisplayPanels(2) = pnlViewConfig
            mDisplayPanels(3) = pnlMail
            mDisplayPanels(4) = pnlGeneral
            mDisplayPanels(5) = pnlAccuracy
            mDisplayPanels(6) = pnlRedLink
            mDisplayPanels(7) = pnlPrinting
            mDisplayPanels(8) = pnlData
            mDisplayPanels(9) = pnlDBMS

            ' Every page panel is reparented into pnlContainer at (0,0), so they all overlap in
            ' the same space. Only visibility decides which one shows.
            For i = 1 To UBound(mDisplayPanels)
                mDisplayPanels(i).Parent = pnlContainer
                mDisplayPanels(i).Location = New Point(0, 0)
            Next i

            pnlAppearance.Visible = True

            'Set the background selections combo with the custom colors followed by the palette colors
            cboBackgroundColor.Items.Clear()

            ' The fixed palette entries come first, then a custom entry that has no colour
            ' assigned; choosing that entry opens the colour dialog in the change handler.
            bgci = New BG_COLOR_ITEM
            bgci.ColorIndex = BG_COLOR_PALETTE.BG_COLOR_BLACK
            bgci.Color = GetBGColorFromFLBGIndex(BG_COLOR_PALETTE.BG_COLOR_BLACK)
            cboBackgroundColor.Items.Add(bgci)

            bgci = New BG_COLOR_ITEM
            bgci.ColorIndex = BG_COLOR_PALETTE.BG_COLOR_GRAY
            bgci.Color = GetBGColorFromFLBGIndex(BG_COLOR_PALETTE.BG_COLOR_GRAY)
            cboBackgroundColor.Items.Add(bgci)

            bgci = New BG_COLOR_ITEM
            bgci.ColorIndex = BG_COLOR_PALETTE.BG_COLOR_WHITE
            bgci.Color = GetBGColorFromFLBGIndex(BG_COLOR_PALETTE.BG_COLOR_WHITE)
            cboBackgroundColor.Items.Add(bgci)

            bgci = New BG_COLOR_ITEM
            bgci.ColorIndex = BG_COLOR_PALETTE.BG_COLOR_CUSTOM
            cboBackgroundColor.Items.Add(bgci)

            cstmColor = False
            ' Looks for a listed item whose colour equals the current background. When one
            ' matches, it is selected and the flag is set, so no extra entry is added.
            For i = 0 To cboBackgroundColor.Items.Count - 1
                bgci = cboBackgroundColor.Items(i)
                If bgci.Color.Equals(gVars.BGColor) Then
                    cstmColor = True
                    cboBackgroundColor.SelectedItem = bgci
                    Exit For
                End If
            Next

            ' When no listed colour matches the current background, an extra UNSET entry carrying
            ' that exact colour is appended and selected, so the combo still shows the colour in
            ' use.
            If Not cstmColor Then
                bgci = New BG_COLOR_ITEM
                bgci.ColorIndex = BG_COLOR_PALETTE.BG_COLOR_UNSET
                bgci.Color = gVars.BGColor
                cboBackgroundColor.Items.Add(bgci)
                cboBackgroundColor.SelectedItem = bgci
            End If

            GetOptions()

            ' The 3D display mode panel and its label are shown only when IsFLProfessional equals
            ' 1; any other value hides both.
            If FLData.IsFLProfessional = 1 Then
                Me.gpnl3DDispMode.Visible = True
                lbl3DDispMode.Visible = True
            Else
                Me.gpnl3DDispMode.Visible = False
                lbl3DDispMode.Visible = False
            End If

            mInFormLoad = False
        Catch ex As Exception
            HandleError(True, ex, "", "OptionsDialog.OptionsDialog_Load")
            mInFormLoad = False
        End Try

    End Sub

    ''' <summary>
    ''' The rectangle starts one pixel left of and above pnlContainer and is Width+1 by Height+1.
    ''' This outlines it one pixel outside every edge: for a panel at Left 150 and Width 400, the
    ''' border runs from x=149 to x=550.
    ''' </summary>
    Private Sub OptionsDialog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Try
            e.Graphics.DrawRectangle(Pens.CornflowerBlue, pnlContainer.Left - 1, pnlContainer.Top - 1, pnlContainer.Width + 1, pnlContainer.Height + 1)
        Catch ex As Exception
            HandleError(True, ex, "", "OptionsDialog_Paint")
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the form between 300x200 and 800x800 and lays out the controls from the client size.
    ''' Setting Width or Height inside Resize can raise Resize again, and the second pass then runs
    ''' with values already in range.
    ''' </summary>
    Private Sub OptionsDialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            If Me.Width > 800 Then Me.Width = 800
            If Me.Height > 800 Then Me.Height = 800

            If Me.Width < 300 Then Me.Width = 300
            If Me.Height < 200 Then Me.Height = 200

            With pnlOptions
                ' Both option panels stop 35 pixels above the client bottom, leaving a strip for
                ' the button row that sits 30 pixels from the bottom.
                .Height = Me.ClientSize.Height - .Top - 35
            End With
            With pnlOpt
                .Height = Me.ClientSize.Height - .Top - 35
            End With

            ' The three buttons are placed left to right from a point 260 pixels in from the right
            ' edge, with 6-pixel gaps. With a client width of 700, OK's Left is 440, and Save and
            ' Cancel follow at OK's right edge plus 6 and Save's right edge plus 6.
            With btnOK
                .Left = Me.ClientSize.Width - 260
                .Top = Me.ClientSize.Height - 30
            End With

            With btnSave
                .Left = btnOK.Left + btnOK.Width + 6
                .Top = btnOK.Top
            End With

            With btnCancel
                .Left = btnSave.Left + btnSave.Width + 6
                .Top = btnOK.Top
            End With

            ' The container sits to the right of pnlOptions with a 6-pixel gap and fills the width
            ' up to a 6-pixel right margin. It is 1 pixel lower and 2 pixels shorter than
            ' pnlOptions, so its top and bottom stay inside pnlOptions' vertical span.
            With pnlContainer
                .Top = pnlOptions.Top + 1
                .Left = pnlOptions.Left + pnlOptions.Width + 6
                .Height = pnlOptions.Height - 2
                .Width = Me.ClientSize.Width - .Left - 6
            End With
        Catch ex As Exception
            HandleError(True, ex, "", "OptionsDialog_Resize")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus, so FirstActivate limits page selection to
    ''' the first time. The caller chooses the opening page by putting a panel name in Tag; an empty
    ''' or unknown Tag opens the General page (btnOpt4).
    ''' </summary>
    Private Sub OptionsDialog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try
            If Not FirstActivate Then Exit Sub
            FirstActivate = False

            Select Case CStr(Me.Tag)
                Case "pnlAppearance"
                    ChangeOptionsPanel(btnOpt1)
                Case "pnlViewConfig"
                    ChangeOptionsPanel(btnOpt2)
                Case "pnlMail"
                    ChangeOptionsPanel(btnOpt3)
                Case "pnlGeneral"
                    ChangeOptionsPanel(btnOpt4)
                Case "pnlAccuracy"
                    ChangeOptionsPanel(btnOpt5)
                Case "pnlRedLink"
                    ChangeOptionsPanel(btnOpt6)
                Case "pnlPrinting"
                    ChangeOptionsPanel(btnOpt7)
                Case "pnlData"
                    ChangeOptionsPanel(btnOpt8)
                Case "pnlDBMS"
                    ChangeOptionsPanel(btnOpt9)
                Case Else
                    ChangeOptionsPanel(btnOpt4)
            End Select

        Catch ex As Exception
            HandleError(True, ex, "", "OptionsDialog_Activated")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Stores the outer bounds under the same four keys that OptionsDialog_Load reads, so the next
    ''' opening restores this position and size.
    ''' </summary>
    Private Sub OptionsDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        FLUser.WriteInt("OptX", Me.Left)
        FLUser.WriteInt("OptY", Me.Top)
        FLUser.WriteInt("OptW", Me.Width)
        FLUser.WriteInt("OptH", Me.Height)

    End Sub

    Private Sub pnlContainer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlContainer.GotFocus

        DebugOutput("pnlContainer_GotFocus")

    End Sub

    Private Sub pnlContainer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlContainer.LostFocus

        DebugOutput("pnlContainer_LostFocus")

    End Sub

    Private Sub pnlAppearance_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlAppearance.GotFocus

        DebugOutput("pnlAppearance_GotFocus")

    End Sub

    Private Sub pnlAppearance_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlAppearance.LostFocus

        DebugOutput("pnlAppearance_LostFocus")

    End Sub

    ''' <summary>
    ''' This handler is skipped during load and while a page switch is in progress, so filling or
    ''' preselecting the combo does not change the background. A real selection sets gVars.BGColor,
    ''' either from the dialog for the custom entry or from the item's colour, and then applies it
    ''' through SetFLBackgroundColor.
    ''' </summary>
    Private Sub cboBackgroundColor_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBackgroundColor.SelectedValueChanged

        Dim cbx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Dim bgci As BG_COLOR_ITEM

        If mInFormLoad Then Exit Sub
        If mSwitchingPage Then Exit Sub

        Try
            ' Option Strict Off allows the implicit narrowing from Object to the combo type here
            ' and to the item type on the next lines.
            cbx = sender
            DebugOutput("cboBackgroundColor_SelectionChanged: " & cbx.SelectedIndex)
            bgci = cbx.SelectedItem

            Select Case bgci.ColorIndex
                Case -1
                    'we are in the initialization process - do nothing
                    Exit Sub
                Case BG_COLOR_PALETTE.BG_COLOR_CUSTOM
                    SetColorFromDialog()
                Case Else
                    gVars.BGColor = bgci.Color
            End Select

            SetFLBackgroundColor()

        Catch ex As Exception
            HandleError(True, ex, "", "cboBackgroundColor_SelectedValueChanged")
            Exit Sub
        End Try

    End Sub

    Private Sub chkUseScrollBars_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseScrollBars.CheckedChanged

    End Sub

    ''' <summary>
    ''' Applies the navigation panel setting to gVars at once. It also enables or disables the
    ''' dependent controls (auto-hide, smart list, preserve case, smart groups folder and its browse
    ''' button) to match, before MakeNavPanelDecisions acts on the new state.
    ''' </summary>
    Private Sub chkUseNavPanel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseNavPanel.CheckedChanged

        If mInFormLoad Then Exit Sub

        Try
            If chkUseNavPanel.Checked Then
                gVars.UseNavPanel = True
                chkAutoHideNavPnl.Enabled = True
                chkSmartListOn.Enabled = True
                chkPreserveCase.Enabled = True
                txtSmartGroups.Enabled = True
                Label3.Enabled = True
                btnSGBrowse.Enabled = True
            Else
                gVars.UseNavPanel = False
                chkAutoHideNavPnl.Enabled = False
                chkSmartListOn.Enabled = False
                chkPreserveCase.Enabled = False
                txtSmartGroups.Enabled = False
                Label3.Enabled = False
                btnSGBrowse.Enabled = False
            End If

            MakeNavPanelDecisions()
        Catch ex As Exception
            HandleError(True, ex, "", "chkUseNavPanel_CheckedChanged")
            Exit Sub
        End Try

    End Sub

    Private Sub chkAutoHideNavPnl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoHideNavPnl.CheckedChanged

        If mInFormLoad Then Exit Sub

        Try
            ' The checkbox and the stored flag have opposite meanings: checking auto-hide sets
            ' IsFixed to False, and unchecking it sets IsFixed to True.
            If chkAutoHideNavPnl.Checked Then
                NavPnlStatus.IsFixed = False
            Else
                NavPnlStatus.IsFixed = True
            End If

            MakeNavPanelDecisions()
        Catch ex As Exception
            HandleError(True, ex, "", "chkAutoHideNavPnl_CheckedChanged")
            Exit Sub
        End Try

    End Sub

    Private Sub chkUseMDITabs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseMDITabs.CheckedChanged

        Dim ckbx As DevComponents.DotNetBar.Controls.CheckBoxX

        If mInFormLoad Then Exit Sub

        Try
            ckbx = sender
            ' The same value goes to both the global settings and the window collection, and the
            ' menu tool status is then refreshed to reflect it.
            gVars.UseMDITabs = ckbx.Checked
            FL_Wind_Collection.UseMDITabs = ckbx.Checked

            UpdateToolStatus(TOOL_GROUP.Menu)

        Catch ex As Exception
            HandleError(True, ex, "", "chkUseMDITabs_CheckedChanged")
            Exit Sub
        End Try

    End Sub

    Private Sub chkSmartListOn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSmartListOn.CheckedChanged

    End Sub

    Private Sub chkDrawing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDrawing.CheckedChanged

    End Sub

    Private Sub chkRedline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRedline.CheckedChanged

    End Sub

    Private Sub chkXrefs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkXrefs.CheckedChanged

    End Sub

    Private Sub chkLink_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLink.CheckedChanged

    End Sub

    ''' <summary>
    ''' On hover, the button switches to the Office2007 style with a sandy-brown to navajo-white
    ''' background scheme. The paired MouseLeave handler undoes this only for unchecked buttons.
    ''' </summary>
    Private Sub btnOption_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOption7.MouseEnter, btnOption6.MouseEnter, btnOption5.MouseEnter, btnOption4.MouseEnter, btnOption3.MouseEnter, btnOption2.MouseEnter, btnOption1.MouseEnter

        Dim btn As ButtonX
        btn = sender

        Try
            btn.Style = eDotNetBarStyle.Office2007
            Dim myColorScheme As New ColorScheme
            myColorScheme.BarBackground = Color.SandyBrown
            myColorScheme.BarBackground2 = Color.NavajoWhite
            btn.ColorScheme = myColorScheme
        Catch ex As Exception
            HandleError(True, ex, "", "btnOption_MouseEnter")
            Exit Sub
        End Try

    End Sub

    Private Sub btnOption_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOption7.MouseLeave, btnOption6.MouseLeave, btnOption5.MouseLeave, btnOption4.MouseLeave, btnOption3.MouseLeave, btnOption2.MouseLeave, btnOption1.MouseLeave

        Dim btn As ButtonX
        btn = sender

        Try
            ' A checked button keeps the Office2007 look after the pointer leaves. An unchecked
            ' one goes back to the Office2000 style with a transparent background and checked
            ' border.
            If btn.Checked Then
                btn.Style = eDotNetBarStyle.Office2007

            Else
                Dim myColorScheme As New ColorScheme
                btn.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
                myColorScheme.BarBackground = Color.Transparent
                myColorScheme.ItemCheckedBorder = Color.Transparent
                btn.ColorScheme = myColorScheme
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "btnOption_MouseLeave")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' All nine page buttons share this handler, and ChangeOptionsPanel receives the clicked button
    ''' itself.
    ''' </summary>
    Private Sub btnOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpt8.Click, btnOpt7.Click, btnOpt6.Click, btnOpt5.Click, btnOpt4.Click, btnOpt3.Click, btnOpt2.Click, btnOpt1.Click, btnOpt9.Click
        ChangeOptionsPanel(sender)
    End Sub

    Private Sub btnBGExeptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBGExeptions.Click

        Dim bgFrm As frmBackgroundColor

        bgFrm = New frmBackgroundColor

        Try
            bgFrm.ShowDialog()
        Catch ex As Exception
            HandleError(True, ex, "", "btnBGExeptions_Click")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' When SetOptions returns False the form stays open, so the user can correct the values.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Not SetOptions() Then
            Exit Sub
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' SaveOptions runs only after SetOptions succeeds, so a rejected value is never saved and the
    ''' form stays open.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If Not SetOptions() Then
            Exit Sub
        Else
            SaveOptions()
            Me.Close()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try
            ' The PCP file is restored from the temporary copy only when all of these hold: a
            ' temporary copy was saved, UsePCP is 2 or 3, and the PCP path is non-empty and
            ' exists. The empty-path test comes before File.Exists, so File.Exists is not called
            ' with an empty path.
            If PCPsettings.TmpFileSaved AndAlso (PCPsettings.UsePCP = 2 Or PCPsettings.UsePCP = 3) And
                PCPsettings.PcpFile <> "" AndAlso IO.File.Exists(PCPsettings.PcpFile) Then

                ' The copy overwrites the current PCP file, and the temporary file is deleted only
                ' after the copy returns.
                IO.File.Copy(PCPsettings.TmpPcpFile, PCPsettings.PcpFile, True)
                IO.File.Delete(PCPsettings.TmpPcpFile)
            End If

            ' Sends the stored PCP mode and file path back to the channel configuration, then
            ' reverts the dynamic settings. Because Close is in Finally, the form closes even when
            ' any of these steps throws.
            FLAPI.SetFLConfig(gChannel, CHANNEL_CONFIG.SET_PCP_OPTIONS, PCPsettings.UsePCP, PCPsettings.PcpFile)

            DynamicSettings.RevertToPreviousSettings()

        Catch ex As Exception
            HandleError(True, ex, "", "btnCancel_Click")
        Finally
            Me.Close()
        End Try
    End Sub

    Private Sub btnSGBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSGBrowse.Click

        Dim FolderDlg As FolderBrowserDialog
        FolderDlg = New FolderBrowserDialog

        ' The dialog opens at the typed folder only when it exists. If the user cancels, the text
        ' box is left unchanged.
        If txtSmartGroups.Text <> "" Then
            If System.IO.Directory.Exists(txtSmartGroups.Text) Then
                FolderDlg.SelectedPath = txtSmartGroups.Text
            End If

        End If

        If FolderDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtSmartGroups.Text = FolderDlg.SelectedPath
        End If

    End Sub

    Private Sub chkStatusBarOn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStatusBarOn.CheckedChanged

        ' There is no mInFormLoad guard here, so the coordinates checkbox is enabled exactly when
        ' the status bar option is checked, whenever that value changes, including during load.
        chkShowCoords.Enabled = chkStatusBarOn.Checked

    End Sub

    Private Sub tbPickBox_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPickBox.Scroll

        ' The pick box preview is redrawn on every scroll step at the track bar's current value.
        DrawPickBox(tbPickBox.Value)

    End Sub

    Private Sub rdoUserUnits_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoUserUnits.CheckedChanged

        Try
            ' The multiplier box and its label are usable only when user units are selected.
            If rdoUserUnits.Checked Then
                txtMultiplier.Enabled = True
                Label18.Enabled = True
            Else
                txtMultiplier.Enabled = False
                Label18.Enabled = False
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "rdoUserUnits_CheckedChanged")
        End Try

    End Sub

    Private Sub btnCadFontPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCadFontPath.Click

        Dim path As String
        Dim i As Integer
        Dim found As Boolean

        found = False
        ' An empty result from GetPathFor adds nothing. Otherwise the path is added only if no
        ' existing entry matches it ignoring case: "c:\fonts" matches an existing "C:\FONTS", so
        ' no duplicate is added. The list items must be strings for the DirectCast below to
        ' succeed.
        path = GetPathFor("CadFontPath", "")

        If path <> "" Then
            For i = 0 To lstFontPath.Items.Count - 1
                If UCase(DirectCast(lstFontPath.Items(i), String)) = UCase(path) Then
                    found = True
                    Exit For
                End If
            Next

            If Not found Then
                lstFontPath.Items.Add(path)
            End If
        End If

    End Sub

    Private Sub btnDGNFontLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDGNFontLibrary.Click

        Dim fDlg As OpenFileDialog

        fDlg = New OpenFileDialog
        fDlg.Title = "Select a DGN Font Library:"
        fDlg.Filter = "All Files (*.*)|*.*"

        ' The dialog starts in the typed location only when that text names an existing directory.
        ' The chosen file name is stored upper-cased.
        If txtFontLibrary.Text <> "" Then
            If IO.Directory.Exists(txtFontLibrary.Text) Then
                fDlg.InitialDirectory = txtFontLibrary.Text
            End If
        End If

        If fDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFontLibrary.Text = UCase(fDlg.FileName)
        End If

    End Sub

    Private Sub btnXrefPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXrefPath.Click

        Dim path As String
        Dim i As Integer
        Dim found As Boolean

        found = False
        ' Uses the same rule as the CAD font path list: an empty result adds nothing, and entries
        ' that differ only in case count as duplicates.
        path = GetPathFor("XrefPath", "")

        If path <> "" Then
            For i = 0 To lstXrefPath.Items.Count - 1
                If UCase(DirectCast(lstXrefPath.Items(i), String)) = UCase(path) Then
                    found = True
                    Exit For
                End If
            Next

            If Not found Then
                lstXrefPath.Items.Add(path)
            End If
        End If

    End Sub

    Private Sub btnFLPCPSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFLPCPSettings.Click
        FLPCPSettingsDialog()
    End Sub


#Region "CAD STAMPS AND HEADERS"

    ''' <summary>
    ''' Each button appends its bracketed token to the end of the stamp text, since AppendText adds
    ''' at the end whatever the caret position. A name not listed appends an empty string.
    ''' </summary>
    Private Sub btnSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSV_WinUser.Click, btnSV_Time.Click, btnSV_Return.Click, btnSV_Path.Click, btnSV_FLuser.Click, btnSV_FileName.Click, btnSV_Date.Click

        Dim btnX As ButtonItem
        Dim tmp As String

        btnX = sender
        tmp = ""

        Select Case btnX.Name
            Case "btnSV_Date"
                tmp = "[Date]"
            Case "btnSV_Time"
                tmp = "[Time]"
            Case "btnSV_Path"
                tmp = "[Path]"
            Case "btnSV_FileName"
                tmp = "[Filename]"
            Case "btnSV_FLuser"
                tmp = "[FLUserName]"
            Case "btnSV_WinUser"
                tmp = "[WinUserName]"
            Case "btnSV_Return"
                tmp = "[Return]"
        End Select

        txtStamp.AppendText(tmp)

    End Sub

#End Region

#Region "PRINTING"

    ''' <summary>
    ''' Tag holds the stamp that was being edited before this change. The editor's current text,
    ''' font name and transparency are assigned to that stamp first, and then the newly selected
    ''' stamp's values are loaded into the editor. Tag is then pointed at the new stamp so the next
    ''' change writes back to it. The first time through, Tag is Nothing and only the loading half
    ''' runs.
    ''' </summary>
    Private Sub cboStampPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStampPosition.SelectedIndexChanged

        Dim ps As PRINT_STAMP
        Try
            If cboStampPosition.Tag IsNot Nothing Then
                ps = CType(cboStampPosition.Tag, PRINT_STAMP)
                ps.Text = txtStamp.Text
                ps.FontName = txtStampFont.Text
                ps.Transparent = rdoTransparent.Checked
            End If

            If cboStampPosition.SelectedItem IsNot Nothing Then
                ps = CType(cboStampPosition.SelectedItem, PRINT_STAMP)

                txtStamp.Text = ps.Text
                txtStampFont.Text = ps.FontName
                rdoTransparent.Checked = ps.Transparent
                ' The opaque option is set as the inverse of transparency, so exactly one of the
                ' two is checked.
                If rdoTransparent.Checked Then
                    rdoOpaque.Checked = False
                Else
                    rdoOpaque.Checked = True
                End If

                cboStampPosition.Tag = ps
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "cboStampPosition_SelectedIndexChanged")
        End Try

    End Sub

    Private Sub cboStampPosition_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStampPosition.SelectedValueChanged

    End Sub

    Private Sub btnStampFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStampFont.Click

        Dim fontdlg As FontSelectionForm
        Dim ps As PRINT_STAMP

        Try
            fontdlg = New FontSelectionForm
            ' The font dialog opens preset to the selected stamp's current font when it has one.
            ' On OK, the stamp receives the chosen font and the text box shows only that font's
            ' family name.
            ps = cboStampPosition.SelectedItem
            If ps.MyFont IsNot Nothing Then
                fontdlg.SelectedFont = ps.MyFont
            End If

            If fontdlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ps.MyFont = fontdlg.SelectedFont
                txtStampFont.Text = fontdlg.SelectedFont.FontFamily.Name
            End If
            fontdlg.Close()
        Catch ex As Exception
            HandleError(True, ex, "", "btnStampFont_Click")
        End Try

    End Sub

#End Region

End Class
