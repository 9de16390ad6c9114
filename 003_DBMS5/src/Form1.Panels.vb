Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Windows
Imports System.Security.Permissions

Imports DevComponents.DotNetBar

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub TabControlPanel2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlPanel2.Resize
        'the panel that the directory bar sits on
        'this resizes itself automatically depending, most likely, on the TreeView1 (on the dirbar) property.
        'we must resize to move
        'So, what we do is get move the directory panel when the width changes
        ' to match the actual size of the container minus 2 to avoid the transparent bars. 
        Dim pnlDirHolder As TabControlPanel

        Try
            pnlDirHolder = CType(sender, TabControlPanel)

            If Not IsNothing(DirPanel) Then
                DebugOutput("resizing DirPanel")
                ' This insets DirPanel inside its holder. For example, a 200x100 holder gives a
                ' 196x95 panel at (2,3). DirPanel may not exist yet when the first resize fires.
                DirPanel.Move(2, 3, pnlDirHolder.Size.Width - 4, pnlDirHolder.Size.Height - 5)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "Form1.TabControlPanel2_Resize")
        End Try


    End Sub

    Private Sub TabControlPanel3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlPanel3.Resize
        '***This empty function is necessary to prevent resizing screw-ups. ***
        ' Do NOT delete it.
    End Sub

    Private Sub StatusBar1_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBar1.ItemClick
    End Sub

    Private Sub StatusBar1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBar1.Resize
        '- this gets called right as the form starting loading so this stuff doesn't initially do anything 
        ' it doesn't want to work due to a horizontal scrollbar that randomly appeared; I can't figure out why there's even a scroll bar there.
        ' 12 Feb 2013
        'This resizes the StatusPanel; we now use exact numbers rather then percentages because FL compress things waaay too small
        If Not FirstActivate Then
            Module1.StatusBar.ResizeAll()
        End If
    End Sub

#Region " Docking & Standby "

    Private Sub NotifyIcon1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseUp
        '-- this code brings FL back from system tray
        '--- we deal with a left mouse single click for resizng, and a right click for the IR menu
        '    We adjust for standby, which actually calls the standby function, but we'll handle that here. 
        'Since this is an event that can only come up when its in standby we won't deal with the minimize option right now.
        'Note: this occurs before form1 renders
        ' RestoreFLFromStandby does NOT do much of the restore, its mostly SetWindowState(myhandle, 1) 
        ' which raises WN_SIZE, and then gets reraised by the FL event to resize.
        ' So, if you want to do something on the restore, do it in the resize function. Remember that all this code
        ' got executed when the icon is clicked, but while the form is still minimized, so things you do here may not workorr behave as you want. 
        '1 Mar 2013
        '-- more importantly, I don't, I don't think we need to do the minimize bit in a different event. if the icon is clicked AND
        ' minimized, and some how out of standby (like a TS hangup), then the click will simply cause FL to up.

        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' This guards against a second left click starting another restore while one is under
            ' way.
            If RestoringFromStandby Then
                Exit Sub ' we are already restoring; don't do it again!
            Else
                RestoreFLFromStandby()
                Activate()
            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' One InstantResponseForm is created on first use and reused on later right clicks.
            If IR_Form Is Nothing Then
                IR_Form = New DBMS5.InstantResponseForm
            End If

            ' Manual placement makes the form keep its own Location instead of being centered by
            ' Windows.
            IR_Form.StartPosition = FormStartPosition.Manual

            IR_Form.Show()
            ' A tray click leaves another application in the foreground, so this forces the new
            ' window to the front to take input.
            FLAPI.SetForegroundWindow(IR_Form.Handle.ToInt32)
        End If
    End Sub

    Private Sub NotifyIcon1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Disposed

    End Sub

#End Region 'Docking & Standby

#Region " Toolbar Functions"

    Private Sub DotNetBarManager1_ItemAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.ItemAdded
    End Sub

    Private Sub DotNetBarManager1_CustomizeStartItemDrag(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.CustomizeStartItemDrag

    End Sub

    Private Sub DotNetBarManager1_EndUserCustomize(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.EndUserCustomizeEventArgs) Handles DotNetBarManager1.EndUserCustomize

    End Sub

#End Region

    Private Sub DockSite9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DockSite9.Click
    End Sub


    Private Sub NotifyIcon1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDown

    End Sub

#Region " File Table Buttons "

    Private Sub btnDataTablePin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDataTablePin.Click
        Dim DataTablePin As ButtonX

        DataTablePin = sender
        Try
            If DataTablePanel.Pinned Then
                ' Image 1 marks the unpinned state and image 0 the pinned one, so ImageList1 must
                ' hold at least two images.
                DataTablePin.Image = ImageList1.Images(1)
                DataTablePanel.Pinned = False

            Else
                DataTablePin.Image = ImageList1.Images(0)
                DataTablePanel.Pinned = True
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "btnDataTablePin_Click")
        End Try
    End Sub

