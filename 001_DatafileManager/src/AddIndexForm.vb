Option Explicit On

''' <summary>
''' Dialog that collects a new index name and the field it covers. btnAdd_Click sets DialogResult to
''' OK only when the name is non-empty, IndexExists rejects it, and a field is selected. Cancel sets
''' Cancel. Both hide the form, so the caller can still read txtIndexName and cboFields afterwards.
''' </summary>
Public Class AddIndexForm

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        'Validate inputs.
        If txtIndexName.Text = "" Then
            MsgBox("You must enter an index name!", MsgBoxStyle.Exclamation, "Entry Error")
            Exit Sub
        End If
        If IndexExists(txtIndexName.Text) Then
            MsgBox("This index name already exists in this table!", MsgBoxStyle.Exclamation, "Entry Error")
            Exit Sub
        End If
        ' SelectedIndex is -1 when nothing is chosen. Load selects item 0 whenever the list has
        ' items, so this check mostly catches an empty list.
        If cboFields.SelectedIndex < 0 Then
            MsgBox("You must select a field for this index!", MsgBoxStyle.Exclamation, "Entry Error")
            Exit Sub
        End If
        'If successfully validated, return "OK" to parent form.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub AddIndexForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor
        ' The caller fills cboFields before showing the dialog.
        If cboFields.Items.Count > 0 Then cboFields.SelectedIndex = 0
    End Sub
End Class
