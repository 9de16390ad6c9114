''' <summary>
''' A form whose behaviour depends on its Tag. A "SplashScreen" form starts Timer1 on its first
''' activation and closes itself when the timer ticks. A "Preview" form sends F11 and F12 to the
''' shared handlers and clears the shared ThumbNailObj when closed. Each instance notifies MsgWindow
''' when disposed, and every activation clears the global InFormLoad flag.
''' </summary>
Public Class DummyForm
    ''' <summary>
    ''' Becomes True on the first Activated event, so the tag-specific setup runs once even though
    ''' Activated fires whenever the form regains focus.
    ''' </summary>
    Private FormActivated As Boolean

    Private HasPrinted As Boolean

    Private Sub DummyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The main form's icon is copied only when frmMain is set; otherwise the default icon
        ' stays.
        If Not frmMain Is Nothing Then
            Me.Icon = frmMain.Icon
        End If
    End Sub

    Private Sub DummyForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        InFormLoad = False
        If Not FormActivated Then
            FormActivated = True
            Select Case Me.Tag
            End Select
            If Me.Tag Is "SplashScreen" Then
                ' 5000 ms gives the splash screen five seconds before Timer1_Tick closes it.
                Me.Timer1.Interval = 5000
                Me.Timer1.Enabled = True
            End If
            FormActivated = True
        End If
    End Sub

    Private Sub DummyForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.Tag Is "Preview" Then
            ThumbNailObj = Nothing
        End If
    End Sub

    Private Sub DummyForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        DebugOutput("DummyForm_KeyDown: " & e.KeyCode & "," & e.KeyValue)
        If Me.Tag Is "Preview" Then
            Select Case e.KeyCode
                Case Keys.F11
                    F11_Function()
                Case Keys.F12
                    F12_Function()
            End Select
        End If
    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '
    ' PURPOSE:      Timer used for forms tagged with "SplashScreen" 
    '
    '-----------------------------------------------------------------------------------------------------------------

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.Tag Is "SplashScreen" Then
            ' The timer is stopped before Close so that no further ticks reach a closing form.
            Me.Timer1.Enabled = False ' disable the timer
            Me.Close()
        End If
    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    '
    ' PURPOSE:      notify main form for Preview window closed.
    '      
    ' Comment:  While Clicking Main Toolbar, current renaming preview window may not be End_Rename.  We need to cancel it first!
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub DummyForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' The notification is skipped when no MsgWindow exists to receive it.
        If Not (MsgWindow Is Nothing) Then
            DBMS_Main.FLAPI.PostMessage(MsgWindow.Handle, 15562, 0, 0)
        End If
    End Sub

End Class