#End Region

    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

    End Sub

#Region " Tab Control Functions"

    '- these deal with the tabstrip stuff. This stuff has selected, so has focus, etc.
    '- we track the tabria differently then flagpytabs. We don't use a flag to track if we're a tabria calling 
    ' something from a tabstrip, because tabria don't have a seleceted event, only ones like selectedchaned.
    ' So this is what we hook into.
    'this fucntion does everything for all tabstrips, which, since the control array conatians a collectiion of 
    ' tabstrips, it means you can have n number of tabstrips active (docked) at once.
    ' VB, however, is dumb and you cannot programattically add tabs or pages to an array, so they cannot (easily) have dynamic ability.
    ' I'm not making the distinction between tabstrips and tabs now, but I think I eventually will.
    '4/8/09 - actualy that stuff is for online skinning things, so fuck that.
    Private Sub tcData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcData.Click

    End Sub

    Private Sub tcData_TabRemoved(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcData.TabRemoved

        Dim NewTab As DevComponents.DotNetBar.TabControl

        Try
            NewTab = sender
            ' After any removal, selection returns to the All tab on frmMain.
            NewTab.SelectedTab = frmMain.tbDataAll
        Catch ex As Exception
            HandleError(True, ex, "", "tcData_TabRemoved")
        End Try

    End Sub

    Private Sub tcData_SelectedTabChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.TabStripTabChangedEventArgs) Handles tcData.SelectedTabChanged


        Dim DGC As DataGridClass

        'on startup, too early
        If e.NewTab Is Nothing Then Exit Sub

        ' The tab's Tag is expected to carry its DataGridClass. Tabs without one skip every update
        ' below.
        DGC = e.NewTab.Tag
        Try

            If Not DGC Is Nothing Then
                '- update singleRecord form...

                If Not SingleRecordObj Is Nothing Then
                    SingleRecordObj.DataView = DGC.DataView
                End If

                If Not SearchPanelObj Is Nothing Then
                    SearchPanelObj.DataTable = DGC.DataView.Table
                End If

                '- update config file datatab text thing
                gDB.CurDataTab = e.NewTab

                ' Counts come from the DataView, so they reflect rows that pass its filter, not
                ' the whole table. Any other ViewType leaves the title as it was.
                Select Case DGC.ViewType
                    Case DataGridClass.VIEW_TYPE.AllRecords
                        frmMain.Text = gVars.AppTitle & " - Table: " & DGC.DataTable.TableName & ", " & DGC.DataView.Count & " records."

                    Case DataGridClass.VIEW_TYPE.Filtered
                        frmMain.Text = gVars.AppTitle & " - Table: " & DGC.DataTable.TableName & " (Filtered), " & DGC.DataView.Count & " matching records."

                    Case DataGridClass.VIEW_TYPE.NewRecords
                        frmMain.Text = gVars.AppTitle & " - Table: " & DGC.DataTable.TableName & ", (New Records) " & DGC.DataView.Count & " records."

                End Select
                ChangeTabularButtonStatus()

            End If
        Catch ex As Exception
            HandleError(True, ex, "", "tcData_SelectedTabChanged")
        End Try


    End Sub

    Private Sub tcData_TabItemClose(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.TabStripActionEventArgs) Handles tcData.TabItemClose

        Dim CurTabStrip As DevComponents.DotNetBar.TabControl
        Dim DGC As DataGridClass
        Dim mytab As DevComponents.DotNetBar.TabItem
        CurTabStrip = sender

        ' The tab that gets closed is the strip's selected tab.
        mytab = CurTabStrip.SelectedTab

        DGC = mytab.Tag
        Try

            ' The view is disposed before its tab is removed, and the tab item is disposed last.
            If Not DGC Is Nothing Then DGC.DataView.Dispose()
            CurTabStrip.Tabs.Remove(mytab)

            mytab.Dispose()
        Catch ex As Exception
            HandleError(True, ex, "", "tcData_TabItemClose")
        End Try

    End Sub

