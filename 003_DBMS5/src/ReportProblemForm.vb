' Builds a problem report from the subject and description the user types, then either saves it to
' a file the user picks or mails it with log files attached. Both buttons check the two fields the
' same way and then call CreateProblemReportFile. That function starts the file with
' FLAPI.WriteProblemReport. Only when that call returns 1 does it append network permissions
' (network installs only), version and serial data, stored user settings and current database
' state. Each caller first deletes any file already at the target path, because the appended
' sections would otherwise pile onto an old report.
Imports Microsoft.VisualBasic
Imports System.IO

''' <summary>
''' Keeps no fields of its own; each save or send rebuilds the report from the current text boxes,
''' so repeated use never mixes old and new data.
''' </summary>
Public Class ReportProblemForm

    Private Sub ReportProblemForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The header says configuration details are added automatically; they come from the
        ' sections CreateProblemReportFile appends after the user's text.
        lblHeader.Text = "Use the form below to create, and optionally email, a problem report to Dordevel Software technical support.  FastLook version and configuration information will be automatically included in the report."

        ' Takes the main window's icon and the program-wide background color so the dialog looks
        ' like the rest of the application.
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor

    End Sub

    ''' <summary>
    ''' Saves the report to a path the user chooses. The form is hidden afterwards whether the user
    ''' saved, cancelled the dialog or hit an error.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'make sure the fields are not blank.
        If txtSubject.Text = "" Then
            ' Both fields must be non-empty before any file work starts. A subject made only of
            ' spaces still passes this check.
            MsgboxA("You must fill in the Problem Subject!")
            Exit Sub
        ElseIf Me.txtDesc.Text = "" Then
            MsgboxA("You must fill in the Problem Description!")
            Exit Sub
        End If

        Dim f As New SaveFileDialog
        Dim FileName As String
        Dim Result As Integer

        ' Suggests the program's temp folder and the same file name the email path uses, so by
        ' default a save overwrites the last emailed report.
        f.InitialDirectory = gVars.FL_TempPath & "\"
        f.FileName = "fldb_prob.txt"
        f.filter = "*.txt|*.txt"
        f.filterindex = 0

        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            FileName = f.FileName
            If IO.File.Exists(FileName) = True Then IO.File.Delete(FileName) 'remove old file so sections are not appended to it
            ' Any return other than 1 counts as failure, including -99 from an exception and any
            ' non-1 code from the report writer.
            Result = CreateProblemReportFile(FileName, txtSubject.Text, txtDesc.Text)
            If Result <> 1 Then
                HandleError(True, Nothing, "Could not create the debug file!", "ReportProblemForm.btnSave_Click")
            Else
                MsgboxA("The Report has been saved.")
            End If
        End If
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Hides rather than closes the form, so the instance and its typed text stay available if the
    ''' form is shown again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Writes the report to a fixed temp path and mails it with log files attached. If the mail
    ''' session cannot start, nothing is sent and no message is shown.
    ''' </summary>
    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        'make sure the fields are not blank.
        If txtSubject.Text = "" Then
            MsgboxA("You must fill in the Problem Subject!")
            Exit Sub
        ElseIf Me.txtDesc.Text = "" Then
            MsgboxA("You must fill in the Problem Description!")
            Exit Sub
        End If

        ' Hidden before the work begins, so the form is already gone when a write failure message
        ' appears.
        Me.Hide()

        Try

            Dim FileName As String
            Dim Result As Integer
            Dim z As MAPI
            Dim FName As String
            Dim FileList As String()
            Dim FLogName As String

            ' A fixed name in the temp folder, replaced on every send so the attachment holds only
            ' this report.
            FileName = gVars.FL_TempPath & "\fldb_prob.txt"

            If IO.File.Exists(FileName) = True Then IO.File.Delete(FileName) 'remove old file so we don't create a huge one

            Result = CreateProblemReportFile(FileName, txtSubject.Text, txtDesc.Text)
            If Result <> 1 Then
                MsgboxA("Could not write the debug file!")
                ' Leaves the Try block early; no mail session is opened when the report could not
                ' be written.
                Exit Sub
            End If

            'Next make a MAPI object
            z = New MAPI(frmMain.Handle.ToInt32)
            'and use the mail session.
            If z.BeginSession = True Then
                'Send the file that we just made 
                z.AddRecipient("support@bellanex.com", "", MAPI.howTo.MAPI_TO)
                ' The report file is attached first, ahead of any log files.
                z.AddAttachment(FileName)

                'Add all files in the Log Folder
                If IO.Directory.Exists(gVars.LogFolder) Then

                    ' Every .log file in the general log folder is attached, with no filter on
                    ' name or size.
                    FileList = IO.Directory.GetFiles(gVars.LogFolder, "*.log")
                    For Each FName In FileList
                        z.AddAttachment(FName)
                    Next
                End If

                'and the extra FLDB logfiles
                If IO.Directory.Exists(gDB.FastLookAppSettingsFolder & "logs") Then
                    ' The folder path is joined to "logs" with no separator, so this relies on the
                    ' settings folder value ending in a path separator.
                    FileList = IO.Directory.GetFiles(gDB.FastLookAppSettingsFolder & "logs", "*.log")
                    For Each FName In FileList
                        ' Names are lowercased before comparing, so "FLEngineDebug.log" and
                        ' "flenginedebug.log" both match. Only these four logs from this folder
                        ' are attached.
                        FLogName = LCase(IO.Path.GetFileName(FName))
                        If FLogName = "flenginedebug.log" OrElse FLogName = "flprintdll.log" _
                        OrElse FLogName = "flprintdebug.log" OrElse FLogName = "flclientdebug.log" Then
                            z.AddAttachment(FName)
                        End If
                    Next
                End If

                z.Subject = txtSubject.Text
                z.MessageBodyText = txtDesc.Text
                ' Subject and body are set last, after all attachments, just before the message
                ' goes out.
                z.SendMessage(False)
            End If
        Catch ex As Exception
            ' Any exception from writing, the mail session or the file listing ends here, and the
            ' user gets no success message.
            HandleError(True, ex, "", "ReportProblemForm.btnEmail_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the report in order: the external writer creates the base file, then sections are
    ''' appended through one stream, which the Finally block closes on every exit path.
    ''' </summary>
    Private Function CreateProblemReportFile(ByVal FileName As String, ByVal Subject As String, ByVal Desc As String) As Integer
        '---------------------------------------------------------------------------------
        ' Procedure	:	 	CreateProblemReportFile
        ' Purpose	:	 	Creates a report file from the data given.
        ' Inputs		:   Filename, Subject, Desc (what the user enters in the form)
        ' Results	:	 	Returns 1 if OK.  -99 if not.
        '---------------------------------------------------------------------------------
        Dim Result As Integer
        Dim f As FileStream
        Dim sr As StreamWriter
        Dim s As String
        Try

            ' The Finally block tests these for Nothing, so they must start unset in case the
            ' report writer or the first open throws.
            f = Nothing
            sr = Nothing
            ' If this does not return 1, nothing is appended and its code is passed straight back
            ' to the caller.
            Result = FLAPI.WriteProblemReport(gChannel, FileName, Subject, Desc)

            If Result = 1 Then
                'success. append this program's info
                Dim i As Integer

                Dim HasRightInt As Integer
                If gVars.IsNetwork Then
                    f = New FileStream(FileName, FileMode.Append)
                    sr = New System.IO.StreamWriter(f, LogEncodingType)
                    s = vbCrLf & "------------------ Network Permissions ------------------*" & vbCrLf & vbCrLf
                    s = s & "UserName: " & gVars.UserName & vbCrLf & vbCrLf
                    ' Checks rights 1 through 24 and writes each result as an integer under its
                    ' label. For example, i = 3 writes "PrintOK = " followed by HasRight(3).
                    For i = 1 To 24
                        HasRightInt = FLAPI.HasRight(i)
                        Select Case i
                            Case 1
                                s = s & "ConfigOK = " & HasRightInt.ToString & vbCrLf
                            Case 2
                                s = s & "RedPrefOK = " & HasRightInt.ToString & vbCrLf
                            Case 3
                                s = s & "PrintOK = " & HasRightInt.ToString & vbCrLf
                            Case 4
                                s = s & "ExportOK = " & HasRightInt.ToString & vbCrLf
                            Case 5
                                s = s & "LaunchOK = " & HasRightInt.ToString & vbCrLf
                            Case 6
                                s = s & "DeleteFileOK = " & HasRightInt.ToString & vbCrLf
                            Case 7
                                s = s & "RenameFileOK = " & HasRightInt.ToString & vbCrLf
                            Case 8
                                s = s & "CopyFileOK = " & HasRightInt.ToString & vbCrLf
                            Case 9
                                s = s & "DeleteLinkOK = " & HasRightInt.ToString & vbCrLf
                            Case 10
                                s = s & "DeleteRedOK = " & HasRightInt.ToString & vbCrLf
                            Case 11
                                s = s & "MakeLinkOK = " & HasRightInt.ToString & vbCrLf
                            Case 12
                                s = s & "MakeRedOK = " & HasRightInt.ToString & vbCrLf
                            Case 13
                                s = s & "ViewLinkOK = " & HasRightInt.ToString & vbCrLf
                            Case 14
                                s = s & "ViewRedOK = " & HasRightInt.ToString & vbCrLf
                            Case 15
                                s = s & "LayerConfigOK = " & HasRightInt.ToString & vbCrLf
                            Case 16
                                s = s & "CopyClipOK = " & HasRightInt.ToString & vbCrLf
                            Case 17
                                s = s & "RedGlobalPrefOK = " & HasRightInt.ToString & vbCrLf
                            Case 18
                                s = s & "LayerManipulateOK = " & HasRightInt.ToString & vbCrLf
                            Case 19
                                s = s & "DBMS_IsAdmin = " & HasRightInt.ToString & vbCrLf
                            Case 20
                                s = s & "DBMS_HasEditPermission = " & HasRightInt.ToString & vbCrLf
                            Case 21
                                s = s & "DBMS_ViewOnlyPermission = " & HasRightInt.ToString & vbCrLf
                            Case 22
                                s = s & "GroupsOK = " & HasRightInt.ToString & vbCrLf
                            Case 23
                                s = s & "EmailOK = " & HasRightInt.ToString & vbCrLf
                            Case 24
                                s = s & "CreateCatalogOK = " & HasRightInt.ToString & vbCrLf
                        End Select
                    Next
                    ' The whole permissions block goes out in one write, and WriteLine adds a
                    ' final line break.
                    sr.WriteLine(s)
                End If

                ' On network installs the stream opened for the permissions block is reused here.
                ' On single-user installs this is where the file is first opened for appending.
                If f Is Nothing Then
                    f = New FileStream(FileName, FileMode.Append)
                    sr = New System.IO.StreamWriter(f, LogEncodingType)
                End If

                If gVars.IsNetwork Then
                    s = vbCrLf & vbCrLf & "----------------- FLDBMS NETWORK VERSION ----------------------" & vbCrLf
                Else
                    s = vbCrLf & vbCrLf & "----------------- FLDBMS SINGLE USER VERSION ----------------------" & vbCrLf
                End If
                s = s & "EXE Version: " & Application.ProductVersion & vbCrLf
                s = s & "DBMS Serial Number: " & FLDBData.SerialNumber.ToString & vbCrLf & vbCrLf
                s = s & "----------------- FLDB INI Values ----------------------" & vbCrLf
                s = s & "[FLDB5]" & vbCrLf
                ' The default is empty, so a setting missing from the user file shows as "Name="
                ' with nothing after it.
                s = s & "PromptForAdd=" & fldbUser.ReadString("PromptForAdd", "") & vbCrLf
                s = s & "FieldFontName=" & fldbUser.ReadString("FieldFontName", "") & vbCrLf
                s = s & "FieldFontSize=" & fldbUser.ReadString("FieldFontSize", "") & vbCrLf
                s = s & "MaxDisplayLines=" & fldbUser.ReadString("MaxDisplayLines", "") & vbCrLf
                s = s & "AutoView=" & fldbUser.ReadString("AutoView", "") & vbCrLf
                s = s & "DateFormat=" & fldbUser.ReadString("DateFormat", "") & vbCrLf
                s = s & "DataTableAutoHide=" & fldbUser.ReadString("DataTableAutoHide", "") & vbCrLf
                s = s & "UserTableHeight=" & fldbUser.ReadString("UserTableHeight", "") & vbCrLf
                s = s & "LastTabName=" & fldbUser.ReadString("LastTabName", "") & vbCrLf
                s = s & "UseDefaultDB=" & fldbUser.ReadString("UseDefaultDB", "") & vbCrLf
                s = s & "DefaultTable=" & fldbUser.ReadString("DefaultTable", "") & vbCrLf
                s = s & "DefaultDBPath=" & fldbUser.ReadString("DefaultDBPath", "") & vbCrLf
                s = s & "DefaultSort=" & fldbUser.ReadString("DefaultSort", "") & vbCrLf
                s = s & "DefaultDBType=" & fldbUser.ReadString("DefaultDBType", "") & vbCrLf
                s = s & "DefaultSQL=" & fldbUser.ReadString("DefaultSQL", "") & vbCrLf
                sr.WriteLine(s)

                s = vbCrLf & vbCrLf & "----------------- FLDB VARS ----------------------" & vbCrLf
                s = s & "AutoView = " & CStr(gDB.AutoView) & vbCrLf
                s = s & "CurDataBaseType = " & gDB.CurDataBaseType.ToString & vbCrLf
                ' The current tab can be unset. The line is still written with an empty value
                ' instead of reading Name from Nothing.
                If gDB.CurDataTab Is Nothing Then
                    s = s & "CurDataTab = " & vbCrLf
                Else
                    s = s & "CurDataTab = " & gDB.CurDataTab.Name & vbCrLf
                End If
                s = s & "DateFormat = " & gDB.DateFormat & vbCrLf
                s = s & "DefaultDB = " & gDB.DefaultDB & vbCrLf
                s = s & "DataFileOpen = " & gDB.DataFileOpen.ToString & vbCrLf
                s = s & "FieldFontName = " & gDB.FieldFontName & vbCrLf
                s = s & "FieldFontSize = " & gDB.FieldFontSize.ToString & vbCrLf
                s = s & "HasEditPermission = " & gDB.HasEditPermission.ToString & vbCrLf
                s = s & "InEditMode = " & gDB.InEditMode.ToString & vbCrLf
                s = s & "IsAdmin = " & gDB.IsAdmin.ToString & vbCrLf
                s = s & "LastTabName = " & gDB.LastTabName & vbCrLf
                s = s & "LookUpDBTemplate = " & gDB.LookUpDBTemplate & vbCrLf
                s = s & "MaxDisplayLines = " & gDB.MaxDisplayLines.ToString & vbCrLf
                s = s & "PromptForAdd = " & gDB.PromptForAdd.ToString & vbCrLf
                s = s & "SettingsFile = " & gDB.SettingsFile & vbCrLf
                s = s & "UserSettingsDBName = " & gDB.UserSettingsDBName & vbCrLf
                s = s & "UserSettingsDBTemplate = " & gDB.UserSettingsDBTemplate & vbCrLf
                s = s & "Version = " & gDB.Version.ToString & vbCrLf
                s = s & "FLEnginePath = " & gDB.FastLookFolder & vbCrLf
                sr.WriteLine(s)

            End If

            ' Returns the report writer's code, which is 1 whenever the appended sections were
            ' written.
            Return Result

        Catch ex As Exception
            HandleError(True, ex, "", "CreateProblemReportFile")
            ' Tells callers the failure came from this function, not the report writer. The
            ' Finally block still closes any open stream.
            Return -99

        Finally
            ' The writer is closed before the underlying stream so its buffered text is flushed to
            ' the file first.
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If f IsNot Nothing Then
                f.Close()
            End If
        End Try

    End Function


    Private Sub ReportProblemForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Puts the cursor in the subject box each time the form becomes active, including when a
        ' hidden form is shown again.
        Me.txtSubject.Focus()
    End Sub
End Class
