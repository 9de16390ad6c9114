''' <summary>
''' Runs a modal pick-list dialog where the user chooses one entry in ListBox1 and confirms it with
''' OK or a double-click, or backs out with Cancel. A confirmation counts only while an item is
''' selected. Each exit hides the form instead of closing it, so the caller can still read the
''' selection afterwards.
''' </summary>
Public Class DBMS_ListForm
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'OK button
        If Me.ListBox1.SelectedIndex > -1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If CType(sender, ListBox).SelectedIndex > -1 Then
            Me.btnOK.Enabled = True
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If CType(sender, ListBox).SelectedIndex > -1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub DBMS_ListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor
        Me.Icon = frmMain.Icon
    End Sub
End Class
