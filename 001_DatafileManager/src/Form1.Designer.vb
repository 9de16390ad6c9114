<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbProperties = New System.Windows.Forms.GroupBox()
        Me.btnModifyField = New System.Windows.Forms.Button()
        Me.txtFieldSize = New System.Windows.Forms.TextBox()
        Me.lblFieldSize = New System.Windows.Forms.Label()
        Me.cboDataType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstFields = New System.Windows.Forms.ListBox()
        Me.lblFields = New System.Windows.Forms.Label()
        Me.btnAddField = New System.Windows.Forms.Button()
        Me.btnSaveFieldPosition = New System.Windows.Forms.Button()
        Me.btnDeleteField = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mOpenDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCreateDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSaveDatabaseAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboTables = New System.Windows.Forms.ComboBox()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.btnRenameTable = New System.Windows.Forms.Button()
        Me.btnNewTable = New System.Windows.Forms.Button()
        Me.btnRemoveTable = New System.Windows.Forms.Button()
        Me.gbIndexes = New System.Windows.Forms.GroupBox()
        Me.btnRemoveIndex = New System.Windows.Forms.Button()
        Me.btnNewIndex = New System.Windows.Forms.Button()
        Me.cboIndexes = New System.Windows.Forms.ComboBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.gbFields = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDatabaseVersion = New System.Windows.Forms.Label()
        Me.gbProperties.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.gbIndexes.SuspendLayout()
        Me.gbFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbProperties
        '
        Me.gbProperties.Controls.Add(Me.btnModifyField)
        Me.gbProperties.Controls.Add(Me.txtFieldSize)
        Me.gbProperties.Controls.Add(Me.lblFieldSize)
        Me.gbProperties.Controls.Add(Me.cboDataType)
        Me.gbProperties.Controls.Add(Me.Label4)
        Me.gbProperties.Controls.Add(Me.txtFieldName)
        Me.gbProperties.Controls.Add(Me.Label3)
        Me.gbProperties.Location = New System.Drawing.Point(233, 33)
        Me.gbProperties.Name = "gbProperties"
        Me.gbProperties.Size = New System.Drawing.Size(184, 191)
        Me.gbProperties.TabIndex = 7
        Me.gbProperties.TabStop = False
        Me.gbProperties.Text = "Properties"
        '
        'btnModifyField
        '
        Me.btnModifyField.Location = New System.Drawing.Point(57, 158)
        Me.btnModifyField.Name = "btnModifyField"
        Me.btnModifyField.Size = New System.Drawing.Size(78, 22)
        Me.btnModifyField.TabIndex = 6
        Me.btnModifyField.Text = "Modify"
        Me.btnModifyField.UseVisualStyleBackColor = True
        '
        'txtFieldSize
        '
        Me.txtFieldSize.Location = New System.Drawing.Point(20, 122)
        Me.txtFieldSize.Name = "txtFieldSize"
        Me.txtFieldSize.Size = New System.Drawing.Size(56, 20)
        Me.txtFieldSize.TabIndex = 5
        '
        'lblFieldSize
        '
        Me.lblFieldSize.AutoSize = True
        Me.lblFieldSize.Location = New System.Drawing.Point(17, 109)
        Me.lblFieldSize.Name = "lblFieldSize"
        Me.lblFieldSize.Size = New System.Drawing.Size(30, 13)
        Me.lblFieldSize.TabIndex = 4
        Me.lblFieldSize.Text = "Size:"
        '
        'cboDataType
        '
        Me.cboDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataType.FormattingEnabled = True
        Me.cboDataType.Location = New System.Drawing.Point(19, 81)
        Me.cboDataType.Name = "cboDataType"
        Me.cboDataType.Size = New System.Drawing.Size(150, 21)
        Me.cboDataType.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Data Type:"
        '
        'txtFieldName
        '
        Me.txtFieldName.Location = New System.Drawing.Point(19, 41)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Size = New System.Drawing.Size(156, 20)
        Me.txtFieldName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Name:"
        '
        'lstFields
        '
        Me.lstFields.AllowDrop = True
        Me.lstFields.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstFields.FormattingEnabled = True
        Me.lstFields.ItemHeight = 18
        Me.lstFields.Location = New System.Drawing.Point(13, 32)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(199, 173)
        Me.lstFields.TabIndex = 5
        '
        'lblFields
        '
        Me.lblFields.AutoSize = True
        Me.lblFields.Location = New System.Drawing.Point(15, 17)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(37, 13)
        Me.lblFields.TabIndex = 6
        Me.lblFields.Text = "Fields:"
        Me.lblFields.Visible = False
        '
        'btnAddField
        '
        Me.btnAddField.Location = New System.Drawing.Point(16, 208)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Size = New System.Drawing.Size(51, 21)
        Me.btnAddField.TabIndex = 8
        Me.btnAddField.Text = "Add"
        Me.btnAddField.UseVisualStyleBackColor = True
        '
        'btnSaveFieldPosition
        '
        Me.btnSaveFieldPosition.Location = New System.Drawing.Point(128, 208)
        Me.btnSaveFieldPosition.Name = "btnSaveFieldPosition"
        Me.btnSaveFieldPosition.Size = New System.Drawing.Size(80, 21)
        Me.btnSaveFieldPosition.TabIndex = 10
        Me.btnSaveFieldPosition.Text = "Save Position"
        Me.btnSaveFieldPosition.UseVisualStyleBackColor = True
        '
        'btnDeleteField
        '
        Me.btnDeleteField.Location = New System.Drawing.Point(72, 208)
        Me.btnDeleteField.Name = "btnDeleteField"
        Me.btnDeleteField.Size = New System.Drawing.Size(51, 21)
        Me.btnDeleteField.TabIndex = 9
        Me.btnDeleteField.Text = "Delete"
        Me.btnDeleteField.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(462, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mOpenDatabase, Me.mCreateDatabase, Me.mSaveDatabaseAs, Me.mClose})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mOpenDatabase
        '
        Me.mOpenDatabase.Name = "mOpenDatabase"
        Me.mOpenDatabase.Size = New System.Drawing.Size(203, 22)
        Me.mOpenDatabase.Text = "Open Database..."
        '
        'mCreateDatabase
        '
        Me.mCreateDatabase.Name = "mCreateDatabase"
        Me.mCreateDatabase.Size = New System.Drawing.Size(203, 22)
        Me.mCreateDatabase.Text = "Create New Database..."
        '
        'mSaveDatabaseAs
        '
        Me.mSaveDatabaseAs.Name = "mSaveDatabaseAs"
        Me.mSaveDatabaseAs.Size = New System.Drawing.Size(203, 22)
        Me.mSaveDatabaseAs.Text = "Save Database As..."
        '
        'mClose
        '
        Me.mClose.Name = "mClose"
        Me.mClose.Size = New System.Drawing.Size(203, 22)
        Me.mClose.Text = "Close"
        '
        'cboTables
        '
        Me.cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTables.FormattingEnabled = True
        Me.cboTables.Location = New System.Drawing.Point(14, 72)
        Me.cboTables.Name = "cboTables"
        Me.cboTables.Size = New System.Drawing.Size(232, 21)
        Me.cboTables.TabIndex = 2
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Location = New System.Drawing.Point(13, 58)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(70, 13)
        Me.lblTable.TabIndex = 3
        Me.lblTable.Text = "Select Table:"
        '
        'btnRenameTable
        '
        Me.btnRenameTable.Location = New System.Drawing.Point(88, 96)
        Me.btnRenameTable.Name = "btnRenameTable"
        Me.btnRenameTable.Size = New System.Drawing.Size(55, 21)
        Me.btnRenameTable.TabIndex = 4
        Me.btnRenameTable.Text = "Rename"
        Me.btnRenameTable.UseVisualStyleBackColor = True
        '
        'btnNewTable
        '
        Me.btnNewTable.Location = New System.Drawing.Point(39, 96)
        Me.btnNewTable.Name = "btnNewTable"
        Me.btnNewTable.Size = New System.Drawing.Size(45, 21)
        Me.btnNewTable.TabIndex = 11
        Me.btnNewTable.Text = "New"
        Me.btnNewTable.UseVisualStyleBackColor = True
        '
        'btnRemoveTable
        '
        Me.btnRemoveTable.Location = New System.Drawing.Point(147, 96)
        Me.btnRemoveTable.Name = "btnRemoveTable"
        Me.btnRemoveTable.Size = New System.Drawing.Size(57, 21)
        Me.btnRemoveTable.TabIndex = 12
        Me.btnRemoveTable.Text = "Remove"
        Me.btnRemoveTable.UseVisualStyleBackColor = True
        '
        'gbIndexes
        '
        Me.gbIndexes.Controls.Add(Me.btnRemoveIndex)
        Me.gbIndexes.Controls.Add(Me.btnNewIndex)
        Me.gbIndexes.Controls.Add(Me.cboIndexes)
        Me.gbIndexes.Location = New System.Drawing.Point(265, 65)
        Me.gbIndexes.Name = "gbIndexes"
        Me.gbIndexes.Size = New System.Drawing.Size(182, 71)
        Me.gbIndexes.TabIndex = 13
        Me.gbIndexes.TabStop = False
        Me.gbIndexes.Text = "Indexes"
        '
        'btnRemoveIndex
        '
        Me.btnRemoveIndex.Location = New System.Drawing.Point(90, 45)
        Me.btnRemoveIndex.Name = "btnRemoveIndex"
        Me.btnRemoveIndex.Size = New System.Drawing.Size(57, 21)
        Me.btnRemoveIndex.TabIndex = 14
        Me.btnRemoveIndex.Text = "Remove"
        Me.btnRemoveIndex.UseVisualStyleBackColor = True
        '
        'btnNewIndex
        '
        Me.btnNewIndex.Location = New System.Drawing.Point(40, 45)
        Me.btnNewIndex.Name = "btnNewIndex"
        Me.btnNewIndex.Size = New System.Drawing.Size(45, 21)
        Me.btnNewIndex.TabIndex = 13
        Me.btnNewIndex.Text = "New"
        Me.btnNewIndex.UseVisualStyleBackColor = True
        '
        'cboIndexes
        '
        Me.cboIndexes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIndexes.FormattingEnabled = True
        Me.cboIndexes.Location = New System.Drawing.Point(14, 21)
        Me.cboIndexes.Name = "cboIndexes"
        Me.cboIndexes.Size = New System.Drawing.Size(159, 21)
        Me.cboIndexes.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(178, 395)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(93, 23)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'gbFields
        '
        Me.gbFields.Controls.Add(Me.gbProperties)
        Me.gbFields.Controls.Add(Me.btnDeleteField)
        Me.gbFields.Controls.Add(Me.lstFields)
        Me.gbFields.Controls.Add(Me.btnSaveFieldPosition)
        Me.gbFields.Controls.Add(Me.btnAddField)
        Me.gbFields.Controls.Add(Me.lblFields)
        Me.gbFields.Location = New System.Drawing.Point(12, 145)
        Me.gbFields.Name = "gbFields"
        Me.gbFields.Size = New System.Drawing.Size(436, 241)
        Me.gbFields.TabIndex = 16
        Me.gbFields.TabStop = False
        Me.gbFields.Text = "Fields"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(117, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Database Version:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDatabaseVersion
        '
        Me.lblDatabaseVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblDatabaseVersion.Location = New System.Drawing.Point(211, 28)
        Me.lblDatabaseVersion.Name = "lblDatabaseVersion"
        Me.lblDatabaseVersion.Size = New System.Drawing.Size(165, 20)
        Me.lblDatabaseVersion.TabIndex = 18
        Me.lblDatabaseVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 424)
        Me.Controls.Add(Me.lblDatabaseVersion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbFields)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.gbIndexes)
        Me.Controls.Add(Me.btnRemoveTable)
        Me.Controls.Add(Me.btnNewTable)
        Me.Controls.Add(Me.btnRenameTable)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.cboTables)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.gbProperties.ResumeLayout(False)
        Me.gbProperties.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.gbIndexes.ResumeLayout(False)
        Me.gbFields.ResumeLayout(False)
        Me.gbFields.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mOpenDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboTables As System.Windows.Forms.ComboBox
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents btnRenameTable As System.Windows.Forms.Button
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents gbProperties As System.Windows.Forms.GroupBox
    Friend WithEvents btnModifyField As System.Windows.Forms.Button
    Friend WithEvents txtFieldSize As System.Windows.Forms.TextBox
    Friend WithEvents lblFieldSize As System.Windows.Forms.Label
    Friend WithEvents cboDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFieldName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAddField As System.Windows.Forms.Button
    Friend WithEvents btnDeleteField As System.Windows.Forms.Button
    Friend WithEvents btnSaveFieldPosition As System.Windows.Forms.Button
    Friend WithEvents btnNewTable As System.Windows.Forms.Button
    Friend WithEvents btnRemoveTable As System.Windows.Forms.Button
    Friend WithEvents gbIndexes As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveIndex As System.Windows.Forms.Button
    Friend WithEvents btnNewIndex As System.Windows.Forms.Button
    Friend WithEvents cboIndexes As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gbFields As System.Windows.Forms.GroupBox
    Friend WithEvents mCreateDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDatabaseVersion As System.Windows.Forms.Label
    Friend WithEvents mSaveDatabaseAs As System.Windows.Forms.ToolStripMenuItem

End Class
