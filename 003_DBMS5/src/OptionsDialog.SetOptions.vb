' Copies the dialog's control values into the running viewer and the program's saved settings, and
' returns True only when every step finishes. Most values go to the display engine through
' FLAPI.SetFLConfig or FLAPI.SendFLCommand on gChannel, some are stored through FLUser, and the
' rest go to gVars and shared objects such as the status bar, GroupsObj and RightClickContextObj.
' Paths and numbers are checked in the order the sections appear, and the first bad entry shows a
' message and leaves the function with False. Settings from earlier sections stay applied when
' that happens. After the dialog's own settings, Data_SetOptions and DBMS_SetOptions run, and the
' tool status is refreshed.
Partial Public Class OptionsDialog
  Inherits System.Windows.Forms.Form

  Private Function SetOptions() As Boolean

    Dim i As Integer, iStatus As Integer, ReturnVal As Boolean

    ReturnVal = True

    ' The result variable starts as False, and only the final assignment sets it to True. So an
    ' early Exit Function or an exception reported by the Catch block returns False to the caller.
    Try

      'save stamping settings
      If cboStampPosition.SelectedItem IsNot Nothing Then
        Dim PrintStampObj As PRINT_STAMP
        PrintStampObj = CType(cboStampPosition.SelectedItem, PRINT_STAMP)
        ' The stamp's text, font name and transparency are changed only when the stamp text is not
        ' empty. A blank entry leaves the selected position's earlier values as they were.
        If txtStamp.Text <> "" Then
          PrintStampObj.Text = txtStamp.Text
          PrintStampObj.FontName = txtStampFont.Text
          PrintStampObj.Transparent = rdoTransparent.Checked
        End If
      End If


      If chkPromptForMissingFiles.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.MISSING_FILE_NAME_PROMPT, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.MISSING_FILE_NAME_PROMPT, 0, "")
      End If


      'set max tile size
      If txtMaxTileSize.Text <> "" Then
        ' CInt throws on text that is not a number, so an entry like "abc" goes to the Catch block
        ' instead of showing a validation message.
        iStatus = CInt(txtMaxTileSize.Text)
        FLAPI.SetFLConfig(gChannel, FLCGS.MAX_TILE_SIZE, iStatus, "")
      End If


      'set PCP/CTB options
      Dim dblVal As Double
      If rdoNoPCP.Checked = True Then
        PCPsettings.UsePCP = 0
        PCPsettings.PcpFile = ""
        ' Val reads only the leading number and gives 0 for text without one. Negative values and
        ' values above 1 are rejected here; 0, which the dialog shows for an unset width, is kept.
        dblVal = Microsoft.VisualBasic.Val((Me.txtPenWidth.Text))
        If dblVal < 0 Or dblVal > 1 Then
          MsgboxA("The pen width must be between .001 and 1!")
          SetOptions = False
          Exit Function
        End If
        ' The engine takes the width in thousandths, truncated by Int. For example, 0.5 becomes
        ' 500, and 0.0015 becomes 1.5 and is sent as 1.
        dblVal = dblVal * 1000
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_PEN_WIDTH_VECTOR, CInt(Int(dblVal)), "")
      Else
        ' The existence check is skipped for an empty path, so an empty PCP/CTB file name is
        ' accepted and sent as is.
        If txtPCPFile.Text <> "" Then
          If VerifyPath(txtPCPFile.Text, Path_Type.PathAndFilename) = False Then
            MsgBox("Your entry for the PCP/CTB Path does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
            SetOptions = False
            Exit Function
          End If
        End If
        PCPsettings.PcpFile = txtPCPFile.Text
        ' The pen mode codes are: 0 for none, 1 for the AutoCAD PCP option, 2 for the FastLook PCP
        ' option and 3 for CTB. Extensions are compared in lower case, so "Plot.CTB" under either
        ' PCP option still switches the mode to 3.
        If rdoACADPCP.Checked = True Then
          PCPsettings.UsePCP = 1
          If LCase$(System.IO.Path.GetExtension(PCPsettings.PcpFile)) = ".ctb" Then
            PCPsettings.UsePCP = 3
          End If
        ElseIf rdoFLPCP.Checked = True Then
          PCPsettings.UsePCP = 2
          If LCase$(System.IO.Path.GetExtension(PCPsettings.PcpFile)) = ".ctb" Then
            PCPsettings.UsePCP = 3
          End If
        ElseIf rdoACADCTB.Checked Then
          PCPsettings.UsePCP = 3
          ' Under the CTB option, only a ".pcp" extension is rejected; any other extension, or
          ' none, is accepted as mode 3.
          If LCase$(System.IO.Path.GetExtension(PCPsettings.PcpFile)) = ".pcp" Then
            MsgBox("You cannot use a PCP file when electing to use a CTB!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
            SetOptions = False
            Exit Function
          End If
        End If
      End If

      ' This line is reached after any of the three branches. It sends the mode in the integer
      ' argument and the file path in the string argument.
      FLAPI.SetFLConfig(gChannel, FLCGS.PEN_SETTINGS_FILE, CInt(PCPsettings.UsePCP), PCPsettings.PcpFile)

      'mail options
      FLUser.WriteString("MailTo", txtTo.Text)
      FLUser.WriteString("MailCc", txtCC.Text)
      FLUser.WriteString("MailSubj", txtSubject.Text)
      FLUser.WriteString("MailNote", EncodeReturns(txtNote.Text))

      ' ValidateDirectories is stored as the text "1" or "0", not as an integer.
      If chkVerifyPaths.Checked = True Then
        FLUser.WriteString("ValidateDirectories", CStr(1))
      Else
        FLUser.WriteString("ValidateDirectories", CStr(0))
      End If

      gVars.UseStandbyMode = chkStandyEnabled.Checked
      gVars.UseStealthMode = chkAutoRunEnabled.Checked

      SaveInstantResponseSettings()

      'Layout tabs
      If chkUseLayoutTabs.Checked <> (-1 * FLAPI.GetFLStatus(gChannel, FLCGS.CGS_LAYOUT)) Then
        Select Case chkUseLayoutTabs.Checked
          Case True
            FLAPI.SendFLCommand(gChannel, FLCMDS.EX_LAYOUTS_ON, 0)
          Case False
            FLAPI.SendFLCommand(gChannel, FLCMDS.EX_LAYOUTS_OFF, 0)
        End Select
      End If

      'gas gauge
      If chkUseGasGauge.Checked <> (-1 * FLAPI.GetFLStatus(gChannel, FLCGS.CGS_PACKERASER)) Then
        Select Case chkUseGasGauge.Checked
          Case True
            FLAPI.SendFLCommand(gChannel, FLCMDS.WI_PACKINGQUOTIENT_PROMPT, 0)
          Case False
            FLAPI.SendFLCommand(gChannel, FLCMDS.WI_PACKERASER_OFF, 0)
        End Select
      End If

      'scroll bars
      If chkUseScrollBars.Checked <> (-1 * FLAPI.GetFLStatus(gChannel, FLCGS.CGS_DISPLAY_SCROLLBARS)) Then
        Select Case chkUseScrollBars.Checked
          Case True
            FLAPI.SendFLCommand(gChannel, FLCMDS.WI_SET_SCROLLBAR, 0)
          Case False
            FLAPI.SendFLCommand(gChannel, FLCMDS.WI_UN_SET_SCROLLBAR, 0)
        End Select
      End If

      'Dynamic Panning
      Select Case chkUseDynamicPan.Checked
        Case True
          FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DISPLAY_DYNAMIC_PAN, 1, "")
        Case False
          FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DISPLAY_DYNAMIC_PAN, 0, "")
      End Select

      'monochrome vector
      If chkMonoVector.Checked <> (-1 * FLAPI.GetFLStatus(gChannel, FLCGS.CGS_COLOR)) Then
        Select Case chkMonoVector.Checked
          Case True
            FLAPI.SetFLConfig(gChannel, FLCGS.CGS_MONOCHROME_VECTOR_OUTPUT, 1, "")
          Case False
            FLAPI.SetFLConfig(gChannel, FLCGS.CGS_MONOCHROME_VECTOR_OUTPUT, 0, "")
        End Select
      End If

      'grayscale bwr
      If chkGrayScaleBWR.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.GRAYSCALE_RED_TO_BLACK, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.GRAYSCALE_RED_TO_BLACK, 0, "")
      End If

      'grayscale cr
      If chkGrayScaleCR.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.GRAYSCALE_CYAN_TO_RED, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.GRAYSCALE_CYAN_TO_RED, 0, "")
      End If

      'grayscale v
      If chkGrayScaleV.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.GRAYSCALE_VECTOR_OUTPUT, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.GRAYSCALE_VECTOR_OUTPUT, 0, "")
      End If

      Select Case rdoLastSaved.Checked
        Case True
          FLAPI.SetFLConfig(gChannel, FLCGS.CGS_ZOOM_OUT_TO_LAST_SAVED, 1, "")
        Case False
          FLAPI.SetFLConfig(gChannel, FLCGS.CGS_ZOOM_OUT_TO_LAST_SAVED, 0, "")
      End Select

      ' If none of the four speed buttons is checked, no resolution setting is sent.
      If rdoLightest.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.RESOLUTION_FIDELITY_SPEED, FLCGSRes.DISPLAY_SPEED_LIGHTEST, "")
      ElseIf rdoLight.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.RESOLUTION_FIDELITY_SPEED, FLCGSRes.DISPLAY_SPEED_LIGHT, "")
      ElseIf rdoDark.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.RESOLUTION_FIDELITY_SPEED, FLCGSRes.DISPLAY_SPEED_DARK, "")
      ElseIf rdoDarkest.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.RESOLUTION_FIDELITY_SPEED, FLCGSRes.DISPLAY_SPEED_DARKEST, "")
      End If

      If chkUsePhotometricFlag.Checked = True Then
        ' The user setting is stored only when SetFLConfig returns a true value. If the engine
        ' does not accept the change, the stored UsePhotometricFlag keeps its old value.
        If FLAPI.SetFLConfig(gChannel, FLCGS.AUTO_PHOTOMETRIC, 1, "") Then
          FLUser.WriteInt("UsePhotometricFlag", 1)
        End If
      Else
        If FLAPI.SetFLConfig(gChannel, FLCGS.AUTO_PHOTOMETRIC, 0, "") Then
          FLUser.WriteInt("UsePhotometricFlag", 0)
        End If
      End If

      'Circle Smoothness
      i = CInt(txtCircleSmoothness.Text)
      ' The limits are inclusive: 5 and 100 pass, 4 and 101 are rejected. A non-numeric entry
      ' makes the CInt above throw, which goes to the Catch block.
      If i < 5 Or i > 100 Then
        MsgboxA("Invalid value for circle Smoothness!" & vbCrLf & "Should be a value between 5 and 100")
        SetOptions = False
        Exit Function
      End If
      ' The value is compared with the engine's CIRCLE_LINE_SMOOTHING status.
      ' DEFAULT_CIRCLE_SMOOTHNESS is written only when the two differ.
      If i <> FLAPI.GetFLStatus(gChannel, FLCGS.CIRCLE_LINE_SMOOTHING) Then
        FLAPI.SetFLConfig(gChannel, FLCGS.DEFAULT_CIRCLE_SMOOTHNESS, CInt(i), "")
      End If

      FFObj.PreserveCase = chkPreserveCase.Checked


      If txtSmartGroups.Text <> "" Then
        ' The trailing backslash is added to the text box itself, so "C:\Groups" becomes
        ' "C:\Groups\". Both the check and the stored setting then use that form.
        If Not txtSmartGroups.Text.EndsWith("\") Then
          txtSmartGroups.Text = txtSmartGroups.Text & "\"
        End If
        If VerifyPath(txtSmartGroups.Text, Path_Type.PathOnly) = False Then
          MsgBox("Your entry for the SmartGroups Path does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
          SetOptions = False
          Exit Function
        End If
      End If
      ' An empty SmartGroups entry skips the check and is still assigned, which sets both gVars
      ' and GroupsObj to an empty folder.
      gVars.SmartGroupsFolder = txtSmartGroups.Text
      GroupsObj.GroupsDir = gVars.SmartGroupsFolder

      gVars.AutoTile = chkAutoTile.Checked
      gVars.OpenFilesInNewWindow = chkOpenInNewWindow.Checked
      gVars.DontAllowSecondInstance = chkDoNotAllowSecondInstance.Checked
      gVars.UseLastDir = chkSaveLastDirectory.Checked
      StatusBar.Visible = chkStatusBarOn.Checked
      StatusBar.DisplayCoordinates = chkShowCoords.Checked
      ' Val gives 0 for text without a leading number, and CInt rounds to the nearest whole
      ' number. So "abc" and "60" both fall outside 1 to 50 and are replaced by 12, while "7.6"
      ' becomes 8.
      gVars.MaxNumberOfWindows = CInt(Val((Me.txtMaxNumWindows.Text)))
      If gVars.MaxNumberOfWindows < 1 Or gVars.MaxNumberOfWindows > 50 Then gVars.MaxNumberOfWindows = 12

      FLAPI.SetFLConfig(gChannel, FLCGS.CGS_PICK_BOX_SIZE, tbPickBox.Value, "")

      If rdoInches.Checked = True Then
        iStatus = FLCGSMeaCom.MEASUREMENT_UNITS_INCHES
      ElseIf rdoFeet.Checked = True Then
        iStatus = FLCGSMeaCom.MEASUREMENT_UNITS_FEET
      ElseIf rdoUserUnits.Checked = True Then
        ' The multiplier is sent as text in the string argument, with 0 in the integer argument.
        ' It is written here, before the units mode is sent below.
        iStatus = FLCGSMeaCom.MEASUREMENT_UNITS_USER
        Dim bIsOK As Boolean
        bIsOK = False
        If txtMultiplier.Text <> "" Then
          ' AndAlso stops before CDbl when the text is not numeric, so an entry like "x" fails the
          ' check instead of throwing. Both "0" and "-2" fail the greater-than-zero test.
          If IsNumeric(txtMultiplier.Text) = True AndAlso CDbl(txtMultiplier.Text) > 0 Then
            bIsOK = True
            FLAPI.SetFLConfig(gChannel, FLCGS.USER_UNIT_MULTIPLIER, 0, txtMultiplier.Text)
          End If
        End If
        If bIsOK = False Then
          MsgboxA("The Measure Command Multiplier must be greater than zero!")
          SetOptions = False
          Exit Function
        End If
      ElseIf rdoCentimeters.Checked = True Then
        iStatus = FLCGSMeaCom.MEASUREMENT_UNITS_CENTIMETERS
      ElseIf rdoMeters.Checked = True Then
        iStatus = FLCGSMeaCom.MEASUREMENT_UNITS_METERS
      End If
      FLAPI.SetFLConfig(gChannel, FLCGS.DISPLAY_UNITS_AND_PRECISION_MODE, iStatus, "")

      'DGN multiplier
      If txtDGNMultiplier.Text <> "" Then
        ' Unlike the measure multiplier, a non-numeric DGN multiplier is skipped without a
        ' message, and the engine keeps its previous value.
        If IsNumeric(txtDGNMultiplier.Text) = True Then
          FLAPI.SetFLConfig(gChannel, FLCGS.DGN_COORDINATE_MULTIPLIER, 0, txtDGNMultiplier.Text)
        End If
      End If

      If rdoMasterUnits.Checked = True Then
        iStatus = FLCGSDGNPull.MASTER_UNITS
      ElseIf rdoSubUnits.Checked = True Then
        iStatus = FLCGSDGNPull.SUB_UNITS
      ElseIf rdoDesignUnits.Checked = True Then
        iStatus = FLCGSDGNPull.DESIGN_UNITS
      End If
      FLAPI.SetFLConfig(gChannel, FLCGS.DGN_UNIT_DISPLAY_MODE, iStatus, "")

      'segments vertexes
      If txtMaxSegments.Text <> "" Then
        If IsNumeric(txtMaxSegments.Text) = True Then
          ' Val followed by Int truncates fractions, so "250.9" is sent as 250. The hatch and
          ' spline limits below are handled the same way.
          FLAPI.SetFLConfig(gChannel, FLCGS.MAX_SEGMENT_VERTEXES, CInt(Int(Val(txtMaxSegments.Text))), "")
        End If
      End If

      'hatch vertexes
      If txtMaxHatch.Text <> "" Then
        If IsNumeric(txtMaxHatch.Text) = True Then
          FLAPI.SetFLConfig(gChannel, FLCGS.MAX_HATCH_VERTEXES, CInt(Int(Val(txtMaxHatch.Text))), "")
        End If
      End If

      'spline vertexes
      If txtMaxSpline.Text <> "" Then
        If IsNumeric(txtMaxSpline.Text) = True Then
          FLAPI.SetFLConfig(gChannel, FLCGS.MAX_SPLINE_VERTEXES, CInt(Int(Val(txtMaxSpline.Text))), "")
        End If
      End If

      'use multiple font paths
      Dim sFonts, sTempFont As String
      sFonts = ""
      ' Non-empty list entries are joined with semicolons and empty ones are skipped. For example,
      ' "A", "" and "B" give "A;B". The joined list is sent whether or not the CAD fonts box is
      ' checked; only the integer flag changes.
      For i = 0 To lstFontPath.Items.Count - 1
        sTempFont = CStr(lstFontPath.Items(i))
        If sTempFont <> "" Then
          If sFonts = "" Then
            sFonts = sTempFont
          Else
            sFonts = sFonts & ";" & sTempFont
          End If
        End If
      Next i

      If chkUseCadFonts.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.USE_CAD_FONTS_DIR, 1, sFonts)
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.USE_CAD_FONTS_DIR, 0, sFonts)
      End If


      ' An empty font library path skips the existence check. DGN_FONT_TABLE is then still sent,
      ' with an empty string.
      If txtFontLibrary.Text <> "" Then
        If VerifyPath(txtFontLibrary.Text, Path_Type.PathAndFilename) = False Then
          MsgBox("Your entry for the DGN Font Library does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
          SetOptions = False
          Exit Function
        End If
      End If
      FLAPI.SetFLConfig(gChannel, FLCGS.DGN_FONT_TABLE, 1, txtFontLibrary.Text)

      ' Index 0 sends an empty font name. Any other index sends the text of the selected item.
      If cboDefaultfont.SelectedIndex = 0 Then
        FLAPI.SetFLConfig(gChannel, FLCGS.DEFAULT_DGN_LIBRARY_FONT, 0, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.DEFAULT_DGN_LIBRARY_FONT, 0, CStr(Me.cboDefaultfont.Items(cboDefaultfont.SelectedIndex)))
      End If

      ' Vector origin codes are 0 for model space, 1 for last saved and 2 for paper space. If none
      ' of these is checked, nothing is sent.
      If rdoVMModelSpace.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.VECTOR_ORIGIN_LOCATE_COMMAND, 0, "")
      ElseIf rdoVMLastSaved.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.VECTOR_ORIGIN_LOCATE_COMMAND, 1, "")
      ElseIf rdoVMPaperSpace.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.VECTOR_ORIGIN_LOCATE_COMMAND, 2, "")
      End If

      ' Val turns non-numeric text into 0, and CInt rounds the result.
      FLAPI.SetFLConfig(gChannel, FLCGS.DGN_ANGLE_VIEW, CInt(Val(txtDGNView.Text)), "")


      If chkUseLineTypes.Checked Then
        FLAPI.SetFLConfig(gChannel, FLCGS.LINETYPES_ON, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.LINETYPES_ON, 0, "")
      End If

      If chkDisplayFills.Checked Then
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DISPLAY_FILLS, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DISPLAY_FILLS, 0, "")
      End If

      If chkDisplayAllAttributes.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DISPLAY_ALL_ATTRIBUTES, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DISPLAY_ALL_ATTRIBUTES, 0, "")
      End If

      'support for multiple xref paths
      sFonts = ""
      For i = 0 To lstXrefPath.Items.Count - 1
        sTempFont = CStr(lstXrefPath.Items(i))
        If sTempFont <> "" Then
          If sFonts = "" Then
            sFonts = sTempFont
          Else
            sFonts = sFonts & ";" & sTempFont
          End If
        End If
      Next i

      If chkDisplayXrefs.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.DISPLAY_XREF, 1, sFonts)
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.DISPLAY_XREF, 0, sFonts)
      End If

      If chkEnableStamping.Checked Then
        FLAPI.TogglePrintText(gChannel, 1)
      Else
        FLAPI.TogglePrintText(gChannel, 0)
      End If

      ' Each of the six stamp strings is built by CreateStampString and sent with its position
      ' number, 1 to 6, in the integer argument.
      For i = 1 To 6
        FLAPI.SetFLConfig(gChannel, FLCGS.STAMP_STRINGS_1_THROUGH_6, i, CreateStampString(i))
      Next

      If chkPrintBW.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.PRINT_BW, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.PRINT_BW, 0, "")
      End If

      If chkForceVector.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.FORCE_VECTOR_PRINT, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.FORCE_VECTOR_PRINT, 0, "")
      End If

      ' The layer configuration folder is sent only when its text is not empty. An empty entry
      ' leaves the engine's DEFAULT_LAYER_TABLE as it was, whatever the checkbox says.
      If txtLayerConfigFolder.Text <> "" Then
        If Not txtLayerConfigFolder.Text.EndsWith("\") Then
          txtLayerConfigFolder.Text = txtLayerConfigFolder.Text & "\"
        End If
        If Not VerifyPath(txtLayerConfigFolder.Text, Path_Type.PathOnly) Then
          MsgBox("Your entry for the Layer Config Folder Path does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
          SetOptions = False
          Exit Function
        End If
        If chkLayerConfigFolder.Checked = True Then
          FLAPI.SetFLConfig(gChannel, FLCGS.DEFAULT_LAYER_TABLE, 1, txtLayerConfigFolder.Text)
        Else
          FLAPI.SetFLConfig(gChannel, FLCGS.DEFAULT_LAYER_TABLE, 0, txtLayerConfigFolder.Text)
        End If
      End If

      ' The folder path is checked only when the box is checked and the text is not empty. When
      ' the box is clear, the text is sent unchecked with flag 0. The redline options and link
      ' folder sections below follow the same pattern.
      If chkUseRedFileFolder.Checked = True Then
        If txtRedFileFolder.Text <> "" Then
          If Not txtRedFileFolder.Text.EndsWith("\") Then
            txtRedFileFolder.Text = txtRedFileFolder.Text & "\"
          End If
          If Not VerifyPath(txtRedFileFolder.Text, Path_Type.PathOnly) Then
            MsgBox("Your entry for the Redline File Path does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
            SetOptions = False
            Exit Function
          End If
        End If
        FLAPI.SetFLConfig(gChannel, FLCGS.INTERPRET_RED_NAMES, 1, txtRedFileFolder.Text)
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.INTERPRET_RED_NAMES, 0, txtRedFileFolder.Text)
      End If

      If chkUseRedOptionsFolder.Checked = True Then
        If txtRedOptionsFolder.Text <> "" Then
          If Not txtRedOptionsFolder.Text.EndsWith("\") Then
            txtRedOptionsFolder.Text = txtRedOptionsFolder.Text & "\"
          End If
          If Not VerifyPath(txtRedOptionsFolder.Text, Path_Type.PathOnly) Then
            MsgBox("Your entry for the Redline Options Path does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
            SetOptions = False
            Exit Function
          End If
        End If
        FLAPI.SetFLConfig(gChannel, FLCGS.REDLINE_OPTION_FILE_PATH, 1, txtRedOptionsFolder.Text)
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.REDLINE_OPTION_FILE_PATH, 0, txtRedOptionsFolder.Text)
      End If

      ' As with the folders, the symbol file is checked for existence only when its box is checked
      ' and the path is not empty.
      If chkUseDefaultRedSymbol.Checked = True Then
        If txtDefaultRedSymbol.Text <> "" Then
          If VerifyPath(txtDefaultRedSymbol.Text, Path_Type.PathAndFilename) = False Then
            MsgBox("Your entry for the Redline Symbol File does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
            SetOptions = False
            Exit Function
          End If
        End If
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DEFAULT_SYMBOL_FILE, 1, txtDefaultRedSymbol.Text)
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DEFAULT_SYMBOL_FILE, 0, txtDefaultRedSymbol.Text)
      End If

      If chkApplyGlobalDefaults.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.AUTO_APPLY_GLOBAL_DEFAULTS, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.AUTO_APPLY_GLOBAL_DEFAULTS, 0, "")
      End If

      If chkShowViewMarks.Checked Then
        FLAPI.SetFLConfig(gChannel, FLCGS.DISPLAY_VIEWBORDER, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.DISPLAY_VIEWBORDER, 0, "")
      End If

      If chkUseLinkFileFolder.Checked = True Then
        If txtLinkFileFolder.Text <> "" Then
          If Not txtLinkFileFolder.Text.EndsWith("\") Then
            txtLinkFileFolder.Text = txtLinkFileFolder.Text & "\"
          End If
          If Not VerifyPath(txtLinkFileFolder.Text, Path_Type.PathOnly) Then
            MsgBox("Your entry for the Link File Path does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
            SetOptions = False
            Exit Function
          End If
        End If
        FLAPI.SetFLConfig(gChannel, FLCGS.INTERPRET_LINK_NAMES, 1, txtLinkFileFolder.Text)
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.INTERPRET_LINK_NAMES, 0, txtLinkFileFolder.Text)
      End If

      If chkUseDefaultLinkSymbol.Checked = True Then
        If txtDefaultLinkSymbol.Text <> "" Then
          If VerifyPath(txtDefaultLinkSymbol.Text, Path_Type.PathAndFilename) = False Then
            MsgBox("Your entry for the Link Symbol File does not exist!", MsgBoxStyle.Exclamation, "FastLook Configuration Error")
            SetOptions = False
            Exit Function
          End If
        End If
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DEFAULT_LINK_SYMBOL_FILE, 1, txtDefaultLinkSymbol.Text)
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_DEFAULT_LINK_SYMBOL_FILE, 0, txtDefaultLinkSymbol.Text)
      End If


      If chkRestoreLinkZmState.Checked Then
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_ZOOM_BACK_TO_LINK_STATE, 1, "")
      Else
        FLAPI.SetFLConfig(gChannel, FLCGS.CGS_ZOOM_BACK_TO_LINK_STATE, 0, "")
      End If

      'Set Right-Click options
      If chkRightClickNone.Checked Then
        RightClickContextObj.Action = RightClickAction.ACTION_TYPE.None
      ElseIf chkRightClickCmd.Checked Then
        RightClickContextObj.Action = RightClickAction.ACTION_TYPE.ExecuteCommand
        RightClickContextObj.SingleCommand = CType(cboRightClick.SelectedItem, FLContextMenuItem).Command
      Else
        RightClickContextObj.Action = RightClickAction.ACTION_TYPE.DisplayMenu
        RightClickContextObj.CurrentTools = TempContextMenu
      End If

      ' The right-click settings are passed on to the window collection only after the action, and
      ' either the command or the tool list, have been filled in above.
      FL_Wind_Collection.SetUpRightClickAction(RightClickContextObj, 0)

      ' Initial layer display codes are 0 for wireframe, 2 for hide, 3 for shade and 4 for shade
      ' with outline. If none of these is checked, nothing is sent.
      If rdoWireframe.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.INIT_LAYER_DISPLAY_MODE, 0, "")
      ElseIf rdoHide.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.INIT_LAYER_DISPLAY_MODE, 2, "")
      ElseIf rdoShade.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.INIT_LAYER_DISPLAY_MODE, 3, "")
      ElseIf rdoShadeWOutline.Checked = True Then
        FLAPI.SetFLConfig(gChannel, FLCGS.INIT_LAYER_DISPLAY_MODE, 4, "")
      End If

      ' The file list is updated only when the setting actually changes, and only when DirPanel
      ' exists.
      If gVars.UseSmartFileList <> chkSmartListOn.Checked Then
        gVars.UseSmartFileList = chkSmartListOn.Checked
        If DirPanel IsNot Nothing Then
          DirPanel.IsSmartList = gVars.UseSmartFileList
        End If
      End If

      'Send to Instant Response settings
      If chkDrawing.Checked = True Then
        FLUser.WriteInt("MailDwg", CInt(1))
      Else
        FLUser.WriteInt("MailDwg", CInt(0))
      End If

      If chkRedline.Checked = True Then
        FLUser.WriteInt("MailRed", CInt(1))
      Else
        FLUser.WriteInt("MailRed", CInt(0))
      End If

      If chkXrefs.Checked = True Then
        FLUser.WriteInt("MailXrefs", CInt(1))
      Else
        FLUser.WriteInt("MailXrefs", CInt(0))
      End If

      If chkLink.Checked = True Then
        FLUser.WriteInt("MailLink", CInt(1))
      Else
        FLUser.WriteInt("MailLink", CInt(0))
      End If

      'set menu & toolbar visibility
      gVars.UseFunctionToolbar = chkUseFunctionToolBar.Checked
      gVars.UseLinkToolbar = chkUseLinkToolBar.Checked
      gVars.UseRedlineToolbar = chkUseRedlineToolBar.Checked
      gVars.UseRedEntityToolbar = chkUseRedEntityToolbar.Checked
      SetToobarVisibility()

      ' The data and DBMS options run after all of the dialog's own settings have been applied. An
      ' exception in either of them also goes to the Catch block.
      Data_SetOptions()
      DBMS_SetOptions()

      ' DoEvents lets pending window messages run before UpdateToolStatus refreshes the function
      ' tool group.
      System.Windows.Forms.Application.DoEvents()

      UpdateToolStatus(TOOL_GROUP.Functions)


      SetOptions = True

    Catch ex As Exception
      ' The Catch block does not assign the return value, so the function returns False after
      ' HandleError reports the exception.
      HandleError(True, ex, "", "SetOptions")
    End Try

  End Function

End Class
