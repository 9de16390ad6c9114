' Starting form that first checks that the application has full permissions and then hands control
' to DBMSMain. Its timer checks for queued print commands and, once none remain, closes the print
' window and optionally the whole application.
#Region " StartupForm Class "

Public Class StartupForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub StartupForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim thisPermissionSet As System.Security.PermissionSet
        Dim secEx As System.Security.SecurityException

        Try

            ' Demanding an unrestricted permission set throws a SecurityException when the code
            ' runs with less than full trust, and that stops startup here. Any other failure is
            ' only reported, and startup continues.
            thisPermissionSet = New System.Security.PermissionSet(System.Security.Permissions.PermissionState.Unrestricted)
            thisPermissionSet.Demand()

        Catch secEx
            MessageBox.Show("Your .NET Framework permissions will need to be adjusted before you can run this application." & vbNewLine & vbNewLine & "Please see your administrator to set these permisions.")
            Me.Close()
            Exit Sub
        Catch ex As Exception
            MsgBox("StartupForm_Load: " & ex.Message)
        End Try

        Try
            frmStartup = Me

            DBMSMain()


        Catch ex As Exception
            HandleError(True, ex, "", "StartupForm_Load")
        End Try
    End Sub

    Private Sub PrintTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintTimer.Tick
        Dim ReadyToClose As Boolean = True

        ' The timer is disabled at the start, so each tick runs once and the timer stays stopped
        ' unless something turns it back on.
        PrintTimer.Enabled = False

        DebugOutput("PrintTimer_Tick: UBound(CommandsToProcess) = " & UBound(CommandsToProcess))
        If UBound(CommandsToProcess) > 0 AndAlso NeedToProcessCommands(CommandsToProcess) Then
            ReadyToClose = False
            DebugOutput("PrintTimer_Tick: calling Process Commands")
            ProcessCommands(True)
        Else
            'ready to close
        End If

        ' Once no commands remain, incoming print jobs stop being queued, and the print window is
        ' closed only if its channel is nonzero. ShutDownAfterPrinting then decides whether the
        ' application exits.
        If ReadyToClose Then
            DebugOutput("PrintTimer_Tick: ReadyToClose")
            gVars.QueueIncomingPrintJobs = False

            If FL_Wind_Collection.PrintChannel <> 0 Then
                FL_Wind_Collection.ClosePrintWindow()
            Else
                'Print window is not open yet so skip closing
            End If

            If gVars.ShutDownAfterPrinting Then CloseApplication()
        Else
            'not ready to close
        End If

    End Sub

End Class

#End Region
