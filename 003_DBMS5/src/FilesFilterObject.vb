' Wraps the FLTools file-filter control, obtained as control index 14, which holds the filename
' mask, case preservation and a pipe-separated extension list, and drives the file-type picker on
' FileTypesForm. FillFileTypesListFromINI builds the picker from user settings.
' SetSelectedItemsInList then marks the entries that match the current extensions and sets up the
' mask box. The constructor must run first: it loads the library unless told it is loaded, chooses
' the FLTools15 or FLTools14 wrapper by gVars.Version and fetches the handle that every native
' call takes.
Option Explicit On
Imports System.Windows.Forms
Imports System.IO

Public Class FilesFilterObject
    ''' <summary>
    ''' Handle of the native filter control; it stays 0 when GetControl fails, in which case a
    ''' message is shown but the object is still created.
    ''' </summary>
    Private mMe As Integer
    Private mFLToolsHandle As Integer
    Private mListIsSorted As Boolean
    Private mFLTools As FLTools_Interface
    Public Sub New(Optional ByVal FLToolsIsLoaded As Boolean = False)
        Dim mDLL As String

        If gVars.Version > 14 Then
            mDLL = gVars.AppPath & "\FLTools32.dll"
        Else
            mDLL = gVars.AppPath & "\FLTools.dll"
        End If

        If Not FLToolsIsLoaded Then
            mFLToolsHandle = FLAPI.LoadLibrary(mDLL)
            ' A failed load ends the whole application with End instead of returning from the
            ' constructor.
            If mFLToolsHandle = 0 Then
                MsgboxA("Could not load FLTOOLS!")
                End
            End If
        End If

        If gVars.Version > 14 Then
            mFLTools = CType(New FLTools15, FLTools_Interface)
        Else
            mFLTools = CType(New FLTools14, FLTools_Interface)
        End If

        mMe = mFLTools.GetControl(14)
        If mMe = 0 Then
            MsgboxA("Could not get a FilesFilterObject Object!")
        End If
    End Sub

    Public Property SortFileTypes() As Boolean
        Get
            Return mListIsSorted
        End Get
        Set(ByVal Value As Boolean)
            mListIsSorted = Value
        End Set
    End Property

    Public Property PreserveCase() As Boolean
        Get
            Try
                ' The native flag is 1 for on and any other value reads as False; after an error
                ' the getter falls through and returns the Boolean default, False.
                If mFLTools.FF_PreserveCase(mMe) = 1 Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.PreserveCase.Get")
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                If Value = True Then
                    mFLTools.FF_SetPreserveCase(mMe, 1)
                Else
                    mFLTools.FF_SetPreserveCase(mMe, 0)
                End If
                ' Both panel lists are reloaded so names show with the new case setting at once;
                ' when no panel exists, only the control flag changes.
                If DirPanel IsNot Nothing Then
                    DirPanel.RefreshFolderList()
                    DirPanel.RefreshFileList()
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.PreserveCase.Set")
            End Try
        End Set
    End Property

    Public Sub SetSelectedItemsInList(ByRef ThisForm As FileTypesForm)
        Try
            Dim mCheckThis As String
            Dim mList1 As String()
            Dim mCount As Integer
            Dim mFileTypeCount As Integer

            Dim mAutoIdx As Integer
            mAutoIdx = -1

            ' The extensions come from the FFObj instance, and each one is compared
            ' case-insensitively with every picker entry.
            mList1 = FFObj.ExtensionList
            mCheckThis = ""
            ThisForm.txtExtMask.Text = ""
            ThisForm.lstFileTypes.ClearSelected()
            For mCount = 0 To UBound(mList1)
                For mFileTypeCount = 0 To ThisForm.lstFileTypes.Items.Count - 1
                    mCheckThis = LCase(CType(ThisForm.lstFileTypes.Items(mFileTypeCount), FileTypesItem).Ext)
                    ' The index of the ".*" entry is remembered as the fallback selection; it
                    ' stays -1 if the list has no such entry.
                    If mCheckThis = ".*" Then
                        mAutoIdx = mFileTypeCount
                    End If
                    If LCase(mList1(mCount)) = mCheckThis Then
                        ThisForm.lstFileTypes.SetSelected(mFileTypeCount, True)
                    End If
                Next
            Next
            ' When nothing matched, All Files is selected and the mask box is enabled. When
            ' exactly one extension exists it is shown there: a lone ".abc" absent from the list
            ' appears as ".abc", while an empty or ".*" entry shows ".*".
            If ThisForm.lstFileTypes.SelectedItems.Count = 0 Then
                ThisForm.lstFileTypes.SetSelected(mAutoIdx, True)
                Application.DoEvents()
                If UBound(mList1) = 0 Then
                    If mList1(0) = "" Or mList1(0) = ".*" Then
                        ThisForm.txtExtMask.Text = ".*"
                    Else
                        ThisForm.txtExtMask.Text = mList1(0)
                    End If
                End If
                ThisForm.txtExtMask.Enabled = True
                ThisForm.Label2.Enabled = True
            Else
                ' Some entries matched, so the mask box stays usable only when the first extension
                ' is ".*"; otherwise it is cleared and disabled.
                If mList1(0) = ".*" Then
                    ThisForm.txtExtMask.Enabled = True
                    ThisForm.Label2.Enabled = True
                    ThisForm.txtExtMask.Text = ".*"
                Else
                    ThisForm.txtExtMask.Text = ""
                    ThisForm.txtExtMask.Enabled = False
                    ThisForm.Label2.Enabled = False
                End If
            End If


        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.SetSelectedItemsInList")
        End Try
    End Sub

    Public Property FilenameMask() As String
        Get
            Try
                Dim sb As New Text.StringBuilder(200)
                mFLTools.FF_GetFileMask(mMe, sb)
                Return sb.ToString
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.FilenameMask.Get")
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mFLTools.FF_SetFileMask(mMe, Value)
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.FilenameMask.Set")
            End Try
        End Set
    End Property

    Public Sub FillFileTypesListFromINI(ByRef ThisList As ListBox)
        Dim mImportString As String
        Dim mSplitString As String()
        Dim Count As Integer
        Dim mDLLFullpath As String

        ThisList.Items.Clear()
        ' The All Files entry is always first, so after this method runs the ".*" fallback used by
        ' SetSelectedItemsInList exists.
        ThisList.Items.Add(New FileTypesItem(" All Files", ".*"))
        Count = 1
        Do
            ' Settings keys import1 to import200 are read in order, and the scan stops at the
            ' first empty value, so a gap hides all later entries.
            mImportString = FLUser.ReadString("import" & Count, "")
            If mImportString = "" Then
                Exit Do
            End If

            mSplitString = mImportString.Split(New Char() {","c})
            ' Each entry must have exactly three comma-separated parts: display name, DLL base
            ' name and extension. For example, "Text,abc,.txt" is listed only if
            ' FastLookFolder\abc32.dll (version above 14) or abc.dll exists. Entries with another
            ' part count are skipped without ending the loop.
            If UBound(mSplitString) = 2 Then
                If gVars.Version > 14 Then
                    mDLLFullpath = gDB.FastLookFolder & "\" & mSplitString(1) & "32.dll"
                Else
                    mDLLFullpath = gDB.FastLookFolder & "\" & mSplitString(1) & ".dll"
                End If

                If File.Exists(mDLLFullpath) Then
                    ThisList.Items.Add(New FileTypesItem(mSplitString(0), mSplitString(2)))
                End If
            End If
            Count += 1
        Loop While Count <= 200
    End Sub

    Public Sub SaveFileTypes()
        Try
            mFLTools.FF_SaveFileTypes(mMe)
        Catch ex As Exception
            HandleError(True, ex, "", "Directory_Panel.SaveFileTypes")
        End Try
    End Sub
    Public Property ExtensionList() As String()
        Get
            Dim sb As New Text.StringBuilder(256)
            Dim mRetVal As String
            Dim mAryRetVal(0) As String

            Try
                ' The control returns extensions joined by "|", and one trailing "|" is dropped
                ' before splitting, so ".txt|.doc|" yields {".txt", ".doc"}; an empty result
                ' leaves a single element that is Nothing.
                mFLTools.FF_GetExtensionList(mMe, sb)
                mRetVal = sb.ToString

                If Right(mRetVal, 1) = "|" Then
                    mRetVal = mRetVal.Remove(mRetVal.Length - 1, 1)
                End If
                If mRetVal <> "" Then
                    mAryRetVal = mRetVal.Split(New Char() {"|"c})
                End If
                Return mAryRetVal
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.ExtensionList.Get")
                Return mAryRetVal
            End Try
        End Get
        Set(ByVal Value() As String)
            Try
                Dim mRetVal As String
                Dim mCount As Integer

                mRetVal = ""
                ' Joining starts at index 1, so element 0 is left out: {"x", ".txt", ".doc"} is
                ' sent as ".txt|.doc", and a one-element array sends an empty list.
                For mCount = 1 To UBound(Value)
                    If mRetVal <> "" Then
                        mRetVal = mRetVal & "|"
                    End If
                    mRetVal = mRetVal & Value(mCount)
                Next
                DebugOutput("Set FF_SetExtensionList = " & mRetVal)
                mFLTools.FF_SetExtensionList(mMe, mRetVal)
            Catch ex As Exception
                HandleError(True, ex, "", "Directory_Panel.ExtensionList.Set")
            End Try
        End Set
    End Property

End Class
