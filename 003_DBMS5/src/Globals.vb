' Declares the calling contract for a channel-based drawing and markup component: one interface
' with no implementation here, two callback delegate types, and a module holding an enum. Most
' members take an Integer Channel first, so calls that belong together must be given the same
' channel number. Inputs arrive as String, Double or Integer, and results come back through the
' Integer return, through ByRef numbers, or through StringBuilder buffers that the callee writes
' into. Many lists are read with a First/Next pair. Because each Next member gets no position
' argument, the walk position is held by the implementation between calls for that channel.
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Text


''' <summary>
''' Callback shape passed to SetLinkDialogCallback: one Integer argument named as a buffer pointer,
''' and an Integer result. It is declared at namespace level, so any caller can build an instance
''' from a method with exactly this signature.
''' </summary>
Public Delegate Function LinkDialogCallBack(ByVal BufferPtr As Integer) As Integer
''' <summary>
''' Callback shape with a panel number and two Integer message arguments, returning Integer. Its
''' wParam and lParam are Integer, while SendMessage and PostMessage below type theirs as IntPtr, so
''' values cannot be passed between them without conversion.
''' </summary>
Public Delegate Function FilesPanelCallBack(ByVal ipan As Integer, ByVal WParam As Integer, ByVal lParam As Integer) As Integer


