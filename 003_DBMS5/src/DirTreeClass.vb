' Hosts a native FLTools directory tree inside a parent window and reports selection changes as a
' .NET event. The constructor loads the library unless the caller says it is already loaded. It
' picks the FLTools15 or FLTools14 wrapper by gVars.Version, creates the tree, registers TreeEvent
' as its callback and starts the tree at c:\. If the library cannot be found or loaded, the
' constructor returns early and mDirTreeInstance stays 0, so every later member that checks it
' does nothing.
Option Explicit On
Imports System.IO

Public Class DirTreeClass
    Private mDirTreeInstance As Integer
    Private mDirTreeLib As Integer
    ''' <summary>
    ''' Keeping the callback delegate in a field keeps it reachable for the garbage collector while
    ''' the native tree can still call it.
    ''' </summary>
    Private thisDelegate As DirTreeSetTreeCallBack_Delegate
    Private mFLTools As FLTools_Interface

    ''' <summary>
    ''' This import is bound to fltools32.dll; the constructor takes the control from mFLTools, which
    ''' is bound to the library it loads.
    ''' </summary>
    Private Declare Function GetControl Lib "fltools32.dll" (ByVal Index As Integer) As Integer

    Public Event DirectoryChanged(ByVal sender As Object)

    Public Sub New(ByVal hWind As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, Optional ByVal FLToolsIsLoaded As Boolean = False)
        Dim mDLL As String

        If gVars.Version > 14 Then
            mDLL = gVars.AppPath & "\FLTools32.dll"
        Else
            mDLL = gVars.AppPath & "\FLTools.dll"
        End If

        ' When FLToolsIsLoaded is True, the file check and LoadLibrary are skipped and mDirTreeLib
        ' stays 0.
        If Not FLToolsIsLoaded Then

            If Not File.Exists(mDLL) Then
                MsgboxA("Could not find FLTOOLS")
                Exit Sub

            End If

            mDirTreeLib = FLAPI.LoadLibrary(mDLL)
            If mDirTreeLib = 0 Then
                MsgboxA("Failed to load FLTOOLS")
                Exit Sub
            End If
        End If

        If gVars.Version > 14 Then
            mFLTools = CType(New FLTools15, FLTools_Interface)
        Else
            mFLTools = CType(New FLTools14, FLTools_Interface)
        End If

        ' Control index 1 is requested from the wrapper, and every later wrapper call is given the
        ' returned handle to address this tree.
        mDirTreeInstance = mFLTools.GetControl(1)
        ' hWind becomes the parent window, and x, y, nWidth and nHeight place the tree inside it;
        ' Move later repositions it with the same four values.
        mFLTools.DirTreeCreateWnd(mDirTreeInstance, x, y, nWidth, nHeight, hWind)
        SetCallback(mDirTreeInstance)
        mFLTools.DirTreeSetCurrentDir(mDirTreeInstance, "c:\")

    End Sub

    Public Property CurrentPath() As String
        Get
            Try
                If mDirTreeInstance <> 0 Then
                    Dim Init As New Text.StringBuilder(256)
                    mFLTools.DirTreeGetCurrentDir(mDirTreeInstance, Init)
                    Return Init.ToString
                Else
                    Return ""
                End If

            Catch ex As Exception
                HandleError(True, ex, "", "DirTreeClass.CurrentPath.Get")
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                If Value = "" Then Exit Property

                If mDirTreeInstance <> 0 Then
                    mFLTools.DirTreeSetCurrentDir(mDirTreeInstance, Value)
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "DirTreeClass.CurrentPath.Set")
            End Try
        End Set
    End Property

    Public Sub Refresh()
        Try
            If mDirTreeInstance <> 0 Then
                ' A little trick to reload the dirtree
                Dim mOldPath As String
                ' The current path is captured first because it is lost once the empty path is
                ' set, and setting it again returns the tree to the same folder.
                mOldPath = CurrentPath
                mFLTools.DirTreeSetCurrentDir(mDirTreeInstance, "")
                mFLTools.DirTreeSetCurrentDir(mDirTreeInstance, mOldPath)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DirTreeClass.Refresh")
        End Try
    End Sub

    Public Sub Move(ByVal X As Integer, ByVal Y As Integer, ByVal width As Integer, ByVal Height As Integer)
        Try
            If mDirTreeInstance <> 0 Then
                mFLTools.DirTreeSetPos(mDirTreeInstance, X, Y, width, Height)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DirTreeClass.Move")
        End Try
    End Sub

    ''' <summary>
    ''' The native tree calls this through thisDelegate; it logs the tree's current folder from a
    ''' 256-character buffer, then raises DirectoryChanged so handlers can query CurrentPath.
    ''' </summary>
    Private Sub TreeEvent(ByVal itree As Integer, ByVal WParam As Integer, ByVal lParam As Integer)

        Dim Init As New Text.StringBuilder(256)
        mFLTools.DirTreeGetCurrentDir(itree, Init)
        DebugOutput("TreeEvent: " & Init.ToString)
        RaiseEvent DirectoryChanged(Me)
    End Sub

    Private Sub SetCallback(ByVal itree As Integer)
        thisDelegate = New DirTreeSetTreeCallBack_Delegate(AddressOf TreeEvent)
        mFLTools.DirTreeSetTreeCallBack(mDirTreeInstance, thisDelegate, 0)
    End Sub

End Class
