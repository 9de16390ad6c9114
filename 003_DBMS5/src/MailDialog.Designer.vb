Partial Class MailDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents chkDrawing As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkRedline As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkXrefs As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkLink As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSetDefaults As DevComponents.DotNetBar.ButtonX

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.chkLink = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkXrefs = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkRedline = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkDrawing = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnOK = New DevComponents.DotNetBar.ButtonX()
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.btnSetDefaults = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.chkLink)
        Me.GroupPanel1.Controls.Add(Me.chkXrefs)
        Me.GroupPanel1.Controls.Add(Me.chkRedline)
        Me.GroupPanel1.Controls.Add(Me.chkDrawing)
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Location = New System.Drawing.Point(12, 16)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(316, 108)
        '
        '
        '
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
        Me.GroupPanel1.TabIndex = 12
        Me.GroupPanel1.Text = "Files to Attach"
        '
        'chkLink
        '
        Me.chkLink.Location = New System.Drawing.Point(144, 53)
        Me.chkLink.Name = "chkLink"
        Me.chkLink.Size = New System.Drawing.Size(116, 16)
        Me.chkLink.TabIndex = 3
        Me.chkLink.Text = "Link File"
        '
        'chkXrefs
        '
        Me.chkXrefs.Location = New System.Drawing.Point(144, 20)
        Me.chkXrefs.Name = "chkXrefs"
        Me.chkXrefs.Size = New System.Drawing.Size(156, 16)
        Me.chkXrefs.TabIndex = 2
        Me.chkXrefs.Text = "External Referenced File(s)"
        '
        'chkRedline
        '
        Me.chkRedline.Location = New System.Drawing.Point(13, 52)
        Me.chkRedline.Name = "chkRedline"
        Me.chkRedline.Size = New System.Drawing.Size(116, 16)
        Me.chkRedline.TabIndex = 1
        Me.chkRedline.Text = "Redline File(s)"
        '
        'chkDrawing
        '
        Me.chkDrawing.Location = New System.Drawing.Point(13, 20)
        Me.chkDrawing.Name = "chkDrawing"
        Me.chkDrawing.Size = New System.Drawing.Size(116, 16)
        Me.chkDrawing.TabIndex = 0
        Me.chkDrawing.Text = "Current Drawing"
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(25, 144)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 22)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.ForeColor = System.Drawing.Color.Black
        Me.btnCancel.Location = New System.Drawing.Point(125, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 22)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        '
        'btnSetDefaults
        '
        Me.btnSetDefaults.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSetDefaults.ForeColor = System.Drawing.Color.Black
        Me.btnSetDefaults.Location = New System.Drawing.Point(225, 144)
        Me.btnSetDefaults.Name = "btnSetDefaults"
        Me.btnSetDefaults.Size = New System.Drawing.Size(88, 22)
        Me.btnSetDefaults.TabIndex = 15
        Me.btnSetDefaults.Text = "Set Defaults..."
        '
        'MailDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(340, 180)
        Me.Controls.Add(Me.btnSetDefaults)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MailDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FastLook Mail Attachments"
        Me.GroupPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