''' <summary>
''' Pure contract: an implementing class must supply every member, so adding a member here breaks
''' each existing implementer until it adds the same signature. Within each subject, a String
''' parameter is read-only input, while a StringBuilder parameter is where the callee can place its
''' answer.
''' </summary>
Public Interface FastLookAPI_Interface

    ' Note:  All strings passed or returned to the caller should be declared
    ' in the caller as:   Dim myString As New StringBuilder(256) or such

    Function CloseDataChannel(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' Channel has no ByVal keyword here, which in Visual Basic .NET still means ByVal, so it is
    ''' passed exactly like the Channel of CloseDataChannel.
    ''' </summary>
    Function OpenDataChannel(Channel As Integer) As Integer

    ''' <summary>
    ''' The two tag members take identical arguments, so only state kept by the implementation for
    ''' that channel can tell the Next call apart from the First. The tag text can come back only
    ''' through the StringBuilder.
    ''' </summary>
    Function FindFirstTag(ByVal Channel As Integer, ByVal Tag As StringBuilder) As Integer
    Function FindNextTag(ByVal Channel As Integer, ByVal Tag As StringBuilder) As Integer
    ''' <summary>
    ''' Unlike the tag pair, the link pair has no buffer, so whatever identifies a link comes back
    ''' only as the Integer return.
    ''' </summary>
    Function FindFirstLink(ByVal Channel As Integer) As Integer
    Function FindNextLink(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' Both link-list members pair the output buffer with ReturnStringSize passed ByRef, which lets
    ''' the callee rewrite it. Read it again after the call rather than assuming it still holds the
    ''' size that was passed in. Flag is an Integer selector that this contract does not define.
    ''' </summary>
    Function FindAllLinksThatContainLinks(ByVal Channel As Integer, ByVal ByvalReturnString As StringBuilder, _
                                          ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
    ''' <summary>
    ''' Same output convention as FindAllLinksThatContainLinks, narrowed to one LinkID given as
    ''' input.
    ''' </summary>
    Function FindAllLinksWithinThisLink(ByVal Channel As Integer, ByVal LinkID As Integer, _
                                        ByVal ReturnString As StringBuilder, _
                                        ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
    ''' <summary>
    ''' Of the six arguments, only Value is a StringBuilder, so it is the single output. Tag,
    ''' DefaultStr, Section and Path are read-only strings, and GetFromINI is an Integer switch
    ''' rather than a Boolean.
    ''' </summary>
    Function GetFastLookINIEntry(ByVal Tag As String, ByVal Value As StringBuilder, _
                                 ByVal DefaultStr As String, ByVal Section As String, _
                                 ByVal Path As String, ByVal GetFromINI As Integer) As Integer
    ''' <summary>
    ''' DoesTagExist takes the tag as a String, but GetMultiplier and GetFLStatus take Tag As
    ''' Integer. A tag read as text from FindFirstTag must be converted before it can go to those
    ''' two, and converting non-numeric text such as "A1" with CInt throws InvalidCastException.
    ''' </summary>
    Function DoesTagExist(ByVal Channel As Integer, ByVal Tag As String) As Integer
    Function GetMultiplier(ByVal Channel As Integer, ByVal Tag As Integer, _
                           ByVal Mutiplier As StringBuilder) As Integer
    Function GetFLStatus(ByVal Channel As Integer, ByVal Tag As Integer) As Integer
    ''' <summary>
    ''' SetFlashColor takes only a channel and a colour pair, so its colours are not tied to one
    ''' link. StartLinkFlash carries its own ForeGround, Background and Duration for a single
    ''' LinkHandle.
    ''' </summary>
    Function SetFlashColor(ByVal Channel As Integer, ByVal ForeGround As Integer, _
                           ByVal Background As Integer) As Integer
    Function StartLinkFlash(ByVal Channel As Integer, ByVal LinkHandle As Integer, _
                            ByVal Duration As Integer, ByVal ForeGround As Integer, _
                            ByVal Background As Integer) As Integer

    ''' <summary>
    ''' A Sub with no Channel and no return value, so the buffer is the only result it can give.
    ''' </summary>
    Sub GetFLSn(ByVal SerialNum As StringBuilder)

    Function SendLinkToBack(ByVal Channel As Integer, ByVal LinkHandle As Integer, _
                            ByVal RedrawNow As Integer) As Integer
    Function BringLinkToFront(ByVal Channel As Integer, ByVal LinkHandle As Integer, _
                              ByVal RedrawNow As Integer) As Integer
    Function BringToTop(ByVal Channel As Integer, ByVal Handle As Integer) As Integer
    ''' <summary>
    ''' FileMask and FileTypes are both StringBuilder, so the callee may change either one. A caller
    ''' that reuses them after the call should re-read their contents first.
    ''' </summary>
    Function OpenFileDialog(ByVal Channel As Integer, ByVal FileMask As StringBuilder, _
                            ByVal FileTypes As StringBuilder, ByVal Overwrite As Integer) As Integer
    Function DrawDwgFile(ByVal Channel As Integer, ByVal FileName As String) As Integer
    ''' <summary>
    ''' Folds three calls into one: the file name that DrawDwgFile takes, the XCenter, YCenter and
    ''' Height that CenterAndZoom takes, and the three viewpoint components that SetViewPoint takes.
    ''' </summary>
    Function DrawDwgFileView(ByVal Channel As Integer, ByVal dwgName As String, ByVal XCenter As Double, _
                             ByVal YCenter As Double, ByVal Height As Double, _
                             ByVal ViewpointX As Double, ByVal ViewpointY As Double, _
                             ByVal ViewpointZ As Double) As Integer
    Function DrawThisTempFile(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Function StopDrawing(ByVal Channel As Integer) As Integer
    Function LoadFileForData(ByVal Channel As Integer, ByVal FileName As String) As Integer
    ''' <summary>
    ''' The rectangle is two corners as four Doubles. This is the same form that GetWindowCoords,
    ''' GetRectCoords and GetDrawingExtents return through ByRef, so their results can be passed
    ''' straight back here.
    ''' </summary>
    Function ZoomToRect(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Integer

    Function SetViewPoint(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double) As Integer
    Function CenterAndZoom(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Height As Double) As Integer
    ''' <summary>
    ''' Each conversion has only the X and Y builders besides the channel, so the same two buffers
    ''' must carry the coordinates in and the converted values out. Fill them with text such as 120
    ''' and 45 before the call, and parse them afterwards.
    ''' </summary>
    Function PixelToImageCoordsStr(ByVal Channel As Integer, ByVal X As StringBuilder, ByVal Y As StringBuilder) As Integer
    Function ImageToPixelCoordsStr(ByVal Channel As Integer, ByVal X As StringBuilder, ByVal Y As StringBuilder) As Integer
    ''' <summary>
    ''' The history pair is one of the few that also take a buffer length. strlen should match the
    ''' capacity the caller allocated, for example 256 for New StringBuilder(256).
    ''' </summary>
    Function LinkHistoryGetFirst(ByVal Channel As Integer, ByVal FileName As StringBuilder, ByVal strlen As Integer) As Integer
    Function LinkHistoryGetNext(ByVal Channel As Integer, ByVal FileName As StringBuilder, ByVal strlen As Integer) As Integer
    ''' <summary>
    ''' SetActiveLayout adds an ApplyToCurrentFile Integer flag, while ViewLayout takes only the
    ''' name.
    ''' </summary>
    Function SetActiveLayout(ByVal Channel As Integer, ByVal LayoutName As String, ByVal ApplyToCurrentFile As Integer) As Integer
    Function ViewLayout(ByVal Channel As Integer, ByVal LayoutName As String) As Integer
    Function GetCurrentLayoutName(ByVal Channel As Integer, ByVal LayoutName As StringBuilder) As Integer
    ''' <summary>
    ''' Layout names come back in a builder, and their ToString is the String form that
    ''' SetActiveLayout and ViewLayout accept.
    ''' </summary>
    Function GetFirstLayoutName(ByVal Channel As Integer, ByVal LayoutName As StringBuilder) As Integer
    Function GetNextLayoutName(ByVal Channel As Integer, ByVal LayoutName As StringBuilder) As Integer
    Function ViewStoredView(ByVal Channel As Integer, ByVal ViewName As String) As Integer
    Function GetFirstViewName(ByVal Channel As Integer, ByVal ViewName As StringBuilder) As Integer
    Function GetNextViewName(ByVal Channel As Integer, ByVal ViewName As StringBuilder) As Integer
    ''' <summary>
    ''' Each step returns three separate texts at once, so the caller needs three builders of
    ''' adequate capacity, not one.
    ''' </summary>
    Function FindFirstTagTypeAndName(ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal EntityType As StringBuilder, ByVal EntityName As StringBuilder) As Integer
    Function FindNextTagTypeAndName(ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal EntityType As StringBuilder, ByVal EntityName As StringBuilder) As Integer
    ''' <summary>
    ''' These members keep the parameter lists of the Windows API functions with the same names,
    ''' with window and object handles typed IntPtr.
    ''' </summary>
    Function WinHelp(ByVal hWndMain As IntPtr, ByVal lpszHelp As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
    Function SetParent(ByVal WindToChange As IntPtr, ByVal NewParent As IntPtr) As IntPtr
    Function GetParent(ByVal ChildWind As IntPtr) As IntPtr
    Function GetLastError() As Integer
    Function DeleteObject(ByVal hObject As IntPtr) As Integer
    Function FLDrawBlock(ByVal Channel As Integer, ByVal BlockName As String) As Integer
    Function GetTempFileName(ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As StringBuilder) As Integer
    ''' <summary>
    ''' Atom values are Short in all three atom members, so the number GlobalAddAtom returns can be
    ''' handed unchanged to GlobalGetAtomName and GlobalDeleteAtom.
    ''' </summary>
    Function GlobalAddAtom(ByVal lpString As String) As Short
    Function GlobalDeleteAtom(ByVal nAtom As Short) As Short
    Function GlobalGetAtomName(ByVal nAtom As Short, ByVal lpBuffer As StringBuilder, ByVal nSize As Integer) As Integer
    Function LoadLibrary(ByVal FLLib As String) As IntPtr
    Function FreeLibrary(ByVal LibHandle As IntPtr) As Integer


    Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    ''' <summary>
    ''' SendDrawWndCommand and PostDrawWndCommand have the same four-argument layout as SendMessage
    ''' and PostMessage, but with Channel where the window handle would be. A message can therefore
    ''' be addressed by channel number without first holding a handle.
    ''' </summary>
    Function SendDrawWndCommand(ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Function PostDrawWndCommand(ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer

    Function SetForegroundWindow(ByVal hWnd As IntPtr) As Integer
    Function SetActiveWindow(ByVal hWnd As IntPtr) As Integer
    Function BringWindowToTop(ByVal hwnd As IntPtr) As Integer
    Function StopLinkFlash(ByVal Channel As Integer, ByVal LinkHandle As Integer) As Integer
    Function TogglePrintText(ByVal Channel As Integer, ByVal Mode As Integer) As Integer
    ''' <summary>
    ''' The stamp's text, position, font, size and style all travel in this one call.
    ''' DateAndTimeVal, Background and Last are Integer switches.
    ''' </summary>
    Function SetPrintStamp(ByVal Channel As Integer, ByVal TextString As String, ByVal Position As Integer, ByVal DateAndTimeVal As Integer, _
                           ByVal Background As Integer, ByVal Font As String, ByVal Size As Integer, ByVal Style As String, ByVal Last As Integer) As Integer
    ''' <summary>
    ''' The group Mode, Selection, PScale, AScale, xoff, yoff and Copies recurs unchanged in
    ''' PrintFileOptions and PrintFileToFile, so one set of values can be kept and reused across
    ''' them. Both of those add a file mask, and PrintFileToFile also adds an output mask.
    ''' </summary>
    Function SetPrintOptions(ByVal Channel As Integer, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Function PrintFile(ByVal Channel As Integer, ByVal FileMask As String, ByVal Dialog As Integer) As Integer
    Function PrintFileOptions(ByVal Channel As Integer, ByVal FileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, _
                              ByVal Copies As Integer) As Integer
    Function PrintFileToFile(ByVal Channel As Integer, ByVal FileMask As String, ByVal OutFileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Function SetClickSettings(ByVal Channel As Integer, ByVal Index As Integer, ByVal dX As Integer, ByVal dY As Integer) As Integer
    ''' <summary>
    ''' Assigns an action to a mouse button through three Integer codes plus a menu string.
    ''' BypassContextMenu below addresses menus by a MenuIndex and a YesNo Integer instead.
    ''' </summary>
    Function MouseClickAction(ByVal Channel As Integer, ByVal MouseButtonNum As Integer, ByVal TypeAction As Integer, _
                              ByVal SubAction As Integer, ByVal ThirdParam As Integer, ByVal MenuString As String) As Integer

    Function BypassContextMenu(ByVal Channel As Integer, ByVal MenuIndex As Integer, ByVal YesNo As Integer) As Integer
    ''' <summary>
    ''' Follows the argument order of the Windows function of this name. The third argument, named
    ''' FLPath, sits where that function takes the text to write.
    ''' </summary>
    Function WritePrivateProfileString(ByVal fieldsection As String, ByVal inifield As String, ByVal FLPath As String, ByVal FLUserIni As String) As Integer
    ''' <summary>
    ''' Size is passed ByVal next to the Answer buffer and should not exceed the builder's capacity.
    ''' GetPrivateProfileInt returns its number directly, with an Integer default, so it needs no
    ''' buffer.
    ''' </summary>
    Function GetPrivateProfileString(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultStr As String, ByVal Answer As StringBuilder, ByVal Size As Integer, ByVal UserIni As String) As Integer
    Function GetPrivateProfileInt(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultNo As Integer, ByVal FLUserIni As String) As Integer
    Function GetWindowsDirectory(ByVal WinPath As StringBuilder, ByVal Size As Integer) As Integer
    Function SendFLCommand(ByVal Channel As Integer, ByVal Param1 As Integer, ByVal Param2 As Integer) As Integer
    ''' <summary>
    ''' Geometry goes in as NumPoints together with PointsArray, which is a single Double passed
    ''' ByRef, plus Radius, Rotation, SymbolName and SymbolScale. LinkType and StoreString describe
    ''' the link, and RedrawFlag is an Integer switch.
    ''' </summary>
    Function CreateLinkEntity(ByVal Channel As Integer, ByVal Handle As Integer, _
                              ByVal LinkType As Integer, ByVal StoreString As String, _
                              ByVal EntityType As Integer, ByVal NumPoints As Integer, _
                              ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, _
                              ByVal SymbolName As String, ByVal SymbolScale As Double, _
                              ByVal RedrawFlag As Integer) As Integer
    ''' <summary>
    ''' Text form of CreateLinkEntity: points, radius, rotation and scale arrive as strings, so
    ''' coordinate text already held, such as the output of the Str getters, needs no parsing. The
    ''' line that ends after RotationStr has a comma and no underscore, which Visual Basic accepts
    ''' as an implicit line continuation.
    ''' </summary>
    Function CreateLinkEntityStr(ByVal Channel As Integer, ByVal Handle As Integer, _
                                 ByVal LinkType As Integer, ByVal StoreString As String, _
                                 ByVal EntityType As Integer, ByVal NumPoints As Integer, _
                                 ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String,
                                 ByVal SymbolName As String, ByVal SymbolScaleStr As String, _
                                 ByVal RedrawFlag As Integer) As Integer
    Function DeleteLinkEntity(ByVal Channel As Integer, ByVal Handle As Integer, _
                              ByVal EraseFlag As Integer) As Integer
    Function SelectLinkEntityByHandle(ByVal Channel As Integer, ByVal LinkHandle As Integer, _
                                      ByVal SelectDeselect As Integer) As Integer
    ''' <summary>
    ''' Redline entities are identified by a String Handle, whereas link entities use an Integer
    ''' Handle, so the two kinds cannot share handle variables. This form adds NoteText, which the
    ''' link form lacks.
    ''' </summary>
    Function CreateRedEntity(ByVal Channel As Integer, ByVal Handle As String, _
                             ByVal EntityType As Integer, _
                             ByVal NumPoints As Integer, _
                             ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, _
                             ByVal SymbolName As String, ByVal SymbolScale As Double, _
                             ByVal NoteText As String, _
                             ByVal RedrawFlag As Integer) As Integer
    Function CreateRedEntityStr(ByVal Channel As Integer, ByVal Handle As String, _
                                ByVal EntityType As Integer, _
                                ByVal NumPoints As Integer, _
                                ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, _
                                ByVal SymbolName As String, ByVal SymbolScaleStr As String, _
                                ByVal NoteText As String, _
                                ByVal RedrawFlag As Integer) As Integer
    Function DeleteRedEntity(ByVal Channel As Integer, ByVal Handle As String, ByVal EraseFlag As Integer) As Integer
    ''' <summary>
    ''' Takes a point as two Doubles and returns only an Integer, with no buffer for a tag or handle
    ''' string.
    ''' </summary>
    Function FindEntityAtCoords(ByVal Channel As Integer, ByVal X As Double, ByVal Y As Double) As Integer
    Function FlashRedEntByTag(ByVal Channel As Integer, ByVal Tag As String, _
                              ByVal Fcolor As Integer, ByVal Bcolor As Integer, ByVal Duration As Integer) As Integer
    Function KillRedlineFlash(ByVal Channel As Integer) As Integer

    ''' <summary>
    ''' Each registration takes a delegate of its own type, so a handler built for EventCallBack
    ''' cannot be passed to SetEventCallBackEx. Each one is set per channel.
    ''' </summary>
    Function SetEventCallBack(ByVal Channel As Integer, ByVal Address As EventCallBack) As Integer
    Function SetEventCallBackEx(ByVal Channel As Integer, ByVal Address As EventCallBackEx) As Integer
    Function SetCoordsCallBack(ByVal Channel As Integer, ByVal Address As CoordsCallBack) As Integer
    Function SetLinkDialogCallback(ByVal Channel As Integer, ByVal Address As LinkDialogCallBack) As Integer
    Function ZoomDuringSelection(ByVal Channel As Integer) As Integer
    Function GetLinkHandle(ByVal Channel As Integer) As Integer
    Function SetFindLinkHandleMode(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' The comma at the start of the second line continues the parameter list. TextHeight is a
    ''' Double, while Color, HideFlag and PlineFlag are Integers.
    ''' </summary>
    Function MakeLink(ByVal Channel As Integer, ByVal StoreString As String, ByVal Caption As String _
                      , ByVal TextHeight As Double, ByVal Color As Integer, ByVal HideFlag As Integer, ByVal PlineFlag As Integer) As Integer
    ''' <summary>
    ''' StartMeasure, GetMeasure and EndMeasure share nothing but the channel, so any reading
    ''' GetMeasure reports is state the implementation keeps for that channel. The reading arrives
    ''' as text, not as a Double.
    ''' </summary>
    Function StartMeasure(ByVal Channel As Integer, ByVal Mode As Integer) As Integer
    Function GetMeasure(ByVal Channel As Integer, ByVal Measurement As StringBuilder) As Integer
    Function EndMeasure(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' One of the few members with no argument at all, so it cannot be aimed at a single channel.
    ''' </summary>
    Function FLFreeResources() As Integer
    ''' <summary>
    ''' Both ChangeChannel members take only a channel. The embedded window's sizing, closing and
    ''' zoom members further down take no channel at all.
    ''' </summary>
    Function OverLookChangeChannel(ByVal Channel As Integer) As Integer
    Function EmbeddedOverLookChangeChannel(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' GetLinkData and SetLinkData take the same Channel, LinkHandle and DataType and differ only
    ''' in the data: a StringBuilder going out and a String going in. A value that was read can
    ''' therefore be written back through ToString.
    ''' </summary>
    Function GetLinkData(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As StringBuilder) As Integer
    Function SetLinkData(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As String) As Integer

    ''' <summary>
    ''' SetFLConfig pairs an IndexNo with both an Integer and a String value. GetFLConfig returns
    ''' the Integer through ByRef Flag and the text through a builder, so both halves of one setting
    ''' come back in a single call.
    ''' </summary>
    Function SetFLConfig(ByVal Channel As Integer, ByVal IndexNo As Integer, ByVal FlagNo As Integer, ByVal StrVal As String) As Integer
    ''' <summary>
    ''' The printer members have no channel argument, so through this contract the printer choice is
    ''' not tied to any channel.
    ''' </summary>
    Function SetFLPrinter(ByVal PrinterName As String) As Integer
    Function GetPrinterProperty(ByVal OptionIndex As Integer, ByVal Value As StringBuilder) As Integer
    Function SetPrinterProperty(ByVal OptionIndex As Integer, ByVal Value As String) As Integer
    Function ExportFile(ByVal Channel As Integer, ByVal Drawing As String, ByVal ToDrawing As String) As Integer
    Function CloseDwgWindow(ByVal Channel As Integer) As Integer
    Function ImportCadToRed(ByVal Channel As Integer, ByVal CadLayer As String, ByVal RedLayer As String, ByVal DelRedBeforeAddFlag As Integer, ByVal CreateNewRedLayerFlag As Integer) As Integer
    ''' <summary>
    ''' IdentifyFileType needs only a file name, while IsAcadDwg and GetNumberOfPages also take a
    ''' channel.
    ''' </summary>
    Function IdentifyFileType(ByVal FileName As String) As Integer
    Function IsAcadDwg(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Function GetNumberOfPages(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Function SetPageNumber(ByVal Channel As Integer, ByVal PageNumber As Integer) As Integer
    Function GetDwgName(ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    ''' <summary>
    ''' Date and time come back in separate buffers, so each call needs two builders.
    ''' </summary>
    Function GetDwgCreateDate(ByVal Channel As Integer, ByVal CreateDate As StringBuilder, ByVal CreateTime As StringBuilder) As Integer
    Function GetDwgUpdateDate(ByVal Channel As Integer, ByVal UpdateDate As StringBuilder, ByVal UpdateTime As StringBuilder) As Integer
    Function GetDwgEditTime(ByVal Channel As Integer, ByVal EditTime As StringBuilder) As Integer
    Function GetDwgElapsedTimer(ByVal Channel As Integer, ByVal ElapsedTime As StringBuilder) As Integer
    ''' <summary>
    ''' Position and size are Integers here, unlike the Double coordinates that the zoom and
    ''' placement members use.
    ''' </summary>
    Function DwgWindowSize(ByVal Channel As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal w As Integer, ByVal h As Integer) As Integer
    Function EmbeddedOverLookWindowSize(ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
    Function CloseOverLookWindow() As Integer
    Function CloseEmbeddedOverLookWindow() As Integer
    ''' <summary>
    ''' Length is a String, although X1, Y1 and Height are Doubles.
    ''' </summary>
    Function PlaceDwgNote(ByVal Channel As Integer, ByVal NoteStr As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal Color As Integer, ByVal Height As Double, ByVal Length As String) As Integer
    Function GetEntityInfoByTag(ByVal Channel As Integer, ByVal Tag As String, ByVal Value As StringBuilder) As Integer
    Function GetEntityDataByTag(ByVal Channel As Integer, ByVal Tag As String, ByVal Value As StringBuilder) As Integer
    ''' <summary>
    ''' Each step returns a tag and its value together. GetEntityInfoByTag and GetEntityDataByTag
    ''' instead take the tag as input and fill only Value.
    ''' </summary>
    Function GetFirstEntityInfo(ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer
    Function GetNextEntityInfo(ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer
    Function SaveCurrentLayerConfig(ByVal Channel As Integer, ByVal ConfigName As String) As Integer
    Function GetFirstLayerConfigName(ByVal Channel As Integer, ByVal LayerConfigName As StringBuilder) As Integer
    Function GetNextLayerConfigName(ByVal Channel As Integer, ByVal LayerConfigName As StringBuilder) As Integer
    Function GetFirstLayerName(ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    Function GetNextLayerName(ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    ''' <summary>
    ''' GetLayerAttributes returns one attribute, chosen by the Attrib code, as its Integer result.
    ''' SetLayerAttributes sets visibility and colour index together.
    ''' </summary>
    Function GetLayerAttributes(ByVal Channel As Integer, ByVal LayerName As String, ByVal Attrib As Integer) As Integer
    Function SetLayerAttributes(ByVal Channel As Integer, ByVal LayerName As String, ByVal Visible As Integer, ByVal ColorIndex As Integer) As Integer
    Function SetRedlinePath(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Function GetRedlinePath(ByVal Channel As Integer, ByVal RedlinePath As StringBuilder) As Integer
    Function PlaceRectangle(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Color As Integer) As Integer

    ''' <summary>
    ''' Save and reload come in link and redline pairs. Each reload takes a RedrawNow flag, and each
    ''' save takes only the channel.
    ''' </summary>
    Function LinkSaveNow(ByVal Channel As Integer) As Integer
    Function LinkReloadFile(ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
    Function RedlineSaveNow(ByVal Channel As Integer) As Integer
    Function RedlineReloadFile(ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
    ''' <summary>
    ''' GetPolygonAreaByHandle is one of the few members that return Double, so its result is a
    ''' number rather than an Integer code. The polygon is addressed by a String handle.
    ''' </summary>
    Function LoadPolygons(ByVal Channel As Integer) As Integer
    Function GetPolygonAreaByHandle(ByVal Channel As Integer, ByVal Handle As String) As Double
    Function HighlightPolygon(ByVal Channel As Integer, ByVal EntityHandle As String, ByVal Color As Integer) As Integer
    Function HideAllLinks(ByVal Channel As Integer) As Integer
    Function ShowAllLinks(ByVal Channel As Integer) As Integer
    Function RedSymbolPlaceAtDWGCoords(ByVal Channel As Integer, ByVal SymbolFile As String, ByVal SymbolName As String, ByVal Xcoord As Double, _
                                       ByVal Ycoord As Double, ByVal ScaleFactor As Double) As Integer
    ''' <summary>
    ''' Properties are addressed by the String handle plus a PropIndex. The setter takes a String
    ''' and a RedrawFlag, and the getter fills a builder.
    ''' </summary>
    Function SetRedEntityProperties(ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, _
                                    ByVal PropertyString As String, ByVal RedrawFlag As Integer) As Integer
    Function GetRedEntityProperties(ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, _
                                    ByVal PropertyString As StringBuilder) As Integer
    Function GetLinkString(ByVal Channel As Integer, ByVal LinkString As StringBuilder) As Integer
    Function SetCurrentWorkingDir(ByVal Channel As Integer, ByVal WorkingPath As String) As Integer

    ''' <summary>
    ''' The filter is given only once: EntityType and LayoutList go to GetFirstEntity, while
    ''' GetNextEntity takes only the channel. Changing the filter therefore means starting again
    ''' from GetFirstEntity.
    ''' </summary>
    Function GetFirstEntity(ByVal Channel As Integer, ByVal EntityType As String, ByVal LayoutList As String) As Integer
    Function GetNextEntity(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' Same pattern with a rectangle: the two corners and Mode are given only to the First call,
    ''' and GetNextEntityInRect receives none of them.
    ''' </summary>
    Function GetFirstEntityInRect(ByVal Channel As Integer, ByVal EntityType As String, ByVal X1 As Double, ByVal Y1 As Double, _
                                  ByVal X2 As Double, ByVal Y2 As Double, ByVal Mode As Integer) As Integer
    Function GetNextEntityInRect(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' Flag is ByRef, so it is an output, and StringVal is the text output for the same Index.
    ''' </summary>
    Function GetFLConfig(ByVal Channel As Integer, ByVal Index As Integer, _
                         ByRef Flag As Integer, ByVal StringVal As StringBuilder) As Integer

    ''' <summary>
    ''' Each Load member takes only a channel and returns an Integer, so the loaded data is not
    ''' handed back by the call itself.
    ''' </summary>
    Function LoadTextEntities(ByVal Channel As Integer) As Integer
    Function GetFirstTextEntity(ByVal Channel As Integer) As Integer
    Function GetNextTextEntity(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' Button and Units are input codes, and the X and Y positions come back as text in two
    ''' builders.
    ''' </summary>
    Function GetClickCoordStr(ByVal Channel As Integer, ByVal Button As Integer, ByVal Units As Integer, ByVal Xposition As StringBuilder, ByVal Yposition As StringBuilder) As Integer
    Function LoadDatabaseLinkData(ByVal Channel As Integer) As Integer
    Function LoadExtendedData(ByVal Channel As Integer) As Integer
    Function LoadBlockInsertData(ByVal Channel As Integer) As Integer
    Function LoadBlockAttributes(ByVal Channel As Integer) As Integer
    Function LoadBlockInsertAttributes(ByVal Channel As Integer) As Integer
    Function LoadBlockInsertInfo(ByVal Channel As Integer) As Integer
    Function GetFirstBlockName(ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Function GetNextBlockName(ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Function GetFirstBlockInsert(ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Function GetNextBlockInsert(ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    ''' <summary>
    ''' Each coordinate set is offered twice: the Str form fills four builders with text, and the
    ''' plain form writes four Doubles through ByRef. The Double form can go straight to ZoomToRect
    ''' without a parse step.
    ''' </summary>
    Function GetWindowCoordsStr(ByVal Channel As Integer, ByVal X1 As StringBuilder, ByVal Y1 As StringBuilder, ByVal X2 As StringBuilder, ByVal Y2 As StringBuilder) As Integer
    Function GetWindowCoords(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Function GetRectCoordsStr(ByVal Channel As Integer, ByVal X1 As StringBuilder, ByVal Y1 As StringBuilder, ByVal X2 As StringBuilder, ByVal Y2 As StringBuilder) As Integer
    Function GetRectCoords(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Function GetViewPoint(ByVal Channel As Integer, ByVal Xpos As StringBuilder, ByVal Ypos As StringBuilder, ByVal Zpos As StringBuilder) As Integer
    ''' <summary>
    ''' A table-field walk returns up to six values per step: the table name, NumFields through
    ''' ByRef, and the field's name, description, default value and type as text. The Next call
    ''' takes the same outputs as the First, so one set of buffers can serve the whole walk.
    ''' </summary>
    Function GetFirstObjectDataTableField(ByVal Channel As Integer, ByVal TableName As StringBuilder, _
                                          ByRef NumFields As Integer, ByVal FieldName As StringBuilder, _
                                          ByVal FieldDescription As StringBuilder, _
                                          ByVal DefaultValue As StringBuilder, ByVal FieldType As StringBuilder) As Integer

    Function GetNextObjectDataTableField(ByVal Channel As Integer, ByVal TableName As StringBuilder, _
                                         ByRef NumFields As Integer, ByVal FieldName As StringBuilder, _
                                         ByVal FieldDescription As StringBuilder, _
                                         ByVal DefaultValue As StringBuilder, ByVal FieldType As StringBuilder) As Integer
    ''' <summary>
    ''' Same layout as the table-field walk, except that the fourth text is named Value instead of
    ''' DefaultValue.
    ''' </summary>
    Function GetFirstObjectDataField(ByVal Channel As Integer, ByVal TableName As StringBuilder, _
                                     ByRef NumFields As Integer, ByVal FieldName As StringBuilder, _
                                     ByVal FieldDescription As StringBuilder, _
                                     ByVal Value As StringBuilder, ByVal FieldType As StringBuilder) As Integer
    Function GetNextObjectDataField(ByVal Channel As Integer, ByVal TableName As StringBuilder, _
                                    ByRef NumFields As Integer, ByVal FieldName As StringBuilder, _
                                    ByVal FieldDescription As StringBuilder, _
                                    ByVal Value As StringBuilder, ByVal FieldType As StringBuilder) As Integer
    ''' <summary>
    ''' Scale and rotation are Doubles, but ColorIndexOrRGB is a String, not an Integer.
    ''' DoDragDropLinkSymbol takes the identical arguments, so values prepared for one fit the
    ''' other.
    ''' </summary>
    Function InsertLinkSymbol(ByVal Channel As Integer, ByVal LinkType As Integer, _
                              ByVal SymbolName As String, _
                              ByVal SymbolScale As Double, _
                              ByVal ColorIndexOrRGB As String, _
                              ByVal Rotation As Double, _
                              ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer
    ''' <summary>
    ''' Size comes back as two ByRef Doubles here, or as a single text buffer from
    ''' GetLinkSymbolSizeStr.
    ''' </summary>
    Function GetLinkSymbolSize(ByVal Channel As Integer, ByVal SymbolName As String, _
                               ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
    Function GetLinkSymbolSizeStr(ByVal Channel As Integer, ByVal SymbolName As String, _
                                  ByVal SymbolFile As String, ByVal SizeStr As StringBuilder) As Integer
    Function DoDragDropLinkSymbol(ByVal Channel As Integer, _
                                  ByVal LinkType As Integer, _
                                  ByVal SymbolName As String, _
                                  ByVal SymbolScale As Double, _
                                  ByVal ColorIndexOrRGB As String, _
                                  ByVal Rotation As Double, _
                                  ByVal DataString As String, _
                                  ByVal OverwritePriority As Integer) As Integer
    ''' <summary>
    ''' GetDroppedFile fills one name, while the First/Next pair reuses the same kind of buffer to
    ''' walk several dropped files.
    ''' </summary>
    Function GetDroppedFile(ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    Function GetFirstDroppedFile(ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    Function GetNextDroppedFile(ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    Function DuplicateSelectedLinks(ByVal Channel As Integer) As Integer
    Function MoveSelectedLinks(ByVal Channel As Integer) As Integer
    Function LoadObjectData(ByVal Channel As Integer) As Integer
    Function LoadObjectDataTables(ByVal Channel As Integer) As Integer

    ''' <summary>
    ''' Takes no channel and returns an IntPtr, unlike the Integer results of most members.
    ''' </summary>
    Function GetDwgThumbNail(ByVal DrawingFileName As String, ByVal BitmapFileName As String) As IntPtr
    ''' <summary>
    ''' Four ways to open a window: OEM_OpenDwgWindow adds an Integer Code, OpenDwgWindowName takes
    ''' the parent as a name instead of a handle, OpenOverLookWindow adds a title, and
    ''' OpenEmbeddedOverLookWindow returns Integer rather than IntPtr.
    ''' </summary>
    Function OEM_OpenDwgWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal Code As Integer) As IntPtr
    Function OpenDwgWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
    Function OpenDwgWindowName(ByVal ParentName As String, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
    Function OpenOverLookWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal WinTitle As String) As IntPtr
    Function OpenEmbeddedOverLookWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
    ''' <summary>
    ''' The bitmap handle comes back only through ByRef hBitmap, separate from the Integer result.
    ''' GetLinkSymbolBitmap and GetRedSymbolBitmap use the same convention.
    ''' </summary>
    Function GetDwgBitMap(ByVal Channel As Integer, ByRef hBitmap As IntPtr) As Integer
    Function GetDrawingExtents(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Function GetDrawingExtentsStr(ByVal Channel As Integer, ByVal X1 As StringBuilder, ByVal Y1 As StringBuilder, ByVal X2 As StringBuilder, ByVal Y2 As StringBuilder) As Integer

    Function GetFirstLinkSymbolName(ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer
    Function GetNextLinkSymbolName(ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer

    Function GetLinkSymbolBitmap(ByVal Channel As Integer, ByVal SymbolName As String, _
                                 ByVal Width As Integer, ByVal Height As Integer, _
                                 ByVal BackColorIndexOrRGB As String, ByVal ForeColorIndexOrRGB As String, _
                                 ByRef hBitmap As IntPtr) As Integer
    Function DeleteLinkSymbolFromFile(ByVal Channel As Integer, ByVal SymbolName As String) As Integer
    Function RenameLinkSymbolInFile(ByVal Channel As Integer, _
                                    ByVal NewSymbolName As String, _
                                    ByVal OldSymbolName As String) As Integer

    ''' <summary>
    ''' Both take an Integer index, and SetRight's OnOff is an Integer rather than a Boolean.
    ''' </summary>
    Function HasRight(ByVal Index As Integer) As Integer
    Function SetRight(ByVal Index As Integer, ByVal OnOff As Integer) As Integer

    ''' <summary>
    ''' Adding and removing a reference each take a file name and a flag. The First call names the
    ''' redline file whose references are walked, and GetNextRedlineReference takes no file name, so
    ''' the walk stays on that file.
    ''' </summary>
    Function AddRedlineReference(ByVal Channel As Integer, ByVal FileName As String, _
                                 ByVal CreateFlag As Integer) As Integer
    Function RemoveRedlineReference(ByVal Channel As Integer, ByVal FileName As String, _
                                    ByVal DeleteFlag As Integer) As Integer
    Function GetFirstRedlineReference(ByVal Channel As Integer, _
                                      ByVal RedlineFileName As String, _
                                      ByVal ReferenceFileName As StringBuilder) As Integer
    Function GetNextRedlineReference(ByVal Channel As Integer, _
                                     ByVal ReferenceFileName As StringBuilder) As Integer
    Function SaveRedlineReferencesToFile(ByVal Channel As Integer) As Integer
    ''' <summary>
    ''' Same shape as the redline references: the file is named only in the First call.
    ''' </summary>
    Function GetFirstRasterReference(ByVal Channel As Integer, _
                                     ByVal FileName As String, _
                                     ByVal RasterFileName As StringBuilder) As Integer
    Function GetNextRasterReference(ByVal Channel As Integer, _
                                    ByVal RasterFileName As StringBuilder) As Integer

    ''' <summary>
    ''' Takes three channels, one for the comparison and one for each compared file, with a colour
    ''' for each file.
    ''' </summary>
    Function CompareFiles(ByVal CompareChannel As Integer, ByVal Channel1 As Integer, ByVal Channel2 As Integer, ByVal Color1 As Integer, ByVal Color2 As Integer, ByVal UseDialog As Integer) As Integer
    ''' <summary>
    ''' The file is named only in GetFirstXrefBlock, and each Next step fills one block name.
    ''' </summary>
    Function GetFirstXrefBlock(ByVal Channel As Integer, _
                               ByVal FileName As String, _
                               ByVal BlockName As StringBuilder) As Integer
    Function GetNextXrefBlock(ByVal Channel As Integer, _
                              ByVal BlockName As StringBuilder) As Integer

    Function GetFirstEntityData(ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer
    Function GetNextEntityData(ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer

    Function GetNamedViewInfoByTag(ByVal Channel As Integer, ByVal ViewName As String, ByVal Tag As String, ByVal Value As StringBuilder) As Integer

    Function GetMasterRedlineFileName(ByVal Channel As Integer, ByVal OriginalFileName As String,
                                      ByVal MasterFileName As StringBuilder) As Integer

    Function GetFirstSelEntity(ByVal Channel As Integer, ByVal Tag As StringBuilder,
                               ByVal Reserved As Integer) As Integer
    Function GetNextSelEntity(ByVal Channel As Integer, ByVal Tag As StringBuilder,
                              ByVal Reserved As Integer) As Integer
    Function SelectRedlineEntitiesByTag(ByVal Channel As Integer, ByVal szTags As String,
                                        ByVal SelectFlag As Integer) As Integer
    Function GetNumSelectedEntities(ByVal Channel As Integer) As Integer

    Function MoveSelectedRedlineEntities(ByVal Channel As Integer) As Integer
    Function DuplicateSelectedRedlineEntities(ByVal Channel As Integer) As Integer

    ''' <summary>
    ''' The status is addressed by file name and index. The getter returns the value as its Integer
    ''' result, the setter takes it as PropertyValue, and both carry a String Reserved.
    ''' </summary>
    Function GetRedlineFileStatus(ByVal Channel As Integer, ByVal FileName As String,
                                  ByVal Index As Integer, ByVal Reserved As String) As Integer
    Function SetRedlineFileStatus(ByVal Channel As Integer, ByVal FileName As String,
                                  ByVal PropertyIndex As Integer, ByVal PropertyValue As Integer,
                                  ByVal Reserved As String) As Integer

    Function SetRedLayerSettings(ByVal Channel As Integer, ByVal LayerName As String,
                                 ByVal IndexFlag As Integer, ByVal ValueString As String) As Integer
    Function GetRedLayerSettings(ByVal Channel As Integer, ByVal LayerName As String,
                                 ByVal PropIndex As Integer, ByVal ValueString As StringBuilder) As Integer
    Function GetRedlineGroupProperties(ByVal Channel As Integer, ByVal GroupName As String,
                                 ByVal PropIndex As Integer, ByVal PropertyString As StringBuilder) As Integer
    ''' <summary>
    ''' Tag file, delimiter and end-of-line text are all Strings, so the caller states both
    ''' separators explicitly.
    ''' </summary>
    Function UpdateRedlineAttributes(ByVal Channel As Integer, ByVal TagFile As String, ByVal Delimiter As String, ByVal EndOfLine As String) As Integer
    Function GetFirstRedLayerName(ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    Function GetNextRedLayerName(ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    Function CreateRedLayer(ByVal Channel As Integer, ByVal LayerName As String,
                            ByVal VisibleFlag As Integer, ByVal Color As Integer) As Integer
    Function DeleteRedLayer(ByVal Channel As Integer, ByVal LayerName As String) As Integer
    Function GetFirstRedLineStyleName(ByVal Channel As Integer, ByVal LineStyleName As StringBuilder) As Integer
    Function GetNextRedLineStyleName(ByVal Channel As Integer, ByVal LineStyleName As StringBuilder) As Integer
    Function SearchDialog(ByVal Channel As Integer, ByVal FileName As StringBuilder, _
                          ByVal FileNameMask As StringBuilder, ByVal OverWriteFlag As Integer) As Integer
    Function RedEntFillByTag(ByVal Channel As Integer, ByVal TagName As String, _
                             ByVal FillType As Integer, ByVal Color As Integer, ByVal PaintNow As Integer) As Integer
    Function HatchRedEntByTag(ByVal Channel As Integer, ByVal Tag As String) As Integer
    Function HatchTextPlineByTag(ByVal Channel As Integer, ByVal FileName As String, ByVal Delimeter As String) As Integer
    Function FLSetCursor(ByVal Channel As Integer, ByVal CursorIndex As Integer, ByVal CursorFile As String) As Integer

    Function DeleteRedFills(ByVal Channel As Integer) As Integer

    Function GetRedSymbolSize(ByVal Channel As Integer, ByVal SymbolName As String, _
                              ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
    Function DoDragDropRedSymbol(ByVal Channel As Integer, _
                                 ByVal Tag As String, _
                                 ByVal SymbolName As String, _
                                 ByVal SymbolScale As Double, _
                                 ByVal ColorIndexOrRGB As String, _
                                 ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer
    Function InsertRedSymbol(ByVal Channel As Integer, _
                             ByVal Tag As String, _
                             ByVal SymbolName As String, _
                             ByVal SymbolScale As Double, _
                             ByVal ColorIndexOrRGB As String, _
                             ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer

    ''' <summary>
    ''' DeleteSelectedEntities and OkToOverwriteSymbol are Integer switches, and the symbol file is
    ''' named by a String.
    ''' </summary>
    Function CreateRedSymbolFromSelectedEntities(ByVal Channel As Integer, _
                                                 ByVal SymbolName As String, _
                                                 ByVal SymbolFile As String, _
                                                 ByVal DeleteSelectedEntities As Integer, _
                                                 ByVal OkToOverwriteSymbol As Integer) As Integer
    Function GetFirstRedSymbolName(ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer
    Function GetNextRedSymbolName(ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer
    Function DeleteRedSymbolFromFile(ByVal Channel As Integer, ByVal SymbolName As String) As Integer
    Function RenameRedSymbolInFile(ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer
    Function GetRedSymbolBitmap(ByVal Channel As Integer, ByVal SymbolName As String, _
                                 ByVal Width As Integer, ByVal Height As Integer, _
                                 ByVal BackColorRGB As String, ByVal ForeColorRGB As String, _
                                 ByRef hBitmap As IntPtr) As Integer

    ''' <summary>
    ''' User name and password are both StringBuilder, here and in GetUser, so the callee can write
    ''' either one.
    ''' </summary>
    Function FLLogin(ByVal UserName As StringBuilder, ByVal Password As StringBuilder, ByVal UseDialog As Integer) As Integer
    Function GetUser(ByVal UserName As StringBuilder, ByVal Password As StringBuilder) As Integer
    Sub SetBypassSwitch(ByVal Peram1 As Integer, ByVal Code As Integer)

    Function SyncLinkFlash(ByVal Channel As Integer, ByVal SyncLevel As Integer) As Integer

    Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer,
                          ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Integer
    Function FLColorTest(ByVal hWhdParent As IntPtr) As Integer
    ''' <summary>
    ''' Same as GetFLConfig except that the last argument is an Integer instead of a StringBuilder,
    ''' so a caller that needs only the ByRef flag has no buffer to allocate.
    ''' </summary>
    Function GetFLConfigNull(ByVal Channel As Integer, ByVal IndexNo As Integer, _
                             ByRef FlagNo As Integer, ByVal StrVal As Integer) As Integer

    Sub ShowVersions(ByVal hwndParent As IntPtr)

    Function FindPlineAreaByTag(ByVal Channel As Integer, ByVal Tag As String) As Integer
    Function ExportLinkFile(ByVal Channel As Integer, ByVal BaseDrawing As String, ByVal ToFile As String) As Integer

    Function FLEngineVersion(ByVal FullVersion As StringBuilder) As Integer

    Function GetRedlineAttribute(ByVal Channel As Integer, ByVal AttributeStr As StringBuilder) As Integer

    Function ChangePassword() As Integer

    Function GetDrawingWindowRectStr(ByVal Channel As Integer, ByVal Left As StringBuilder, ByVal Top As StringBuilder,
                             ByVal Right As StringBuilder, ByVal Bottom As StringBuilder) As Integer

    Function FLSetDialogControlColors(ByVal Type As Integer, ByVal SubType As Integer, ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Integer

    ''' <summary>
    ''' ColorNum is ByRef, and the RGB text and colour name come back in builders. GetColorInfo
    ''' returns the same two texts for a colour number given as input.
    ''' </summary>
    Function GetColorPaletteIndex(ByVal hwndParent As IntPtr, ByVal x As Integer, ByVal y As Integer,
                                  ByRef ColorNum As Integer, ByVal RGBstr As StringBuilder, ByVal ColorName As StringBuilder) As Integer
    Function GetColorInfo(ByVal ColorNum As Integer, ByVal RGBVal As StringBuilder, ByVal ColorName As StringBuilder) As Integer

    Function GetFirstRedFontStyleName(ByVal Channel As Integer, ByVal FontStyleName As StringBuilder) As Integer
    Function GetNextRedFontStyleName(ByVal Channel As Integer, ByVal FontStyleName As StringBuilder) As Integer

    ''' <summary>
    ''' Channel is Short here, unlike the Integer channel of nearly every other member. An Integer
    ''' channel must be narrowed to pass it, and CShort on a value above 32767, such as 40000,
    ''' throws OverflowException.
    ''' </summary>
    Function MakeRedAttributeTags(ByVal Channel As Short, ByVal RedLayer As String, ByVal TextToAddToNote As String, ByVal AddTextBeforeNoteFlag As Integer, ByVal AddSpaceFlag As Integer) As Integer

    ''' <summary>
    ''' The fill and border colours are Strings, Style is an Integer, and no channel is taken.
    ''' </summary>
    Function EmbeddedOverlookSetReticleStyle(ByVal Style As Integer, ByVal FillColor As String, ByVal BorderColor As String) As Integer

    Function WriteProblemReport(ByVal Channel As Integer, ByVal FileName As String, ByVal Subject As String, ByVal Description As String) As Integer
    Function EmbeddedOverLookZoomToReticle() As Integer
    Function EmbeddedOverLookZoomPrevious() As Integer

    Function FLSetDebugLoggingMode(ByVal BitSwitch As Integer) As Integer

End Interface

''' <summary>
''' Module members are available across the project without qualification, so CountControlType can
''' be used by its bare name.
''' </summary>
Public Module Globals

    ''' <summary>
    ''' Values of FLData.NetworkCountType. With frmNetCount the network count is kept through the
    ''' admin program that SetPermissions starts.
    ''' </summary>
    Public Enum CountControlType
        ''' <summary>
        ''' Because it is 0, this is the value any CountControlType variable or field holds before
        ''' it is assigned.
        ''' </summary>
        frmNetCount = 0
    End Enum

End Module
