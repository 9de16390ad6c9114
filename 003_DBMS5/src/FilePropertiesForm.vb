' Shows a file's name, folder, type, size, last-write time and attribute flags in a dialog, with
' the path passed in through the form's Tag. The labels and checkboxes are filled once, on the
' first activation, so the caller must set Tag before the form is shown. The OK button writes the
' checkbox states back to the file's attributes and closes the form, while the other button closes
' without changes.
Option Explicit On
Option Strict On

Imports System.IO

Public Class FilePropertiesForm
    ''' <summary>
    ''' Path read from Tag in the Activated handler; the button handler relies on it having been set
    ''' there.
    ''' </summary>
    Dim FileName As String
    ''' <summary>
    ''' Limits the fill to one time, so later activations don't overwrite checkbox edits the user
    ''' has made.
    ''' </summary>
    Dim FirstActivate As Boolean = True

    Private Sub FilePropertiesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
    End Sub

    Private Sub FilePropertiesForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If FirstActivate Then
            FirstActivate = False

            FileName = CStr(Me.Tag)
            lblFileName.Text = Path.GetFileName(FileName)
            lblLocation.Text = Path.GetDirectoryName(Path.GetFullPath(FileName))
            Dim FTypeInfo As File_Type_Info = GetFileTypeInfo(FileName)
            lblType.Text = FTypeInfo.DisplayString
            lblSize.Text = CStr(FileLen(FileName))
            lblModified.Text = CStr(File.GetLastWriteTime(FileName))
            chkReadOnly.Checked = False
            chkHidden.Checked = False
            chkArchive.Checked = False
            chkSystem.Checked = False

            ' Masking isolates one bit: attributes ReadOnly Or Archive (1 Or 32 = 33) And ReadOnly
            ' gives 1, so the box is checked.
            If (File.GetAttributes(FileName) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                chkReadOnly.Checked = True
            End If
            If (File.GetAttributes(FileName) And FileAttributes.Hidden) = FileAttributes.Hidden Then
                chkHidden.Checked = True
            End If
            If (File.GetAttributes(FileName) And FileAttributes.Archive) = FileAttributes.Archive Then
                chkArchive.Checked = True
            End If
            If (File.GetAttributes(FileName) And FileAttributes.System) = FileAttributes.System Then
                chkSystem.Checked = True
            End If
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        If chkReadOnly.Checked Then
            ' Attributes are read again before every change so that bits set or cleared by earlier
            ' lines are kept; Or sets the flag, and And Not clears only that flag.
            File.SetAttributes(FileName, File.GetAttributes(FileName) Or FileAttributes.ReadOnly)
        Else
            File.SetAttributes(FileName, File.GetAttributes(FileName) And Not FileAttributes.ReadOnly)
        End If
        If chkHidden.Checked Then
            File.SetAttributes(FileName, File.GetAttributes(FileName) Or FileAttributes.Hidden)
        Else
            File.SetAttributes(FileName, File.GetAttributes(FileName) And Not FileAttributes.Hidden)
        End If
        If chkArchive.Checked Then
            File.SetAttributes(FileName, File.GetAttributes(FileName) Or FileAttributes.Archive)
        Else
            File.SetAttributes(FileName, File.GetAttributes(FileName) And Not FileAttributes.Archive)
        End If
        If chkSystem.Checked Then
            File.SetAttributes(FileName, File.GetAttributes(FileName) Or FileAttributes.System)
        End If

        Me.Close()
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub
End Class