#End Region

    Private Sub tcData_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcData.MouseEnter


    End Sub

    Private Sub pnlDockedDataContainer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlDockedDataContainer.Paint


    End Sub

End Class


Public Class TestMessageFilter

    Implements IMessageFilter
    Private Declare Unicode Function SendMessage Lib "user32.dll" Alias "SendMessageW" _
         (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer

    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        'this allows access from anywhere again (well, the form) due to dotnet 2.0
        'note: this is a hack to override the menu bar which steals the accell keys otherwise
        'kinda hackish way to do it. Theres supposed to be a way to get access random forms through delagates but this hack is what people were trying in the 1.0 days.
        'see http://www.codeproject.com/csharp/globalkeyboardhook.asp for discusion and the code for this. 

        Const WM_KEYUP As Integer = &H101
        Const WM_KEYDOWN As Integer = &H100


        Dim iKey As Integer
        Try
            If (m.Msg = WM_KEYDOWN) Or (m.Msg = WM_KEYUP) Then

                ' The virtual key code sits in the low word of WParam, so higher bits are masked
                ' off before the comparison.
                iKey = m.WParam.ToInt32() And &HFFFF

                Select Case iKey
                    ' &HD is Enter and 37 to 40 are the Left, Up, Right and Down arrow keys. Both
                    ' key down and key up are rerouted, so the target window still gets a matched
                    ' pair.
                    Case &HD, 37 To 40
                        ' Only frmMain gets this rerouting. In any other active form these keys
                        ' fall through to normal handling.
                        If System.Windows.Forms.Form.ActiveForm Is frmMain Then
                            ' SendMessage calls the window procedure directly instead of posting
                            ' to the queue, so the resent key never passes through this filter
                            ' again. Returning True hides the original from normal dispatch, so
                            ' the menu bar never sees it.
                            SendMessage(m.HWnd.ToInt32(), m.Msg, m.WParam.ToInt32(), m.LParam.ToInt32())
                            Return True
                        End If

                    Case &H44 ' D                 

                        ' Ctrl+Alt+D acts only on key up, so holding the keys, which repeats key
                        ' down, still toggles once per press. The message is not swallowed.
                        If m.Msg = WM_KEYUP AndAlso (Control.ModifierKeys And Keys.Alt) <> 0 AndAlso (Control.ModifierKeys And Keys.Control) <> 0 Then
                            If IsDebug Then
                                MsgboxA("Exiting debug mode.")
                                'don't log this one
                                IsDebug = False
                                Try
                                    FLAPI.FLSetDebugLoggingMode(0)
                                Catch ex As Exception

                                End Try
                            Else
                                MsgboxA("Entering debug mode.")
                                'don't log this one;
                                IsDebug = True
                                Try
                                    FLAPI.FLSetDebugLoggingMode(&HFF)
                                Catch ex As Exception

                                End Try
                            End If


                        End If

                    ' &H4C is the L key. Ctrl+Alt+L, again on key up only, offers to delete logs.
                    Case &H4C
                        If m.Msg = WM_KEYUP AndAlso (Control.ModifierKeys And Keys.Alt) <> 0 AndAlso (Control.ModifierKeys And Keys.Control) <> 0 Then
                            If MsgBox("Delete log files?", MsgBoxStyle.YesNo, "Delete Log files") = MsgBoxResult.Yes Then
                                Dim d As String
                                ' Only the top level of gVars.LogFolder is searched. A
                                ' three-letter extension pattern like "*.log" also matches longer
                                ' extensions such as ".logs". If the folder is missing, GetFiles
                                ' throws into the outer Catch and nothing is deleted.
                                For Each d In IO.Directory.GetFiles(gVars.LogFolder, "*.log")
                                    Try
                                        ' Each failure is reported on its own and the loop goes
                                        ' on, so one locked file doesn't stop the rest.
                                        System.IO.File.Delete(d)
                                    Catch
                                        HandleError(True, Nothing, "Could not delete: " & d, "TestMessageFilter.PreFilterMessage")
                                    End Try
                                Next d
                            End If
                        End If
                End Select
            End If

            ' Everything not handled above, including the D and L chords, continues to normal
            ' dispatch.
            Return False
        Catch ex As Exception
            HandleError(True, ex, "", "TestMessageFilter.PreFilterMessage")
            ' If something fails, the message is passed on rather than swallowed.
            Return False
        End Try

    End Function

End Class
