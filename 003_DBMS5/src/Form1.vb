' A Windows Form built on the DotNetBar library that declares its timers, dialogs, dock sites,
' status bar and tab controls as designer-managed fields, plus a few state fields. The constructor
' builds the base form first and then creates the controls. Dispose releases the component
' container before handing off to the base form.
Imports DevComponents.DotNetBar
Imports System.Data.OleDb
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Windows.Forms.DateTimePicker

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base Form has to be constructed before InitializeComponent creates child controls and
    ''' attaches them to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' there and not during finalization; the Nothing check covers a form whose container was
        ' never assigned.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the form's own handle and controls are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new instance to a
    ''' field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents NavTimer As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ExpandTimer As System.Windows.Forms.Timer
    Friend WithEvents FilesPanelMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tmrProcedureDelay As System.Windows.Forms.Timer
    Friend WithEvents tmrStartupDelay As System.Windows.Forms.Timer
    Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
    Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
    Friend WithEvents StatusBar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents tcData As DevComponents.DotNetBar.TabControl
    Friend WithEvents TabControlPanel_DataAll As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents tbDataAll As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel_Search As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabControl2 As DevComponents.DotNetBar.TabControl
    Friend WithEvents tbSearchCriteria As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel_SearchCriteria As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents tbSearchSaved As DevComponents.DotNetBar.TabItem
    Friend WithEvents tbSearch As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel_Admin As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents tbAdmin As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel_SavedQuery As DevComponents.DotNetBar.TabControlPanel

#End Region

#Region "Global Variables"

    Private IncrPanelWidth As Integer
    Private FirstFLWindowIsOpen As Boolean
    ''' <summary>
    ''' FirstActivate starts True, while FirstFLWindowIsOpen and IncrPanelWidth start at their
    ''' defaults, False and 0.
    ''' </summary>
    Private FirstActivate As Boolean = True

    ''' <summary>
    ''' Friend access lets other code in the same assembly reach these objects through the form.
    ''' </summary>
    Friend mLayerObj As LayersClass
    Friend mLayoutViewsObj As LayoutViewsClass

    ''' <summary>
    ''' Stays Nothing until code assigns a form instance.
    ''' </summary>
    Private IR_Form As InstantResponseForm
    ''' <summary>
    ''' Starts at -1, a value no zero-based list index can equal.
    ''' </summary>
    Private LastListIndex As Integer = -1

#End Region

End Class
