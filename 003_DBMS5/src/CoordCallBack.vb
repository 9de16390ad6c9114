' Declares a coordinate callback delegate and one interface of function signatures, grouped under
' banner comments into control lookup, settings reads and writes, a files panel, a directory tree,
' an FTP sites dialog, shortcut creation and file-type filters. Nearly every member takes an
' opaque IntPtr handle as its first argument; GetControl and CreateShortCut are the exceptions.
' Text results come back in caller-supplied StringBuilder buffers, and the caller sizes them. Some
' getters also pass the buffer length, while others rely on the buffer's capacity alone.
Imports System.Text

''' <summary>
''' Callback shape carrying a channel number and an X/Y pair as doubles; a method must match it
''' exactly to be passed as CoordsCallBack.
''' </summary>
Public Delegate Sub CoordsCallBack(ByVal ThisChannel As Integer, ByVal X As Double, ByVal Y As Double)
Public Interface FLTools_Interface
    '''*****************control*************************
    Function GetControl(ByVal Index As Integer) As IntPtr
    '''*****************control_gets*************************
    Function FLUserGetString(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As StringBuilder, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' Same as FLUserGetString, but the section is named explicitly in the call.
    ''' </summary>
    Function FLUserGetStringInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szDefault As String, ByVal szReturnString As StringBuilder, ByVal nSize As Integer) As Integer
    Function FLUserGetInt(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer
    Function FLUserGetIntInSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal nDefault As Integer) As Integer
    '***************control_writes***************************************************
    Function FLUserWriteString(ByVal iset As IntPtr, ByVal szKeyName As String, ByVal szString As String) As Integer
    Function FLUserWriteStringToSection(ByVal iset As IntPtr, ByVal szSection As String, ByVal szKeyName As String, ByVal szString As String) As Integer
    ''' <summary>
    ''' Unlike the getters above, the result comes back by replacing the caller's String variable
    ''' (ByRef) rather than filling a StringBuilder, and Size is passed separately.
    ''' </summary>
    Function FLUserGetTotalIniEntries(ByVal iset As IntPtr, ByRef BuffStr As String, ByVal Size As Integer) As Integer
    Function FLUserGetTotalIniEntriesInSection(ByVal iset As IntPtr, ByVal szSection As String, ByRef szBuffer As String, ByVal Size As Integer) As Integer
    Sub FLUserSetSectionName(ByVal iset As IntPtr, ByVal szSectionName As String)
    ''' <summary>
    ''' No length argument here, so the StringBuilder's capacity is the only bound on what is
    ''' written.
    ''' </summary>
    Function FLUserGetSectionName(ByVal iset As IntPtr, ByVal szSectionName As StringBuilder) As Integer
    Sub FLUserSetProfilePath(ByVal iset As IntPtr, ByVal szProfilePath As String)
    Function FLUserGetProfilePath(ByVal iset As IntPtr, ByVal szProfilePath As StringBuilder) As Integer
    ''' <summary>
    ''' The file handle is a 32-bit Integer, not an IntPtr like the other handles.
    ''' </summary>
    Function FLUserWriteSelfToFile(ByVal iset As IntPtr, ByVal hFileHandle As Integer) As Integer
    Function FLUserWriteSelfToFileByName(ByVal iset As IntPtr, ByVal FileName As String) As Integer
    Sub FLUserFree(ByVal iset As IntPtr)
    '*********************CFilesPanel*******************************
    Sub FilesPanelCreate(ByVal ipan As IntPtr, ByVal hWndParent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer)
    Sub FilesPanelSetPos(ByVal ipan As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal W As Integer, ByVal h As Integer)
    Sub FilesPanelHide(ByVal ipan As IntPtr)
    Sub FilesPanelShow(ByVal ipan As IntPtr)
    Sub FilesPanelFree(ByVal ipan As IntPtr)
    Function FilesPanelFindString(ByVal ipan As IntPtr, ByVal szDrawingName As String) As IntPtr
    Function FilesPanelGetCurFileSel(ByVal ipan As IntPtr, ByVal selfiles As StringBuilder) As Integer
    ''' <summary>
    ''' Takes a plain String where FilesPanelGetCurFileSel takes a StringBuilder.
    ''' </summary>
    Function FilesPanelGetCurFileSel_GetSize(ByVal ipan As IntPtr, ByVal selfiles As String) As Integer
    Sub FilesPanelSetCurFileSel(ByVal ipan As IntPtr, ByVal selfiles As String)
    Sub FilesPanelGetCurDir(ByVal ipan As IntPtr, ByVal szDir As StringBuilder, ByVal maxlen As Integer)
    Sub FilesPanelSetCurDir(ByVal ipan As IntPtr, ByVal szDir As String)
    ''' <summary>
    ''' Indexes go in as Integer, but selections and counts here come back as IntPtr and need
    ''' converting before use as numbers.
    ''' </summary>
    Function FilesPanelGetSel(ByVal ipan As IntPtr, ByVal Index As Integer) As IntPtr
    Sub FilesPanelSetSel(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal tf As Integer)
    Sub FilesPanelSetTopIndex(ByVal ipan As IntPtr, ByVal Index As Integer)
    Function FilesPanelGetCurSel(ByVal ipan As IntPtr) As IntPtr
    Function FilesPanelGetCount(ByVal ipan As IntPtr) As IntPtr
    Function FilesPanelGetSelCount(ByVal ipan As IntPtr) As IntPtr
    Sub FilesPanelRefreshFileList(ByVal ipan As IntPtr)
    Sub FilesPanelRefreshDirTree(ByVal ipan As IntPtr)
    Sub FilesPanelSetFullPath(ByVal ipan As IntPtr, ByVal szFullPath As String)
    Function FilesPanelFileTypeDlg(ByVal ipan As IntPtr) As Integer
    Function FilesPanelGetText(ByVal ipan As IntPtr, ByVal Index As Integer, ByVal szDrawingName As StringBuilder) As IntPtr
    Sub FilesPanelSetParentEventCallback(ByVal ipan As IntPtr, ByVal FilesPanelCallbackProc As FilesPanelCallBack, ByVal lParam As IntPtr)
    Sub FilesPanelSetFileTypeLinkText(ByVal ipan As IntPtr)
    Sub FilesPanelSetFocus(ByVal iPan As IntPtr)
    Sub FilesPanelPostMessage(ByVal ipan As IntPtr, ByVal iMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr)
    '****************************CDirTree**********************************************
    Sub DirTreeCreateWnd(ByVal hItree As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As IntPtr)
    Sub DirTreeSetPos(ByVal itree As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
    Sub DirTreeSetCurrentDir(ByVal itree As IntPtr, ByVal path As String)
    Sub DirTreeGetCurrentDir(ByVal itree As IntPtr, ByVal szFullPath As StringBuilder)
    Sub DirTreeEnable(ByVal itree As IntPtr, ByVal tf As Integer)
    Sub DirTreeVisible(ByVal itree As IntPtr, ByVal tf As Integer)
    Sub DirTreeFree(ByVal itree As IntPtr)
    ''' <summary>
    ''' Two ways to register a tree callback: this one takes the callback and lParam as Integers,
    ''' and the next takes a typed delegate.
    ''' </summary>
    Sub DirTreeSetCallBack(ByVal itree As IntPtr, ByVal TreeCallbackProc As Integer, ByVal lParam As Integer)
    Sub DirTreeSetTreeCallBack(ByVal itree As IntPtr, ByVal TreeCallbackProc As DirTreeSetTreeCallBack_Delegate, ByVal lParam As Integer)
    '**************************************class CFTPSitesDlg*****************************
    Function FTPSitesDlgRun(ByVal idlg As IntPtr, ByVal hWndParent As IntPtr) As IntPtr
    '****************************************************************************************
    '              CFileTypes               Global Object = gFF
    '***************************************************************************************
    Function CreateShortCut(ByVal pszLaunchPath As String, ByVal pszArguments As String, ByVal pszShortcutFile As String, ByVal pszDesc As String) As Integer
    '**************************************************************************************************************
    Function FF_PreserveCase(ByVal iFF As IntPtr) As Integer
    Sub FF_SetPreserveCase(ByVal iFF As IntPtr, ByVal OnOff As Integer)
    ''' <summary>
    ''' The extension list is written into the StringBuilder with no size limit passed, so the
    ''' buffer must be large enough beforehand.
    ''' </summary>
    Sub FF_GetExtensionList(ByVal iFF As IntPtr, ByVal szExtList As StringBuilder)
    Sub FF_SetExtensionList(ByVal iFF As IntPtr, ByVal szExtList As String)
    Sub FF_SetFileMask(ByVal iFF As IntPtr, ByVal szFileMask As String)
    Sub FF_GetFileMask(ByVal iFF As IntPtr, ByVal szFileMask As StringBuilder)
    Function FF_LoadFileTypes(ByVal iFF As IntPtr) As Integer
    Function FF_SaveFileTypes(ByVal iFF As IntPtr) As Integer
    Function FF_NumExts(ByVal iFF As IntPtr) As Integer
    Sub FF_GetExt(ByVal iFF As IntPtr, ByVal Index As Integer, ByVal szExt As StringBuilder)
    ''' <summary>
    ''' Takes an owner window handle and an X/Y position along with the file-type handle.
    ''' </summary>
    Function FF_FileTypeDlg(ByVal iFF As IntPtr, ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer
    Function FF_UpdateSelectionList(ByVal iFF As IntPtr, ByVal szExt As String) As Integer

End Interface
