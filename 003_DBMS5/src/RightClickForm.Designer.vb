Partial Class RightClickForm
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstSelected = New System.Windows.Forms.ListBox
        Me.lstALL = New System.Windows.Forms.ListBox
        Me.btnResoreDefaults = New DevComponents.DotNetBar.ButtonX
        Me.btnOK = New DevComponents.DotNetBar.ButtonX
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnClear = New DevComponents.DotNetBar.ButtonX
        Me.btnRemove = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'lstSelected
        '
        Me.lstSelected.AllowDrop = True
        Me.lstSelected.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSelected.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstSelected.ItemHeight = 18
        Me.lstSelected.Location = New System.Drawing.Point(228, 60)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.Size = New System.Drawing.Size(196, 244)
        Me.lstSelected.TabIndex = 0
        '
        'lstALL
        '
        Me.lstALL.AllowDrop = True
        Me.lstALL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstALL.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstALL.ItemHeight = 18
        Me.lstALL.Location = New System.Drawing.Point(12, 60)
        Me.lstALL.Name = "lstALL"
        Me.lstALL.Size = New System.Drawing.Size(196, 244)
        Me.lstALL.TabIndex = 1
        '
        'btnResoreDefaults
        '
        Me.btnResoreDefaults.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnResoreDefaults.Location = New System.Drawing.Point(20, 316)
        Me.btnResoreDefaults.Name = "btnResoreDefaults"
        Me.btnResoreDefaults.Size = New System.Drawing.Size(168, 20)
        Me.btnResoreDefaults.TabIndex = 2
        Me.btnResoreDefaults.Text = "Restore to Defaults"
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.Location = New System.Drawing.Point(248, 316)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(76, 20)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.Location = New System.Drawing.Point(332, 316)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 20)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(20, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "All Commands"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(230, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Current Menu:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(28, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(372, 24)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Simply drag and drop controls from one list to the other, in order to add or remo" & _
        "ve Context Menu Commands"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnClear
        '
        Me.btnClear.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnClear.Location = New System.Drawing.Point(388, 41)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(36, 18)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "Clear"
        '
        'btnRemove
        '
        Me.btnRemove.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(340, 41)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(44, 18)
        Me.btnRemove.TabIndex = 9
        Me.btnRemove.Text = "Remove"
        '
        'RightClickForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 346)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnResoreDefaults)
        Me.Controls.Add(Me.lstALL)
        Me.Controls.Add(Me.lstSelected)
        Me.Name = "RightClickForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Right-Click Context Menu"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstALL As System.Windows.Forms.ListBox
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnResoreDefaults As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnClear As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRemove As DevComponents.DotNetBar.ButtonX
End Class
