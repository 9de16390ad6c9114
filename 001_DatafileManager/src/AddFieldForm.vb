' Collects a new field's name, data type and size in a dialog and validates them before reporting
' OK to the form that opened it. The caller sets IsFirstField before showing the dialog. The
' selected data type decides whether the size box is enabled. Both buttons set DialogResult and
' hide the form.
Option Explicit On

Public Class AddFieldForm

    ''' <summary>
    ''' When True, the duplicate-name check against FieldExists is skipped.
    ''' </summary>
    Public IsFirstField As Boolean = False

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        'Validate inputs.
        If txtFieldName.Text = "" Then
            MsgBox("You must enter a field name!", MsgBoxStyle.Exclamation, "Entry Error")
            Exit Sub
        End If
        If Not IsFirstField Then
            If FieldExists(txtFieldName.Text) Then
                MsgBox("This field name already exists in this table!", MsgBoxStyle.Exclamation, "Entry Error")
                Exit Sub
            End If
        End If
        If cboDataType.SelectedIndex < 0 Then
            MsgBox("You must select a data type for this field!", MsgBoxStyle.Exclamation, "Entry Error")
            Exit Sub
        End If
        ' Only text fields need a size. "0" fails the first check, and "300" passes it but fails
        ' Byte.TryParse. Together the two checks accept 1 to 255.
        If CType(cboDataType.Items(cboDataType.SelectedIndex), DATA_TYPE_ITEM).FieldType = DAO.DataTypeEnum.dbText Then
            If txtFieldSize.Text = "" Or Val(txtFieldSize.Text) < 1 Then
                MsgBox("You must enter a field size for a text field!", MsgBoxStyle.Exclamation, "Entry Error")
                Exit Sub
            End If
            Dim fieldSize As Byte
            If Byte.TryParse(txtFieldSize.Text, fieldSize) = False Then
                MsgBox("You must enter value between 1 and 255 for a field size!", MsgBoxStyle.Exclamation, "Entry Error")
                Exit Sub
            End If
        End If
        'If successfully validated, return "OK" to parent form.
        Me.DialogResult = DialogResult.OK
        ' Hiding keeps the form and its entered values alive for the caller to read.
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub AddFieldForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor
        ' Setting the index raises SelectedIndexChanged, so the size box is set up for the first
        ' type on load.
        cboDataType.SelectedIndex = 0
    End Sub

    Private Sub cboDataType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDataType.SelectedIndexChanged
        If cboDataType.SelectedIndex > -1 Then
            Dim DataTypeItem As DATA_TYPE_ITEM = Me.cboDataType.Items(cboDataType.SelectedIndex)
            Select Case DataTypeItem.FieldType
                Case DAO.DataTypeEnum.dbText
                    ' Leaving text clears the size, so returning to text refills 50.
                    If txtFieldSize.Text = "" Then txtFieldSize.Text = 50
                    lblFieldSize.Enabled = True
                    txtFieldSize.Enabled = True
                Case DAO.DataTypeEnum.dbLong
                    txtFieldSize.Text = ""
                    lblFieldSize.Enabled = False
                    txtFieldSize.Enabled = False
                Case Else
                    txtFieldSize.Text = ""
                    lblFieldSize.Enabled = False
                    txtFieldSize.Enabled = False
            End Select
        End If
    End Sub

    Private Sub lblHeader_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblHeader.Click

    End Sub
End Class
