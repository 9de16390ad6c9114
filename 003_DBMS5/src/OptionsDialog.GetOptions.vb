#Region " Imports "

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports PictureDBLibrary.ContextMenuObject

#End Region

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

#Region "Get Options"

    ''' <summary>
    ''' Fills every control from the engine (FLAPI on gChannel) and the user's settings file
    ''' (FLUser). InGetSettings stays True while it runs, so change handlers can tell a load from a
    ''' user edit, and Finally clears it even after an error. It also writes: the photometric flag
    ''' goes back to the engine, gVars.UseNavPanel is reassigned, and PCPsettings, DynamicSettings
    ''' and TempContextMenu are replaced. lstFontPath, lstXrefPath and cboStampPosition are appended
    ''' to without being cleared, so they must start empty.
    ''' </summary>
    Private Sub GetOptions()
        ' One buffer is reused for every string reply. Wherever its text is used, Length is set to
        ' 0 first so that text comes from that call alone. Calls whose text is ignored leave it as
        ' it is.
        Dim Buffer As New System.Text.StringBuilder(256)
        Me.InGetSettings = True

        Dim Tmp As Integer
        Dim I As Integer
        Dim StrVal As Integer
        Dim GrayVal As Integer
        Dim ThresholdVal As Integer
        Dim PickBoxVal As Integer
        Dim DimVal As Integer
        Dim ListIndex As Integer
        Dim LstBox As ListBox
        Dim Family As FontFamily
        Dim CurrentTool As Integer
        Dim CurrentToolIndex As Integer

        ' *************************************************************
        ' *************** Preference / Folder options *****************
        ' *************************************************************

        Try
            '  7/4/2017 - added; these settings will now be driven by the dialog
            DynamicSettings = New DYNAMIC_SETTINGS

            FLAPI.GetFLConfig(gChannel, 3, StrVal, Buffer)

            ' Only exactly 1 checks the box; any other value clears it.
            If StrVal = 1 Then
                Me.chkPromptForMissingFiles.Checked = True
            Else
                Me.chkPromptForMissingFiles.Checked = False
            End If

            '2/12/2010 changed to 'ValidateDirectories'
            '11/12/2014: 0 may be used for this setting - code changed to ensure that this is really boolean value before setting the checkbox
            '11/17/2014; added check for actual boolean value, and then setting the checkbox
            Me.chkVerifyPaths.Checked = CBool(-1 * FLUser.ReadInt("ValidateDirectories", 1))


            ' *************************************************************
            ' ************** DataBase Management System (DBMS) ************
            ' *************************************************************

            '**********************************************************************************************************
            'change- fix for issue with setting the options on standby mode and screen updates (options were reversed)
            'added 3/17/2009
            '*used by several other forms; initialized in MAIN via Load
            Me.chkStandyEnabled.Checked = gVars.UseStandbyMode
            Me.chkAutoRunEnabled.Checked = gVars.UseStealthMode


            ' *************************************************************
            ' *********************** Display options **********************
            ' *************************************************************

            Me.chkUseNavPanel.Checked = gVars.UseNavPanel
            'only active if the nav panel window is active
            If gVars.UseNavPanel = True Then
                Me.chkAutoHideNavPnl.Enabled = True
            Else
                Me.chkAutoHideNavPnl.Enabled = False
            End If

            'auto hide
            If NavPnlStatus.IsFixed = True Then
                ' IsFixed is the inverse of auto-hide: a fixed panel means the box is unchecked.
                Me.chkAutoHideNavPnl.Checked = False
            Else
                Me.chkAutoHideNavPnl.Checked = True
            End If

            'multiple tabs
            'used in frmMain when adding / removing files
            Me.chkUseMDITabs.Checked = gVars.UseMDITabs

            'Tile windows
            'used in frmMain when adding / removing files
            Me.chkAutoTile.Checked = gVars.AutoTile

            'turn this on / off
            Me.chkSmartListOn.Checked = gVars.UseSmartFileList

            'keep the case as a URL
            Me.chkPreserveCase.Checked = FFObj.PreserveCase

            'set the smart groups path xsd file path
            Me.txtSmartGroups.Text = gVars.SmartGroupsFolder

            'open each file creates a new window
            Me.chkOpenInNewWindow.Checked = gVars.OpenFilesInNewWindow

            'don't allow a second instance of FF
            Me.chkDoNotAllowSecondInstance.Checked = gVars.DontAllowSecondInstance

            '12/16/2013 added
            Me.chkSaveLastDirectory.Checked = gVars.UseLastDir

            ' *************************************************************
            ' *************** User Interface options **********************
            ' *************************************************************
            'status bar
            Me.chkStatusBarOn.Checked = StatusBar.Visible

            'show the coordinate display
            Me.chkShowCoords.Checked = StatusBar.DisplayCoordinates

            'set the number of windows
            txtMaxNumWindows.Text = gVars.MaxNumberOfWindows


            ' *************************************************************
            ' ************************* DWG Email options *****************
            ' *************************************************************

            Me.chkDrawing.Checked = CBool(-1 * FLUser.ReadInt("MailDwg", 1))
            Me.chkXrefs.Checked = CBool(-1 * FLUser.ReadInt("MailXrefs", 1))
            Me.chkRedline.Checked = CBool(-1 * FLUser.ReadInt("MailRed", 1))
            Me.chkLink.Checked = CBool(-1 * FLUser.ReadInt("MailLink", 1))
            Me.txtTo.Text = FLUser.ReadString("MailTo", "")
            Me.txtCC.Text = FLUser.ReadString("MailCc", "")

            Me.txtSubject.Text = FLUser.ReadString("MailSubj", "")

            '2/12/2010 - changes for fix 955FL106H
            '7/6/2009: change to decode the return in the INI file
            Me.txtNote.Text = DecodeReturns(FLUser.ReadString("MailNote", ""))

            ' *************************************************************
            ' ****************** Display End Options **********************
            ' *************************************************************

            '   -Use Gas Gauge
            Me.chkUseGasGauge.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 35))

            '   -Use Layout Tabs
            Me.chkUseLayoutTabs.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 101))

            '   -Use ScrollBars
            Me.chkUseScrollBars.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 3))

            '   -Use Dynamic Pan
            Me.chkUseDynamicPan.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 106))

            '   -Monochrome Vector 
            Me.chkMonoVector.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 48))

            '2/10/2010 - change
            ' *************************************************************
            ' ********************* Monochrome Options ********************
            ' *************************************************************

            '-Gray Scale Black and White/Red/Yellow
            '10/1/2013
            FLAPI.GetFLConfig(gChannel, 58, GrayVal, Buffer)
            ' GrayVal is reused for configs 58, 59 and 60, and each call overwrites it before it
            ' is read.
            Me.chkGrayScaleBWR.Checked = CBool(-1 * GrayVal)

            '-Gray Scale Color Red
            '10/1/2013
            FLAPI.GetFLConfig(gChannel, 59, GrayVal, Buffer)
            Me.chkGrayScaleCR.Checked = CBool(-1 * GrayVal)

            '-Gray Scale Visible
            '10/1/2013
            FLAPI.GetFLConfig(gChannel, 60, GrayVal, Buffer)
            Me.chkGrayScaleV.Checked = CBool(-1 * GrayVal)

            ' *************************************************************
            ' *********************** Initial View Options ****************
            ' *************************************************************

            'always turn this on
            Me.rdoZoomExtents.Checked = True

            '-View LastSaved
            'changed 2/17/2009 to look at the dwg->displayLastView status (use idScreenUpdate, this returns the uses last view in dwg) 
            Me.rdoLastSaved.Checked = (CBool(-1 * FLAPI.GetFLStatus(gChannel, 7)))

            ' *************************************************************
            ' **************** GrayScale Threshold Options ****************
            ' *************************************************************

            '-Set Lightest
            ' -Set Light
            ' -Set Dark
            ' -Set Darkest (Default)
            'Bug 197 - added option to set the grayscale threshold used by the AbeGrayScale algorithm	
            FLAPI.GetFLConfig(gChannel, 29, ThresholdVal, Buffer)
            ' Only 2 to 5 are mapped. Any other value leaves all four threshold radios as they
            ' were.
            Select Case ThresholdVal
                Case 2
                    Me.rdoLightest.Checked = True
                Case 3
                    Me.rdoLight.Checked = True
                Case 4
                    Me.rdoDark.Checked = True
                Case 5
                    Me.rdoDarkest.Checked = True
            End Select

            ' *************************************************************
            ' ****************** Use Photometric (PNG) Flag ***************
            ' *************************************************************

            'check for grayscale and whether this is an option from FL or FF
            Me.chkUsePhotometricFlag.Checked = False
            ' A nonzero return from GetFLConfig is taken as "engine has no value". The user file
            ' is read instead, and a missing key there counts as checked.
            If FLAPI.GetFLConfig(gChannel, 72, Tmp, Buffer) <> 0 Then
                'FL could not process this so this came from FF most likely
                If FLUser.ReadInt("UsePhotometricFlag", 1) = 1 Then
                    Me.chkUsePhotometricFlag.Checked = True
                End If
            Else
                'found from FL API; could have been an FL or FF change to this
                If Tmp = 1 Then
                    Me.chkUsePhotometricFlag.Checked = True
                End If
            End If

            'if the box is checked, then turn on the flag
            If Me.chkUsePhotometricFlag.Checked = True Then
                ' The value shown is always pushed back to the engine. Only when SetFLConfig
                ' returns nonzero is the value kept in the user file as well.
                If FLAPI.SetFLConfig(gChannel, 72, 1, "") <> 0 Then
                    FLUser.WriteInt("UsePhotometricFlag", 1)
                End If
            Else
                If FLAPI.SetFLConfig(gChannel, 72, 0, "") <> 0 Then
                    FLUser.WriteInt("UsePhotometricFlag", 0)
                End If
            End If

            ' *************************************************************
            ' *************** Set Circle Smoothness Options (Bug 537) *****
            ' *************************************************************
            Me.txtCircleSmoothness.Text = Str(FLAPI.GetFLStatus(gChannel, 14))


            ' *************************************************************
            ' **************** Create PickBox Options ****************
            ' *************************************************************

            '      -Create 3, 6, 9, 18 radio
            ' 3/18/10 fix for 955FL133
            FLAPI.GetFLConfig(gChannel, 33, PickBoxVal, Buffer)
            Me.tbPickBox.Value = PickBoxVal
            DrawPickBox(PickBoxVal)


            ' *************************************************************
            ' *************** User Coordinate System Options (UCS)*********
            ' *************************************************************

            'Units
            '10/9/2017: changed to string from LPSTR
            Buffer.Length = 0

            ' The integer argument is 0 because only the text reply in Buffer is wanted here.
            FLAPI.GetFLConfig(gChannel, 4, 0, Buffer)

            txtMultiplier.Text = Buffer.ToString

            'convert from inches, feet, cm, meters to user dimension type (the unit text box is containing distance calibration
            '8/26/2014: this is tricky: UI setting is stored as 0 = Inch, 1 = Feet, ... 4 = meter
            FLAPI.GetFLConfig(gChannel, 19, DimVal, Buffer)

            'disable the text box to stop typing in it
            txtMultiplier.Enabled = False

            'Inch=0
            'Feet=1
            'UserUnits=2
            'CM=3
            'Meters=4
            Select Case DimVal
                ' An unknown unit value checks no unit radio and leaves the multiplier disabled.
                ' Only UserUnits (2) allows typing a multiplier.
                Case 0
                    Me.rdoInches.Checked = True
                Case 1
                    Me.rdoFeet.Checked = True
                Case 2
                    'is UserUnits, so enable the multiplier textbox where the user can specify the value they want
                    Me.rdoUserUnits.Checked = True
                    Me.txtMultiplier.Enabled = True
                Case 3
                    Me.rdoCentimeters.Checked = True
                Case 4
                    Me.rdoMeters.Checked = True
            End Select

            'Master multiplier
            '10/9/2017: changed to string from LPSTR
            Buffer.Length = 0

            FLAPI.GetFLConfig(gChannel, 18, 0, Buffer)

            txtDGNMultiplier.Text = Buffer.ToString

            'Master setting for units
            'MasterUnits=0
            'SubUnits=1
            'DesignUnits=2
            FLAPI.GetFLConfig(gChannel, 20, DimVal, Buffer)

            ' Values outside 0 to 2 leave the master unit radios unchanged.
            Select Case DimVal
                Case 0
                    Me.rdoMasterUnits.Checked = True
                Case 1
                    Me.rdoSubUnits.Checked = True

                Case 2
                    Me.rdoDesignUnits.Checked = True



            End Select

            ' *************************************************************
            ' *********************** Max vectors/Hatches options *********
            ' *************************************************************

            'hard coded range:500K - since you can't pass a bignum to 
            ' this routine, we should watch this as UT has different idea as
            'to what this is

            FLAPI.GetFLConfig(gChannel, 54, DimVal, Buffer)
            ' DimVal is reused here as a plain count and shown as typed.
            txtMaxSegments.Text = CStr(DimVal)

            'hard coded range:500K
            FLAPI.GetFLConfig(gChannel, 55, DimVal, Buffer)
            txtMaxHatch.Text = CStr(DimVal)

            'hard coded range:500K
            FLAPI.GetFLConfig(gChannel, 56, DimVal, Buffer)
            txtMaxSpline.Text = CStr(DimVal)

            ' *************************************************************
            ' *********************** Cad Fonts options *******************
            ' *************************************************************

            '      -Use CAD Fonts
            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 52, Tmp, Buffer)

            Me.chkUseCadFonts.Checked = CBool(-1 * Tmp)

            '     -listbox - list of CAD font paths
            'convert the string returned to an array of path strings

            If Buffer.ToString() <> "" Then
                ' Every piece of the ";"-separated list is added, empty ones included. Example:
                ' "a;b;" adds "a", "b" and "".
                Dim strArr() As String = Buffer.ToString.Split(CChar(";"))
                For Each str As String In strArr
                    lstFontPath.Items.Add(str)
                Next

            End If

            ' *************************************************************
            ' *************************Cad Fonts Library options ********
            ' *************************************************************

            '    -textbox - DGNLib path
            'set to string buffer
            Buffer.Length = 0

            FLAPI.GetFLConfig(gChannel, 16, 0, Buffer)
            txtFontLibrary.Text = Buffer.ToString

            '10/9/2017: changed to string from LPSTR
            Buffer.Length = 0

            FLAPI.GetFLConfig(gChannel, 57, 0, Buffer)

            '   11/22/04 - changes to configure the default font
            '   from the options dialog.
            '      Add Cad Font Names (from window.FontFamilies)
            '      Set the combobox to the proper entry.
            '      Make the fixed names come first in the combobox
            '**********
            ListIndex = 0
            ' LstBox is never shown; it only sorts the installed family names. Example: Calibri
            ' and Arial come back as Arial, Calibri.
            LstBox = New ListBox
            LstBox.Sorted = True
            For Each Family In FontFamily.Families
                LstBox.Items.Add(Family.Name)
            Next

            cboDefaultfont.Sorted = False
            Me.cboDefaultfont.Items.Clear()
            cboDefaultfont.Items.Add("FL FastFont")

            For I = 0 To LstBox.Items.Count - 1
                cboDefaultfont.Items.Add(LstBox.Items(I))

                '7/16/2012; typo here...missing some parenthesis: need to compare both results since otherwise, the compare will always fail
                If (Buffer.ToString <> "") AndAlso (LCase(Buffer.ToString) = LCase(CStr(LstBox.Items(I)))) Then
                    ListIndex = I + 1
                End If
            Next

            ' ListIndex stays 0, selecting "FL FastFont", when the engine returns no name or a
            ' font that isn't installed.
            cboDefaultfont.SelectedIndex = ListIndex

            ' *************************************************************
            ' *********************** View Mode ***************************
            ' *************************************************************

            FLAPI.GetFLConfig(gChannel, 7, Tmp, Buffer)
            Select Case Tmp
                Case 0
                    Me.rdoVMModelSpace.Checked = True
                Case 1
                    Me.rdoVMLastSaved.Checked = True
                Case 2
                    Me.rdoVMPaperSpace.Checked = True
            End Select

            FLAPI.GetFLConfig(gChannel, 24, Tmp, Buffer)
            ' The DGN view number is shown as plain text.
            Me.txtDGNView.Text = CStr(Tmp)

            ' *************************************************************
            ' *********************** Vectors *****************************
            ' *************************************************************

            '    -Use LineTypes
            Me.chkUseLineTypes.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 10))

            '    -Display Fills
            Me.chkDisplayFills.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 12))

            '    -Display All Attributes
            FLAPI.GetFLConfig(gChannel, 11, Tmp, Buffer)
            Me.chkDisplayAllAttributes.Checked = CBool(-1 * Tmp)


            ' *************************************************************
            ' *********************** Xref options ************************
            ' *************************************************************

            '    -Display Xrefs
            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 5, Tmp, Buffer)
            Me.chkDisplayXrefs.Checked = CBool(-1 * Tmp)

            '    -listbox - Xref search path (msb)

            If Buffer.ToString <> "" Then

                ' Same split as the font paths: a trailing ";" adds an empty entry.
                Dim strArr() As String = Buffer.ToString.Split(CChar(";"))
                For Each str As String In strArr
                    lstXrefPath.Items.Add(str)
                Next
            End If


            ' *************************************************************
            ' **************************** Print Options ******************
            ' *************************************************************

            '      -Enable Print Stamping - Default stamping value is TRUE
            '8/26/2014; changed to enumerated type
            Me.chkEnableStamping.Checked = CBool(-1 * FLAPI.GetFLStatus(gChannel, 54))

            'setup some first values 

            For I = 0 To 5
                ' This adds six stamp positions numbered 1 to 6. They are added before
                ' GetPrintStampInfo runs, and the first one is selected afterwards.
                cboStampPosition.Items.Add(New PRINT_STAMP(I + 1))
            Next
            GetPrintStampInfo()
            cboStampPosition.SelectedIndex = 0

            '*********
            '      -BW Override - Default BW Override is FALSE
            FLAPI.GetFLConfig(gChannel, 62, Tmp, Buffer)
            Me.chkPrintBW.Checked = CBool(-1 * Tmp)

            '      -Force Vector - Default Force Vector is TRUE
            FLAPI.GetFLConfig(gChannel, 63, Tmp, Buffer)
            Me.chkForceVector.Checked = CBool(-1 * Tmp)

            '       -pen width
            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 35, Tmp, Buffer)
            If Tmp > 0 Then
                ' The engine stores pen width in thousandths. Example: 250 shows as "0.250", using
                ' the current culture's decimal separator. Zero or negative values show 0.
                Me.txtPenWidth.Text = Format(Tmp / 1000, "0.000")
            Else
                Me.txtPenWidth.Text = 0
            End If

            'max tile size - this should go in the Print tab as this is where tiling is turned on
            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 69, Tmp, Buffer)
            Me.txtMaxTileSize.Text = (Tmp).ToString

            '***************************************************************************
            'change - get and set the option dialog globals - 12/31/2008
            '*environment *normal printing global variables 
            'used in various places; 

            Buffer.Length = 0
            'this controls how the normal print as well as the PrintFilesDirectly routine handle PCP values
            'this value is required during the EnvPrint call on the new instance specifically
            FLAPI.GetFLConfig(gChannel, 25, Tmp, Buffer)
            ' Both the flag and the PCP file name come from the same call 25. The flag is taken
            ' from Tmp and the name from Buffer, which was cleared just before.
            PCPsettings.UsePCP = Tmp

            'buffer stores the value
            'this is the actual pcp file name that will be used in normal printing
            'this value is required during the EnvPrint call on the new instance specifically
            PCPsettings.PcpFile = Buffer.ToString

            'this is the file that is in the app temp folder that will be normal printed
            txtPCPFile.Text = PCPsettings.PcpFile
            'note that the temp file name is always the same for batch and normal print
            Dim SysTmpFile As String = System.IO.Path.GetTempFileName
            PCPsettings.TmpPcpFile = gVars.FL_TempPath + "\" + System.IO.Path.GetFileName(SysTmpFile)
            System.IO.File.Delete(SysTmpFile)

            'set the value
            Select Case PCPsettings.UsePCP
                Case 0
                    'no PCP
                    Me.rdoNoPCP.Checked = True
                    'set the last selected option
                    PCPsettings.LastSelectedOption = rdoNoPCP

                Case 1
                    'ACAD PCP
                    Me.rdoACADPCP.Checked = True
                    'set the last selected option
                    PCPsettings.LastSelectedOption = rdoACADPCP
                    'attempt to default to CTB
                    If PCPsettings.PcpFile <> "" Then
                        ' A .ctb file overrides the PCP choice with CTB. The extension is
                        ' lower-cased, so ".CTB" matches too.
                        If LCase(System.IO.Path.GetExtension(PCPsettings.PcpFile)) = ".ctb" Then
                            Me.rdoACADCTB.Checked = True
                            PCPsettings.LastSelectedOption = Me.rdoACADCTB
                        End If
                    End If

                Case 2

                    ' this choice will not show in the list of choices for the user, 
                    ' actual PCP files will be shown instead.  IMD PCP file choices
                    '  are the same as VEC PCP file choices.

                    Me.rdoFLPCP.Checked = True
                    'set the last selected option
                    PCPsettings.LastSelectedOption = rdoFLPCP
                    If PCPsettings.PcpFile <> "" Then
                        If LCase(System.IO.Path.GetExtension(PCPsettings.PcpFile)) = ".ctb" Then
                            Me.rdoACADCTB.Checked = True
                            PCPsettings.LastSelectedOption = rdoACADCTB
                        End If
                    End If

                ' With a stored CTB setting, rdoACADCTB ends up checked whatever file name is
                ' stored.
                Case 3
                    'ACAD CTB
                    Me.rdoACADCTB.Checked = True
                    'set the last selected option
                    PCPsettings.LastSelectedOption = Me.rdoACADCTB
                    'attempt to set the previously saved PCP choice (either FL or ACAD)
                    If PCPsettings.PcpFile <> "" Then
                        'either an FL or ACAD PCP file
                        If LCase(System.IO.Path.GetExtension(PCPsettings.PcpFile)) = ".pcp" Then
                            If LCase(IO.Path.GetFileName(PCPsettings.PcpFile)) = "fl.pcp" Then
                                Me.rdoACADCTB.Checked = True
                                'set the last selected option
                                PCPsettings.LastSelectedOption = Me.rdoACADCTB
                            Else
                                Me.rdoACADCTB.Checked = True
                                'set the last selected option
                                PCPsettings.LastSelectedOption = rdoACADCTB
                            End If
                        End If
                    End If
                Case Else
                    Me.rdoNoPCP.Checked = True
                    'set the last selected option
                    PCPsettings.LastSelectedOption = rdoNoPCP


            End Select

            Buffer.Length = 0

            'for Layer Config Use a folder, 
            '//  idLayerCfgDir
            '//      Value:  Configures Use a folder for layer configuration files
            '//      Type:   int
            '//          0:  FALSE - Use the dgn's directory (default).
            '//          1:  TRUE  - Use folder specified in StrValue.
            FLAPI.GetFLConfig(gChannel, 15, Tmp, Buffer)
            ' Each folder setting returns the on/off flag in Tmp and the path in Buffer. Buffer is
            ' cleared before each of these reads so one path can't carry into the next.
            Me.chkLayerConfigFolder.Checked = CBool(-1 * Tmp)
            Me.txtLayerConfigFolder.Text = Buffer.ToString

            '//  idRedFileDir
            '//      Value:  Configures Use a folder for the redlined files
            '//      Type:   int
            '//          0:  FALSE - Use the dgn's directory (default).
            '//          1:  TRUE  - Use folder specified in StrValue.
            '//// read red file dir
            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 12, Tmp, Buffer)
            Me.chkUseRedFileFolder.Checked = CBool(-1 * Tmp)
            Me.txtRedFileFolder.Text = Buffer.ToString
            '******************************************************************************************
            '  idRedCfgDir
            '//      Value:  Configures Use a folder for redlining configuration files.
            '//      Type:   int
            '//          0:  FALSE - Use the line file's directory (default).
            '//          1:  TRUE  - Use folder specified in StrValue.
            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 14, Tmp, Buffer)
            Me.chkUseRedOptionsFolder.Checked = CBool(-1 * Tmp)
            Me.txtRedOptionsFolder.Text = Buffer.ToString
            '******************************************************************************************
            '// idRedSymbol
            '//      Value:  Set Default Red file	
            '//      Type:   int	
            '//          0:  FALSE - No default Red file

            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 27, Tmp, Buffer)
            Me.chkUseDefaultRedSymbol.Checked = CBool(-1 * Tmp)
            Me.txtDefaultRedSymbol.Text = Buffer.ToString

            ' enable using folders or not
            If chkUseRedFileFolder.Checked = True Then
                Me.txtRedFileFolder.Enabled = True
                Me.btnRedFileFolder.Enabled = True
            Else
                Me.txtRedFileFolder.Enabled = False
                Me.btnRedFileFolder.Enabled = False
            End If
            ' enable use red config dir or not
            If chkUseRedOptionsFolder.Checked = True Then
                Me.txtRedOptionsFolder.Enabled = True
                Me.btnRedOptionsFolder.Enabled = True
            Else
                Me.txtRedOptionsFolder.Enabled = False
                Me.btnRedOptionsFolder.Enabled = False
            End If
            ' enable use red symbol
            If chkUseDefaultRedSymbol.Checked = True Then
                Me.txtDefaultRedSymbol.Enabled = True
                Me.btnDefaultRedSymbol.Enabled = True
            Else
                Me.txtDefaultRedSymbol.Enabled = False
                Me.btnDefaultRedSymbol.Enabled = False
            End If

            'maintain global layer properties
            FLAPI.GetFLConfig(gChannel, 30, Tmp, Buffer)
            Me.chkApplyGlobalDefaults.Checked = CBool(-1 * Tmp)

            'added 6/17/2010, 958QA18C
            FLAPI.GetFLConfig(gChannel, 42, Tmp, Buffer)
            Me.chkShowViewMarks.Checked = CBool(-1 * Tmp)


            ' read link file dir
            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 13, Tmp, Buffer)
            Me.chkUseLinkFileFolder.Checked = CBool(-1 * Tmp)
            Me.txtLinkFileFolder.Text = Buffer.ToString

            '//  idLinkSymbol
            '//      Value:  Set Default Link file	
            '//      Type:   int	
            '//          0:  FALSE - No default Link file

            Buffer.Length = 0
            FLAPI.GetFLConfig(gChannel, 28, Tmp, Buffer)
            Me.chkUseDefaultLinkSymbol.Checked = CBool(-1 * Tmp)
            Me.txtDefaultLinkSymbol.Text = Buffer.ToString

            ' enable link file folder
            If chkUseLinkFileFolder.Checked = True Then
                Me.txtLinkFileFolder.Enabled = True
                Me.btnLinkFileFolder.Enabled = True
            Else
                Me.txtLinkFileFolder.Enabled = False
                Me.btnLinkFileFolder.Enabled = False
            End If
            ' enable link symbol
            If chkUseDefaultLinkSymbol.Checked = True Then
                Me.txtDefaultLinkSymbol.Enabled = True
                Me.btnDefaultLinkSymbol.Enabled = True
            Else
                Me.txtDefaultLinkSymbol.Enabled = False
                Me.btnDefaultLinkSymbol.Enabled = False
            End If


            'set the zoom state to the stored link ZM values
            FLAPI.GetFLConfig(gChannel, 44, Tmp, Buffer)
            Me.chkRestoreLinkZmState.Checked = CBool(-1 * Tmp)


            '**********************************************************************************************************
            'set the list box to current item if necessary
            Dim MenuTool As FLContextMenuItem

            'first add the tools and set the index
            cboRightClick.Items.Clear()

            ' Only tool IDs above 0 are offered. CurrentToolIndex records the last entry whose
            ' Command matches the single right-click command.
            For Each CurrentTool In RightClickContextObj.AllToolsCollection
                If CurrentTool > 0 Then
                    MenuTool = New FLContextMenuItem(CurrentTool)
                    cboRightClick.Items.Add(MenuTool)
                    If MenuTool.Command = RightClickContextObj.SingleCommand Then
                        CurrentToolIndex = cboRightClick.Items.Count - 1
                    End If
                End If
            Next

            'then set the action
            If CurrentToolIndex Then
                cboRightClick.SelectedIndex = CurrentToolIndex
            Else
                cboRightClick.SelectedIndex = 0
            End If

            ' This hands the dialog the current tool set to edit.
            Me.TempContextMenu = RightClickContextObj.CurrentTools


            ' Action 0 means none and ExecuteCommand runs the single command. Every other value
            ' shows the context menu.
            If RightClickContextObj.Action = 0 Then
                Me.chkRightClickNone.Checked = True
            ElseIf RightClickContextObj.Action = RightClickAction.ACTION_TYPE.ExecuteCommand Then
                Me.chkRightClickCmd.Checked = True
            Else
                Me.chkRightClickMenu.Checked = True
            End If

            '**********************************************************************************************************
            'change-get refilled area shading option from ver 2.3 and above - 12/8/2008
            'these are the values that can be set and sent to the print dialog
            'idRefill = 51
            '
            '//  Refill Value:
            '//      idRefillWireframe   Refill shown as a wireframe.
            '//          - The wireframe main value is 0 so if value returned is 0 then this should be set.
            '//
            '//      idRefillHide        Refill hidden (nothing drawn).
            '//          - Hide option value is 2
            '//
            '//      idRefillShade       Refill shaded without refill outline.
            '//          - Shade option value is 3
            '//
            '//      idRefillShadeWOutline   Refill shaded with refill outline.
            '//          - Shade with outline option value is 4

            ' set refill option

            FLAPI.GetFLConfig(gChannel, 51, Tmp, Buffer)
            ' There is no case for 1; 1 or any other unknown value leaves every refill radio
            ' unchanged.
            Select Case Tmp
                'it is equal to 0 , then the refil wireframe radio button is checked
                Case 0
                    Me.rdoWireframe.Checked = True
                Case 2
                    'it is equal to 2, th the refil hide is checked
                    Me.rdoHide.Checked = True
                    'it is equal to 3, the the refil shade is checked
                Case 3
                    Me.rdoShade.Checked = True
                Case 4
                    'if it is equatal to 4, then the refill shade with refil outline is checked
                    Me.rdoShadeWOutline.Checked = True
            End Select

            '***************************************************************************************

            'enable and set up for the use of layers
            ' moved navpanel enabling here so formload is not enabling these fields

            If chkUseNavPanel.Checked = True Then
                gVars.UseNavPanel = True
                Me.chkAutoHideNavPnl.Enabled = True
                Me.chkSmartListOn.Enabled = True
                Me.chkPreserveCase.Enabled = True
                Me.txtSmartGroups.Enabled = True
                Me.Label3.Enabled = True
                Me.btnSGBrowse.Enabled = True
            Else
                gVars.UseNavPanel = False
                Me.chkAutoHideNavPnl.Enabled = False
                Me.chkSmartListOn.Enabled = False
                Me.chkPreserveCase.Enabled = False
                Me.txtSmartGroups.Enabled = False
                Me.Label3.Enabled = False
                Me.btnSGBrowse.Enabled = False
            End If


            ' The coordinate option can be changed only while the status bar is on.
            Me.chkShowCoords.Enabled = chkStatusBarOn.Checked

            'enable the font library if the usercadfonts are enabled
            ' moved to postion after UseNavPanel enabling, state of chkUseCadFonts affects this
            If chkUseCadFonts.Checked = True Then

                Me.lstFontPath.Enabled = True
                Me.btnCadFontPath.Enabled = True
                Me.txtFontLibrary.Enabled = True
                Me.btnDGNFontLibrary.Enabled = True
                'this button can be disabled (PrefMan) but DEFAULT = on)
                If Me.lstFontPath.SelectedIndex > -1 Then
                    Me.btnRemoveFontPath.Enabled = True
                Else
                    Me.btnRemoveFontPath.Enabled = False
                End If
            Else
                Me.lstFontPath.Enabled = False
                Me.btnRemoveFontPath.Enabled = False
                Me.btnCadFontPath.Enabled = False
                Me.txtFontLibrary.Enabled = False
                Me.btnDGNFontLibrary.Enabled = False
            End If

            '**********************************************************************************************************
            'change 1/25/2007
            'get toolbar enabled status from settings class (BUG 349)
            '19.9 used in routine FilteredToolbar()
            chkUseFunctionToolBar.Checked = gVars.UseFunctionToolbar
            chkUseLinkToolBar.Checked = gVars.UseLinkToolbar
            chkUseRedlineToolBar.Checked = gVars.UseRedlineToolbar
            chkUseRedEntityToolbar.Checked = gVars.UseRedEntityToolbar


            'as new options pages are added - put the function calls here to load the options
            'change the function call on each to the new function that is in the module for each page
            'keep the same calling parameters

            'data tab
            DataStub.Data_GetOptions(pnlData, btnOpt8)

            'dbms tab
            DBMS_GetOptions(pnlDBMS, btnOpt9)


        Catch ex As Exception
            ' Any exception skips everything after the failing step, including the Data and DBMS
            ' tab loaders. Controls not yet reached keep their designer values.
            HandleError(True, ex, "", "GetOptions")
        Finally
            Me.InGetSettings = False
        End Try
    End Sub

#End Region

End Class
