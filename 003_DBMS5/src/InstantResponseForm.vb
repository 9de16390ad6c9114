' A small settings popup that shows two checkboxes bound to the global standby and auto-run flags.
' It copies the flags into the checkboxes whenever it is activated, and it is docked to the
' bottom-right corner of the primary screen's working area. Each close action copies the boxes
' back to the globals and saves them.
Imports System.Windows
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports Microsoft.Win32

Public Class InstantResponseForm
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try

            Me.Hide()
            RecordIRSettings()
            ' RecordIRSettings has just copied the checkbox into UseStandbyMode. So the restore
            ' runs only when the app is in standby and the user unchecked standby.
            If gVars.InStandbyMode And gVars.UseStandbyMode = False Then
                RestoreFLFromStandby()
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "InstantResponseForm.btnClose_Click")
        End Try
    End Sub
    Private Sub lblRestoreFastLook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRestoreFastLook.Click
        RecordIRSettings()
        RestoreFLFromStandby()
        Hide()

    End Sub
    Private Sub lblExitStandby_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExitStandby.Click
        RecordIRSettings()
        ' This is set after RecordIRSettings has saved, so this False is not written by that save.
        gVars.UseStandbyMode = False
        frmMain.NotifyIcon1.Visible = False
        Me.Close()
        frmMain.Close()
    End Sub
    Private Sub InstantResponseForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        chkStandyEnabled.Checked = gVars.UseStandbyMode
        chkAutoRunEnabled.Checked = gVars.UseStealthMode
        ' For example, a working area whose right edge is 1920, with a 300-wide form, gives x =
        ' 1620.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - Me.Width, Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height)
    End Sub

    Private Sub chkStandyEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStandyEnabled.CheckedChanged
        ' This updates the flag immediately but does not save it.
        gVars.UseStandbyMode = chkStandyEnabled.Checked
    End Sub

    Private Sub PanelEx1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelEx1.LostFocus

    End Sub

    Private Sub RecordIRSettings()
        gVars.UseStandbyMode = chkStandyEnabled.Checked
        gVars.UseStealthMode = chkAutoRunEnabled.Checked
        SaveInstantResponseSettings()

    End Sub

    Private Sub InstantResponseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
    End Sub

    Private Sub InstantResponseForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Losing focus only hides the form, so settings changed before clicking away are not saved
        ' here.
        Me.Hide()
    End Sub
End Class
