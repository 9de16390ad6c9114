' Declares the state of a Windows Forms options dialog, with no behavior of its own. It holds
' control references for a header, content panels and option buttons, along with settings
' structures and arrays. Option Strict Off permits late binding and implicit narrowing
' conversions, while Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports DevComponents.DotNetBar.Controls
Imports VB = Microsoft.VisualBasic
Imports DevComponents.DotNetBar

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without bounds, so this array is Nothing until it is sized with ReDim or assigned,
    ''' and indexing it earlier throws a NullReferenceException.
    ''' </summary>
    Private mOptionButtons() As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Like the button array, this stays Nothing until it is sized or assigned.
    ''' </summary>
    Private mDisplayPanels() As System.Windows.Forms.Panel

    ''' <summary>
    ''' At class level, Dim means Private, so this PCP_SETTINGS value is visible only inside
    ''' OptionsDialog.
    ''' </summary>
    Dim PCPsettings As PCP_SETTINGS
    ''' <summary>
    ''' Starts as False, because a Boolean field defaults to False until code sets it.
    ''' </summary>
    Dim InGetSettings As Boolean
    ''' <summary>
    ''' Stays Nothing until it is sized or assigned, so check it before reading its length or
    ''' elements.
    ''' </summary>
    Private TempContextMenu() As Integer
    ''' <summary>
    ''' Private like the other Dim fields, and it lives as long as the form instance.
    ''' </summary>
    Dim DynamicSettings As DYNAMIC_SETTINGS
    ''' <summary>
    ''' No container is created here, so this field is Nothing unless code assigns one.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to one
    ''' of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents pnlAppearance As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlMail As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents chkLink As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkXrefs As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkRedline As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkDrawing As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents txtTo As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtCC As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtSubject As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtNote As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents chkUseNavPanel As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkAutoHideNavPnl As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkSmartListOn As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' These seven ButtonX fields are separate from the ButtonItem array above, so each must be
    ''' assigned on its own.
    ''' </summary>
    Friend WithEvents btnOption1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOption2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOption3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOption4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSave As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents btnOption5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOption6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOption7 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pnlAccuracy As System.Windows.Forms.Panel
    Friend WithEvents pnlRedLink As System.Windows.Forms.Panel
    Friend WithEvents pnlPrinting As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnBGExeptions As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' This is a ComboBoxEx, so the selected background color is read through its item or index
    ''' properties.
    ''' </summary>
    Friend WithEvents cboBackgroundColor As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents chkUseGasGauge As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkUseLayoutTabs As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkUseMDITabs As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
