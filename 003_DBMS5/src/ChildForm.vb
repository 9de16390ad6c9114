''' <summary>
''' Hosts one drawing channel inside an MDI child window and keeps that channel's drawing area in
''' step with the form. The channel number is looked up lazily from FL_Wind_Collection and cached in
''' mMyFLChannel, and each handler retries the lookup while it is still 0. Resize sends the client
''' size to DwgWindowSize at once, unless MDI tabs are on and this form is not the active child; in
''' that case it sets NeedToResizeOnActivate, and Activated applies the size later. Activated also
''' makes this channel the global gChannel and refreshes the tools. Closed closes the channel unless
''' the form is tagged "ForcedClose".
''' </summary>
Public Class ChildForm
    ''' <summary>
    ''' Cached channel number, where 0 means "not found yet", so the Resize, Activated and Closed
    ''' handlers each repeat the lookup until it returns a nonzero value.
    ''' </summary>
    Private mMyFLChannel As Integer
    ''' <summary>
    ''' Set when a resize happens while this form is a background tab; the next activation applies
    ''' the current client size once and clears it.
    ''' </summary>
    Private NeedToResizeOnActivate As Boolean
    Private FirstSize As Boolean
    ''' <summary>
    ''' Starts True and is cleared at the end of every Activated event, so the file-list sync below
    ''' is skipped only on the very first activation.
    ''' </summary>
    Private FirstActivate As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub ChildForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        DebugOutput("In Window Resize: " & Me.Handle.ToString & ", gVars.UseMDITabs = " & CStr(gVars.UseMDITabs))

        Dim WindowHandle As Integer

        Try
            If Not IsNothing(Me.ParentForm) Then
                ' Without MDI tabs every resize is forwarded; with tabs only the active child
                ' resizes its drawing now, and the others defer it.
                If (Not gVars.UseMDITabs) Or (Me.ParentForm.ActiveMdiChild Is Me) Then
                    If mMyFLChannel = 0 Then
                        mMyFLChannel = FL_Wind_Collection.ChannelForThisForm(Me)
                    End If
                    DebugOutput("mMyFLChannel = " & CStr(mMyFLChannel))
                    If mMyFLChannel <> 0 Then
                        DebugOutput("Resizing FL: " & CStr(mMyFLChannel))
                        ' The drawing fills the whole client area from origin 0,0; for example, an
                        ' 800x600 client area gives DwgWindowSize(channel, 0, 0, 800, 600).
                        DBMS_Main.FLAPI.DwgWindowSize(mMyFLChannel, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height)
                        NeedToResizeOnActivate = False
                    End If
                Else
                    ' The size is not pushed here; Activated uses this flag and the form's
                    ' ClientSize at that later time.
                    NeedToResizeOnActivate = True
                    WindowHandle = FL_Wind_Collection.HandleForThisWindow(Me.Handle.ToInt32)
                    DebugOutput("Need to Resize on Activate: " & Me.Handle.ToString & " - WindowHandle = " & CStr(WindowHandle))
                    If WindowHandle > 0 Then
                    End If
                End If
            Else
                DebugOutput(Me.Handle.ToString & " - Me.ParentForm = Nothing")
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "ChildForm_Resize")
        End Try

    End Sub

    Private Sub ChildForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
    End Sub

    Private Sub ChildForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

    Private Sub ChildForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Forms tagged "OverLook" skip all channel work, but FirstActivate is still cleared
            ' for them.
            If Not Me.Tag Is "OverLook" Then

                If mMyFLChannel = 0 Then
                    mMyFLChannel = FL_Wind_Collection.ChannelForThisForm(Me)
                End If

                DebugOutput("ChildForm_Activated: " & Me.Handle.ToString & " - mMyFLChannel =  " & CStr(mMyFLChannel))
                If mMyFLChannel <> 0 Then

                    ' The global current channel is switched before the OverLook and tool-status
                    ' calls that follow.
                    gChannel = mMyFLChannel

                    If gVars.OverLookWindowIsOpen Then
                        DBMS_Main.FLAPI.OverLookChangeChannel(gChannel)
                    End If

                    If NeedToResizeOnActivate Then
                        DBMS_Main.FLAPI.DwgWindowSize(mMyFLChannel, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height)
                        NeedToResizeOnActivate = False
                    End If

                    Tools.UpdateToolStatus(TOOL_GROUP.All)
                    Tools.ResetRedLinkToolStates("DrawTool")
                    Tools.RefreshRedlineEntityToolBar()

                    DebugOutput("FirstActivate = " & CStr(FirstActivate))
                    ' After the first activation, and only when a file is already current and
                    ' navigation updates are not held back, the current file becomes this
                    ' channel's drawing name in lowercase, and the file list is moved to this
                    ' channel.
                    If (Not FirstActivate) And (gVars.CurrentFile <> "") And (Not gVars.DisableNavUpdateUntilViewFinished) Then
                        Dim FullFileName As New System.Text.StringBuilder(256)
                        DBMS_Main.FLAPI.GetDwgName(mMyFLChannel, FullFileName)
                        DebugOutput("ChildForm_Activated: " & Me.Handle.ToString & " - DirPanel.FullPath " & FullFileName.ToString)
                        gVars.CurrentFile = LCase(FullFileName.ToString)
                        SetFileListToThisChannel(mMyFLChannel)
                    End If
                End If
            End If
            FirstActivate = False

        Catch ex As Exception
            HandleError(True, ex, "", "ChildForm_Activated")
        End Try

    End Sub

    Private Sub ChildForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        DebugOutput("ChildForm_MouseDown: " & e.X)
    End Sub


    Private Sub ChildForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DebugOutput("ChildForm_SizeChanged - Test")
    End Sub

    Private Sub ChildForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' A form closed with this tag leaves its channel open; CloseWindow is not called.
            If Me.Tag Is "ForcedClose" Then
                Exit Sub
            End If
            If mMyFLChannel = 0 Then
                mMyFLChannel = FL_Wind_Collection.ChannelForThisForm(Me)
            End If
            If mMyFLChannel <> 0 Then
                FL_Wind_Collection.CloseWindow(mMyFLChannel, False)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "ChildForm_Closed")

        End Try
    End Sub

End Class
