''' <summary>
''' A dialog that closes by hiding itself: its buttons set DialogResult to OK or Cancel, while its
''' link sends a command through FLAPI on the shared channel, leaves the result as None and raises
''' the WaitingForUserSelection flag.
''' </summary>
Public Class DBMS_BlockSelectForm
    Private mWaitingForUserSelection As Boolean = False

    Public Property WaitingForUserSelection() As Boolean
        Get
            Return mWaitingForUserSelection
        End Get
        Set(ByVal Value As Boolean)
            mWaitingForUserSelection = Value
        End Set
    End Property

    Private Sub DBMS_BlockSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Copies the icon and background from shared module state so the dialog matches the main
        ' form.
        Me.Icon = Module1.frmMain.Icon
        Me.BackColor = Module1.FormBackgroundColor
    End Sub
    Private Sub lblLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        ' The link here is used to invoke block select mode.

        DBMS_Main.FLAPI.SendFLCommand(Module1.gChannel, 174, 0)

        ' Nothing here clears this flag, so it stays True until a caller resets it through the
        ' property.
        mWaitingForUserSelection = True
        ' None tells the caller that neither button was chosen, which separates this path from OK
        ' and Cancel.
        Me.DialogResult = DialogResult.None
        Me.Hide()

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
