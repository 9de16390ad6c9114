' Dialog whose OK and Cancel buttons set DialogResult and hide the form rather than closing it, so
' the caller can still read its controls after ShowDialog returns.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Public Class FileDialog

  Private Sub FileDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Takes the shared background colour and the main form's icon on each load.
    Me.BackColor = FormBackgroundColor
    Me.Icon = frmMain.Icon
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
