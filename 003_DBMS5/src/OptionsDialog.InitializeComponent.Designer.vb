Partial Class OptionsDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OptionsDialog))
        Me.pnlOptions = New System.Windows.Forms.Panel
        Me.btnOption7 = New DevComponents.DotNetBar.ButtonX
        Me.btnOption6 = New DevComponents.DotNetBar.ButtonX
        Me.btnOption5 = New DevComponents.DotNetBar.ButtonX
        Me.btnOption4 = New DevComponents.DotNetBar.ButtonX
        Me.btnOption3 = New DevComponents.DotNetBar.ButtonX
        Me.btnOption2 = New DevComponents.DotNetBar.ButtonX
        Me.btnOption1 = New DevComponents.DotNetBar.ButtonX
        Me.chkVerifyPaths_old = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.pnlContainer = New System.Windows.Forms.Panel
        Me.pnlAppearance = New System.Windows.Forms.Panel
        Me.btnRemoveToolbarSettings = New DevComponents.DotNetBar.ButtonX
        Me.chkUseLinkToolBar = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseRedEntityToolbar = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseRedlineToolBar = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseFunctionToolBar = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label43 = New System.Windows.Forms.Label
        Me.txtMaxNumWindows = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label17 = New System.Windows.Forms.Label
        Me.chkShowCoords = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkStatusBarOn = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkAutoTile = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnSGBrowse = New DevComponents.DotNetBar.ButtonX
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSmartGroups = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.chkPreserveCase = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnBGExeptions = New DevComponents.DotNetBar.ButtonX
        Me.cboBackgroundColor = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.chkUseGasGauge = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseLayoutTabs = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseMDITabs = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseScrollBars = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkSmartListOn = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkAutoHideNavPnl = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseNavPanel = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.pnlViewConfig = New System.Windows.Forms.Panel
        Me.btnLayerConfigFolder = New DevComponents.DotNetBar.ButtonX
        Me.txtLayerConfigFolder = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.chkLayerConfigFolder = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.gpnl3DDispMode = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.rdoShadeWOutline = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoShade = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoHide = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoWireframe = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.lbl3DDispMode = New System.Windows.Forms.Label
        Me.txtDGNView = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label29 = New System.Windows.Forms.Label
        Me.GroupPanel7 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.rdoVMModelSpace = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoVMPaperSpace = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoVMLastSaved = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label16 = New System.Windows.Forms.Label
        Me.chkMonoVector = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.rdoDarkest = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoDark = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoLight = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoLightest = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkAutoMaximize = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoLastSaved = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkGrayScaleV = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkGrayScaleCR = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkGrayScaleBWR = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label8 = New System.Windows.Forms.Label
        Me.rdoZoomExtents = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUsePhotometricFlag = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.pnlMail = New System.Windows.Forms.Panel
        Me.txtNote = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtSubject = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtCC = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtTo = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.chkLink = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkXrefs = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkRedline = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkDrawing = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnSave = New DevComponents.DotNetBar.ButtonX
        Me.btnOK = New DevComponents.DotNetBar.ButtonX
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX
        Me.pnlGeneral = New System.Windows.Forms.Panel
        Me.Label44 = New System.Windows.Forms.Label
        Me.chkStandyEnabled = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkAutoRunEnabled = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label42 = New System.Windows.Forms.Label
        Me.grpRightClickAction = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.btnConfigureRightClick = New DevComponents.DotNetBar.ButtonX
        Me.cboRightClick = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.chkRightClickMenu = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkRightClickCmd = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkRightClickNone = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label41 = New System.Windows.Forms.Label
        Me.chkSaveLastDirectory = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkDoNotAllowSecondInstance = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkOpenInNewWindow = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupPanel6 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.txtDGNMultiplier = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label19 = New System.Windows.Forms.Label
        Me.rdoDesignUnits = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoSubUnits = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoMasterUnits = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.txtMultiplier = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label18 = New System.Windows.Forms.Label
        Me.rdoMeters = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoCentimeters = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoUserUnits = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoFeet = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoInches = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.pnlPickBox = New System.Windows.Forms.Panel
        Me.tbPickBox = New System.Windows.Forms.TrackBar
        Me.chkUseDynamicPan = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.pnlAccuracy = New System.Windows.Forms.Panel
        Me.chkPromptForMissingFiles = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnRemoveXrefPath = New DevComponents.DotNetBar.ButtonX
        Me.lstXrefPath = New System.Windows.Forms.ListBox
        Me.btnRemoveFontPath = New DevComponents.DotNetBar.ButtonX
        Me.lstFontPath = New System.Windows.Forms.ListBox
        Me.btnXrefPath = New DevComponents.DotNetBar.ButtonX
        Me.Label30 = New System.Windows.Forms.Label
        Me.chkDisplayXrefs = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkDisplayAllAttributes = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkDisplayFills = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseLineTypes = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnDGNFontLibrary = New DevComponents.DotNetBar.ButtonX
        Me.txtFontLibrary = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label27 = New System.Windows.Forms.Label
        Me.btnCadFontPath = New DevComponents.DotNetBar.ButtonX
        Me.Label26 = New System.Windows.Forms.Label
        Me.chkUseCadFonts = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.cboDefaultfont = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtMaxSpline = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtMaxHatch = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtMaxSegments = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtCircleSmoothness = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label14 = New System.Windows.Forms.Label
        Me.pnlRedLink = New System.Windows.Forms.Panel
        Me.chkShowViewMarks = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkRestoreLinkZmState = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseDefaultLinkSymbol = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnDefaultLinkSymbol = New DevComponents.DotNetBar.ButtonX
        Me.txtDefaultLinkSymbol = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.chkUseLinkFileFolder = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnLinkFileFolder = New DevComponents.DotNetBar.ButtonX
        Me.txtLinkFileFolder = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label40 = New System.Windows.Forms.Label
        Me.chkUseDefaultRedSymbol = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnDefaultRedSymbol = New DevComponents.DotNetBar.ButtonX
        Me.txtDefaultRedSymbol = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.chkApplyGlobalDefaults = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkUseRedOptionsFolder = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnRedOptionsFolder = New DevComponents.DotNetBar.ButtonX
        Me.txtRedOptionsFolder = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.chkUseRedFileFolder = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnRedFileFolder = New DevComponents.DotNetBar.ButtonX
        Me.txtRedFileFolder = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label39 = New System.Windows.Forms.Label
        Me.pnlPrinting = New System.Windows.Forms.Panel
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtMaxTileSize = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label45 = New System.Windows.Forms.Label
        Me.rdoACADCTB = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkForceVector = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkPrintBW = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.pnlMask = New System.Windows.Forms.Panel
        Me.cboStampPosition = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.chkEnableStamping = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnFLPCPSettings = New DevComponents.DotNetBar.ButtonX
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtPenWidth = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label34 = New System.Windows.Forms.Label
        Me.rdoACADPCP = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoFLPCP = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnPCPFile = New DevComponents.DotNetBar.ButtonX
        Me.txtPCPFile = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label33 = New System.Windows.Forms.Label
        Me.rdoNoPCP = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupPanel8 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.ButtonX3 = New DevComponents.DotNetBar.ButtonX
        Me.btnSV_Date = New DevComponents.DotNetBar.ButtonItem
        Me.btnSV_Time = New DevComponents.DotNetBar.ButtonItem
        Me.btnSV_Path = New DevComponents.DotNetBar.ButtonItem
        Me.btnSV_FileName = New DevComponents.DotNetBar.ButtonItem
        Me.btnSV_FLuser = New DevComponents.DotNetBar.ButtonItem
        Me.btnSV_WinUser = New DevComponents.DotNetBar.ButtonItem
        Me.btnSV_Return = New DevComponents.DotNetBar.ButtonItem
        Me.rdoOpaque = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.rdoTransparent = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtStamp = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label37 = New System.Windows.Forms.Label
        Me.btnStampFont = New DevComponents.DotNetBar.ButtonX
        Me.txtStampFont = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label36 = New System.Windows.Forms.Label
        Me.pnlOpt = New DevComponents.DotNetBar.ItemPanel
        Me.chkVerifyPaths = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnOpt4 = New DevComponents.DotNetBar.ButtonItem
        Me.btnOpt1 = New DevComponents.DotNetBar.ButtonItem
        Me.btnOpt2 = New DevComponents.DotNetBar.ButtonItem
        Me.btnOpt5 = New DevComponents.DotNetBar.ButtonItem
        Me.btnOpt6 = New DevComponents.DotNetBar.ButtonItem
        Me.btnOpt3 = New DevComponents.DotNetBar.ButtonItem
        Me.btnOpt7 = New DevComponents.DotNetBar.ButtonItem
        Me.btnOpt8 = New DevComponents.DotNetBar.ButtonItem
        Me.pnlData = New System.Windows.Forms.Panel
        Me.btnOpt9 = New DevComponents.DotNetBar.ButtonItem
        Me.pnlDBMS = New System.Windows.Forms.Panel
        Me.pnlOptions.SuspendLayout()
        Me.pnlAppearance.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.pnlViewConfig.SuspendLayout()
        Me.gpnl3DDispMode.SuspendLayout()
        Me.GroupPanel7.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.pnlMail.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.pnlGeneral.SuspendLayout()
        Me.grpRightClickAction.SuspendLayout()
        Me.GroupPanel6.SuspendLayout()
        Me.GroupPanel5.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        CType(Me.tbPickBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAccuracy.SuspendLayout()
        Me.pnlRedLink.SuspendLayout()
        Me.pnlPrinting.SuspendLayout()
        Me.pnlMask.SuspendLayout()
        Me.GroupPanel8.SuspendLayout()
        Me.pnlOpt.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlOptions
        '
        Me.pnlOptions.BackColor = System.Drawing.Color.White
        Me.pnlOptions.Controls.Add(Me.btnOption7)
        Me.pnlOptions.Controls.Add(Me.btnOption6)
        Me.pnlOptions.Controls.Add(Me.btnOption5)
        Me.pnlOptions.Controls.Add(Me.btnOption4)
        Me.pnlOptions.Controls.Add(Me.btnOption3)
        Me.pnlOptions.Controls.Add(Me.btnOption2)
        Me.pnlOptions.Controls.Add(Me.btnOption1)
        Me.pnlOptions.Controls.Add(Me.chkVerifyPaths_old)
        Me.pnlOptions.Location = New System.Drawing.Point(8, 8)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(136, 320)
        Me.pnlOptions.TabIndex = 6
        Me.pnlOptions.Visible = False
        '
        'btnOption7
        '
        Me.btnOption7.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOption7.BackColor = System.Drawing.Color.Transparent
        Me.btnOption7.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOption7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption7.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOption7.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.btnOption7.Location = New System.Drawing.Point(8, 175)
        Me.btnOption7.Name = "btnOption7"
        Me.btnOption7.Size = New System.Drawing.Size(120, 28)
        Me.btnOption7.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.btnOption7.TabIndex = 10
        Me.btnOption7.Text = "Printing"
        '
        'btnOption6
        '
        Me.btnOption6.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOption6.BackColor = System.Drawing.Color.Transparent
        Me.btnOption6.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOption6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption6.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOption6.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.btnOption6.Location = New System.Drawing.Point(8, 119)
        Me.btnOption6.Name = "btnOption6"
        Me.btnOption6.Size = New System.Drawing.Size(120, 28)
        Me.btnOption6.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.btnOption6.TabIndex = 9
        Me.btnOption6.Text = "Redline/Linking"
        '
        'btnOption5
        '
        Me.btnOption5.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOption5.BackColor = System.Drawing.Color.Transparent
        Me.btnOption5.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOption5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption5.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOption5.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.btnOption5.Location = New System.Drawing.Point(8, 91)
        Me.btnOption5.Name = "btnOption5"
        Me.btnOption5.Size = New System.Drawing.Size(120, 28)
        Me.btnOption5.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.btnOption5.TabIndex = 8
        Me.btnOption5.Text = "Accuracy"
        '
        'btnOption4
        '
        Me.btnOption4.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOption4.BackColor = System.Drawing.Color.Transparent
        Me.btnOption4.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOption4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption4.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOption4.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.btnOption4.Location = New System.Drawing.Point(8, 8)
        Me.btnOption4.Name = "btnOption4"
        Me.btnOption4.Size = New System.Drawing.Size(120, 28)
        Me.btnOption4.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.btnOption4.TabIndex = 7
        Me.btnOption4.Text = "General"
        '
        'btnOption3
        '
        Me.btnOption3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOption3.BackColor = System.Drawing.Color.Transparent
        Me.btnOption3.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOption3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption3.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOption3.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.btnOption3.Location = New System.Drawing.Point(8, 147)
        Me.btnOption3.Name = "btnOption3"
        Me.btnOption3.Size = New System.Drawing.Size(120, 28)
        Me.btnOption3.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.btnOption3.TabIndex = 6
        Me.btnOption3.Text = "Mail Defaults"
        '
        'btnOption2
        '
        Me.btnOption2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOption2.BackColor = System.Drawing.Color.Transparent
        Me.btnOption2.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOption2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption2.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOption2.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.btnOption2.Location = New System.Drawing.Point(8, 63)
        Me.btnOption2.Name = "btnOption2"
        Me.btnOption2.Size = New System.Drawing.Size(120, 28)
        Me.btnOption2.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.btnOption2.TabIndex = 5
        Me.btnOption2.Text = "Drawing Config"
        '
        'btnOption1
        '
        Me.btnOption1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOption1.BackColor = System.Drawing.Color.Transparent
        Me.btnOption1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOption1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption1.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOption1.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.btnOption1.Location = New System.Drawing.Point(8, 36)
        Me.btnOption1.Name = "btnOption1"
        Me.btnOption1.Size = New System.Drawing.Size(120, 28)
        Me.btnOption1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.btnOption1.TabIndex = 4
        Me.btnOption1.Text = "Appearance"
        '
        'chkVerifyPaths_old
        '
        Me.chkVerifyPaths_old.Checked = True
        Me.chkVerifyPaths_old.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerifyPaths_old.CheckValue = "Y"
        Me.chkVerifyPaths_old.Location = New System.Drawing.Point(15, 296)
        Me.chkVerifyPaths_old.Name = "chkVerifyPaths_old"
        Me.chkVerifyPaths_old.Size = New System.Drawing.Size(104, 16)
        Me.chkVerifyPaths_old.TabIndex = 53
        Me.chkVerifyPaths_old.Text = "Verify All Paths"
        '
        'pnlContainer
        '
        Me.pnlContainer.AutoScroll = True
        Me.pnlContainer.BackColor = System.Drawing.Color.White
        Me.pnlContainer.Location = New System.Drawing.Point(152, 8)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(464, 320)
        Me.pnlContainer.TabIndex = 7
        '
        'pnlAppearance
        '
        Me.pnlAppearance.BackColor = System.Drawing.Color.White
        Me.pnlAppearance.Controls.Add(Me.btnRemoveToolbarSettings)
        Me.pnlAppearance.Controls.Add(Me.chkUseLinkToolBar)
        Me.pnlAppearance.Controls.Add(Me.chkUseRedEntityToolbar)
        Me.pnlAppearance.Controls.Add(Me.chkUseRedlineToolBar)
        Me.pnlAppearance.Controls.Add(Me.chkUseFunctionToolBar)
        Me.pnlAppearance.Controls.Add(Me.Label43)
        Me.pnlAppearance.Controls.Add(Me.txtMaxNumWindows)
        Me.pnlAppearance.Controls.Add(Me.Label17)
        Me.pnlAppearance.Controls.Add(Me.chkShowCoords)
        Me.pnlAppearance.Controls.Add(Me.chkStatusBarOn)
        Me.pnlAppearance.Controls.Add(Me.chkAutoTile)
        Me.pnlAppearance.Controls.Add(Me.btnSGBrowse)
        Me.pnlAppearance.Controls.Add(Me.Label3)
        Me.pnlAppearance.Controls.Add(Me.txtSmartGroups)
        Me.pnlAppearance.Controls.Add(Me.chkPreserveCase)
        Me.pnlAppearance.Controls.Add(Me.GroupPanel2)
        Me.pnlAppearance.Controls.Add(Me.chkUseGasGauge)
        Me.pnlAppearance.Controls.Add(Me.chkUseLayoutTabs)
        Me.pnlAppearance.Controls.Add(Me.chkUseMDITabs)
        Me.pnlAppearance.Controls.Add(Me.chkUseScrollBars)
        Me.pnlAppearance.Controls.Add(Me.Label2)
        Me.pnlAppearance.Controls.Add(Me.chkSmartListOn)
        Me.pnlAppearance.Controls.Add(Me.chkAutoHideNavPnl)
        Me.pnlAppearance.Controls.Add(Me.chkUseNavPanel)
        Me.pnlAppearance.Controls.Add(Me.Label7)
        Me.pnlAppearance.Controls.Add(Me.Label6)
        Me.pnlAppearance.Controls.Add(Me.pnlHeader)
        Me.pnlAppearance.Location = New System.Drawing.Point(50, -208)
        Me.pnlAppearance.Name = "pnlAppearance"
        Me.pnlAppearance.Size = New System.Drawing.Size(532, 1000)
        Me.pnlAppearance.TabIndex = 9
        Me.pnlAppearance.Visible = False
        '
        'btnRemoveToolbarSettings
        '
        Me.btnRemoveToolbarSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRemoveToolbarSettings.Location = New System.Drawing.Point(102, 598)
        Me.btnRemoveToolbarSettings.Name = "btnRemoveToolbarSettings"
        Me.btnRemoveToolbarSettings.Size = New System.Drawing.Size(136, 20)
        Me.btnRemoveToolbarSettings.TabIndex = 53
        Me.btnRemoveToolbarSettings.Text = "Return to Default Tools"
        '
        'chkUseLinkToolBar
        '
        Me.chkUseLinkToolBar.Location = New System.Drawing.Point(60, 566)
        Me.chkUseLinkToolBar.Name = "chkUseLinkToolBar"
        Me.chkUseLinkToolBar.Size = New System.Drawing.Size(264, 24)
        Me.chkUseLinkToolBar.TabIndex = 52
        Me.chkUseLinkToolBar.Text = "Use Linking ToolBar"
        '
        'chkUseRedEntityToolbar
        '
        Me.chkUseRedEntityToolbar.Location = New System.Drawing.Point(60, 538)
        Me.chkUseRedEntityToolbar.Name = "chkUseRedEntityToolbar"
        Me.chkUseRedEntityToolbar.Size = New System.Drawing.Size(264, 24)
        Me.chkUseRedEntityToolbar.TabIndex = 51
        Me.chkUseRedEntityToolbar.Text = "Use Redline Entity ToolBar"
        '
        'chkUseRedlineToolBar
        '
        Me.chkUseRedlineToolBar.Location = New System.Drawing.Point(60, 514)
        Me.chkUseRedlineToolBar.Name = "chkUseRedlineToolBar"
        Me.chkUseRedlineToolBar.Size = New System.Drawing.Size(148, 16)
        Me.chkUseRedlineToolBar.TabIndex = 50
        Me.chkUseRedlineToolBar.Text = "Use Redline ToolBar"
        '
        'chkUseFunctionToolBar
        '
        Me.chkUseFunctionToolBar.Location = New System.Drawing.Point(60, 486)
        Me.chkUseFunctionToolBar.Name = "chkUseFunctionToolBar"
        Me.chkUseFunctionToolBar.Size = New System.Drawing.Size(148, 16)
        Me.chkUseFunctionToolBar.TabIndex = 49
        Me.chkUseFunctionToolBar.Text = "Use Function ToolBar"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label43.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label43.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label43.Location = New System.Drawing.Point(8, 442)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(444, 24)
        Me.Label43.TabIndex = 48
        Me.Label43.Text = "Tool Bars"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxNumWindows
        '
        Me.txtMaxNumWindows.AutoSize = False
        '
        '
        '
        Me.txtMaxNumWindows.Border.Class = "TextBoxBorder"
        Me.txtMaxNumWindows.Location = New System.Drawing.Point(200, 956)
        Me.txtMaxNumWindows.Name = "txtMaxNumWindows"
        Me.txtMaxNumWindows.Size = New System.Drawing.Size(52, 20)
        Me.txtMaxNumWindows.TabIndex = 47
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(64, 959)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(134, 16)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = "Max Number of Windows:"
        '
        'chkShowCoords
        '
        Me.chkShowCoords.Location = New System.Drawing.Point(92, 140)
        Me.chkShowCoords.Name = "chkShowCoords"
        Me.chkShowCoords.Size = New System.Drawing.Size(148, 16)
        Me.chkShowCoords.TabIndex = 45
        Me.chkShowCoords.Text = "Show Coordinates"
        '
        'chkStatusBarOn
        '
        Me.chkStatusBarOn.Location = New System.Drawing.Point(64, 112)
        Me.chkStatusBarOn.Name = "chkStatusBarOn"
        Me.chkStatusBarOn.Size = New System.Drawing.Size(148, 16)
        Me.chkStatusBarOn.TabIndex = 44
        Me.chkStatusBarOn.Text = "Use Status Bar"
        '
        'chkAutoTile
        '
        Me.chkAutoTile.Location = New System.Drawing.Point(60, 900)
        Me.chkAutoTile.Name = "chkAutoTile"
        Me.chkAutoTile.Size = New System.Drawing.Size(200, 16)
        Me.chkAutoTile.TabIndex = 43
        Me.chkAutoTile.Text = "Automatically Tile New Windows"
        '
        'btnSGBrowse
        '
        Me.btnSGBrowse.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSGBrowse.Location = New System.Drawing.Point(408, 379)
        Me.btnSGBrowse.Name = "btnSGBrowse"
        Me.btnSGBrowse.Size = New System.Drawing.Size(28, 20)
        Me.btnSGBrowse.TabIndex = 42
        Me.btnSGBrowse.Text = "..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(89, 362)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 16)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "SmartGroups Folder:"
        '
        'txtSmartGroups
        '
        Me.txtSmartGroups.AutoSize = False
        '
        '
        '
        Me.txtSmartGroups.Border.Class = "TextBoxBorder"
        Me.txtSmartGroups.Location = New System.Drawing.Point(91, 379)
        Me.txtSmartGroups.Name = "txtSmartGroups"
        Me.txtSmartGroups.Size = New System.Drawing.Size(308, 20)
        Me.txtSmartGroups.TabIndex = 40
        '
        'chkPreserveCase
        '
        Me.chkPreserveCase.Location = New System.Drawing.Point(88, 327)
        Me.chkPreserveCase.Name = "chkPreserveCase"
        Me.chkPreserveCase.Size = New System.Drawing.Size(264, 24)
        Me.chkPreserveCase.TabIndex = 39
        Me.chkPreserveCase.Text = "Preserve Case for File/Folder Lists"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.Label13)
        Me.GroupPanel2.Controls.Add(Me.btnBGExeptions)
        Me.GroupPanel2.Controls.Add(Me.cboBackgroundColor)
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Location = New System.Drawing.Point(36, 700)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(368, 88)
        '
        '
        '
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextColor = System.Drawing.Color.Black
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.TabIndex = 38
        Me.GroupPanel2.Text = "Background Color"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(22, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(73, 16)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Default Color:"
        '
        'btnBGExeptions
        '
        Me.btnBGExeptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnBGExeptions.Location = New System.Drawing.Point(24, 40)
        Me.btnBGExeptions.Name = "btnBGExeptions"
        Me.btnBGExeptions.Size = New System.Drawing.Size(272, 16)
        Me.btnBGExeptions.TabIndex = 31
        Me.btnBGExeptions.Text = "Exceptions for file types"
        '
        'cboBackgroundColor
        '
        Me.cboBackgroundColor.DisplayMember = "Text"
        Me.cboBackgroundColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBackgroundColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackgroundColor.Location = New System.Drawing.Point(102, 13)
        Me.cboBackgroundColor.Name = "cboBackgroundColor"
        Me.cboBackgroundColor.Size = New System.Drawing.Size(192, 21)
        Me.cboBackgroundColor.TabIndex = 26
        '
        'chkUseGasGauge
        '
        Me.chkUseGasGauge.Location = New System.Drawing.Point(60, 868)
        Me.chkUseGasGauge.Name = "chkUseGasGauge"
        Me.chkUseGasGauge.Size = New System.Drawing.Size(200, 16)
        Me.chkUseGasGauge.TabIndex = 36
        Me.chkUseGasGauge.Text = "Use Gas Gauge"
        '
        'chkUseLayoutTabs
        '
        Me.chkUseLayoutTabs.Location = New System.Drawing.Point(60, 840)
        Me.chkUseLayoutTabs.Name = "chkUseLayoutTabs"
        Me.chkUseLayoutTabs.Size = New System.Drawing.Size(200, 16)
        Me.chkUseLayoutTabs.TabIndex = 35
        Me.chkUseLayoutTabs.Text = "Use Layout/Sheet/Page Tabs"
        '
        'chkUseMDITabs
        '
        Me.chkUseMDITabs.Location = New System.Drawing.Point(60, 928)
        Me.chkUseMDITabs.Name = "chkUseMDITabs"
        Me.chkUseMDITabs.Size = New System.Drawing.Size(200, 16)
        Me.chkUseMDITabs.TabIndex = 34
        Me.chkUseMDITabs.Text = "Use Tabs for Multiple Windows"
        '
        'chkUseScrollBars
        '
        Me.chkUseScrollBars.BackColor = System.Drawing.Color.Transparent
        Me.chkUseScrollBars.Location = New System.Drawing.Point(60, 812)
        Me.chkUseScrollBars.Name = "chkUseScrollBars"
        Me.chkUseScrollBars.Size = New System.Drawing.Size(200, 16)
        Me.chkUseScrollBars.TabIndex = 33
        Me.chkUseScrollBars.Text = "Use Scroll Bars"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.Location = New System.Drawing.Point(8, 660)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(444, 24)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Viewing Window settings..."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSmartListOn
        '
        Me.chkSmartListOn.Location = New System.Drawing.Point(88, 298)
        Me.chkSmartListOn.Name = "chkSmartListOn"
        Me.chkSmartListOn.Size = New System.Drawing.Size(264, 24)
        Me.chkSmartListOn.TabIndex = 28
        Me.chkSmartListOn.Text = "Represent Current Drawing Window"
        '
        'chkAutoHideNavPnl
        '
        Me.chkAutoHideNavPnl.Location = New System.Drawing.Point(88, 274)
        Me.chkAutoHideNavPnl.Name = "chkAutoHideNavPnl"
        Me.chkAutoHideNavPnl.Size = New System.Drawing.Size(148, 16)
        Me.chkAutoHideNavPnl.TabIndex = 27
        Me.chkAutoHideNavPnl.Text = "Auto Hide"
        '
        'chkUseNavPanel
        '
        Me.chkUseNavPanel.Location = New System.Drawing.Point(60, 246)
        Me.chkUseNavPanel.Name = "chkUseNavPanel"
        Me.chkUseNavPanel.Size = New System.Drawing.Size(148, 16)
        Me.chkUseNavPanel.TabIndex = 26
        Me.chkUseNavPanel.Text = "Use Navigation Panel"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label7.Location = New System.Drawing.Point(8, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(444, 24)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "General"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label6.Location = New System.Drawing.Point(8, 202)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(444, 24)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Navagation Panel"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHeader
        '
        Me.pnlHeader.BackgroundImage = CType(resources.GetObject("pnlHeader.BackgroundImage"), System.Drawing.Image)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(532, 56)
        Me.pnlHeader.TabIndex = 19
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(28, 20)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(404, 20)
        Me.lblHeader.TabIndex = 19
        Me.lblHeader.Text = "Set the Appearance options..."
        '
        'pnlViewConfig
        '
        Me.pnlViewConfig.BackColor = System.Drawing.Color.White
        Me.pnlViewConfig.Controls.Add(Me.btnLayerConfigFolder)
        Me.pnlViewConfig.Controls.Add(Me.txtLayerConfigFolder)
        Me.pnlViewConfig.Controls.Add(Me.chkLayerConfigFolder)
        Me.pnlViewConfig.Controls.Add(Me.gpnl3DDispMode)
        Me.pnlViewConfig.Controls.Add(Me.lbl3DDispMode)
        Me.pnlViewConfig.Controls.Add(Me.txtDGNView)
        Me.pnlViewConfig.Controls.Add(Me.Label29)
        Me.pnlViewConfig.Controls.Add(Me.GroupPanel7)
        Me.pnlViewConfig.Controls.Add(Me.Label16)
        Me.pnlViewConfig.Controls.Add(Me.chkMonoVector)
        Me.pnlViewConfig.Controls.Add(Me.GroupPanel3)
        Me.pnlViewConfig.Controls.Add(Me.Label5)
        Me.pnlViewConfig.Controls.Add(Me.chkAutoMaximize)
        Me.pnlViewConfig.Controls.Add(Me.rdoLastSaved)
        Me.pnlViewConfig.Controls.Add(Me.Label4)
        Me.pnlViewConfig.Controls.Add(Me.chkGrayScaleV)
        Me.pnlViewConfig.Controls.Add(Me.chkGrayScaleCR)
        Me.pnlViewConfig.Controls.Add(Me.chkGrayScaleBWR)
        Me.pnlViewConfig.Controls.Add(Me.Label8)
        Me.pnlViewConfig.Controls.Add(Me.rdoZoomExtents)
        Me.pnlViewConfig.Controls.Add(Me.chkUsePhotometricFlag)
        Me.pnlViewConfig.Location = New System.Drawing.Point(80, -248)
        Me.pnlViewConfig.Name = "pnlViewConfig"
        Me.pnlViewConfig.Size = New System.Drawing.Size(506, 1044)
        Me.pnlViewConfig.TabIndex = 10
        Me.pnlViewConfig.Visible = False
        '
        'btnLayerConfigFolder
        '
        Me.btnLayerConfigFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnLayerConfigFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLayerConfigFolder.ForeColor = System.Drawing.Color.Black
        Me.btnLayerConfigFolder.Location = New System.Drawing.Point(432, 254)
        Me.btnLayerConfigFolder.Name = "btnLayerConfigFolder"
        Me.btnLayerConfigFolder.Size = New System.Drawing.Size(28, 20)
        Me.btnLayerConfigFolder.TabIndex = 64
        Me.btnLayerConfigFolder.Text = "..."
        '
        'txtLayerConfigFolder
        '
        Me.txtLayerConfigFolder.AutoSize = False
        '
        '
        '
        Me.txtLayerConfigFolder.Border.Class = "TextBoxBorder"
        Me.txtLayerConfigFolder.Location = New System.Drawing.Point(48, 254)
        Me.txtLayerConfigFolder.Name = "txtLayerConfigFolder"
        Me.txtLayerConfigFolder.Size = New System.Drawing.Size(380, 20)
        Me.txtLayerConfigFolder.TabIndex = 63
        '
        'chkLayerConfigFolder
        '
        Me.chkLayerConfigFolder.Location = New System.Drawing.Point(40, 230)
        Me.chkLayerConfigFolder.Name = "chkLayerConfigFolder"
        Me.chkLayerConfigFolder.Size = New System.Drawing.Size(253, 16)
        Me.chkLayerConfigFolder.TabIndex = 45
        Me.chkLayerConfigFolder.Text = "Use this folder for Layer Configuration file:"
        '
        'gpnl3DDispMode
        '
        Me.gpnl3DDispMode.CanvasColor = System.Drawing.SystemColors.Control
        Me.gpnl3DDispMode.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.gpnl3DDispMode.Controls.Add(Me.rdoShadeWOutline)
        Me.gpnl3DDispMode.Controls.Add(Me.rdoShade)
        Me.gpnl3DDispMode.Controls.Add(Me.rdoHide)
        Me.gpnl3DDispMode.Controls.Add(Me.rdoWireframe)
        Me.gpnl3DDispMode.Location = New System.Drawing.Point(24, 896)
        Me.gpnl3DDispMode.Name = "gpnl3DDispMode"
        Me.gpnl3DDispMode.Size = New System.Drawing.Size(392, 113)
        '
        '
        '
        Me.gpnl3DDispMode.Style.BackColor = System.Drawing.Color.Transparent
        Me.gpnl3DDispMode.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.gpnl3DDispMode.Style.BackColorGradientAngle = 90
        Me.gpnl3DDispMode.Style.BorderBottomWidth = 1
        Me.gpnl3DDispMode.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.gpnl3DDispMode.Style.BorderLeftWidth = 1
        Me.gpnl3DDispMode.Style.BorderRightWidth = 1
        Me.gpnl3DDispMode.Style.BorderTopWidth = 1
        Me.gpnl3DDispMode.Style.CornerDiameter = 4
        Me.gpnl3DDispMode.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.gpnl3DDispMode.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.gpnl3DDispMode.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.gpnl3DDispMode.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.gpnl3DDispMode.TabIndex = 44
        '
        'rdoShadeWOutline
        '
        Me.rdoShadeWOutline.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoShadeWOutline.Location = New System.Drawing.Point(36, 83)
        Me.rdoShadeWOutline.Name = "rdoShadeWOutline"
        Me.rdoShadeWOutline.Size = New System.Drawing.Size(203, 16)
        Me.rdoShadeWOutline.TabIndex = 39
        Me.rdoShadeWOutline.Text = "Shade With Outline"
        '
        'rdoShade
        '
        Me.rdoShade.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoShade.Location = New System.Drawing.Point(36, 60)
        Me.rdoShade.Name = "rdoShade"
        Me.rdoShade.Size = New System.Drawing.Size(203, 16)
        Me.rdoShade.TabIndex = 37
        Me.rdoShade.Text = "Shade"
        '
        'rdoHide
        '
        Me.rdoHide.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoHide.Location = New System.Drawing.Point(36, 36)
        Me.rdoHide.Name = "rdoHide"
        Me.rdoHide.Size = New System.Drawing.Size(203, 16)
        Me.rdoHide.TabIndex = 36
        Me.rdoHide.Text = "Hide"
        '
        'rdoWireframe
        '
        Me.rdoWireframe.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoWireframe.Location = New System.Drawing.Point(36, 12)
        Me.rdoWireframe.Name = "rdoWireframe"
        Me.rdoWireframe.Size = New System.Drawing.Size(203, 16)
        Me.rdoWireframe.TabIndex = 35
        Me.rdoWireframe.Text = "Wire Frame"
        '
        'lbl3DDispMode
        '
        Me.lbl3DDispMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl3DDispMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl3DDispMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl3DDispMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3DDispMode.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbl3DDispMode.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl3DDispMode.Location = New System.Drawing.Point(8, 864)
        Me.lbl3DDispMode.Name = "lbl3DDispMode"
        Me.lbl3DDispMode.Size = New System.Drawing.Size(444, 24)
        Me.lbl3DDispMode.TabIndex = 43
        Me.lbl3DDispMode.Text = "3D Display Mode..."
        Me.lbl3DDispMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDGNView
        '
        Me.txtDGNView.AutoSize = False
        '
        '
        '
        Me.txtDGNView.Border.Class = "TextBoxBorder"
        Me.txtDGNView.Location = New System.Drawing.Point(164, 458)
        Me.txtDGNView.Name = "txtDGNView"
        Me.txtDGNView.Size = New System.Drawing.Size(40, 20)
        Me.txtDGNView.TabIndex = 42
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(18, 460)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(142, 16)
        Me.Label29.TabIndex = 41
        Me.Label29.Text = "Default View for DGN Files:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupPanel7
        '
        Me.GroupPanel7.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel7.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel7.Controls.Add(Me.rdoVMModelSpace)
        Me.GroupPanel7.Controls.Add(Me.rdoVMPaperSpace)
        Me.GroupPanel7.Controls.Add(Me.rdoVMLastSaved)
        Me.GroupPanel7.DrawTitleBox = False
        Me.GroupPanel7.Location = New System.Drawing.Point(30, 486)
        Me.GroupPanel7.Name = "GroupPanel7"
        Me.GroupPanel7.Size = New System.Drawing.Size(392, 105)
        '
        '
        '
        Me.GroupPanel7.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel7.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel7.Style.BackColorGradientAngle = 90
        Me.GroupPanel7.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderBottomWidth = 1
        Me.GroupPanel7.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel7.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderLeftWidth = 1
        Me.GroupPanel7.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderRightWidth = 1
        Me.GroupPanel7.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderTopWidth = 1
        Me.GroupPanel7.Style.CornerDiameter = 4
        Me.GroupPanel7.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel7.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel7.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel7.TabIndex = 40
        Me.GroupPanel7.Text = "For AutoCad Files "
        '
        'rdoVMModelSpace
        '
        Me.rdoVMModelSpace.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoVMModelSpace.Location = New System.Drawing.Point(36, 60)
        Me.rdoVMModelSpace.Name = "rdoVMModelSpace"
        Me.rdoVMModelSpace.Size = New System.Drawing.Size(203, 16)
        Me.rdoVMModelSpace.TabIndex = 36
        Me.rdoVMModelSpace.Text = "Force Model Space"
        '
        'rdoVMPaperSpace
        '
        Me.rdoVMPaperSpace.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoVMPaperSpace.Location = New System.Drawing.Point(36, 35)
        Me.rdoVMPaperSpace.Name = "rdoVMPaperSpace"
        Me.rdoVMPaperSpace.Size = New System.Drawing.Size(203, 16)
        Me.rdoVMPaperSpace.TabIndex = 35
        Me.rdoVMPaperSpace.Text = "Force Paper Space"
        '
        'rdoVMLastSaved
        '
        Me.rdoVMLastSaved.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoVMLastSaved.Location = New System.Drawing.Point(36, 10)
        Me.rdoVMLastSaved.Name = "rdoVMLastSaved"
        Me.rdoVMLastSaved.Size = New System.Drawing.Size(203, 16)
        Me.rdoVMLastSaved.TabIndex = 38
        Me.rdoVMLastSaved.Text = "As Last Saved"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label16.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label16.Location = New System.Drawing.Point(8, 420)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(444, 24)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Inititial View settings..."
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMonoVector
        '
        Me.chkMonoVector.Location = New System.Drawing.Point(40, 114)
        Me.chkMonoVector.Name = "chkMonoVector"
        Me.chkMonoVector.Size = New System.Drawing.Size(203, 16)
        Me.chkMonoVector.TabIndex = 38
        Me.chkMonoVector.Text = "Monochrome Vector"
        '
        'GroupPanel3
        '
        Me.GroupPanel3.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.rdoDarkest)
        Me.GroupPanel3.Controls.Add(Me.rdoDark)
        Me.GroupPanel3.Controls.Add(Me.rdoLight)
        Me.GroupPanel3.Controls.Add(Me.rdoLightest)
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Location = New System.Drawing.Point(32, 695)
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Size = New System.Drawing.Size(392, 128)
        '
        '
        '
        Me.GroupPanel3.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel3.TabIndex = 37
        Me.GroupPanel3.Text = "Contrast"
        '
        'rdoDarkest
        '
        Me.rdoDarkest.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoDarkest.Location = New System.Drawing.Point(36, 80)
        Me.rdoDarkest.Name = "rdoDarkest"
        Me.rdoDarkest.Size = New System.Drawing.Size(203, 16)
        Me.rdoDarkest.TabIndex = 37
        Me.rdoDarkest.Text = "Darkest"
        '
        'rdoDark
        '
        Me.rdoDark.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoDark.Location = New System.Drawing.Point(36, 56)
        Me.rdoDark.Name = "rdoDark"
        Me.rdoDark.Size = New System.Drawing.Size(203, 16)
        Me.rdoDark.TabIndex = 36
        Me.rdoDark.Text = "Dark"
        '
        'rdoLight
        '
        Me.rdoLight.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoLight.Location = New System.Drawing.Point(36, 32)
        Me.rdoLight.Name = "rdoLight"
        Me.rdoLight.Size = New System.Drawing.Size(203, 16)
        Me.rdoLight.TabIndex = 35
        Me.rdoLight.Text = "Light"
        '
        'rdoLightest
        '
        Me.rdoLightest.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoLightest.Location = New System.Drawing.Point(36, 8)
        Me.rdoLightest.Name = "rdoLightest"
        Me.rdoLightest.Size = New System.Drawing.Size(203, 16)
        Me.rdoLightest.TabIndex = 38
        Me.rdoLightest.Text = "Lightest"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label5.Location = New System.Drawing.Point(8, 629)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(444, 24)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Black and White Raster..."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAutoMaximize
        '
        Me.chkAutoMaximize.Location = New System.Drawing.Point(344, 360)
        Me.chkAutoMaximize.Name = "chkAutoMaximize"
        Me.chkAutoMaximize.Size = New System.Drawing.Size(203, 16)
        Me.chkAutoMaximize.TabIndex = 35
        Me.chkAutoMaximize.Text = "Auto Maximize Image"
        Me.chkAutoMaximize.Visible = False
        '
        'rdoLastSaved
        '
        Me.rdoLastSaved.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoLastSaved.Location = New System.Drawing.Point(40, 372)
        Me.rdoLastSaved.Name = "rdoLastSaved"
        Me.rdoLastSaved.Size = New System.Drawing.Size(292, 16)
        Me.rdoLastSaved.TabIndex = 34
        Me.rdoLastSaved.Text = "As Last Saved (Vector files)/One-to-One (Raster files)"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.Location = New System.Drawing.Point(8, 308)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(444, 24)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Initial  Zoom State..."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkGrayScaleV
        '
        Me.chkGrayScaleV.Location = New System.Drawing.Point(40, 198)
        Me.chkGrayScaleV.Name = "chkGrayScaleV"
        Me.chkGrayScaleV.Size = New System.Drawing.Size(203, 16)
        Me.chkGrayScaleV.TabIndex = 31
        Me.chkGrayScaleV.Text = "Gray Scale on Vector Files"
        '
        'chkGrayScaleCR
        '
        Me.chkGrayScaleCR.Location = New System.Drawing.Point(40, 174)
        Me.chkGrayScaleCR.Name = "chkGrayScaleCR"
        Me.chkGrayScaleCR.Size = New System.Drawing.Size(203, 16)
        Me.chkGrayScaleCR.TabIndex = 30
        Me.chkGrayScaleCR.Text = "Gray Scale on Color Raster Files"
        '
        'chkGrayScaleBWR
        '
        Me.chkGrayScaleBWR.Location = New System.Drawing.Point(40, 150)
        Me.chkGrayScaleBWR.Name = "chkGrayScaleBWR"
        Me.chkGrayScaleBWR.Size = New System.Drawing.Size(203, 16)
        Me.chkGrayScaleBWR.TabIndex = 29
        Me.chkGrayScaleBWR.Text = "Gray Scale on B&&W Raster Files"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label8.Location = New System.Drawing.Point(8, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(444, 24)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "General settings..."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rdoZoomExtents
        '
        Me.rdoZoomExtents.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoZoomExtents.Location = New System.Drawing.Point(40, 345)
        Me.rdoZoomExtents.Name = "rdoZoomExtents"
        Me.rdoZoomExtents.Size = New System.Drawing.Size(203, 16)
        Me.rdoZoomExtents.TabIndex = 34
        Me.rdoZoomExtents.Text = "Zoomed to Extents"
        '
        'chkUsePhotometricFlag
        '
        Me.chkUsePhotometricFlag.Location = New System.Drawing.Point(32, 668)
        Me.chkUsePhotometricFlag.Name = "chkUsePhotometricFlag"
        Me.chkUsePhotometricFlag.Size = New System.Drawing.Size(256, 16)
        Me.chkUsePhotometricFlag.TabIndex = 65
        Me.chkUsePhotometricFlag.Text = "Honor Photometric Flag"
        '
        'pnlMail
        '
        Me.pnlMail.BackColor = System.Drawing.Color.White
        Me.pnlMail.Controls.Add(Me.txtNote)
        Me.pnlMail.Controls.Add(Me.txtSubject)
        Me.pnlMail.Controls.Add(Me.txtCC)
        Me.pnlMail.Controls.Add(Me.txtTo)
        Me.pnlMail.Controls.Add(Me.GroupPanel1)
        Me.pnlMail.Controls.Add(Me.Label9)
        Me.pnlMail.Controls.Add(Me.Label10)
        Me.pnlMail.Controls.Add(Me.Label11)
        Me.pnlMail.Controls.Add(Me.Label12)
        Me.pnlMail.Location = New System.Drawing.Point(-10000, 84)
        Me.pnlMail.Name = "pnlMail"
        Me.pnlMail.Size = New System.Drawing.Size(540, 446)
        Me.pnlMail.TabIndex = 11
        '
        'txtNote
        '
        Me.txtNote.AcceptsReturn = True
        Me.txtNote.AutoSize = False
        '
        '
        '
        Me.txtNote.Border.Class = "TextBoxBorder"
        Me.txtNote.Location = New System.Drawing.Point(81, 200)
        Me.txtNote.MaxLength = 256
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(332, 88)
        Me.txtNote.TabIndex = 25
        Me.txtNote.Text = "txtNote"
        '
        'txtSubject
        '
        Me.txtSubject.AutoSize = False
        '
        '
        '
        Me.txtSubject.Border.Class = "TextBoxBorder"
        Me.txtSubject.Location = New System.Drawing.Point(81, 164)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(332, 21)
        Me.txtSubject.TabIndex = 24
        Me.txtSubject.Text = "txtSubject"
        '
        'txtCC
        '
        Me.txtCC.AutoSize = False
        '
        '
        '
        Me.txtCC.Border.Class = "TextBoxBorder"
        Me.txtCC.Location = New System.Drawing.Point(81, 128)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(332, 21)
        Me.txtCC.TabIndex = 23
        Me.txtCC.Text = "txtCC"
        '
        'txtTo
        '
        Me.txtTo.AutoSize = False
        '
        '
        '
        Me.txtTo.Border.Class = "TextBoxBorder"
        Me.txtTo.Location = New System.Drawing.Point(81, 92)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(332, 21)
        Me.txtTo.TabIndex = 22
        Me.txtTo.Text = "txtTo"
        '
        'GroupPanel1
        '
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.chkLink)
        Me.GroupPanel1.Controls.Add(Me.chkXrefs)
        Me.GroupPanel1.Controls.Add(Me.chkRedline)
        Me.GroupPanel1.Controls.Add(Me.chkDrawing)
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Location = New System.Drawing.Point(64, 308)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(352, 108)
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.White
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.White
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColor = System.Drawing.Color.Black
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.TabIndex = 21
        Me.GroupPanel1.Text = "Files to Attach"
        '
        'chkLink
        '
        '
        '
        '
        Me.chkLink.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.chkLink.Location = New System.Drawing.Point(160, 53)
        Me.chkLink.Name = "chkLink"
        Me.chkLink.Size = New System.Drawing.Size(116, 16)
        Me.chkLink.TabIndex = 3
        Me.chkLink.Text = "Link File"
        '
        'chkXrefs
        '
        '
        '
        '
        Me.chkXrefs.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.chkXrefs.Location = New System.Drawing.Point(160, 20)
        Me.chkXrefs.Name = "chkXrefs"
        Me.chkXrefs.Size = New System.Drawing.Size(156, 16)
        Me.chkXrefs.TabIndex = 2
        Me.chkXrefs.Text = "External Referenced File(s)"
        '
        'chkRedline
        '
        '
        '
        '
        Me.chkRedline.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.chkRedline.Location = New System.Drawing.Point(13, 52)
        Me.chkRedline.Name = "chkRedline"
        Me.chkRedline.Size = New System.Drawing.Size(116, 16)
        Me.chkRedline.TabIndex = 1
        Me.chkRedline.Text = "Redline File(s)"
        '
        'chkDrawing
        '
        '
        '
        '
        Me.chkDrawing.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.chkDrawing.Location = New System.Drawing.Point(13, 20)
        Me.chkDrawing.Name = "chkDrawing"
        Me.chkDrawing.Size = New System.Drawing.Size(116, 16)
        Me.chkDrawing.TabIndex = 0
        Me.chkDrawing.Text = "Current Drawing"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(21, 203)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Note Text:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(33, 166)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Subject:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(57, 131)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 16)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "CC:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(58, 95)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 16)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "To:"
        '
        'btnSave
        '
        Me.btnSave.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ForeColor = System.Drawing.Color.Black
        Me.btnSave.Location = New System.Drawing.Point(448, 336)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(88, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save Options"
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(548, 384)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 23)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.ForeColor = System.Drawing.Color.Black
        Me.btnCancel.Location = New System.Drawing.Point(548, 468)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        '
        'pnlGeneral
        '
        Me.pnlGeneral.BackColor = System.Drawing.Color.White
        Me.pnlGeneral.Controls.Add(Me.Label44)
        Me.pnlGeneral.Controls.Add(Me.chkStandyEnabled)
        Me.pnlGeneral.Controls.Add(Me.chkAutoRunEnabled)
        Me.pnlGeneral.Controls.Add(Me.Label42)
        Me.pnlGeneral.Controls.Add(Me.grpRightClickAction)
        Me.pnlGeneral.Controls.Add(Me.Label41)
        Me.pnlGeneral.Controls.Add(Me.chkSaveLastDirectory)
        Me.pnlGeneral.Controls.Add(Me.chkDoNotAllowSecondInstance)
        Me.pnlGeneral.Controls.Add(Me.chkOpenInNewWindow)
        Me.pnlGeneral.Controls.Add(Me.Label20)
        Me.pnlGeneral.Controls.Add(Me.GroupPanel6)
        Me.pnlGeneral.Controls.Add(Me.GroupPanel5)
        Me.pnlGeneral.Controls.Add(Me.GroupPanel4)
        Me.pnlGeneral.Controls.Add(Me.chkUseDynamicPan)
        Me.pnlGeneral.Location = New System.Drawing.Point(10, -200)
        Me.pnlGeneral.Name = "pnlGeneral"
        Me.pnlGeneral.Size = New System.Drawing.Size(597, 1000)
        Me.pnlGeneral.TabIndex = 15
        '
        'Label44
        '
        Me.Label44.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label44.Location = New System.Drawing.Point(52, 422)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(356, 28)
        Me.Label44.TabIndex = 57
        Me.Label44.Text = "Note: When FastLook is in Standby mode, it is not taking a license from the serve" & _
            "r on a network version."
        '
        'chkStandyEnabled
        '
        Me.chkStandyEnabled.Location = New System.Drawing.Point(30, 396)
        Me.chkStandyEnabled.Name = "chkStandyEnabled"
        Me.chkStandyEnabled.Size = New System.Drawing.Size(203, 16)
        Me.chkStandyEnabled.TabIndex = 56
        Me.chkStandyEnabled.Text = "Enable Standby Mode"
        '
        'chkAutoRunEnabled
        '
        Me.chkAutoRunEnabled.Location = New System.Drawing.Point(30, 368)
        Me.chkAutoRunEnabled.Name = "chkAutoRunEnabled"
        Me.chkAutoRunEnabled.Size = New System.Drawing.Size(200, 16)
        Me.chkAutoRunEnabled.TabIndex = 55
        Me.chkAutoRunEnabled.Text = "Enable Auto-Run Feature"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label42.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label42.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label42.Location = New System.Drawing.Point(8, 335)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(444, 24)
        Me.Label42.TabIndex = 54
        Me.Label42.Text = "Instant Response Settings..."
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpRightClickAction
        '
        Me.grpRightClickAction.BackColor = System.Drawing.Color.Transparent
        Me.grpRightClickAction.CanvasColor = System.Drawing.Color.Transparent
        Me.grpRightClickAction.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.grpRightClickAction.Controls.Add(Me.btnConfigureRightClick)
        Me.grpRightClickAction.Controls.Add(Me.cboRightClick)
        Me.grpRightClickAction.Controls.Add(Me.chkRightClickMenu)
        Me.grpRightClickAction.Controls.Add(Me.chkRightClickCmd)
        Me.grpRightClickAction.Controls.Add(Me.chkRightClickNone)
        Me.grpRightClickAction.DrawTitleBox = False
        Me.grpRightClickAction.Location = New System.Drawing.Point(20, 522)
        Me.grpRightClickAction.Name = "grpRightClickAction"
        Me.grpRightClickAction.Size = New System.Drawing.Size(416, 117)
        '
        '
        '
        Me.grpRightClickAction.Style.BackColor = System.Drawing.Color.Transparent
        Me.grpRightClickAction.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.grpRightClickAction.Style.BackColorGradientAngle = 90
        Me.grpRightClickAction.Style.BorderBottomWidth = 1
        Me.grpRightClickAction.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.grpRightClickAction.Style.BorderLeftWidth = 1
        Me.grpRightClickAction.Style.BorderRightWidth = 1
        Me.grpRightClickAction.Style.BorderTopWidth = 1
        Me.grpRightClickAction.Style.CornerDiameter = 4
        Me.grpRightClickAction.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.grpRightClickAction.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.grpRightClickAction.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.grpRightClickAction.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.grpRightClickAction.TabIndex = 53
        '
        'btnConfigureRightClick
        '
        Me.btnConfigureRightClick.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnConfigureRightClick.ForeColor = System.Drawing.Color.Black
        Me.btnConfigureRightClick.Location = New System.Drawing.Point(128, 75)
        Me.btnConfigureRightClick.Name = "btnConfigureRightClick"
        Me.btnConfigureRightClick.Size = New System.Drawing.Size(84, 22)
        Me.btnConfigureRightClick.TabIndex = 44
        Me.btnConfigureRightClick.Text = "Configure"
        '
        'cboRightClick
        '
        Me.cboRightClick.DisplayMember = "Text"
        Me.cboRightClick.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboRightClick.Location = New System.Drawing.Point(144, 40)
        Me.cboRightClick.Name = "cboRightClick"
        Me.cboRightClick.Size = New System.Drawing.Size(228, 21)
        Me.cboRightClick.TabIndex = 43
        '
        'chkRightClickMenu
        '
        Me.chkRightClickMenu.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkRightClickMenu.Location = New System.Drawing.Point(20, 76)
        Me.chkRightClickMenu.Name = "chkRightClickMenu"
        Me.chkRightClickMenu.Size = New System.Drawing.Size(92, 16)
        Me.chkRightClickMenu.TabIndex = 42
        Me.chkRightClickMenu.Text = "Pop-up Menu"
        '
        'chkRightClickCmd
        '
        Me.chkRightClickCmd.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkRightClickCmd.Location = New System.Drawing.Point(20, 42)
        Me.chkRightClickCmd.Name = "chkRightClickCmd"
        Me.chkRightClickCmd.Size = New System.Drawing.Size(116, 16)
        Me.chkRightClickCmd.TabIndex = 41
        Me.chkRightClickCmd.Text = "Issue a Command:"
        '
        'chkRightClickNone
        '
        Me.chkRightClickNone.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.chkRightClickNone.Location = New System.Drawing.Point(20, 8)
        Me.chkRightClickNone.Name = "chkRightClickNone"
        Me.chkRightClickNone.Size = New System.Drawing.Size(116, 16)
        Me.chkRightClickNone.TabIndex = 40
        Me.chkRightClickNone.Text = "No Action"
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label41.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label41.Location = New System.Drawing.Point(8, 479)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(444, 24)
        Me.Label41.TabIndex = 52
        Me.Label41.Text = "Right-Click Action..."
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSaveLastDirectory
        '
        Me.chkSaveLastDirectory.Location = New System.Drawing.Point(30, 176)
        Me.chkSaveLastDirectory.Name = "chkSaveLastDirectory"
        Me.chkSaveLastDirectory.Size = New System.Drawing.Size(203, 16)
        Me.chkSaveLastDirectory.TabIndex = 51
        Me.chkSaveLastDirectory.Text = "Save Last Directory Used"
        '
        'chkDoNotAllowSecondInstance
        '
        Me.chkDoNotAllowSecondInstance.Location = New System.Drawing.Point(30, 148)
        Me.chkDoNotAllowSecondInstance.Name = "chkDoNotAllowSecondInstance"
        Me.chkDoNotAllowSecondInstance.Size = New System.Drawing.Size(203, 16)
        Me.chkDoNotAllowSecondInstance.TabIndex = 50
        Me.chkDoNotAllowSecondInstance.Text = "Do not Allow a Second Instance"
        '
        'chkOpenInNewWindow
        '
        Me.chkOpenInNewWindow.Location = New System.Drawing.Point(30, 120)
        Me.chkOpenInNewWindow.Name = "chkOpenInNewWindow"
        Me.chkOpenInNewWindow.Size = New System.Drawing.Size(203, 16)
        Me.chkOpenInNewWindow.TabIndex = 47
        Me.chkOpenInNewWindow.Text = "Open Files in New Window"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label20.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label20.Location = New System.Drawing.Point(8, 669)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(444, 24)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Measure settings..."
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupPanel6
        '
        Me.GroupPanel6.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel6.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel6.Controls.Add(Me.txtDGNMultiplier)
        Me.GroupPanel6.Controls.Add(Me.Label19)
        Me.GroupPanel6.Controls.Add(Me.rdoDesignUnits)
        Me.GroupPanel6.Controls.Add(Me.rdoSubUnits)
        Me.GroupPanel6.Controls.Add(Me.rdoMasterUnits)
        Me.GroupPanel6.DrawTitleBox = False
        Me.GroupPanel6.Location = New System.Drawing.Point(30, 879)
        Me.GroupPanel6.Name = "GroupPanel6"
        Me.GroupPanel6.Size = New System.Drawing.Size(400, 96)
        '
        '
        '
        Me.GroupPanel6.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel6.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel6.Style.BackColorGradientAngle = 90
        Me.GroupPanel6.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderBottomWidth = 1
        Me.GroupPanel6.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel6.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderLeftWidth = 1
        Me.GroupPanel6.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderRightWidth = 1
        Me.GroupPanel6.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderTopWidth = 1
        Me.GroupPanel6.Style.CornerDiameter = 4
        Me.GroupPanel6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel6.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel6.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel6.TabIndex = 41
        Me.GroupPanel6.Text = "Measure Command Units (DGN Format)"
        '
        'txtDGNMultiplier
        '
        Me.txtDGNMultiplier.AutoSize = False
        '
        '
        '
        Me.txtDGNMultiplier.Border.Class = "TextBoxBorder"
        Me.txtDGNMultiplier.Location = New System.Drawing.Point(238, 46)
        Me.txtDGNMultiplier.Name = "txtDGNMultiplier"
        Me.txtDGNMultiplier.Size = New System.Drawing.Size(52, 18)
        Me.txtDGNMultiplier.TabIndex = 45
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(182, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 16)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Multiplier:"
        '
        'rdoDesignUnits
        '
        Me.rdoDesignUnits.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoDesignUnits.Location = New System.Drawing.Point(176, 16)
        Me.rdoDesignUnits.Name = "rdoDesignUnits"
        Me.rdoDesignUnits.Size = New System.Drawing.Size(116, 16)
        Me.rdoDesignUnits.TabIndex = 42
        Me.rdoDesignUnits.Text = "Design Units"
        '
        'rdoSubUnits
        '
        Me.rdoSubUnits.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoSubUnits.Location = New System.Drawing.Point(20, 48)
        Me.rdoSubUnits.Name = "rdoSubUnits"
        Me.rdoSubUnits.Size = New System.Drawing.Size(116, 16)
        Me.rdoSubUnits.TabIndex = 40
        Me.rdoSubUnits.Text = "Sub Units"
        '
        'rdoMasterUnits
        '
        Me.rdoMasterUnits.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoMasterUnits.Location = New System.Drawing.Point(20, 16)
        Me.rdoMasterUnits.Name = "rdoMasterUnits"
        Me.rdoMasterUnits.Size = New System.Drawing.Size(116, 16)
        Me.rdoMasterUnits.TabIndex = 39
        Me.rdoMasterUnits.Text = "Master Units"
        '
        'GroupPanel5
        '
        Me.GroupPanel5.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel5.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel5.Controls.Add(Me.txtMultiplier)
        Me.GroupPanel5.Controls.Add(Me.Label18)
        Me.GroupPanel5.Controls.Add(Me.rdoMeters)
        Me.GroupPanel5.Controls.Add(Me.rdoCentimeters)
        Me.GroupPanel5.Controls.Add(Me.rdoUserUnits)
        Me.GroupPanel5.Controls.Add(Me.rdoFeet)
        Me.GroupPanel5.Controls.Add(Me.rdoInches)
        Me.GroupPanel5.DrawTitleBox = False
        Me.GroupPanel5.Location = New System.Drawing.Point(30, 711)
        Me.GroupPanel5.Name = "GroupPanel5"
        Me.GroupPanel5.Size = New System.Drawing.Size(400, 148)
        '
        '
        '
        Me.GroupPanel5.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel5.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel5.Style.BackColorGradientAngle = 90
        Me.GroupPanel5.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderBottomWidth = 1
        Me.GroupPanel5.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel5.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderLeftWidth = 1
        Me.GroupPanel5.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderRightWidth = 1
        Me.GroupPanel5.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderTopWidth = 1
        Me.GroupPanel5.Style.CornerDiameter = 4
        Me.GroupPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel5.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel5.TabIndex = 40
        Me.GroupPanel5.Text = "Measure Command Units (Most Formats)"
        '
        'txtMultiplier
        '
        Me.txtMultiplier.AutoSize = False
        '
        '
        '
        Me.txtMultiplier.Border.Class = "TextBoxBorder"
        Me.txtMultiplier.Location = New System.Drawing.Point(222, 78)
        Me.txtMultiplier.Name = "txtMultiplier"
        Me.txtMultiplier.Size = New System.Drawing.Size(52, 18)
        Me.txtMultiplier.TabIndex = 45
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(166, 80)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 16)
        Me.Label18.TabIndex = 44
        Me.Label18.Text = "Multiplier:"
        '
        'rdoMeters
        '
        Me.rdoMeters.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoMeters.Location = New System.Drawing.Point(196, 43)
        Me.rdoMeters.Name = "rdoMeters"
        Me.rdoMeters.Size = New System.Drawing.Size(116, 16)
        Me.rdoMeters.TabIndex = 43
        Me.rdoMeters.Text = "Meters"
        '
        'rdoCentimeters
        '
        Me.rdoCentimeters.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoCentimeters.Location = New System.Drawing.Point(196, 16)
        Me.rdoCentimeters.Name = "rdoCentimeters"
        Me.rdoCentimeters.Size = New System.Drawing.Size(116, 16)
        Me.rdoCentimeters.TabIndex = 42
        Me.rdoCentimeters.Text = "Centimeters"
        '
        'rdoUserUnits
        '
        Me.rdoUserUnits.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoUserUnits.Location = New System.Drawing.Point(67, 78)
        Me.rdoUserUnits.Name = "rdoUserUnits"
        Me.rdoUserUnits.Size = New System.Drawing.Size(84, 16)
        Me.rdoUserUnits.TabIndex = 41
        Me.rdoUserUnits.Text = "User Units"
        '
        'rdoFeet
        '
        Me.rdoFeet.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoFeet.Location = New System.Drawing.Point(20, 44)
        Me.rdoFeet.Name = "rdoFeet"
        Me.rdoFeet.Size = New System.Drawing.Size(116, 16)
        Me.rdoFeet.TabIndex = 40
        Me.rdoFeet.Text = "Feet - Inches"
        '
        'rdoInches
        '
        Me.rdoInches.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoInches.Location = New System.Drawing.Point(20, 16)
        Me.rdoInches.Name = "rdoInches"
        Me.rdoInches.Size = New System.Drawing.Size(116, 16)
        Me.rdoInches.TabIndex = 39
        Me.rdoInches.Text = "Inches"
        '
        'GroupPanel4
        '
        Me.GroupPanel4.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel4.Controls.Add(Me.pnlPickBox)
        Me.GroupPanel4.Controls.Add(Me.tbPickBox)
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Location = New System.Drawing.Point(30, 208)
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Size = New System.Drawing.Size(286, 96)
        '
        '
        '
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 4
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel4.TabIndex = 39
        Me.GroupPanel4.Text = "Selection Box Size"
        '
        'pnlPickBox
        '
        Me.pnlPickBox.BackColor = System.Drawing.Color.Black
        Me.pnlPickBox.Location = New System.Drawing.Point(196, 4)
        Me.pnlPickBox.Name = "pnlPickBox"
        Me.pnlPickBox.Size = New System.Drawing.Size(72, 64)
        Me.pnlPickBox.TabIndex = 1
        '
        'tbPickBox
        '
        Me.tbPickBox.LargeChange = 1
        Me.tbPickBox.Location = New System.Drawing.Point(24, 12)
        Me.tbPickBox.Maximum = 15
        Me.tbPickBox.Minimum = 1
        Me.tbPickBox.Name = "tbPickBox"
        Me.tbPickBox.Size = New System.Drawing.Size(132, 45)
        Me.tbPickBox.TabIndex = 0
        Me.tbPickBox.Value = 1
        '
        'chkUseDynamicPan
        '
        Me.chkUseDynamicPan.Location = New System.Drawing.Point(30, 92)
        Me.chkUseDynamicPan.Name = "chkUseDynamicPan"
        Me.chkUseDynamicPan.Size = New System.Drawing.Size(200, 16)
        Me.chkUseDynamicPan.TabIndex = 38
        Me.chkUseDynamicPan.Text = "Use Dynamic Pan"
        '
        'pnlAccuracy
        '
        Me.pnlAccuracy.BackColor = System.Drawing.Color.White
        Me.pnlAccuracy.Controls.Add(Me.chkPromptForMissingFiles)
        Me.pnlAccuracy.Controls.Add(Me.btnRemoveXrefPath)
        Me.pnlAccuracy.Controls.Add(Me.lstXrefPath)
        Me.pnlAccuracy.Controls.Add(Me.btnRemoveFontPath)
        Me.pnlAccuracy.Controls.Add(Me.lstFontPath)
        Me.pnlAccuracy.Controls.Add(Me.btnXrefPath)
        Me.pnlAccuracy.Controls.Add(Me.Label30)
        Me.pnlAccuracy.Controls.Add(Me.chkDisplayXrefs)
        Me.pnlAccuracy.Controls.Add(Me.chkDisplayAllAttributes)
        Me.pnlAccuracy.Controls.Add(Me.chkDisplayFills)
        Me.pnlAccuracy.Controls.Add(Me.chkUseLineTypes)
        Me.pnlAccuracy.Controls.Add(Me.Label28)
        Me.pnlAccuracy.Controls.Add(Me.btnDGNFontLibrary)
        Me.pnlAccuracy.Controls.Add(Me.txtFontLibrary)
        Me.pnlAccuracy.Controls.Add(Me.Label27)
        Me.pnlAccuracy.Controls.Add(Me.btnCadFontPath)
        Me.pnlAccuracy.Controls.Add(Me.Label26)
        Me.pnlAccuracy.Controls.Add(Me.chkUseCadFonts)
        Me.pnlAccuracy.Controls.Add(Me.cboDefaultfont)
        Me.pnlAccuracy.Controls.Add(Me.Label25)
        Me.pnlAccuracy.Controls.Add(Me.Label24)
        Me.pnlAccuracy.Controls.Add(Me.txtMaxSpline)
        Me.pnlAccuracy.Controls.Add(Me.Label23)
        Me.pnlAccuracy.Controls.Add(Me.txtMaxHatch)
        Me.pnlAccuracy.Controls.Add(Me.Label22)
        Me.pnlAccuracy.Controls.Add(Me.txtMaxSegments)
        Me.pnlAccuracy.Controls.Add(Me.Label21)
        Me.pnlAccuracy.Controls.Add(Me.Label15)
        Me.pnlAccuracy.Controls.Add(Me.txtCircleSmoothness)
        Me.pnlAccuracy.Controls.Add(Me.Label14)
        Me.pnlAccuracy.Location = New System.Drawing.Point(10, 10)
        Me.pnlAccuracy.Name = "pnlAccuracy"
        Me.pnlAccuracy.Size = New System.Drawing.Size(531, 794)
        Me.pnlAccuracy.TabIndex = 16
        '
        'chkPromptForMissingFiles
        '
        Me.chkPromptForMissingFiles.Location = New System.Drawing.Point(40, 109)
        Me.chkPromptForMissingFiles.Name = "chkPromptForMissingFiles"
        Me.chkPromptForMissingFiles.Size = New System.Drawing.Size(200, 16)
        Me.chkPromptForMissingFiles.TabIndex = 71
        Me.chkPromptForMissingFiles.Text = "Prompt for Missing Files/Fonts"
        '
        'btnRemoveXrefPath
        '
        Me.btnRemoveXrefPath.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRemoveXrefPath.Enabled = False
        Me.btnRemoveXrefPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveXrefPath.ForeColor = System.Drawing.Color.Black
        Me.btnRemoveXrefPath.Location = New System.Drawing.Point(449, 289)
        Me.btnRemoveXrefPath.Name = "btnRemoveXrefPath"
        Me.btnRemoveXrefPath.Size = New System.Drawing.Size(59, 20)
        Me.btnRemoveXrefPath.TabIndex = 70
        Me.btnRemoveXrefPath.Text = "Remove"
        '
        'lstXrefPath
        '
        Me.lstXrefPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstXrefPath.HorizontalScrollbar = True
        Me.lstXrefPath.Location = New System.Drawing.Point(64, 262)
        Me.lstXrefPath.Name = "lstXrefPath"
        Me.lstXrefPath.Size = New System.Drawing.Size(380, 52)
        Me.lstXrefPath.TabIndex = 69
        '
        'btnRemoveFontPath
        '
        Me.btnRemoveFontPath.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRemoveFontPath.Enabled = False
        Me.btnRemoveFontPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveFontPath.ForeColor = System.Drawing.Color.Black
        Me.btnRemoveFontPath.Location = New System.Drawing.Point(429, 465)
        Me.btnRemoveFontPath.Name = "btnRemoveFontPath"
        Me.btnRemoveFontPath.Size = New System.Drawing.Size(59, 20)
        Me.btnRemoveFontPath.TabIndex = 68
        Me.btnRemoveFontPath.Text = "Remove"
        '
        'lstFontPath
        '
        Me.lstFontPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstFontPath.HorizontalScrollbar = True
        Me.lstFontPath.Location = New System.Drawing.Point(44, 438)
        Me.lstFontPath.Name = "lstFontPath"
        Me.lstFontPath.Size = New System.Drawing.Size(380, 52)
        Me.lstFontPath.TabIndex = 67
        '
        'btnXrefPath
        '
        Me.btnXrefPath.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXrefPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXrefPath.ForeColor = System.Drawing.Color.Black
        Me.btnXrefPath.Location = New System.Drawing.Point(449, 261)
        Me.btnXrefPath.Name = "btnXrefPath"
        Me.btnXrefPath.Size = New System.Drawing.Size(59, 20)
        Me.btnXrefPath.TabIndex = 66
        Me.btnXrefPath.Text = "Add"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(62, 245)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(113, 16)
        Me.Label30.TabIndex = 64
        Me.Label30.Text = "Reference File Paths:"
        '
        'chkDisplayXrefs
        '
        Me.chkDisplayXrefs.Location = New System.Drawing.Point(41, 222)
        Me.chkDisplayXrefs.Name = "chkDisplayXrefs"
        Me.chkDisplayXrefs.Size = New System.Drawing.Size(192, 16)
        Me.chkDisplayXrefs.TabIndex = 63
        Me.chkDisplayXrefs.Text = "Display Externally Referenced files"
        '
        'chkDisplayAllAttributes
        '
        Me.chkDisplayAllAttributes.Location = New System.Drawing.Point(40, 185)
        Me.chkDisplayAllAttributes.Name = "chkDisplayAllAttributes"
        Me.chkDisplayAllAttributes.Size = New System.Drawing.Size(192, 16)
        Me.chkDisplayAllAttributes.TabIndex = 62
        Me.chkDisplayAllAttributes.Text = "Display All CAD Attributes"
        '
        'chkDisplayFills
        '
        Me.chkDisplayFills.Location = New System.Drawing.Point(40, 159)
        Me.chkDisplayFills.Name = "chkDisplayFills"
        Me.chkDisplayFills.Size = New System.Drawing.Size(148, 16)
        Me.chkDisplayFills.TabIndex = 61
        Me.chkDisplayFills.Text = "Display Fills"
        '
        'chkUseLineTypes
        '
        Me.chkUseLineTypes.Location = New System.Drawing.Point(40, 134)
        Me.chkUseLineTypes.Name = "chkUseLineTypes"
        Me.chkUseLineTypes.Size = New System.Drawing.Size(148, 16)
        Me.chkUseLineTypes.TabIndex = 60
        Me.chkUseLineTypes.Text = "Use CAD Line Types"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(43, 551)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(69, 16)
        Me.Label28.TabIndex = 59
        Me.Label28.Text = "Default Font:"
        '
        'btnDGNFontLibrary
        '
        Me.btnDGNFontLibrary.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDGNFontLibrary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDGNFontLibrary.ForeColor = System.Drawing.Color.Black
        Me.btnDGNFontLibrary.Location = New System.Drawing.Point(429, 519)
        Me.btnDGNFontLibrary.Name = "btnDGNFontLibrary"
        Me.btnDGNFontLibrary.Size = New System.Drawing.Size(28, 20)
        Me.btnDGNFontLibrary.TabIndex = 58
        Me.btnDGNFontLibrary.Text = "..."
        '
        'txtFontLibrary
        '
        Me.txtFontLibrary.AutoSize = False
        '
        '
        '
        Me.txtFontLibrary.Border.Class = "TextBoxBorder"
        Me.txtFontLibrary.Location = New System.Drawing.Point(44, 519)
        Me.txtFontLibrary.Name = "txtFontLibrary"
        Me.txtFontLibrary.Size = New System.Drawing.Size(380, 20)
        Me.txtFontLibrary.TabIndex = 57
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(42, 503)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 16)
        Me.Label27.TabIndex = 56
        Me.Label27.Text = "DGN Font Library:"
        '
        'btnCadFontPath
        '
        Me.btnCadFontPath.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCadFontPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCadFontPath.ForeColor = System.Drawing.Color.Black
        Me.btnCadFontPath.Location = New System.Drawing.Point(429, 437)
        Me.btnCadFontPath.Name = "btnCadFontPath"
        Me.btnCadFontPath.Size = New System.Drawing.Size(59, 20)
        Me.btnCadFontPath.TabIndex = 55
        Me.btnCadFontPath.Text = "Add"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(42, 421)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(89, 16)
        Me.Label26.TabIndex = 53
        Me.Label26.Text = "CAD Font Paths:"
        '
        'chkUseCadFonts
        '
        Me.chkUseCadFonts.Location = New System.Drawing.Point(40, 385)
        Me.chkUseCadFonts.Name = "chkUseCadFonts"
        Me.chkUseCadFonts.Size = New System.Drawing.Size(148, 16)
        Me.chkUseCadFonts.TabIndex = 52
        Me.chkUseCadFonts.Text = "Use CAD Fonts"
        '
        'cboDefaultfont
        '
        Me.cboDefaultfont.DisplayMember = "Text"
        Me.cboDefaultfont.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDefaultfont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultfont.Location = New System.Drawing.Point(44, 568)
        Me.cboDefaultfont.Name = "cboDefaultfont"
        Me.cboDefaultfont.Size = New System.Drawing.Size(259, 21)
        Me.cboDefaultfont.TabIndex = 51
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label25.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label25.Location = New System.Drawing.Point(8, 349)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(444, 24)
        Me.Label25.TabIndex = 50
        Me.Label25.Text = "Fonts..."
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(60, 745)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(98, 16)
        Me.Label24.TabIndex = 49
        Me.Label24.Text = "Max Spline Points:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaxSpline
        '
        Me.txtMaxSpline.AutoSize = False
        '
        '
        '
        Me.txtMaxSpline.Border.Class = "TextBoxBorder"
        Me.txtMaxSpline.Location = New System.Drawing.Point(164, 743)
        Me.txtMaxSpline.Name = "txtMaxSpline"
        Me.txtMaxSpline.Size = New System.Drawing.Size(48, 20)
        Me.txtMaxSpline.TabIndex = 48
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(60, 717)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 16)
        Me.Label23.TabIndex = 47
        Me.Label23.Text = "Max Hatch Points:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaxHatch
        '
        Me.txtMaxHatch.AutoSize = False
        '
        '
        '
        Me.txtMaxHatch.Border.Class = "TextBoxBorder"
        Me.txtMaxHatch.Location = New System.Drawing.Point(164, 715)
        Me.txtMaxHatch.Name = "txtMaxHatch"
        Me.txtMaxHatch.Size = New System.Drawing.Size(48, 20)
        Me.txtMaxHatch.TabIndex = 46
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(44, 689)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(114, 16)
        Me.Label22.TabIndex = 45
        Me.Label22.Text = "Max Entity Segments:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaxSegments
        '
        Me.txtMaxSegments.AutoSize = False
        '
        '
        '
        Me.txtMaxSegments.Border.Class = "TextBoxBorder"
        Me.txtMaxSegments.Location = New System.Drawing.Point(164, 687)
        Me.txtMaxSegments.Name = "txtMaxSegments"
        Me.txtMaxSegments.Size = New System.Drawing.Size(48, 20)
        Me.txtMaxSegments.TabIndex = 44
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label21.Location = New System.Drawing.Point(8, 627)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(444, 24)
        Me.Label21.TabIndex = 43
        Me.Label21.Text = "Rendering..."
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(56, 661)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(102, 16)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Circle Smoothness:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCircleSmoothness
        '
        Me.txtCircleSmoothness.AutoSize = False
        '
        '
        '
        Me.txtCircleSmoothness.Border.Class = "TextBoxBorder"
        Me.txtCircleSmoothness.Location = New System.Drawing.Point(164, 659)
        Me.txtCircleSmoothness.Name = "txtCircleSmoothness"
        Me.txtCircleSmoothness.Size = New System.Drawing.Size(48, 20)
        Me.txtCircleSmoothness.TabIndex = 41
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label14.Location = New System.Drawing.Point(8, 72)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(444, 24)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "General settings..."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlRedLink
        '
        Me.pnlRedLink.BackColor = System.Drawing.Color.White
        Me.pnlRedLink.Controls.Add(Me.chkShowViewMarks)
        Me.pnlRedLink.Controls.Add(Me.chkRestoreLinkZmState)
        Me.pnlRedLink.Controls.Add(Me.chkUseDefaultLinkSymbol)
        Me.pnlRedLink.Controls.Add(Me.btnDefaultLinkSymbol)
        Me.pnlRedLink.Controls.Add(Me.txtDefaultLinkSymbol)
        Me.pnlRedLink.Controls.Add(Me.chkUseLinkFileFolder)
        Me.pnlRedLink.Controls.Add(Me.btnLinkFileFolder)
        Me.pnlRedLink.Controls.Add(Me.txtLinkFileFolder)
        Me.pnlRedLink.Controls.Add(Me.Label40)
        Me.pnlRedLink.Controls.Add(Me.chkUseDefaultRedSymbol)
        Me.pnlRedLink.Controls.Add(Me.btnDefaultRedSymbol)
        Me.pnlRedLink.Controls.Add(Me.txtDefaultRedSymbol)
        Me.pnlRedLink.Controls.Add(Me.chkApplyGlobalDefaults)
        Me.pnlRedLink.Controls.Add(Me.chkUseRedOptionsFolder)
        Me.pnlRedLink.Controls.Add(Me.btnRedOptionsFolder)
        Me.pnlRedLink.Controls.Add(Me.txtRedOptionsFolder)
        Me.pnlRedLink.Controls.Add(Me.chkUseRedFileFolder)
        Me.pnlRedLink.Controls.Add(Me.btnRedFileFolder)
        Me.pnlRedLink.Controls.Add(Me.txtRedFileFolder)
        Me.pnlRedLink.Controls.Add(Me.Label39)
        Me.pnlRedLink.Location = New System.Drawing.Point(0, -8)
        Me.pnlRedLink.Name = "pnlRedLink"
        Me.pnlRedLink.Size = New System.Drawing.Size(555, 596)
        Me.pnlRedLink.TabIndex = 17
        '
        'chkShowViewMarks
        '
        Me.chkShowViewMarks.Location = New System.Drawing.Point(30, 320)
        Me.chkShowViewMarks.Name = "chkShowViewMarks"
        Me.chkShowViewMarks.Size = New System.Drawing.Size(264, 16)
        Me.chkShowViewMarks.TabIndex = 83
        Me.chkShowViewMarks.Text = "Show Redline ViewMarks"
        '
        'chkRestoreLinkZmState
        '
        Me.chkRestoreLinkZmState.Location = New System.Drawing.Point(30, 546)
        Me.chkRestoreLinkZmState.Name = "chkRestoreLinkZmState"
        Me.chkRestoreLinkZmState.Size = New System.Drawing.Size(264, 16)
        Me.chkRestoreLinkZmState.TabIndex = 82
        Me.chkRestoreLinkZmState.Text = "Restore Previous Link Zoom State"
        '
        'chkUseDefaultLinkSymbol
        '
        Me.chkUseDefaultLinkSymbol.Location = New System.Drawing.Point(30, 484)
        Me.chkUseDefaultLinkSymbol.Name = "chkUseDefaultLinkSymbol"
        Me.chkUseDefaultLinkSymbol.Size = New System.Drawing.Size(264, 16)
        Me.chkUseDefaultLinkSymbol.TabIndex = 81
        Me.chkUseDefaultLinkSymbol.Text = "Use this as the Default Link Symbol File"
        '
        'btnDefaultLinkSymbol
        '
        Me.btnDefaultLinkSymbol.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDefaultLinkSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDefaultLinkSymbol.ForeColor = System.Drawing.Color.Black
        Me.btnDefaultLinkSymbol.Location = New System.Drawing.Point(440, 504)
        Me.btnDefaultLinkSymbol.Name = "btnDefaultLinkSymbol"
        Me.btnDefaultLinkSymbol.Size = New System.Drawing.Size(28, 20)
        Me.btnDefaultLinkSymbol.TabIndex = 80
        Me.btnDefaultLinkSymbol.Text = "..."
        '
        'txtDefaultLinkSymbol
        '
        Me.txtDefaultLinkSymbol.AutoSize = False
        '
        '
        '
        Me.txtDefaultLinkSymbol.Border.Class = "TextBoxBorder"
        Me.txtDefaultLinkSymbol.Location = New System.Drawing.Point(56, 504)
        Me.txtDefaultLinkSymbol.Name = "txtDefaultLinkSymbol"
        Me.txtDefaultLinkSymbol.Size = New System.Drawing.Size(380, 20)
        Me.txtDefaultLinkSymbol.TabIndex = 79
        '
        'chkUseLinkFileFolder
        '
        Me.chkUseLinkFileFolder.Location = New System.Drawing.Point(30, 424)
        Me.chkUseLinkFileFolder.Name = "chkUseLinkFileFolder"
        Me.chkUseLinkFileFolder.Size = New System.Drawing.Size(264, 16)
        Me.chkUseLinkFileFolder.TabIndex = 78
        Me.chkUseLinkFileFolder.Text = "Use This Folder for Link Files"
        '
        'btnLinkFileFolder
        '
        Me.btnLinkFileFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnLinkFileFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLinkFileFolder.ForeColor = System.Drawing.Color.Black
        Me.btnLinkFileFolder.Location = New System.Drawing.Point(440, 444)
        Me.btnLinkFileFolder.Name = "btnLinkFileFolder"
        Me.btnLinkFileFolder.Size = New System.Drawing.Size(28, 20)
        Me.btnLinkFileFolder.TabIndex = 77
        Me.btnLinkFileFolder.Text = "..."
        '
        'txtLinkFileFolder
        '
        Me.txtLinkFileFolder.AutoSize = False
        '
        '
        '
        Me.txtLinkFileFolder.Border.Class = "TextBoxBorder"
        Me.txtLinkFileFolder.Location = New System.Drawing.Point(56, 444)
        Me.txtLinkFileFolder.Name = "txtLinkFileFolder"
        Me.txtLinkFileFolder.Size = New System.Drawing.Size(380, 20)
        Me.txtLinkFileFolder.TabIndex = 76
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label40.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label40.Location = New System.Drawing.Point(8, 384)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(444, 24)
        Me.Label40.TabIndex = 75
        Me.Label40.Text = "Linking settings..."
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseDefaultRedSymbol
        '
        Me.chkUseDefaultRedSymbol.Location = New System.Drawing.Point(30, 257)
        Me.chkUseDefaultRedSymbol.Name = "chkUseDefaultRedSymbol"
        Me.chkUseDefaultRedSymbol.Size = New System.Drawing.Size(264, 16)
        Me.chkUseDefaultRedSymbol.TabIndex = 74
        Me.chkUseDefaultRedSymbol.Text = "Use this as the Default Redline Symbol File"
        '
        'btnDefaultRedSymbol
        '
        Me.btnDefaultRedSymbol.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDefaultRedSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDefaultRedSymbol.ForeColor = System.Drawing.Color.Black
        Me.btnDefaultRedSymbol.Location = New System.Drawing.Point(440, 277)
        Me.btnDefaultRedSymbol.Name = "btnDefaultRedSymbol"
        Me.btnDefaultRedSymbol.Size = New System.Drawing.Size(28, 20)
        Me.btnDefaultRedSymbol.TabIndex = 73
        Me.btnDefaultRedSymbol.Text = "..."
        '
        'txtDefaultRedSymbol
        '
        Me.txtDefaultRedSymbol.AutoSize = False
        '
        '
        '
        Me.txtDefaultRedSymbol.Border.Class = "TextBoxBorder"
        Me.txtDefaultRedSymbol.Location = New System.Drawing.Point(56, 277)
        Me.txtDefaultRedSymbol.Name = "txtDefaultRedSymbol"
        Me.txtDefaultRedSymbol.Size = New System.Drawing.Size(380, 20)
        Me.txtDefaultRedSymbol.TabIndex = 72
        '
        'chkApplyGlobalDefaults
        '
        Me.chkApplyGlobalDefaults.Location = New System.Drawing.Point(80, 225)
        Me.chkApplyGlobalDefaults.Name = "chkApplyGlobalDefaults"
        Me.chkApplyGlobalDefaults.Size = New System.Drawing.Size(264, 16)
        Me.chkApplyGlobalDefaults.TabIndex = 71
        Me.chkApplyGlobalDefaults.Text = "Apply Global defaults to New Redline Files"
        '
        'chkUseRedOptionsFolder
        '
        Me.chkUseRedOptionsFolder.Location = New System.Drawing.Point(30, 174)
        Me.chkUseRedOptionsFolder.Name = "chkUseRedOptionsFolder"
        Me.chkUseRedOptionsFolder.Size = New System.Drawing.Size(264, 16)
        Me.chkUseRedOptionsFolder.TabIndex = 70
        Me.chkUseRedOptionsFolder.Text = "Use This Folder for Redline Options"
        '
        'btnRedOptionsFolder
        '
        Me.btnRedOptionsFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRedOptionsFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRedOptionsFolder.ForeColor = System.Drawing.Color.Black
        Me.btnRedOptionsFolder.Location = New System.Drawing.Point(440, 194)
        Me.btnRedOptionsFolder.Name = "btnRedOptionsFolder"
        Me.btnRedOptionsFolder.Size = New System.Drawing.Size(28, 20)
        Me.btnRedOptionsFolder.TabIndex = 69
        Me.btnRedOptionsFolder.Text = "..."
        '
        'txtRedOptionsFolder
        '
        Me.txtRedOptionsFolder.AutoSize = False
        '
        '
        '
        Me.txtRedOptionsFolder.Border.Class = "TextBoxBorder"
        Me.txtRedOptionsFolder.Location = New System.Drawing.Point(56, 194)
        Me.txtRedOptionsFolder.Name = "txtRedOptionsFolder"
        Me.txtRedOptionsFolder.Size = New System.Drawing.Size(380, 20)
        Me.txtRedOptionsFolder.TabIndex = 68
        '
        'chkUseRedFileFolder
        '
        Me.chkUseRedFileFolder.Location = New System.Drawing.Point(30, 112)
        Me.chkUseRedFileFolder.Name = "chkUseRedFileFolder"
        Me.chkUseRedFileFolder.Size = New System.Drawing.Size(264, 16)
        Me.chkUseRedFileFolder.TabIndex = 67
        Me.chkUseRedFileFolder.Text = "Use This Folder for Redline Files"
        '
        'btnRedFileFolder
        '
        Me.btnRedFileFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRedFileFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRedFileFolder.ForeColor = System.Drawing.Color.Black
        Me.btnRedFileFolder.Location = New System.Drawing.Point(440, 132)
        Me.btnRedFileFolder.Name = "btnRedFileFolder"
        Me.btnRedFileFolder.Size = New System.Drawing.Size(28, 20)
        Me.btnRedFileFolder.TabIndex = 62
        Me.btnRedFileFolder.Text = "..."
        '
        'txtRedFileFolder
        '
        Me.txtRedFileFolder.AutoSize = False
        '
        '
        '
        Me.txtRedFileFolder.Border.Class = "TextBoxBorder"
        Me.txtRedFileFolder.Location = New System.Drawing.Point(56, 132)
        Me.txtRedFileFolder.Name = "txtRedFileFolder"
        Me.txtRedFileFolder.Size = New System.Drawing.Size(380, 20)
        Me.txtRedFileFolder.TabIndex = 61
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label39.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label39.Location = New System.Drawing.Point(8, 72)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(444, 24)
        Me.Label39.TabIndex = 25
        Me.Label39.Text = "Redline settings..."
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPrinting
        '
        Me.pnlPrinting.BackColor = System.Drawing.Color.White
        Me.pnlPrinting.Controls.Add(Me.Label46)
        Me.pnlPrinting.Controls.Add(Me.txtMaxTileSize)
        Me.pnlPrinting.Controls.Add(Me.Label45)
        Me.pnlPrinting.Controls.Add(Me.rdoACADCTB)
        Me.pnlPrinting.Controls.Add(Me.chkForceVector)
        Me.pnlPrinting.Controls.Add(Me.chkPrintBW)
        Me.pnlPrinting.Controls.Add(Me.pnlMask)
        Me.pnlPrinting.Controls.Add(Me.chkEnableStamping)
        Me.pnlPrinting.Controls.Add(Me.btnFLPCPSettings)
        Me.pnlPrinting.Controls.Add(Me.Label35)
        Me.pnlPrinting.Controls.Add(Me.txtPenWidth)
        Me.pnlPrinting.Controls.Add(Me.Label34)
        Me.pnlPrinting.Controls.Add(Me.rdoACADPCP)
        Me.pnlPrinting.Controls.Add(Me.rdoFLPCP)
        Me.pnlPrinting.Controls.Add(Me.btnPCPFile)
        Me.pnlPrinting.Controls.Add(Me.txtPCPFile)
        Me.pnlPrinting.Controls.Add(Me.Label33)
        Me.pnlPrinting.Controls.Add(Me.rdoNoPCP)
        Me.pnlPrinting.Controls.Add(Me.Label32)
        Me.pnlPrinting.Controls.Add(Me.Label31)
        Me.pnlPrinting.Controls.Add(Me.Label1)
        Me.pnlPrinting.Controls.Add(Me.GroupPanel8)
        Me.pnlPrinting.Location = New System.Drawing.Point(-10000, 4)
        Me.pnlPrinting.Name = "pnlPrinting"
        Me.pnlPrinting.Size = New System.Drawing.Size(606, 904)
        Me.pnlPrinting.TabIndex = 18
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label46.Location = New System.Drawing.Point(322, 173)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(21, 16)
        Me.Label46.TabIndex = 74
        Me.Label46.Text = "MB"
        '
        'txtMaxTileSize
        '
        Me.txtMaxTileSize.AutoSize = False
        '
        '
        '
        Me.txtMaxTileSize.Border.Class = "TextBoxBorder"
        Me.txtMaxTileSize.Location = New System.Drawing.Point(283, 169)
        Me.txtMaxTileSize.Name = "txtMaxTileSize"
        Me.txtMaxTileSize.Size = New System.Drawing.Size(36, 20)
        Me.txtMaxTileSize.TabIndex = 73
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Location = New System.Drawing.Point(30, 171)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(251, 16)
        Me.Label45.TabIndex = 72
        Me.Label45.Text = "Maximum Memory Size for Raster Mode Printing:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rdoACADCTB
        '
        Me.rdoACADCTB.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoACADCTB.Location = New System.Drawing.Point(41, 342)
        Me.rdoACADCTB.Name = "rdoACADCTB"
        Me.rdoACADCTB.Size = New System.Drawing.Size(139, 16)
        Me.rdoACADCTB.TabIndex = 71
        Me.rdoACADCTB.Text = "Use AutoCAD CTB file"
        '
        'chkForceVector
        '
        Me.chkForceVector.Location = New System.Drawing.Point(40, 141)
        Me.chkForceVector.Name = "chkForceVector"
        Me.chkForceVector.Size = New System.Drawing.Size(264, 16)
        Me.chkForceVector.TabIndex = 70
        Me.chkForceVector.Text = "Force Vector"
        '
        'chkPrintBW
        '
        Me.chkPrintBW.Location = New System.Drawing.Point(40, 115)
        Me.chkPrintBW.Name = "chkPrintBW"
        Me.chkPrintBW.Size = New System.Drawing.Size(264, 16)
        Me.chkPrintBW.TabIndex = 69
        Me.chkPrintBW.Text = "Print Black and White"
        '
        'pnlMask
        '
        Me.pnlMask.Controls.Add(Me.cboStampPosition)
        Me.pnlMask.Location = New System.Drawing.Point(131, 549)
        Me.pnlMask.Name = "pnlMask"
        Me.pnlMask.Size = New System.Drawing.Size(265, 32)
        Me.pnlMask.TabIndex = 68
        '
        'cboStampPosition
        '
        Me.cboStampPosition.DisplayMember = "Text"
        Me.cboStampPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboStampPosition.Location = New System.Drawing.Point(12, 5)
        Me.cboStampPosition.Name = "cboStampPosition"
        Me.cboStampPosition.Size = New System.Drawing.Size(246, 21)
        Me.cboStampPosition.TabIndex = 0
        '
        'chkEnableStamping
        '
        Me.chkEnableStamping.Location = New System.Drawing.Point(40, 520)
        Me.chkEnableStamping.Name = "chkEnableStamping"
        Me.chkEnableStamping.Size = New System.Drawing.Size(264, 16)
        Me.chkEnableStamping.TabIndex = 66
        Me.chkEnableStamping.Text = "Enable Text Stamping (All Positions)"
        '
        'btnFLPCPSettings
        '
        Me.btnFLPCPSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnFLPCPSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFLPCPSettings.ForeColor = System.Drawing.Color.Black
        Me.btnFLPCPSettings.Location = New System.Drawing.Point(148, 372)
        Me.btnFLPCPSettings.Name = "btnFLPCPSettings"
        Me.btnFLPCPSettings.Size = New System.Drawing.Size(100, 20)
        Me.btnFLPCPSettings.TabIndex = 65
        Me.btnFLPCPSettings.Text = "FLPCP Settings"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(232, 279)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(37, 16)
        Me.Label35.TabIndex = 64
        Me.Label35.Text = "inches"
        '
        'txtPenWidth
        '
        Me.txtPenWidth.AutoSize = False
        '
        '
        '
        Me.txtPenWidth.Border.Class = "TextBoxBorder"
        Me.txtPenWidth.Location = New System.Drawing.Point(168, 276)
        Me.txtPenWidth.Name = "txtPenWidth"
        Me.txtPenWidth.Size = New System.Drawing.Size(60, 20)
        Me.txtPenWidth.TabIndex = 63
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(68, 279)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(98, 16)
        Me.Label34.TabIndex = 62
        Me.Label34.Text = "Default Pen Width:"
        '
        'rdoACADPCP
        '
        Me.rdoACADPCP.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoACADPCP.Location = New System.Drawing.Point(41, 311)
        Me.rdoACADPCP.Name = "rdoACADPCP"
        Me.rdoACADPCP.Size = New System.Drawing.Size(147, 16)
        Me.rdoACADPCP.TabIndex = 61
        Me.rdoACADPCP.Text = "Use AutoCAD PCP file"
        '
        'rdoFLPCP
        '
        Me.rdoFLPCP.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoFLPCP.Location = New System.Drawing.Point(41, 373)
        Me.rdoFLPCP.Name = "rdoFLPCP"
        Me.rdoFLPCP.Size = New System.Drawing.Size(99, 16)
        Me.rdoFLPCP.TabIndex = 60
        Me.rdoFLPCP.Text = "Use FL.PCP"
        '
        'btnPCPFile
        '
        Me.btnPCPFile.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPCPFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPCPFile.ForeColor = System.Drawing.Color.Black
        Me.btnPCPFile.Location = New System.Drawing.Point(424, 427)
        Me.btnPCPFile.Name = "btnPCPFile"
        Me.btnPCPFile.Size = New System.Drawing.Size(28, 20)
        Me.btnPCPFile.TabIndex = 59
        Me.btnPCPFile.Text = "..."
        '
        'txtPCPFile
        '
        Me.txtPCPFile.AutoSize = False
        '
        '
        '
        Me.txtPCPFile.Border.Class = "TextBoxBorder"
        Me.txtPCPFile.Location = New System.Drawing.Point(40, 427)
        Me.txtPCPFile.Name = "txtPCPFile"
        Me.txtPCPFile.Size = New System.Drawing.Size(380, 20)
        Me.txtPCPFile.TabIndex = 58
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(40, 410)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(91, 16)
        Me.Label33.TabIndex = 57
        Me.Label33.Text = "PCP or CTB File:"
        '
        'rdoNoPCP
        '
        Me.rdoNoPCP.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoNoPCP.Location = New System.Drawing.Point(40, 259)
        Me.rdoNoPCP.Name = "rdoNoPCP"
        Me.rdoNoPCP.Size = New System.Drawing.Size(68, 16)
        Me.rdoNoPCP.TabIndex = 56
        Me.rdoNoPCP.Text = "None"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label32.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label32.Location = New System.Drawing.Point(8, 476)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(444, 24)
        Me.Label32.TabIndex = 25
        Me.Label32.Text = "Stamping..."
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label31.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label31.Location = New System.Drawing.Point(8, 215)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(444, 24)
        Me.Label31.TabIndex = 24
        Me.Label31.Text = "Pen Color to Line Width settings..."
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Location = New System.Drawing.Point(8, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(444, 24)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "General..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupPanel8
        '
        Me.GroupPanel8.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel8.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel8.Controls.Add(Me.ButtonX3)
        Me.GroupPanel8.Controls.Add(Me.rdoOpaque)
        Me.GroupPanel8.Controls.Add(Me.rdoTransparent)
        Me.GroupPanel8.Controls.Add(Me.Label38)
        Me.GroupPanel8.Controls.Add(Me.txtStamp)
        Me.GroupPanel8.Controls.Add(Me.Label37)
        Me.GroupPanel8.Controls.Add(Me.btnStampFont)
        Me.GroupPanel8.Controls.Add(Me.txtStampFont)
        Me.GroupPanel8.Controls.Add(Me.Label36)
        Me.GroupPanel8.DrawTitleBox = False
        Me.GroupPanel8.Location = New System.Drawing.Point(36, 556)
        Me.GroupPanel8.Name = "GroupPanel8"
        Me.GroupPanel8.Size = New System.Drawing.Size(408, 264)
        '
        '
        '
        Me.GroupPanel8.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel8.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel8.Style.BackColorGradientAngle = 90
        Me.GroupPanel8.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel8.Style.BorderBottomWidth = 1
        Me.GroupPanel8.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel8.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel8.Style.BorderLeftWidth = 1
        Me.GroupPanel8.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel8.Style.BorderRightWidth = 1
        Me.GroupPanel8.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel8.Style.BorderTopWidth = 1
        Me.GroupPanel8.Style.CornerDiameter = 4
        Me.GroupPanel8.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel8.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel8.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel8.TabIndex = 67
        Me.GroupPanel8.Text = "Text Stamping on"
        '
        'ButtonX3
        '
        Me.ButtonX3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX3.AutoExpandOnClick = True
        Me.ButtonX3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonX3.ForeColor = System.Drawing.Color.Black
        Me.ButtonX3.Location = New System.Drawing.Point(224, 121)
        Me.ButtonX3.Name = "ButtonX3"
        Me.ButtonX3.Size = New System.Drawing.Size(144, 20)
        Me.ButtonX3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnSV_Date, Me.btnSV_Time, Me.btnSV_Path, Me.btnSV_FileName, Me.btnSV_FLuser, Me.btnSV_WinUser, Me.btnSV_Return})
        Me.ButtonX3.TabIndex = 68
        Me.ButtonX3.Text = "Insert Stamping Variable"
        '
        'btnSV_Date
        '
        Me.btnSV_Date.GlobalItem = False
        Me.btnSV_Date.ImagePaddingHorizontal = 8
        Me.btnSV_Date.Name = "btnSV_Date"
        Me.btnSV_Date.Text = "Date"
        '
        'btnSV_Time
        '
        Me.btnSV_Time.GlobalItem = False
        Me.btnSV_Time.ImagePaddingHorizontal = 8
        Me.btnSV_Time.Name = "btnSV_Time"
        Me.btnSV_Time.Text = "Time"
        '
        'btnSV_Path
        '
        Me.btnSV_Path.GlobalItem = False
        Me.btnSV_Path.ImagePaddingHorizontal = 8
        Me.btnSV_Path.Name = "btnSV_Path"
        Me.btnSV_Path.Text = "Path"
        '
        'btnSV_FileName
        '
        Me.btnSV_FileName.GlobalItem = False
        Me.btnSV_FileName.ImagePaddingHorizontal = 8
        Me.btnSV_FileName.Name = "btnSV_FileName"
        Me.btnSV_FileName.Text = "File Name"
        '
        'btnSV_FLuser
        '
        Me.btnSV_FLuser.GlobalItem = False
        Me.btnSV_FLuser.ImagePaddingHorizontal = 8
        Me.btnSV_FLuser.Name = "btnSV_FLuser"
        Me.btnSV_FLuser.Text = "FastLook User Name"
        '
        'btnSV_WinUser
        '
        Me.btnSV_WinUser.GlobalItem = False
        Me.btnSV_WinUser.ImagePaddingHorizontal = 8
        Me.btnSV_WinUser.Name = "btnSV_WinUser"
        Me.btnSV_WinUser.Text = "Windows User Name"
        '
        'btnSV_Return
        '
        Me.btnSV_Return.GlobalItem = False
        Me.btnSV_Return.ImagePaddingHorizontal = 8
        Me.btnSV_Return.Name = "btnSV_Return"
        Me.btnSV_Return.Text = "Return"
        '
        'rdoOpaque
        '
        Me.rdoOpaque.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoOpaque.Location = New System.Drawing.Point(96, 95)
        Me.rdoOpaque.Name = "rdoOpaque"
        Me.rdoOpaque.Size = New System.Drawing.Size(107, 16)
        Me.rdoOpaque.TabIndex = 67
        Me.rdoOpaque.Text = "Opaque"
        '
        'rdoTransparent
        '
        Me.rdoTransparent.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoTransparent.Checked = True
        Me.rdoTransparent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.rdoTransparent.CheckValue = "Y"
        Me.rdoTransparent.Location = New System.Drawing.Point(96, 75)
        Me.rdoTransparent.Name = "rdoTransparent"
        Me.rdoTransparent.Size = New System.Drawing.Size(92, 16)
        Me.rdoTransparent.TabIndex = 66
        Me.rdoTransparent.Text = "Transparent"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(16, 75)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(68, 16)
        Me.Label38.TabIndex = 65
        Me.Label38.Text = "Background:"
        '
        'txtStamp
        '
        Me.txtStamp.AutoSize = False
        '
        '
        '
        Me.txtStamp.Border.Class = "TextBoxBorder"
        Me.txtStamp.Location = New System.Drawing.Point(16, 142)
        Me.txtStamp.Multiline = True
        Me.txtStamp.Name = "txtStamp"
        Me.txtStamp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStamp.Size = New System.Drawing.Size(372, 95)
        Me.txtStamp.TabIndex = 64
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(16, 126)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 16)
        Me.Label37.TabIndex = 63
        Me.Label37.Text = "Stamping Text:"
        '
        'btnStampFont
        '
        Me.btnStampFont.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnStampFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStampFont.ForeColor = System.Drawing.Color.Black
        Me.btnStampFont.Location = New System.Drawing.Point(215, 38)
        Me.btnStampFont.Name = "btnStampFont"
        Me.btnStampFont.Size = New System.Drawing.Size(80, 20)
        Me.btnStampFont.TabIndex = 62
        Me.btnStampFont.Text = "Choose Font"
        '
        'txtStampFont
        '
        Me.txtStampFont.AutoSize = False
        '
        '
        '
        Me.txtStampFont.Border.Class = "TextBoxBorder"
        Me.txtStampFont.Location = New System.Drawing.Point(15, 38)
        Me.txtStampFont.Name = "txtStampFont"
        Me.txtStampFont.Size = New System.Drawing.Size(196, 20)
        Me.txtStampFont.TabIndex = 61
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(13, 22)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(71, 16)
        Me.Label36.TabIndex = 60
        Me.Label36.Text = "Current Font:"
        '
        'pnlOpt
        '
        Me.pnlOpt.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.pnlOpt.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.pnlOpt.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlOpt.BackgroundStyle.BorderBottomWidth = 1
        Me.pnlOpt.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.pnlOpt.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlOpt.BackgroundStyle.BorderLeftWidth = 1
        Me.pnlOpt.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlOpt.BackgroundStyle.BorderRightWidth = 1
        Me.pnlOpt.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlOpt.BackgroundStyle.BorderTopWidth = 1
        Me.pnlOpt.BackgroundStyle.PaddingBottom = 1
        Me.pnlOpt.BackgroundStyle.PaddingLeft = 1
        Me.pnlOpt.BackgroundStyle.PaddingRight = 1
        Me.pnlOpt.BackgroundStyle.PaddingTop = 1
        Me.pnlOpt.BackgroundStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlOpt.Controls.Add(Me.chkVerifyPaths)
        Me.pnlOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.pnlOpt.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.pnlOpt.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnOpt4, Me.btnOpt1, Me.btnOpt2, Me.btnOpt5, Me.btnOpt6, Me.btnOpt3, Me.btnOpt7, Me.btnOpt8, Me.btnOpt9})
        Me.pnlOpt.ItemSpacing = 5
        Me.pnlOpt.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.pnlOpt.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.pnlOpt.Location = New System.Drawing.Point(244, 251)
        Me.pnlOpt.Name = "pnlOpt"
        Me.pnlOpt.Size = New System.Drawing.Size(136, 320)
        Me.pnlOpt.TabIndex = 19
        Me.pnlOpt.Text = "ItemPanel1"
        '
        'chkVerifyPaths
        '
        Me.chkVerifyPaths.BackColor = System.Drawing.Color.Transparent
        Me.chkVerifyPaths.Checked = True
        Me.chkVerifyPaths.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerifyPaths.CheckValue = "Y"
        Me.chkVerifyPaths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkVerifyPaths.Location = New System.Drawing.Point(10, 291)
        Me.chkVerifyPaths.Name = "chkVerifyPaths"
        Me.chkVerifyPaths.Size = New System.Drawing.Size(116, 23)
        Me.chkVerifyPaths.TabIndex = 0
        Me.chkVerifyPaths.Text = "Verify All Paths"
        '
        'btnOpt4
        '
        Me.btnOpt4.FontBold = True
        Me.btnOpt4.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt4.ImagePaddingHorizontal = 8
        Me.btnOpt4.Name = "btnOpt4"
        Me.btnOpt4.OptionGroup = "OptButtonGroup"
        Me.btnOpt4.Text = "         General"
        '
        'btnOpt1
        '
        Me.btnOpt1.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt1.ImagePaddingHorizontal = 8
        Me.btnOpt1.Name = "btnOpt1"
        Me.btnOpt1.OptionGroup = "OptButtonGroup"
        Me.btnOpt1.Text = "      Appearance"
        '
        'btnOpt2
        '
        Me.btnOpt2.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt2.ImagePaddingHorizontal = 8
        Me.btnOpt2.Name = "btnOpt2"
        Me.btnOpt2.OptionGroup = "OptButtonGroup"
        Me.btnOpt2.Text = "    Drawing Config"
        '
        'btnOpt5
        '
        Me.btnOpt5.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt5.ImagePaddingHorizontal = 8
        Me.btnOpt5.Name = "btnOpt5"
        Me.btnOpt5.OptionGroup = "OptButtonGroup"
        Me.btnOpt5.Text = "        Accuracy"
        '
        'btnOpt6
        '
        Me.btnOpt6.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt6.ImagePaddingHorizontal = 8
        Me.btnOpt6.Name = "btnOpt6"
        Me.btnOpt6.OptionGroup = "OptButtonGroup"
        Me.btnOpt6.Text = "   Redline/Linking"
        '
        'btnOpt3
        '
        Me.btnOpt3.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt3.ImagePaddingHorizontal = 8
        Me.btnOpt3.Name = "btnOpt3"
        Me.btnOpt3.OptionGroup = "OptButtonGroup"
        Me.btnOpt3.Text = "     Mail Defaults"
        '
        'btnOpt7
        '
        Me.btnOpt7.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt7.ImagePaddingHorizontal = 8
        Me.btnOpt7.Name = "btnOpt7"
        Me.btnOpt7.OptionGroup = "OptButtonGroup"
        Me.btnOpt7.Text = "         Printing"
        '
        'btnOpt8
        '
        Me.btnOpt8.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt8.ImagePaddingHorizontal = 8
        Me.btnOpt8.Name = "btnOpt8"
        Me.btnOpt8.OptionGroup = "OptButtonGroup"
        Me.btnOpt8.Text = "           Data"
        Me.btnOpt8.Visible = False
        '
        'btnOpt9
        '
        Me.btnOpt9.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnOpt9.ImagePaddingHorizontal = 8
        Me.btnOpt9.Name = "btnOpt9"
        Me.btnOpt9.OptionGroup = "OptButtonGroup"
        Me.btnOpt9.Text = "     DBMS Data"
        '
        'pnlData
        '
        Me.pnlData.BackColor = System.Drawing.Color.White
        Me.pnlData.Location = New System.Drawing.Point(-10000, 168)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(533, 408)
        Me.pnlData.TabIndex = 20
        '
        'pnlDBMS
        '
        Me.pnlDBMS.BackColor = System.Drawing.Color.White
        Me.pnlDBMS.Location = New System.Drawing.Point(-10000, 168)
        Me.pnlDBMS.Name = "pnlDBMS"
        Me.pnlDBMS.Size = New System.Drawing.Size(531, 408)
        Me.pnlDBMS.TabIndex = 21
        '
        'OptionsDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(624, 822)
        Me.Controls.Add(Me.pnlViewConfig)
        Me.Controls.Add(Me.pnlData)
        Me.Controls.Add(Me.pnlDBMS)
        Me.Controls.Add(Me.pnlMail)
        Me.Controls.Add(Me.pnlAppearance)
        Me.Controls.Add(Me.pnlRedLink)
        Me.Controls.Add(Me.pnlPrinting)
        Me.Controls.Add(Me.pnlOpt)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.pnlGeneral)
        Me.Controls.Add(Me.pnlAccuracy)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Options"
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlAppearance.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlViewConfig.ResumeLayout(False)
        Me.gpnl3DDispMode.ResumeLayout(False)
        Me.GroupPanel7.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        Me.pnlMail.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.pnlGeneral.ResumeLayout(False)
        Me.grpRightClickAction.ResumeLayout(False)
        Me.GroupPanel6.ResumeLayout(False)
        Me.GroupPanel5.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        CType(Me.tbPickBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAccuracy.ResumeLayout(False)
        Me.pnlRedLink.ResumeLayout(False)
        Me.pnlPrinting.ResumeLayout(False)
        Me.pnlMask.ResumeLayout(False)
        Me.GroupPanel8.ResumeLayout(False)
        Me.pnlOpt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
