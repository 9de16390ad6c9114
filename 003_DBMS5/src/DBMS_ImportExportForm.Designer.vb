<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBMS_ImportExportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lstALL As System.Windows.Forms.ListBox
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents lblListAll As System.Windows.Forms.Label
    Friend WithEvents lblListSelected As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnClear As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pnlFields As System.Windows.Forms.Panel
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents pnlMiddle As System.Windows.Forms.Panel
    Friend WithEvents pnlReport As System.Windows.Forms.Panel
    Friend WithEvents pnlImportExport As System.Windows.Forms.Panel
    Friend WithEvents rdoCommaDelimitedQuotes As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoSelectedDelimiterNoQuotes As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents rdoSelectedDelimiterQuotes As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cboDilimeter As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnFont As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnFilter As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSort As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnColumnWidths As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveReport As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOpenReport As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnPreview As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnPageProperties As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnHeaderFooter As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRemove As DevComponents.DotNetBar.ButtonX

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.lstALL = New System.Windows.Forms.ListBox()
        Me.btnOK = New DevComponents.DotNetBar.ButtonX()
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.lblListAll = New System.Windows.Forms.Label()
        Me.lblListSelected = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btnClear = New DevComponents.DotNetBar.ButtonX()
        Me.btnRemove = New DevComponents.DotNetBar.ButtonX()
        Me.pnlFields = New System.Windows.Forms.Panel()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.pnlReport = New System.Windows.Forms.Panel()
        Me.btnHeaderFooter = New DevComponents.DotNetBar.ButtonX()
        Me.btnPageProperties = New DevComponents.DotNetBar.ButtonX()
        Me.btnPreview = New DevComponents.DotNetBar.ButtonX()
        Me.btnSaveReport = New DevComponents.DotNetBar.ButtonX()
        Me.btnOpenReport = New DevComponents.DotNetBar.ButtonX()
        Me.btnFont = New DevComponents.DotNetBar.ButtonX()
        Me.btnFilter = New DevComponents.DotNetBar.ButtonX()
        Me.btnSort = New DevComponents.DotNetBar.ButtonX()
        Me.btnColumnWidths = New DevComponents.DotNetBar.ButtonX()
        Me.pnlImportExport = New System.Windows.Forms.Panel()
        Me.cboDilimeter = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdoSelectedDelimiterNoQuotes = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.rdoSelectedDelimiterQuotes = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.rdoCommaDelimitedQuotes = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnAll = New DevComponents.DotNetBar.ButtonX()
        Me.pnlFields.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.pnlMiddle.SuspendLayout()
        Me.pnlReport.SuspendLayout()
        Me.pnlImportExport.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSelected
        '
        Me.lstSelected.AllowDrop = True
        Me.lstSelected.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSelected.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstSelected.ItemHeight = 18
        Me.lstSelected.Location = New System.Drawing.Point(229, 72)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.Size = New System.Drawing.Size(196, 152)
        Me.lstSelected.TabIndex = 0
        '
        'lstALL
        '
        Me.lstALL.AllowDrop = True
        Me.lstALL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstALL.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstALL.ItemHeight = 18
        Me.lstALL.Location = New System.Drawing.Point(13, 72)
        Me.lstALL.Name = "lstALL"
        Me.lstALL.Size = New System.Drawing.Size(196, 152)
        Me.lstALL.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.Location = New System.Drawing.Point(112, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 20)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.Location = New System.Drawing.Point(227, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 20)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'lblListAll
        '
        Me.lblListAll.BackColor = System.Drawing.Color.Transparent
        Me.lblListAll.Location = New System.Drawing.Point(21, 55)
        Me.lblListAll.Name = "lblListAll"
        Me.lblListAll.Size = New System.Drawing.Size(180, 16)
        Me.lblListAll.TabIndex = 5
        Me.lblListAll.Text = "All Fields"
        Me.lblListAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListSelected
        '
        Me.lblListSelected.BackColor = System.Drawing.Color.Transparent
        Me.lblListSelected.Location = New System.Drawing.Point(224, 55)
        Me.lblListSelected.Name = "lblListSelected"
        Me.lblListSelected.Size = New System.Drawing.Size(89, 16)
        Me.lblListSelected.TabIndex = 6
        Me.lblListSelected.Text = "Selected Fields:"
        Me.lblListSelected.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeader
        '
        Me.lblHeader.Location = New System.Drawing.Point(16, 4)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(408, 44)
        Me.lblHeader.TabIndex = 7
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnClear
        '
        Me.btnClear.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnClear.Location = New System.Drawing.Point(389, 53)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(36, 18)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "Clear"
        '
        'btnRemove
        '
        Me.btnRemove.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(341, 53)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(44, 18)
        Me.btnRemove.TabIndex = 9
        Me.btnRemove.Text = "Remove"
        '
        'pnlFields
        '
        Me.pnlFields.BackColor = System.Drawing.Color.Transparent
        Me.pnlFields.Controls.Add(Me.btnAll)
        Me.pnlFields.Controls.Add(Me.lblHeader)
        Me.pnlFields.Controls.Add(Me.btnRemove)
        Me.pnlFields.Controls.Add(Me.lstSelected)
        Me.pnlFields.Controls.Add(Me.btnClear)
        Me.pnlFields.Controls.Add(Me.lstALL)
        Me.pnlFields.Controls.Add(Me.lblListAll)
        Me.pnlFields.Controls.Add(Me.lblListSelected)
        Me.pnlFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFields.Location = New System.Drawing.Point(0, 0)
        Me.pnlFields.Name = "pnlFields"
        Me.pnlFields.Size = New System.Drawing.Size(440, 232)
        Me.pnlFields.TabIndex = 10
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.btnCancel)
        Me.pnlFooter.Controls.Add(Me.btnOK)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 466)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(440, 38)
        Me.pnlFooter.TabIndex = 11
        '
        'pnlMiddle
        '
        Me.pnlMiddle.Controls.Add(Me.pnlReport)
        Me.pnlMiddle.Controls.Add(Me.pnlImportExport)
        Me.pnlMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddle.Location = New System.Drawing.Point(0, 232)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(440, 234)
        Me.pnlMiddle.TabIndex = 12
        '
        'pnlReport
        '
        Me.pnlReport.BackColor = System.Drawing.Color.Transparent
        Me.pnlReport.Controls.Add(Me.btnHeaderFooter)
        Me.pnlReport.Controls.Add(Me.btnPageProperties)
        Me.pnlReport.Controls.Add(Me.btnPreview)
        Me.pnlReport.Controls.Add(Me.btnSaveReport)
        Me.pnlReport.Controls.Add(Me.btnOpenReport)
        Me.pnlReport.Controls.Add(Me.btnFont)
        Me.pnlReport.Controls.Add(Me.btnFilter)
        Me.pnlReport.Controls.Add(Me.btnSort)
        Me.pnlReport.Controls.Add(Me.btnColumnWidths)
        Me.pnlReport.Location = New System.Drawing.Point(0, 96)
        Me.pnlReport.Name = "pnlReport"
        Me.pnlReport.Size = New System.Drawing.Size(440, 112)
        Me.pnlReport.TabIndex = 1
        '
        'btnHeaderFooter
        '
        Me.btnHeaderFooter.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnHeaderFooter.Location = New System.Drawing.Point(168, 56)
        Me.btnHeaderFooter.Name = "btnHeaderFooter"
        Me.btnHeaderFooter.Size = New System.Drawing.Size(120, 20)
        Me.btnHeaderFooter.TabIndex = 8
        Me.btnHeaderFooter.Text = "Header and Footer"
        '
        'btnPageProperties
        '
        Me.btnPageProperties.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPageProperties.Location = New System.Drawing.Point(168, 6)
        Me.btnPageProperties.Name = "btnPageProperties"
        Me.btnPageProperties.Size = New System.Drawing.Size(120, 20)
        Me.btnPageProperties.TabIndex = 7
        Me.btnPageProperties.Text = "Page Properties"
        '
        'btnPreview
        '
        Me.btnPreview.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPreview.Enabled = False
        Me.btnPreview.Location = New System.Drawing.Point(153, 86)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(144, 20)
        Me.btnPreview.TabIndex = 6
        Me.btnPreview.Text = "Preview"
        '
        'btnSaveReport
        '
        Me.btnSaveReport.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveReport.Location = New System.Drawing.Point(304, 45)
        Me.btnSaveReport.Name = "btnSaveReport"
        Me.btnSaveReport.Size = New System.Drawing.Size(122, 20)
        Me.btnSaveReport.TabIndex = 5
        Me.btnSaveReport.Text = "Save Report"
        '
        'btnOpenReport
        '
        Me.btnOpenReport.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOpenReport.Location = New System.Drawing.Point(304, 21)
        Me.btnOpenReport.Name = "btnOpenReport"
        Me.btnOpenReport.Size = New System.Drawing.Size(122, 20)
        Me.btnOpenReport.TabIndex = 4
        Me.btnOpenReport.Text = "Open Report"
        '
        'btnFont
        '
        Me.btnFont.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnFont.Location = New System.Drawing.Point(168, 30)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(120, 20)
        Me.btnFont.TabIndex = 3
        Me.btnFont.Text = "Set Font"
        '
        'btnFilter
        '
        Me.btnFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnFilter.Location = New System.Drawing.Point(16, 56)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(142, 20)
        Me.btnFilter.TabIndex = 2
        Me.btnFilter.Text = "Set Filter"
        '
        'btnSort
        '
        Me.btnSort.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSort.Enabled = False
        Me.btnSort.Location = New System.Drawing.Point(16, 31)
        Me.btnSort.Name = "btnSort"
        Me.btnSort.Size = New System.Drawing.Size(142, 20)
        Me.btnSort.TabIndex = 1
        Me.btnSort.Text = "Set Sort Order"
        '
        'btnColumnWidths
        '
        Me.btnColumnWidths.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnColumnWidths.Enabled = False
        Me.btnColumnWidths.Location = New System.Drawing.Point(16, 6)
        Me.btnColumnWidths.Name = "btnColumnWidths"
        Me.btnColumnWidths.Size = New System.Drawing.Size(142, 20)
        Me.btnColumnWidths.TabIndex = 0
        Me.btnColumnWidths.Text = "Set Column Widths"
        '
        'pnlImportExport
        '
        Me.pnlImportExport.BackColor = System.Drawing.Color.Transparent
        Me.pnlImportExport.Controls.Add(Me.cboDilimeter)
        Me.pnlImportExport.Controls.Add(Me.Label1)
        Me.pnlImportExport.Controls.Add(Me.rdoSelectedDelimiterNoQuotes)
        Me.pnlImportExport.Controls.Add(Me.rdoSelectedDelimiterQuotes)
        Me.pnlImportExport.Controls.Add(Me.rdoCommaDelimitedQuotes)
        Me.pnlImportExport.Location = New System.Drawing.Point(0, 16)
        Me.pnlImportExport.Name = "pnlImportExport"
        Me.pnlImportExport.Size = New System.Drawing.Size(440, 76)
        Me.pnlImportExport.TabIndex = 0
        '
        'cboDilimeter
        '
        Me.cboDilimeter.DisplayMember = "Text"
        Me.cboDilimeter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDilimeter.Location = New System.Drawing.Point(252, 44)
        Me.cboDilimeter.Name = "cboDilimeter"
        Me.cboDilimeter.Size = New System.Drawing.Size(156, 21)
        Me.cboDilimeter.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(256, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 32)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Please select the delimiter charactor you wish to use:"
        '
        'rdoSelectedDelimiterNoQuotes
        '
        Me.rdoSelectedDelimiterNoQuotes.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoSelectedDelimiterNoQuotes.Location = New System.Drawing.Point(20, 48)
        Me.rdoSelectedDelimiterNoQuotes.Name = "rdoSelectedDelimiterNoQuotes"
        Me.rdoSelectedDelimiterNoQuotes.Size = New System.Drawing.Size(192, 18)
        Me.rdoSelectedDelimiterNoQuotes.TabIndex = 2
        Me.rdoSelectedDelimiterNoQuotes.Text = "Selected Delimiter - no quotes"
        '
        'rdoSelectedDelimiterQuotes
        '
        Me.rdoSelectedDelimiterQuotes.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoSelectedDelimiterQuotes.Location = New System.Drawing.Point(20, 28)
        Me.rdoSelectedDelimiterQuotes.Name = "rdoSelectedDelimiterQuotes"
        Me.rdoSelectedDelimiterQuotes.Size = New System.Drawing.Size(192, 17)
        Me.rdoSelectedDelimiterQuotes.TabIndex = 1
        Me.rdoSelectedDelimiterQuotes.Text = "Selected Delimiter - text in quotes"
        '
        'rdoCommaDelimitedQuotes
        '
        Me.rdoCommaDelimitedQuotes.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoCommaDelimitedQuotes.Location = New System.Drawing.Point(20, 8)
        Me.rdoCommaDelimitedQuotes.Name = "rdoCommaDelimitedQuotes"
        Me.rdoCommaDelimitedQuotes.Size = New System.Drawing.Size(192, 16)
        Me.rdoCommaDelimitedQuotes.TabIndex = 0
        Me.rdoCommaDelimitedQuotes.Text = "Comma Delimited - text in quotes"
        '
        'btnAll
        '
        Me.btnAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnAll.Location = New System.Drawing.Point(309, 53)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(26, 18)
        Me.btnAll.TabIndex = 10
        Me.btnAll.Text = "All"
        '
        'DBMS_ImportExportForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 504)
        Me.Controls.Add(Me.pnlMiddle)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlFields)
        Me.Name = "DBMS_ImportExportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlFields.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlMiddle.ResumeLayout(False)
        Me.pnlReport.ResumeLayout(False)
        Me.pnlImportExport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
