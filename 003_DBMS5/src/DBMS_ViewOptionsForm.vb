''' <summary>
''' Dialog for choosing either two fields (one for the path and one for the file name) or a single
''' full-path field, enabling only the controls for the chosen mode. OK checks that the needed combo
''' boxes have a selection before returning OK, and Cancel returns Cancel. Both buttons hide the
''' form rather than dispose it, so the caller can still read the selections.
''' </summary>
Public Class DBMS_ViewOptionsForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DBMS_ViewOptionsForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor
        Me.Icon = frmMain.Icon
    End Sub

    Private Sub rdoUseTwoFields_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdoUseTwoFields.CheckedChanged
        ' Checked enables the path, file-name and backslash controls and disables the full-path
        ' ones; unchecked reverses this, so only one group is usable at a time.
        If DirectCast(sender, DevComponents.DotNetBar.Controls.CheckBoxX).Checked Then
            Me.lblPath.Enabled = True
            Me.cboPath.Enabled = True
            Me.lblFileName.Enabled = True
            Me.cboFileName.Enabled = True
            Me.chkLeaveBackslash.Enabled = True
            Me.lblFullPath.Enabled = False
            Me.cboFullPath.Enabled = False
        Else
            Me.lblPath.Enabled = False
            Me.cboPath.Enabled = False
            Me.lblFileName.Enabled = False
            Me.cboFileName.Enabled = False
            Me.chkLeaveBackslash.Enabled = False
            Me.lblFullPath.Enabled = True
            Me.cboFullPath.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If Me.rdoUseTwoFields.Checked Then
            ' A SelectedIndex of -1 means nothing was picked in that box, so either empty box
            ' blocks OK.
            If Me.cboPath.SelectedIndex < 0 Or Me.cboFileName.SelectedIndex < 0 Then
                MsgBox("You must select the two fields to use for Path and FileName!") : Exit Sub
            End If
        Else
            If Me.cboFullPath.SelectedIndex < 0 Then
                MsgBox("You must select the field to use for Path and FileName!") : Exit Sub
            End If
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
