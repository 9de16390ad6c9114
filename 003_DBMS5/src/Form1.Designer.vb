Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents pnlDockedNavContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlDockedDataContainer As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents MainMenu As DevComponents.DotNetBar.Bar
    Friend WithEvents NavPanel As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As DevComponents.DotNetBar.TabControl
    Friend WithEvents TabControlPanel1 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabControlPanel2 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabControlPanel3 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabControlPanel4 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents lstLastViewed As System.Windows.Forms.ListBox
    Friend WithEvents tbHide As DevComponents.DotNetBar.TabItem
    Friend WithEvents FunctionBar As DevComponents.DotNetBar.Bar
    Friend WithEvents DataBar As DevComponents.DotNetBar.Bar
    Friend WithEvents mFile As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mSearch As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RedEntity As DevComponents.DotNetBar.Bar
    Friend WithEvents ID_RE_LineStyle As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ID_RE_FontStyle As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ID_RE_Scale As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ID_RE_TextHeight As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents ID_RE_Rotation As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ID_RE_LineWidth As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ID_RE_Color As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ID_RE_FillType As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents mEdit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mDisplay As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mRedline As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mRedlineEdit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mLinks As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mData As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mInfo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mWindow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mHelp As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TabItem3 As DevComponents.DotNetBar.TabItem
    Friend WithEvents RedlineBar As DevComponents.DotNetBar.Bar
    Friend WithEvents LinkBar As DevComponents.DotNetBar.Bar
    Friend WithEvents ID_RE_Layer As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents Ilist_Buttons As System.Windows.Forms.ImageList
    Friend WithEvents tbFiles As DevComponents.DotNetBar.TabItem
    Friend WithEvents tbLastViewed As DevComponents.DotNetBar.TabItem
    Friend WithEvents tbGroups As DevComponents.DotNetBar.TabItem

    Friend WithEvents DockSite9 As DevComponents.DotNetBar.DockSite
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents tbPreview As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel6 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabControlPanel_Views As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents tbViews As DevComponents.DotNetBar.TabItem
    Friend WithEvents tbLayers As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel_Layers As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents pnlDataTable As System.Windows.Forms.Panel
    Friend WithEvents pnlDataTableButton As System.Windows.Forms.Panel
    Friend WithEvents btnDataTablePin As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TabControlPanel_Data As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents tbSingleView As DevComponents.DotNetBar.TabItem
#End Region


End Class
