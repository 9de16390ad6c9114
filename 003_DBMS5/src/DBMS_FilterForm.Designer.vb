<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBMS_FilterForm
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
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboFunction = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtValue = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtFormula = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.btnOK = New DevComponents.DotNetBar.ButtonX
        Me.btnClear = New DevComponents.DotNetBar.ButtonX
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX
        Me.btnAddValue = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'lstFields
        '
        Me.lstFields.Location = New System.Drawing.Point(8, 8)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(160, 173)
        Me.lstFields.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 195)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Function:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboFunction
        '
        Me.cboFunction.DisplayMember = "Text"
        Me.cboFunction.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFunction.Location = New System.Drawing.Point(65, 192)
        Me.cboFunction.Name = "cboFunction"
        Me.cboFunction.Size = New System.Drawing.Size(200, 21)
        Me.cboFunction.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 259)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Formula:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 227)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Value:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtValue
        '
        '
        '
        '
        Me.txtValue.Border.Class = "TextBoxBorder"
        Me.txtValue.Location = New System.Drawing.Point(65, 224)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(231, 24)
        Me.txtValue.TabIndex = 5
        '
        'txtFormula
        '
        '
        '
        '
        Me.txtFormula.Border.Class = "TextBoxBorder"
        Me.txtFormula.Location = New System.Drawing.Point(11, 275)
        Me.txtFormula.Multiline = True
        Me.txtFormula.Name = "txtFormula"
        Me.txtFormula.Size = New System.Drawing.Size(317, 77)
        Me.txtFormula.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.Location = New System.Drawing.Point(64, 360)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(64, 24)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'btnClear
        '
        Me.btnClear.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnClear.Location = New System.Drawing.Point(136, 360)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(64, 24)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "Clear"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.Location = New System.Drawing.Point(208, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        '
        'btnAddValue
        '
        Me.btnAddValue.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnAddValue.Enabled = False
        Me.btnAddValue.Location = New System.Drawing.Point(296, 224)
        Me.btnAddValue.Name = "btnAddValue"
        Me.btnAddValue.Size = New System.Drawing.Size(30, 24)
        Me.btnAddValue.TabIndex = 10
        Me.btnAddValue.Text = "Add"
        '
        'DBMS_FilterForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(336, 390)
        Me.Controls.Add(Me.btnAddValue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtFormula)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboFunction)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstFields)
        Me.Name = "DBMS_FilterForm"
        Me.Text = "Set Filter for Report"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboFunction As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtValue As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtFormula As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnClear As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnAddValue As DevComponents.DotNetBar.ButtonX
End Class
