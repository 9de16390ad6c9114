''' <summary>
''' Settings access through the FLTools library. mThisObj is the handle passed to every helper call
''' and stays 0 until IsFastLook or FileName sets it.
''' </summary>
Public Class AppSettings

    Private mIniFile As String                  'Holds location of INI file name (read by FastLook)
    Private mFieldSection As String             'Holds name of INI section
    ''' <summary>
    ''' Passed as the buffer capacity on every string read.
    ''' </summary>
    Private mSize As Integer = 256              'Holds RETURN size of strings
    Private mFLToolsHandle As Integer           'Hold handle to DLL so can FreeLibrary
    Private mThisObj As Integer
    Private mUseRegistry As Boolean
    Private mUseINI As Boolean
    Private mFastLookPath As String
    Private mFastLookUsesReg As Boolean
    Private mFLTools As FLTools_Interface
    Private mFLVersion As Integer

    Public Sub New(ByVal mFLToolsIsLoaded As Boolean, ByVal FLVersion As Integer)

        mFLVersion = FLVersion

        Try
            'Open and get access to FLTools
            Dim dllStr As String
            ' Versions 15 and up use FLTools32.dll and FLTools15. For example, FLVersion 14 uses
            ' FLTools.dll and FLTools14.
            If mFLVersion > 14 Then
                dllStr = gVars.AppPath & "\FLTools32.dll"
            Else
                dllStr = gVars.AppPath & "\FLTools.dll"
            End If

            'If DLL is already loaded (by FastLook) then skip this
            If Not mFLToolsIsLoaded Then
                ' Only loaded when the caller says it is not already loaded. A 0 handle is a load
                ' failure, and End then stops the whole application.
                mFLToolsHandle = DBMS_Main.FLAPI.LoadLibrary(dllStr)
                If mFLToolsHandle = 0 Then
                    'Error opening FLTools.DLL
                    MsgboxA("Cannot load mFLTools!")
                    End
                End If
            End If

            ' The implementation is picked even when the DLL load was skipped.
            If mFLVersion > 14 Then
                mFLTools = New FLTools15
            Else
                mFLTools = New FLTools14
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "AppSettings.mFLToolsIsLoaded")
        End Try

    End Sub

    Public Class INIEntry
        Private mKeyName As String
        Private mValue As String

        Public Sub New(ByVal keyname As String, ByVal Value As String)
            mKeyName = keyname
            mValue = Value
        End Sub
        Public Property KeyName() As String
            Get
                Return mKeyName
            End Get
            Set(ByVal Value As String)
                mKeyName = Value
            End Set
        End Property
        Public Property Value() As String
            Get
                Return mValue
            End Get
            Set(ByVal Value As String)
                mValue = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Two calls: the first, with size 0, only asks for the needed length, and the second fills a
    ''' buffer of that length. It returns an empty array when nothing is found.
    ''' </summary>
    Public Function GetTotalIniEntriesInSection(ByVal Section As String) As INIEntry()
        Dim iniEnt() As INIEntry = {}
        Try

            ' A placeholder buffer for the size query.
            Dim xmlstr As New String(Chr(0), 10)
            Dim iSize As Integer
            iSize = mFLTools.FLUserGetTotalIniEntriesInSection(mThisObj, Section, xmlstr, 0)

            If iSize > 0 Then
                xmlstr = New String(Chr(0), iSize)
                iSize = mFLTools.FLUserGetTotalIniEntriesInSection(mThisObj, Section, xmlstr, iSize)
                ' Results of 5 characters or fewer are treated as empty.
                If xmlstr.Length > 5 Then

                    ' Version 15 and up returns XML of INI/E elements. Each element holds a key
                    ' node then a value node, and elements without exactly two children are
                    ' skipped.
                    If mFLVersion > 14 Then

                        Dim xmlDocument As New System.Xml.XmlDocument
                        ' With no resolver, external DTDs and entities are not fetched while
                        ' loading.
                        xmlDocument.XmlResolver = Nothing
                        xmlDocument.LoadXml(xmlstr)
                        Dim Entries As System.Xml.XmlNodeList = xmlDocument.SelectNodes("//INI/E")
                        Dim oneEntry As System.Xml.XmlNode
                        For Each oneEntry In Entries
                            If oneEntry.ChildNodes.Count = 2 Then
                                ' The array starts empty (UBound -1) and grows by one per accepted
                                ' entry.
                                ReDim Preserve iniEnt(UBound(iniEnt) + 1)
                                iniEnt(UBound(iniEnt)) = New INIEntry(oneEntry.ChildNodes(0).InnerText, oneEntry.ChildNodes(1).InnerText)
                            End If
                        Next

                    Else
                        ' Older versions return NUL-separated key=value pairs ending in a double
                        ' NUL. With no double NUL, Left gets -1 and throws, and the catch returns
                        ' what was built so far.
                        xmlstr = Left(xmlstr, InStr(xmlstr, Chr(0) & Chr(0)) - 1)
                        Dim Entries() As String = xmlstr.Split(Chr(0))
                        Dim OneEntry As String()
                        Dim Entry As String
                        For Each Entry In Entries
                            ' Splits on "=". An entry must hold exactly one "=": "A=1" is kept,
                            ' while "A" and "A=1=2" are dropped.
                            OneEntry = Entry.Split(Chr(61))
                            If OneEntry.Length = 2 Then
                                ReDim Preserve iniEnt(UBound(iniEnt) + 1)
                                iniEnt(UBound(iniEnt)) = New INIEntry(OneEntry(0), OneEntry(1))
                            End If
                        Next
                    End If
                End If
            End If
            Return iniEnt
        Catch ex As Exception
            HandleError(True, ex, "", "AppSettings.GetTotalIniEntriesInSection")
            ' An error returns the entries collected before the failure, not Nothing.
            Return iniEnt
        End Try

    End Function

    Public WriteOnly Property IsFastLook() As Boolean
        'Specifies whether this program is loading FastLook or is called by FastLook
        'If set to True then the program will create the FastLook UserINI object.
        'If called by FastLook then will take the UserINI object created by creating
        'the FastLook.
        Set(ByVal Value As Boolean)
            Try
                Dim iret As Integer

                Dim sString As New System.Text.StringBuilder(256)

                ' True takes control 12. False keeps whatever mThisObj already holds.
                If Value Then
                    'Working inside FastLook
                    mThisObj = mFLTools.GetControl(12)
                Else
                    'Working outside FastLook
                End If
                ' The profile path is read into sString, and both it and iret are discarded.
                iret = mFLTools.FLUserGetProfilePath(mThisObj, sString)

            Catch ex As Exception
                HandleError(True, ex, "", "AppSettings.IsFastLook")
            End Try
        End Set
    End Property

    Public Property UseRegistry() As Boolean
        'Sets the program to use the registry to read and write settings.
        'If UseRegistry is set to True, the UseINI is automatically set to false
        Get
            Return mUseRegistry
        End Get
        Set(ByVal Value As Boolean)
            Try
                mUseRegistry = Value
                ' UseRegistry and UseINI are always opposite. Setting either one sets the other.
                If mUseRegistry Then
                    mUseINI = False
                Else
                    mUseINI = True
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "AppSettings.UseRegistry")
            End Try
        End Set
    End Property

    Public Property UseINI() As Boolean
        'Sets the program to use the INI file to read and write settings.
        'If UseINI is set to True, the UseRegistry is automatically set to false
        Get
            Return mUseINI
        End Get
        Set(ByVal Value As Boolean)
            mUseINI = Value
            If mUseINI Then
                mUseRegistry = False
            Else
                mUseRegistry = True
            End If
        End Set
    End Property

    Public WriteOnly Property FileName() As String
        'Sets the name of the INI file to read and write to.
        'if UseRegistry is TRUE then you can leave this alone
        Set(ByVal Value As String)
            Try
                Dim iRet As Integer

                ' The handle comes from control 10 for registry or 11 for INI, so set UseRegistry
                ' or UseINI before FileName. An empty name keeps the current handle but is still
                ' passed on.
                If Value <> "" Then
                    If mUseRegistry Then
                        mThisObj = mFLTools.GetControl(10)
                    Else
                        mThisObj = mFLTools.GetControl(11)
                    End If
                End If
                mFLTools.FLUserSetProfilePath(mThisObj, Value)
            Catch ex As Exception
                HandleError(True, ex, "", "AppSettings.FileName")
            End Try
        End Set
    End Property
    Public ReadOnly Property WinPath() As String
        'Returns Window Path (return = "" if fails)
        Get
            Try
                Dim sString As New System.Text.StringBuilder(256)
                DBMS_Main.FLAPI.GetWindowsDirectory(sString, 255)
                WinPath = sString.ToString
                ' A trailing backslash is always appended. Any error returns "".
                If Right(WinPath, 1) <> "\" Then WinPath = WinPath & "\"
                Exit Property
            Catch
                'OK to ignore errors here
            End Try
            WinPath = ""

        End Get

    End Property

    Public WriteOnly Property Section() As String
        'Sets the INI section where the values are read and written to.
        'Start out with secion as [Field Tools].  Can have more then one.
        Set(ByVal Value As String)
            Try
                Dim iRet As Integer

                ' This becomes the current section for ReadString, ReadInt, WriteString and
                ' WriteInt.
                mFieldSection = Value
                mFLTools.FLUserSetSectionName(mThisObj, mFieldSection)
            Catch ex As Exception
                HandleError(True, ex, "", "AppSettings.Section")
            End Try
        End Set
    End Property

    Public Function ReadString(ByVal ValueName As String, Optional ByVal DefaultValue As String = "") As String
        Try
            Dim iRet As Integer

            Dim sString As New System.Text.StringBuilder(mSize)
            ' The helper's return code is ignored. Errors return "" instead of DefaultValue.
            iRet = mFLTools.FLUserGetString(mThisObj, ValueName, DefaultValue, sString, mSize)
            ReadString = sString.ToString
        Catch ex As Exception
            HandleError(True, ex, "", "AppSettings.ReadString")
            Return ""
        End Try

    End Function

    Public Function ReadStringInSection(ByVal Section As String, ByVal ValueName As String, Optional ByVal DefaultValue As String = "") As String
        Try
            Dim iRet As Integer

            Dim sString As New System.Text.StringBuilder(mSize)
            iRet = mFLTools.FLUserGetStringInSection(mThisObj, Section, ValueName, DefaultValue, sString, mSize)
            ReadStringInSection = sString.ToString

        Catch ex As Exception
            HandleError(True, ex, "", "AppSettings.ReadStringInSection")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' No Try here, so exceptions reach the caller, unlike the string reads.
    ''' </summary>
    Public Function ReadInt(ByVal ValueName As String, Optional ByVal DefaultValue As Integer = 0) As Integer
        Dim iret As Integer
        iret = mFLTools.FLUserGetInt(mThisObj, ValueName, DefaultValue)

        Return iret
    End Function

    Public Function ReadIntInSection(ByVal Section As String, ByVal ValueName As String, Optional ByVal DefaultValue As Integer = 0) As Integer
        ReadIntInSection = mFLTools.FLUserGetIntInSection(mThisObj, Section, ValueName, DefaultValue)
    End Function

    Public Sub WriteInt(ByVal ValueName As String, ByVal Value As Integer)
        ' Ints are stored as text.
        mFLTools.FLUserWriteString(mThisObj, ValueName, Value.ToString)
    End Sub

    Public Sub WriteString(ByVal ValueName As String, ByVal Value As String)
        mFLTools.FLUserWriteString(mThisObj, ValueName, Value)
    End Sub

    Public Sub WriteStringToSection(ByVal Section As String, ByVal ValueName As String, ByVal Value As String)
        mFLTools.FLUserWriteStringToSection(mThisObj, Section, ValueName, Value)
    End Sub

    ''' <summary>
    ''' Returns the text before the first NUL. For example, "ab" &amp; NUL &amp; "x" gives "ab". A
    ''' string with no NUL, or one starting with NUL, gives "".
    ''' </summary>
    Private Function ConvertString(ByVal OldString As String) As String
        'Converts the NULL terminated string and removes header and footer
        Try
            Dim EndLoc As Integer

            EndLoc = InStr(1, OldString, vbNullChar)

            If EndLoc > 1 Then
                ConvertString = Mid(OldString, 1, EndLoc - 1)
            Else
                ConvertString = ""
            End If
            Exit Function
        Catch ex As Exception
            HandleError(True, ex, "", "AppSettings.ConvertString")
            Return ""
        End Try
    End Function


End Class
