Partial Class FontSelectionForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lstFont As System.Windows.Forms.ListBox
    Friend WithEvents lstSize As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lstStyle As System.Windows.Forms.ListBox
    Friend WithEvents txtExample As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents lblStyle As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstFont = New System.Windows.Forms.ListBox
        Me.lstStyle = New System.Windows.Forms.ListBox
        Me.lstSize = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtExample = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnOK = New DevComponents.DotNetBar.ButtonX
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX
        Me.lblFont = New System.Windows.Forms.Label
        Me.lblStyle = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lstFont
        '
        Me.lstFont.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstFont.Location = New System.Drawing.Point(13, 50)
        Me.lstFont.Name = "lstFont"
        Me.lstFont.Size = New System.Drawing.Size(175, 91)
        Me.lstFont.TabIndex = 0
        '
        'lstStyle
        '
        Me.lstStyle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstStyle.Location = New System.Drawing.Point(197, 50)
        Me.lstStyle.Name = "lstStyle"
        Me.lstStyle.Size = New System.Drawing.Size(72, 91)
        Me.lstStyle.TabIndex = 1
        '
        'lstSize
        '
        Me.lstSize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSize.Location = New System.Drawing.Point(279, 50)
        Me.lstSize.Name = "lstSize"
        Me.lstSize.Size = New System.Drawing.Size(39, 91)
        Me.lstSize.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Font:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(195, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Font Style:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(278, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Size:"
        '
        'txtExample
        '
        Me.txtExample.AutoSize = False
        '
        '
        '
        Me.txtExample.Border.Class = "TextBoxBorder"
        Me.txtExample.Location = New System.Drawing.Point(13, 172)
        Me.txtExample.Name = "txtExample"
        Me.txtExample.Size = New System.Drawing.Size(307, 36)
        Me.txtExample.TabIndex = 9
        Me.txtExample.Text = "Example Text AaBbCcDd 123"
        Me.txtExample.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(144, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Example:"
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.Location = New System.Drawing.Point(85, 217)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 22)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.Location = New System.Drawing.Point(177, 217)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 22)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        '
        'lblFont
        '
        Me.lblFont.BackColor = System.Drawing.Color.White
        Me.lblFont.Location = New System.Drawing.Point(13, 26)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(175, 18)
        Me.lblFont.TabIndex = 14
        '
        'lblStyle
        '
        Me.lblStyle.BackColor = System.Drawing.Color.White
        Me.lblStyle.Location = New System.Drawing.Point(197, 26)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(72, 18)
        Me.lblStyle.TabIndex = 15
        '
        'lblSize
        '
        Me.lblSize.BackColor = System.Drawing.Color.White
        Me.lblSize.Location = New System.Drawing.Point(279, 26)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(39, 18)
        Me.lblSize.TabIndex = 16
        '
        'FontSelectionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(332, 246)
        Me.Controls.Add(Me.lblSize)
        Me.Controls.Add(Me.lblStyle)
        Me.Controls.Add(Me.lblFont)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtExample)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstSize)
        Me.Controls.Add(Me.lstStyle)
        Me.Controls.Add(Me.lstFont)
        Me.Name = "FontSelectionForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Font"
        Me.ResumeLayout(False)

    End Sub

End Class
