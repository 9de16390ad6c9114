' Shows a small modal dialog with three buttons that lets the user run a local maintenance program
' or open the problem-report form. The update button first asks a remote server whether the user
' has a subscription: one fixed page names the update site, a second request sends the serial
' number, version and product type, and the reply is scanned for bracketed NAME=value tags. The
' result code chooses between launching the maintenance program and adding a note to the header
' label. The form and label are module fields shared by the handlers, so ReportAProblem must build
' and assign them before any click can arrive.
Option Strict On
Option Explicit On

Imports DevComponents.DotNetBar

Module ReportProblems

    ''' <summary>
    ''' Assigned in ReportAProblem from CreateForm's result; every click handler hides this form, so
    ''' the handlers only work while a dialog built by ReportAProblem exists.
    ''' </summary>
    Private thisForm As Form
    Private WithEvents btnUpdates As ButtonX
    Private WithEvents btnReport As ButtonX
    Private WithEvents btnCancel As ButtonX
    ''' <summary>
    ''' Created in CreateForm; HasSubscription and btnUpdates_Click replace or extend its text to
    ''' report the status of the subscription check.
    ''' </summary>
    Private lblHeader As Label

    ''' <summary>
    ''' Joined as InitialHTTPSite &amp; "/" &amp; InitialPage in GetUpdateSiteInfo to fetch the page
    ''' whose UPDPAGE tag names the real update site.
    ''' </summary>
    Private InitialHTTPSite As String = "www.brightfield.example"
    Private InitialPage As String = "Productupdate.htm"

    ''' <summary>
    ''' Builds a new form and new buttons on each call; ShowDialog blocks until a handler hides the
    ''' form, because hiding a modal form ends its dialog loop, and the form is then closed.
    ''' </summary>
    Public Sub ReportAProblem()

        thisForm = CreateForm()
        thisForm.ShowDialog()
        thisForm.Close()

    End Sub

    ''' <summary>
    ''' Lays out the three buttons left to right with a 20-pixel gap and sizes the form around them:
    ''' with width 130, the Left values come out as 25, 175 and 325.
    ''' </summary>
    Private Function CreateForm() As Form
        ' This local hides the module field of the same name; the field only gets this form when
        ' ReportAProblem stores the return value.
        Dim thisForm As New Form

        Dim iTop As Integer = 100, iLeft As Integer = 25, iWidth As Integer = 130, iHeight As Integer = 40

        btnUpdates = New ButtonX
        With btnUpdates
            .Text = "Check for Updates..."
            .Top = iTop
            .Left = iLeft
            .Height = iHeight
            .Width = iWidth
            thisForm.Controls.Add(btnUpdates)
            ' The handlers are attached with AddHandler, not with Handles clauses, so every new
            ' button is wired here.
            AddHandler btnUpdates.Click, AddressOf btnUpdates_Click
        End With
        ' Moves the next button one button width plus the 20-pixel gap to the right.
        iLeft = iLeft + iWidth + 20

        btnReport = New ButtonX
        With btnReport
            .Text = "Updates Didn't Help..."
            .Top = iTop
            .Left = iLeft
            .Height = iHeight
            .Width = iWidth
            thisForm.Controls.Add(btnReport)
            AddHandler btnReport.Click, AddressOf btnReport_Click
        End With
        iLeft = iLeft + iWidth + 20

        btnCancel = New ButtonX
        With btnCancel
            .Text = "Cancel"
            .Top = iTop
            .Left = iLeft
            .Height = iHeight
            .Width = iWidth
            thisForm.Controls.Add(btnCancel)
            AddHandler btnCancel.Click, AddressOf btnCancel_Click
        End With

        ' iLeft is now the last button's Left, so the client size is 325 + 130 + 30 = 485 wide and
        ' 100 + 40 + 10 = 150 high.
        thisForm.ClientSize = New System.Drawing.Size(iLeft + iWidth + 30, iTop + iHeight + 10)

        thisForm.Text = "Check for Updates"
        thisForm.BackColor = FormBackgroundColor
        thisForm.Icon = frmMain.Icon
        thisForm.MaximizeBox = False
        thisForm.MinimizeBox = False
        thisForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen

        lblHeader = New Label
        With lblHeader
            .Text = "Before reporting a problem, please update your copy of FastLook with the latest DLL's from the Brightfield website.  Many times this will fix your problem."
            .Left = 15
            .Top = 10
            ' Centres the label with equal margins: 485 - 15 * 2 = 455 wide, and 100 - 10 * 2 = 80
            ' high, so it ends above the buttons at iTop.
            .Width = thisForm.ClientSize.Width - .Left * 2
            .Height = iTop - .Top * 2

        End With
        thisForm.Controls.Add(lblHeader)

        Return thisForm

    End Function

    ''' <summary>
    ''' Calls HasSubscription and launches the maintenance program for code 1 and for every code
    ''' except 0; code 0 instead extends the header note and disables this button.
    ''' </summary>
    Private Sub btnUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim MsgStr As String = ""
        Dim NeedToLaunchEXE As Boolean

        Dim HasSub As Integer = HasSubscription()
        DebugOutput("HasSubscription returned: " & CStr(HasSub))

        ' HasSubscription may already have replaced lblHeader.Text, so the Case 0 text is added
        ' after whatever message the server sent.
        Select Case HasSub
            Case 1
                DebugOutput("btnUpdates_Click: Has Subscription - launch maintenance")
                NeedToLaunchEXE = True

            Case 0
                DebugOutput("btnUpdates_Click: does not have subscription")
                MsgStr &= ControlChars.NewLine & ControlChars.NewLine & "You may still use the 'Updates Didn't Help' button to report your issue and we will address it as soon as we can."

                lblHeader.Text = lblHeader.Text & MsgStr
                btnUpdates.Enabled = False

            ' Covers every negative failure code and any other server error number, so the program
            ' is still launched when the check could not be finished.
            Case Else
                DebugOutput("btnUpdates_Click: Failed to connect - launching exe anyway")
                NeedToLaunchEXE = True
        End Select

        If NeedToLaunchEXE Then
            DebugOutput("NeedToLaunchEXE = true")

            Dim UpdateEXE As String
            Dim UpdateArgs As String

            ' The maintenance program must sit in the application folder; the "ADMIN" argument is
            ' passed unchanged when it is started.
            UpdateEXE = gVars.AppPath & "\fl_maint.exe"

            If System.IO.File.Exists(UpdateEXE) Then
                DebugOutput("btnUpdates_Click: Found maint exe and launching now")
                ' Hiding the modal form ends ShowDialog in ReportAProblem before the external
                ' process starts.
                thisForm.Hide()
                System.Diagnostics.Process.Start(UpdateEXE, "ADMIN")
            Else
                MsgboxA("Could not find the Maintenance Utility!")
                DebugOutput("btnUpdates_Click: Could not find the Maintenance Utility!")

                ' Sets rather than appends to MsgStr, because in this branch it is still empty.
                MsgStr = "You may still use the 'Updates Didn't Help' button to report your issue and we will address it as soon as we can."

                lblHeader.Text = lblHeader.Text & MsgStr
                btnUpdates.Enabled = False

                Exit Sub
            End If
        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Shows the report form modally and disposes it, then hides this dialog so that ReportAProblem
    ''' returns.
    ''' </summary>
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim sform As New ReportProblemForm
        sform.ShowDialog()
        sform.Dispose()
        thisForm.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets the result before hiding, so the dialog ends with Cancel.
        thisForm.DialogResult = DialogResult.Cancel
        thisForm.Hide()
    End Sub

    ''' <summary>
    ''' Returns 1 only when the reply from the update site contains a VLIST tag. Without one, it
    ''' reads the ERROR tag: server codes -4, -3 and -1 give 0, and any other number is returned as
    ''' it is. Errors also show a message box and rewrite lblHeader, so CreateForm must have run
    ''' first.
    ''' </summary>
    Private Function HasSubscription() As Integer

        'Checks the remote site whether the selected product is on the versions list for this site.  Returns one of these codes:
        'NOTES:	1 = Valid subscription
        '		0 = Not a subscriber
        '		-100 = error returned without a message
        '		-101 = could not retrieve data from the server
        '		-102 = could not get the update site
        '		-999 = Local error or Unknown sw error
        '		else server error #


        Dim Data As String
        Dim Major As Integer
        Dim Minor As Integer
        Dim Bldg As Integer
        Dim KeyVerStr As String
        Dim Url As String
        Dim SubStr As String
        Dim RetVal As Integer
        Dim ProductStr As String

        Dim VLString As String
        Dim VLInfo As String()
        Dim SearchStr As String
        Dim tErrorStr As String = ""
        Dim tErrorNo As Integer


        DebugOutput("in HasSubscription")
        'get info from SASS - the site to connect to and get updates
        Url = ""
        VLString = ""
        Try
            If GetUpdateSiteInfo(Url) = True Then
                DebugOutput("after GetUpdateSiteInfo")

                ' No network users gives the single-user product name; otherwise NetworkCountType
                ' 1 selects the distributed network name.
                If FLData.NetUserCount = 0 Then
                    ProductStr = "FLSingle"
                ElseIf FLData.NetworkCountType = 1 Then
                    ProductStr = "FLDistNetwork"
                Else
                    ProductStr = "FLNetwork"
                End If

                ' The query sends the serial number, the program version, the product name and the
                ' professional flag as name=value pairs.
                Data = "SN=" & FLData.SerialNumber.ToString & "&V=" & gVars.Version.ToString & "&P=" & ProductStr & "&Pro=" & FLData.IsFLProfessional.ToString
                If EasyHttp.Send(Url, VLString, Data, EasyHttp.HTTPMethod.HTTP_GET, "") = True Then
                    'user is a member if this page is found and returned
                    DebugOutput("HasSubscription: Got update page")
                    'But to be really sure, look for a version list.  No version list = bailed on verification
                    SearchStr = GetPageTag("VLIST", VLString)
                    If SearchStr = "" Then
                        'check for error from server
                        Call GetStandardErrorInfo(VLString, tErrorNo, tErrorStr)
                        ' An empty text covers two cases: no ERROR tag at all, and a tag holding
                        ' only a number such as "<ERROR=12>". Both fall back to the page title and
                        ' return -100.
                        If tErrorStr = "" Then
                            'Error returned without a message -- Get the usual error string from the call
                            tErrorStr = GetErrorFromPage(VLString)
                            MsgBox(tErrorStr, MsgBoxStyle.Critical, gVars.AppTitle)
                            HandleError(False, Nothing, tErrorStr, "HasSubscription")
                            lblHeader.Text = tErrorStr
                            retval = -100
                        Else
                            Select Case tErrorNo
                                Case -4, -3, -1
                                    'Not an actual Subscriber
                                    lblHeader.Text = tErrorStr
                                    DebugOutput("HasSubscription: Not a member")
                                    retval = 0
                                ' This branch also takes tErrorNo = 0 when the tag held only text,
                                ' so that case returns 0 as well, the same as a non-subscriber.
                                Case Else
                                    'Some other unhandled error
                                    tErrorStr = "Could not retrieve data from the server! (error No: " & CStr(tErrorNo) & ControlChars.NewLine & ControlChars.NewLine & _
                                                "Please try again later."
                                    MsgBox(tErrorStr, MsgBoxStyle.Critical, gVars.AppTitle)
                                    HandleError(False, Nothing, tErrorStr, "HasSubscription")
                                    lblHeader.Text = tErrorStr
                                    retval = tErrorNo
                            End Select
                        End If
                    Else
                        retval = 1
                    End If
                Else
                    tErrorStr = "Could not retrieve data from the server!" & ControlChars.NewLine & ControlChars.NewLine & _
                                "Please try again later."
                    MsgBox(tErrorStr, MsgBoxStyle.Critical, gVars.AppTitle)
                    HandleError(False, Nothing, tErrorStr, "HasSubscription")
                    lblHeader.Text = tErrorStr
                    retval = -101
                End If
            Else
                DebugOutput("GetUpdateSiteInfo failed")
                ' GetUpdateSiteInfo has already reported its own error, so no message box is shown
                ' here.
                retval = -102
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "HasSubscription")
            ' Any exception in the steps above is reported with its details and turns into -999.
            retval = -999
        End Try

        Return retval


    End Function

    ''' <summary>
    ''' Parses the ERROR tag as "number|text". For "-3|Expired" the result is ErrorNo -3 and
    ''' ErrorStr "Expired". Plain "Oops" gives text only and ErrorNo 0, and "12" gives number only.
    ''' With three or more parts the text is not used, so "a|b|c" keeps only "a".
    ''' </summary>
    Private Sub GetStandardErrorInfo(ByVal PageContent As String, ByRef ErrorNo As Integer, ByRef ErrorStr As String)
        Dim ErrorBuff As String
        Dim ErrorSplit() As String
        Dim tStr As String = "", numStr As String
        ErrorNo = 0
        ErrorStr = ""
        ErrorBuff = GetPageTag("ERROR", PageContent)
        If ErrorBuff <> "" Then
            ErrorSplit = ErrorBuff.Split("|"c)

            If ErrorSplit.Length > 0 Then
                tStr = ErrorSplit(0)
                If ErrorSplit.Length = 2 Then
                    ErrorStr = ErrorSplit(1)
                End If
            End If
            ' A non-numeric first part becomes the message only when no second part supplied one;
            ' in every other non-empty case the first part is read as the error number.
            If tStr <> "" And Not IsNumeric(tStr) And ErrorStr = "" Then
                ErrorStr = tStr
            ElseIf tStr <> "" Then
                ErrorNo = CInt(Val(tStr))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the characters between "&lt;title&gt;" (found case-insensitively) and the next
    ''' "&lt;". When the word "Error" occurs, only the trimmed text after it is kept. Returns ""
    ''' when no title exists.
    ''' </summary>
    Private Function GetErrorFromPage(ByVal Pagebuffer As String) As String

        'returns the title tag from a returned http page.  Usually this will contain a http error,
        'but sometimes a more specific error returned by dot net.

        Dim tErrorStr As String = "", ErrorStr As String = ""
        Dim StartPos As Integer, I As Integer, TempStr As String


        StartPos = InStr(1, Pagebuffer, "<title>", vbTextCompare)
        If StartPos <> 0 Then
            ' Skips the seven characters of "<title>" itself.
            StartPos = StartPos + 7
            For I = StartPos To Len(Pagebuffer)
                TempStr = Mid(Pagebuffer, I, 1)
                If TempStr = "<" Then Exit For
                ErrorStr = ErrorStr & TempStr
            Next I
            StartPos = InStr(1, ErrorStr, "Error", vbTextCompare)
            If StartPos <> 0 Then
                ' StartPos ends on the final "r" of "Error", so Right keeps what follows: "Http
                ' Error 407" has "Error" at 6 and length 14, Right(14 - 10) = " 407", trimmed to
                ' "407".
                StartPos = StartPos + 4
                ErrorStr = Trim$(Right(ErrorStr, Len(ErrorStr) - StartPos))
            End If
        End If

        ' Only a bare "407" is expanded; other codes are returned as the digits alone.
        If ErrorStr = "407" Then ErrorStr = "Http Error 407: Proxy Authentication Required"

        Return ErrorStr

    End Function

    ''' <summary>
    ''' Fetches the fixed initial page and copies its UPDPAGE tag into UpdateSite. Returns False,
    ''' and leaves UpdateSite unchanged, when the request fails, the tag is missing, or any
    ''' exception occurs.
    ''' </summary>
    Public Function GetUpdateSiteInfo(ByRef UpdateSite As String) As Boolean
        Dim InitialVerStr As String
        Dim ErrStr As String
        Dim Pagebuffer As String = ""

        Try
            DebugOutput("in GetUpdateSiteInfo, UpdateSite = " & UpdateSite)
            'Get info from the main site for getting info from alternate sites

            If EasyHttp.Send(InitialHTTPSite & "/" & InitialPage, Pagebuffer, "", EasyHttp.HTTPMethod.HTTP_GET, "") = True Then

                InitialVerStr = GetPageTag("UPDPAGE", Pagebuffer)

                If InitialVerStr <> "" Then
                    UpdateSite = InitialVerStr
                    DebugOutput("UpdateSite = " & UpdateSite)
                    Return True
                Else
                    HandleError(True, Nothing, "Unable to interpret initial Update page!", "GetUpdateSiteInfo")
                    Return False
                End If
            Else
                HandleError(False, Nothing, "Unable to find initial Update page!", "GetUpdateSiteInfo")
                Return False
            End If
        Catch ex As Exception
            ' Every exception gets the same connection message, and the exception object is not
            ' passed to HandleError.
            ErrStr = "Unable to contact the Brightfield server." & ControlChars.NewLine & ControlChars.NewLine
            ErrStr &= "Make sure that you have a connection to the Internet.  If you have a connection, "
            ErrStr &= "you may wish to try again in at a later time, in case there was either a temporary loss of "
            ErrStr &= "connection to our server or our server was temporarily down for service."
            HandleError(False, Nothing, ErrStr, "GetUpdateSiteInfo")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the text between "&lt;NAME=" and the next "&gt;", so GetPageTag("VLIST",
    ''' "x&lt;VLIST=5,6&gt;y") yields "5,6". Returns "" when the opening tag is not found.
    ''' </summary>
    Private Function GetPageTag(ByVal TagName As String, ByVal Pagebuffer As String) As String
        Dim TagName2 As String
        Dim StartCt As Integer
        Dim EndCt As Integer
        Dim retStr As String = ""

        Try
            TagName2 = "<" & TagName & "="
            ' Binary compare makes the tag name case-sensitive, so "<vlist=" does not match.
            StartCt = InStr(1, Pagebuffer, TagName2, vbBinaryCompare)
            If StartCt <> 0 Then
                StartCt = StartCt + Len(TagName2)
                ' With no closing ">", EndCt is 0 and Mid gets a negative length and raises; the
                ' Catch then returns "".
                EndCt = InStr(StartCt, Pagebuffer, ">", vbBinaryCompare)
                retStr = Mid(Pagebuffer, StartCt, EndCt - StartCt)
            End If
            Return retStr

        Catch ex As Exception
            HandleError(False, ex, "", "GetPageTag")
            Return ""
        End Try

    End Function

End Module
