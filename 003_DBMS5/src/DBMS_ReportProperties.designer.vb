Partial Class DBMS_ReportProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.GroupPanel8 = New DevComponents.DotNetBar.Controls.GroupPanel()
      Me.btnHeaderVars = New DevComponents.DotNetBar.ButtonX()
      Me.btnH_Date = New DevComponents.DotNetBar.ButtonItem()
      Me.btnH_Time = New DevComponents.DotNetBar.ButtonItem()
      Me.btnH_FLuser = New DevComponents.DotNetBar.ButtonItem()
      Me.btnH_WinUser = New DevComponents.DotNetBar.ButtonItem()
      Me.btnH_Filter = New DevComponents.DotNetBar.ButtonItem()
      Me.btnH_PageNumber = New DevComponents.DotNetBar.ButtonItem()
      Me.txtHeader = New DevComponents.DotNetBar.Controls.TextBoxX()
      Me.Label37 = New System.Windows.Forms.Label()
      Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
      Me.btnFooterVars = New DevComponents.DotNetBar.ButtonX()
      Me.btnF_Date = New DevComponents.DotNetBar.ButtonItem()
      Me.btnF_Time = New DevComponents.DotNetBar.ButtonItem()
      Me.btnF_FLuser = New DevComponents.DotNetBar.ButtonItem()
      Me.btnF_WinUser = New DevComponents.DotNetBar.ButtonItem()
      Me.btnF_Filter = New DevComponents.DotNetBar.ButtonItem()
      Me.btnF_PageNumber = New DevComponents.DotNetBar.ButtonItem()
      Me.txtFooter = New DevComponents.DotNetBar.Controls.TextBoxX()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.btnOK = New DevComponents.DotNetBar.ButtonX()
      Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
      Me.GroupPanel8.SuspendLayout()
      Me.GroupPanel1.SuspendLayout()
      Me.SuspendLayout()
      '
      'GroupPanel8
      '
      Me.GroupPanel8.BackColor = System.Drawing.Color.Transparent
      '
      '
      '
      Me.GroupPanel8.CanvasColor = System.Drawing.Color.Transparent
      Me.GroupPanel8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
      Me.GroupPanel8.Controls.Add(Me.btnHeaderVars)
      Me.GroupPanel8.Controls.Add(Me.txtHeader)
      Me.GroupPanel8.Controls.Add(Me.Label37)
      Me.GroupPanel8.DrawTitleBox = False
      Me.GroupPanel8.Location = New System.Drawing.Point(16, 42)
      Me.GroupPanel8.Name = "GroupPanel8"
      Me.GroupPanel8.Size = New System.Drawing.Size(408, 120)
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
      Me.GroupPanel8.TabIndex = 68
      Me.GroupPanel8.Text = "Header"
      '
      'btnHeaderVars
      '
      Me.btnHeaderVars.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.btnHeaderVars.AutoExpandOnClick = True
      Me.btnHeaderVars.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnHeaderVars.ForeColor = System.Drawing.Color.Black
      Me.btnHeaderVars.Location = New System.Drawing.Point(232, 8)
      Me.btnHeaderVars.Name = "btnHeaderVars"
      Me.btnHeaderVars.Size = New System.Drawing.Size(136, 20)
      Me.btnHeaderVars.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnH_Date, Me.btnH_Time, Me.btnH_FLuser, Me.btnH_WinUser, Me.btnH_Filter, Me.btnH_PageNumber})
      Me.btnHeaderVars.TabIndex = 68
      Me.btnHeaderVars.Text = "Insert Variable"
      '
      'btnH_Date
      '
      Me.btnH_Date.GlobalItem = False
      Me.btnH_Date.ImagePaddingHorizontal = 8
      Me.btnH_Date.Name = "btnH_Date"
      Me.btnH_Date.Text = "Date"
      '
      'btnH_Time
      '
      Me.btnH_Time.GlobalItem = False
      Me.btnH_Time.ImagePaddingHorizontal = 8
      Me.btnH_Time.Name = "btnH_Time"
      Me.btnH_Time.Text = "Time"
      '
      'btnH_FLuser
      '
      Me.btnH_FLuser.GlobalItem = False
      Me.btnH_FLuser.ImagePaddingHorizontal = 8
      Me.btnH_FLuser.Name = "btnH_FLuser"
      Me.btnH_FLuser.Text = "FastLook User Name"
      '
      'btnH_WinUser
      '
      Me.btnH_WinUser.GlobalItem = False
      Me.btnH_WinUser.ImagePaddingHorizontal = 8
      Me.btnH_WinUser.Name = "btnH_WinUser"
      Me.btnH_WinUser.Text = "Windows User Name"
      '
      'btnH_Filter
      '
      Me.btnH_Filter.GlobalItem = False
      Me.btnH_Filter.ImagePaddingHorizontal = 8
      Me.btnH_Filter.Name = "btnH_Filter"
      Me.btnH_Filter.Text = "Filter"
      '
      'btnH_PageNumber
      '
      Me.btnH_PageNumber.GlobalItem = False
      Me.btnH_PageNumber.ImagePaddingHorizontal = 8
      Me.btnH_PageNumber.Name = "btnH_PageNumber"
      Me.btnH_PageNumber.Text = "Page Number"
      '
      'txtHeader
      '
      '
      '
      '
      Me.txtHeader.Border.Class = "TextBoxBorder"
      Me.txtHeader.Location = New System.Drawing.Point(16, 32)
      Me.txtHeader.Multiline = True
      Me.txtHeader.Name = "txtHeader"
      Me.txtHeader.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.txtHeader.Size = New System.Drawing.Size(372, 50)
      Me.txtHeader.TabIndex = 64
      '
      'Label37
      '
      Me.Label37.AutoSize = True
      Me.Label37.BackColor = System.Drawing.Color.Transparent
      Me.Label37.Location = New System.Drawing.Point(16, 16)
      Me.Label37.Name = "Label37"
      Me.Label37.Size = New System.Drawing.Size(69, 13)
      Me.Label37.TabIndex = 63
      Me.Label37.Text = "Header Text:"
      '
      'GroupPanel1
      '
      Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
      '
      '
      '
      Me.GroupPanel1.CanvasColor = System.Drawing.Color.Transparent
      Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
      Me.GroupPanel1.Controls.Add(Me.btnFooterVars)
      Me.GroupPanel1.Controls.Add(Me.txtFooter)
      Me.GroupPanel1.Controls.Add(Me.Label1)
      Me.GroupPanel1.DrawTitleBox = False
      Me.GroupPanel1.Location = New System.Drawing.Point(12, 186)
      Me.GroupPanel1.Name = "GroupPanel1"
      Me.GroupPanel1.Size = New System.Drawing.Size(408, 120)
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
      Me.GroupPanel1.TabIndex = 69
      Me.GroupPanel1.Text = "Footer"
      '
      'btnFooterVars
      '
      Me.btnFooterVars.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.btnFooterVars.AutoExpandOnClick = True
      Me.btnFooterVars.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnFooterVars.ForeColor = System.Drawing.Color.Black
      Me.btnFooterVars.Location = New System.Drawing.Point(232, 8)
      Me.btnFooterVars.Name = "btnFooterVars"
      Me.btnFooterVars.Size = New System.Drawing.Size(136, 20)
      Me.btnFooterVars.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnF_Date, Me.btnF_Time, Me.btnF_FLuser, Me.btnF_WinUser, Me.btnF_Filter, Me.btnF_PageNumber})
      Me.btnFooterVars.TabIndex = 68
      Me.btnFooterVars.Text = "Insert Variable"
      '
      'btnF_Date
      '
      Me.btnF_Date.GlobalItem = False
      Me.btnF_Date.ImagePaddingHorizontal = 8
      Me.btnF_Date.Name = "btnF_Date"
      Me.btnF_Date.Text = "Date"
      '
      'btnF_Time
      '
      Me.btnF_Time.GlobalItem = False
      Me.btnF_Time.ImagePaddingHorizontal = 8
      Me.btnF_Time.Name = "btnF_Time"
      Me.btnF_Time.Text = "Time"
      '
      'btnF_FLuser
      '
      Me.btnF_FLuser.GlobalItem = False
      Me.btnF_FLuser.ImagePaddingHorizontal = 8
      Me.btnF_FLuser.Name = "btnF_FLuser"
      Me.btnF_FLuser.Text = "FastLook User Name"
      '
      'btnF_WinUser
      '
      Me.btnF_WinUser.GlobalItem = False
      Me.btnF_WinUser.ImagePaddingHorizontal = 8
      Me.btnF_WinUser.Name = "btnF_WinUser"
      Me.btnF_WinUser.Text = "Windows User Name"
      '
      'btnF_Filter
      '
      Me.btnF_Filter.GlobalItem = False
      Me.btnF_Filter.ImagePaddingHorizontal = 8
      Me.btnF_Filter.Name = "btnF_Filter"
      Me.btnF_Filter.Text = "Filter"
      '
      'btnF_PageNumber
      '
      Me.btnF_PageNumber.GlobalItem = False
      Me.btnF_PageNumber.ImagePaddingHorizontal = 8
      Me.btnF_PageNumber.Name = "btnF_PageNumber"
      Me.btnF_PageNumber.Text = "Page Number"
      '
      'txtFooter
      '
      '
      '
      '
      Me.txtFooter.Border.Class = "TextBoxBorder"
      Me.txtFooter.Location = New System.Drawing.Point(16, 32)
      Me.txtFooter.Multiline = True
      Me.txtFooter.Name = "txtFooter"
      Me.txtFooter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.txtFooter.Size = New System.Drawing.Size(372, 50)
      Me.txtFooter.TabIndex = 64
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.BackColor = System.Drawing.Color.Transparent
      Me.Label1.Location = New System.Drawing.Point(16, 16)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(64, 13)
      Me.Label1.TabIndex = 63
      Me.Label1.Text = "Footer Text:"
      '
      'Label2
      '
      Me.Label2.Location = New System.Drawing.Point(16, 8)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(400, 32)
      Me.Label2.TabIndex = 70
      Me.Label2.Text = "You may set the header and footer for your report below:"
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'btnOK
      '
      Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.btnOK.Location = New System.Drawing.Point(120, 320)
      Me.btnOK.Name = "btnOK"
      Me.btnOK.Size = New System.Drawing.Size(80, 22)
      Me.btnOK.TabIndex = 71
      Me.btnOK.Text = "OK"
      '
      'btnCancel
      '
      Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.btnCancel.Location = New System.Drawing.Point(216, 320)
      Me.btnCancel.Name = "btnCancel"
      Me.btnCancel.Size = New System.Drawing.Size(80, 22)
      Me.btnCancel.TabIndex = 72
      Me.btnCancel.Text = "Cancel"
      '
      'DBMS_ReportProperties
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(432, 358)
      Me.Controls.Add(Me.btnCancel)
      Me.Controls.Add(Me.btnOK)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.GroupPanel1)
      Me.Controls.Add(Me.GroupPanel8)
      Me.Name = "DBMS_ReportProperties"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "Report Header and Footer"
      Me.GroupPanel8.ResumeLayout(False)
      Me.GroupPanel8.PerformLayout()
      Me.GroupPanel1.ResumeLayout(False)
      Me.GroupPanel1.PerformLayout()
      Me.ResumeLayout(False)

   End Sub

    Friend WithEvents GroupPanel8 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents btnHeaderVars As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txtHeader As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents btnFooterVars As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txtFooter As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnH_Date As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnH_Time As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnH_FLuser As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnH_WinUser As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnF_Date As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnF_Time As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnF_FLuser As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnF_WinUser As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnH_Filter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnH_PageNumber As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnF_Filter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnF_PageNumber As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
End Class
