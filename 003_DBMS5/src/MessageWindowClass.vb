' Creates a hidden Win32 window through direct user32 calls, giving the program a handle that
' other windows can send custom message numbers to. WndProc turns the recognized numbers into
' MessageReceived events and answers the standby query itself. Every other message goes to
' DefWindowProc. The constructor registers the window class and creates the window.
' CloseMessageWindow destroys the window and unregisters the class, and Finalize also attempts
' this. AnotherInstanceIsRunning enumerates the top-level windows and reports whether a different
' window with the same class name exists.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System

Public Class MessageWindowClass


    ''' <summary>
    ''' Class name shared by every instance. AnotherInstanceIsRunning compares other windows' class
    ''' names with it, and CloseMessageWindow unregisters it.
    ''' </summary>
    Private Const CLASS_NAME As String = "FLDB5_MSGWINDOW"
	Private Const APP_TITLE As String = "API Window from VB.NET"

	Private Const WS_CAPTION As Integer = &HC00000
	Private Const WS_MAXIMIZEBOX As Integer = &H10000
	Private Const WS_MINIMIZEBOX As Integer = &H20000
	Private Const WS_OVERLAPPED As Integer = &H0
	Private Const WS_SYSMENU As Integer = &H80000
	Private Const WS_THICKFRAME As Integer = &H40000
	''' <summary>
	''' Adding the flags gives the same result as Or-ing them, because each is a distinct bit.
	''' WS_VISIBLE is not included, so the window is created hidden.
	''' </summary>
	Private Const WS_OVERLAPPEDWINDOW As Integer = WS_OVERLAPPED + WS_CAPTION + WS_SYSMENU + WS_THICKFRAME + WS_MINIMIZEBOX + WS_MAXIMIZEBOX

	Private Const CS_HREDRAW As Integer = &H2
	Private Const CS_VREDRAW As Integer = &H1

	Private Const IDI_APPLICATION As Integer = 32512
	Private Const IDC_ARROW As Integer = 32512
	Private Const LTGRAY_BRUSH As Integer = 1

	Private Const SW_SHOWNORMAL As Integer = 1

	Private Const WM_DESTROY As Integer = &H2
	Private Const WM_LBUTTONDOWN As Integer = &H201
	Private Const WM_RBUTTONDOWN As Integer = &H204

	Private Const MB_OK As Integer = &H0

    ''' <summary>
    ''' Custom message numbers routed by WndProc. Bitmap_Task_NewTask and Bitmap_Task_Kill have no
    ''' case there, so they fall through to DefWindowProc.
    ''' </summary>
    Public Enum MSG_TYPE As Integer
        FL_Another_App = 55555
        Bitmap_Task_NewTask = 15554
        Bitmap_Task_Completed = 15557
        Bitmap_Task_Aborted = 15558
        Bitmap_Task_Update = 15559
        Bitmap_Task_Kill = 15560
        Bitmap_Task_Handle = 15561
        FL_BringToTop = 15562
        IsFLInStandbyMode = 15563
        FastLookEvent = 15564
        SEARCH_TASK_COMPETED = 16001
        SEARCH_TASK_ABORTED = 16002
        SEARCH_TASK_UPDATE = 16003
        SEARCH_TASK_ADDITEM = 16004
    End Enum

    ''' <summary>
    ''' wParam and lParam arrive already narrowed from IntPtr with ToInt32.
    ''' </summary>
    Public Delegate Sub MessageReceivedEventHandler(ByVal Message As Integer, ByVal wParam As Integer, ByVal lParam As Integer)
    Private Declare Auto Function LoadCursor Lib "user32" (ByVal hInstance As IntPtr, ByVal lpCursorName As IntPtr) As IntPtr
    Private Declare Auto Function LoadIcon Lib "user32" (ByVal hInstance As IntPtr, ByVal lpIconName As IntPtr) As IntPtr
    Private Declare Auto Function RegisterClassEx Lib "user32" (ByRef pcWndClassEx As WNDCLASSEX) As Integer
    Private Declare Auto Function CreateWindowEx Lib "user32" (ByVal dwExStyle As Integer, _
       ByVal lpClassName As String, _
       ByVal lpWindowName As String, _
       ByVal dwStyle As Integer, _
       ByVal x As Integer, _
       ByVal y As Integer, _
       ByVal nWidth As Integer, _
       ByVal nHeight As Integer, _
       ByVal hWndParent As IntPtr, _
       ByVal hMenu As IntPtr, _
       ByVal hInstance As IntPtr, _
       ByVal lpParam As IntPtr) As IntPtr
    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Private Declare Function UpdateWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Auto Function GetMessage Lib "user32" (ByRef lpMsg As MSG, _
       ByVal hWnd As IntPtr, _
       ByVal wMsgFilterMin As Integer, _
       ByVal wMsgFilterMax As Integer) As Boolean
    Private Declare Function TranslateMessage Lib "user32" (ByRef lpMsg As MSG) As Boolean
    Private Declare Auto Function DispatchMessage Lib "user32" (ByRef lpMsg As MSG) As IntPtr
    Private Declare Sub PostQuitMessage Lib "user32" (ByVal nExitCode As Integer)
    Private Declare Function GetStockObject Lib "gdi32" (ByVal nIndex As Integer) As IntPtr
	Private Declare Auto Function MessageBox Lib "user32" (ByVal hWnd As IntPtr, ByVal lpText As String, ByVal lpCaption As String, ByVal wType As Integer) As Integer
	Private Declare Function SetFocus Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
	Private Declare Auto Function DefWindowProc Lib "user32" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
	Private Delegate Function WndProcDelgate(ByVal hWnd As IntPtr, ByVal Message As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Private Declare Function DestroyWindow Lib "user32.dll" (ByVal hWnd As Int32) As Int32
    Private Declare Function GetLastError Lib "kernel32.dll" () As Int32
    Private Declare Function UnregisterClass Lib "user32.dll" Alias "UnregisterClassA" (ByVal lpClassName As String, ByVal hInstance As Int32) As Int32
    Private Declare Function UnregisterClass Lib "user32.dll" Alias "UnregisterClassA" (ByVal lpClassName As String, ByVal hInstance As IntPtr) As Int32
    Public Delegate Function EnumWinProcDel(ByVal lhWnd As Int32, ByVal lParam As Int32) As Int32
    Private Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumWinProcDel, ByVal lParam As Integer) As Integer
    Private Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hwnd As Int32, ByVal lpClassName As String, ByVal nMaxCount As Int32) As Int32


    ''' <summary>
    ''' Keeps the class description, including its WndProc delegate, reachable for the object's
    ''' lifetime while Windows can still call that delegate.
    ''' </summary>
    Private wndClass As WNDCLASSEX
	Private hWnd As IntPtr
	Private retVal As Integer
	Private message As MSG
    Private hInstance As IntPtr
    ''' <summary>
    ''' Integer copy of hWnd, taken once in the constructor. The close checks read any nonzero value
    ''' as True.
    ''' </summary>
    Private mWindowHandle As Integer
    Private mAnotherWindowExists As Boolean
    Public Event MessageReceived As MessageReceivedEventHandler


    Public Sub New()


        ' The module's instance handle is used to register the class, to create the window and
        ' again to unregister the class.
        hInstance = System.Runtime.InteropServices.Marshal.GetHINSTANCE(GetType(MessageWindowClass).Module)

        With wndClass
            ' cbSize must equal the marshaled size of the structure, or RegisterClassEx rejects
            ' it.
            .cbSize = System.Runtime.InteropServices.Marshal.SizeOf(wndClass)
            .style = CS_HREDRAW Or CS_VREDRAW
            .lpfnWndProc = AddressOf WndProc
            .cbClsExtra = 0
            .cbWndExtra = 0
            .hInstance = hInstance
            .hIcon = System.IntPtr.Zero
            .hIconSm = System.IntPtr.Zero
            .hCursor = System.IntPtr.Zero
            .hbrBackground = System.IntPtr.Zero
            .lpszMenuName = Nothing
            .lpszClassName = CLASS_NAME
        End With
        retVal = RegisterClassEx(wndClass)
        ' Parent, menu and creation data are all zero. Size and position have no visible effect
        ' because the window is never shown.
        hWnd = CreateWindowEx(0, CLASS_NAME, APP_TITLE, WS_OVERLAPPEDWINDOW, 0, 0, 640, 480, System.IntPtr.Zero, System.IntPtr.Zero, hInstance, System.IntPtr.Zero)
        mWindowHandle = hWnd.ToInt32
    End Sub

    Private Function WndProc(ByVal hWnd As IntPtr, ByVal Message As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        ' Cases that fall out of the Select return IntPtr.Zero, the default value. Mouse clicks
        ' and WM_DESTROY are therefore swallowed rather than passed to DefWindowProc.
        Select Case Message
            Case WM_LBUTTONDOWN, WM_RBUTTONDOWN
            Case WM_DESTROY
            Case MSG_TYPE.FL_Another_App
                RaiseEvent MessageReceived(Message, wParam.ToInt32, lParam.ToInt32)
            Case MSG_TYPE.Bitmap_Task_Aborted, MSG_TYPE.Bitmap_Task_Completed, MSG_TYPE.Bitmap_Task_Update, MSG_TYPE.Bitmap_Task_Handle
                RaiseEvent MessageReceived(Message, wParam.ToInt32, lParam.ToInt32)
            Case MSG_TYPE.FL_BringToTop
                RaiseEvent MessageReceived(Message, wParam.ToInt32, lParam.ToInt32)
            Case MSG_TYPE.IsFLInStandbyMode
                ' This message is answered directly instead of through an event: the sender
                ' receives 1 as the result when gVars.InStandbyMode is set, and 0 otherwise.
                If gVars.InStandbyMode Then
                    Return New IntPtr(1)
                Else
                    Return IntPtr.Zero
                End If
            Case MSG_TYPE.FastLookEvent
                RaiseEvent MessageReceived(Message, wParam.ToInt32, lParam.ToInt32)
            ' Covers the SEARCH_TASK values 16001 to 16004, plus the unnamed values 16000 and
            ' 16005.
            Case 16000 To 16005
                RaiseEvent MessageReceived(Message, wParam.ToInt32, lParam.ToInt32)
            Case Else
                Return DefWindowProc(hWnd, Message, wParam, lParam)
        End Select
    End Function


    Public ReadOnly Property Handle() As Integer
        Get
            Return mWindowHandle
        End Get

    End Property


    ''' <summary>
    ''' Windows only lets a class be unregistered after all of its windows are destroyed, which is
    ''' why the window is destroyed first.
    ''' </summary>
    Public Sub CloseMessageWindow()

        If mWindowHandle Then
            Call DestroyWindow(mWindowHandle)
        End If
        retVal = UnregisterClass(CLASS_NAME, hInstance)
    End Sub

    Public ReadOnly Property AnotherInstanceIsRunning() As Boolean
        Get
            ' The delegate only has to live for the EnumWindows call, which runs the callback
            ' synchronously before returning.
            Dim Callback As New EnumWinProcDel(AddressOf EnumWinProc)
            mAnotherWindowExists = False
            EnumWindows(Callback, 0)
            Return mAnotherWindowExists
        End Get
    End Property


    ''' <summary>
    ''' Called once for each top-level window. Returning 0 stops the enumeration at the first other
    ''' window of this class, and returning -1 (nonzero) continues it.
    ''' </summary>
    Private Function EnumWinProc(ByVal lhWnd As Int32, ByVal lParam As Int32) As Int32
        ' With a limit of 255, GetClassName leaves a null in this 256-character buffer to mark the
        ' end of the name.
        Dim Buffer As New String(Chr(0), 256)
        Dim x As Int32

        x = GetClassName(lhWnd, Buffer, 255)

        ' The name is cut at the first null. For this class's 15-character name the null is at
        ' position 16, which gives Left(Buffer, 15).
        If Strings.Left(Buffer, InStr(Buffer, Strings.Chr(0)) - 1) = CLASS_NAME Then
            ' This object's own window has the same class name, so it is skipped.
            If lhWnd <> mWindowHandle Then
                mAnotherWindowExists = True
                Return (0)
            End If
        End If
        Return (-1)
    End Function


    ''' <summary>
    ''' Any exception from the cleanup is swallowed so that base finalization still runs.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Try
            If mWindowHandle Then
                CloseMessageWindow()
            End If
        Catch ex As Exception
        Finally
            MyBase.Finalize()
        End Try
    End Sub

    ''' <summary>
    ''' Sequential layout and the Auto charset make the fields marshal in the native order and
    ''' character width, so the field order must not change.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential, _
     CharSet:=CharSet.Auto)> _
     Private Structure WNDCLASSEX
        Dim cbSize As Integer
        Dim style As Integer
        Dim lpfnWndProc As WndProcDelgate
        Dim cbClsExtra As Integer
        Dim cbWndExtra As Integer
        Dim hInstance As IntPtr
        Dim hIcon As IntPtr
        Dim hCursor As IntPtr
        Dim hbrBackground As IntPtr
        Dim lpszMenuName As String
        Dim lpszClassName As String
        Dim hIconSm As IntPtr
    End Structure

    <StructLayoutAttribute(LayoutKind.Sequential, _
        CharSet:=CharSet.Auto)> _
        Private Structure MSG
        Dim hWnd As IntPtr
        Dim Message As Integer
        Dim wParam As IntPtr
        Dim lParam As IntPtr
        Dim time As Integer
        Dim pt As POINTAPI
    End Structure

    Private Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure

End Class
