Imports System.Runtime.InteropServices

''' <summary>
''' Sends one message at a time through Simple MAPI, the mail interface of Windows (MAPISendMail in
''' MAPI32.DLL). Simple MAPI is present when the registry says so (value MAPI = "1" under
''' HKLM\SOFTWARE\Microsoft\Windows Messaging Subsystem). Where it is not, IsAvailable is False,
''' BeginSession returns False and nothing is sent, so the program keeps its Send items disabled.
''' </summary>
Public Class MAPI

    ''' <summary>
    ''' The recipient classes of Simple MAPI.
    ''' </summary>
    Public Enum howTo
        MAPI_TO = 1
        MAPI_CC = 2
    End Enum

    Private Const MAPI_LOGON_UI As Integer = &H1
    Private Const MAPI_DIALOG As Integer = &H8

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Class MapiMessage
        Public Reserved As Integer
        Public Subject As String
        Public NoteText As String
        Public MessageType As String
        Public DateReceived As String
        Public ConversationID As String
        Public Flags As Integer
        Public Originator As IntPtr
        Public RecipCount As Integer
        Public Recips As IntPtr
        Public FileCount As Integer
        Public Files As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Structure MapiRecipDesc
        Public Reserved As Integer
        Public RecipClass As Integer
        Public Name As String
        Public Address As String
        Public EIDSize As Integer
        Public EntryID As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Structure MapiFileDesc
        Public Reserved As Integer
        Public Flags As Integer
        Public Position As Integer
        Public PathName As String
        Public FileName As String
        Public FileType As IntPtr
    End Structure

    Private Declare Ansi Function MAPISendMail Lib "MAPI32.DLL" (ByVal Session As IntPtr, ByVal UIParam As IntPtr, ByVal Message As MapiMessage, ByVal Flags As Integer, ByVal Reserved As Integer) As Integer

    Private mhWnd As IntPtr
    Private mInSession As Boolean
    Private mRecips As New List(Of MapiRecipDesc)
    Private mFiles As New List(Of MapiFileDesc)
    Public ReadOnly IsAvailable As Boolean
    Public Subject As String = ""
    Public MessageBodyText As String = ""

    ''' <summary>
    ''' hWnd is the window that owns any dialog the mail program shows.
    ''' </summary>
    Public Sub New(ByVal hWnd As Integer)
        mhWnd = New IntPtr(hWnd)
        Try
            Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows Messaging Subsystem")
                IsAvailable = Key IsNot Nothing AndAlso CStr(Key.GetValue("MAPI", "")) = "1"
            End Using
        Catch
            IsAvailable = False
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new message with no recipients, attachments, subject or text. Returns False where
    ''' Simple MAPI is not present.
    ''' </summary>
    Public Function BeginSession() As Boolean
        mRecips.Clear()
        mFiles.Clear()
        Subject = ""
        MessageBodyText = ""
        mInSession = IsAvailable
        Return mInSession
    End Function

    Public Sub AddRecipient(ByVal Address As String, ByVal Name As String, ByVal RecipClass As howTo)
        Dim Recip As New MapiRecipDesc
        Recip.RecipClass = RecipClass
        ' Simple MAPI wants a display name; the address stands in when none is given.
        Recip.Name = If(Name = "", Address, Name)
        Recip.Address = "SMTP:" & Address
        mRecips.Add(Recip)
    End Sub

    Public Sub AddAttachment(ByVal FilePath As String)
        Dim File As New MapiFileDesc
        File.Position = -1
        File.PathName = FilePath
        File.FileName = IO.Path.GetFileName(FilePath)
        mFiles.Add(File)
    End Sub

    ''' <summary>
    ''' Sends the message built since BeginSession and ends the session. With ShowDialog the mail
    ''' program shows the message for the user to edit and send.
    ''' </summary>
    Public Sub SendMessage(ByVal ShowDialog As Boolean)
        If Not mInSession Then Exit Sub
        mInSession = False
        Dim Msg As New MapiMessage
        Msg.Subject = Subject
        Msg.NoteText = MessageBodyText
        Msg.RecipCount = mRecips.Count
        Msg.Recips = ToUnmanagedArray(mRecips)
        Msg.FileCount = mFiles.Count
        Msg.Files = ToUnmanagedArray(mFiles)
        Try
            MAPISendMail(IntPtr.Zero, mhWnd, Msg, MAPI_LOGON_UI Or If(ShowDialog, MAPI_DIALOG, 0), 0)
        Finally
            FreeUnmanagedArray(Of MapiRecipDesc)(Msg.Recips, mRecips.Count)
            FreeUnmanagedArray(Of MapiFileDesc)(Msg.Files, mFiles.Count)
        End Try
    End Sub

    Private Shared Function ToUnmanagedArray(Of T)(ByVal Items As List(Of T)) As IntPtr
        If Items.Count = 0 Then Return IntPtr.Zero
        Dim Size As Integer = Marshal.SizeOf(GetType(T))
        Dim Ptr As IntPtr = Marshal.AllocHGlobal(Size * Items.Count)
        For i As Integer = 0 To Items.Count - 1
            Marshal.StructureToPtr(Items(i), New IntPtr(Ptr.ToInt64 + i * Size), False)
        Next
        Return Ptr
    End Function

    Private Shared Sub FreeUnmanagedArray(Of T)(ByVal Ptr As IntPtr, ByVal Count As Integer)
        If Ptr = IntPtr.Zero Then Exit Sub
        Dim Size As Integer = Marshal.SizeOf(GetType(T))
        For i As Integer = 0 To Count - 1
            Marshal.DestroyStructure(New IntPtr(Ptr.ToInt64 + i * Size), GetType(T))
        Next
        Marshal.FreeHGlobal(Ptr)
    End Sub

End Class
