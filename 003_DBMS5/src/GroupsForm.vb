' Shows a list of groups as a dialog that hides instead of closing and leaves the user's choice in
' its Tag, while a Tag of "Groups" set before showing lets New create and list a group.
Imports DevComponents.DotNetBar
Imports System.Drawing.Drawing2D

Public Class GroupsForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub GroupsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Uses the main form's icon so the dialog matches it.
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hiding keeps the form and its selection available afterwards.
        Me.Tag = "OK"
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Tag = "Cancel"
        Me.Hide()
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' Here Tag acts as the mode, so New does nothing unless it is "Groups".
        Select Case CStr(Me.Tag)
            Case "Groups"
                Dim sTitle As String = "", sFile As String = ""
                If GroupsObj.CreateAGroup(sTitle, sFile, False) Then
                    ' A placeholder item tagged "|New" is removed before the first real group
                    ' appears.
                    If ListView1.Items(0).Tag Is "|New" Then ListView1.Items.Clear()
                    Dim lvi As New ListViewItem
                    lvi.ImageIndex = 2
                    lvi.Text = sTitle
                    ' The item Tag holds the group's file, and its text holds the title.
                    lvi.Tag = sFile
                    ' The new group ends up as the only selected item.
                    ListView1.SelectedItems.Clear()
                    lvi.Selected = True
                    ListView1.Items.Add(lvi)
                    ListView1.Focus()
                End If
        End Select
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Double-clicking an item accepts it, the same as OK.
        Me.Tag = "OK"
        Me.Hide()
    End Sub

End Class
