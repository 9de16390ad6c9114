<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileTypesForm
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

    Friend WithEvents lstFileTypes As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFileMask As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtExtMask As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkSort As DevComponents.DotNetBar.Controls.CheckBoxX
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstFileTypes = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkSort = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.txtFileMask = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtExtMask = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btnOK = New DevComponents.DotNetBar.ButtonX()
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'lstFileTypes
        '
        Me.lstFileTypes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstFileTypes.Location = New System.Drawing.Point(18, 16)
        Me.lstFileTypes.Name = "lstFileTypes"
        Me.lstFileTypes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFileTypes.Size = New System.Drawing.Size(248, 221)
        Me.lstFileTypes.TabIndex = 2
        Me.lstFileTypes.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(48, 281)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Filename Mask:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(46, 308)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Extension Mask:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSort
        '
        Me.chkSort.Location = New System.Drawing.Point(96, 244)
        Me.chkSort.Name = "chkSort"
        Me.chkSort.Size = New System.Drawing.Size(108, 16)
        Me.chkSort.TabIndex = 8
        Me.chkSort.Text = "Sorted"
        '
        'txtFileMask
        '
        Me.txtFileMask.AutoSize = False
        '
        '
        '
        Me.txtFileMask.Border.Class = "TextBoxBorder"
        Me.txtFileMask.Location = New System.Drawing.Point(136, 279)
        Me.txtFileMask.Name = "txtFileMask"
        Me.txtFileMask.Size = New System.Drawing.Size(80, 21)
        Me.txtFileMask.TabIndex = 9
        Me.txtFileMask.Text = "txtFileMask"
        '
        'txtExtMask
        '
        Me.txtExtMask.AutoSize = False
        '
        '
        '
        Me.txtExtMask.Border.Class = "TextBoxBorder"
        Me.txtExtMask.Location = New System.Drawing.Point(136, 307)
        Me.txtExtMask.Name = "txtExtMask"
        Me.txtExtMask.Size = New System.Drawing.Size(80, 21)
        Me.txtExtMask.TabIndex = 10
        Me.txtExtMask.Text = "txtExtMask"
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(56, 344)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 22)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.ForeColor = System.Drawing.Color.Black
        Me.btnCancel.Location = New System.Drawing.Point(148, 344)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 22)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        '
        'FileTypesForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(282, 376)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtExtMask)
        Me.Controls.Add(Me.txtFileMask)
        Me.Controls.Add(Me.chkSort)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstFileTypes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "FileTypesForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FileTypesForm"
        Me.ResumeLayout(False)

    End Sub

End Class
