' Holds the user's right-click settings: whether a click does nothing, runs one command, or shows
' a menu, plus which menu entries appear and in what order. The settings are loaded in the
' constructor and written back by Save, using the same three keys. The menu order is kept both as
' a comma-separated string and as an integer array whose slot 0 is unused, and the two properties
' that set one also rebuild the other. The full list of allowed entries and the default menu are
' built on first read and cached.
Option Strict On
Option Explicit On
Imports System.Data.OleDb

''' <summary>
''' Menu entries are plain integers, kept both in mMenuString and in mCurrentTools.
''' </summary>
Public Class RightClickAction
Enum ACTION_TYPE
    None = 0
    ExecuteCommand = 1
    DisplayMenu = 2
End Enum

    Sub New()
        Try
            ' The stored integer is cast straight to ACTION_TYPE; when the key is missing,
            ' DisplayMenu is used.
            mAction = CType(FLUser.ReadInt("RightClickAction", ACTION_TYPE.DisplayMenu), ACTION_TYPE)
            mSingleCommand = FLUser.ReadInt("RightClickCommand", 263)
            Dim tStr As String = FLUser.ReadString("RightClickMenu", "800,524,6000,543,257,6000,263,798,264,265,267,268,6000,266,6000,270,6000,517")
            ' Routing through the MenuString property parses the string into mCurrentTools. An
            ' empty stored value skips this, and mCurrentTools then stays Nothing.
            If tStr <> "" Then MenuString = tStr
        Catch Ex As Exception
            HandleError(True, Ex, "", "RightClickAction.New")
        End Try
    End Sub

    ''' <summary>
    ''' mMenuString is written as the single source of the menu order; mCurrentTools is rebuilt from
    ''' it on the next load.
    ''' </summary>
    Public Sub Save()
        FLUser.WriteInt("RightClickAction", CInt(mAction))
        FLUser.WriteInt("RightClickCommand", mSingleCommand)
        FLUser.WriteString("RightClickMenu", mMenuString)
    End Sub

    ''' <summary>
    ''' Built on the first read and returned by reference afterwards, so changes a caller makes to
    ''' the array persist in the cache.
    ''' </summary>
    Public ReadOnly Property AllToolsCollection() As Integer()
        Get
            If mMenuIndexCollection Is Nothing Then BuildMenuIndexCollection()
            Return mMenuIndexCollection
        End Get
    End Property

    ''' <summary>
    ''' Built on first read, like AllToolsCollection, and cached.
    ''' </summary>
    Public ReadOnly Property DefaultToolsCollection() As Integer()
        Get
            If mDefaultMenuIndexCollection Is Nothing Then BuildDefaultMenuIndexCollection()
            Return mDefaultMenuIndexCollection
        End Get
    End Property

    ' Current Tools is stored as an array of indexes
    Public Property CurrentTools() As Integer()
        Get
            Return mCurrentTools
        End Get
        Set(ByVal Value As Integer())
            Dim indx As Integer
            Dim i As Integer

            Dim newMenuString As String = ""
            ' Stored as given, without going through the MenuString parser; only the string is
            ' derived here.
            mCurrentTools = Value
            For Each indx In Value
                ' Zero entries are skipped, so an unused slot 0 drops out: {0, 800, 524} becomes
                ' "800,524".
                If indx <> 0 Then
                    If newMenuString = "" Then
                        newMenuString = indx.ToString
                    Else
                        newMenuString += "," & indx.ToString
                    End If
                End If
            Next indx
            mMenuString = newMenuString
        End Set
    End Property

    Public Property Action() As ACTION_TYPE
        Get
            Return mAction
        End Get
        Set(ByVal Value As ACTION_TYPE)
            mAction = Value
        End Set
    End Property

    Public Property SingleCommand() As Integer
        Get
            Return mSingleCommand
        End Get
        Set(ByVal Value As Integer)
            mSingleCommand = Value
        End Set
    End Property

    Public Property MenuString() As String
        Get
            Return mMenuString
        End Get
        Set(ByVal Value As String)
            ' Parses a comma-separated list into mCurrentTools, starting with slot 0 unused, so
            ' "800,524" becomes {0, 800, 524}; empty pieces such as those in "800,,524" are
            ' skipped.
            Try
                ' The field starts as "", so setting "" on a new instance changes nothing and
                ' leaves mCurrentTools as Nothing.
                If Value <> mMenuString Then
                    ReDim mCurrentTools(0)
                    mMenuString = Value
                    Dim i As Integer
                    Dim splitstr() As String = mMenuString.Split(","c)
                    If Not splitstr Is Nothing Then
                        For i = 0 To UBound(splitstr)
                            If splitstr(i) <> "" Then
                                ReDim Preserve mCurrentTools(UBound(mCurrentTools) + 1)
                                ' CInt raises on a non-numeric piece; the Catch then leaves
                                ' mMenuString updated while mCurrentTools holds only the entries
                                ' parsed before that piece.
                                mCurrentTools(UBound(mCurrentTools)) = CInt(splitstr(i))
                            End If
                        Next
                    End If
                End If
            Catch Ex As Exception
                HandleError(True, Ex, "", "RightClickAction.MenuString")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Uses the built-in list only when the DataStub call returns False.
    ''' </summary>
    Private Sub BuildDefaultMenuIndexCollection()
        If DataStub.Data_OverrideDefaultRightClickMenuCollection(mDefaultMenuIndexCollection) = False Then
            Dim i As Integer
            ' Bound 18 gives slots 0 to 18; filling starts at 1, so slot 0 stays 0, matching the
            ' layout of mCurrentTools.
            ReDim mDefaultMenuIndexCollection(18)
            i = 1
            mDefaultMenuIndexCollection(i) = 800 : i += 1
            mDefaultMenuIndexCollection(i) = 524 : i += 1
            mDefaultMenuIndexCollection(i) = 6000 : i += 1
            mDefaultMenuIndexCollection(i) = 543 : i += 1
            mDefaultMenuIndexCollection(i) = 257 : i += 1
            mDefaultMenuIndexCollection(i) = 6000 : i += 1
            mDefaultMenuIndexCollection(i) = 263 : i += 1
            mDefaultMenuIndexCollection(i) = 264 : i += 1
            mDefaultMenuIndexCollection(i) = 265 : i += 1
            mDefaultMenuIndexCollection(i) = 267 : i += 1
            mDefaultMenuIndexCollection(i) = 268 : i += 1
            mDefaultMenuIndexCollection(i) = 6000 : i += 1
            mDefaultMenuIndexCollection(i) = 266 : i += 1
            mDefaultMenuIndexCollection(i) = 6000 : i += 1
            mDefaultMenuIndexCollection(i) = 270 : i += 1
            mDefaultMenuIndexCollection(i) = 6000 : i += 1
            mDefaultMenuIndexCollection(i) = 517 : i += 1
            mDefaultMenuIndexCollection(i) = 522
        End If
    End Sub

    Private Sub BuildMenuIndexCollection()
        Dim i As Integer

        ' Bound 91 gives 92 slots; the 76 values below fill slots 1 to 76, and slots 0 and 77 to
        ' 91 are left at zero here.
        ReDim mMenuIndexCollection(91)
        i = 1
        mMenuIndexCollection(i) = 800 : i += 1
        mMenuIndexCollection(i) = 524 : i += 1
        mMenuIndexCollection(i) = 543 : i += 1
        mMenuIndexCollection(i) = 526 : i += 1
        mMenuIndexCollection(i) = 554 : i += 1
        mMenuIndexCollection(i) = 555 : i += 1
        mMenuIndexCollection(i) = 557 : i += 1
        mMenuIndexCollection(i) = 556 : i += 1
        mMenuIndexCollection(i) = 783 : i += 1
        mMenuIndexCollection(i) = 771 : i += 1
        mMenuIndexCollection(i) = 770 : i += 1
        mMenuIndexCollection(i) = 772 : i += 1
        mMenuIndexCollection(i) = 773 : i += 1
        mMenuIndexCollection(i) = 774 : i += 1
        mMenuIndexCollection(i) = 775 : i += 1
        mMenuIndexCollection(i) = 263 : i += 1
        mMenuIndexCollection(i) = 264 : i += 1
        mMenuIndexCollection(i) = 265 : i += 1
        mMenuIndexCollection(i) = 266 : i += 1
        mMenuIndexCollection(i) = 267 : i += 1
        mMenuIndexCollection(i) = 268 : i += 1
        mMenuIndexCollection(i) = 257 : i += 1
        mMenuIndexCollection(i) = 517 : i += 1
        mMenuIndexCollection(i) = 518 : i += 1
        mMenuIndexCollection(i) = 519 : i += 1
        mMenuIndexCollection(i) = 520 : i += 1
        mMenuIndexCollection(i) = 521 : i += 1
        mMenuIndexCollection(i) = 522 : i += 1
        mMenuIndexCollection(i) = 270 : i += 1
        mMenuIndexCollection(i) = 271 : i += 1
        mMenuIndexCollection(i) = 798 : i += 1
        mMenuIndexCollection(i) = 551 : i += 1
        mMenuIndexCollection(i) = 536 : i += 1
        mMenuIndexCollection(i) = 537 : i += 1
        mMenuIndexCollection(i) = 538 : i += 1
        mMenuIndexCollection(i) = 539 : i += 1
        mMenuIndexCollection(i) = 540 : i += 1
        mMenuIndexCollection(i) = 541 : i += 1
        mMenuIndexCollection(i) = 542 : i += 1
        mMenuIndexCollection(i) = 780 : i += 1
        mMenuIndexCollection(i) = 272 : i += 1
        mMenuIndexCollection(i) = 545 : i += 1
        mMenuIndexCollection(i) = 530 : i += 1
        mMenuIndexCollection(i) = 531 : i += 1
        mMenuIndexCollection(i) = 273 : i += 1
        mMenuIndexCollection(i) = 274 : i += 1
        mMenuIndexCollection(i) = 275 : i += 1
        mMenuIndexCollection(i) = 276 : i += 1
        mMenuIndexCollection(i) = 277 : i += 1
        mMenuIndexCollection(i) = 278 : i += 1
        mMenuIndexCollection(i) = 279 : i += 1
        mMenuIndexCollection(i) = 280 : i += 1
        mMenuIndexCollection(i) = 281 : i += 1
        mMenuIndexCollection(i) = 282 : i += 1
        mMenuIndexCollection(i) = 283 : i += 1
        mMenuIndexCollection(i) = 284 : i += 1
        mMenuIndexCollection(i) = 285 : i += 1
        mMenuIndexCollection(i) = 286 : i += 1
        mMenuIndexCollection(i) = 292 : i += 1
        mMenuIndexCollection(i) = 535 : i += 1
        mMenuIndexCollection(i) = 293 : i += 1
        mMenuIndexCollection(i) = 552 : i += 1
        mMenuIndexCollection(i) = 553 : i += 1
        mMenuIndexCollection(i) = 781 : i += 1
        mMenuIndexCollection(i) = 782 : i += 1
        mMenuIndexCollection(i) = 294 : i += 1
        mMenuIndexCollection(i) = 295 : i += 1
        mMenuIndexCollection(i) = 776 : i += 1
        mMenuIndexCollection(i) = 777 : i += 1
        mMenuIndexCollection(i) = 779 : i += 1
        mMenuIndexCollection(i) = 300 : i += 1
        mMenuIndexCollection(i) = 513 : i += 1
        mMenuIndexCollection(i) = 514 : i += 1
        mMenuIndexCollection(i) = 515 : i += 1
        mMenuIndexCollection(i) = 516 : i += 1
        mMenuIndexCollection(i) = 6000

        ' Runs after the fixed list, so any additions from DataStub come after these entries.
        DataStub.Data_AddRightClickMenusToList(mMenuIndexCollection)
    End Sub

    ''' <summary>
    ''' Filled lazily by BuildMenuIndexCollection and cached; Nothing until AllToolsCollection is
    ''' first read.
    ''' </summary>
    Private mMenuIndexCollection As Integer() 'pointers to allowed menus
    Private mDefaultMenuIndexCollection As Integer()
    ''' <summary>
    ''' Slot 0 is unused when filled by MenuString; it is Nothing until a non-empty menu string is
    ''' set.
    ''' </summary>
    Private mCurrentTools As Integer()
    Private mMenuString As String = ""
    Private mAction As ACTION_TYPE = ACTION_TYPE.None
    Private mSingleCommand As Integer = (0)
End Class
