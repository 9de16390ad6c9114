' Exposes the native routines of fltools32.dll to the rest of the program through
' FLTools_Interface, so callers depend on the interface while this class binds and forwards. Each
' native export is described by a Private Shared DllImport declaration, and a matching public _A
' method implements the interface member by passing its arguments through and returning the native
' result unchanged. The native objects (settings stores, file panels, directory trees, file-type
' filters and dialogs) are identified by IntPtr handles that callers obtain, keep and release
' themselves; the class stores no instance state. The two total-entries methods are the only ones
' that add work, turning a native-filled buffer into a ByRef String.
Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' None of the _A methods inspects or stores the handles it receives; each handle goes to native
''' code exactly as given. Its lifetime therefore belongs to whoever created it, ending with the
''' matching FLUserFree, FilesPanelFree or DirTreeFree call.
''' </summary>
Public Class FLTools15
    Implements FLTools_Interface

    ''' <summary>
    ''' No CharSet is given because no string crosses this boundary, and the IntPtr return keeps the
    ''' full pointer width in both 32-bit and 64-bit processes.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="GetControl")> _
    Private Shared Function GetControl(ByVal Index As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' The StringBuilder is marshaled as an in/out buffer: the marshaler allocates native memory
    ''' sized from its Capacity, native code writes into it, and the text up to the first null is
    ''' copied back. The caller must therefore create the builder with a Capacity of at least nSize,
    ''' because native code is told it may write nSize UTF-16 characters.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserGetString", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserGetString(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As StringBuilder, ByVal nSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes the section as an explicit argument ahead of the key and otherwise follows the same
    ''' buffer rule as FLUserGetString: Capacity must be at least nSize.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserGetStringInSection", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserGetStringInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As StringBuilder, ByVal nSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Needs no buffer: nDefault goes in by value and the integer comes back directly as the return
    ''' value.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserGetInt", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserGetInt(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer
    End Function

    ''' <summary>
    ''' Same as FLUserGetInt, with the section passed explicitly ahead of the key.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserGetIntInSection", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserGetIntInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer
    End Function

    ''' <summary>
    ''' Both strings are marshaled in only, as UTF-16, so nothing native code does to them is
    ''' visible afterwards; the integer status is the only output.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserWriteString", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserWriteString(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szString As String) As Integer
    End Function

    ''' <summary>
    ''' Like FLUserWriteString, with the section passed explicitly; all three strings are in-only.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserWriteStringToSection", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserWriteStringToSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szString As String) As Integer
    End Function

    ''' <summary>
    ''' Reached only through FLUserGetTotalIniEntries_A, which builds the StringBuilder itself so
    ''' callers never handle the buffer.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserGetTotalIniEntries", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserGetTotalIniEntries(ByVal iset As IntPtr, ByVal szBuffer As StringBuilder, ByVal Size As Integer) As Integer
    End Function

    ''' <summary>
    ''' Reached only through FLUserGetTotalIniEntriesInSection_A, which sizes the builder from Size
    ''' in the same way.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserGetTotalIniEntriesInSection", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserGetTotalIniEntriesInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szBuffer As StringBuilder, ByVal Size As Integer) As Integer
    End Function

    ''' <summary>
    ''' Names the DLL and character set through the Tools_Dll and cSet constants rather than
    ''' literals. Those constants hold the same DLL name and Unicode setting as the literal-based
    ''' declarations, so all bindings resolve to the same library.
    ''' </summary>
    <DllImport(FLTools15.Tools_Dll, EntryPoint:="FLUserSetSectionName", _
      CharSet:=FLTools15.cSet)> _
    Private Shared Sub FLUserSetSectionName( _
      ByVal iset As System.IntPtr, _
      ByVal szSectionName As String _
    )

    End Sub

    ''' <summary>
    ''' No length argument is passed, so the builder's Capacity alone bounds the native buffer.
    ''' Callers must create it large enough for the longest section name plus its terminator.
    ''' </summary>
    <DllImport(FLTools15.Tools_Dll, EntryPoint:="FLUserGetSectionName", _
     CharSet:=FLTools15.cSet)> _
     Private Shared Function FLUserGetSectionName( _
       ByVal iset As IntPtr, _
       ByVal szSectionName As System.Text.StringBuilder _
     ) As Integer
    End Function

    ''' <summary>
    ''' The path is marshaled as an in-only UTF-16 string; the Sub form means native code reports no
    ''' status back.
    ''' </summary>
    <DllImport(FLTools15.Tools_Dll, EntryPoint:="FLUserSetProfilePath", _
     CharSet:=FLTools15.cSet)> _
     Private Shared Sub FLUserSetProfilePath( _
       ByVal iset As System.IntPtr, _
       ByVal szProfilePath As String _
     )

    End Sub

    ''' <summary>
    ''' As with FLUserGetSectionName, no length travels with the builder, so its Capacity must
    ''' already fit the whole profile path.
    ''' </summary>
    <DllImport(FLTools15.Tools_Dll, EntryPoint:="FLUserGetProfilePath", _
      CharSet:=FLTools15.cSet)> _
      Private Shared Function FLUserGetProfilePath( _
        ByVal iset As System.IntPtr, _
        ByVal szProfilePath As System.Text.StringBuilder _
      ) As Integer

    End Function

    <DllImport("fltools32.dll", EntryPoint:="FLUserWriteSelfToFile")> _
    Private Shared Function FLUserWriteSelfToFile(ByVal iset As IntPtr, ByVal hFileHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' The file name is marshaled as UTF-16, and the integer result is passed back unchanged by
    ''' FLUserWriteSelfToFileByName_A.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserWriteSelfToFileByName", CharSet:=CharSet.Unicode)> _
    Private Shared Function FLUserWriteSelfToFileByName(ByVal iset As IntPtr, ByVal FileName As String) As Integer
    End Function

    ''' <summary>
    ''' The handle is passed by value, so the caller's variable still holds the same value after the
    ''' call; clearing it is left to the caller.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FLUserFree")> _
    Private Shared Sub FLUserFree(ByVal iset As IntPtr)
    End Sub
    ''' <summary>
    ''' Takes the object handle first and the parent window second, whereas DirTreeCreateWnd takes
    ''' the parent last. Each wrapper keeps the order its own declaration uses.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelCreate")> _
    Private Shared Sub FilesPanelCreate(ByVal ipan As IntPtr, ByVal hWndParent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetPos")> _
    Private Shared Sub FilesPanelSetPos(ByVal ipan As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal W As Integer, ByVal h As Integer)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelHide")> _
    Private Shared Sub FilesPanelHide(ByVal ipan As IntPtr)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelShow")> _
    Private Shared Sub FilesPanelShow(ByVal ipan As IntPtr)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelFree")> _
    Private Shared Sub FilesPanelFree(ByVal ipan As IntPtr)
    End Sub

    ''' <summary>
    ''' Returns a pointer-sized IntPtr rather than an Integer; a caller wanting a number must
    ''' convert it with ToInt32 or ToInt64.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelFindString", CharSet:=CharSet.Unicode)> _
    Private Shared Function FilesPanelFindString(ByVal ipan As IntPtr, ByVal szDrawingName As String) As IntPtr
    End Function

    ''' <summary>
    ''' Also has no length argument, so the builder's Capacity must cover the whole selection text
    ''' it receives.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetCurFileSel", CharSet:=CharSet.Unicode)> _
    Private Shared Function FilesPanelGetCurFileSel(ByVal ipan As IntPtr, ByVal selfiles As System.Text.StringBuilder) As Integer
    End Function

    ''' <summary>
    ''' Binds the same native entry point as the declaration above, but takes a String. A String is
    ''' marshaled in only, so any text native code writes is not copied back, and only the integer
    ''' return reaches the caller.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetCurFileSel", CharSet:=CharSet.Unicode)> _
    Private Shared Function FilesPanelGetCurFileSel_GetSize(ByVal ipan As IntPtr, ByVal selfiles As String) As Integer
    End Function

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetCurFileSel", CharSet:=CharSet.Unicode)> _
    Private Shared Sub FilesPanelSetCurFileSel(ByVal ipan As IntPtr, ByVal selfiles As String)
    End Sub

    ''' <summary>
    ''' Unlike FilesPanelGetCurFileSel, this call receives maxlen, so Capacity and maxlen should
    ''' agree: a builder of Capacity 260 should be passed with a maxlen no greater than 260.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetCurDir", CharSet:=CharSet.Unicode)> _
    Private Shared Sub FilesPanelGetCurDir(ByVal ipan As IntPtr, ByVal szDir As StringBuilder, ByVal maxlen As Integer)
    End Sub

    ''' <summary>
    ''' The directory is marshaled as an in-only UTF-16 string, and the Sub form returns no status.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetCurDir", CharSet:=CharSet.Unicode)> _
    Private Shared Sub FilesPanelSetCurDir(ByVal ipan As IntPtr, ByVal szDir As String)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetSel")> _
    Private Shared Function FilesPanelGetSel(ByVal ipan As IntPtr, ByVal Index As Integer) As IntPtr
    End Function

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetSel")> _
    Private Shared Sub FilesPanelSetSel(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal tf As Integer)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetTopIndex")> _
    Private Shared Sub FilesPanelSetTopIndex(ByVal ipan As IntPtr, ByVal Index As Integer)
    End Sub

    ''' <summary>
    ''' This result and the two counts below come back as IntPtr; callers convert them before doing
    ''' arithmetic or comparisons.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetCurSel")> _
    Private Shared Function FilesPanelGetCurSel(ByVal ipan As IntPtr) As IntPtr
    End Function

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetCount")> _
    Private Shared Function FilesPanelGetCount(ByVal ipan As IntPtr) As IntPtr
    End Function

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetSelCount")> _
    Private Shared Function FilesPanelGetSelCount(ByVal ipan As IntPtr) As IntPtr
    End Function

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelRefreshFileList")> _
    Private Shared Sub FilesPanelRefreshFileList(ByVal ipan As IntPtr)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelRefreshDirTree")> _
    Private Shared Sub FilesPanelRefreshDirTree(ByVal ipan As IntPtr)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetFullPath", CharSet:=CharSet.Unicode)> _
    Private Shared Sub FilesPanelSetFullPath(ByVal ipan As IntPtr, ByVal szFullPath As String)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelFileTypeDlg")> _
    Private Shared Function FilesPanelFileTypeDlg(ByVal ipan As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Also has no length argument, so the builder must be sized by the caller to hold the longest
    ''' entry text at Index.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelGetText", CharSet:=CharSet.Unicode)> _
    Private Shared Function FilesPanelGetText(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal szDrawingName As StringBuilder) As IntPtr
    End Function

    ''' <summary>
    ''' The delegate is marshaled as a native function pointer. The garbage collector does not see
    ''' the native copy, so the caller must keep its own reference to the delegate for as long as
    ''' native code may invoke it.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetParentEventCallback")> _
    Private Shared Sub FilesPanelSetParentEventCallback(ByVal ipan As IntPtr, ByVal FilesPanelCallbackProc As FilesPanelCallBack, ByVal lParam As IntPtr)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetFileTypeLinkText")> _
    Private Shared Sub FilesPanelSetFileTypeLinkText(ByVal ipan As IntPtr)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelSetFocus")> _
    Private Shared Sub FilesPanelSetFocus(ByVal iPan As IntPtr)
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="FilesPanelPostMessage")> _
    Private Shared Sub FilesPanelPostMessage(ByVal ipan As IntPtr, ByVal iMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr)
    End Sub

    ''' <summary>
    ''' The parent window comes last here, unlike FilesPanelCreate, where it is second.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="DirTreeCreateWnd")> _
    Private Shared Sub DirTreeCreateWnd( _
        ByVal hItree As IntPtr, _
        ByVal x As Integer, _
        ByVal y As Integer, _
        ByVal nWidth As Integer, _
        ByVal nHeight As Integer, _
        ByVal hWndParent As IntPtr _
    )
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="DirTreeSetPos")> _
    Private Shared Sub DirTreeSetPos( _
        ByVal itree As IntPtr, _
        ByVal x As Integer, _
        ByVal y As Integer, _
        ByVal w As Integer, _
        ByVal h As Integer _
    )
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="DirTreeSetCurrentDir", CharSet:=CharSet.Unicode)> _
    Private Shared Sub DirTreeSetCurrentDir( _
        ByVal itree As IntPtr, _
        ByVal path As String _
    )
    End Sub

    ''' <summary>
    ''' The builder has no accompanying size argument, so its Capacity must hold the full directory
    ''' path.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="DirTreeGetCurrentDir", CharSet:=CharSet.Unicode)> _
    Private Shared Sub DirTreeGetCurrentDir( _
        ByVal itree As IntPtr, _
        ByVal szFullPath As StringBuilder _
    )
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="DirTreeEnable")> _
    Private Shared Sub DirTreeEnable( _
        ByVal itree As IntPtr, _
        ByVal tf As Integer _
    )
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="DirTreeVisible")> _
    Private Shared Sub DirTreeVisible( _
        ByVal itree As IntPtr, _
        ByVal tf As Integer _
    )
    End Sub

    <DllImport("fltools32.dll", EntryPoint:="DirTreeFree")> _
    Private Shared Sub DirTreeFree( _
        ByVal itree As IntPtr _
    )
    End Sub

    ''' <summary>
    ''' The callback travels as a plain 32-bit Integer, so no delegate marshaling occurs: the caller
    ''' supplies the value native code will use.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="DirTreeSetCallBack")> _
    Private Shared Sub DirTreeSetCallBack(ByVal itree As IntPtr, ByVal TreeCallbackProc As Integer, ByVal lParam As Integer)
    End Sub

    ''' <summary>
    ''' This form marshals a delegate instead of an Integer, so the same keep-alive rule as
    ''' FilesPanelSetParentEventCallback applies.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="DirTreeSetTreeCallBack")> _
    Private Shared Sub DirTreeSetTreeCallBack(ByVal itree As IntPtr, ByVal TreeCallbackProc As DirTreeSetTreeCallBack_Delegate, ByVal lParam As Integer)
    End Sub

    ''' <summary>
    ''' Takes a dialog handle and a parent window, and returns a pointer-sized value that
    ''' FTPSitesDlgRun_A passes back unchanged.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="FTPSitesDlgRun")> _
    Private Shared Function FTPSitesDlgRun(ByVal idlg As IntPtr, ByVal hWndParent As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Together with GetControl, this is one of the two declarations that take no native object
    ''' handle. All four strings are marshaled in only, as UTF-16.
    ''' </summary>
    <DllImport("fltools32.dll", EntryPoint:="CreateShortCut", CharSet:=CharSet.Unicode)> _
    Private Shared Function CreateShortCut( _
     ByVal pszLaunchPath As String, _
     ByVal pszArguments As String, _
     ByVal pszShortcutFile As String, _
     ByVal pszDesc As String) As Integer

    End Function


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API int DLLCONVENTION FF_PreserveCase(HIFF iFF);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_PreserveCase", CharSet:=CharSet.Unicode)> _
     Private Shared Function FF_PreserveCase(ByVal iFF As IntPtr) As Integer

    End Function


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API void DLLCONVENTION FF_SetPreserveCase(HIFF iFF, int OnOff);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_SetPreserveCase", CharSet:=CharSet.Unicode)> _
     Private Shared Sub FF_SetPreserveCase(ByVal iFF As IntPtr, ByVal OnOff As Integer)

    End Sub

    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API void DLLCONVENTION FF_GetExtensionList(HIFF iFF, char *szExtList);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_GetExtensionList", CharSet:=CharSet.Unicode)> _
     Private Shared Sub FF_GetExtensionList(ByVal iFF As IntPtr, ByVal szExtList As StringBuilder)

    End Sub

    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API void DLLCONVENTION FF_SetExtensionList(HIFF iFF, char *szExtList);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_SetExtensionList", CharSet:=CharSet.Unicode)> _
     Private Shared Sub FF_SetExtensionList(ByVal iFF As IntPtr, ByVal szExtList As String)

    End Sub

    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API void DLLCONVENTION FF_SetFileMask(HIFF iFF,char *szFileMask);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_SetFileMask", CharSet:=CharSet.Unicode)> _
     Private Shared Sub FF_SetFileMask(ByVal iFF As IntPtr, ByVal szFileMask As String)

    End Sub


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API void DLLCONVENTION FF_GetFileMask(HIFF iFF,char *szFileMask);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_GetFileMask", CharSet:=CharSet.Unicode)> _
     Private Shared Sub FF_GetFileMask(ByVal iFF As IntPtr, ByVal szFileMask As StringBuilder)

    End Sub


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API int DLLCONVENTION FF_LoadFileTypes(HIFF iFF);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_LoadFileTypes", CharSet:=CharSet.Unicode)> _
     Private Shared Function FF_LoadFileTypes(ByVal iFF As IntPtr) As Integer

    End Function


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API int DLLCONVENTION FF_SaveFileTypes(HIFF iFF);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_SaveFileTypes", CharSet:=CharSet.Unicode)> _
     Private Shared Function FF_SaveFileTypes(ByVal iFF As IntPtr) As Integer

    End Function


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API int DLLCONVENTION FF_NumExts(HIFF iFF);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_NumExts", CharSet:=CharSet.Unicode)> _
     Private Shared Function FF_NumExts(ByVal iFF As IntPtr) As Integer

    End Function

    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API void DLLCONVENTION FF_GetExt(HIFF iFF,int Index,char *szExt);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_GetExt", CharSet:=CharSet.Unicode)> _
     Private Shared Sub FF_GetExt(ByVal iFF As IntPtr, ByVal Index As Integer, ByVal szExt As StringBuilder)

    End Sub


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API int DLLCONVENTION FF_FileTypeDlg(HIFF iFF,HWND hWnd,int X,int Y);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_FileTypeDlg", CharSet:=CharSet.Unicode)> _
    Private Shared Function FF_FileTypeDlg(ByVal iFF As IntPtr, ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer
    End Function


    '---------------------------------------------------------------------------------------
    '   FLTOOLS_API int DLLCONVENTION FF_UpdateSelectionList(HIFF iFF,char *szExt);
    '---------------------------------------------------------------------------------------
    <DllImport("fltools32.dll", EntryPoint:="FF_UpdateSelectionList", CharSet:=CharSet.Unicode)> _
     Private Shared Function FF_UpdateSelectionList(ByVal iFF As IntPtr, ByVal szExt As String) As Integer

    End Function

    ''' <summary>
    ''' Must remain a Const, because DllImport attribute arguments accept only compile-time
    ''' constants.
    ''' </summary>
    Private Const Tools_Dll As String = "fltools32.dll"
    ''' <summary>
    ''' Also a Const for the same reason; it sets the character set used by the four declarations
    ''' that reference it.
    ''' </summary>
    Private Const cSet As CharSet = CharSet.Unicode

    Private Const eSpell As Boolean = False

    ''' <summary>
    ''' Forwards arguments in the order of the native declaration, with the parent window last.
    ''' </summary>
    Public Sub DirTreeCreateWnd_A( _
      ByVal hItree As IntPtr, _
      ByVal x As Integer, _
      ByVal y As Integer, _
      ByVal nWidth As Integer, _
      ByVal nHeight As Integer, _
      ByVal hWndParent As IntPtr _
    ) Implements FLTools_Interface.DirTreeCreateWnd
        ' No argument is reordered or converted, so the interface contract matches the native
        ' signature exactly.
        DirTreeCreateWnd(hItree, x, y, nWidth, nHeight, hWndParent)
    End Sub

    Public Sub DirTreeEnable_A(ByVal itree As IntPtr, ByVal tf As Integer) Implements FLTools_Interface.DirTreeEnable
        ' tf is forwarded as an Integer without being mapped from a Boolean; callers choose the
        ' value themselves.
        DirTreeEnable(itree, tf)
    End Sub

    Public Sub DirTreeFree_A(ByVal itree As IntPtr) Implements FLTools_Interface.DirTreeFree
        ' After this call the caller must stop using itree; the wrapper does not clear it.
        DirTreeFree(itree)
    End Sub

    Public Sub DirTreeGetCurrentDir_A( _
      ByVal itree As IntPtr, _
      ByVal szFullPath As System.Text.StringBuilder _
    ) Implements FLTools_Interface.DirTreeGetCurrentDir
        ' Returns nothing itself, so the directory reaches the caller only through the builder it
        ' passed in, subject to the Capacity rule of the declaration.
        DirTreeGetCurrentDir(itree, szFullPath)
    End Sub

    Public Sub DirTreeSetCallBack_A(ByVal itree As IntPtr, ByVal TreeCallbackProc As Integer, ByVal lParam As Integer) Implements FLTools_Interface.DirTreeSetCallBack
        ' The Integer callback value and lParam pass through untouched.
        DirTreeSetCallBack(itree, TreeCallbackProc, lParam)
    End Sub

    Public Sub DirTreeSetCurrentDir_A(ByVal itree As IntPtr, ByVal path As String) Implements FLTools_Interface.DirTreeSetCurrentDir
        ' The path is passed through as given, with no normalisation or existence check.
        DirTreeSetCurrentDir(itree, path)
    End Sub

    Public Sub DirTreeSetPos_A( _
      ByVal itree As IntPtr, _
      ByVal x As Integer, _
      ByVal y As Integer, _
      ByVal w As Integer, _
      ByVal h As Integer _
    ) Implements FLTools_Interface.DirTreeSetPos
        ' Position and size pass through unchanged; no clamping is applied to negative or zero
        ' values.
        DirTreeSetPos(itree, x, y, w, h)
    End Sub

    Public Sub DirTreeSetTreeCallBack_A(ByVal itree As IntPtr, ByVal TreeCallbackProc As DirTreeSetTreeCallBack_Delegate, ByVal lParam As Integer) Implements FLTools_Interface.DirTreeSetTreeCallBack
        ' Passes the caller's delegate straight to native code; this wrapper keeps no reference to
        ' it, so the caller must.
        DirTreeSetTreeCallBack(itree, TreeCallbackProc, lParam)
    End Sub

    Public Sub DirTreeVisible_A(ByVal itree As IntPtr, ByVal tf As Integer) Implements FLTools_Interface.DirTreeVisible
        ' tf is forwarded unchanged, like DirTreeEnable_A.
        DirTreeVisible(itree, tf)
    End Sub

    Public Sub FilesPanelCreate_A(ByVal ipan As IntPtr, ByVal hWndParent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) Implements FLTools_Interface.FilesPanelCreate
        ' The parent window stays in second place here, matching FilesPanelCreate rather than
        ' DirTreeCreateWnd.
        FilesPanelCreate(ipan, hWndParent, x, y, nWidth, nHeight)
    End Sub

    Public Sub FilesPanelFree_A(ByVal ipan As IntPtr) Implements FLTools_Interface.FilesPanelFree
        ' Passes the handle through; after this call the caller holds a value it must not reuse
        ' for FilesPanel calls.
        FilesPanelFree(ipan)
    End Sub

    Public Sub FilesPanelGetCurDir_A(ByVal ipan As IntPtr, ByVal szDir As StringBuilder, ByVal maxlen As Integer) Implements FLTools_Interface.FilesPanelGetCurDir
        ' maxlen is forwarded as given, so the caller must keep it within the builder's Capacity.
        FilesPanelGetCurDir(ipan, szDir, maxlen)
    End Sub

    Public Sub FilesPanelHide_A(ByVal ipan As IntPtr) Implements FLTools_Interface.FilesPanelHide
        FilesPanelHide(ipan)
    End Sub

    Public Sub FilesPanelPostMessage_A(ByVal ipan As IntPtr, ByVal iMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) Implements FLTools_Interface.FilesPanelPostMessage
        ' Message number and parameters go through unchanged, with wParam and lParam kept
        ' pointer-sized.
        FilesPanelPostMessage(ipan, iMessage, wParam, lParam)
    End Sub

    Public Sub FilesPanelRefreshDirTree_A(ByVal ipan As IntPtr) Implements FLTools_Interface.FilesPanelRefreshDirTree
        FilesPanelRefreshDirTree(ipan)
    End Sub

    Public Sub FilesPanelRefreshFileList_A(ByVal ipan As IntPtr) Implements FLTools_Interface.FilesPanelRefreshFileList
        ' Forwards the refresh request with no further arguments.
        FilesPanelRefreshFileList(ipan)
    End Sub

    Public Sub FilesPanelSetCurDir_A(ByVal ipan As IntPtr, ByVal szDir As String) Implements FLTools_Interface.FilesPanelSetCurDir
        FilesPanelSetCurDir(ipan, szDir)
    End Sub

    Public Sub FilesPanelSetCurFileSel_A(ByVal ipan As IntPtr, ByVal selfiles As String) Implements FLTools_Interface.FilesPanelSetCurFileSel
        ' The selection string is passed in only; the current selection can be read back through
        ' FilesPanelGetCurFileSel_A.
        FilesPanelSetCurFileSel(ipan, selfiles)
    End Sub

    Public Sub FilesPanelSetFileTypeLinkText_A(ByVal ipan As IntPtr) Implements FLTools_Interface.FilesPanelSetFileTypeLinkText
        FilesPanelSetFileTypeLinkText(ipan)
    End Sub

    Public Sub FilesPanelSetFocus_A(ByVal iPan As IntPtr) Implements FLTools_Interface.FilesPanelSetFocus
        FilesPanelSetFocus(iPan)
    End Sub

    Public Sub FilesPanelSetFullPath_A(ByVal ipan As IntPtr, ByVal szFullPath As String) Implements FLTools_Interface.FilesPanelSetFullPath
        FilesPanelSetFullPath(ipan, szFullPath)
    End Sub

    Public Sub FilesPanelSetParentEventCallback_A(ByVal ipan As IntPtr, ByVal FilesPanelCallbackProc As FilesPanelCallBack, ByVal lParam As IntPtr) Implements FLTools_Interface.FilesPanelSetParentEventCallback
        ' Hands the delegate to native code without storing it, so lifetime management stays with
        ' the caller.
        FilesPanelSetParentEventCallback(ipan, FilesPanelCallbackProc, lParam)
    End Sub

    Public Sub FilesPanelSetPos_A(ByVal ipan As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal W As Integer, ByVal h As Integer) Implements FLTools_Interface.FilesPanelSetPos
        FilesPanelSetPos(ipan, x, y, W, h)
    End Sub

    Public Sub FilesPanelSetSel_A(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal tf As Integer) Implements FLTools_Interface.FilesPanelSetSel
        ' Index and tf pass through unchanged; no range check against FilesPanelGetCount_A is made
        ' here.
        FilesPanelSetSel(ipan, Index, tf)
    End Sub

    Public Sub FilesPanelSetTopIndex_A(ByVal ipan As IntPtr, ByVal Index As Integer) Implements FLTools_Interface.FilesPanelSetTopIndex
        FilesPanelSetTopIndex(ipan, Index)
    End Sub

    Public Sub FilesPanelShow_A(ByVal ipan As IntPtr) Implements FLTools_Interface.FilesPanelShow
        FilesPanelShow(ipan)
    End Sub

    Public Sub FLUserFree_A(ByVal iset As IntPtr) Implements FLTools_Interface.FLUserFree
        ' Releases nothing on the managed side; only the native call acts on iset.
        FLUserFree(iset)
    End Sub

    Public Sub FLUserSetProfilePath_A( _
      ByVal iset As System.IntPtr, _
      ByVal szProfilePath As String _
    ) Implements FLTools_Interface.FLUserSetProfilePath
        'void DLLCONVENTION FLUserSetProfilePath(void *iset,char *szProfilePath);
        FLUserSetProfilePath(iset, szProfilePath)
    End Sub

    Public Sub FLUserSetSectionName_A( _
     ByVal iset As System.IntPtr, _
     ByVal szSectionName As String _
    ) Implements FLTools_Interface.FLUserSetSectionName

        ' Forwards the section name unchanged; the Sub form gives the caller no status to check.
        FLUserSetSectionName(iset, szSectionName)
    End Sub

    Public Function CreateShortCut_A( _
      ByVal pszLaunchPath As String, _
      ByVal pszArguments As String, _
      ByVal pszShortcutFile As String, _
      ByVal pszDesc As String) As Integer Implements FLTools_Interface.CreateShortCut

        ' The native integer result comes back as is, so its meaning is defined by the DLL, not
        ' here.
        Return CreateShortCut(pszLaunchPath, pszArguments, pszShortcutFile, pszDesc)

    End Function

    Public Function FilesPanelFileTypeDlg_A(ByVal ipan As IntPtr) As Integer Implements FLTools_Interface.FilesPanelFileTypeDlg
        Return FilesPanelFileTypeDlg(ipan)
    End Function

    Public Function FilesPanelFindString_A(ByVal ipan As IntPtr, ByVal szDrawingName As String) As IntPtr Implements FLTools_Interface.FilesPanelFindString
        ' The IntPtr result is returned without conversion.
        Return FilesPanelFindString(ipan, szDrawingName)
    End Function

    Public Function FilesPanelGetCount_A(ByVal ipan As IntPtr) As IntPtr Implements FLTools_Interface.FilesPanelGetCount
        ' The count stays an IntPtr; the caller converts it before using it as a number.
        Return FilesPanelGetCount(ipan)
    End Function

    Public Function FilesPanelGetCurFileSel_A(ByVal ipan As IntPtr, ByVal selfiles As System.Text.StringBuilder) As Integer Implements FLTools_Interface.FilesPanelGetCurFileSel
        ' Reads through the StringBuilder-based binding, so text written by native code reaches
        ' the caller.
        Return FilesPanelGetCurFileSel(ipan, selfiles)
    End Function

    Public Function FilesPanelGetCurFileSel_GetSize_A(ByVal ipan As IntPtr, ByVal selfiles As String) As Integer Implements FLTools_Interface.FilesPanelGetCurFileSel_GetSize
        ' Uses the String-based alias of the same entry point, so only the integer return is
        ' meaningful to the caller.
        Return FilesPanelGetCurFileSel_GetSize(ipan, selfiles)
    End Function

    Public Function FilesPanelGetCurSel_A(ByVal ipan As IntPtr) As IntPtr Implements FLTools_Interface.FilesPanelGetCurSel
        Return FilesPanelGetCurSel(ipan)
    End Function

    Public Function FilesPanelGetSel_A(ByVal ipan As IntPtr, ByVal Index As Integer) As IntPtr Implements FLTools_Interface.FilesPanelGetSel
        ' Index is not bounds-checked here; the IntPtr result is passed back as is.
        Return FilesPanelGetSel(ipan, Index)
    End Function

    Public Function FilesPanelGetSelCount_A(ByVal ipan As IntPtr) As IntPtr Implements FLTools_Interface.FilesPanelGetSelCount
        ' Like FilesPanelGetCount_A, the result stays an IntPtr.
        Return FilesPanelGetSelCount(ipan)
    End Function

    Public Function FilesPanelGetText_A(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal szDrawingName As System.Text.StringBuilder) As IntPtr Implements FLTools_Interface.FilesPanelGetText
        ' The caller's builder receives the entry text, and its Capacity must already fit it,
        ' since no size is passed.
        Return FilesPanelGetText(ipan, Index, szDrawingName)
    End Function

    Public Function FLUserGetInt_A(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer Implements FLTools_Interface.FLUserGetInt
        ' When the key is absent, the value returned is decided by native code from nDefault; this
        ' wrapper adds no fallback of its own.
        Return FLUserGetInt(iset, szKeyName, nDefault)
    End Function

    Public Function FLUserGetIntInSection_A(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer Implements FLTools_Interface.FLUserGetIntInSection
        Return FLUserGetIntInSection(iset, szSection, szKeyName, nDefault)
    End Function

    Public Function FLUserGetProfilePath_A( _
      ByVal iset As System.IntPtr, _
      ByVal szProfilePath As System.Text.StringBuilder _
    ) As Integer Implements FLTools_Interface.FLUserGetProfilePath

        ' The builder is forwarded without any size, so its Capacity alone bounds the path.
        Return FLUserGetProfilePath(iset, szProfilePath)

    End Function

    Public Function FLUserGetSectionName_A( _
     ByVal iset As IntPtr, _
     ByVal szSectionName As System.Text.StringBuilder _
    ) As Integer Implements FLTools_Interface.FLUserGetSectionName

        ' Likewise forwards the builder unchanged, so the Capacity rule from the declaration
        ' applies.
        Return FLUserGetSectionName(iset, szSectionName)

    End Function

    Public Function FLUserGetString_A(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As System.Text.StringBuilder, ByVal nSize As Integer) As Integer Implements FLTools_Interface.FLUserGetString
        ' nSize and the builder are forwarded as given; keeping nSize within Capacity is the
        ' caller's job.
        Return FLUserGetString(iset, szKeyName, szDefault, szReturnString, nSize)
    End Function

    Public Function FLUserGetStringInSection_A(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As System.Text.StringBuilder, ByVal nSize As Integer) As Integer Implements FLTools_Interface.FLUserGetStringInSection
        Return FLUserGetStringInSection(iset, szSection, szKeyName, szDefault, szReturnString, nSize)
    End Function

    ''' <summary>
    ''' This wrapper hides the buffer from the caller: BuffStr is ByRef so the text can be handed
    ''' back, while the native status is the return value.
    ''' </summary>
    Public Function FLUserGetTotalIniEntries_A( _
      ByVal iset As IntPtr, _
      ByRef BuffStr As String, _
      ByVal Size As Integer _
    ) As Integer Implements FLTools_Interface.FLUserGetTotalIniEntries

        ' The builder is created with Capacity Size + 2, so native code is told Size while the
        ' buffer holds two more characters. For example, Size 100 gives Capacity 102. A Size below
        ' -2 makes the constructor throw ArgumentOutOfRangeException, and Size = Integer.MaxValue
        ' overflows the addition and throws OverflowException.
        Dim szBuffer As New StringBuilder(Size + 2)
        ' Size is passed here, not the builder's Capacity, so the two spare characters are never
        ' offered to native code.
        Dim Result As Integer = FLUserGetTotalIniEntries(iset, szBuffer, Size)
        ' Receives the text up to the first null that native code left in the buffer; if native
        ' code wrote nothing, the builder is still empty and BuffStr becomes an empty String.
        BuffStr = szBuffer.ToString

        Return Result

    End Function

    Public Function FLUserGetTotalIniEntriesInSection_A( _
      ByVal iset As IntPtr, _
      ByVal szSection As String, _
      ByRef szBuffer As String, _
      ByVal Size As Integer _
    ) As Integer Implements FLTools_Interface.FLUserGetTotalIniEntriesInSection

        ' Allocates the builder the same way as the section-less version, with Size + 2 characters
        ' for a limit of Size, and the same exceptions for very small or very large Size.
        Dim szNewBuffer As New StringBuilder(Size + 2)
        Dim Result As Integer = FLUserGetTotalIniEntriesInSection( _
          iset, _
          szSection, _
          szNewBuffer, _
          Size _
        )

        ' Assigned only after the native call returns, so szBuffer keeps the caller's value if
        ' that call throws.
        szBuffer = szNewBuffer.ToString

        Return Result

    End Function

    Public Function FLUserWriteSelfToFile_A(ByVal iset As IntPtr, ByVal hFileHandle As Integer) As Integer Implements FLTools_Interface.FLUserWriteSelfToFile
        ' hFileHandle is forwarded as a 32-bit Integer and the status is returned unchanged.
        Return FLUserWriteSelfToFile(iset, hFileHandle)
    End Function

    Public Function FLUserWriteSelfToFileByName_A(ByVal iset As IntPtr, ByVal FileName As String) As Integer Implements FLTools_Interface.FLUserWriteSelfToFileByName
        ' The file name passes through unchanged, and the status is returned as given by native
        ' code.
        Return FLUserWriteSelfToFileByName(iset, FileName)
    End Function

    Public Function FLUserWriteString_A(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szString As String) As Integer Implements FLTools_Interface.FLUserWriteString
        ' Key and value pass through unchanged; the return value is native code's status.
        Return FLUserWriteString(iset, szKeyName, szString)
    End Function

    Public Function FLUserWriteStringToSection_A(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szString As String) As Integer Implements FLTools_Interface.FLUserWriteStringToSection
        ' Same as FLUserWriteString_A, with the section forwarded ahead of the key.
        Return FLUserWriteStringToSection(iset, szSection, szKeyName, szString)
    End Function

    Public Function FTPSitesDlgRun_A(ByVal idlg As IntPtr, ByVal hWndParent As IntPtr) As IntPtr Implements FLTools_Interface.FTPSitesDlgRun
        ' Returns the pointer-sized value from native code without conversion.
        Return FTPSitesDlgRun(idlg, hWndParent)
    End Function

    Public Function GetControl_A(ByVal Index As Integer) As IntPtr Implements FLTools_Interface.GetControl
        ' Index is forwarded without a range check, and the IntPtr result comes back as is.
        Return GetControl(Index)
    End Function

    Public Function FF_PreserveCase_A(ByVal iFF As IntPtr) As Integer Implements FLTools_Interface.FF_PreserveCase
        ' The Integer result is passed back without converting it to a Boolean.
        Return FF_PreserveCase(iFF)
    End Function

    Public Sub FF_SetPreserveCase_A(ByVal iFF As IntPtr, ByVal OnOff As Integer) Implements FLTools_Interface.FF_SetPreserveCase
        ' OnOff is forwarded as an Integer, with no mapping from a Boolean.
        FF_SetPreserveCase(iFF, OnOff)
    End Sub

    Public Sub FF_GetExtensionList_A(ByVal iFF As IntPtr, ByVal szExtList As StringBuilder) Implements FLTools_Interface.FF_GetExtensionList
        ' No size accompanies the builder, so its Capacity must fit the whole extension list.
        FF_GetExtensionList(iFF, szExtList)
    End Sub

    Public Sub FF_SetExtensionList_A(ByVal iFF As IntPtr, ByVal szExtList As String) Implements FLTools_Interface.FF_SetExtensionList
        ' The extension list goes in as a UTF-16 string, unchanged.
        FF_SetExtensionList(iFF, szExtList)
    End Sub

    Public Sub FF_SetFileMask_A(ByVal iFF As IntPtr, ByVal szFileMask As String) Implements FLTools_Interface.FF_SetFileMask
        FF_SetFileMask(iFF, szFileMask)
    End Sub

    Public Sub FF_GetFileMask_A(ByVal iFF As IntPtr, ByVal szFileMask As StringBuilder) Implements FLTools_Interface.FF_GetFileMask
        ' Like FF_GetExtensionList_A, the builder's Capacity must fit the full mask, because no
        ' length is passed.
        FF_GetFileMask(iFF, szFileMask)
    End Sub

    Public Function FF_LoadFileTypes_A(ByVal iFF As IntPtr) As Integer Implements FLTools_Interface.FF_LoadFileTypes
        ' The load status is returned as native code reports it.
        Return FF_LoadFileTypes(iFF)
    End Function

    Public Function FF_SaveFileTypes_A(ByVal iFF As IntPtr) As Integer Implements FLTools_Interface.FF_SaveFileTypes
        ' The save status is returned unchanged, like FF_LoadFileTypes_A.
        Return FF_SaveFileTypes(iFF)
    End Function

    Public Function FF_NumExts_A(ByVal iFF As IntPtr) As Integer Implements FLTools_Interface.FF_NumExts
        ' The count is a plain Integer here, unlike the IntPtr counts of the files panel.
        Return FF_NumExts(iFF)
    End Function

    Public Sub FF_GetExt_A(ByVal iFF As IntPtr, ByVal Index As Integer, ByVal szExt As StringBuilder) Implements FLTools_Interface.FF_GetExt
        ' Index is not checked against FF_NumExts_A, and the builder must fit the extension text.
        FF_GetExt(iFF, Index, szExt)
    End Sub

    Public Function FF_FileTypeDlg_A(ByVal iFF As IntPtr, ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer Implements FLTools_Interface.FF_FileTypeDlg
        ' The window handle and position are forwarded, and the dialog's integer result comes back
        ' unchanged.
        Return FF_FileTypeDlg(iFF, hWnd, X, Y)
    End Function
    ''' <summary>
    ''' The extension string goes in only, and native code's integer result is returned as is.
    ''' </summary>
    Public Function FF_UpdateSelectionList_A(ByVal iFF As IntPtr, ByVal szExt As String) As Integer Implements FLTools_Interface.FF_UpdateSelectionList
        Return FF_UpdateSelectionList(iFF, szExt)
    End Function

End Class
