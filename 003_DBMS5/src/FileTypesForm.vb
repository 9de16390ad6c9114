' Lets the user pick file types from a list and reports the result through the form's Tag, "OK" or
' "Cancel". The form hides instead of closing, so the caller can still read the choice. On its
' first activation it resets the extension mask to ".*" and has FFObj restore the selected items.
' The sort checkbox updates FFObj and rebuilds the list. Selecting the ".*" entry drops every
' other selection and is the only case that enables the mask box.
Option Strict On
Option Explicit On 

Imports System.ComponentModel

Public Class FileTypesForm
	Private HasPrinted As Boolean = False
    ''' <summary>
    ''' Stays True until the first Activated event, so checkbox changes made while the form is set
    ''' up are ignored.
    ''' </summary>
    Private InFormLoad As Boolean = True
    ''' <summary>
    ''' Guards the one-time setup in Activated and blocks click handling until that setup has run.
    ''' </summary>
    Private FormActivated As Boolean = False
	'********************************************
	'** FORM LOAD
	'********************************************
	Private Sub FileTypesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Set the forms Icon to the same Icon as frmMain
		Me.Icon = frmMain.Icon

        ' Set the form backcolor 
		Me.BackColor = FormBackgroundColor

        ' Set up the enter key as the default button
        btnOK.NotifyDefault(True)

	End Sub

	Private Sub FileTypesForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        InFormLoad = False

		Me.lstFileTypes.Focus()

        ' Activated fires each time the form regains focus, so this flag limits the mask reset and
        ' selection restore to the first time.
        If Me.FormActivated = False Then
            Me.txtExtMask.Text = ".*"
            FFObj.SetSelectedItemsInList(Me)
            Me.FormActivated = True
        End If

    End Sub

    Private Sub FileTypesForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


    End Sub


    Private Sub lstFileTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFileTypes.SelectedIndexChanged
    End Sub

	Private Sub FileTypesForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

		' DrawRectangle covers width+1 pixels, so Width-1 keeps the outer border inside the form,
		' and the second rectangle, inset by one, doubles the line.
		Dim frm As Form = CType(sender, Form)
		' Add a border around the file types list.
		e.Graphics.DrawRectangle(Pens.CornflowerBlue, lstFileTypes.Left - 1, lstFileTypes.Top - 1, lstFileTypes.Width + 2, lstFileTypes.Height + 2)

		' Add a border around the whole form.
		e.Graphics.DrawRectangle(Pens.CornflowerBlue, 0, 0, frm.Width - 1, frm.Height - 1)

		' Add another for a 3D like border effect.
		e.Graphics.DrawRectangle(Pens.CornflowerBlue, 1, 1, frm.Width - 3, frm.Height - 3)

	End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hide keeps the instance alive, so the caller can read Tag and the selections afterwards.
        Me.Tag = "OK"
        Me.Hide()
    End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Tag = "Cancel"
        Me.Hide()

    End Sub

    Private Sub chkSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSort.CheckedChanged
        If Me.InFormLoad = False Then

            If CType(sender, DevComponents.DotNetBar.Controls.CheckBoxX).Checked = True Then
                FFObj.SortFileTypes = True
                lstFileTypes.Sorted = True
                FFObj.SetSelectedItemsInList(Me)
            Else
                ' Unsorting cannot restore the original order, so the list is refilled through
                ' FFObj before the selections are reapplied.
                lstFileTypes.Sorted = False
                FFObj.SortFileTypes = False
                FFObj.FillFileTypesListFromINI(lstFileTypes)
                FFObj.SetSelectedItemsInList(Me)
            End If
        End If
    End Sub

    Private Sub lstFileTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFileTypes.Click
        If Me.FormActivated = True Then
            Dim lst As ListBox = CType(sender, ListBox)

            Try

                ' Disabled first, so the mask box ends up enabled only when ".*" is found among
                ' the selections.
                Label2.Enabled = False
                txtExtMask.Enabled = False

                If lst.SelectedItems.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To lst.SelectedItems.Count - 1
                        If CType(lst.SelectedItems(i), FileTypesItem).Ext = ".*" Then
                            ' For example, with A, ".*" and B selected, the loop reaches ".*" at
                            ' position 1, saves its list index, clears everything and reselects
                            ' just that item. Exit For is needed because the selection collection
                            ' changed.
                            Dim itemIndex As Integer = lst.SelectedIndices(i)
                            lst.ClearSelected()
                            lst.SetSelected(itemIndex, True)
                            Label2.Enabled = True
                            txtExtMask.Enabled = True
                            txtExtMask.Text = ".*"
                            txtExtMask.InvalidateNonClient()
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                HandleError(True, ex, "", "FileTypesForm.lstFileTypes_Click")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' A double-click accepts the dialog exactly as OK does.
    ''' </summary>
    Private Sub lstFileTypes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFileTypes.DoubleClick
        Me.Tag = "OK"
        Me.Hide()
    End Sub

	Private Sub FileTypesForm_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

		Select Case e.KeyCode

			Case Keys.Enter
				btnOK.PerformClick()

		End Select

	End Sub
End Class
