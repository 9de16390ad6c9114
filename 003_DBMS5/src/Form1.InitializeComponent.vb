Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.NavTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ExpandTimer = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FilesPanelMenu = New System.Windows.Forms.ContextMenu
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrProcedureDelay = New System.Windows.Forms.Timer(Me.components)
        Me.tmrStartupDelay = New System.Windows.Forms.Timer(Me.components)
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite
        Me.DockSite9 = New DevComponents.DotNetBar.DockSite
        Me.Ilist_Buttons = New System.Windows.Forms.ImageList(Me.components)
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite
        Me.MainMenu = New DevComponents.DotNetBar.Bar
        Me.mFile = New DevComponents.DotNetBar.ButtonItem
        Me.mEdit = New DevComponents.DotNetBar.ButtonItem
        Me.mDisplay = New DevComponents.DotNetBar.ButtonItem
        Me.mRedline = New DevComponents.DotNetBar.ButtonItem
        Me.mRedlineEdit = New DevComponents.DotNetBar.ButtonItem
        Me.mLinks = New DevComponents.DotNetBar.ButtonItem
        Me.mData = New DevComponents.DotNetBar.ButtonItem
        Me.mInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mOptions = New DevComponents.DotNetBar.ButtonItem
        Me.mWindow = New DevComponents.DotNetBar.ButtonItem
        Me.mHelp = New DevComponents.DotNetBar.ButtonItem
        Me.DataBar = New DevComponents.DotNetBar.Bar
        Me.FunctionBar = New DevComponents.DotNetBar.Bar
        Me.RedlineBar = New DevComponents.DotNetBar.Bar
        Me.RedEntity = New DevComponents.DotNetBar.Bar
        Me.ID_RE_LineStyle = New DevComponents.DotNetBar.ComboBoxItem
        Me.ID_RE_FontStyle = New DevComponents.DotNetBar.ComboBoxItem
        Me.ID_RE_Scale = New DevComponents.DotNetBar.TextBoxItem
        Me.ID_RE_TextHeight = New DevComponents.DotNetBar.TextBoxItem
        Me.ID_RE_Rotation = New DevComponents.DotNetBar.ComboBoxItem
        Me.ID_RE_LineWidth = New DevComponents.DotNetBar.ComboBoxItem
        Me.ID_RE_Color = New DevComponents.DotNetBar.ComboBoxItem
        Me.ID_RE_Layer = New DevComponents.DotNetBar.ComboBoxItem
        Me.ID_RE_FillType = New DevComponents.DotNetBar.ComboBoxItem
        Me.LinkBar = New DevComponents.DotNetBar.Bar
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite
        Me.StatusBar1 = New DevComponents.DotNetBar.Bar
        Me.pnlDockedNavContainer = New System.Windows.Forms.Panel
        Me.NavPanel = New System.Windows.Forms.Panel
        Me.TabControl1 = New DevComponents.DotNetBar.TabControl
        Me.TabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel
        Me.tbHide = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel_Search = New DevComponents.DotNetBar.TabControlPanel
        Me.TabControl2 = New DevComponents.DotNetBar.TabControl
        Me.TabControlPanel_SearchCriteria = New DevComponents.DotNetBar.TabControlPanel
        Me.tbSearchCriteria = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel_SavedQuery = New DevComponents.DotNetBar.TabControlPanel
        Me.tbSearchSaved = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.tbSearch = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel_Admin = New DevComponents.DotNetBar.TabControlPanel
        Me.tbAdmin = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel_Views = New DevComponents.DotNetBar.TabControlPanel
        Me.tbViews = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel_Layers = New DevComponents.DotNetBar.TabControlPanel
        Me.tbLayers = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel4 = New DevComponents.DotNetBar.TabControlPanel
        Me.tbGroups = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel_Data = New DevComponents.DotNetBar.TabControlPanel
        Me.tbSingleView = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel2 = New DevComponents.DotNetBar.TabControlPanel
        Me.tbFiles = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel3 = New DevComponents.DotNetBar.TabControlPanel
        Me.lstLastViewed = New System.Windows.Forms.ListBox
        Me.tbLastViewed = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel6 = New DevComponents.DotNetBar.TabControlPanel
        Me.tbPreview = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.pnlDockedDataContainer = New System.Windows.Forms.Panel
        Me.pnlDataTable = New System.Windows.Forms.Panel
        Me.tcData = New DevComponents.DotNetBar.TabControl
        Me.TabControlPanel_DataAll = New DevComponents.DotNetBar.TabControlPanel
        Me.tbDataAll = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.pnlDataTableButton = New System.Windows.Forms.Panel
        Me.btnDataTablePin = New DevComponents.DotNetBar.ButtonX
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.TabItem3 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.DockSite7.SuspendLayout()
        CType(Me.MainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FunctionBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RedlineBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RedEntity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LinkBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDockedNavContainer.SuspendLayout()
        Me.NavPanel.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabControlPanel_Search.SuspendLayout()
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.TabControlPanel3.SuspendLayout()
        Me.pnlDockedDataContainer.SuspendLayout()
        Me.pnlDataTable.SuspendLayout()
        CType(Me.tcData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcData.SuspendLayout()
        Me.pnlDataTableButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'ExpandTimer
        '
        Me.ExpandTimer.Interval = 9
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tmrProcedureDelay
        '
        Me.tmrProcedureDelay.Interval = 120
        '
        'tmrStartupDelay
        '
        Me.tmrStartupDelay.Interval = 40
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager1.BottomDockSite = Me.DockSite4
        Me.DotNetBarManager1.DefinitionName = ""
        Me.DotNetBarManager1.EnableFullSizeDock = False
        Me.DotNetBarManager1.FillDockSite = Me.DockSite9
        Me.DotNetBarManager1.Images = Me.Ilist_Buttons
        Me.DotNetBarManager1.LeftDockSite = Me.DockSite1
        Me.DotNetBarManager1.LicenseKey = "00000000-0000-0000-0000-000000000000"
        Me.DotNetBarManager1.ParentForm = Me
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.DockSite3
        '
        'DockSite4
        '
        Me.DockSite4.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite4.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite4.Location = New System.Drawing.Point(0, 530)
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.Size = New System.Drawing.Size(992, 0)
        Me.DockSite4.TabIndex = 50
        Me.DockSite4.TabStop = False
        '
        'DockSite9
        '
        Me.DockSite9.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite9.BackColor = System.Drawing.Color.Transparent
        Me.DockSite9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockSite9.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite9.Location = New System.Drawing.Point(224, 77)
        Me.DockSite9.Name = "DockSite9"
        Me.DockSite9.Size = New System.Drawing.Size(768, 364)
        Me.DockSite9.TabIndex = 60
        Me.DockSite9.TabStop = False
        Me.DockSite9.Visible = False
        '
        'Ilist_Buttons
        '
        Me.Ilist_Buttons.ImageStream = CType(resources.GetObject("Ilist_Buttons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Ilist_Buttons.TransparentColor = System.Drawing.Color.White
        Me.Ilist_Buttons.Images.SetKeyName(0, "")
        Me.Ilist_Buttons.Images.SetKeyName(1, "")
        Me.Ilist_Buttons.Images.SetKeyName(2, "")
        Me.Ilist_Buttons.Images.SetKeyName(3, "")
        Me.Ilist_Buttons.Images.SetKeyName(4, "")
        Me.Ilist_Buttons.Images.SetKeyName(5, "")
        Me.Ilist_Buttons.Images.SetKeyName(6, "")
        Me.Ilist_Buttons.Images.SetKeyName(7, "")
        Me.Ilist_Buttons.Images.SetKeyName(8, "")
        Me.Ilist_Buttons.Images.SetKeyName(9, "")
        Me.Ilist_Buttons.Images.SetKeyName(10, "")
        Me.Ilist_Buttons.Images.SetKeyName(11, "")
        Me.Ilist_Buttons.Images.SetKeyName(12, "")
        Me.Ilist_Buttons.Images.SetKeyName(13, "")
        Me.Ilist_Buttons.Images.SetKeyName(14, "")
        Me.Ilist_Buttons.Images.SetKeyName(15, "")
        Me.Ilist_Buttons.Images.SetKeyName(16, "")
        Me.Ilist_Buttons.Images.SetKeyName(17, "")
        Me.Ilist_Buttons.Images.SetKeyName(18, "")
        Me.Ilist_Buttons.Images.SetKeyName(19, "")
        Me.Ilist_Buttons.Images.SetKeyName(20, "")
        Me.Ilist_Buttons.Images.SetKeyName(21, "")
        Me.Ilist_Buttons.Images.SetKeyName(22, "")
        Me.Ilist_Buttons.Images.SetKeyName(23, "")
        Me.Ilist_Buttons.Images.SetKeyName(24, "")
        Me.Ilist_Buttons.Images.SetKeyName(25, "")
        Me.Ilist_Buttons.Images.SetKeyName(26, "")
        Me.Ilist_Buttons.Images.SetKeyName(27, "")
        Me.Ilist_Buttons.Images.SetKeyName(28, "")
        Me.Ilist_Buttons.Images.SetKeyName(29, "")
        Me.Ilist_Buttons.Images.SetKeyName(30, "")
        Me.Ilist_Buttons.Images.SetKeyName(31, "")
        Me.Ilist_Buttons.Images.SetKeyName(32, "")
        Me.Ilist_Buttons.Images.SetKeyName(33, "")
        Me.Ilist_Buttons.Images.SetKeyName(34, "")
        Me.Ilist_Buttons.Images.SetKeyName(35, "")
        Me.Ilist_Buttons.Images.SetKeyName(36, "")
        Me.Ilist_Buttons.Images.SetKeyName(37, "")
        Me.Ilist_Buttons.Images.SetKeyName(38, "")
        Me.Ilist_Buttons.Images.SetKeyName(39, "")
        Me.Ilist_Buttons.Images.SetKeyName(40, "")
        Me.Ilist_Buttons.Images.SetKeyName(41, "")
        Me.Ilist_Buttons.Images.SetKeyName(42, "")
        Me.Ilist_Buttons.Images.SetKeyName(43, "")
        Me.Ilist_Buttons.Images.SetKeyName(44, "")
        Me.Ilist_Buttons.Images.SetKeyName(45, "")
        Me.Ilist_Buttons.Images.SetKeyName(46, "")
        Me.Ilist_Buttons.Images.SetKeyName(47, "")
        Me.Ilist_Buttons.Images.SetKeyName(48, "")
        Me.Ilist_Buttons.Images.SetKeyName(49, "")
        Me.Ilist_Buttons.Images.SetKeyName(50, "")
        Me.Ilist_Buttons.Images.SetKeyName(51, "")
        Me.Ilist_Buttons.Images.SetKeyName(52, "")
        Me.Ilist_Buttons.Images.SetKeyName(53, "")
        Me.Ilist_Buttons.Images.SetKeyName(54, "")
        Me.Ilist_Buttons.Images.SetKeyName(55, "")
        Me.Ilist_Buttons.Images.SetKeyName(56, "")
        Me.Ilist_Buttons.Images.SetKeyName(57, "")
        Me.Ilist_Buttons.Images.SetKeyName(58, "")
        Me.Ilist_Buttons.Images.SetKeyName(59, "")
        Me.Ilist_Buttons.Images.SetKeyName(60, "")
        Me.Ilist_Buttons.Images.SetKeyName(61, "")
        Me.Ilist_Buttons.Images.SetKeyName(62, "")
        Me.Ilist_Buttons.Images.SetKeyName(63, "")
        Me.Ilist_Buttons.Images.SetKeyName(64, "")
        Me.Ilist_Buttons.Images.SetKeyName(65, "")
        Me.Ilist_Buttons.Images.SetKeyName(66, "")
        Me.Ilist_Buttons.Images.SetKeyName(67, "")
        Me.Ilist_Buttons.Images.SetKeyName(68, "")
        Me.Ilist_Buttons.Images.SetKeyName(69, "")
        Me.Ilist_Buttons.Images.SetKeyName(70, "")
        Me.Ilist_Buttons.Images.SetKeyName(71, "")
        Me.Ilist_Buttons.Images.SetKeyName(72, "")
        Me.Ilist_Buttons.Images.SetKeyName(73, "")
        Me.Ilist_Buttons.Images.SetKeyName(74, "")
        Me.Ilist_Buttons.Images.SetKeyName(75, "")
        Me.Ilist_Buttons.Images.SetKeyName(76, "")
        Me.Ilist_Buttons.Images.SetKeyName(77, "")
        Me.Ilist_Buttons.Images.SetKeyName(78, "")
        Me.Ilist_Buttons.Images.SetKeyName(79, "")
        Me.Ilist_Buttons.Images.SetKeyName(80, "")
        Me.Ilist_Buttons.Images.SetKeyName(81, "")
        Me.Ilist_Buttons.Images.SetKeyName(82, "")
        Me.Ilist_Buttons.Images.SetKeyName(83, "")
        Me.Ilist_Buttons.Images.SetKeyName(84, "")
        Me.Ilist_Buttons.Images.SetKeyName(85, "")
        Me.Ilist_Buttons.Images.SetKeyName(86, "")
        Me.Ilist_Buttons.Images.SetKeyName(87, "")
        Me.Ilist_Buttons.Images.SetKeyName(88, "")
        Me.Ilist_Buttons.Images.SetKeyName(89, "")
        Me.Ilist_Buttons.Images.SetKeyName(90, "")
        Me.Ilist_Buttons.Images.SetKeyName(91, "")
        Me.Ilist_Buttons.Images.SetKeyName(92, "")
        Me.Ilist_Buttons.Images.SetKeyName(93, "")
        Me.Ilist_Buttons.Images.SetKeyName(94, "")
        Me.Ilist_Buttons.Images.SetKeyName(95, "")
        Me.Ilist_Buttons.Images.SetKeyName(96, "")
        Me.Ilist_Buttons.Images.SetKeyName(97, "")
        Me.Ilist_Buttons.Images.SetKeyName(98, "")
        Me.Ilist_Buttons.Images.SetKeyName(99, "")
        Me.Ilist_Buttons.Images.SetKeyName(100, "")
        Me.Ilist_Buttons.Images.SetKeyName(101, "")
        Me.Ilist_Buttons.Images.SetKeyName(102, "")
        Me.Ilist_Buttons.Images.SetKeyName(103, "")
        Me.Ilist_Buttons.Images.SetKeyName(104, "")
        Me.Ilist_Buttons.Images.SetKeyName(105, "")
        Me.Ilist_Buttons.Images.SetKeyName(106, "")
        Me.Ilist_Buttons.Images.SetKeyName(107, "")
        Me.Ilist_Buttons.Images.SetKeyName(108, "")
        Me.Ilist_Buttons.Images.SetKeyName(109, "")
        Me.Ilist_Buttons.Images.SetKeyName(110, "")
        Me.Ilist_Buttons.Images.SetKeyName(111, "")
        Me.Ilist_Buttons.Images.SetKeyName(112, "")
        Me.Ilist_Buttons.Images.SetKeyName(113, "")
        Me.Ilist_Buttons.Images.SetKeyName(114, "Data_First.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(115, "Data_Prev.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(116, "Data_Next.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(117, "Data_Last.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(118, "Data_Add.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(119, "Data_Delete.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(120, "Data_Edit.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(121, "Data_Quit.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(122, "Data_Save.png")
        Me.Ilist_Buttons.Images.SetKeyName(123, "Data_Sort.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(124, "Data_Filter.PNG")
        Me.Ilist_Buttons.Images.SetKeyName(125, "attributeMap_false.png")
        Me.Ilist_Buttons.Images.SetKeyName(126, "attributeMap_true.png")
        Me.Ilist_Buttons.Images.SetKeyName(127, "HasLookup_false.png")
        Me.Ilist_Buttons.Images.SetKeyName(128, "HasLookup_true.png")
        Me.Ilist_Buttons.Images.SetKeyName(129, "ViewImage.PNG")
        '
        'DockSite1
        '
        Me.DockSite1.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite1.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite1.Location = New System.Drawing.Point(0, 77)
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.Size = New System.Drawing.Size(0, 453)
        Me.DockSite1.TabIndex = 47
        Me.DockSite1.TabStop = False
        '
        'DockSite2
        '
        Me.DockSite2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite2.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite2.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite2.Location = New System.Drawing.Point(992, 77)
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Size = New System.Drawing.Size(0, 453)
        Me.DockSite2.TabIndex = 48
        Me.DockSite2.TabStop = False
        '
        'DockSite8
        '
        Me.DockSite8.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite8.Location = New System.Drawing.Point(0, 530)
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Size = New System.Drawing.Size(992, 0)
        Me.DockSite8.TabIndex = 54
        Me.DockSite8.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite5.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite5.Location = New System.Drawing.Point(0, 77)
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Size = New System.Drawing.Size(0, 453)
        Me.DockSite5.TabIndex = 51
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite6.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite6.Location = New System.Drawing.Point(992, 77)
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Size = New System.Drawing.Size(0, 453)
        Me.DockSite6.TabIndex = 52
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite7.Controls.Add(Me.MainMenu)
        Me.DockSite7.Controls.Add(Me.FunctionBar)
        Me.DockSite7.Controls.Add(Me.DataBar)
        Me.DockSite7.Controls.Add(Me.RedlineBar)
        Me.DockSite7.Controls.Add(Me.RedEntity)
        Me.DockSite7.Controls.Add(Me.LinkBar)
        Me.DockSite7.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite7.Location = New System.Drawing.Point(0, 0)
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Size = New System.Drawing.Size(992, 77)
        Me.DockSite7.TabIndex = 53
        Me.DockSite7.TabStop = False
        '
        'MainMenu
        '
        Me.MainMenu.AccessibleDescription = "DotNetBar Bar (MainMenu)"
        Me.MainMenu.AccessibleName = "DotNetBar Bar"
        Me.MainMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.MainMenu.BarType = DevComponents.DotNetBar.eBarType.MenuBar
        Me.MainMenu.CanCustomize = False
        Me.MainMenu.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.MainMenu.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mFile, Me.mEdit, Me.mDisplay, Me.mRedline, Me.mRedlineEdit, Me.mLinks, Me.mData, Me.mInfo, Me.mOptions, Me.mWindow, Me.mHelp})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.MenuBar = True
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.SaveLayoutChanges = False
        Me.MainMenu.Size = New System.Drawing.Size(992, 24)
        Me.MainMenu.Stretch = True
        Me.MainMenu.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.MainMenu.TabIndex = 0
        Me.MainMenu.TabStop = False
        Me.MainMenu.Text = "MainMenu"
        '
        'mFile
        '
        Me.mFile.GlobalItem = False
        Me.mFile.ImagePaddingHorizontal = 8
        Me.mFile.Name = "mFile"
        Me.mFile.Text = "&File"
        '
        'mEdit
        '
        Me.mEdit.GlobalItem = False
        Me.mEdit.ImagePaddingHorizontal = 8
        Me.mEdit.Name = "mEdit"
        Me.mEdit.Text = "&Edit"
        '
        'mDisplay
        '
        Me.mDisplay.GlobalItem = False
        Me.mDisplay.ImagePaddingHorizontal = 8
        Me.mDisplay.Name = "mDisplay"
        Me.mDisplay.Text = "&Display"
        '
        'mRedline
        '
        Me.mRedline.GlobalItem = False
        Me.mRedline.ImagePaddingHorizontal = 8
        Me.mRedline.Name = "mRedline"
        Me.mRedline.Text = "&Redline"
        '
        'mRedlineEdit
        '
        Me.mRedlineEdit.GlobalItem = False
        Me.mRedlineEdit.ImagePaddingHorizontal = 8
        Me.mRedlineEdit.Name = "mRedlineEdit"
        Me.mRedlineEdit.Text = "Redli&neEdit"
        '
        'mLinks
        '
        Me.mLinks.GlobalItem = False
        Me.mLinks.ImagePaddingHorizontal = 8
        Me.mLinks.Name = "mLinks"
        Me.mLinks.Text = "&Links"
        '
        'mData
        '
        Me.mData.ImagePaddingHorizontal = 8
        Me.mData.Name = "mData"
        Me.mData.Text = "Data"
        '
        'mInfo
        '
        Me.mInfo.GlobalItem = False
        Me.mInfo.ImagePaddingHorizontal = 8
        Me.mInfo.Name = "mInfo"
        Me.mInfo.Text = "&Info"
        '
        'mOptions
        '
        Me.mOptions.GlobalItem = False
        Me.mOptions.ImagePaddingHorizontal = 8
        Me.mOptions.Name = "mOptions"
        Me.mOptions.Text = "&Options"
        '
        'mWindow
        '
        Me.mWindow.GlobalItem = False
        Me.mWindow.ImagePaddingHorizontal = 8
        Me.mWindow.Name = "mWindow"
        Me.mWindow.Text = "&Window"
        '
        'mHelp
        '
        Me.mHelp.GlobalItem = False
        Me.mHelp.ImagePaddingHorizontal = 8
        Me.mHelp.Name = "mHelp"
        Me.mHelp.Text = "&Help"
        '
        'DataBar
        '
        Me.DataBar.AccessibleDescription = "DotNetBar Bar (DataBar)"
        Me.DataBar.AccessibleName = "DotNetBar Bar"
        Me.DataBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.DataBar.DockLine = 1
        Me.DataBar.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.DataBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Office2003
        Me.DataBar.Location = New System.Drawing.Point(45, 25)
        Me.DataBar.Name = "DataBar"
        Me.DataBar.Size = New System.Drawing.Size(43, 25)
        Me.DataBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.DataBar.TabIndex = 1
        Me.DataBar.TabNavigation = True
        Me.DataBar.TabStop = False
        Me.DataBar.Text = "Data"
        '
        'FunctionBar
        '
        Me.FunctionBar.AccessibleDescription = "DotNetBar Bar (FunctionBar)"
        Me.FunctionBar.AccessibleName = "DotNetBar Bar"
        Me.FunctionBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.FunctionBar.CanHide = True
        Me.FunctionBar.DockLine = 1
        Me.FunctionBar.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.FunctionBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Office2003
        Me.FunctionBar.Location = New System.Drawing.Point(0, 25)
        Me.FunctionBar.Name = "FunctionBar"
        Me.FunctionBar.Size = New System.Drawing.Size(43, 25)
        Me.FunctionBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.FunctionBar.TabIndex = 1
        Me.FunctionBar.TabNavigation = True
        Me.FunctionBar.TabStop = False
        Me.FunctionBar.Text = "Function"
        '
        'RedlineBar
        '
        Me.RedlineBar.AccessibleDescription = "DotNetBar Bar (RedlineBar)"
        Me.RedlineBar.AccessibleName = "DotNetBar Bar"
        Me.RedlineBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.RedlineBar.CanHide = True
        Me.RedlineBar.DockLine = 1
        Me.RedlineBar.DockOffset = 58
        Me.RedlineBar.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.RedlineBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Office2003
        Me.RedlineBar.Location = New System.Drawing.Point(90, 25)
        Me.RedlineBar.Name = "RedlineBar"
        Me.RedlineBar.Size = New System.Drawing.Size(43, 25)
        Me.RedlineBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.RedlineBar.TabIndex = 3
        Me.RedlineBar.TabStop = False
        Me.RedlineBar.Text = "Redline"
        '
        'RedEntity
        '
        Me.RedEntity.AccessibleDescription = "DotNetBar Bar (RedEntity)"
        Me.RedEntity.AccessibleName = "DotNetBar Bar"
        Me.RedEntity.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.RedEntity.CanCustomize = False
        Me.RedEntity.CanHide = True
        Me.RedEntity.CanReorderTabs = False
        Me.RedEntity.DockLine = 2
        Me.RedEntity.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.RedEntity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RedEntity.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Office2003
        Me.RedEntity.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ID_RE_LineStyle, Me.ID_RE_FontStyle, Me.ID_RE_Scale, Me.ID_RE_TextHeight, Me.ID_RE_Rotation, Me.ID_RE_LineWidth, Me.ID_RE_Color, Me.ID_RE_Layer, Me.ID_RE_FillType})
        Me.RedEntity.Location = New System.Drawing.Point(0, 51)
        Me.RedEntity.Name = "RedEntity"
        Me.RedEntity.Size = New System.Drawing.Size(621, 26)
        Me.RedEntity.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.RedEntity.TabIndex = 2
        Me.RedEntity.TabStop = False
        Me.RedEntity.Text = "Redline Entity"
        '
        'ID_RE_LineStyle
        '
        Me.ID_RE_LineStyle.DropDownHeight = 1
        Me.ID_RE_LineStyle.GlobalName = "ID_RE_LineStyle"
        Me.ID_RE_LineStyle.Name = "ID_RE_LineStyle"
        Me.ID_RE_LineStyle.Tooltip = "Line Style"
        '
        'ID_RE_FontStyle
        '
        Me.ID_RE_FontStyle.DropDownHeight = 1
        Me.ID_RE_FontStyle.DropDownWidth = 242
        Me.ID_RE_FontStyle.GlobalName = "ID_RE_FontStyle"
        Me.ID_RE_FontStyle.Name = "ID_RE_FontStyle"
        Me.ID_RE_FontStyle.Tooltip = "Font Style"
        '
        'ID_RE_Scale
        '
        Me.ID_RE_Scale.GlobalName = "ID_RE_Scale"
        Me.ID_RE_Scale.Name = "ID_RE_Scale"
        Me.ID_RE_Scale.Tooltip = "Scale"
        '
        'ID_RE_TextHeight
        '
        Me.ID_RE_TextHeight.GlobalName = "ID_RE_TextHeight"
        Me.ID_RE_TextHeight.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.ID_RE_TextHeight.Name = "ID_RE_TextHeight"
        Me.ID_RE_TextHeight.Tooltip = "Text Height"
        '
        'ID_RE_Rotation
        '
        Me.ID_RE_Rotation.DropDownHeight = 1
        Me.ID_RE_Rotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ID_RE_Rotation.GlobalName = "ID_RE_Rotation"
        Me.ID_RE_Rotation.Name = "ID_RE_Rotation"
        Me.ID_RE_Rotation.Tooltip = "Rotation"
        '
        'ID_RE_LineWidth
        '
        Me.ID_RE_LineWidth.DropDownHeight = 1
        Me.ID_RE_LineWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ID_RE_LineWidth.GlobalName = "ID_RE_LineWidth"
        Me.ID_RE_LineWidth.Name = "ID_RE_LineWidth"
        Me.ID_RE_LineWidth.Tooltip = "Line Width"
        '
        'ID_RE_Color
        '
        Me.ID_RE_Color.DropDownHeight = 1
        Me.ID_RE_Color.GlobalName = "ID_RE_Color"
        Me.ID_RE_Color.Name = "ID_RE_Color"
        Me.ID_RE_Color.Tooltip = "Color"
        '
        'ID_RE_Layer
        '
        Me.ID_RE_Layer.DropDownHeight = 1
        Me.ID_RE_Layer.GlobalName = "ID_RE_Layer"
        Me.ID_RE_Layer.Name = "ID_RE_Layer"
        Me.ID_RE_Layer.Tooltip = "Layer"
        '
        'ID_RE_FillType
        '
        Me.ID_RE_FillType.DropDownHeight = 1
        Me.ID_RE_FillType.GlobalName = "ID_RE_FillType"
        Me.ID_RE_FillType.Name = "ID_RE_FillType"
        Me.ID_RE_FillType.Tooltip = "Fill Type"
        '
        'LinkBar
        '
        Me.LinkBar.AccessibleDescription = "DotNetBar Bar (LinkBar)"
        Me.LinkBar.AccessibleName = "DotNetBar Bar"
        Me.LinkBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.LinkBar.CanHide = True
        Me.LinkBar.DockLine = 2
        Me.LinkBar.DockOffset = 623
        Me.LinkBar.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.LinkBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Office2003
        Me.LinkBar.Location = New System.Drawing.Point(623, 51)
        Me.LinkBar.Name = "LinkBar"
        Me.LinkBar.Size = New System.Drawing.Size(43, 25)
        Me.LinkBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.LinkBar.TabIndex = 4
        Me.LinkBar.TabStop = False
        Me.LinkBar.Text = "Linking"
        '
        'DockSite3
        '
        Me.DockSite3.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite3.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite3.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite3.Location = New System.Drawing.Point(0, 77)
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.Size = New System.Drawing.Size(992, 0)
        Me.DockSite3.TabIndex = 49
        Me.DockSite3.TabStop = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.StatusBar1.CanDockLeft = False
        Me.StatusBar1.CanDockRight = False
        Me.StatusBar1.CanDockTab = False
        Me.StatusBar1.CanDockTop = False
        Me.StatusBar1.CanReorderTabs = False
        Me.StatusBar1.CanUndock = False
        Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar1.Location = New System.Drawing.Point(0, 505)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(992, 25)
        Me.StatusBar1.Stretch = True
        Me.StatusBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.StatusBar1.TabIndex = 55
        Me.StatusBar1.TabStop = False
        Me.StatusBar1.Text = "Bar1"
        '
        'pnlDockedNavContainer
        '
        Me.pnlDockedNavContainer.Controls.Add(Me.NavPanel)
        Me.pnlDockedNavContainer.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDockedNavContainer.Location = New System.Drawing.Point(0, 77)
        Me.pnlDockedNavContainer.Name = "pnlDockedNavContainer"
        Me.pnlDockedNavContainer.Size = New System.Drawing.Size(216, 364)
        Me.pnlDockedNavContainer.TabIndex = 100
        '
        'NavPanel
        '
        Me.NavPanel.Controls.Add(Me.TabControl1)
        Me.NavPanel.Location = New System.Drawing.Point(0, 8)
        Me.NavPanel.Name = "NavPanel"
        Me.NavPanel.Size = New System.Drawing.Size(212, 296)
        Me.NavPanel.TabIndex = 59
        '
        'TabControl1
        '
        Me.TabControl1.Animate = False
        Me.TabControl1.CanReorderTabs = False
        Me.TabControl1.Controls.Add(Me.TabControlPanel1)
        Me.TabControl1.Controls.Add(Me.TabControlPanel_Search)
        Me.TabControl1.Controls.Add(Me.TabControlPanel_Admin)
        Me.TabControl1.Controls.Add(Me.TabControlPanel_Views)
        Me.TabControl1.Controls.Add(Me.TabControlPanel_Layers)
        Me.TabControl1.Controls.Add(Me.TabControlPanel4)
        Me.TabControl1.Controls.Add(Me.TabControlPanel_Data)
        Me.TabControl1.Controls.Add(Me.TabControlPanel2)
        Me.TabControl1.Controls.Add(Me.TabControlPanel3)
        Me.TabControl1.Controls.Add(Me.TabControlPanel6)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.SelectedTabIndex = 1
        Me.TabControl1.Size = New System.Drawing.Size(212, 296)
        Me.TabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.TabControl1.Tabs.Add(Me.tbHide)
        Me.TabControl1.Tabs.Add(Me.tbSingleView)
        Me.TabControl1.Tabs.Add(Me.tbSearch)
        Me.TabControl1.Tabs.Add(Me.tbFiles)
        Me.TabControl1.Tabs.Add(Me.tbLastViewed)
        Me.TabControl1.Tabs.Add(Me.tbPreview)
        Me.TabControl1.Tabs.Add(Me.tbViews)
        Me.TabControl1.Tabs.Add(Me.tbLayers)
        Me.TabControl1.Tabs.Add(Me.tbGroups)
        Me.TabControl1.Tabs.Add(Me.tbAdmin)
        Me.TabControl1.TabStop = False
        Me.TabControl1.Text = "TabControl1"
        '
        'TabControlPanel1
        '
        Me.TabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel1.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel1.Name = "TabControlPanel1"
        Me.TabControlPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel1.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel1.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel1.TabIndex = 1
        Me.TabControlPanel1.TabItem = Me.tbHide
        '
        'tbHide
        '
        Me.tbHide.AttachedControl = Me.TabControlPanel1
        Me.tbHide.ImageIndex = 0
        Me.tbHide.Name = "tbHide"
        Me.tbHide.Text = ""
        '
        'TabControlPanel_Search
        '
        Me.TabControlPanel_Search.Controls.Add(Me.TabControl2)
        Me.TabControlPanel_Search.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_Search.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel_Search.Name = "TabControlPanel_Search"
        Me.TabControlPanel_Search.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel_Search.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel_Search.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_Search.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_Search.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_Search.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_Search.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_Search.TabIndex = 9
        Me.TabControlPanel_Search.TabItem = Me.tbSearch
        '
        'TabControl2
        '
        Me.TabControl2.CanReorderTabs = True
        Me.TabControl2.Controls.Add(Me.TabControlPanel_SearchCriteria)
        Me.TabControl2.Controls.Add(Me.TabControlPanel_SavedQuery)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(1, 1)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedTabFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TabControl2.SelectedTabIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(184, 294)
        Me.TabControl2.TabIndex = 0
        Me.TabControl2.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.TabControl2.Tabs.Add(Me.tbSearchCriteria)
        Me.TabControl2.Tabs.Add(Me.tbSearchSaved)
        Me.TabControl2.Text = "TabControl2"
        '
        'TabControlPanel_SearchCriteria
        '
        Me.TabControlPanel_SearchCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_SearchCriteria.Location = New System.Drawing.Point(0, 26)
        Me.TabControlPanel_SearchCriteria.Name = "TabControlPanel_SearchCriteria"
        Me.TabControlPanel_SearchCriteria.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel_SearchCriteria.Size = New System.Drawing.Size(184, 268)
        '
        '
        '
        Me.TabControlPanel_SearchCriteria.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_SearchCriteria.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_SearchCriteria.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_SearchCriteria.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_SearchCriteria.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Bottom) _
                    Or DevComponents.DotNetBar.eBorderSide.Left), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_SearchCriteria.Style.GradientAngle = 90
        Me.TabControlPanel_SearchCriteria.TabIndex = 1
        Me.TabControlPanel_SearchCriteria.TabItem = Me.tbSearchCriteria
        '
        'tbSearchCriteria
        '
        Me.tbSearchCriteria.AttachedControl = Me.TabControlPanel_SearchCriteria
        Me.tbSearchCriteria.Name = "tbSearchCriteria"
        Me.tbSearchCriteria.Text = "Search Criteria"
        '
        'TabControlPanel_SavedQuery
        '
        Me.TabControlPanel_SavedQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_SavedQuery.Location = New System.Drawing.Point(0, 26)
        Me.TabControlPanel_SavedQuery.Name = "TabControlPanel_SavedQuery"
        Me.TabControlPanel_SavedQuery.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel_SavedQuery.Size = New System.Drawing.Size(184, 268)
        '
        '
        '
        Me.TabControlPanel_SavedQuery.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_SavedQuery.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_SavedQuery.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_SavedQuery.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_SavedQuery.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Bottom) _
                    Or DevComponents.DotNetBar.eBorderSide.Left), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_SavedQuery.Style.GradientAngle = 90
        Me.TabControlPanel_SavedQuery.TabIndex = 2
        Me.TabControlPanel_SavedQuery.TabItem = Me.tbSearchSaved
        '
        'tbSearchSaved
        '
        Me.tbSearchSaved.AttachedControl = Me.TabControlPanel_SavedQuery
        Me.tbSearchSaved.Name = "tbSearchSaved"
        Me.tbSearchSaved.Text = "Saved Searches"
        '
        'tbSearch
        '
        Me.tbSearch.AttachedControl = Me.TabControlPanel_Search
        Me.tbSearch.Name = "tbSearch"
        Me.tbSearch.Text = "Search"
        '
        'TabControlPanel_Admin
        '
        Me.TabControlPanel_Admin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_Admin.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel_Admin.Name = "TabControlPanel_Admin"
        Me.TabControlPanel_Admin.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel_Admin.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel_Admin.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_Admin.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_Admin.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_Admin.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_Admin.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_Admin.TabIndex = 10
        Me.TabControlPanel_Admin.TabItem = Me.tbAdmin
        '
        'tbAdmin
        '
        Me.tbAdmin.AttachedControl = Me.TabControlPanel_Admin
        Me.tbAdmin.Name = "tbAdmin"
        Me.tbAdmin.Text = "Admin"
        '
        'TabControlPanel_Views
        '
        Me.TabControlPanel_Views.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_Views.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel_Views.Name = "TabControlPanel_Views"
        Me.TabControlPanel_Views.Padding = New System.Windows.Forms.Padding(1, 2, 2, 2)
        Me.TabControlPanel_Views.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel_Views.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_Views.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_Views.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_Views.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_Views.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_Views.TabIndex = 5
        Me.TabControlPanel_Views.TabItem = Me.tbViews
        '
        'tbViews
        '
        Me.tbViews.AttachedControl = Me.TabControlPanel_Views
        Me.tbViews.Name = "tbViews"
        Me.tbViews.Text = "Views"
        '
        'TabControlPanel_Layers
        '
        Me.TabControlPanel_Layers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_Layers.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel_Layers.Name = "TabControlPanel_Layers"
        Me.TabControlPanel_Layers.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel_Layers.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel_Layers.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_Layers.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_Layers.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_Layers.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_Layers.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_Layers.TabIndex = 7
        Me.TabControlPanel_Layers.TabItem = Me.tbLayers
        '
        'tbLayers
        '
        Me.tbLayers.AttachedControl = Me.TabControlPanel_Layers
        Me.tbLayers.Name = "tbLayers"
        Me.tbLayers.Text = "Layers"
        '
        'TabControlPanel4
        '
        Me.TabControlPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel4.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel4.Name = "TabControlPanel4"
        Me.TabControlPanel4.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel4.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel4.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel4.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel4.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel4.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel4.TabIndex = 4
        Me.TabControlPanel4.TabItem = Me.tbGroups
        '
        'tbGroups
        '
        Me.tbGroups.AttachedControl = Me.TabControlPanel4
        Me.tbGroups.Name = "tbGroups"
        Me.tbGroups.Text = "Groups"
        '
        'TabControlPanel_Data
        '
        Me.TabControlPanel_Data.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_Data.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel_Data.Name = "TabControlPanel_Data"
        Me.TabControlPanel_Data.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel_Data.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel_Data.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_Data.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_Data.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_Data.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_Data.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_Data.TabIndex = 8
        Me.TabControlPanel_Data.TabItem = Me.tbSingleView
        '
        'tbSingleView
        '
        Me.tbSingleView.AttachedControl = Me.TabControlPanel_Data
        Me.tbSingleView.Name = "tbSingleView"
        Me.tbSingleView.Text = "Single Record"
        '
        'TabControlPanel2
        '
        Me.TabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel2.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel2.Name = "TabControlPanel2"
        Me.TabControlPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel2.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel2.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel2.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel2.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel2.TabIndex = 2
        Me.TabControlPanel2.TabItem = Me.tbFiles
        '
        'tbFiles
        '
        Me.tbFiles.AttachedControl = Me.TabControlPanel2
        Me.tbFiles.Name = "tbFiles"
        Me.tbFiles.Text = "Files"
        '
        'TabControlPanel3
        '
        Me.TabControlPanel3.Controls.Add(Me.lstLastViewed)
        Me.TabControlPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel3.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel3.Name = "TabControlPanel3"
        Me.TabControlPanel3.Padding = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.TabControlPanel3.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel3.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel3.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel3.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel3.TabIndex = 3
        Me.TabControlPanel3.TabItem = Me.tbLastViewed
        '
        'lstLastViewed
        '
        Me.lstLastViewed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLastViewed.ItemHeight = 15
        Me.lstLastViewed.Location = New System.Drawing.Point(0, 184)
        Me.lstLastViewed.Name = "lstLastViewed"
        Me.lstLastViewed.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstLastViewed.Size = New System.Drawing.Size(196, 94)
        Me.lstLastViewed.TabIndex = 1
        '
        'tbLastViewed
        '
        Me.tbLastViewed.AttachedControl = Me.TabControlPanel3
        Me.tbLastViewed.Name = "tbLastViewed"
        Me.tbLastViewed.Text = "Last Viewed"
        '
        'TabControlPanel6
        '
        Me.TabControlPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel6.Location = New System.Drawing.Point(26, 0)
        Me.TabControlPanel6.Name = "TabControlPanel6"
        Me.TabControlPanel6.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel6.Size = New System.Drawing.Size(186, 296)
        '
        '
        '
        Me.TabControlPanel6.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel6.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel6.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel6.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel6.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Right Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel6.TabIndex = 6
        Me.TabControlPanel6.TabItem = Me.tbPreview
        '
        'tbPreview
        '
        Me.tbPreview.AttachedControl = Me.TabControlPanel6
        Me.tbPreview.Name = "tbPreview"
        Me.tbPreview.Text = "Preview"
        '
        'pnlDockedDataContainer
        '
        Me.pnlDockedDataContainer.Controls.Add(Me.pnlDataTable)
        Me.pnlDockedDataContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDockedDataContainer.Location = New System.Drawing.Point(0, 449)
        Me.pnlDockedDataContainer.Name = "pnlDockedDataContainer"
        Me.pnlDockedDataContainer.Size = New System.Drawing.Size(992, 56)
        Me.pnlDockedDataContainer.TabIndex = 101
        '
        'pnlDataTable
        '
        Me.pnlDataTable.Controls.Add(Me.tcData)
        Me.pnlDataTable.Controls.Add(Me.pnlDataTableButton)
        Me.pnlDataTable.Location = New System.Drawing.Point(24, 8)
        Me.pnlDataTable.Name = "pnlDataTable"
        Me.pnlDataTable.Padding = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.pnlDataTable.Size = New System.Drawing.Size(556, 56)
        Me.pnlDataTable.TabIndex = 1
        '
        'tcData
        '
        Me.tcData.CanReorderTabs = True
        Me.tcData.CloseButtonOnTabsVisible = True
        Me.tcData.Controls.Add(Me.TabControlPanel_DataAll)
        Me.tcData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcData.FixedTabSize = New System.Drawing.Size(0, 15)
        Me.tcData.Location = New System.Drawing.Point(2, 0)
        Me.tcData.Name = "tcData"
        Me.tcData.SelectedTabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tcData.SelectedTabIndex = 0
        Me.tcData.Size = New System.Drawing.Size(531, 54)
        Me.tcData.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Bottom
        Me.tcData.TabIndex = 2
        Me.tcData.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.tcData.Tabs.Add(Me.tbDataAll)
        Me.tcData.Text = "Filtered"
        '
        'TabControlPanel_DataAll
        '
        Me.TabControlPanel_DataAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel_DataAll.Location = New System.Drawing.Point(0, 0)
        Me.TabControlPanel_DataAll.Name = "TabControlPanel_DataAll"
        Me.TabControlPanel_DataAll.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel_DataAll.Size = New System.Drawing.Size(531, 33)
        '
        '
        '
        Me.TabControlPanel_DataAll.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TabControlPanel_DataAll.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel_DataAll.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel_DataAll.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.TabControlPanel_DataAll.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
                    Or DevComponents.DotNetBar.eBorderSide.Top), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel_DataAll.Style.GradientAngle = -90
        Me.TabControlPanel_DataAll.TabIndex = 1
        Me.TabControlPanel_DataAll.TabItem = Me.tbDataAll
        '
        'tbDataAll
        '
        Me.tbDataAll.AttachedControl = Me.TabControlPanel_DataAll
        Me.tbDataAll.CloseButtonVisible = False
        Me.tbDataAll.Name = "tbDataAll"
        Me.tbDataAll.Text = "All Records"
        '
        'pnlDataTableButton
        '
        Me.pnlDataTableButton.Controls.Add(Me.btnDataTablePin)
        Me.pnlDataTableButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDataTableButton.Location = New System.Drawing.Point(533, 0)
        Me.pnlDataTableButton.Name = "pnlDataTableButton"
        Me.pnlDataTableButton.Size = New System.Drawing.Size(21, 54)
        Me.pnlDataTableButton.TabIndex = 1
        '
        'btnDataTablePin
        '
        Me.btnDataTablePin.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDataTablePin.Location = New System.Drawing.Point(1, 1)
        Me.btnDataTablePin.Name = "btnDataTablePin"
        Me.btnDataTablePin.Size = New System.Drawing.Size(20, 20)
        Me.btnDataTablePin.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(216, 77)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 364)
        Me.Splitter1.TabIndex = 58
        Me.Splitter1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 441)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(992, 8)
        Me.Splitter2.TabIndex = 101
        Me.Splitter2.TabStop = False
        '
        'TabItem3
        '
        Me.TabItem3.Name = "TabItem3"
        Me.TabItem3.Text = "TabItem3"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "FastLook in Standby Mode"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(992, 530)
        Me.Controls.Add(Me.DockSite9)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlDockedNavContainer)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.pnlDockedDataContainer)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.DockSite1)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.DockSite3)
        Me.Controls.Add(Me.DockSite4)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "Form1"
        Me.DockSite7.ResumeLayout(False)
        CType(Me.MainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FunctionBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedlineBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedEntity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LinkBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDockedNavContainer.ResumeLayout(False)
        Me.NavPanel.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControlPanel_Search.ResumeLayout(False)
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabControlPanel3.ResumeLayout(False)
        Me.pnlDockedDataContainer.ResumeLayout(False)
        Me.pnlDataTable.ResumeLayout(False)
        CType(Me.tcData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcData.ResumeLayout(False)
        Me.pnlDataTableButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
