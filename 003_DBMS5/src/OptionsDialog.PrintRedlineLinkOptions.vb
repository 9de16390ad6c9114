' Handles the PCP, redline, link, right-click, font, xref and print-stamp pages of the options
' dialog, mostly by enabling and disabling controls and filling path text boxes from file and
' folder pickers. The PCP options work as a group. Each option handler sets which controls are
' enabled and checks whether the current path suits that option. If it does not, the handler opens
' a picker. If the picker is cancelled, the handler re-checks the option held in
' PCPsettings.LastSelectedOption. Choosing FL.PCP passes the path to FLAPI through
' FLPCPSettingsDialog, which first backs up the existing file once. DYNAMIC_SETTINGS saves display
' globals so they can be restored, and RecreateToolbars rebuilds the main form's toolbars.
Option Explicit On 

Imports System.IO
Imports System.Data.OleDb
Imports PictureDBLibrary
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Byte-backed, with members starting at 1, so a zero value matches no named member.
    ''' </summary>
    Private Enum Path_Type As Byte
        PathOnly = 1
        PathAndFilename = 2
    End Enum

    ' Create a struct to hold PCP settings
    Private Structure PCP_SETTINGS
        ''' <summary>
        ''' Compared with 2 in FLPCPSettingsDialog to decide whether the FL.PCP path already in use
        ''' needs a backup copy.
        ''' </summary>
        Public UsePCP As Integer
        Public PcpFile As String
        ''' <summary>
        ''' Destination of the one-time backup copy that FLPCPSettingsDialog makes before FLAPI
        ''' edits the current FL.PCP.
        ''' </summary>
        Public TmpPcpFile As String
        ''' <summary>
        ''' Set after the backup is made, so later calls do not copy again over the first, untouched
        ''' copy.
        ''' </summary>
        Public TmpFileSaved As Boolean
        ''' <summary>
        ''' The PCP option that was last accepted. A handler whose picker is cancelled sets Checked
        ''' on it, which moves the selection back and runs that option's own CheckedChanged handler.
        ''' </summary>
        Public LastSelectedOption As CheckBoxX
    End Structure


#Region "PCP Options"
    ''' <summary>
    ''' Selecting the CTB option disables the pen width and enables the file box and browse button.
    ''' It prompts for a CTB file only when the box is empty or holds a .pcp path, so a CTB path
    ''' already in the box is kept.
    ''' </summary>
    Private Sub rdoACADCTB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoACADCTB.CheckedChanged

        Try
            If rdoACADCTB.Checked = True Then

                Label34.Enabled = False
                Label35.Enabled = False
                txtPenWidth.Enabled = False

                txtPCPFile.Enabled = True
                btnPCPFile.Enabled = True
                btnFLPCPSettings.Enabled = False

                ' While InGetSettings is True, only the enabled states are applied: no picker
                ' opens and LastSelectedOption is left as it is.
                If InGetSettings = True Then Exit Sub

                If txtPCPFile.Text = "" Or LCase$(Path.GetExtension(txtPCPFile.Text)) = ".pcp" Then
                    Dim xfer As New Windows.Forms.OpenFileDialog

                    xfer.Title = "Select an ACAD CTB file:"
                    xfer.Filter = "AutoCAD CTB File (*.ctb)|*.ctb"
                    If xfer.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Uppercased to match txtPath_Leave, so the later case-sensitive string
                        ' comparisons see the same form.
                        txtPCPFile.Text = UCase$(xfer.FileName)
                        PCPsettings.LastSelectedOption = rdoACADCTB
                    Else
                        ' Cancel moves the selection back to the previous option instead of
                        ' leaving CTB checked with an unsuitable file.
                        PCPsettings.LastSelectedOption.Checked = True
                    End If
                Else
                    PCPsettings.LastSelectedOption = rdoACADCTB
                End If

            End If

        Catch ex As Exception
            HandleError(True, ex, "", "rdoACADPCP_CheckedChanged")

        End Try
    End Sub

    ''' <summary>
    ''' The FL.PCP option asks for a folder rather than a file, because the file name is always
    ''' FL.PCP. It opens the FLAPI settings once a folder is chosen.
    ''' </summary>
    Private Sub rdoFLPCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFLPCP.CheckedChanged
        Try
            If rdoFLPCP.Checked = True Then

                Label34.Enabled = False
                Label35.Enabled = False
                txtPenWidth.Enabled = False

                txtPCPFile.Enabled = True
                btnPCPFile.Enabled = True
                btnFLPCPSettings.Enabled = True

                If InGetSettings = True Then Exit Sub

                ' Prompts when the box is empty, the file is missing, the file is a CTB, or the
                ' name is anything other than FL.PCP. For example, an existing C:\CAD\PLOT.PCP
                ' still prompts because its name is not fl.pcp.
                If txtPCPFile.Text = "" Or _
                    File.Exists(txtPCPFile.Text) = False Or _
                    LCase$(Path.GetExtension(txtPCPFile.Text)) = ".ctb" Or _
                    LCase$(Path.GetFileName(txtPCPFile.Text)) <> "fl.pcp" Then

                    Dim xfer As New Windows.Forms.FolderBrowserDialog

                    xfer.Description = "Select a Folder that contains an FL.PCP or where you would like to create one:"
                    If xfer.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Avoids a doubled separator: a folder of C:\ gives C:\FL.PCP, and C:\CAD
                        ' gives C:\CAD\FL.PCP.
                        If xfer.SelectedPath.EndsWith("\") Then
                            txtPCPFile.Text = UCase$(xfer.SelectedPath + "FL.PCP")
                        Else
                            txtPCPFile.Text = UCase$(xfer.SelectedPath + "\FL.PCP")
                        End If
                        ' Runs before LastSelectedOption is updated. If it throws, the exception
                        ' is caught inside it, so the update below still runs.
                        FLPCPSettingsDialog()
                        PCPsettings.LastSelectedOption = rdoFLPCP
                    Else
                        PCPsettings.LastSelectedOption.Checked = True
                    End If

                Else
                    PCPsettings.LastSelectedOption = rdoFLPCP
                End If
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "rdoFLPCP_CheckedChanged")

        End Try
    End Sub

    ''' <summary>
    ''' Makes sure there is an FL.PCP path, backs up the FL.PCP currently in use the first time it
    ''' is about to be edited, and then hands the path to FLAPI.
    ''' </summary>
    Private Sub FLPCPSettingsDialog()
        Try
            ' With no path yet, falls back to FL.PCP in the application settings folder. The
            ' folder text is joined directly with the file name.
            If txtPCPFile.Text = "" Then
                txtPCPFile.Text = UCase$(gVars.AppSettingsFolder) & "FL.PCP"
            End If

            If PCPsettings.TmpFileSaved = False Then
                ' The backup happens only when FL.PCP mode was the saved mode and the saved path,
                ' uppercased, equals the box text. The box is already uppercase, so c:\x\fl.pcp
                ' saved and C:\X\FL.PCP shown count as a match.
                If PCPsettings.UsePCP = 2 And UCase$(PCPsettings.PcpFile) = txtPCPFile.Text Then
                    If File.Exists(PCPsettings.PcpFile) Then
                        ' File.Copy without overwrite throws if TmpPcpFile already exists. The
                        ' exception reaches the Catch below, and TmpFileSaved stays False.
                        File.Copy(txtPCPFile.Text, PCPsettings.TmpPcpFile)
                        PCPsettings.TmpFileSaved = True
                    End If
                End If
            End If

            ' The path is passed to FLAPI on gChannel first, then the second configuration call
            ' follows with an empty string. The numeric codes are FLAPI's own.
            DBMS_Main.FLAPI.SetFLConfig(gChannel, 25, 2, txtPCPFile.Text)
            DBMS_Main.FLAPI.SetFLConfig(gChannel, 36, 0, "")

        Catch ex As Exception
            HandleError(True, ex, "", "FLPCPSettingsDialog")

        End Try
    End Sub


    ''' <summary>
    ''' No PCP enables the pen-width entry and disables all file controls. No file is needed, so
    ''' this option is accepted at once, even while InGetSettings is set.
    ''' </summary>
    Private Sub rdoNoPCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNoPCP.CheckedChanged
        Try
            If rdoNoPCP.Checked = True Then

                Label34.Enabled = True
                Label35.Enabled = True
                txtPenWidth.Enabled = True

                txtPCPFile.Enabled = False
                btnPCPFile.Enabled = False
                btnFLPCPSettings.Enabled = False

                PCPsettings.LastSelectedOption = rdoNoPCP
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "rdoNoPCP_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Selecting the ACAD PCP option prompts when the box is empty or holds an FL.PCP or CTB path,
    ''' because neither may serve as an ACAD PCP.
    ''' </summary>
    Private Sub rdoACADPCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoACADPCP.CheckedChanged
        Try
            If rdoACADPCP.Checked = True Then

                Label34.Enabled = False
                Label35.Enabled = False
                txtPenWidth.Enabled = False

                txtPCPFile.Enabled = True
                btnPCPFile.Enabled = True
                btnFLPCPSettings.Enabled = False

                If InGetSettings = True Then Exit Sub

                If txtPCPFile.Text = "" Or LCase$(Path.GetFileName(txtPCPFile.Text)) = "fl.pcp" Or LCase$(Path.GetExtension(txtPCPFile.Text)) = ".ctb" Then
                    Dim xfer As New Windows.Forms.OpenFileDialog
                    xfer.Title = "Select an ACAD PCP file:"
                    xfer.Filter = "AutoCAD PCP File (*.pcp)|*.pcp"
                    If xfer.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The *.pcp filter still lets FL.PCP be picked, so that name is refused
                        ' here and the selection goes back to the previous option.
                        If LCase$(Path.GetFileName(xfer.FileName)) = "fl.pcp" Then
                            MsgboxA("You cannot select an FL.PCP file for use as an ACAD PCP.")
                            PCPsettings.LastSelectedOption.Checked = True
                        Else
                            txtPCPFile.Text = UCase$(xfer.FileName)
                            PCPsettings.LastSelectedOption = rdoACADPCP
                        End If
                    Else
                        PCPsettings.LastSelectedOption.Checked = True
                    End If
                Else
                    PCPsettings.LastSelectedOption = rdoACADPCP
                End If
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "rdoACADPCP_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The browse button reuses the picker that matches the checked option. Unlike the option
    ''' handlers, it never moves the selection back: a rejected or cancelled choice leaves the box
    ''' unchanged.
    ''' </summary>
    Private Sub btnPCPFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPCPFile.Click
        Try
            Dim xfer As New Windows.Forms.OpenFileDialog

            If rdoACADPCP.Checked = True Then
                xfer.Title = "Select an ACAD PCP file:"
                xfer.Filter = "AutoCAD PCP File (*.pcp)|*.pcp"
                ' Opens the picker in the folder of the current path when there is one.
                If txtPCPFile.Text <> "" Then xfer.InitialDirectory = Path.GetDirectoryName(txtPCPFile.Text)
                If xfer.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If LCase$(Path.GetFileName(xfer.FileName)) = "fl.pcp" Then
                        MsgboxA("You cannot select an FL.PCP file for use as an ACAD PCP.")
                    ElseIf LCase$(Path.GetExtension(xfer.FileName)) = ".ctb" Then
                        MsgboxA("You cannot select a CTB file for use as an ACAD PCP.")
                    Else
                        txtPCPFile.Text = UCase$(xfer.FileName)
                    End If
                End If

            ElseIf rdoFLPCP.Checked = True Then
                Dim flx As New Windows.Forms.FolderBrowserDialog

                ' Starts the folder browser at the current FL.PCP's folder. For C:\CAD\FL.PCP that
                ' is C:\CAD.
                If txtPCPFile.Text <> "" Then flx.SelectedPath = Path.GetDirectoryName(txtPCPFile.Text)
                flx.Description = "Select a Folder that contains an FL.PCP or where you would like to create one:"
                If flx.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If flx.SelectedPath.EndsWith("\") Then
                        txtPCPFile.Text = UCase$(flx.SelectedPath & "FL.PCP")
                    Else
                        txtPCPFile.Text = UCase$(flx.SelectedPath & "\FL.PCP")
                    End If
                    FLPCPSettingsDialog()
                End If

            Else
                xfer.Title = "Select an ACAD CTB file:"
                xfer.Filter = "AutoCAD CTB File (*.ctb)|*.ctb"
                If txtPCPFile.Text <> "" Then xfer.InitialDirectory = Path.GetDirectoryName(txtPCPFile.Text)
                If xfer.ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtPCPFile.Text = UCase$(xfer.FileName)
                End If
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "btnPCPFile_Click")
        End Try
    End Sub

#End Region


#Region "Redline Options"
    Private Sub btnRedFileFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedFileFolder.Click
        ' Passes a key and the current text to GetPathFor and replaces the box text with whatever
        ' it returns.
        txtRedFileFolder.Text = GetPathFor("RedFilePath", txtRedFileFolder.Text)
    End Sub

    Private Sub btnRedOptionsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedOptionsFolder.Click
        txtRedOptionsFolder.Text = GetPathFor("RedOptionsPath", txtRedOptionsFolder.Text)
    End Sub

    Private Sub btnDefaultRedSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefaultRedSymbol.Click
        ' Same pattern as the folder buttons, but for a single file, through GetFileFor.
        txtDefaultRedSymbol.Text = GetFileFor("RedSymbolPath", txtDefaultRedSymbol.Text)
    End Sub
#End Region

#Region "Link Options"

    Private Sub btnLinkFileFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLinkFileFolder.Click
        txtLinkFileFolder.Text = GetPathFor("LinkFilePath", txtLinkFileFolder.Text)
    End Sub

    Private Sub btnDefaultLinkSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefaultLinkSymbol.Click
        txtDefaultLinkSymbol.Text = GetFileFor("LinkSymbolPath", txtDefaultLinkSymbol.Text)
    End Sub

#End Region

    ''' <summary>
    ''' Opens the right-click menu editor on TempContextMenu. Only when the editor returns OK is its
    ''' menu assigned back, so Cancel leaves TempContextMenu as it was.
    ''' </summary>
    Private Sub btnConfigureRightClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigureRightClick.Click
        Dim RightForm As New RightClickForm
        Try
            RightForm.RightClickMenu = TempContextMenu

            If RightForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                TempContextMenu = RightForm.RightClickMenu
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "btnConfigureRightClick_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The three right-click handlers act only on the box being checked, so the box being unchecked
    ''' in the same change does nothing. None disables both the command list and the menu button.
    ''' </summary>
    Private Sub chkRightClickNone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRightClickNone.CheckedChanged
        Try
            If chkRightClickNone.Checked = True Then
                cboRightClick.Enabled = False
                btnConfigureRightClick.Enabled = False
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "chkRightClickNone_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Command mode enables only the command combo box.
    ''' </summary>
    Private Sub chkRightClickCmd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRightClickCmd.CheckedChanged
        Try
            If chkRightClickCmd.Checked = True Then
                cboRightClick.Enabled = True
                btnConfigureRightClick.Enabled = False
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "chkRightClickCmd_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Menu mode enables only the configure button, which opens the editor above.
    ''' </summary>
    Private Sub chkRightClickMenu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRightClickMenu.CheckedChanged
        Try
            If chkRightClickMenu.Checked = True Then
                cboRightClick.Enabled = False
                btnConfigureRightClick.Enabled = True
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "chkRightClickMenu_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Uppercases every path box when it loses focus. The PCP code builds and compares paths in
    ''' upper case, and this keeps hand-typed paths consistent with that.
    ''' </summary>
    Private Sub txtPath_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtSmartGroups.Leave, _
        txtFontLibrary.Leave, _
        txtPCPFile.Leave, _
        txtRedFileFolder.Leave, _
        txtRedOptionsFolder.Leave, _
        txtDefaultRedSymbol.Leave, _
        txtLinkFileFolder.Leave, _
        txtDefaultLinkSymbol.Leave

        Dim xfer As TextBox = CType(sender, TextBoxX)
        xfer.Text = UCase$(xfer.Text)
    End Sub

    ''' <summary>
    ''' Remove is available only while an item is selected. SelectedIndex is -1 when nothing is
    ''' selected.
    ''' </summary>
    Private Sub lstFontPath_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFontPath.SelectedIndexChanged
        If lstFontPath.SelectedIndex > -1 Then
            btnRemoveFontPath.Enabled = True
        Else
            btnRemoveFontPath.Enabled = False
        End If
    End Sub

    Private Sub btnRemoveFontPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFontPath.Click
        If lstFontPath.SelectedIndex > -1 Then
            lstFontPath.Items.RemoveAt(lstFontPath.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Draws a one-pixel frame just outside each path list. A list at Left 10 and Width 100 covers
    ''' x 10 to 109. The rectangle starts at 9 with width 101, so its edges fall on x 9 and x 110,
    ''' one pixel outside on each side.
    ''' </summary>
    Private Sub pnlAccuracy_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlAccuracy.Paint

        Try
            e.Graphics.DrawRectangle(Pens.CornflowerBlue, lstFontPath.Left - 1, lstFontPath.Top - 1, lstFontPath.Width + 1, lstFontPath.Height + 1)
            e.Graphics.DrawRectangle(Pens.CornflowerBlue, lstXrefPath.Left - 1, lstXrefPath.Top - 1, lstXrefPath.Width + 1, lstXrefPath.Height + 1)

        Catch ex As Exception
            HandleError(True, ex, "", "pnlAccuracy_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected xref path. It is guarded the same way as the font path remove button.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveXrefPath.Click
        If lstXrefPath.SelectedIndex > -1 Then
            lstXrefPath.Items.RemoveAt(lstXrefPath.SelectedIndex)
        End If
    End Sub

    Private Sub lstXrefPath_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstXrefPath.SelectedIndexChanged
        If lstXrefPath.SelectedIndex > -1 Then
            btnRemoveXrefPath.Enabled = True
        Else
            btnRemoveXrefPath.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The font list, font library box and their buttons follow this checkbox. On enable, Remove is
    ''' set again from the current selection, so it does not turn on with nothing selected.
    ''' </summary>
    Private Sub chkUseCadFonts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseCadFonts.CheckedChanged
        If chkUseCadFonts.Checked = True Then
            lstFontPath.Enabled = True
            btnCadFontPath.Enabled = True
            txtFontLibrary.Enabled = True
            btnDGNFontLibrary.Enabled = True

            If lstFontPath.SelectedIndex > -1 Then
                btnRemoveFontPath.Enabled = True
            Else
                btnRemoveFontPath.Enabled = False
            End If
        Else
            lstFontPath.Enabled = False
            btnRemoveFontPath.Enabled = False
            btnCadFontPath.Enabled = False
            txtFontLibrary.Enabled = False
            btnDGNFontLibrary.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Whenever the wheel turns over the form, focus moves to pnlContainer, so later wheel input
    ''' goes to that container rather than to whichever control last had focus.
    ''' </summary>
    Private Sub OptionsDialog_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        pnlContainer.Focus()
    End Sub

    Private Sub btnLayerConfigFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLayerConfigFolder.Click
        txtLayerConfigFolder.Text = GetPathFor("LayerConfigFolder", txtLayerConfigFolder.Text)
    End Sub

    ''' <summary>
    ''' PRINT_STAMP is a class, so xfer refers to the object held in the combo box, and setting
    ''' FontName changes that stored stamp directly. The Count check skips the update when the combo
    ''' box is empty.
    ''' </summary>
    Private Sub txtStampFont_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStampFont.TextChanged
        If cboStampPosition.Items.Count <> 0 Then
            Dim xfer As PRINT_STAMP = cboStampPosition.SelectedItem
            xfer.FontName = txtStampFont.Text
        End If
    End Sub

    ''' <summary>
    ''' Only the button being checked writes its value, so each pair of opposite changes stores the
    ''' value once.
    ''' </summary>
    Private Sub rdoTransparent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTransparent.CheckedChanged
        If cboStampPosition.Items.Count <> 0 Then
            If rdoTransparent.Checked = True Then
                Dim xfer As PRINT_STAMP = cboStampPosition.SelectedItem
                xfer.Transparent = True
            End If
        End If
    End Sub

    Private Sub rdoOpaque_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOpaque.CheckedChanged
        If cboStampPosition.Items.Count <> 0 Then
            If rdoOpaque.Checked = True Then
                Dim xfer As PRINT_STAMP = cboStampPosition.SelectedItem
                xfer.Transparent = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stamp text is stored on leave, not on every keystroke. A stamp with text shows "(Has Stamp)"
    ''' through ToString.
    ''' </summary>
    Private Sub txtStamp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStamp.Leave
        If cboStampPosition.Items.Count <> 0 Then
            Dim xfer As PRINT_STAMP = cboStampPosition.SelectedItem
            xfer.Text = txtStamp.Text
        End If
    End Sub

    ''' <summary>
    ''' Each chkUse handler below enables or disables its own text box and browse button together.
    ''' </summary>
    Private Sub chkUseRedFileFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRedFileFolder.CheckedChanged
        If chkUseRedFileFolder.Checked = True Then
            txtRedFileFolder.Enabled = True
            btnRedFileFolder.Enabled = True
        Else
            txtRedFileFolder.Enabled = False
            btnRedFileFolder.Enabled = False
        End If
    End Sub

    Private Sub chkUseRedOptionsFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRedOptionsFolder.CheckedChanged
        If chkUseRedOptionsFolder.Checked = True Then
            txtRedOptionsFolder.Enabled = True
            btnRedOptionsFolder.Enabled = True
        Else
            txtRedOptionsFolder.Enabled = False
            btnRedOptionsFolder.Enabled = False
        End If
    End Sub

    Private Sub chkUseDefaultRedSymbol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDefaultRedSymbol.CheckedChanged
        If chkUseDefaultRedSymbol.Checked = True Then
            txtDefaultRedSymbol.Enabled = True
            btnDefaultRedSymbol.Enabled = True
        Else
            txtDefaultRedSymbol.Enabled = False
            btnDefaultRedSymbol.Enabled = False
        End If
    End Sub

    Private Sub chkUseLinkFileFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseLinkFileFolder.CheckedChanged
        If chkUseLinkFileFolder.Checked = True Then
            txtLinkFileFolder.Enabled = True
            btnLinkFileFolder.Enabled = True
        Else
            txtLinkFileFolder.Enabled = False
            btnLinkFileFolder.Enabled = False
        End If
    End Sub

    Private Sub chkUseDefaultLinkSymbol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDefaultLinkSymbol.CheckedChanged
        If chkUseDefaultLinkSymbol.Checked = True Then
            txtDefaultLinkSymbol.Enabled = True
            btnDefaultLinkSymbol.Enabled = True
        Else
            txtDefaultLinkSymbol.Enabled = False
            btnDefaultLinkSymbol.Enabled = False
        End If
    End Sub

#Region "Settings used to change the background color and redraw if"

    ''' <summary>
    ''' Holds the display settings that the dialog can change while it is open, so they can be put
    ''' back. Create it before any change is made, because the constructor records the current
    ''' global values.
    ''' </summary>
    Private Class DYNAMIC_SETTINGS

        Private mBackgroundColor As System.Drawing.Color
        Private mUseNavPanel As Boolean
        Private mNavPnlIsFixed As Boolean
        Private mUseMDITabs As Boolean

        Public Sub New()
            mBackgroundColor = gVars.BGColor
            mUseNavPanel = gVars.UseNavPanel
            mNavPnlIsFixed = NavPnlStatus.IsFixed
            mUseMDITabs = FL_Wind_Collection.UseMDITabs
        End Sub

        ''' <summary>
        ''' Restores only the values that differ from the saved ones, so each refresh runs only when
        ''' needed. A change in navigation panel use and a change in the fixed state together still
        ''' cause one MakeNavPanelDecisions call.
        ''' </summary>
        Public Sub RevertToPreviousSettings()

            Dim UpdateNavPanel As Boolean = False

            ' Check for a change in the background color value
            If mBackgroundColor.Equals(gVars.BGColor) = False Then
                gVars.BGColor = mBackgroundColor
                ' Writing gVars.BGColor does not redraw by itself, so the colour is applied
                ' through SetFLBackgroundColor.
                SetFLBackgroundColor()
            End If

            ' Nav Panel Position Change
            If gVars.UseNavPanel <> mUseNavPanel Then
                gVars.UseNavPanel = mUseNavPanel
                UpdateNavPanel = True
            End If

            ' Nav Panel Visibility Change
            If NavPnlStatus.IsFixed <> mNavPnlIsFixed Then
                NavPnlStatus.IsFixed = mNavPnlIsFixed
                UpdateNavPanel = True
            End If

            If UpdateNavPanel = True Then
                NavPanel.MakeNavPanelDecisions()
            End If

            ' Update MDI Tabs
            If FL_Wind_Collection.UseMDITabs <> mUseMDITabs Then
                FL_Wind_Collection.UseMDITabs = mUseMDITabs
                ' Refreshes the menu tool group after the tabs setting changes.
                Tools.UpdateToolStatus(TOOL_GROUP.Menu)
            End If
        End Sub
    End Class
#End Region

#Region "Class to handle the print stamp"
    ''' <summary>
    ''' One print stamp slot, held as an item of cboStampPosition. Position runs from 1 to 6 and
    ''' picks a corner or centre at the top or bottom.
    ''' </summary>
    Private Class PRINT_STAMP

        Public Position As Integer
        Public Transparent As Boolean
        Public FontName As String = ""
        Public FontStyle As Integer = 0
        ''' <summary>
        ''' A string, unlike the integer FontStyle.
        ''' </summary>
        Public OldFontStyle As String = ""
        Public FontSize As Integer
        Public MyFont As Font
        Public Text As String = ""

        Public Sub New(ByVal Location As Integer)
            Position = Location
            ' New stamps start transparent.
            Transparent = True

        End Sub

        ''' <summary>
        ''' Provides the combo box text. Position 4 with Text "DRAFT" shows "Lower Left (Has
        ''' Stamp)". A Position outside 1 to 6 gives an empty label, or just " (Has Stamp)" when
        ''' there is text.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim sSection As String = ""

            Select Case Position
                Case 1
                    sSection = "Upper Left"
                Case 2
                    sSection = "Upper Center"
                Case 3
                    sSection = "Upper Right"
                Case 4
                    sSection = "Lower Left"
                Case 5
                    sSection = "Lower Center"
                Case 6
                    sSection = "Lower Right"
            End Select

            If Text <> "" Then
                sSection = sSection + " (Has Stamp)"
            End If

            Return sSection
        End Function

    End Class

#End Region

#Region "Use Smart Toolbar versus UserConfig.xml toolbars"
    ''' <summary>
    ''' Deletes the saved toolbar file if there is one, then rebuilds the toolbars. The rebuild also
    ''' runs after a failed delete; the message only reports the failure.
    ''' </summary>
    Private Sub btnRemoveToolbarSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveToolbarSettings.Click
        If File.Exists(gVars.AppSettingsFolder & "FLDBMS5_Tools.dat") Then
            Try
                File.Delete(gVars.AppSettingsFolder & "FLDBMS5_Tools.dat")
            Catch ex As Exception
                MsgboxA("Could not remove the toolbar DAT file!")
            End Try
        End If

        RecreateToolbars()
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the redline, link, function and data toolbars on frmMain.
    ''' </summary>
    Private Sub RecreateToolbars()
        Dim idx As Integer

        ' Counts down from the last index so that removing an item never moves an index the loop
        ' has yet to reach.
        For idx = frmMain.RedlineBar.Items.Count - 1 To 0 Step -1
            frmMain.RedlineBar.Items.Remove(idx)
        Next

        For idx = frmMain.LinkBar.Items.Count - 1 To 0 Step -1
            frmMain.LinkBar.Items.Remove(idx)
        Next

        For idx = frmMain.FunctionBar.Items.Count - 1 To 0 Step -1
            frmMain.FunctionBar.Items.Remove(idx)
        Next

        Tools.CreateRedlineToolbar()
        Tools.CreateLinkToolbar()
        Tools.CreateFunctionToolbar()

        ' The data toolbar is cleared and rebuilt after the other three have been created.
        For idx = frmMain.DataBar.Items.Count - 1 To 0 Step -1
            frmMain.DataBar.Items.Remove(idx)
        Next

        Tools.CreateDataToolbar()
    End Sub
#End Region

End Class
