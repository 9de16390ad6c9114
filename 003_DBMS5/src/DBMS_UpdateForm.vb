''' <summary>
''' Dialog for choosing a field and entering a new value; OK returns DialogResult OK only when both
''' are filled in, Cancel returns Cancel, and either one hides the form rather than closing it.
''' </summary>
Public Class DBMS_UpdateForm

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' SelectedIndex -1 means no field is chosen; each failed check exits before DialogResult
        ' is set, so the dialog stays open.
        If cboFields.SelectedIndex = -1 Then MsgboxA("You must select a field!") : Exit Sub
        If txtUpdateTo.Text = "" Then MsgboxA("You must enter a value!") : Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub DBMS_UpdateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor
        Me.Icon = frmMain.Icon
    End Sub
End Class
