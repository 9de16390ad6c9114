' Walks a folder tree and reports its progress to a message window by posting custom window
' messages instead of touching controls directly. GetMatchingFiles picks the root, which is each
' logical drive in turn when the path is "All", and recurses through GetFilesFromThisPath. When
' the walk ends it posts a single completion or abort message. Each status text and file name
' travels as an ANSI string in unmanaged memory, and its address rides in wParam. Quit only raises
' a flag that the recursion polls, so a cancellation takes effect at the next file or folder.
Option Strict On
Option Explicit On 

Imports System
Imports System.Runtime.InteropServices

Public Class SearchThreadClass
    Private mSearchPath As String
    Private mFilter As String
    Private mStatus As String
    Private mMainHwnd As Int32

    Private mThisList As ListView
    Private mNeedToQuit As Boolean
    Private mStatusLabel As DevComponents.DotNetBar.LabelItem

    ''' <summary>
    ''' These values are the message IDs posted to the MsgWindow handle, and the receiver tells the
    ''' search events apart by them.
    ''' </summary>
    Public Enum MSG_TYPE As Int32
        TASK_COMPETED = 16001
        TASK_ABORTED = 16002
        TASK_UPDATE = 16003
        TASK_ADDITEM = 16004
    End Enum

    Private Declare Function PostMessage Lib "user32.dll" Alias "PostMessageA" _
        (ByVal hWnd As Int32, ByVal Msg As Int32, _
         ByVal wParam As Int32, ByVal lParam As Int32) As Int32

    Public Sub New(ByVal MainHwnd As Integer, ByVal ThisList As ListView, ByVal StatusLabel As DevComponents.DotNetBar.LabelItem, ByVal SearchPath As String, ByVal Filter As String)
        mSearchPath = SearchPath
        mFilter = Filter
        mMainHwnd = MainHwnd
        mThisList = ThisList
        mStatusLabel = StatusLabel

    End Sub
    Public Sub Quit()
        mNeedToQuit = True
    End Sub

    Public Sub GetMatchingFiles()

        Try


            If mSearchPath = "All" Then
                Dim aDrive As String

                For Each aDrive In System.IO.Directory.GetLogicalDrives
                    GetFilesFromThisPath(mThisList, aDrive, mFilter)
                Next
            Else
                GetFilesFromThisPath(mThisList, mSearchPath, mFilter)
            End If

            ' A quit request also ends the recursion early without an error, so this flag decides
            ' whether the finished walk counts as aborted.
            If mNeedToQuit Then
                PostMessage(MsgWindow.Handle, MSG_TYPE.TASK_ABORTED, 0, 0)
            Else
                PostMessage(MsgWindow.Handle, MSG_TYPE.TASK_COMPETED, 0, 0)
            End If


        Catch ex As Exception
            ' Any exception that escapes the walk, such as GetDirectories failing on a folder,
            ' still posts an abort so the window learns that the search has ended.
            PostMessage(MsgWindow.Handle, MSG_TYPE.TASK_ABORTED, 0, 0)
            HandleError(False, ex, "", "SearchForFilesForm.GetMatchingFiles")
        End Try

    End Sub

    Private Sub GetFilesFromThisPath(ByVal ThisList As ListView, ByVal thisPath As String, ByVal Filter As String)
        Dim filenames As String()
        Dim Path As String
        Dim filename As String
        If mNeedToQuit Then Exit Sub
        Try
            ' A folder that cannot be listed is skipped silently, and so are all of its
            ' subfolders.
            filenames = System.IO.Directory.GetFiles(thisPath, Filter)
        Catch
            Exit Sub
        End Try

        Console.WriteLine("The number of files matching " & Filter & "is {0}.", filenames.Length)
        Dim updatePtr As IntPtr = Runtime.InteropServices.Marshal.StringToHGlobalAnsi("Searching: " & thisPath)
        ' A nonzero return means the message was queued and the receiver now owns the block. On
        ' failure nothing will read the block, so it is freed here.
        If PostMessage(MsgWindow.Handle, MSG_TYPE.TASK_UPDATE, updatePtr.ToInt32, 0) = 0 Then
            Runtime.InteropServices.Marshal.FreeHGlobal(updatePtr)
        End If

        For Each filename In filenames
            If mNeedToQuit Then Exit Sub
            Dim itemPtr As IntPtr = Runtime.InteropServices.Marshal.StringToHGlobalAnsi(filename)
            If PostMessage(MsgWindow.Handle, MSG_TYPE.TASK_ADDITEM, itemPtr.ToInt32, 0) = 0 Then
                Runtime.InteropServices.Marshal.FreeHGlobal(itemPtr)
            End If
        Next

        Dim folderNames As String() = System.IO.Directory.GetDirectories(thisPath)
        For Each Path In folderNames
            If mNeedToQuit Then Exit Sub
            Console.WriteLine(Path)
            GetFilesFromThisPath(ThisList, Path, Filter)
        Next

    End Sub
End Class
