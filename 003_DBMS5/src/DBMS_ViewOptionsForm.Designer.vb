Partial Class DBMS_ViewOptionsForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.chkLeaveBackslash = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lblFullPath = New System.Windows.Forms.Label()
        Me.cboFullPath = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cboFileName = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.cboPath = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.rdoUseOneField = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.rdoUseTwoFields = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSheet = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.chkCapitalize = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkStripDriveLetter = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnOK = New DevComponents.DotNetBar.ButtonX()
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupPanel1
        '
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.chkLeaveBackslash)
        Me.GroupPanel1.Controls.Add(Me.lblFullPath)
        Me.GroupPanel1.Controls.Add(Me.cboFullPath)
        Me.GroupPanel1.Controls.Add(Me.cboFileName)
        Me.GroupPanel1.Controls.Add(Me.lblFileName)
        Me.GroupPanel1.Controls.Add(Me.lblPath)
        Me.GroupPanel1.Controls.Add(Me.cboPath)
        Me.GroupPanel1.Controls.Add(Me.rdoUseOneField)
        Me.GroupPanel1.Controls.Add(Me.rdoUseTwoFields)
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Location = New System.Drawing.Point(15, 57)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(385, 216)
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.Transparent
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
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.TabIndex = 0
        Me.GroupPanel1.Text = "Path for Viewing"
        '
        'chkLeaveBackslash
        '
        Me.chkLeaveBackslash.Location = New System.Drawing.Point(63, 91)
        Me.chkLeaveBackslash.Name = "chkLeaveBackslash"
        Me.chkLeaveBackslash.Size = New System.Drawing.Size(237, 23)
        Me.chkLeaveBackslash.TabIndex = 8
        Me.chkLeaveBackslash.Text = "Leave ending backslash on path"
        '
        'lblFullPath
        '
        Me.lblFullPath.AutoSize = True
        Me.lblFullPath.Location = New System.Drawing.Point(91, 162)
        Me.lblFullPath.Name = "lblFullPath"
        Me.lblFullPath.Size = New System.Drawing.Size(63, 13)
        Me.lblFullPath.TabIndex = 7
        Me.lblFullPath.Text = "Field Name:"
        '
        'cboFullPath
        '
        Me.cboFullPath.DisplayMember = "Text"
        Me.cboFullPath.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFullPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFullPath.Location = New System.Drawing.Point(160, 161)
        Me.cboFullPath.Name = "cboFullPath"
        Me.cboFullPath.Size = New System.Drawing.Size(209, 21)
        Me.cboFullPath.TabIndex = 6
        '
        'cboFileName
        '
        Me.cboFileName.DisplayMember = "Text"
        Me.cboFileName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFileName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileName.Location = New System.Drawing.Point(160, 64)
        Me.cboFileName.Name = "cboFileName"
        Me.cboFileName.Size = New System.Drawing.Size(209, 21)
        Me.cboFileName.TabIndex = 5
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(60, 67)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(97, 13)
        Me.lblFileName.TabIndex = 4
        Me.lblFileName.Text = "Field for File Name:"
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(85, 35)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(72, 13)
        Me.lblPath.TabIndex = 3
        Me.lblPath.Text = "Field for Path:"
        '
        'cboPath
        '
        Me.cboPath.DisplayMember = "Text"
        Me.cboPath.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPath.Location = New System.Drawing.Point(160, 32)
        Me.cboPath.Name = "cboPath"
        Me.cboPath.Size = New System.Drawing.Size(209, 21)
        Me.cboPath.TabIndex = 2
        '
        'rdoUseOneField
        '
        Me.rdoUseOneField.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoUseOneField.Location = New System.Drawing.Point(26, 132)
        Me.rdoUseOneField.Name = "rdoUseOneField"
        Me.rdoUseOneField.Size = New System.Drawing.Size(274, 23)
        Me.rdoUseOneField.TabIndex = 1
        Me.rdoUseOneField.Text = "Single field containing Path\FileName.ext "
        '
        'rdoUseTwoFields
        '
        Me.rdoUseTwoFields.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdoUseTwoFields.Location = New System.Drawing.Point(26, 3)
        Me.rdoUseTwoFields.Name = "rdoUseTwoFields"
        Me.rdoUseTwoFields.Size = New System.Drawing.Size(274, 23)
        Me.rdoUseTwoFields.TabIndex = 0
        Me.rdoUseTwoFields.Text = "2 Fields: Path field + FileName.ext field"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(388, 41)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = """Select a Field, or combination of Fields, to form a complete Path and FileName to" & _
            " your images."""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupPanel2
        '
        Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.Label4)
        Me.GroupPanel2.Controls.Add(Me.Label3)
        Me.GroupPanel2.Controls.Add(Me.Label2)
        Me.GroupPanel2.Controls.Add(Me.cboSheet)
        Me.GroupPanel2.Controls.Add(Me.chkCapitalize)
        Me.GroupPanel2.Controls.Add(Me.chkStripDriveLetter)
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Location = New System.Drawing.Point(15, 293)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(385, 118)
        '
        '
        '
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.Transparent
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
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.TabIndex = 2
        Me.GroupPanel2.Text = "Other Viewing Options"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Field For Layout/Sheet:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Field For Layout/Sheet:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Field For Layout/Sheet:"
        '
        'cboSheet
        '
        Me.cboSheet.DisplayMember = "Text"
        Me.cboSheet.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSheet.Location = New System.Drawing.Point(148, 61)
        Me.cboSheet.Name = "cboSheet"
        Me.cboSheet.Size = New System.Drawing.Size(220, 21)
        Me.cboSheet.TabIndex = 11
        '
        'chkCapitalize
        '
        Me.chkCapitalize.Location = New System.Drawing.Point(26, 32)
        Me.chkCapitalize.Name = "chkCapitalize"
        Me.chkCapitalize.Size = New System.Drawing.Size(237, 23)
        Me.chkCapitalize.TabIndex = 10
        Me.chkCapitalize.Text = "Capitalize Path and File Name"
        '
        'chkStripDriveLetter
        '
        Me.chkStripDriveLetter.Location = New System.Drawing.Point(26, 3)
        Me.chkStripDriveLetter.Name = "chkStripDriveLetter"
        Me.chkStripDriveLetter.Size = New System.Drawing.Size(237, 23)
        Me.chkStripDriveLetter.TabIndex = 9
        Me.chkStripDriveLetter.Text = "Strip Drive Letter for Viewing"
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.Location = New System.Drawing.Point(113, 425)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 21)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.Location = New System.Drawing.Point(221, 425)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 21)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'DBMS_ViewOptionsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(415, 465)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupPanel2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupPanel1)
        Me.Name = "DBMS_ViewOptionsForm"
        Me.ShowInTaskbar = False
        Me.Text = "Set View Options"
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoUseOneField As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents rdoUseTwoFields As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents lblFullPath As System.Windows.Forms.Label
    Friend WithEvents cboFullPath As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents cboPath As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cboFileName As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents chkLeaveBackslash As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboSheet As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents chkCapitalize As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkStripDriveLetter As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
End Class
