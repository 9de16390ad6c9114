<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBMS_BlockSelectForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cboBlocks = New System.Windows.Forms.ComboBox
        Me.btnOK = New DevComponents.DotNetBar.ButtonX
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX
        Me.lblLink = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Location = New System.Drawing.Point(16, 16)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(264, 40)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cboBlocks
        '
        Me.cboBlocks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboBlocks.Location = New System.Drawing.Point(24, 96)
        Me.cboBlocks.Name = "cboBlocks"
        Me.cboBlocks.Size = New System.Drawing.Size(248, 200)
        Me.cboBlocks.TabIndex = 1
        Me.cboBlocks.Text = "ComboBox1"
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.Location = New System.Drawing.Point(72, 296)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.Location = New System.Drawing.Point(160, 296)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'lblLink
        '
        Me.lblLink.Location = New System.Drawing.Point(24, 72)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(128, 16)
        Me.lblLink.TabIndex = 4
        Me.lblLink.TabStop = True
        Me.lblLink.Text = "lblLink"
        '
        'DBMS_BlockSelectForm
        '
        Me.AutoSize = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 326)
        Me.Controls.Add(Me.lblLink)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboBlocks)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "DBMS_BlockSelectForm"
        Me.Text = "DBMS_BlockSelectForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboBlocks As System.Windows.Forms.ComboBox
    Friend WithEvents lblLink As System.Windows.Forms.LinkLabel
End Class
