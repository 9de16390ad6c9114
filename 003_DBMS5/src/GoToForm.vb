''' <summary>
''' Asks for the page to go to. The caller writes the current page into Label1 and the page count
''' into Tag, and reads txtPage after OK (the engine is handed what Val makes of it).
''' </summary>
Public Class GoToForm
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub GoToForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
