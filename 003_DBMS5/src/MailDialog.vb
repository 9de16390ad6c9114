' Lets the user pick which files go with an emailed drawing, then builds and sends the message
' through a MAPI session. The four checkboxes are loaded from stored user settings when the form
' loads, and again after the options dialog closes. The caller sets DrawingList before OK is
' clicked. OK then adds the stored To and Cc recipients, subject and body. For each listed drawing
' it adds the drawing itself, external references resolved by GetFullPathToXref, the matching
' redline file with the files it references, and the matching link file.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text

Public Class MailDialog
#Region "private varibles"
    ''' <summary>
    ''' Full paths of the drawings to attach; empty entries are skipped when the message is built.
    ''' </summary>
    Private mDrawinglist() As String
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    '================================================================
    ' Add Files To Mail
    '================================================================
    Public WriteOnly Property DrawingList() As String()
        Set(ByVal value As String())
            mDrawinglist = value
        End Set
    End Property
    Private Sub btnSetDefaults_Click(sender As Object, e As EventArgs) Handles btnSetDefaults.Click
        Dim pDlg As New OptionsDialog
        ' The "pnlMail" string reaches the options dialog only through its Tag.
        pDlg.Tag = "pnlMail"
        pDlg.ShowDialog()
        ' Reread the settings after the modal dialog closes, so the checkboxes show any defaults
        ' just saved.
        Call Me.GetSettings()
    End Sub
    Private Sub GetSettings()
        ' A stored 1 becomes -1, which converts to True under Option Strict Off; 0 gives False,
        ' and any nonzero value checks the box.
        chkDrawing.Checked = -1 * FLUser.ReadInt("MailDwg", 1)
        chkXrefs.Checked = -1 * FLUser.ReadInt("MailXrefs", 1)
        chkRedline.Checked = -1 * FLUser.ReadInt("MailRed", 1)
        chkLink.Checked = -1 * FLUser.ReadInt("MailLink", 1)
    End Sub
    Private Sub MailDialog_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

        '0BLoadForm
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor

        Call Me.GetSettings()

    End Sub
    Public Sub GetAttachments(ByVal DwgName As String)

        Try
            ' An empty name is not attached, but it still passes through the reference checks
            ' below.
            If chkDrawing.Checked Then
                If DwgName <> "" Then
                    MapiObj.AddAttachment(DwgName)
                End If
            End If
            If chkXrefs.Checked Then
                GetXrefFiles(DwgName)
                GetRasterReferences(DwgName)
            End If
            If chkRedline.Checked Then
                GetRedlineFiles(DwgName)
            End If
            If chkLink.Checked Then
                GetLinkFiles(DwgName)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GetAttachments")
        End Try

    End Sub
    Public Sub GetXrefFiles(ByVal PathName As String)

        Try
            Dim tmpstr As String
            Dim XrefCount As Long
            Dim XrefName As String
            Dim sb As StringBuilder = New StringBuilder(256)
            Dim cntr As Integer
            Dim result As Long

            ' The first call returns the reference count and puts the first name into sb; each
            ' later name comes from GetNextXrefBlock at the end of the loop.
            XrefCount = DBMS_Main.FLAPI.GetFirstXrefBlock(gChannel, PathName, sb)
            If XrefCount = 0 Then Exit Sub
            For cntr = 1 To XrefCount
                XrefName = sb.ToString
                If XrefName <> "" Then
                    ' True makes an extensionless name be searched as a .dwg file; names that
                    ' cannot be resolved to an existing file are left out.
                    tmpstr = GetFullPathToXref(XrefName, PathName, True)
                    If tmpstr <> "" Then
                        MapiObj.AddAttachment(tmpstr)
                    End If
                End If
                ' Empties the buffer before the next name is fetched into it.
                sb.Length = 0
                result = DBMS_Main.FLAPI.GetNextXrefBlock(gChannel, sb)
            Next cntr
        Catch ex As Exception
            HandleError(True, ex, "", "GetXrefFiles")
        End Try

    End Sub
    Public Sub GetRasterReferences(ByVal PathName As String)

        Try
            Dim tmpstr As String
            Dim XrefCount As Long
            Dim XrefName As String
            Dim sb As StringBuilder = New StringBuilder(256)
            Dim cntr As Integer
            Dim result As Long

            ' Same first/next walk as GetXrefFiles, but over raster references.
            XrefCount = DBMS_Main.FLAPI.GetFirstRasterReference(gChannel, PathName, sb)
            If XrefCount = 0 Then Exit Sub
            For cntr = 1 To XrefCount
                XrefName = sb.ToString
                If XrefName <> "" Then
                    ' False keeps raster names without an extension as they are, with no .dwg
                    ' added.
                    tmpstr = GetFullPathToXref(XrefName, PathName, False)
                    If tmpstr <> "" Then
                        MapiObj.AddAttachment(tmpstr)

                    End If
                End If
                sb.Length = 0
                result = DBMS_Main.FLAPI.GetNextRasterReference(gChannel, sb)
            Next cntr
        Catch ex As Exception
            HandleError(True, ex, "", "GetRasterReferences")
        End Try

    End Sub
    ''' <summary>
    ''' Returns an existing full path for a reference, or "" if none is found or an error occurs.
    ''' The search order is: the name as given (only if it contains a backslash), then each
    ''' configured reference folder in order, then the drawing's own folder.
    ''' </summary>
    Public Function GetFullPathToXref(ByVal XrefName As String, ByVal DwgName As String, Optional ByVal IsXrefBlock As Boolean = True) As String

        Try
            Dim FileName As String
            Dim tmpstr As String
            Dim XrefFolders As String
            Dim FileList() As String
            Dim i As Integer

            'Strip off name and everything before it towards left of "="
            XrefName = XrefName.Substring(XrefName.IndexOf("=") + 1)

            If InStr(1, XrefName, "\") Then
                If File.Exists(XrefName) Then
                    Return XrefName
                End If
            End If
            ' From here only the bare file name is searched for, so any relative folder in the
            ' reference is dropped.
            FileName = Path.GetFileName(XrefName)

            'see if it has a filetype
            If InStr(1, FileName, ".") = 0 Then
                If IsXrefBlock = True Then FileName = FileName & ".dwg"
            End If

            XrefFolders = FLUser.ReadString("ExRefPath", "")
            If XrefFolders <> "" Then

                ' Folders are separated by semicolons and searched left to right, and the first
                ' hit wins. A trailing ";" yields an empty entry, which is tried as "\" plus the
                ' file name.
                FileList = XrefFolders.Split(";"c)
                For i = 0 To UBound(FileList)
                    tmpstr = FileList(i)
                    If Not tmpstr.EndsWith("\") Then tmpstr = tmpstr & "\"
                    If File.Exists(tmpstr & FileName) = True Then
                        Return (tmpstr & FileName)
                    End If
                Next
            End If

            'If still in this procedure, file wasn't found. Check Curent Dwg Folder
            tmpstr = Path.GetDirectoryName(DwgName)
            If Not tmpstr.EndsWith("\") Then tmpstr = tmpstr & "\"

            If File.Exists(tmpstr & FileName) = True Then
                Return (tmpstr & FileName)
            End If

            'If we're here, we didn't find it
            Return ("")
        Catch ex As Exception
            HandleError(True, ex, "", "GetFullPathToXref")
            Return ("")
        End Try

    End Function
    Public Sub GetRedlineFiles(ByVal CurFileName As String)

        'get any files associated with the drawing as an redline

        Try
            Dim RedPath As String
            Dim FileName As String
            Dim FullName As String
            Dim tmpstr As String
            Dim iCount As Long
            Dim cntr As Integer
            Dim sb As StringBuilder

            ' A nonzero RedPathSet means redline files live in the configured folder; otherwise
            ' they sit beside the drawing.
            If FLUser.ReadInt("RedPathSet", 0) <> 0 Then
                RedPath = FLUser.ReadString("RedPath", "")
            Else
                RedPath = Path.GetDirectoryName(CurFileName)
            End If

            If Not RedPath.EndsWith("\") Then RedPath = RedPath & "\"

            ' The redline file shares the drawing's base name, so "C:\p\a.dwg" looks for "a.red"
            ' in the chosen folder.
            FileName = System.IO.Path.GetFileNameWithoutExtension(CurFileName) & ".red"
            FullName = RedPath & FileName

            If Dir(FullName) <> "" Then
                MapiObj.AddAttachment(FullName)
                sb = New StringBuilder(256)
                ' The references are read from the redline file itself, and only once that file is
                ' known to exist.
                iCount = DBMS_Main.FLAPI.GetFirstRedlineReference(gChannel, FullName, sb)
                For cntr = 1 To iCount
                    tmpstr = sb.ToString
                    ' The comparison ignores case, so the redline file is not attached a second
                    ' time. Only references that exist on disk are added.
                    If tmpstr <> "" And UCase(tmpstr) <> UCase(FullName) Then
                        If Dir(tmpstr) <> "" Then
                            MapiObj.AddAttachment(tmpstr)
                        End If
                    End If
                    sb.Length = 0
                    ' The For bound was fixed when the loop started, so assigning to iCount here
                    ' does not change how many times it runs.
                    iCount = DBMS_Main.FLAPI.GetNextRedlineReference(gChannel, sb)
                Next cntr
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GetRedlineFiles")
        End Try

    End Sub
    Public Sub GetLinkFiles(ByVal CurFileName As String)

        Try
            Dim RedPath As String
            Dim FullName As String

            If FLUser.ReadInt("LinkPathSet", 0) <> 0 Then
                RedPath = FLUser.ReadString("LinkPath", "")
            Else
                RedPath = Path.GetDirectoryName(CurFileName)
            End If

            If Not RedPath.EndsWith("\") Then RedPath = RedPath & "\"

            ' Same folder rule as the redline file, with the configured link folder and the ".fll"
            ' extension.
            FullName = RedPath & System.IO.Path.GetFileNameWithoutExtension(CurFileName) & ".fll"

            If Dir(FullName) <> "" Then
                MapiObj.AddAttachment(FullName)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GetLinkFiles")
        End Try

    End Sub
    Public Sub GetRecipients()

        Try
            Dim sRecips As String
            Dim sAddresses() As String
            Dim iRecips As Integer

            ' Recipients are semicolon-separated lists, and empty entries are skipped, so
            ' "a@x;;b@x;" adds two To recipients. Each address is passed as both the display name
            ' and the address.
            sRecips = FLUser.ReadString("MailTo", "")
            If sRecips <> "" Then
                sAddresses = sRecips.Split(";"c)
                For iRecips = 0 To UBound(sAddresses)
                    If sAddresses(iRecips) <> "" Then
                        MapiObj.AddRecipient(sAddresses(iRecips), sAddresses(iRecips), MAPI.howTo.MAPI_TO)
                    End If
                Next
            End If

            sRecips = FLUser.ReadString("MailCc", "")
            If sRecips <> "" Then
                sAddresses = sRecips.Split(";"c)
                For iRecips = 0 To UBound(sAddresses)
                    If sAddresses(iRecips) <> "" Then
                        MapiObj.AddRecipient(sAddresses(iRecips), sAddresses(iRecips), MAPI.howTo.MAPI_CC)
                    End If
                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GetRecipients")
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Hide, rather than Close, leaves the form instance undisposed.
        Me.Hide()

    End Sub

    '================================================================
    'Click OK to email current drawing only
    '================================================================
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Hides the dialog before the mail steps run.
        Me.Hide()

        '2 - Begin Mapi session and send messages

        MapiObj.BeginSession()

        GetRecipients()
        MapiObj.Subject = FLUser.ReadString("MailSubj", "")
        MapiObj.MessageBodyText = DecodeReturns(FLUser.ReadString("MailNote", ""))
        ' All drawings go into one message, which is sent once after every attachment has been
        ' added.
        For x As Integer = 0 To UBound(mDrawinglist)
            If mDrawinglist(x) <> "" Then GetAttachments(mDrawinglist(x))
        Next x
        MapiObj.SendMessage(False)

    End Sub

End Class
