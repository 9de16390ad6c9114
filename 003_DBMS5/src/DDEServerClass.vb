Imports System.Runtime.InteropServices
''' <summary>
''' This class registers a DDE server name and closes itself when that name is already served. It
''' raises DDE_ExecuteReceived for execute strings that look like commands or macros.
''' </summary>
Public Class DDEServerClass

    Private mTopic As String
    ''' <summary>
    ''' This is the instance id that DdeInitialize fills in. Every other Dde call in this class
    ''' passes it.
    ''' </summary>
    Public lInstID As Integer
    Public hszDDEItemAdvise As Integer
    ' Used in DDEPostAdvise
    Public Const DDE_ADVISE As String = "MyAdvise"
    Public Const DDE_REQUEST As String = "MyRequest"
    Public Const DDE_POKE As String = "MyPoke"

    Public Const MAGIC_NUMBER As Integer = 3

    Public Const DDE_REQUEST_STRING As String = "The server input window is empty."

    ' DdeInitialize Return Values
    Public Const DMLERR_NO_ERROR As Integer = &H0
    Public Const DMLERR_ADVACKTIMEOUT As Integer = &H4000
    Public Const DMLERR_BUSY As Integer = &H4001
    Public Const DMLERR_DATAACKTIMEOUT As Integer = &H4002
    Public Const DMLERR_DLL_NOT_INITIALIZED As Integer = &H4003
    Public Const DMLERR_DLL_USAGE As Integer = &H4004
    Public Const DMLERR_EXECACKTIMEOUT As Integer = &H4005
    Public Const DMLERR_INVALIDPARAMETER As Integer = &H4006
    Public Const DMLERR_LOW_MEMORY As Integer = &H4007
    Public Const DMLERR_MEMORY_ERROR As Integer = &H4008
    Public Const DMLERR_NOTPROCESSED As Integer = &H4009
    Public Const DMLERR_NO_CONV_ESTABLISHED As Integer = &H400A
    Public Const DMLERR_POKEACKTIMEOUT As Integer = &H400B
    Public Const DMLERR_POSTMSG_FAILED As Integer = &H400C
    Public Const DMLERR_REENTRANCY As Integer = &H400D
    Public Const DMLERR_SERVER_DIED As Integer = &H400E
    Public Const DMLERR_SYS_ERROR As Integer = &H400F
    Public Const DMLERR_UNADVACKTIMEOUT As Integer = &H4010
    Public Const DMLERR_UNFOUND_QUEUE_ID As Integer = &H4011

    ' DdeInitialize Commands
    Public Const APPCMD_FILTERINITS As Integer = &H20

    Public Const XCLASS_BOOL As Integer = &H1000
    Public Const XCLASS_DATA As Integer = &H2000
    Public Const XCLASS_FLAGS As Integer = &H4000
    Public Const XCLASS_NOTIFICATION As Integer = &HFFFF8000
    Public Const XTYPF_NOBLOCK As Integer = &H2

    ' DDE Transactions
    Public Const XTYP_ADVDATA As Integer = &H4010
    Public Const XTYP_ADVREQ As Integer = &H2022
    Public Const XTYP_ADVSTART As Integer = &H1030
    Public Const XTYP_ADVSTOP As Integer = &HFFFF8040
    Public Const XTYP_CONNECT As Integer = &H1062
    Public Const XTYP_CONNECT_CONFIRM As Integer = &HFFFF8072
    Public Const XTYP_DISCONNECT As Integer = &HFFFF80C2
    Public Const XTYP_ERROR As Integer = &HFFFF8002
    Public Const XTYP_EXECUTE As Integer = &H4050
    Public Const XTYP_MASK As Integer = &HF0
    Public Const XTYP_MONITOR As Integer = &HFFFF80F2
    Public Const XTYP_POKE As Integer = &H4090
    Public Const XTYP_REGISTER As Integer = &HFFFF80A2
    Public Const XTYP_REQUEST As Integer = &H20B0
    Public Const XTYP_SHIFT As Short = 4
    Public Const XTYP_UNREGISTER As Integer = &HFFFF80D2
    Public Const XTYP_WILDCONNECT As Boolean = True
    Public Const XTYP_XACT_COMPLETE As Integer = &HFFFF8080

    ' Code Page Constants
    Public Const CP_WINANSI As Integer = 1004
    Public Const CP_WINUNICODE As Integer = 1200

    ' ClipBoard Formats
    Public Const CF_TEXT As Integer = 1

    ' Common Bit Fields
    Public Const CBF_SKIP_ALLNOTIFICATIONS As Integer = &H3C0000

    ' Indefinite Timeout? (SendMessage:TimeOut)
    Public Const TIMEOUT_ASYNC As Integer = -1

    ' DDE Flags
    Public Const DNS_REGISTER As Integer = 1
    Public Const DNS_UNREGISTER As Integer = 2
    Public Const DDE_FACK As Short = &H8000S
    Public Const DDE_FBUSY As Integer = &H4000
    Public Const DDE_FNOTPROCESSED As Integer = &H0

    ' DdeAccessData flags
    Public Const HDATA_APPOWNED As Integer = &H1

    ' Callback Definition
    Public Delegate Function DDECallbackDelegate(ByVal uType As Integer, _
                                                 ByVal uFmt As Integer, _
                                                 ByVal hConv As Integer, _
                                                 ByVal hszString1 As Integer, _
                                                 ByVal hszString2 As Integer, _
                                                 ByVal hData As Integer, _
                                                 ByVal dwData1 As Integer, _
                                                 ByVal dwData2 As Integer) As Integer

    ' Variable for callback
    Private DDE_Delegate As DDECallbackDelegate

    ' String handle for this app
    Private hszDDEServer As Integer

    ' String handle for what we're providing data on
    Private hszDDETopic As Integer

    ' String handle for what we're providing data on
    Private hszDDEItemPoke As Integer

    Private bRunning As Boolean

    ' Control if we've closed or not
    Private HasClosed As Boolean = False

    ''' <summary>
    ''' The ANSI entry point matches the CP_WINANSI string handles created in New.
    ''' </summary>
    Declare Function DdeInitialize Lib "user32" _
    Alias "DdeInitializeA" _
    (ByRef pidInst As Integer, _
     ByVal pfnCallback As DDECallbackDelegate, _
     ByVal afCmd As Integer, ByVal ulRes As Integer) As Short

    Declare Function DdeUninitialize Lib "user32" _
    (ByVal idInst As Integer) As Integer

    Declare Function DdeNameService Lib "user32" _
    (ByVal idInst As Integer, ByVal hsz1 As Integer, _
     ByVal hsz2 As Integer, ByVal afCmd As Integer) As Integer

    Declare Function DdeConnect Lib "user32" _
    (ByVal idInst As Integer, _
     ByVal hszService As Integer, _
     ByVal hszTopic As Integer, ByRef pCC As Integer) As Integer

    Declare Function DdeDisconnect Lib "user32" _
    (ByVal hConv As Integer) As Integer

    Declare Function DdeCreateStringHandle Lib "user32" _
    Alias "DdeCreateStringHandleA" _
    (ByVal idInst As Integer, _
     ByVal psz As String, ByVal iCodePage As Integer) As Integer

    Declare Function DdeFreeStringHandle Lib "user32" _
    (ByVal idInst As Integer, ByVal hsz As Integer) As Integer

    Declare Function DdeQueryString Lib "user32" _
    Alias "DdeQueryStringA" _
    (ByVal idInst As Integer, ByVal hsz As Integer, _
     ByVal psz As String, ByVal cchMax As Integer, _
     ByVal iCodePage As Integer) As Integer

    Declare Function DdeCreateDataHandle Lib "user32" _
    (ByVal idInst As Integer, _
     ByVal pSrc As String, _
     ByVal cb As Integer, _
     ByVal cbOff As Integer, _
     ByVal hszItem As Integer, _
     ByVal wFmt As Integer, ByVal afCmd As Integer) As Integer

    Declare Function DdeClientTransaction Lib "user32" _
    (ByVal pData As String, _
     ByVal cbData As Integer, _
     ByVal hConv As Integer, _
     ByVal hszItem As Integer, _
     ByVal wFmt As Integer, _
     ByVal wType As Integer, _
     ByVal dwTimeout As Integer, _
     ByRef pdwResult As Integer) As Integer

    Declare Function DdeGetData Lib "user32" _
    (ByVal hData As Integer, _
     ByVal pDst As String, _
     ByVal cbMax As Integer, ByVal cbOff As Integer) As Integer

    Declare Function DdeFreeDataHandle Lib "user32" _
    (ByVal hData As Integer) As Integer

    Declare Function DdeGetLastError Lib "user32" _
    (ByVal idInst As Integer) As Integer

    Declare Function DdePostAdvise Lib "user32" _
    (ByVal idInst As Integer, _
     ByVal hszTopic As Integer, _
     ByVal hszItem As Integer) As Integer

    Public Sub New(ByVal ServerName As String, Optional ByVal Topic As String = "")
        Try
            Dim iRet As Integer

            ' The delegate is kept in a field so the garbage collector does not reclaim it while
            ' user32 still holds the callback pointer; it stays alive as long as this object does.
            DDE_Delegate = AddressOf DDECallback

            ' DdeInitialize needs lInstID to be 0 so that it creates a new instance.
            ' APPCMD_FILTERINITS keeps connect requests away until the name is registered.
            iRet = DdeInitialize(lInstID, DDE_Delegate, APPCMD_FILTERINITS, 0)

            ' See if the initialize worked.
            If iRet <> DMLERR_NO_ERROR Then
                ' Did not ok.
                Exit Sub
            End If

            ' This is a normal way to setup a DDE server
            ' Create the servername item and the topic name.
            ' Both MUST be different. Though the topic string can be
            ' empty, it should be just "" and NOT NULL

            hszDDEServer = DdeCreateStringHandle(lInstID, ServerName, CP_WINANSI)
            ' When the topic is empty, hszDDETopic stays 0 and no handle is created for it.
            If Topic <> "" Then hszDDETopic = DdeCreateStringHandle(lInstID, Topic, CP_WINANSI)
            mTopic = Topic

            ' Connect to the conversation partner testing if our Topic Partner is there.
            iRet = DdeConnect(lInstID, hszDDEServer, hszDDETopic, 0)
            If iRet <> 0 Then
                Close()
                Exit Sub
            End If

            ' Go ahead and register ourself as a server.
            iRet = DdeNameService(lInstID, hszDDEServer, 0, DNS_REGISTER)

            ' DdeNameService returns nonzero on success. Only then is bRunning set, so Close
            ' unregisters only a name that was really registered.
            If iRet <> 0 Then
                ' We are now officiallly running.
                bRunning = True
            End If
        Catch ex As Exception
            ' Any exception during setup is reported here, and the object stays unregistered.
            MsgBox("Form1_Load: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The event receives this server and the trimmed execute text.
    ''' </summary>
    Public Event DDE_ExecuteReceived As DDE_ExecuteReceivedDelegate

    ''' <summary>
    ''' This is called by user32 for each DDE transaction. It must return quickly, because DDE waits
    ''' until it returns.
    ''' </summary>
    Function DDECallback(ByVal uType As Integer, _
                           ByVal uFmt As Integer, _
                           ByVal hConv As Integer, _
                           ByVal hszString1 As Integer, _
                           ByVal hszString2 As Integer, _
                           ByVal hData As Integer, _
                           ByVal dwData1 As Integer, _
                           ByVal dwData2 As Integer) As Integer

        ' This is a typical Callback routine. This has to be nice and quick.
        ' Hence we debug.print instead of using msgbox. msgbox steals focus and basically DDE
        ' is halted while waiting for the OK.
        Dim cDDE As String
        Dim hLen As Integer

        ' 0 is the default reply for every transaction type not handled below and for any failure
        ' caught here.
        DDECallback = 0
        Try


            Select Case uType

                Case XTYP_CONNECT
                    ' Another app is trying to establish a conversation with us and is passing the string handle
                    ' for the topic.

                    ' Suggested Code and Comments for this condition: (From MSDN DDE Topic in Help Index)
                    ' As the server app, your response to a XTYP_CONNECT transaction depends on whether you can
                    ' support the topic string contained in the transaction. Generally, if a server app can
                    ' support a topic string of any sort, you should check if the topic string is NULL using the
                    ' DdeCmpStringHandles function. If the topic string is [something] and your server can
                    ' handle any topic, create a handle for the topic and return it to the client app. If you
                    ' are unable to post XTYP_ADVDATA transactions because you do not have a callback function,
                    ' do not respond. Therefore, if you can not support the topic in the XTYP_CONNECT
                    ' transaction, your application should not return a string or data handle value of any type.
                    ' See the descriptions of the DdeCmpStringHandles and DdeCreateDataHandle functions in
                    ' Chapter 4 for instructions on using these functions.

                    Debug.Print("Connect")
                    ' Any nonzero return accepts the conversation, and XCLASS_NOTIFICATION is
                    ' nonzero, so every connect request is accepted.
                    DDECallback = XCLASS_NOTIFICATION ' Need this if not ignored. No busy please.

                Case XTYP_EXECUTE  ' A DDE Macro has been sent to us.
                    ' The first call, with no buffer and size 0, only asks for the size. For
                    ' example, "/PN x" plus its terminator gives 6, so six spaces are allocated
                    ' and filled by the second call.
                    hLen = DdeGetData(hData, vbNullString, 0, 0)
                    cDDE = Space(hLen)
                    DdeGetData(hData, cDDE, hLen, 0)
                    ' The text is cut at the first null character. If there is none, the length
                    ' becomes -1 and Left throws. The exception is caught below, and the callback
                    ' returns 0.
                    cDDE = Left(cDDE, InStr(cDDE, Chr(0)) - 1)
                    cDDE = Trim(cDDE)
                    ' Only text starting with "/PN" or containing "(" reaches DDE_ExecuteReceived.
                    ' Other text is dropped silently.
                    If cDDE.StartsWith("/PN") Or cDDE.IndexOf("(") >= 0 Then
                        ' By all definitions, Macro languages are executable statement.
                        RaiseEvent DDE_ExecuteReceived(Me, cDDE)
                    Else
                        ' A DDE Macro but not our Macro
                    End If
                    ' The low 16 bits of XCLASS_NOTIFICATION, &H8000, match DDE_FACK. The same
                    ' value is returned whether or not the event was raised.
                    DDECallback = XCLASS_NOTIFICATION
                Case Else
                    Debug.Print("NotProcessed")
            End Select
        Catch ex As Exception
            HandleError(True, ex, "", "DDECallback")
        End Try
        ' Return something for the noop bug.

    End Function
    Sub Close()
        ' HasClosed makes later calls do nothing, so DdeUninitialize runs at most once per
        ' instance.
        If Not HasClosed Then
            HasClosed = True

            ' If we were running, do this also.
            If bRunning Then DdeNameService(lInstID, hszDDEServer, 0, DNS_UNREGISTER)

            ' Cleanup handles and uninitialize, then exit
            If hszDDEServer <> 0 Then DdeFreeStringHandle(lInstID, hszDDEServer)
            If hszDDETopic <> 0 Then DdeFreeStringHandle(lInstID, hszDDETopic)

            ' DdeUninitialize comes last because every earlier call needs lInstID to be valid.
            DdeUninitialize(lInstID)
        End If
    End Sub

End Class
