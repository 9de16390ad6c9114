Public Class AboutForm
    ''' <summary>
    ''' Activated fires every time the window regains focus, so this flag limits the label building
    ''' to the first time.
    ''' </summary>
    Private FirstActivate As Boolean = True
    ''' <summary>
    ''' Decides which branch builds the labels: only an exact match with the expected product name
    ''' gives the detailed version text, and any other value, Nothing included, gives the
    ''' demonstration text.
    ''' </summary>
    Public Product As String
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Me.Close()
    End Sub

    Private Sub AboutForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If FirstActivate Then
            ' Cleared first so that each branch below starts from an empty Label3 before it
            ' appends lines.
            Label3.Text = ""
            Dim txt As String
            txt = "Copyright 1990-" & Date.Today.Year & ", Dordevel Software, Inc." & vbCrLf
            txt = txt & "100 Example Street, Suite 1" & vbCrLf
            txt = txt & "Springfield, ST  00000" & vbCrLf
            txt = txt & "(555) 010-0100" & vbCrLf
            txt = txt & "All Rights Reserved" & vbCrLf & vbCrLf
            txt = txt & "Portions of this product contain "
            txt = txt & "Outside In Viewer Technology." & vbCrLf
            txt = txt & "Copyright 1992-" & Date.Today.Year & ", Oracle USA, Inc." & vbCrLf
            ' The extra paragraph is appended only for the professional edition, after the first
            ' one.
            If FLData.IsFLProfessional Then
                txt = txt & "Portions of this product contain "
                txt = txt & "3D InterOp Suite technology." & vbCrLf
                txt = txt & "Copyright 1992-" & Date.Today.Year & ", Spatial Corporation."
            End If
            Label2.Text = txt
            Dim app As String = ""
            If Product = "FastLook" Then
                ' The version picks both the title text and the executable name. For example,
                ' Version 14 on a non-professional install gives the Plus V14 title and fl14.exe.
                ' A value that matches no case leaves app empty.
                Select Case gVars.Version
                    Case 13
                        If FLData.IsFLProfessional Then
                            Label1.Text = "FastLook Pro 2009"
                        Else
                            Label1.Text = "FastLook Plus 2009"
                        End If
                        app = "fl2009.exe"
                    Case 14
                        If FLData.IsFLProfessional Then
                            Label1.Text = "FastLook Pro V14"
                        Else
                            Label1.Text = "FastLook Plus V14"
                        End If
                        app = "fl14.exe"
                    Case 15
                        If FLData.IsFLProfessional Then
                            Label1.Text = "FastLook Pro V15"
                        Else
                            Label1.Text = "FastLook Plus V15"
                        End If
                        app = "fl1532.exe"
                End Select
                Dim fvi As FileVersionInfo
                ' Joins the folder and executable name with a backslash. If app stayed empty, the
                ' path is only the folder with a trailing separator.
                fvi = FileVersionInfo.GetVersionInfo(gDB.FastLookFolder & "\" & app)
                Label3.Text = "Version " & fvi.FileVersion & " (32-bit)"
                If gVars.IsNetwork Then
                    ' A NetworkCountType of 1 means a distributed network, and any other value is
                    ' shown as a LAN network.
                    If FLData.NetworkCountType = 1 Then
                        Label3.Text &= vbCrLf & "Distributed Network"
                    Else
                        Label3.Text &= vbCrLf & "LAN Network"
                    End If
                Else
                    Label3.Text &= vbCrLf & "Single User"
                End If
                Label3.Text &= vbCrLf & vbCrLf
                ' Negative serials mark demo and beta builds, and a few small positive values
                ' carry special license text. Every other value is shown as a number.
                Select Case FLData.SerialNumber
                    Case -2
                        Label3.Text &= "DEMO"
                    Case -1
                        Label3.Text &= "BETA"
                    Case 1
                        Label3.Text &= "Not For Resale"
                    Case 10
                        Label3.Text &= "Northwind Polymers Special - PSM Project"
                    Case 11
                        Label3.Text &= "Fabrikam Tooling Special"
                    Case 12
                        Label3.Text &= "Torvetia Special - DSMART Project"
                    Case 13
                        Label3.Text &= "Special License for Contoso Semiconductor"
                    Case 14
                        Label3.Text &= "Special License for Adventure Works University Facility Services Project"
                    Case 15
                        Label3.Text &= "Special License for EvviZa"
                    Case Else
                        Label3.Text &= "Serial Number: " & FLDBData.SerialNumber
                End Select
            Else
                Label1.Text = gVars.AppTitle
                Label3.Text = "Demonstration Version (32-bit)"
            End If
            ' Set only after all labels are filled, so a later activation leaves them as they are.
            FirstActivate = False
        End If
    End Sub

    ''' <summary>
    ''' Nothing is done at load, because the labels are filled on the first activation.
    ''' </summary>
    Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub PanelEx1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelEx1.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
