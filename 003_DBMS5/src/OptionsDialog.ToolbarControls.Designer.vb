Partial Class OptionsDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents gpnl3DDispMode As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents lbl3DDispMode As System.Windows.Forms.Label
    Friend WithEvents chkLayerConfigFolder As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnLayerConfigFolder As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txtLayerConfigFolder As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents rdoACADCTB As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkUseRedlineToolBar As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkUseFunctionToolBar As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents btnRemoveToolbarSettings As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkUseLinkToolBar As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkUseRedEntityToolbar As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkPromptForMissingFiles As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnSV_Return As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtMaxTileSize As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents btnOpt8 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents chkUsePhotometricFlag As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnOpt9 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pnlDBMS As System.Windows.Forms.Panel
End Class
