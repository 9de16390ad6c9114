' Binds the entry points of the unmanaged fltools.dll through P/Invoke and exposes them to the
' rest of the program as an implementation of DBMS5.FLTools_Interface, so callers go through the
' interface instead of the native declarations. The private Shared declarations match the native
' exports one for one, except that FilesPanelGetCurFileSel is bound twice, and each public _A
' method forwards its arguments to the matching declaration and passes back whatever it returns.
' Only the two INI entry readers do more: they give the native code a byte array and decode it
' into a ByRef String. Most calls take an opaque handle (iset, ipan, itree, iFF or idlg), and the
' class itself holds nothing but constants, so creating, sharing and freeing those handles is left
' to the callers.
#Region " Imports "

Imports System.Runtime.InteropServices
Imports System.Text

#End Region

#Region " NOTES "

'This file calls the 
'       unmanaged  fltools.dll 

#End Region

''' <summary>
''' Instances have no fields, so any two instances behave identically; all state lives behind the
''' native handles passed in each call.
''' </summary>
Public Class FLTools14
    Implements DBMS5.FLTools_Interface

#Region "Region_DLL"

    ''' <summary>
    ''' The DLL is located with the normal Windows DLL search when the first declared function is
    ''' called, not when the class loads, so a missing DLL surfaces as a DllNotFoundException at
    ''' that first call.
    ''' </summary>
    Private Const Tools_Dll As String = "fltools.dll"
    ''' <summary>
    ''' Ansi marshalling turns each outgoing String into a single-byte, null-terminated copy in the
    ''' system code page, and fills each StringBuilder back from such a buffer, so characters
    ''' outside that code page cannot pass through unchanged in either direction.
    ''' </summary>
    Private Const cSet As CharSet = CharSet.Ansi
    ''' <summary>
    ''' With ExactSpelling set, the runtime looks up only the exact EntryPoint name and does not
    ''' also try a name with an A or W suffix. So every declaration that uses eSpell needs an export
    ''' with exactly that name.
    ''' </summary>
    Private Const eSpell As Boolean = True

#End Region

#Region "Region_DLLMethods"

    ''' <summary>
    ''' This declaration and the others without ExactSpelling let the runtime also try the name with
    ''' an A suffix if the exact name is not exported. It takes no handle, only an index, and
    ''' returns a pointer-sized value.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="GetControl")>
    Private Shared Function GetControl(ByVal Index As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' The marshaller allocates the native buffer for szReturnString from the builder's Capacity,
    ''' while nSize is passed separately as a plain number, so callers must keep nSize no larger
    ''' than that capacity. szDefault is sent as a read-only copy.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetString", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetString(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As StringBuilder, ByVal nSize As Integer) As Integer
    End Function
    ''' <summary>
    ''' This call works like FLUserGetString, but the section is named explicitly in szSection. The
    ''' same rule on nSize and the builder's capacity applies.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetStringInSection", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetStringInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As StringBuilder, ByVal nSize As Integer) As Integer
    End Function
    ''' <summary>
    ''' The Integer result is returned to the caller unchanged, and nDefault is passed by value.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetInt", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetInt(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetIntInSection", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetIntInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer
    End Function
    ''' <summary>
    ''' Both strings are one-way Ansi copies, and the Integer result is passed back unchanged by the
    ''' wrapper.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserWriteString", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserWriteString(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szString As String) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FLUserWriteStringToSection", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserWriteStringToSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szString As String) As Integer
    End Function
    ''' <summary>
    ''' The output is a Byte array rather than a StringBuilder. A blittable byte array is pinned and
    ''' passed directly, so everything the native side writes, including embedded null bytes, stays
    ''' visible in the managed array. A StringBuilder result would end at the first null.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetTotalIniEntries", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetTotalIniEntries(ByVal iset As IntPtr, ByVal BuffStr() As Byte, ByVal Size As Integer) As Integer
    End Function
    ''' <summary>
    ''' This is the section-specific counterpart of the call above. szSection goes in as an Ansi
    ''' string, and the entries come back in the pinned byte array.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetTotalIniEntriesInSection", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetTotalIniEntriesInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szBuffer() As Byte, ByVal Size As Integer) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FLUserSetSectionName", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FLUserSetSectionName(ByVal iset As IntPtr, ByVal szSectionName As String)
    End Sub
    ''' <summary>
    ''' No length argument goes with szSectionName, so the builder's Capacity is the only bound on
    ''' the native buffer. Callers size it before the call.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetSectionName", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetSectionName(ByVal iset As IntPtr, ByVal szSectionName As StringBuilder) As Integer
    End Function
    ''' <summary>
    ''' The path goes in as a one-way Ansi copy; nothing comes back.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserSetProfilePath", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FLUserSetProfilePath(ByVal iset As IntPtr, ByVal szProfilePath As String)
    End Sub
    ''' <summary>
    ''' As with FLUserGetSectionName, no length is passed, so the StringBuilder's Capacity alone
    ''' sets the buffer size the native side receives.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserGetProfilePath", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserGetProfilePath(ByVal iset As IntPtr, ByVal szProfilePath As StringBuilder) As Integer
    End Function
    ''' <summary>
    ''' No CharSet is needed here because no strings are involved. The file handle is passed as a
    ''' 32-bit Integer exactly as the caller gives it.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserWriteSelfToFile")>
    Private Shared Function FLUserWriteSelfToFile(ByVal iset As IntPtr, ByVal hFileHandle As Integer) As Integer
    End Function
    ''' <summary>
    ''' The file name goes in as an Ansi string, and the Integer result is returned unchanged.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FLUserWriteSelfToFileByName", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FLUserWriteSelfToFileByName(ByVal iset As IntPtr, ByVal FileName As String) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FLUserFree")>
    Private Shared Sub FLUserFree(ByVal iset As IntPtr)
    End Sub
    ''' <summary>
    ''' The parent window handle comes second here, before the geometry. DirTreeCreateWnd below
    ''' takes it last, so the two creation calls cannot share an argument order.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelCreate")>
    Private Shared Sub FilesPanelCreate(ByVal ipan As IntPtr, ByVal hWndParent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetPos")>
    Private Shared Sub FilesPanelSetPos(ByVal ipan As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal W As Integer, ByVal h As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelHide")>
    Private Shared Sub FilesPanelHide(ByVal ipan As IntPtr)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelShow")>
    Private Shared Sub FilesPanelShow(ByVal ipan As IntPtr)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelFree")>
    Private Shared Sub FilesPanelFree(ByVal ipan As IntPtr)
    End Sub
    ''' <summary>
    ''' The name goes in as an Ansi copy, and the result comes back pointer-sized as IntPtr.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelFindString", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FilesPanelFindString(ByVal ipan As IntPtr, ByVal szDrawingName As String) As IntPtr
    End Function
    ''' <summary>
    ''' Two declarations bind this same export. This one passes a StringBuilder, so text the native
    ''' side writes is copied back to the caller.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetCurFileSel", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FilesPanelGetCurFileSel(ByVal ipan As IntPtr, ByVal selfiles As StringBuilder) As Integer
    End Function
    ''' <summary>
    ''' Second binding of FilesPanelGetCurFileSel: a String parameter is marshalled in only, so
    ''' anything the native code writes into it is discarded, and only the Integer return reaches
    ''' the caller through the _GetSize wrapper.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetCurFileSel", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FilesPanelGetCurFileSel_GetSize(ByVal ipan As IntPtr, ByVal selfiles As String) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetCurFileSel", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FilesPanelSetCurFileSel(ByVal ipan As IntPtr, ByVal selfiles As String)
    End Sub
    ''' <summary>
    ''' Unlike most getters here, this one takes an explicit maxlen, which must not exceed the
    ''' Capacity of szDir, because the marshaller sizes the native buffer from that capacity.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetCurDir", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FilesPanelGetCurDir(ByVal ipan As IntPtr, ByVal szDir As StringBuilder, ByVal maxlen As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetCurDir", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FilesPanelSetCurDir(ByVal ipan As IntPtr, ByVal szDir As String)
    End Sub
    ''' <summary>
    ''' Index and selection queries return IntPtr, matching a pointer-sized native result. Callers
    ''' convert with ToInt32 or ToInt64 before doing arithmetic or comparisons.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetSel")>
    Private Shared Function FilesPanelGetSel(ByVal ipan As IntPtr, ByVal Index As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' tf is an Integer, not a Boolean, so no Boolean marshalling happens; the value the caller
    ''' supplies reaches the native side as is.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetSel")>
    Private Shared Sub FilesPanelSetSel(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal tf As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetTopIndex")>
    Private Shared Sub FilesPanelSetTopIndex(ByVal ipan As IntPtr, ByVal Index As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetCurSel")>
    Private Shared Function FilesPanelGetCurSel(ByVal ipan As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' The count comes back as IntPtr like the other list queries, so it has to be converted before
    ''' it can be used as a loop bound.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetCount")>
    Private Shared Function FilesPanelGetCount(ByVal ipan As IntPtr) As IntPtr
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetSelCount")>
    Private Shared Function FilesPanelGetSelCount(ByVal ipan As IntPtr) As IntPtr
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelRefreshFileList")>
    Private Shared Sub FilesPanelRefreshFileList(ByVal ipan As IntPtr)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelRefreshDirTree")>
    Private Shared Sub FilesPanelRefreshDirTree(ByVal ipan As IntPtr)
    End Sub
    ''' <summary>
    ''' This declaration sets CharSet but not ExactSpelling, so the runtime may also try a suffixed
    ''' export name. The path is still marshalled as Ansi.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetFullPath", CharSet:=cSet)>
    Private Shared Sub FilesPanelSetFullPath(ByVal ipan As IntPtr, ByVal szFullPath As String)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelFileTypeDlg")>
    Private Shared Function FilesPanelFileTypeDlg(ByVal ipan As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' No buffer length is passed with szDrawingName, so the StringBuilder's Capacity must already
    ''' be large enough for the longest entry text before the call.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelGetText", CharSet:=cSet)>
    Private Shared Function FilesPanelGetText(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal szDrawingName As StringBuilder) As IntPtr
    End Function
    ''' <summary>
    ''' The delegate is converted to a native function pointer that stays valid only while the
    ''' delegate object is alive. The marshaller keeps no reference after the call returns, so the
    ''' caller must hold the delegate for as long as the panel may call back.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetParentEventCallback")>
    Private Shared Sub FilesPanelSetParentEventCallback(ByVal ipan As IntPtr, ByVal FilesPanelCallbackProc As FilesPanelCallBack, ByVal lParam As IntPtr)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetFileTypeLinkText")>
    Private Shared Sub FilesPanelSetFileTypeLinkText(ByVal ipan As IntPtr)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelSetFocus")>
    Private Shared Sub FilesPanelSetFocus(ByVal iPan As IntPtr)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FilesPanelPostMessage")>
    Private Shared Sub FilesPanelPostMessage(ByVal ipan As IntPtr, ByVal iMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr)
    End Sub
    ''' <summary>
    ''' The parent window handle comes last here, after the geometry, which is the opposite of
    ''' FilesPanelCreate.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="DirTreeCreateWnd")>
    Private Shared Sub DirTreeCreateWnd(ByVal hItree As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As IntPtr)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="DirTreeSetPos")>
    Private Shared Sub DirTreeSetPos(ByVal itree As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="DirTreeSetCurrentDir", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub DirTreeSetCurrentDir(ByVal itree As IntPtr, ByVal path As String)
    End Sub
    ''' <summary>
    ''' The current directory is written into szFullPath with no length argument, so the builder's
    ''' Capacity is the only bound.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="DirTreeGetCurrentDir", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub DirTreeGetCurrentDir(ByVal itree As IntPtr, ByVal szFullPath As StringBuilder)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="DirTreeEnable")>
    Private Shared Sub DirTreeEnable(ByVal itree As IntPtr, ByVal tf As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="DirTreeVisible")>
    Private Shared Sub DirTreeVisible(ByVal itree As IntPtr, ByVal tf As Integer)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="DirTreeFree")>
    Private Shared Sub DirTreeFree(ByVal itree As IntPtr)
    End Sub
    ''' <summary>
    ''' The callback travels as a plain Integer, so no delegate conversion takes place; whatever
    ''' number the caller passes reaches the native side unchanged, along with lParam.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="DirTreeSetCallBack")>
    Private Shared Sub DirTreeSetCallBack(ByVal itree As IntPtr, ByVal TreeCallbackProc As Integer, ByVal lParam As Integer)
    End Sub
    ''' <summary>
    ''' This callback setter takes a delegate instead, so the lifetime rule described for
    ''' FilesPanelSetParentEventCallback applies here too.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="DirTreeSetTreeCallBack")>
    Private Shared Sub DirTreeSetTreeCallBack(ByVal itree As IntPtr, ByVal TreeCallbackProc As DirTreeSetTreeCallBack_Delegate, ByVal lParam As Integer)
    End Sub
    ''' <summary>
    ''' The dialog handle and parent window are passed through, and the pointer-sized result comes
    ''' back as IntPtr.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FTPSitesDlgRun")>
    Private Shared Function FTPSitesDlgRun(ByVal idlg As IntPtr, ByVal hWndParent As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' This call takes no handle. All four strings go out as one-way Ansi copies, and the Integer
    ''' result is passed back unchanged.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="CreateShortCut", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function CreateShortCut(ByVal pszLaunchPath As String, ByVal pszArguments As String, ByVal pszShortcutFile As String, ByVal pszDesc As String) As Integer
    End Function
    ''' <summary>
    ''' The FF_ declarations all act on a filter handle iFF. Flags such as OnOff are plain Integers,
    ''' so the numeric value the caller chooses is what the native side receives.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FF_PreserveCase", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FF_PreserveCase(ByVal iFF As IntPtr) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FF_SetPreserveCase", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FF_SetPreserveCase(ByVal iFF As IntPtr, ByVal OnOff As Integer)
    End Sub
    ''' <summary>
    ''' The extension list is written into szExtList without a length argument, so its Capacity sets
    ''' the buffer size.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FF_GetExtensionList", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FF_GetExtensionList(ByVal iFF As IntPtr, ByVal szExtList As StringBuilder)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FF_SetExtensionList", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FF_SetExtensionList(ByVal iFF As IntPtr, ByVal szExtList As String)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FF_SetFileMask", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FF_SetFileMask(ByVal iFF As IntPtr, ByVal szFileMask As String)
    End Sub
    ''' <summary>
    ''' The file mask comes back the same way: the StringBuilder's Capacity is the only size passed.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FF_GetFileMask", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FF_GetFileMask(ByVal iFF As IntPtr, ByVal szFileMask As StringBuilder)
    End Sub
    <DllImport(Tools_Dll, EntryPoint:="FF_LoadFileTypes", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FF_LoadFileTypes(ByVal iFF As IntPtr) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FF_SaveFileTypes", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FF_SaveFileTypes(ByVal iFF As IntPtr) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FF_NumExts", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FF_NumExts(ByVal iFF As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' Index selects the extension, and szExt receives it into a buffer sized from its Capacity.
    ''' FF_NumExts gives the count to loop against.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FF_GetExt", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Sub FF_GetExt(ByVal iFF As IntPtr, ByVal Index As Integer, ByVal szExt As StringBuilder)
    End Sub
    ''' <summary>
    ''' The owner window and the X and Y values are passed through unchanged, and the Integer result
    ''' comes back as is.
    ''' </summary>
    <DllImport(Tools_Dll, EntryPoint:="FF_FileTypeDlg", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FF_FileTypeDlg(ByVal iFF As IntPtr, ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer
    End Function
    <DllImport(Tools_Dll, EntryPoint:="FF_UpdateSelectionList", ExactSpelling:=eSpell, CharSet:=cSet)>
    Private Shared Function FF_UpdateSelectionList(ByVal iFF As IntPtr, ByVal szExt As String) As Integer
    End Function

    'Note Region_DLLMethods Delegates are elsewhere 

#End Region

#Region "Region_DLL_Interface_Methods"

    ''' <summary>
    ''' Each _A method implements one interface member through its Implements clause and forwards to
    ''' the private declaration of the same base name. The suffix keeps the public method apart from
    ''' the Shared declaration with identical parameters, which VB would otherwise reject as a
    ''' duplicate.
    ''' </summary>
    Public Sub DirTreeCreateWnd_A(ByVal hItree As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As IntPtr) Implements DBMS5.FLTools_Interface.DirTreeCreateWnd
        DirTreeCreateWnd(hItree, x, y, nWidth, nHeight, hWndParent)
    End Sub

    Public Sub DirTreeEnable_A(ByVal itree As IntPtr, ByVal tf As Integer) Implements DBMS5.FLTools_Interface.DirTreeEnable
        DirTreeEnable(itree, tf)
    End Sub

    Public Sub DirTreeFree_A(ByVal itree As IntPtr) Implements DBMS5.FLTools_Interface.DirTreeFree
        DirTreeFree(itree)
    End Sub

    Public Sub DirTreeGetCurrentDir_A(ByVal itree As IntPtr, ByVal szFullPath As System.Text.StringBuilder) Implements DBMS5.FLTools_Interface.DirTreeGetCurrentDir
        DirTreeGetCurrentDir(itree, szFullPath)
    End Sub

    ''' <summary>
    ''' The Integer callback value and lParam are forwarded unconverted, matching the declaration.
    ''' </summary>
    Public Sub DirTreeSetCallBack_A(ByVal itree As IntPtr, ByVal TreeCallbackProc As Integer, ByVal lParam As Integer) Implements DBMS5.FLTools_Interface.DirTreeSetCallBack
        DirTreeSetCallBack(itree, TreeCallbackProc, lParam)
    End Sub

    Public Sub DirTreeSetCurrentDir_A(ByVal itree As IntPtr, ByVal path As String) Implements DBMS5.FLTools_Interface.DirTreeSetCurrentDir
        DirTreeSetCurrentDir(itree, path)
    End Sub

    Public Sub DirTreeSetPos_A(ByVal itree As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) Implements DBMS5.FLTools_Interface.DirTreeSetPos
        DirTreeSetPos(itree, x, y, w, h)
    End Sub

    ''' <summary>
    ''' The delegate passes straight through to the native side, so the caller, not this class, has
    ''' to keep it referenced.
    ''' </summary>
    Public Sub DirTreeSetTreeCallBack_A(ByVal itree As IntPtr, ByVal TreeCallbackProc As DirTreeSetTreeCallBack_Delegate, ByVal lParam As Integer) Implements DBMS5.FLTools_Interface.DirTreeSetTreeCallBack
        DirTreeSetTreeCallBack(itree, TreeCallbackProc, lParam)
    End Sub

    Public Sub DirTreeVisible_A(ByVal itree As IntPtr, ByVal tf As Integer) Implements DBMS5.FLTools_Interface.DirTreeVisible
        DirTreeVisible(itree, tf)
    End Sub

    Public Sub FilesPanelCreate_A(ByVal ipan As IntPtr, ByVal hWndParent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) Implements DBMS5.FLTools_Interface.FilesPanelCreate
        FilesPanelCreate(ipan, hWndParent, x, y, nWidth, nHeight)
    End Sub

    Public Sub FilesPanelFree_A(ByVal ipan As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelFree
        FilesPanelFree(ipan)
    End Sub

    ''' <summary>
    ''' The caller's maxlen is forwarded as given, so it must stay within szDir's Capacity.
    ''' </summary>
    Public Sub FilesPanelGetCurDir_A(ByVal ipan As IntPtr, ByVal szDir As System.Text.StringBuilder, ByVal maxlen As Integer) Implements DBMS5.FLTools_Interface.FilesPanelGetCurDir
        FilesPanelGetCurDir(ipan, szDir, maxlen)
    End Sub

    Public Sub FilesPanelHide_A(ByVal ipan As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelHide
        FilesPanelHide(ipan)
    End Sub

    ''' <summary>
    ''' wParam and lParam are IntPtr, so pointer-sized values reach the native side intact in both
    ''' 32-bit and 64-bit processes.
    ''' </summary>
    Public Sub FilesPanelPostMessage_A(ByVal ipan As IntPtr, ByVal iMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelPostMessage
        FilesPanelPostMessage(ipan, iMessage, wParam, lParam)
    End Sub

    Public Sub FilesPanelRefreshDirTree_A(ByVal ipan As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelRefreshDirTree
        FilesPanelRefreshDirTree(ipan)
    End Sub

    Public Sub FilesPanelRefreshFileList_A(ByVal ipan As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelRefreshFileList
        FilesPanelRefreshFileList(ipan)
    End Sub

    Public Sub FilesPanelSetCurDir_A(ByVal ipan As IntPtr, ByVal szDir As String) Implements DBMS5.FLTools_Interface.FilesPanelSetCurDir
        FilesPanelSetCurDir(ipan, szDir)
    End Sub

    Public Sub FilesPanelSetCurFileSel_A(ByVal ipan As IntPtr, ByVal selfiles As String) Implements DBMS5.FLTools_Interface.FilesPanelSetCurFileSel
        FilesPanelSetCurFileSel(ipan, selfiles)
    End Sub

    Public Sub FilesPanelSetFileTypeLinkText_A(ByVal ipan As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelSetFileTypeLinkText
        FilesPanelSetFileTypeLinkText(ipan)
    End Sub

    Public Sub FilesPanelSetFocus_A(ByVal iPan As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelSetFocus
        FilesPanelSetFocus(iPan)
    End Sub

    Public Sub FilesPanelSetFullPath_A(ByVal ipan As IntPtr, ByVal szFullPath As String) Implements DBMS5.FLTools_Interface.FilesPanelSetFullPath
        FilesPanelSetFullPath(ipan, szFullPath)
    End Sub

    ''' <summary>
    ''' The class stores no reference to the delegate, so keeping it alive remains the caller's job.
    ''' </summary>
    Public Sub FilesPanelSetParentEventCallback_A(ByVal ipan As IntPtr, ByVal FilesPanelCallbackProc As FilesPanelCallBack, ByVal lParam As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelSetParentEventCallback
        FilesPanelSetParentEventCallback(ipan, FilesPanelCallbackProc, lParam)
    End Sub

    Public Sub FilesPanelSetPos_A(ByVal ipan As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal W As Integer, ByVal h As Integer) Implements DBMS5.FLTools_Interface.FilesPanelSetPos
        FilesPanelSetPos(ipan, x, y, W, h)
    End Sub

    Public Sub FilesPanelSetSel_A(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal tf As Integer) Implements DBMS5.FLTools_Interface.FilesPanelSetSel
        FilesPanelSetSel(ipan, Index, tf)
    End Sub

    Public Sub FilesPanelSetTopIndex_A(ByVal ipan As IntPtr, ByVal Index As Integer) Implements DBMS5.FLTools_Interface.FilesPanelSetTopIndex
        FilesPanelSetTopIndex(ipan, Index)
    End Sub

    Public Sub FilesPanelShow_A(ByVal ipan As IntPtr) Implements DBMS5.FLTools_Interface.FilesPanelShow
        FilesPanelShow(ipan)
    End Sub

    ''' <summary>
    ''' The handle is passed on and not tracked here, so nothing stops a later call from reusing it.
    ''' </summary>
    Public Sub FLUserFree_A(ByVal iset As IntPtr) Implements DBMS5.FLTools_Interface.FLUserFree
        FLUserFree(iset)
    End Sub

    Public Sub FLUserSetProfilePath_A(ByVal iset As IntPtr, ByVal szProfilePath As String) Implements DBMS5.FLTools_Interface.FLUserSetProfilePath
        FLUserSetProfilePath(iset, szProfilePath)
    End Sub

    Public Sub FLUserSetSectionName_A(ByVal iset As IntPtr, ByVal szSectionName As String) Implements DBMS5.FLTools_Interface.FLUserSetSectionName
        FLUserSetSectionName(iset, szSectionName)
    End Sub

    Public Function CreateShortCut_A(ByVal pszLaunchPath As String, ByVal pszArguments As String, ByVal pszShortcutFile As String, ByVal pszDesc As String) As Integer Implements DBMS5.FLTools_Interface.CreateShortCut
        Return CreateShortCut(pszLaunchPath, pszArguments, pszShortcutFile, pszDesc)
    End Function

    Public Function FilesPanelFileTypeDlg_A(ByVal ipan As IntPtr) As Integer Implements DBMS5.FLTools_Interface.FilesPanelFileTypeDlg
        Return FilesPanelFileTypeDlg(ipan)
    End Function

    Public Function FilesPanelFindString_A(ByVal ipan As IntPtr, ByVal szDrawingName As String) As IntPtr Implements DBMS5.FLTools_Interface.FilesPanelFindString
        Return FilesPanelFindString(ipan, szDrawingName)
    End Function

    Public Function FilesPanelGetCount_A(ByVal ipan As IntPtr) As IntPtr Implements DBMS5.FLTools_Interface.FilesPanelGetCount
        Return FilesPanelGetCount(ipan)
    End Function

    ''' <summary>
    ''' The builder-filling binding of FilesPanelGetCurFileSel, used when the text itself is wanted.
    ''' </summary>
    Public Function FilesPanelGetCurFileSel_A(ByVal ipan As IntPtr, ByVal selfiles As System.Text.StringBuilder) As Integer Implements DBMS5.FLTools_Interface.FilesPanelGetCurFileSel
        Return FilesPanelGetCurFileSel(ipan, selfiles)
    End Function

    ''' <summary>
    ''' The in-only binding of the same export. The String argument is not updated, and only the
    ''' Integer result comes back.
    ''' </summary>
    Public Function FilesPanelGetCurFileSel_GetSize_A(ByVal ipan As IntPtr, ByVal selfiles As String) As Integer Implements DBMS5.FLTools_Interface.FilesPanelGetCurFileSel_GetSize
        Return FilesPanelGetCurFileSel_GetSize(ipan, selfiles)
    End Function

    Public Function FilesPanelGetCurSel_A(ByVal ipan As IntPtr) As IntPtr Implements DBMS5.FLTools_Interface.FilesPanelGetCurSel
        Return FilesPanelGetCurSel(ipan)
    End Function

    Public Function FilesPanelGetSel_A(ByVal ipan As IntPtr, ByVal Index As Integer) As IntPtr Implements DBMS5.FLTools_Interface.FilesPanelGetSel
        Return FilesPanelGetSel(ipan, Index)
    End Function

    Public Function FilesPanelGetSelCount_A(ByVal ipan As IntPtr) As IntPtr Implements DBMS5.FLTools_Interface.FilesPanelGetSelCount
        Return FilesPanelGetSelCount(ipan)
    End Function

    ''' <summary>
    ''' The builder is sized by the caller alone, since no length crosses the boundary.
    ''' </summary>
    Public Function FilesPanelGetText_A(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal szDrawingName As System.Text.StringBuilder) As IntPtr Implements DBMS5.FLTools_Interface.FilesPanelGetText
        Return FilesPanelGetText(ipan, Index, szDrawingName)
    End Function

    Public Function FLUserGetInt_A(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer Implements DBMS5.FLTools_Interface.FLUserGetInt
        Return FLUserGetInt(iset, szKeyName, nDefault)
    End Function

    Public Function FLUserGetIntInSection_A(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer Implements DBMS5.FLTools_Interface.FLUserGetIntInSection
        Return FLUserGetIntInSection(iset, szSection, szKeyName, nDefault)
    End Function

    Public Function FLUserGetProfilePath_A(ByVal iset As IntPtr, ByVal szProfilePath As System.Text.StringBuilder) As Integer Implements DBMS5.FLTools_Interface.FLUserGetProfilePath
        Return FLUserGetProfilePath(iset, szProfilePath)
    End Function

    Public Function FLUserGetSectionName_A(ByVal iset As IntPtr, ByVal szSectionName As System.Text.StringBuilder) As Integer Implements DBMS5.FLTools_Interface.FLUserGetSectionName
        Return FLUserGetSectionName(iset, szSectionName)
    End Function

    ''' <summary>
    ''' nSize and the builder's Capacity come from the caller, and this wrapper does not check them
    ''' against each other.
    ''' </summary>
    Public Function FLUserGetString_A(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As System.Text.StringBuilder, ByVal nSize As Integer) As Integer Implements DBMS5.FLTools_Interface.FLUserGetString
        Return FLUserGetString(iset, szKeyName, szDefault, szReturnString, nSize)
    End Function

    Public Function FLUserGetStringInSection_A(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As System.Text.StringBuilder, ByVal nSize As Integer) As Integer Implements DBMS5.FLTools_Interface.FLUserGetStringInSection
        Return FLUserGetStringInSection(iset, szSection, szKeyName, szDefault, szReturnString, nSize)
    End Function

    Public Function FLUserGetTotalIniEntries_A(ByVal iset As IntPtr, ByRef BuffStr As String, ByVal Size As Integer) As Integer Implements DBMS5.FLTools_Interface.FLUserGetTotalIniEntries
        ' In VB, Size + 2 is the upper bound, so the array has Size + 3 elements while the native
        ' side is told Size. For example, Size = 100 gives indices 0 to 102 (103 bytes), and the
        ' three bytes past what the native code is told about stay zero.
        Dim bBuffStr(Size + 2) As Byte
        ' The native result is kept in i and returned unchanged after the buffer is decoded, so
        ' callers still see it even though they mostly use BuffStr.
        Dim i As Integer = FLUserGetTotalIniEntries(iset, bBuffStr, Size)
        ' The whole array is decoded, so the string is always Size + 3 characters long, with
        ' embedded and trailing null characters kept. Callers split or trim at the nulls
        ' themselves. The bytes are decoded with the system ANSI code page, the same one the
        ' outgoing strings use.
        BuffStr = System.Text.Encoding.Default.GetChars(bBuffStr)
        Return i
    End Function

    Public Function FLUserGetTotalIniEntriesInSection_A(ByVal iset As IntPtr, ByVal szSection As String, ByRef szBuffer As String, ByVal Size As Integer) As Integer Implements DBMS5.FLTools_Interface.FLUserGetTotalIniEntriesInSection
        ' Same sizing as the reader above: Size + 3 bytes are allocated, Size is reported to the
        ' native side, and the extra bytes stay zero.
        Dim bBuffStr(Size + 2) As Byte
        ' szSection goes out as an Ansi copy, while the entries come back through the pinned byte
        ' array.
        Dim i As Integer = FLUserGetTotalIniEntriesInSection(iset, szSection, bBuffStr, Size)
        ' The same ANSI code page decoding applies, and the null characters stay in the result.
        szBuffer = System.Text.Encoding.Default.GetChars(bBuffStr)
        ' The Char array from GetChars converts implicitly to the ByRef String on the line above,
        ' and the native Integer is returned after that.
        Return i
    End Function

    ''' <summary>
    ''' The Integer handle is forwarded unchanged, and no conversion from a managed stream or file
    ''' object happens here.
    ''' </summary>
    Public Function FLUserWriteSelfToFile_A(ByVal iset As IntPtr, ByVal hFileHandle As Integer) As Integer Implements DBMS5.FLTools_Interface.FLUserWriteSelfToFile
        Return FLUserWriteSelfToFile(iset, hFileHandle)
    End Function

    Public Function FLUserWriteSelfToFileByName_A(ByVal iset As IntPtr, ByVal FileName As String) As Integer Implements DBMS5.FLTools_Interface.FLUserWriteSelfToFileByName
        Return FLUserWriteSelfToFileByName(iset, FileName)
    End Function

    Public Function FLUserWriteString_A(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szString As String) As Integer Implements DBMS5.FLTools_Interface.FLUserWriteString
        Return FLUserWriteString(iset, szKeyName, szString)
    End Function

    Public Function FLUserWriteStringToSection_A(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szString As String) As Integer Implements DBMS5.FLTools_Interface.FLUserWriteStringToSection
        Return FLUserWriteStringToSection(iset, szSection, szKeyName, szString)
    End Function

    ''' <summary>
    ''' The dialog result is returned as the raw IntPtr the native call produced.
    ''' </summary>
    Public Function FTPSitesDlgRun_A(ByVal idlg As IntPtr, ByVal hWndParent As IntPtr) As IntPtr Implements DBMS5.FLTools_Interface.FTPSitesDlgRun
        Return FTPSitesDlgRun(idlg, hWndParent)
    End Function

    ''' <summary>
    ''' Index is forwarded as is, so any range check happens only on the native side.
    ''' </summary>
    Public Function GetControl_A(ByVal Index As Integer) As IntPtr Implements DBMS5.FLTools_Interface.GetControl
        Return GetControl(Index)
    End Function

#End Region

#Region "FileTypeFilter Callout"

    ''' <summary>
    ''' The filter handle is passed through, and the Integer result is returned unchanged.
    ''' </summary>
    Public Function FF_PreserveCase_A(ByVal iFF As IntPtr) As Integer Implements DBMS5.FLTools_Interface.FF_PreserveCase
        Return FF_PreserveCase(iFF)
    End Function
    Public Sub FF_SetPreserveCase_A(ByVal iFF As IntPtr, ByVal OnOff As Integer) Implements DBMS5.FLTools_Interface.FF_SetPreserveCase
        FF_SetPreserveCase(iFF, OnOff)
    End Sub
    ''' <summary>
    ''' The builder reaches the native side with its current Capacity, which the caller must have
    ''' set.
    ''' </summary>
    Public Sub FF_GetExtensionList_A(ByVal iFF As IntPtr, ByVal szExtList As System.Text.StringBuilder) Implements DBMS5.FLTools_Interface.FF_GetExtensionList
        FF_GetExtensionList(iFF, szExtList)
    End Sub
    Public Sub FF_SetExtensionList_A(ByVal iFF As IntPtr, ByVal szExtList As String) Implements DBMS5.FLTools_Interface.FF_SetExtensionList
        FF_SetExtensionList(iFF, szExtList)
    End Sub

    ''' <summary>
    ''' The mask goes out as a one-way Ansi copy, and nothing is returned.
    ''' </summary>
    Public Sub FF_SetFileMask_A(ByVal iFF As IntPtr, ByVal szFileMask As String) Implements DBMS5.FLTools_Interface.FF_SetFileMask
        FF_SetFileMask(iFF, szFileMask)
    End Sub

    Public Sub FF_GetFileMask_A(ByVal iFF As IntPtr, ByVal szFileMask As System.Text.StringBuilder) Implements DBMS5.FLTools_Interface.FF_GetFileMask
        FF_GetFileMask(iFF, szFileMask)
    End Sub

    ''' <summary>
    ''' Load and Save return the native Integer unchanged; this class does not interpret it.
    ''' </summary>
    Public Function FF_LoadFileTypes_A(ByVal iFF As IntPtr) As Integer Implements DBMS5.FLTools_Interface.FF_LoadFileTypes
        Return FF_LoadFileTypes(iFF)
    End Function

    Public Function FF_SaveFileTypes_A(ByVal iFF As IntPtr) As Integer Implements DBMS5.FLTools_Interface.FF_SaveFileTypes
        Return FF_SaveFileTypes(iFF)
    End Function

    Public Function FF_NumExts_A(ByVal iFF As IntPtr) As Integer Implements DBMS5.FLTools_Interface.FF_NumExts
        Return FF_NumExts(iFF)
    End Function
    ''' <summary>
    ''' Index is not checked against FF_NumExts here. The caller keeps it in range and sizes szExt.
    ''' </summary>
    Public Sub FF_GetExt_A(ByVal iFF As IntPtr, ByVal Index As Integer, ByVal szExt As System.Text.StringBuilder) Implements DBMS5.FLTools_Interface.FF_GetExt
        FF_GetExt(iFF, Index, szExt)
    End Sub

    Public Function FF_FileTypeDlg_A(ByVal iFF As IntPtr, ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer Implements DBMS5.FLTools_Interface.FF_FileTypeDlg
        Return FF_FileTypeDlg(iFF, hWnd, X, Y)
    End Function

    ''' <summary>
    ''' szExt is an in-only Ansi copy, and the Integer result passes straight back.
    ''' </summary>
    Public Function FF_UpdateSelectionList_A(ByVal iFF As IntPtr, ByVal szExt As String) As Integer Implements DBMS5.FLTools_Interface.FF_UpdateSelectionList
        Return FF_UpdateSelectionList(iFF, szExt)
    End Function

#End Region

End Class
