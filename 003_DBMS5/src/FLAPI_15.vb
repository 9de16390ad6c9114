' Exposes the exported functions of fleng32.dll, plus a few kernel32, user32 and gdi32 functions,
' to .NET callers through FastLookAPI_Interface. Each native function is declared Private, and for
' most of them a Public method with an _A suffix forwards the arguments unchanged and returns the
' native result. A Private method named FastLookAPI_Interface_ plus the member name implements the
' interface member by calling that _A method, so calls through the interface and direct calls on
' the class reach the same native code. The class holds no fields, checks nothing and catches
' nothing: status integers, handles, ByRef values and filled StringBuilder buffers come straight
' back from the native side. Any position between First and Next calls, buffer sizing and delegate
' lifetimes are therefore kept outside this class.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices


''' <summary>
''' No constructor is written, so the compiler supplies a public parameterless one. Because the
''' class declares no instance fields, every instance forwards to the same process-wide native
''' functions, and two instances cannot hold different settings or different enumeration positions.
''' </summary>
Public Class FLAPI_15
  Implements FastLookAPI_Interface
  '********** This class encapulates the fleng32 API calls from the vb.net framework '***********
  
  
#Region "Decalare API Calls to the fleng32.dll"
#Region "Fleng32.dll API Calls"

  ''' <summary>
  ''' Declare Unicode marshals every String as a zero-terminated UTF-16 pointer. Because a Declare
  ''' does not require exact spelling, the runtime first looks for an export named with a trailing W
  ''' and then for the plain name; every fleng32 declaration marked Unicode follows that same lookup
  ''' rule. CreateFlag is a plain 32-bit integer whose accepted values are decided by the library,
  ''' not checked here.
  ''' </summary>
  Private Declare Unicode Function AddRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal CreateFlag As Integer) As Integer
  ''' <summary>
  ''' Handle is declared as a 32-bit Integer rather than IntPtr, so exactly four bytes cross
  ''' whatever the bitness of the process, unlike the IntPtr window handles used by OpenDwgWindow
  ''' and the user32 calls.
  ''' </summary>
  Private Declare Unicode Function BringToTop Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer) As Integer
  ''' <summary>
  ''' RedrawNow, like the other Integer flags in these declarations, crosses as a 32-bit value. A
  ''' caller who passes a Boolean instead gets it converted at the call site under Option Strict
  ''' Off, so True arrives as -1 and False as 0, not as 1 and 0.
  ''' </summary>
  Private Declare Unicode Function BringLinkToFront Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer
  ''' <summary>
  ''' MenuIndex and YesNo are forwarded as raw integers with no enumeration to constrain them, so
  ''' whatever range checking exists happens on the native side and shows up only in the returned
  ''' integer.
  ''' </summary>
  Private Declare Unicode Function BypassContextMenu Lib "fleng32.dll" (ByVal Channel As Integer, ByVal MenuIndex As Integer, ByVal YesNo As Integer) As Integer
  ''' <summary>
  ''' X1, Y1 and Height cross as 64-bit Doubles by value. The Str-suffixed declarations elsewhere
  ''' carry comparable numbers as text instead, which leaves both the formatting on the .NET side
  ''' and the parsing on the native side to the two ends of the call.
  ''' </summary>
  Private Declare Unicode Function CenterAndZoom Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Height As Double) As Integer
  ''' <summary>
  ''' The class keeps no record of which channels are open, so matching this call with an earlier
  ''' OpenDataChannel on the same channel number is left entirely to the caller; the result integer
  ''' is returned unchanged.
  ''' </summary>
  Private Declare Unicode Function CloseDataChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' As with CloseDataChannel, nothing here tracks whether a window was ever opened on the channel;
  ''' the request is forwarded regardless and only the native status comes back.
  ''' </summary>
  Private Declare Unicode Function CloseDwgWindow Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' The Alias repeats the method name, so it does not change which export is bound. The function
  ''' takes no channel argument at all, unlike most calls in this class.
  ''' </summary>
  Private Declare Unicode Function CloseEmbeddedOverLookWindow Lib "fleng32.dll" Alias "CloseEmbeddedOverLookWindow" () As Integer
  Private Declare Unicode Function CloseOverLookWindow Lib "fleng32.dll" Alias "CloseOverLookWindow" () As Integer
  ''' <summary>
  ''' CompareChannel, Channel1 and Channel2 are three separate channel numbers, followed by two
  ''' colour integers and a UseDialog flag. All six are plain 32-bit integers passed positionally,
  ''' so swapping two channels or two colours compiles silently.
  ''' </summary>
  Private Declare Unicode Function CompareFiles Lib "fleng32.dll" (ByVal CompareChannel As Integer, ByVal Channel1 As Integer, ByVal Channel2 As Integer, ByVal Color1 As Integer, ByVal Color2 As Integer, ByVal UseDialog As Integer) As Integer
  ''' <summary>
  ''' PointsArray is a single Double passed ByRef, so the native side receives the address of that
  ''' one variable. When a caller passes element zero of a Double array, Visual Basic passes the
  ''' address of that element, which is where the array's contiguous storage begins. StoreString and
  ''' SymbolName go in as read-only text, and the Integer Handle matches the link family of calls.
  ''' </summary>
  Private Declare Unicode Function CreateLinkEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal RedrawFlag As Integer) As Integer
  ''' <summary>
  ''' Same argument order as CreateLinkEntity, but the points, radius, rotation and scale travel as
  ''' strings. No numeric conversion happens in .NET on the way, so the text format, including the
  ''' decimal separator, is whatever the caller builds.
  ''' </summary>
  Private Declare Unicode Function CreateLinkEntityStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal RedrawFlag As Integer) As Integer
  ''' <summary>
  ''' VisibleFlag and Color are both Integer and passed in that order, so transposing them compiles
  ''' without any warning and only changes what the library receives.
  ''' </summary>
  Private Declare Unicode Function CreateRedLayer Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal VisibleFlag As Integer, ByVal Color As Integer) As Integer
  ''' <summary>
  ''' Unlike CreateLinkEntity, Handle here is a String, so redline entities are addressed by text
  ''' while link entities use an Integer handle. PointsArray follows the same ByRef Double
  ''' convention, and NoteText is passed just before the redraw flag.
  ''' </summary>
  Private Declare Unicode Function CreateRedEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer
  ''' <summary>
  ''' Text-based counterpart of CreateRedEntity with the same argument order; every numeric geometry
  ''' value is a string, while NumPoints and RedrawFlag stay Integer.
  ''' </summary>
  Private Declare Unicode Function CreateRedEntityStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer
  ''' <summary>
  ''' No list of entities is passed, so which entities are used is decided entirely on the native
  ''' side from the channel; DeleteSelectedEntities and OkToOverwriteSymbol are integer flags
  ''' forwarded unchanged.
  ''' </summary>
  Private Declare Unicode Function CreateRedSymbolFromSelectedEntities Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal DeleteSelectedEntities As Integer, ByVal OkToOverwriteSymbol As Integer) As Integer
  ''' <summary>
  ''' Link entities are removed by their Integer handle, matching CreateLinkEntity; EraseFlag is
  ''' forwarded unchanged and the native status is the only result.
  ''' </summary>
  Private Declare Unicode Function DeleteLinkEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer, ByVal EraseFlag As Integer) As Integer
  Private Declare Unicode Function DeleteLinkSymbolFromFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String) As Integer
  ''' <summary>
  ''' Redline entities are removed by a String handle, matching CreateRedEntity. Whatever the native
  ''' side returns for a handle that names nothing is passed back as is, since no wrapper raises an
  ''' exception.
  ''' </summary>
  Private Declare Unicode Function DeleteRedEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal EraseFlag As Integer) As Integer
  ''' <summary>
  ''' Takes only a channel; nothing on the .NET side narrows which fills are affected.
  ''' </summary>
  Private Declare Unicode Function DeleteRedFills Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' The layer is named by text, so a layer created with CreateRedLayer is addressed here by the
  ''' same LayerName string.
  ''' </summary>
  Private Declare Unicode Function DeleteRedLayer Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String) As Integer
  Private Declare Unicode Function DeleteRedSymbolFromFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String) As Integer
  ''' <summary>
  ''' ColorIndexOrRGB is a String, so a palette index and an RGB value share one text parameter
  ''' whose format the library interprets. SymbolScale and Rotation are Doubles and
  ''' OverwritePriority an Integer, all positional.
  ''' </summary>
  Private Declare Unicode Function DoDragDropLinkSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer
  ''' <summary>
  ''' Same shape as DoDragDropLinkSymbol except that a Tag string replaces LinkType and there is no
  ''' DataString.
  ''' </summary>
  Private Declare Unicode Function DoDragDropRedSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer
  ''' <summary>
  ''' Returns a raw Integer, not a Boolean. Under Option Strict Off a comparison with True converts
  ''' True to -1, so a result of 1 would not compare equal to True; testing for nonzero avoids that.
  ''' </summary>
  Private Declare Unicode Function DoesTagExist Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String) As Integer
  ''' <summary>
  ''' The Alias repeats the name. The file name crosses as UTF-16 text and the result is the native
  ''' status integer.
  ''' </summary>
  Private Declare Unicode Function DrawDwgFile Lib "fleng32.dll" Alias "DrawDwgFile" (ByVal Channel As Integer, ByVal FileName As String) As Integer
  ''' <summary>
  ''' Eight positional arguments: a file name, a centre point and height, then a three-part
  ''' viewpoint. All six numbers are Doubles, so transposing XCenter and YCenter, or ViewpointX and
  ''' ViewpointY, compiles silently.
  ''' </summary>
  Private Declare Unicode Function DrawDwgFileView Lib "fleng32.dll" Alias "DrawDwgFileView" (ByVal Channel As Integer, ByVal dwgName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Height As Double, ByVal ViewpointX As Double, ByVal ViewpointY As Double, ByVal ViewpointZ As Double) As Integer
  ''' <summary>
  ''' Same two-argument shape as DrawDwgFile: a channel and a file name passed as text.
  ''' </summary>
  Private Declare Unicode Function DrawThisTempFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
  ''' <summary>
  ''' No handles are passed, so the set of links affected is determined on the native side from the
  ''' channel alone.
  ''' </summary>
  Private Declare Unicode Function DuplicateSelectedLinks Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function DuplicateSelectedRedlineEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Position and size are Integers here, not the Doubles that CenterAndZoom and ZoomToRect take
  ''' for drawing coordinates, so the two coordinate kinds cannot be mixed without a conversion.
  ''' </summary>
  Private Declare Unicode Function DwgWindowSize Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal w As Integer, ByVal h As Integer) As Integer
  ''' <summary>
  ''' Takes just the channel number to switch to; nothing here records the previous channel.
  ''' </summary>
  Private Declare Unicode Function EmbeddedOverLookChangeChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Colours are passed as strings here, whereas CreateRedLayer and FlashRedEntByTag take Integer
  ''' colours, so the two colour conventions cannot be handed to each other without conversion.
  ''' </summary>
  Private Declare Unicode Function EmbeddedOverlookSetReticleStyle Lib "fleng32.dll" (ByVal Style As Integer, ByVal FillColor As String, ByVal BorderColor As String) As Integer
  ''' <summary>
  ''' No channel argument; the four integers are position then size, in the same order as
  ''' DwgWindowSize uses after its channel.
  ''' </summary>
  Private Declare Unicode Function EmbeddedOverLookWindowSize Lib "fleng32.dll" Alias "EmbeddedOverLookWindowSize" (ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
  Private Declare Unicode Function EmbeddedOverLookZoomPrevious Lib "fleng32.dll" Alias "EmbeddedOverLookZoomPrevious" () As Integer
  Private Declare Unicode Function EmbeddedOverLookZoomToReticle Lib "fleng32.dll" Alias "EmbeddedOverLookZoomToReticle" () As Integer
  ''' <summary>
  ''' Takes only a channel; StartMeasure and GetMeasure take the same channel number, and no
  ''' measurement state is kept in this class.
  ''' </summary>
  Private Declare Unicode Function EndMeasure Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Drawing and ToDrawing are both plain strings, so the source and destination are distinguished
  ''' only by position.
  ''' </summary>
  Private Declare Unicode Function ExportFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Drawing As String, ByVal ToDrawing As String) As Integer
  Private Declare Unicode Function ExportLinkFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BaseDrawing As String, ByVal ToFile As String) As Integer
  ''' <summary>
  ''' The StringBuilder is an output buffer and ReturnStringSize is passed by address, so the native
  ''' side can read the size the caller supplies and write a new value back. The marshaller
  ''' allocates Capacity plus one characters for the builder, so the size the caller passes should
  ''' not exceed the builder's Capacity.
  ''' </summary>
  Private Declare Unicode Function FindAllLinksThatContainLinks Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ByvalReturnString As System.Text.StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
  ''' <summary>
  ''' Same buffer-and-size contract as FindAllLinksThatContainLinks, with the LinkID of one link
  ''' inserted second and Flag still last.
  ''' </summary>
  Private Declare Unicode Function FindAllLinksWithinThisLink Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkID As Integer, ByVal ReturnString As System.Text.StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
  ''' <summary>
  ''' The entity is identified by the Integer return value; the X and Y arguments are Doubles in
  ''' drawing units rather than window pixels as far as the types show.
  ''' </summary>
  Private Declare Unicode Function FindEntityAtCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X As Double, ByVal Y As Double) As Integer
  ''' <summary>
  ''' Takes only a channel and returns an Integer; with FindNextLink it forms a first/next pair.
  ''' This class has no fields, so any position kept between the two calls is held outside it, and
  ''' two walks on the same channel cannot be told apart here.
  ''' </summary>
  Private Declare Unicode Function FindFirstLink Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Tag is an output buffer. Nothing tells the callee the buffer length, so the caller must create
  ''' the builder with enough Capacity for the longest tag; the text written is copied back into the
  ''' builder after the call.
  ''' </summary>
  Private Declare Unicode Function FindFirstTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Three separate output buffers, each needing its own sufficient Capacity, because none of their
  ''' lengths is passed to the native side.
  ''' </summary>
  Private Declare Unicode Function FindFirstTagTypeAndName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal EntityType As System.Text.StringBuilder, ByVal EntityName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Continues the sequence started by FindFirstLink on the same channel number; calling it without
  ''' that first call leaves the outcome to the native side.
  ''' </summary>
  Private Declare Unicode Function FindNextLink Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Same single-buffer contract as FindFirstTag.
  ''' </summary>
  Private Declare Unicode Function FindNextTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Same three-buffer contract as FindFirstTagTypeAndName.
  ''' </summary>
  Private Declare Unicode Function FindNextTagTypeAndName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal EntityType As System.Text.StringBuilder, ByVal EntityName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Returns an Integer; compare GetPolygonAreaByHandle, the only fleng32 declaration here whose
  ''' return type is Double.
  ''' </summary>
  Private Declare Unicode Function FindPlineAreaByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String) As Integer
  ''' <summary>
  ''' Fcolor, Bcolor and Duration are integers in that order. StartLinkFlash takes its duration
  ''' before its colours, so the two flash calls cannot share an argument list.
  ''' </summary>
  Private Declare Unicode Function FlashRedEntByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal Fcolor As Integer, ByVal Bcolor As Integer, ByVal Duration As Integer) As Integer
  ''' <summary>
  ''' BlockName is an input string, unlike GetFirstBlockName whose block name is an output buffer.
  ''' </summary>
  Private Declare Unicode Function FLDrawBlock Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As String) As Integer
  ''' <summary>
  ''' FullVersion is an output buffer filled without a channel, so the call can be made before any
  ''' channel is opened, as far as this declaration is concerned.
  ''' </summary>
  Private Declare Unicode Function FLEngineVersion Lib "fleng32.dll" (ByVal FullVersion As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Takes no arguments and affects nothing tracked by this class.
  ''' </summary>
  Private Declare Unicode Function FLFreeResources Lib "fleng32.dll" () As Integer
  ''' <summary>
  ''' UserName and Password are StringBuilders, which the marshaller treats as in/out: their current
  ''' text is sent to the native side and anything written back replaces it, so the same builders
  ''' can both supply and receive values.
  ''' </summary>
  Private Declare Unicode Function FLLogin Lib "fleng32.dll" (ByVal UserName As System.Text.StringBuilder, ByVal Password As System.Text.StringBuilder, ByVal UseDialog As Integer) As Integer
  ''' <summary>
  ''' CursorIndex selects a cursor and CursorFile names a file; both are forwarded unchanged.
  ''' </summary>
  Private Declare Unicode Function FLSetCursor Lib "fleng32.dll" (ByVal Channel As Integer, ByVal CursorIndex As Integer, ByVal CursorFile As String) As Integer
  ''' <summary>
  ''' Red, Green and Blue are separate integers, for example 255, 128 and 0, rather than one packed
  ''' RGB value; Type and SubType come first.
  ''' </summary>
  Private Declare Unicode Function FLSetDialogControlColors Lib "fleng32.dll" (ByVal Type As Integer, ByVal SubType As Integer, ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Integer
  ''' <summary>
  ''' Button and Units are inputs, and the click position comes back as text in two output buffers,
  ''' so the caller parses the numbers and must size both builders.
  ''' </summary>
  Private Declare Unicode Function GetClickCoordStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Button As Integer, ByVal Units As Integer, ByVal Xposition As System.Text.StringBuilder, ByVal Yposition As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' ColorNum is the only input; RGBVal and ColorName are output buffers that need enough Capacity.
  ''' </summary>
  Private Declare Unicode Function GetColorInfo Lib "fleng32.dll" (ByVal ColorNum As Integer, ByVal RGBVal As System.Text.StringBuilder, ByVal ColorName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' hwndParent is declared Integer, not IntPtr, so the wrapper below converts with CInt. ColorNum
  ''' is ByRef, letting the native side write a chosen index back into the caller's variable.
  ''' </summary>
  Private Declare Unicode Function GetColorPaletteIndex Lib "fleng32.dll" (ByVal hwndParent As Integer, ByVal x As Integer, ByVal y As Integer, ByRef ColorNum As Integer, ByVal RGBstr As System.Text.StringBuilder, ByVal ColorName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' LayoutName is an output buffer; SetActiveLayout and ViewLayout take a layout name as plain
  ''' input text.
  ''' </summary>
  Private Declare Unicode Function GetCurrentLayoutName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Four ByRef Doubles: the caller's variables are passed by address and receive the results, in
  ''' the order X1, Y1, X2, Y2, so any values they held before the call may be replaced.
  ''' </summary>
  Private Declare Unicode Function GetDrawingExtents Lib "fleng32.dll" (ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
  ''' <summary>
  ''' Text form of GetDrawingExtents: the same four values come back as strings in four output
  ''' buffers instead of Doubles.
  ''' </summary>
  Private Declare Unicode Function GetDrawingExtentsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Four output buffers in left, top, right, bottom order, which differs from the X1, Y1, X2, Y2
  ''' naming of the extents calls.
  ''' </summary>
  Private Declare Unicode Function GetDrawingWindowRectStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Left As System.Text.StringBuilder, ByVal Top As System.Text.StringBuilder, ByVal Right As System.Text.StringBuilder, ByVal Bottom As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Single output buffer; GetFirstDroppedFile and GetNextDroppedFile use the same contract.
  ''' </summary>
  Private Declare Unicode Function GetDroppedFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' CreateDate and CreateTime are two separate output buffers, so date and time text arrive apart
  ''' and any combination is done by the caller.
  ''' </summary>
  Private Declare Unicode Function GetDwgCreateDate Lib "fleng32.dll" (ByVal Channel As Integer, ByVal CreateDate As System.Text.StringBuilder, ByVal CreateTime As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Single output buffer for the edit time, in the same style as GetDwgElapsedTimer.
  ''' </summary>
  Private Declare Unicode Function GetDwgEditTime Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EditTime As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Single output buffer; the value arrives as text, so its units and format are defined by the
  ''' library.
  ''' </summary>
  Private Declare Unicode Function GetDwgElapsedTimer Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ElapsedTime As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' FileName is an output buffer here, the reverse of DrawDwgFile, where the file name is input.
  ''' </summary>
  Private Declare Unicode Function GetDwgName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Returns an IntPtr rather than a status Integer, and both file names are inputs, so nothing
  ''' comes back through a buffer.
  ''' </summary>
  Private Declare Unicode Function GetDwgThumbNail Lib "fleng32.dll" (ByVal DrawingFileName As String, ByVal BitmapFileName As String) As IntPtr
  ''' <summary>
  ''' Same two-buffer date and time contract as GetDwgCreateDate.
  ''' </summary>
  Private Declare Unicode Function GetDwgUpdateDate Lib "fleng32.dll" (ByVal Channel As Integer, ByVal UpdateDate As System.Text.StringBuilder, ByVal UpdateTime As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Tag is input text and Value an output buffer; GetFirstEntityData and GetNextEntityData return
  ''' both as buffers instead.
  ''' </summary>
  Private Declare Unicode Function GetEntityDataByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Same input-tag, output-value contract as GetEntityDataByTag.
  ''' </summary>
  Private Declare Unicode Function GetEntityInfoByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Value is the only output buffer; Tag, DefaultStr, Section and Path are read-only strings, and
  ''' GetFromINI is an integer flag passed last.
  ''' </summary>
  Private Declare Unicode Function GetFastLookINIEntry Lib "fleng32.dll" (ByVal Tag As String, ByVal Value As System.Text.StringBuilder, ByVal DefaultStr As String, ByVal Section As String, ByVal Path As String, ByVal GetFromINI As Integer) As Integer
  ''' <summary>
  ''' GetFirstBlockInsert and GetNextBlockInsert form a pair sharing one output-buffer contract; the
  ''' channel is the only thing tying the two calls together.
  ''' </summary>
  Private Declare Unicode Function GetFirstBlockInsert Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextBlockName; BlockName needs enough Capacity on every call, since
  ''' the callee is not told its length.
  ''' </summary>
  Private Declare Unicode Function GetFirstBlockName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Starts the dropped-file sequence that GetNextDroppedFile continues on the same channel.
  ''' </summary>
  Private Declare Unicode Function GetFirstDroppedFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' EntityType and LayoutList are input strings and the result is the Integer return; no buffer is
  ''' involved, unlike most First calls.
  ''' </summary>
  Private Declare Unicode Function GetFirstEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EntityType As String, ByVal LayoutList As String) As Integer
  ''' <summary>
  ''' Tag and Value are both output buffers, so each call returns one tag and value pair;
  ''' GetNextEntityData continues the sequence.
  ''' </summary>
  Private Declare Unicode Function GetFirstEntityData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Same two-buffer contract as GetFirstEntityData.
  ''' </summary>
  Private Declare Unicode Function GetFirstEntityInfo Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' The rectangle is given by two corners as Doubles plus a Mode integer; GetNextEntityInRect then
  ''' takes only the channel, so the rectangle given here is not repeated.
  ''' </summary>
  Private Declare Unicode Function GetFirstEntityInRect Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EntityType As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Mode As Integer) As Integer
  ''' <summary>
  ''' Output buffer only; SaveCurrentLayerConfig takes a configuration name as input text.
  ''' </summary>
  Private Declare Unicode Function GetFirstLayerConfigName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerConfigName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextLayerName, both filling a layer-name buffer.
  ''' </summary>
  Private Declare Unicode Function GetFirstLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextLayoutName; GetCurrentLayoutName fills a buffer of the same kind.
  ''' </summary>
  Private Declare Unicode Function GetFirstLayoutName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextLinkSymbolName.
  ''' </summary>
  Private Declare Unicode Function GetFirstLinkSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Four text outputs plus NumFields, which is ByRef so the native side can write a count into the
  ''' caller's variable; TableName is also a buffer.
  ''' </summary>
  Private Declare Unicode Function GetFirstObjectDataField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Same shape as GetFirstObjectDataField, with DefaultValue in place of Value.
  ''' </summary>
  Private Declare Unicode Function GetFirstObjectDataTableField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal DefaultValue As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' FileName is input and RasterFileName an output buffer; GetNextRasterReference drops FileName,
  ''' so the file chosen here is the one the sequence continues over.
  ''' </summary>
  Private Declare Unicode Function GetFirstRasterReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal RasterFileName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextRedFontStyleName.
  ''' </summary>
  Private Declare Unicode Function GetFirstRedFontStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FontStyleName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextRedLayerName.
  ''' </summary>
  Private Declare Unicode Function GetFirstRedLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' RedlineFileName is input and ReferenceFileName output; GetNextRedlineReference takes only the
  ''' output buffer.
  ''' </summary>
  Private Declare Unicode Function GetFirstRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedlineFileName As String, ByVal ReferenceFileName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextRedLineStyleName.
  ''' </summary>
  Private Declare Unicode Function GetFirstRedLineStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LineStyleName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' First of a pair with GetNextRedSymbolName.
  ''' </summary>
  Private Declare Unicode Function GetFirstRedSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Tag is an output buffer and Reserved an integer forwarded unchanged; GetNumSelectedEntities
  ''' gives the count of the set being walked.
  ''' </summary>
  Private Declare Unicode Function GetFirstSelEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Reserved As Integer) As Integer
  ''' <summary>
  ''' Returns an Integer only; LoadTextEntities takes the same channel and no argument links the
  ''' two.
  ''' </summary>
  Private Declare Unicode Function GetFirstTextEntity Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' First of a pair with GetNextViewName; ViewStoredView takes a view name as input.
  ''' </summary>
  Private Declare Unicode Function GetFirstViewName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' FileName is input; GetNextXrefBlock takes only the buffer.
  ''' </summary>
  Private Declare Unicode Function GetFirstXrefBlock Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal BlockName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Flag is ByRef, so an integer result is written into the caller's variable, and StringVal is a
  ''' text buffer; one Index reads one entry.
  ''' </summary>
  Private Declare Unicode Function GetFLConfig Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Index As Integer, ByRef Flag As Integer, ByVal StringVal As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Declared as a Sub, so any value the export returns is discarded and the buffer is the only
  ''' result; its Capacity must be set by the caller.
  ''' </summary>
  Private Declare Unicode Sub GetFLSn Lib "fleng32.dll" (ByVal SerialNum As System.Text.StringBuilder)
  ''' <summary>
  ''' No Unicode modifier, so the default Ansi character set applies. With only Integer parameters
  ''' no text is converted; the difference is that the runtime tries the exact name first and then
  ''' the name with A appended.
  ''' </summary>
  Private Declare Function GetFLStatus Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As Integer) As Integer
  ''' <summary>
  ''' Attrib chooses which attribute is requested and the value comes back as the return Integer, so
  ''' each call reads one attribute; SetLayerAttributes writes visibility and colour together.
  ''' </summary>
  Private Declare Unicode Function GetLayerAttributes Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal Attrib As Integer) As Integer
  ''' <summary>
  ''' DataType selects which data is read into DataString; SetLinkData writes the same kinds of data
  ''' from a plain string.
  ''' </summary>
  Private Declare Unicode Function GetLinkData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Returns the handle as an Integer, the same type that BringLinkToFront, SendLinkToBack and
  ''' SelectLinkEntityByHandle expect.
  ''' </summary>
  Private Declare Unicode Function GetLinkHandle Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Single output buffer with no length argument.
  ''' </summary>
  Private Declare Unicode Function GetLinkString Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkString As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' hBitmap is ByRef IntPtr, so the native side writes a pointer-sized handle into the caller's
  ''' variable. This wrapper never frees it; DeleteObject_A in this class is the route to releasing
  ''' a GDI object.
  ''' </summary>
  Private Declare Unicode Function GetLinkSymbolBitmap Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorIndexOrRGB As String, ByVal ForeColorIndexOrRGB As String, ByRef hBitmap As IntPtr) As Integer
  ''' <summary>
  ''' Width and Height are ByRef Doubles written back to the caller; GetLinkSymbolSizeStr returns
  ''' the same information as a single string.
  ''' </summary>
  Private Declare Unicode Function GetLinkSymbolSize Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
  ''' <summary>
  ''' Both dimensions come back in one text buffer, so splitting them is left to the caller.
  ''' </summary>
  Private Declare Unicode Function GetLinkSymbolSizeStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal SizeStr As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' OriginalFileName is input and MasterFileName an output buffer.
  ''' </summary>
  Private Declare Unicode Function GetMasterRedlineFileName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal OriginalFileName As String, ByVal MasterFileName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Measurement arrives as text, so units and formatting are the library's.
  ''' </summary>
  Private Declare Unicode Function GetMeasure Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Measurement As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Tag is an Integer here, unlike the String tags of the redline calls, and the multiplier is
  ''' returned as text in Mutiplier.
  ''' </summary>
  Private Declare Unicode Function GetMultiplier Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As Integer, ByVal Mutiplier As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' ViewName and Tag are inputs; Value is the only output buffer.
  ''' </summary>
  Private Declare Unicode Function GetNamedViewInfoByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As String, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextBlockInsert Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextBlockName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextDroppedFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Takes only a channel; it continues the sequence begun by GetFirstEntity, whose type and layout
  ''' filters are not repeated here.
  ''' </summary>
  Private Declare Unicode Function GetNextEntity Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Continues GetFirstEntityInRect; the rectangle and Mode are not passed again.
  ''' </summary>
  Private Declare Unicode Function GetNextEntityInRect Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function GetNextEntityData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextEntityInfo Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextLayerConfigName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerConfigName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextLayoutName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextLinkSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Same seven-argument shape as GetFirstObjectDataField; NumFields is again ByRef and may be
  ''' rewritten on each call.
  ''' </summary>
  Private Declare Unicode Function GetNextObjectDataField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Continues GetFirstObjectDataTableField with an identical argument list.
  ''' </summary>
  Private Declare Unicode Function GetNextObjectDataTableField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal DefaultValue As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Continues GetFirstRasterReference without its FileName argument.
  ''' </summary>
  Private Declare Unicode Function GetNextRasterReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RasterFileName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextRedFontStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FontStyleName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextRedLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Continues GetFirstRedlineReference without its RedlineFileName argument.
  ''' </summary>
  Private Declare Unicode Function GetNextRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ReferenceFileName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextRedLineStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LineStyleName As System.Text.StringBuilder) As Integer
  Private Declare Unicode Function GetNextRedSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Continues GetFirstSelEntity with the same Tag buffer and Reserved integer.
  ''' </summary>
  Private Declare Unicode Function GetNextSelEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Reserved As Integer) As Integer
  ''' <summary>
  ''' Continues GetFirstTextEntity; the result is again the Integer return.
  ''' </summary>
  Private Declare Unicode Function GetNextTextEntity Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function GetNextViewName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Continues GetFirstXrefBlock without its FileName argument.
  ''' </summary>
  Private Declare Unicode Function GetNextXrefBlock Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' The count is the Integer return value itself, so no buffer is involved; FileName is input
  ''' text.
  ''' </summary>
  Private Declare Unicode Function GetNumberOfPages Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
  ''' <summary>
  ''' Count returned directly; GetFirstSelEntity and GetNextSelEntity walk the same set.
  ''' </summary>
  Private Declare Unicode Function GetNumSelectedEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' The only fleng32 declaration here returning a Double; Handle is a String, as in the redline
  ''' calls and HighlightPolygon.
  ''' </summary>
  Private Declare Unicode Function GetPolygonAreaByHandle Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String) As Double
  ''' <summary>
  ''' No channel: OptionIndex selects a printer property and Value receives it as text;
  ''' SetPrinterProperty writes by the same index.
  ''' </summary>
  Private Declare Unicode Function GetPrinterProperty Lib "fleng32.dll" (ByVal OptionIndex As Integer, ByVal Value As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Four ByRef Doubles written back in X1, Y1, X2, Y2 order, the same contract as
  ''' GetDrawingExtents.
  ''' </summary>
  Private Declare Unicode Function GetRectCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
  ''' <summary>
  ''' Text form of GetRectCoords with four output buffers.
  ''' </summary>
  Private Declare Unicode Function GetRectCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' PropIndex selects one property of the entity named by the String Handle;
  ''' SetRedEntityProperties writes by the same index.
  ''' </summary>
  Private Declare Unicode Function GetRedEntityProperties Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' PropIndex selects one setting of the named layer; SetRedLayerSettings calls the same selector
  ''' IndexFlag.
  ''' </summary>
  Private Declare Unicode Function GetRedLayerSettings Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal PropIndex As Integer, ByVal ValueString As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Single output buffer with no length argument.
  ''' </summary>
  Private Declare Unicode Function GetRedlineAttribute Lib "fleng32.dll" (ByVal Channel As Integer, ByVal AttributeStr As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Index selects the status read; Reserved is a String input, so the caller must supply some
  ''' value, even an empty string.
  ''' </summary>
  Private Declare Unicode Function GetRedlineFileStatus Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal Index As Integer, ByVal Reserved As String) As Integer
  ''' <summary>
  ''' The group is named by text and PropIndex selects the property returned in PropertyString.
  ''' </summary>
  Private Declare Unicode Function GetRedlineGroupProperties Lib "fleng32.dll" (ByVal Channel As Integer, ByVal GroupName As String, ByVal PropIndex As Integer, ByVal PropertyString As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Output buffer; SetRedlinePath takes the path as input text.
  ''' </summary>
  Private Declare Unicode Function GetRedlinePath Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedlinePath As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Same ByRef Double contract as GetLinkSymbolSize, for redline symbols.
  ''' </summary>
  Private Declare Unicode Function GetRedSymbolSize Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
  ''' <summary>
  ''' Same bitmap-handle contract as GetLinkSymbolBitmap, with colours named RGB here rather than
  ''' IndexOrRGB.
  ''' </summary>
  Private Declare Unicode Function GetRedSymbolBitmap Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorRGB As String, ByVal ForeColorRGB As String, ByRef hBitmap As IntPtr) As Integer
  ''' <summary>
  ''' Both UserName and Password are output buffers needing enough Capacity; no channel is involved.
  ''' </summary>
  Private Declare Unicode Function GetUser Lib "fleng32.dll" (ByVal UserName As System.Text.StringBuilder, ByVal Password As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Viewpoint components come back as text, while SetViewPoint takes Doubles, so a round trip
  ''' needs parsing in between.
  ''' </summary>
  Private Declare Unicode Function GetViewPoint Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Xpos As System.Text.StringBuilder, ByVal Ypos As System.Text.StringBuilder, ByVal Zpos As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Four ByRef Doubles, the same contract as GetRectCoords.
  ''' </summary>
  Private Declare Unicode Function GetWindowCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
  ''' <summary>
  ''' Text form of GetWindowCoords.
  ''' </summary>
  Private Declare Unicode Function GetWindowCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' The entity is named by its Tag string; only the status comes back.
  ''' </summary>
  Private Declare Unicode Function HatchRedEntByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String) As Integer
  ''' <summary>
  ''' FileName and Delimeter are both inputs, so any tag list is read from a file rather than passed
  ''' in memory.
  ''' </summary>
  Private Declare Unicode Function HatchTextPlineByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal Delimeter As String) As Integer
  ''' <summary>
  ''' Takes only a channel; ShowAllLinks is the matching call.
  ''' </summary>
  Private Declare Unicode Function HideAllLinks Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' EntityHandle is a String and Color an Integer.
  ''' </summary>
  Private Declare Unicode Function HighlightPolygon Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EntityHandle As String, ByVal Color As Integer) As Integer
  ''' <summary>
  ''' No channel: works from the file name alone and returns an Integer code.
  ''' </summary>
  Private Declare Unicode Function IdentifyFileType Lib "fleng32.dll" (ByVal FileName As String) As Integer
  ''' <summary>
  ''' X and Y are StringBuilders, which the marshaller treats as in/out, so their current text is
  ''' sent to the native side and any text written back replaces it in the same builders.
  ''' </summary>
  Private Declare Unicode Function ImageToPixelCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X As System.Text.StringBuilder, ByVal Y As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Two layer names and two integer flags, passed in that order.
  ''' </summary>
  Private Declare Unicode Function ImportCadToRed Lib "fleng32.dll" (ByVal Channel As Integer, ByVal CadLayer As String, ByVal RedLayer As String, ByVal DelRedBeforeAddFlag As Integer, ByVal CreateNewRedLayerFlag As Integer) As Integer

  ''' <summary>
  ''' Same argument list as DoDragDropLinkSymbol, so both can be fed from the same set of values.
  ''' </summary>
  Private Declare Unicode Function InsertLinkSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer
  ''' <summary>
  ''' Same argument list as DoDragDropRedSymbol.
  ''' </summary>
  Private Declare Unicode Function InsertRedSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer
  ''' <summary>
  ''' Returns an Integer, not a Boolean; the same comparison caution as for DoesTagExist applies.
  ''' </summary>
  Private Declare Unicode Function IsAcadDwg Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
  ''' <summary>
  ''' Takes only a channel; FlashRedEntByTag is the call that takes flash colours and a duration.
  ''' </summary>
  Private Declare Unicode Function KillRedlineFlash Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Unlike most buffer calls, the buffer length strlen is passed explicitly, so it should not
  ''' exceed the builder's Capacity; the marshaller allocates Capacity plus one characters.
  ''' </summary>
  Private Declare Unicode Function LinkHistoryGetFirst Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal strlen As Integer) As Integer
  ''' <summary>
  ''' Same explicit-length contract as LinkHistoryGetFirst.
  ''' </summary>
  Private Declare Unicode Function LinkHistoryGetNext Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal strlen As Integer) As Integer
  ''' <summary>
  ''' RedrawNow is an integer flag; RedlineReloadFile has the identical shape.
  ''' </summary>
  Private Declare Unicode Function LinkReloadFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
  ''' <summary>
  ''' Takes only a channel; RedlineSaveNow is the same shape.
  ''' </summary>
  Private Declare Unicode Function LinkSaveNow Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' The Load family from here on takes only a channel and returns an Integer, so what is loaded is
  ''' decided entirely by the native side for that channel.
  ''' </summary>
  Private Declare Unicode Function LoadBlockAttributes Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadBlockInsertAttributes Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadBlockInsertData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadBlockInsertInfo Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadDatabaseLinkData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadExtendedData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' The only Load call that also takes a file name.
  ''' </summary>
  Private Declare Unicode Function LoadFileForData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
  Private Declare Unicode Function LoadObjectData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadObjectDataTables Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadPolygons Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function LoadTextEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' The last parameter pair HideFlag and PlineFlag are integer flags; TextHeight is a Double and
  ''' Color an Integer.
  ''' </summary>
  Private Declare Unicode Function MakeLink Lib "fleng32.dll" (ByVal Channel As Integer, ByVal StoreString As String, ByVal Capt As String, ByVal TextHeight As Double, ByVal Color As Integer, ByVal HideFlag As Integer, ByVal PlineFlag As Integer) As Integer
  ''' <summary>
  ''' Channel is a Short here, the only 16-bit channel in this class, so a channel number outside
  ''' -32768 to 32767 cannot be passed and, under Option Strict Off, an Integer argument out of that
  ''' range throws OverflowException at the call site.
  ''' </summary>
  Private Declare Unicode Function MakeRedAttributeTags Lib "fleng32.dll" (ByVal Channel As Short, ByVal RedLayer As String, ByVal TextToAddToNote As String, ByVal AddTextBeforeNoteFlag As Integer, ByVal AddSpaceFlag As Integer) As Integer
  ''' <summary>
  ''' Four integers choose the button and actions, and MenuString carries text; all forwarded
  ''' unchanged.
  ''' </summary>
  Private Declare Unicode Function MouseClickAction Lib "fleng32.dll" (ByVal Channel As Integer, ByVal MouseButtonNum As Integer, ByVal TypeAction As Integer, ByVal SubAction As Integer, ByVal ThirdParam As Integer, ByVal MenuString As String) As Integer
  ''' <summary>
  ''' No handles passed; MoveSelectedRedlineEntities is the redline counterpart.
  ''' </summary>
  Private Declare Unicode Function MoveSelectedLinks Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  Private Declare Unicode Function MoveSelectedRedlineEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' The class does not remember the channel number; CloseDataChannel must later receive the same
  ''' value.
  ''' </summary>
  Private Declare Unicode Function OpenDataChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Returns an IntPtr, pointer-sized: 4 bytes in a 32-bit process and 8 in a 64-bit one. hParent
  ''' is also IntPtr, so a .NET control's Handle can be passed directly.
  ''' </summary>
  Private Declare Unicode Function OpenDwgWindow Lib "fleng32.dll" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
  ''' <summary>
  ''' The parent is named by a String rather than passed as a handle; otherwise the same as
  ''' OpenDwgWindow.
  ''' </summary>
  Private Declare Unicode Function OpenDwgWindowName Lib "fleng32.dll" (ByVal ParentName As String, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
  ''' <summary>
  ''' Returns an Integer, while OpenOverLookWindow returns an IntPtr, so the two results are not the
  ''' same kind of value.
  ''' </summary>
  Private Declare Unicode Function OpenEmbeddedOverLookWindow Lib "fleng32.dll" Alias "OpenEmbeddedOverLookWindow" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
  ''' <summary>
  ''' Inside this class the unqualified name OpenFileDialog resolves to this private declaration
  ''' rather than to the Windows Forms dialog class. Both builders are in/out, so any mask already
  ''' in FileMask is sent.
  ''' </summary>
  Private Declare Unicode Function OpenFileDialog Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As System.Text.StringBuilder, ByVal FileTypes As System.Text.StringBuilder, ByVal Overwrite As Integer) As Integer
  ''' <summary>
  ''' Same as OpenDwgWindow plus a window title, and it also returns an IntPtr.
  ''' </summary>
  Private Declare Unicode Function OpenOverLookWindow Lib "fleng32.dll" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal WinTitle As String) As IntPtr
  ''' <summary>
  ''' Counterpart of EmbeddedOverLookChangeChannel for the non-embedded window.
  ''' </summary>
  Private Declare Unicode Function OverLookChangeChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Reverse direction of ImageToPixelCoordsStr, with the same in/out builder behaviour.
  ''' </summary>
  Private Declare Unicode Function PixelToImageCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X As System.Text.StringBuilder, ByVal Y As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' wParam and lParam are IntPtr, pointer-sized like the native message parameters;
  ''' SendDrawWndCommand has the identical signature.
  ''' </summary>
  Private Declare Unicode Function PostDrawWndCommand Lib "fleng32.dll" (ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
  ''' <summary>
  ''' Height is a Double but Length is a String, so the two size values use different types.
  ''' </summary>
  Private Declare Unicode Function PlaceDwgNote Lib "fleng32.dll" (ByVal Channel As Integer, ByVal NoteStr As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal Color As Integer, ByVal Height As Double, ByVal Length As String) As Integer
  ''' <summary>
  ''' Two corners as Doubles and one Integer colour.
  ''' </summary>
  Private Declare Unicode Function PlaceRectangle Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Color As Integer) As Integer
  ''' <summary>
  ''' Dialog is an integer flag; PrintFileOptions and PrintFileToFile take the print settings as
  ''' arguments instead.
  ''' </summary>
  Private Declare Unicode Function PrintFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As String, ByVal Dialog As Integer) As Integer
  ''' <summary>
  ''' Mode, Selection, two scales, two offsets and Copies follow FileMask in that fixed order,
  ''' shared with SetPrintOptions and PrintFileToFile.
  ''' </summary>
  Private Declare Unicode Function PrintFileOptions Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
  ''' <summary>
  ''' Same as PrintFileOptions with OutFileMask inserted after FileMask.
  ''' </summary>
  Private Declare Unicode Function PrintFileToFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As String, ByVal OutFileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
  ''' <summary>
  ''' The entity is named by TagName; FillType and Color are integers and PaintNow is a flag.
  ''' </summary>
  Private Declare Unicode Function RedEntFillByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TagName As String, ByVal FillType As Integer, ByVal Color As Integer, ByVal PaintNow As Integer) As Integer

  ''' <summary>
  ''' Same shape as LinkReloadFile.
  ''' </summary>
  Private Declare Unicode Function RedlineReloadFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
  Private Declare Unicode Function RedlineSaveNow Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' SymbolFile comes before SymbolName here, while GetRedSymbolSize and GetLinkSymbolSize take
  ''' SymbolName first; both are Strings, so a swap is not caught by the compiler.
  ''' </summary>
  Private Declare Unicode Function RedSymbolPlaceAtDWGCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolFile As String, ByVal SymbolName As String, ByVal Xcoord As Double, ByVal Ycoord As Double, ByVal ScaleFactor As Double) As Integer
  Private Declare Unicode Function RemoveRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal DeleteFlag As Integer) As Integer
  ''' <summary>
  ''' The new name comes before the old one; both are Strings, so the order is not caught by the
  ''' compiler.
  ''' </summary>
  Private Declare Unicode Function RenameLinkSymbolInFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer
  ''' <summary>
  ''' Same new-then-old order as RenameLinkSymbolInFile.
  ''' </summary>
  Private Declare Unicode Function RenameRedSymbolInFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer
  ''' <summary>
  ''' ConfigName is input text; GetFirstLayerConfigName lists such names.
  ''' </summary>
  Private Declare Unicode Function SaveCurrentLayerConfig Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ConfigName As String) As Integer
  Private Declare Unicode Function SaveRedlineReferencesToFile Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Both builders are in/out, so FileNameMask can carry a mask into the call and FileName receives
  ''' text back.
  ''' </summary>
  Private Declare Unicode Function SearchDialog Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal FileNameMask As System.Text.StringBuilder, ByVal OverWriteFlag As Integer) As Integer
  ''' <summary>
  ''' SelectDeselect is an integer flag forwarded unchanged.
  ''' </summary>
  Private Declare Unicode Function SelectLinkEntityByHandle Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal SelectDeselect As Integer) As Integer
  ''' <summary>
  ''' szTags is a single String and SelectFlag an integer.
  ''' </summary>
  Private Declare Unicode Function SelectRedlineEntitiesByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal szTags As String, ByVal SelectFlag As Integer) As Integer
  ''' <summary>
  ''' Same signature as PostDrawWndCommand.
  ''' </summary>
  Private Declare Unicode Function SendDrawWndCommand Lib "fleng32.dll" (ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
  ''' <summary>
  ''' Param1 and Param2 are raw integers; their meaning is the library's.
  ''' </summary>
  Private Declare Unicode Function SendFLCommand Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Param1 As Integer, ByVal Param2 As Integer) As Integer
  ''' <summary>
  ''' Counterpart of BringLinkToFront with the same arguments.
  ''' </summary>
  Private Declare Unicode Function SendLinkToBack Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer
  ''' <summary>
  ''' ApplyToCurrentFile is an integer flag; ViewLayout takes the layout name without it.
  ''' </summary>
  Private Declare Unicode Function SetActiveLayout Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As String, ByVal ApplyToCurrentFile As Integer) As Integer
  ''' <summary>
  ''' Index selects the setting, and dX and dY are integers.
  ''' </summary>
  Private Declare Unicode Function SetClickSettings Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Index As Integer, ByVal dX As Integer, ByVal dY As Integer) As Integer
  ''' <summary>
  ''' The marshaller turns the delegate into a native function pointer that stays valid only while
  ''' the delegate object is alive. This class stores no reference, so the caller must keep the
  ''' delegate reachable for as long as the library may call it, or the garbage collector may
  ''' reclaim it.
  ''' </summary>
  Private Declare Unicode Function SetCoordsCallBack Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Address As CoordsCallBack) As Integer
  ''' <summary>
  ''' WorkingPath is input text for the given channel.
  ''' </summary>
  Private Declare Unicode Function SetCurrentWorkingDir Lib "fleng32.dll" (ByVal Channel As Integer, ByVal WorkingPath As String) As Integer
  ''' <summary>
  ''' Same delegate-lifetime rule as SetCoordsCallBack.
  ''' </summary>
  Private Declare Unicode Function SetEventCallBack Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Address As EventCallBack) As Integer
  ''' <summary>
  ''' Same delegate-lifetime rule, for the EventCallBackEx delegate type.
  ''' </summary>
  Private Declare Unicode Function SetEventCallBackEx Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Address As EventCallBackEx) As Integer
  ''' <summary>
  ''' Takes only a channel.
  ''' </summary>
  Private Declare Unicode Function SetFindLinkHandleMode Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' ForeGround and Background are integer colours in that order.
  ''' </summary>
  Private Declare Unicode Function SetFlashColor Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer
  ''' <summary>
  ''' Counterpart of GetFLConfig, but FlagNo is passed by value and StrVal is plain input text, so
  ''' nothing is written back.
  ''' </summary>
  Private Declare Unicode Function SetFLConfig Lib "fleng32.dll" (ByVal Channel As Integer, ByVal IndexNo As Integer, ByVal FlagNo As Integer, ByVal StrVal As String) As Integer
  ''' <summary>
  ''' No channel: the printer is chosen by name only.
  ''' </summary>
  Private Declare Unicode Function SetFLPrinter Lib "fleng32.dll" (ByVal PrinterName As String) As Integer
  ''' <summary>
  ''' Sets visibility and colour in one call, whereas GetLayerAttributes reads one attribute per
  ''' call.
  ''' </summary>
  Private Declare Unicode Function SetLayerAttributes Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal Visible As Integer, ByVal ColorIndex As Integer) As Integer
  ''' <summary>
  ''' DataString is plain input text here, the write counterpart of GetLinkData's buffer.
  ''' </summary>
  Private Declare Unicode Function SetLinkData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As String) As Integer
  ''' <summary>
  ''' No Unicode modifier, so Ansi rules apply to the entry-point lookup; the delegate is subject to
  ''' the same lifetime rule as SetCoordsCallBack.
  ''' </summary>
  Private Declare Function SetLinkDialogCallback Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Address As LinkDialogCallBack) As Integer
  ''' <summary>
  ''' PageNumber is a plain integer; GetNumberOfPages returns the count for a file.
  ''' </summary>
  Private Declare Unicode Function SetPageNumber Lib "fleng32.dll" (ByVal Channel As Integer, ByVal PageNumber As Integer) As Integer
  ''' <summary>
  ''' Write counterpart of GetPrinterProperty, selected by the same OptionIndex.
  ''' </summary>
  Private Declare Unicode Function SetPrinterProperty Lib "fleng32.dll" (ByVal OptionIndex As Integer, ByVal Value As String) As Integer
  ''' <summary>
  ''' Same print-settings order as PrintFileOptions, without a file mask.
  ''' </summary>
  Private Declare Unicode Function SetPrintOptions Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
  ''' <summary>
  ''' Nine positional arguments mixing strings and integers; Font and Style are text while Size is
  ''' an Integer.
  ''' </summary>
  Private Declare Unicode Function SetPrintStamp Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TextString As String, ByVal Position As Integer, ByVal DateAndTimeVal As Integer, ByVal Background As Integer, ByVal Font As String, ByVal Size As Integer, ByVal Style As String, ByVal Last As Integer) As Integer
  ''' <summary>
  ''' PropertyString is input text for the property chosen by PropIndex; RedrawFlag comes last.
  ''' </summary>
  Private Declare Unicode Function SetRedEntityProperties Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As String, ByVal RedrawFlag As Integer) As Integer
  ''' <summary>
  ''' IndexFlag selects the setting and ValueString supplies it.
  ''' </summary>
  Private Declare Unicode Function SetRedLayerSettings Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal IndexFlag As Integer, ByVal ValueString As String) As Integer
  ''' <summary>
  ''' PropertyValue is an Integer, while the read counterpart GetRedlineFileStatus returns the value
  ''' as its result; Reserved is again a String.
  ''' </summary>
  Private Declare Unicode Function SetRedlineFileStatus Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal PropertyIndex As Integer, ByVal PropertyValue As Integer, ByVal Reserved As String) As Integer
  ''' <summary>
  ''' The parameter is named FileName but is the write counterpart of GetRedlinePath.
  ''' </summary>
  Private Declare Unicode Function SetRedlinePath Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
  ''' <summary>
  ''' Takes Doubles, while GetViewPoint returns the same components as text.
  ''' </summary>
  Private Declare Unicode Function SetViewPoint Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double) As Integer
  ''' <summary>
  ''' The Alias repeats the name; counterpart of HideAllLinks.
  ''' </summary>
  Private Declare Unicode Function ShowAllLinks Lib "fleng32.dll" Alias "ShowAllLinks" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Duration comes before the colours here, the reverse of FlashRedEntByTag.
  ''' </summary>
  Private Declare Unicode Function StartLinkFlash Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal Duration As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer
  ''' <summary>
  ''' Mode is an integer; GetMeasure reads and EndMeasure finishes on the same channel.
  ''' </summary>
  Private Declare Unicode Function StartMeasure Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Mode As Integer) As Integer
  ''' <summary>
  ''' Takes only a channel.
  ''' </summary>
  Private Declare Unicode Function StopDrawing Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Stops a flash for one LinkHandle.
  ''' </summary>
  Private Declare Unicode Function StopLinkFlash Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer) As Integer
  ''' <summary>
  ''' SyncLevel is a plain integer.
  ''' </summary>
  Private Declare Unicode Function SyncLinkFlash Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SyncLevel As Integer) As Integer
  ''' <summary>
  ''' Mode is an integer forwarded unchanged.
  ''' </summary>
  Private Declare Unicode Function TogglePrintText Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Mode As Integer) As Integer
  ''' <summary>
  ''' TagFile, Delimiter and EndOfLine are all text, so the file layout is described entirely by the
  ''' caller.
  ''' </summary>
  Private Declare Unicode Function UpdateRedlineAttributes Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TagFile As String, ByVal Delimiter As String, ByVal EndOfLine As String) As Integer
  ''' <summary>
  ''' Takes a layout name without the ApplyToCurrentFile flag of SetActiveLayout.
  ''' </summary>
  Private Declare Unicode Function ViewLayout Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As String) As Integer
  ''' <summary>
  ''' ViewName is input; GetFirstViewName and GetNextViewName list the names.
  ''' </summary>
  Private Declare Unicode Function ViewStoredView Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As String) As Integer
  ''' <summary>
  ''' Takes only a channel.
  ''' </summary>
  Private Declare Unicode Function ZoomDuringSelection Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
  ''' <summary>
  ''' Two corners as Doubles, the same order as PlaceRectangle.
  ''' </summary>
  Private Declare Unicode Function ZoomToRect Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Integer
  ''' <summary>
  ''' No Unicode modifier; the only parameter is a window handle, so the character set affects only
  ''' the entry-point lookup.
  ''' </summary>
  Private Declare Function FLColorTest Lib "fleng32.dll" (ByVal hWhdParent As IntPtr) As Integer
  ''' <summary>
  ''' Binds to the same GetFLConfig export under another .NET name, but declares the last parameter
  ''' as an Integer instead of a StringBuilder, so callers pass a plain number in place of the
  ''' buffer.
  ''' </summary>
  Private Declare Unicode Function GetFLConfigNull Lib "fleng32.dll" Alias "GetFLConfig" (ByVal Channel As Integer, ByVal IndexNo As Integer, ByRef FlagNo As Integer, ByVal StrVal As Integer) As Integer
  ''' <summary>
  ''' Same as OpenDwgWindow with an extra Code integer at the end.
  ''' </summary>
  Private Declare Unicode Function OEM_OpenDwgWindow Lib "fleng32.dll" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal Code As Integer) As IntPtr
  ''' <summary>
  ''' hBitmap is written back by address, as in GetLinkSymbolBitmap; nothing here releases it.
  ''' </summary>
  Private Declare Unicode Function GetDwgBitMap Lib "fleng32.dll" (ByVal Channel As Integer, ByRef hBitmap As IntPtr) As Integer

  ''' <summary>
  ''' No arguments; any dialog or result handling is native, and only the integer comes back.
  ''' </summary>
  Private Declare Unicode Function ChangePassword Lib "fleng32.dll" () As Integer

  ''' <summary>
  ''' Declared as a Sub, so any return value is discarded.
  ''' </summary>
  Private Declare Unicode Sub ShowVersions Lib "fleng32.dll" (ByVal hwndParent As IntPtr)
  ''' <summary>
  ''' Index selects what is tested; the answer is a raw Integer, not a Boolean.
  ''' </summary>
  Private Declare Unicode Function HasRight Lib "fleng32.dll" (ByVal Index As Integer) As Integer
  ''' <summary>
  ''' OnOff is an integer flag.
  ''' </summary>
  Private Declare Unicode Function SetRight Lib "fleng32.dll" (ByVal Index As Integer, ByVal OnOff As Integer) As Integer
  ''' <summary>
  ''' BitSwitch is passed as one integer, so individual switches are combined by the caller.
  ''' </summary>
  Private Declare Unicode Function FLSetDebugLoggingMode Lib "fleng32.dll" (ByVal BitSwitch As Integer) As Integer
  ''' <summary>
  ''' Four inputs, three of them text, forwarded unchanged.
  ''' </summary>
  Private Declare Unicode Function WriteProblemReport Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal Subject As String, ByVal Description As String) As Integer

  ''' <summary>
  ''' Declared as a Sub, so nothing comes back to the caller.
  ''' </summary>
  Private Declare Unicode Sub SetBypassSwitch Lib "fleng32.dll" (ByVal Peram1 As Integer, ByVal Code As Integer)

  ''' <summary>
  ''' FreeLibrary lowers the module's reference count by one and unloads it when the count reaches
  ''' zero; it returns nonzero on success and zero on failure.
  ''' </summary>
  Private Declare Function FreeLibrary Lib "kernel32.dll" (ByVal LibHandle As IntPtr) As Integer


#End Region

#Region "WINDOWS API"
  ''' <summary>
  ''' Declared Unicode, so this binds to LoadLibraryW. Each successful call raises the module's
  ''' reference count and returns its handle, or IntPtr.Zero on failure; the runtime's own load of
  ''' fleng32.dll for the Declare statements above holds a separate reference.
  ''' </summary>
  Private Declare Unicode Function LoadLibrary Lib "kernel32.dll" (ByVal FLLib As String) As IntPtr

  ''' <summary>
  ''' Returns DefaultNo when the key is not found. When FLUserIni has no full path, Windows looks
  ''' for the file in the Windows directory, which GetWindowsDirectory_A reports.
  ''' </summary>
  Private Declare Unicode Function GetPrivateProfileInt Lib "kernel32.dll" (ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultNo As Integer, ByVal FLUserIni As String) As Integer

  ''' <summary>
  ''' Size is counted in characters and the result is the number of characters copied, excluding the
  ''' terminator. When the section or key is Nothing, Windows writes several zero-separated names,
  ''' but the StringBuilder keeps only text up to the first zero, so only the first name is seen.
  ''' </summary>
  Private Declare Unicode Function GetPrivateProfileString Lib "kernel32.dll" (ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultStr As String, ByVal Answer As System.Text.StringBuilder, ByVal Size As Integer, ByVal UserIni As String) As Integer

  ''' <summary>
  ''' Size is counted in characters. On success the result is the path length without the
  ''' terminator; when the buffer is too small it is the required size including the terminator, so
  ''' a result greater than or equal to Size means the text is incomplete.
  ''' </summary>
  Private Declare Unicode Function GetWindowsDirectory Lib "kernel32.dll" (ByVal WinPath As System.Text.StringBuilder, ByVal Size As Integer) As Integer 'Windows API
  ''' <summary>
  ''' Passing Nothing as FLPath deletes the key, and Nothing as inifield deletes the whole section;
  ''' the file is created when it does not exist. The result is nonzero on success.
  ''' </summary>
  Private Declare Unicode Function WritePrivateProfileString Lib "kernel32.dll" (ByVal fieldsection As String, ByVal inifield As String, ByVal FLPath As String, ByVal FLUserIni As String) As Integer
  ''' <summary>
  ''' What dwData means depends on uCommand; the result is nonzero on success.
  ''' </summary>
  Private Declare Unicode Function WinHelp Lib "user32.dll" (ByVal hWndMain As IntPtr, ByVal lpszHelp As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
  ''' <summary>
  ''' Returns the previous parent window, or IntPtr.Zero on failure.
  ''' </summary>
  Private Declare Function SetParent Lib "user32.dll" (ByVal WindToChange As IntPtr, ByVal NewParent As IntPtr) As IntPtr
  ''' <summary>
  ''' Returns the parent, or the owner of an owned top-level window, and IntPtr.Zero when there is
  ''' neither.
  ''' </summary>
  Private Declare Function GetParent Lib "user32.dll" (ByVal ChildWind As IntPtr) As IntPtr


  ''' <summary>
  ''' Reports the calling thread's last error code as it stands at the moment of this call.
  ''' </summary>
  Private Declare Function GetLastError Lib "kernel32.dll" () As Integer

  ''' <summary>
  ''' Releases a GDI object such as a bitmap; it fails while the object is still selected into a
  ''' device context, and the handle must not be used afterwards.
  ''' </summary>
  Private Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Integer
  ''' <summary>
  ''' wUnique uses only its low 16 bits. With 0, Windows picks an unused number and creates an empty
  ''' file; any other value only builds the name, from the path, up to three prefix characters and
  ''' that number in hexadecimal, ending in .TMP. The builder should hold at least 260 characters.
  ''' </summary>
  Private Declare Unicode Function GetTempFileName Lib "kernel32.dll" (ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As System.Text.StringBuilder) As Integer

  ''' <summary>
  ''' Adding an existing string returns the same atom and raises its reference count by one.
  ''' </summary>
  Private Declare Unicode Function GlobalAddAtom Lib "kernel32.dll" (ByVal lpString As String) As Short
  ''' <summary>
  ''' Lowers the atom's count and removes it at zero; the result is 0 on success and the atom itself
  ''' on failure. Two adds of the same string need two deletes.
  ''' </summary>
  Private Declare Function GlobalDeleteAtom Lib "kernel32.dll" (ByVal nAtom As Short) As Short
  ''' <summary>
  ''' nSize is counted in characters; the result is the number of characters copied, or 0 on
  ''' failure.
  ''' </summary>
  Private Declare Unicode Function GlobalGetAtomName Lib "kernel32.dll" (ByVal nAtom As Short, ByVal lpBuffer As System.Text.StringBuilder, ByVal nSize As Integer) As Integer
  ''' <summary>
  ''' Nothing for either argument matches any class or title; only top-level windows are searched,
  ''' and IntPtr.Zero comes back when none matches.
  ''' </summary>
  Private Declare Unicode Function FindWindow Lib "user32.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
  ''' <summary>
  ''' Waits until the target window has processed the message and returns its result, so a call to a
  ''' window on a busy thread blocks until that thread handles it.
  ''' </summary>
  Private Declare Unicode Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
  ''' <summary>
  ''' Queues the message and returns at once, nonzero if it was queued, so the effect happens later.
  ''' </summary>
  Private Declare Unicode Function PostMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
  ''' <summary>
  ''' Windows limits which processes may set the foreground window; the result is nonzero only if
  ''' the window was brought to the foreground.
  ''' </summary>
  Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Integer
  ''' <summary>
  ''' Works only for a window attached to the calling thread's message queue.
  ''' </summary>
  Private Declare Function SetActiveWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Integer
  ''' <summary>
  ''' The result is nonzero on success.
  ''' </summary>
  Private Declare Function BringWindowToTop Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer
  ''' <summary>
  ''' uFlags combines options: 1 keeps the size and 2 keeps the position, so 3 with hWndInsertAfter
  ''' set to -1 makes the window topmost without moving or resizing it.
  ''' </summary>
  Private Declare Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Integer


#End Region
#End Region


#Region "Create Global Constants for the API interface"

  ' //   FastLookAPI_15 Common Global Constants.
  '=========================================================== Constants for the fleng32 library
  Private Const FLEng_Dll As String = "fleng32.dll"
  Private Const cSet As CharSet = CharSet.Unicode
  Private Const eSpell As Boolean = False

#End Region


#Region "Constructors"
  ''' <summary>
  ''' Forwards the caller's StringBuilder itself, so text written by the native side lands in the
  ''' same object the caller holds.
  ''' </summary>
  Public Sub GetFLSn_A(ByVal SerialNum As System.Text.StringBuilder)
    GetFLSn(SerialNum)
  End Sub
  ''' <summary>
  ''' Reachable only through a FastLookAPI_Interface reference, because it is Private; it goes
  ''' through GetFLSn_A rather than the Declare.
  ''' </summary>
  Private Sub FastLookAPI_Interface_GetFLSn(ByVal SerialNum As System.Text.StringBuilder) Implements FastLookAPI_Interface.GetFLSn
    GetFLSn_A(SerialNum)
  End Sub
  ''' <summary>
  ''' Forwards both integers unchanged and returns nothing, since the underlying declaration is a
  ''' Sub.
  ''' </summary>
  Public Sub SetBypassSwitch_A(ByVal Peram1 As Integer, ByVal Code As Integer)
    SetBypassSwitch(Peram1, Code)
  End Sub
  Private Sub FastLookAPI_Interface_SetBypassSwitch(ByVal Peram1 As Integer, ByVal Code As Integer) Implements FastLookAPI_Interface.SetBypassSwitch
    SetBypassSwitch_A(Peram1, Code)
  End Sub
  ''' <summary>
  ''' A zero handle is forwarded as is; no window is checked here.
  ''' </summary>
  Public Sub ShowVersions_A(ByVal hwndParent As IntPtr)
    ShowVersions(hwndParent)
  End Sub
  Private Sub FastLookAPI_Interface_ShowVersions(ByVal hwndParent As IntPtr) Implements FastLookAPI_Interface.ShowVersions
    ShowVersions_A(hwndParent)
  End Sub
#End Region

  ''' <summary>
  ''' Returns the native integer without interpreting it, as every _A wrapper in this class does.
  ''' </summary>
  Public Function AddRedlineReference_A(ByVal Channel As Integer, ByVal FileName As String, ByVal CreateFlag As Integer) As Integer
    Return AddRedlineReference(Channel, FileName, CreateFlag)
  End Function
  Private Function FastLookAPI_Interface_AddRedlineReference(ByVal Channel As Integer, ByVal FileName As String, ByVal CreateFlag As Integer) As Integer Implements FastLookAPI_Interface.AddRedlineReference
    Return AddRedlineReference_A(Channel, FileName, CreateFlag)
  End Function
 
  
  ''' <summary>
  ''' No redraw is forced here; RedrawNow is handed to the native side unchanged.
  ''' </summary>
  Public Function BringLinkToFront_A(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer
    Return BringLinkToFront(Channel, LinkHandle, RedrawNow)
  End Function
  Private Function FastLookAPI_Interface_BringLinkToFront(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.BringLinkToFront
    Return BringLinkToFront_A(Channel, LinkHandle, RedrawNow)
  End Function
  Public Function BringToTop_A(ByVal Channel As Integer, ByVal Handle As Integer) As Integer
    Return BringToTop(Channel, Handle)
  End Function
  Private Function FastLookAPI_Interface_BringToTop(ByVal Channel As Integer, ByVal Handle As Integer) As Integer Implements FastLookAPI_Interface.BringToTop
    Return BringToTop_A(Channel, Handle)
  End Function
  Public Function BypassContextMenu_A(ByVal Channel As Integer, ByVal MenuIndex As Integer, ByVal YesNo As Integer) As Integer
    Return BypassContextMenu(Channel, MenuIndex, YesNo)
  End Function
  Private Function FastLookAPI_Interface_BypassContextMenu(ByVal Channel As Integer, ByVal MenuIndex As Integer, ByVal YesNo As Integer) As Integer Implements FastLookAPI_Interface.BypassContextMenu
    Return BypassContextMenu_A(Channel, MenuIndex, YesNo)
  End Function
  ''' <summary>
  ''' The Doubles are forwarded bit for bit; no rounding or unit conversion happens in .NET.
  ''' </summary>
  Public Function CenterAndZoom_A(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Height As Double) As Integer
    Return CenterAndZoom(Channel, X1, Y1, Height)
  End Function
  Private Function FastLookAPI_Interface_CenterAndZoom(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Height As Double) As Integer Implements FastLookAPI_Interface.CenterAndZoom
    Return CenterAndZoom_A(Channel, X1, Y1, Height)
  End Function
  Public Function ChangePassword_A() As Integer
    Return ChangePassword()
  End Function
  Private Function FastLookAPI_Interface_ChangePassword() As Integer Implements FastLookAPI_Interface.ChangePassword
    Return ChangePassword_A()
  End Function
  ''' <summary>
  ''' Calling this for a channel that was never opened still reaches the native side, because the
  ''' class keeps no channel list.
  ''' </summary>
  Public Function CloseDataChannel_A(ByVal Channel As Integer) As Integer
    Return CloseDataChannel(Channel)
  End Function
  Private Function FastLookAPI_Interface_CloseDataChannel(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.CloseDataChannel
    Return CloseDataChannel_A(Channel)
  End Function
  Public Function CloseDwgWindow_A(ByVal Channel As Integer) As Integer
    Return CloseDwgWindow(Channel)
  End Function
  Private Function FastLookAPI_Interface_CloseDwgWindow(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.CloseDwgWindow
    Return CloseDwgWindow_A(Channel)
  End Function
  Public Function CloseEmbeddedOverLookWindow_A() As Integer
    Return CloseEmbeddedOverLookWindow()
  End Function
  Private Function FastLookAPI_Interface_CloseEmbeddedOverLookWindow() As Integer Implements FastLookAPI_Interface.CloseEmbeddedOverLookWindow
    Return CloseEmbeddedOverLookWindow_A()
  End Function
  Public Function CloseOverLookWindow_A() As Integer
    Return CloseOverLookWindow()
  End Function
  Private Function FastLookAPI_Interface_CloseOverLookWindow() As Integer Implements FastLookAPI_Interface.CloseOverLookWindow
    Return CloseOverLookWindow_A()
  End Function
  ''' <summary>
  ''' Argument order is kept exactly, so the caller's positional order is what the native side sees.
  ''' </summary>
  Public Function CompareFiles_A(ByVal CompareChannel As Integer, ByVal Channel1 As Integer, ByVal Channel2 As Integer, ByVal Color1 As Integer, ByVal Color2 As Integer, ByVal UseDialog As Integer) As Integer
    Return CompareFiles(CompareChannel, Channel1, Channel2, Color1, Color2, UseDialog)
  End Function
  Private Function FastLookAPI_Interface_CompareFiles(ByVal CompareChannel As Integer, ByVal Channel1 As Integer, ByVal Channel2 As Integer, ByVal Color1 As Integer, ByVal Color2 As Integer, ByVal UseDialog As Integer) As Integer Implements FastLookAPI_Interface.CompareFiles
    Return CompareFiles_A(CompareChannel, Channel1, Channel2, Color1, Color2, UseDialog)
  End Function
  ''' <summary>
  ''' PointsArray is ByRef at every layer, so the reference the caller passes, for example to
  ''' element zero of an array, reaches the native call unchanged through both wrappers.
  ''' </summary>
  Public Function CreateLinkEntity_A(ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal RedrawFlag As Integer) As Integer
    Return CreateLinkEntity(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, RedrawFlag)
  End Function
  ''' <summary>
  ''' Passes PointsArray on ByRef again, so the interface caller's variable or array element is the
  ''' one the native side sees.
  ''' </summary>
  Private Function FastLookAPI_Interface_CreateLinkEntity(ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateLinkEntity
    Return CreateLinkEntity_A(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, RedrawFlag)
  End Function
  Public Function CreateLinkEntityStr_A(ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal RedrawFlag As Integer) As Integer
    Return CreateLinkEntityStr(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, RedrawFlag)
  End Function
  Private Function FastLookAPI_Interface_CreateLinkEntityStr(ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateLinkEntityStr
    Return CreateLinkEntityStr_A(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, RedrawFlag)
  End Function
  ''' <summary>
  ''' Same ByRef forwarding as CreateLinkEntity_A, with a String Handle.
  ''' </summary>
  Public Function CreateRedEntity_A(ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer
    Return CreateRedEntity(Channel, Handle, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, NoteText, RedrawFlag)
  End Function
  Private Function FastLookAPI_Interface_CreateRedEntity(ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateRedEntity
    Return CreateRedEntity_A(Channel, Handle, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, NoteText, RedrawFlag)
  End Function
  Public Function CreateRedEntityStr_A(ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer
    Return CreateRedEntityStr(Channel, Handle, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, NoteText, RedrawFlag)
  End Function
  Private Function FastLookAPI_Interface_CreateRedEntityStr(ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateRedEntityStr
    Return CreateRedEntityStr_A(Channel, Handle, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, NoteText, RedrawFlag)
  End Function
  Public Function CreateRedLayer_A(ByVal Channel As Integer, ByVal LayerName As String, ByVal VisibleFlag As Integer, ByVal Color As Integer) As Integer
    Return CreateRedLayer(Channel, LayerName, VisibleFlag, Color)
  End Function
  Private Function FastLookAPI_Interface_CreateRedLayer(ByVal Channel As Integer, ByVal LayerName As String, ByVal VisibleFlag As Integer, ByVal Color As Integer) As Integer Implements FastLookAPI_Interface.CreateRedLayer
    Return CreateRedLayer_A(Channel, LayerName, VisibleFlag, Color)
  End Function
  ''' <summary>
  ''' Whether the selected entities are deleted is decided by the native side from the flag passed
  ''' through here.
  ''' </summary>
  Public Function CreateRedSymbolFromSelectedEntities_A(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal DeleteSelectedEntities As Integer, ByVal OkToOverwriteSymbol As Integer) As Integer
    Return CreateRedSymbolFromSelectedEntities(Channel, SymbolName, SymbolFile, DeleteSelectedEntities, OkToOverwriteSymbol)
  End Function
  Private Function FastLookAPI_Interface_CreateRedSymbolFromSelectedEntities(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal DeleteSelectedEntities As Integer, ByVal OkToOverwriteSymbol As Integer) As Integer Implements FastLookAPI_Interface.CreateRedSymbolFromSelectedEntities
    Return CreateRedSymbolFromSelectedEntities_A(Channel, SymbolName, SymbolFile, DeleteSelectedEntities, OkToOverwriteSymbol)
  End Function
  Public Function DeleteLinkEntity_A(ByVal Channel As Integer, ByVal Handle As Integer, ByVal EraseFlag As Integer) As Integer
    Return DeleteLinkEntity(Channel, Handle, EraseFlag)
  End Function
  Private Function FastLookAPI_Interface_DeleteLinkEntity(ByVal Channel As Integer, ByVal Handle As Integer, ByVal EraseFlag As Integer) As Integer Implements FastLookAPI_Interface.DeleteLinkEntity
    Return DeleteLinkEntity_A(Channel, Handle, EraseFlag)
  End Function
  Public Function DeleteLinkSymbolFromFile_A(ByVal Channel As Integer, ByVal SymbolName As String) As Integer
    Return DeleteLinkSymbolFromFile(Channel, SymbolName)
  End Function
  Private Function FastLookAPI_Interface_DeleteLinkSymbolFromFile(ByVal Channel As Integer, ByVal SymbolName As String) As Integer Implements FastLookAPI_Interface.DeleteLinkSymbolFromFile
    Return DeleteLinkSymbolFromFile_A(Channel, SymbolName)
  End Function
  Public Function DeleteRedEntity_A(ByVal Channel As Integer, ByVal Handle As String, ByVal EraseFlag As Integer) As Integer
    Return DeleteRedEntity(Channel, Handle, EraseFlag)
  End Function
  Private Function FastLookAPI_Interface_DeleteRedEntity(ByVal Channel As Integer, ByVal Handle As String, ByVal EraseFlag As Integer) As Integer Implements FastLookAPI_Interface.DeleteRedEntity
    Return DeleteRedEntity_A(Channel, Handle, EraseFlag)
  End Function
  Public Function DeleteRedFills_A(ByVal Channel As Integer) As Integer
    Return DeleteRedFills(Channel)
  End Function
  Private Function FastLookAPI_Interface_DeleteRedFills(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.DeleteRedFills
    Return DeleteRedFills_A(Channel)
  End Function
  Public Function DeleteRedLayer_A(ByVal Channel As Integer, ByVal LayerName As String) As Integer
    Return DeleteRedLayer(Channel, LayerName)
  End Function
  Private Function FastLookAPI_Interface_DeleteRedLayer(ByVal Channel As Integer, ByVal LayerName As String) As Integer Implements FastLookAPI_Interface.DeleteRedLayer
    Return DeleteRedLayer_A(Channel, LayerName)
  End Function
  Public Function DeleteRedSymbolFromFile_A(ByVal Channel As Integer, ByVal SymbolName As String) As Integer
    Return DeleteRedSymbolFromFile(Channel, SymbolName)
  End Function
  Private Function FastLookAPI_Interface_DeleteRedSymbolFromFile(ByVal Channel As Integer, ByVal SymbolName As String) As Integer Implements FastLookAPI_Interface.DeleteRedSymbolFromFile
    Return DeleteRedSymbolFromFile_A(Channel, SymbolName)
  End Function
  Public Function DoDragDropLinkSymbol_A(ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer
    Return DoDragDropLinkSymbol(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
  End Function
  Private Function FastLookAPI_Interface_DoDragDropLinkSymbol(ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.DoDragDropLinkSymbol
    Return DoDragDropLinkSymbol_A(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
  End Function
  Public Function DoDragDropRedSymbol_A(ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer
    Return DoDragDropRedSymbol(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
  End Function
  Private Function FastLookAPI_Interface_DoDragDropRedSymbol(ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.DoDragDropRedSymbol
    Return DoDragDropRedSymbol_A(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
  End Function
  ''' <summary>
  ''' The raw Integer is returned; no conversion to Boolean is made, so callers should test for
  ''' nonzero.
  ''' </summary>
  Public Function DoesTagExist_A(ByVal Channel As Integer, ByVal Tag As String) As Integer
    Return DoesTagExist(Channel, Tag)
  End Function
  Private Function FastLookAPI_Interface_DoesTagExist(ByVal Channel As Integer, ByVal Tag As String) As Integer Implements FastLookAPI_Interface.DoesTagExist
    Return DoesTagExist_A(Channel, Tag)
  End Function
  Public Function DrawDwgFile_A(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Return DrawDwgFile(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_DrawDwgFile(ByVal Channel As Integer, ByVal FileName As String) As Integer Implements FastLookAPI_Interface.DrawDwgFile
    Return DrawDwgFile_A(Channel, FileName)
  End Function
  Public Function DrawDwgFileView_A(ByVal Channel As Integer, ByVal dwgName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Height As Double, ByVal ViewpointX As Double, ByVal ViewpointY As Double, ByVal ViewpointZ As Double) As Integer
    Return DrawDwgFileView(Channel, dwgName, XCenter, YCenter, Height, ViewpointX, ViewpointY, ViewpointZ)
  End Function
  Private Function FastLookAPI_Interface_DrawDwgFileView(ByVal Channel As Integer, ByVal dwgName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Height As Double, ByVal ViewpointX As Double, ByVal ViewpointY As Double, ByVal ViewpointZ As Double) As Integer Implements FastLookAPI_Interface.DrawDwgFileView
    Return DrawDwgFileView_A(Channel, dwgName, XCenter, YCenter, Height, ViewpointX, ViewpointY, ViewpointZ)
  End Function
  Public Function DrawThisTempFile_A(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Return DrawThisTempFile(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_DrawThisTempFile(ByVal Channel As Integer, ByVal FileName As String) As Integer Implements FastLookAPI_Interface.DrawThisTempFile
    Return DrawThisTempFile_A(Channel, FileName)
  End Function
  Public Function DuplicateSelectedLinks_A(ByVal Channel As Integer) As Integer
    Return DuplicateSelectedLinks(Channel)
  End Function
  Private Function FastLookAPI_Interface_DuplicateSelectedLinks(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.DuplicateSelectedLinks
    Return DuplicateSelectedLinks_A(Channel)
  End Function
  Public Function DuplicateSelectedRedlineEntities_A(ByVal Channel As Integer) As Integer
    Return DuplicateSelectedRedlineEntities(Channel)
  End Function
  Private Function FastLookAPI_Interface_DuplicateSelectedRedlineEntities(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.DuplicateSelectedRedlineEntities
    Return DuplicateSelectedRedlineEntities_A(Channel)
  End Function
  Public Function DwgWindowSize_A(ByVal Channel As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal w As Integer, ByVal h As Integer) As Integer
    Return DwgWindowSize(Channel, X1, Y1, w, h)
  End Function
  Private Function FastLookAPI_Interface_DwgWindowSize(ByVal Channel As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal w As Integer, ByVal h As Integer) As Integer Implements FastLookAPI_Interface.DwgWindowSize
    Return DwgWindowSize_A(Channel, X1, Y1, w, h)
  End Function
  Public Function EmbeddedOverLookChangeChannel_A(ByVal Channel As Integer) As Integer
    Return EmbeddedOverLookChangeChannel(Channel)
  End Function
  Private Function FastLookAPI_Interface_EmbeddedOverLookChangeChannel(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.EmbeddedOverLookChangeChannel
    Return EmbeddedOverLookChangeChannel_A(Channel)
  End Function
  Public Function EmbeddedOverlookSetReticleStyle_A(ByVal Style As Integer, ByVal FillColor As String, ByVal BorderColor As String) As Integer
    Return EmbeddedOverlookSetReticleStyle(Style, FillColor, BorderColor)
  End Function
  Private Function FastLookAPI_Interface_EmbeddedOverlookSetReticleStyle(ByVal Style As Integer, ByVal FillColor As String, ByVal BorderColor As String) As Integer Implements FastLookAPI_Interface.EmbeddedOverlookSetReticleStyle
    Return EmbeddedOverlookSetReticleStyle_A(Style, FillColor, BorderColor)
  End Function
  Public Function EmbeddedOverLookWindowSize_A(ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
    Return EmbeddedOverLookWindowSize(Xpos, Ypos, wWidth, sHeight)
  End Function
  Private Function FastLookAPI_Interface_EmbeddedOverLookWindowSize(ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer Implements FastLookAPI_Interface.EmbeddedOverLookWindowSize
    Return EmbeddedOverLookWindowSize_A(Xpos, Ypos, wWidth, sHeight)
  End Function
  Public Function EmbeddedOverLookZoomPrevious_A() As Integer
    Return EmbeddedOverLookZoomPrevious()
  End Function
  Private Function FastLookAPI_Interface_EmbeddedOverLookZoomPrevious() As Integer Implements FastLookAPI_Interface.EmbeddedOverLookZoomPrevious
    Return EmbeddedOverLookZoomPrevious_A()
  End Function
  Public Function EmbeddedOverLookZoomToReticle_A() As Integer
    Return EmbeddedOverLookZoomToReticle()
  End Function
  Private Function FastLookAPI_Interface_EmbeddedOverLookZoomToReticle() As Integer Implements FastLookAPI_Interface.EmbeddedOverLookZoomToReticle
    Return EmbeddedOverLookZoomToReticle_A()
  End Function
  Public Function EndMeasure_A(ByVal Channel As Integer) As Integer
    Return EndMeasure(Channel)
  End Function
  Private Function FastLookAPI_Interface_EndMeasure(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.EndMeasure
    Return EndMeasure_A(Channel)
  End Function
  Public Function ExportFile_A(ByVal Channel As Integer, ByVal Drawing As String, ByVal ToDrawing As String) As Integer
    Return ExportFile(Channel, Drawing, ToDrawing)
  End Function
  Private Function FastLookAPI_Interface_ExportFile(ByVal Channel As Integer, ByVal Drawing As String, ByVal ToDrawing As String) As Integer Implements FastLookAPI_Interface.ExportFile
    Return ExportFile_A(Channel, Drawing, ToDrawing)
  End Function
  Public Function ExportLinkFile_A(ByVal Channel As Integer, ByVal BaseDrawing As String, ByVal ToFile As String) As Integer
    Return ExportLinkFile(Channel, BaseDrawing, ToFile)
  End Function
  Private Function FastLookAPI_Interface_ExportLinkFile(ByVal Channel As Integer, ByVal BaseDrawing As String, ByVal ToFile As String) As Integer Implements FastLookAPI_Interface.ExportLinkFile
    Return ExportLinkFile_A(Channel, BaseDrawing, ToFile)
  End Function
  ''' <summary>
  ''' ReturnStringSize is ByRef at both layers, so a size written by the native side reaches the
  ''' original caller's variable.
  ''' </summary>
  Public Function FindAllLinksThatContainLinks_A(ByVal Channel As Integer, ByVal ReturnString As System.Text.StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
    Return FindAllLinksThatContainLinks(Channel, ReturnString, ReturnStringSize, Flag)
  End Function
  Private Function FastLookAPI_Interface_FindAllLinksThatContainLinks(ByVal Channel As Integer, ByVal ReturnString As System.Text.StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer Implements FastLookAPI_Interface.FindAllLinksThatContainLinks
    Return FindAllLinksThatContainLinks_A(Channel, ReturnString, ReturnStringSize, Flag)
  End Function
  ''' <summary>
  ''' Same ByRef size forwarding as FindAllLinksThatContainLinks_A.
  ''' </summary>
  Public Function FindAllLinksWithinThisLink_A(ByVal Channel As Integer, ByVal LinkID As Integer, ByVal ReturnString As System.Text.StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
    Return FindAllLinksWithinThisLink(Channel, LinkID, ReturnString, ReturnStringSize, Flag)
  End Function
  Private Function FastLookAPI_Interface_FindAllLinksWithinThisLink(ByVal Channel As Integer, ByVal LinkID As Integer, ByVal ReturnString As System.Text.StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer Implements FastLookAPI_Interface.FindAllLinksWithinThisLink
    Return FindAllLinksWithinThisLink_A(Channel, LinkID, ReturnString, ReturnStringSize, Flag)
  End Function
  Public Function FindEntityAtCoords_A(ByVal Channel As Integer, ByVal X As Double, ByVal Y As Double) As Integer
    Return FindEntityAtCoords(Channel, X, Y)
  End Function
  Private Function FastLookAPI_Interface_FindEntityAtCoords(ByVal Channel As Integer, ByVal X As Double, ByVal Y As Double) As Integer Implements FastLookAPI_Interface.FindEntityAtCoords
    Return FindEntityAtCoords_A(Channel, X, Y)
  End Function
  Public Function FindFirstLink_A(ByVal Channel As Integer) As Integer
    Return FindFirstLink(Channel)
  End Function
  Private Function FastLookAPI_Interface_FindFirstLink(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.FindFirstLink
    Return FindFirstLink_A(Channel)
  End Function
  ''' <summary>
  ''' The caller's builder is passed through untouched; its Capacity at the time of the call is the
  ''' only size limit.
  ''' </summary>
  Public Function FindFirstTag_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder) As Integer
    Return FindFirstTag(Channel, Tag)
  End Function
  Private Function FastLookAPI_Interface_FindFirstTag(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.FindFirstTag
    Return FindFirstTag_A(Channel, Tag)
  End Function
  Public Function FindFirstTagTypeAndName_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal EntityType As System.Text.StringBuilder, ByVal EntityName As System.Text.StringBuilder) As Integer
    Return FindFirstTagTypeAndName(Channel, Tag, EntityType, EntityName)
  End Function
  Private Function FastLookAPI_Interface_FindFirstTagTypeAndName(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal EntityType As System.Text.StringBuilder, ByVal EntityName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.FindFirstTagTypeAndName
    Return FindFirstTagTypeAndName_A(Channel, Tag, EntityType, EntityName)
  End Function
  Public Function FindNextLink_A(ByVal Channel As Integer) As Integer
    Return FindNextLink(Channel)
  End Function
  Private Function FastLookAPI_Interface_FindNextLink(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.FindNextLink
    Return FindNextLink_A(Channel)
  End Function
  Public Function FindNextTag_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder) As Integer
    Return FindNextTag(Channel, Tag)
  End Function
  Private Function FastLookAPI_Interface_FindNextTag(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.FindNextTag
    Return FindNextTag_A(Channel, Tag)
  End Function
  Public Function FindNextTagTypeAndName_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal EntityType As System.Text.StringBuilder, ByVal EntityName As System.Text.StringBuilder) As Integer
    Return FindNextTagTypeAndName(Channel, Tag, EntityType, EntityName)
  End Function
  Private Function FastLookAPI_Interface_FindNextTagTypeAndName(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal EntityType As System.Text.StringBuilder, ByVal EntityName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.FindNextTagTypeAndName
    Return FindNextTagTypeAndName_A(Channel, Tag, EntityType, EntityName)
  End Function
  Public Function FindPlineAreaByTag_A(ByVal Channel As Integer, ByVal Tag As String) As Integer
    Return FindPlineAreaByTag(Channel, Tag)
  End Function
  Private Function FastLookAPI_Interface_FindPlineAreaByTag(ByVal Channel As Integer, ByVal Tag As String) As Integer Implements FastLookAPI_Interface.FindPlineAreaByTag
    Return FindPlineAreaByTag_A(Channel, Tag)
  End Function
  Public Function FlashRedEntByTag_A(ByVal Channel As Integer, ByVal Tag As String, ByVal Fcolor As Integer, ByVal Bcolor As Integer, ByVal Duration As Integer) As Integer
    Return FlashRedEntByTag(Channel, Tag, Fcolor, Bcolor, Duration)
  End Function
  Private Function FastLookAPI_Interface_FlashRedEntByTag(ByVal Channel As Integer, ByVal Tag As String, ByVal Fcolor As Integer, ByVal Bcolor As Integer, ByVal Duration As Integer) As Integer Implements FastLookAPI_Interface.FlashRedEntByTag
    Return FlashRedEntByTag_A(Channel, Tag, Fcolor, Bcolor, Duration)
  End Function
  Public Function FLColorTest_A(ByVal hWhdParent As IntPtr) As Integer
    Return FLColorTest(hWhdParent)
  End Function
  Private Function FastLookAPI_Interface_FLColorTest(ByVal hWhdParent As IntPtr) As Integer Implements FastLookAPI_Interface.FLColorTest
    Return FLColorTest_A(hWhdParent)
  End Function
  Public Function FLDrawBlock_A(ByVal Channel As Integer, ByVal BlockName As String) As Integer
    Return FLDrawBlock(Channel, BlockName)
  End Function
  Private Function FastLookAPI_Interface_FLDrawBlock(ByVal Channel As Integer, ByVal BlockName As String) As Integer Implements FastLookAPI_Interface.FLDrawBlock
    Return FLDrawBlock_A(Channel, BlockName)
  End Function
  Public Function FLEngineVersion_A(ByVal FullVersion As System.Text.StringBuilder) As Integer
    Return FLEngineVersion(FullVersion)
  End Function
  Private Function FastLookAPI_Interface_FLEngineVersion(ByVal FullVersion As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.FLEngineVersion
    Return FLEngineVersion_A(FullVersion)
  End Function
  Public Function FLFreeResources_A() As Integer
    Return FLFreeResources()
  End Function
  Private Function FastLookAPI_Interface_FLFreeResources() As Integer Implements FastLookAPI_Interface.FLFreeResources
    Return FLFreeResources_A()
  End Function
  ''' <summary>
  ''' The same builders are passed in, so text they already hold reaches the native side and any
  ''' text written back replaces it.
  ''' </summary>
  Public Function FLLogin_A(ByVal UserName As System.Text.StringBuilder, ByVal Password As System.Text.StringBuilder, ByVal UseDialog As Integer) As Integer
    Return FLLogin(UserName, Password, UseDialog)
  End Function
  Private Function FastLookAPI_Interface_FLLogin(ByVal UserName As System.Text.StringBuilder, ByVal Password As System.Text.StringBuilder, ByVal UseDialog As Integer) As Integer Implements FastLookAPI_Interface.FLLogin
    Return FLLogin_A(UserName, Password, UseDialog)
  End Function
  Public Function FLSetCursor_A(ByVal Channel As Integer, ByVal CursorIndex As Integer, ByVal CursorFile As String) As Integer
    Return FLSetCursor(Channel, CursorIndex, CursorFile)
  End Function
  Private Function FastLookAPI_Interface_FLSetCursor(ByVal Channel As Integer, ByVal CursorIndex As Integer, ByVal CursorFile As String) As Integer Implements FastLookAPI_Interface.FLSetCursor
    Return FLSetCursor_A(Channel, CursorIndex, CursorFile)
  End Function
  Public Function FLSetDebugLoggingMode_A(ByVal BitSwitch As Integer) As Integer
    Return FLSetDebugLoggingMode(BitSwitch)
  End Function
  Private Function FastLookAPI_Interface_FLSetDebugLoggingMode(ByVal BitSwitch As Integer) As Integer Implements FastLookAPI_Interface.FLSetDebugLoggingMode
    Return FLSetDebugLoggingMode_A(BitSwitch)
  End Function
  Public Function FLSetDialogControlColors_A(ByVal Type As Integer, ByVal SubType As Integer, ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Integer
    Return FLSetDialogControlColors(Type, SubType, Red, Green, Blue)
  End Function
  Private Function FastLookAPI_Interface_FLSetDialogControlColors(ByVal Type As Integer, ByVal SubType As Integer, ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Integer Implements FastLookAPI_Interface.FLSetDialogControlColors
    Return FLSetDialogControlColors_A(Type, SubType, Red, Green, Blue)
  End Function
  Public Function GetClickCoordStr_A(ByVal Channel As Integer, ByVal Button As Integer, ByVal Units As Integer, ByVal Xposition As System.Text.StringBuilder, ByVal Yposition As System.Text.StringBuilder) As Integer
    Return GetClickCoordStr(Channel, Button, Units, Xposition, Yposition)
  End Function
  Private Function FastLookAPI_Interface_GetClickCoordStr(ByVal Channel As Integer, ByVal Button As Integer, ByVal Units As Integer, ByVal Xposition As System.Text.StringBuilder, ByVal Yposition As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetClickCoordStr
    Return GetClickCoordStr_A(Channel, Button, Units, Xposition, Yposition)
  End Function
  Public Function GetColorInfo_A(ByVal ColorNum As Integer, ByVal RGBVal As System.Text.StringBuilder, ByVal ColorName As System.Text.StringBuilder) As Integer
    Return GetColorInfo(ColorNum, RGBVal, ColorName)
  End Function
  Private Function FastLookAPI_Interface_GetColorInfo(ByVal ColorNum As Integer, ByVal RGBVal As System.Text.StringBuilder, ByVal ColorName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetColorInfo
    Return GetColorInfo_A(ColorNum, RGBVal, ColorName)
  End Function
  ''' <summary>
  ''' CInt on an IntPtr uses its explicit conversion to a 32-bit integer, which throws
  ''' OverflowException in a 64-bit process when the handle value does not fit in 32 bits.
  ''' </summary>
  Public Function GetColorPaletteIndex_A(ByVal hwndParent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef ColorNum As Integer, ByVal RGBstr As System.Text.StringBuilder, ByVal ColorName As System.Text.StringBuilder) As Integer
    ' ColorNum is ByRef, so the index the native side writes ends up in the caller's variable.
    Return GetColorPaletteIndex(CInt(hwndParent), x, y, ColorNum, RGBstr, ColorName)
  End Function
  Private Function FastLookAPI_Interface_GetColorPaletteIndex(ByVal hwndParent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef ColorNum As Integer, ByVal RGBstr As System.Text.StringBuilder, ByVal ColorName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetColorPaletteIndex
    Return GetColorPaletteIndex_A(hwndParent, x, y, ColorNum, RGBstr, ColorName)
  End Function
  Public Function GetCurrentLayoutName_A(ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer
    Return GetCurrentLayoutName(Channel, LayoutName)
  End Function
  Private Function FastLookAPI_Interface_GetCurrentLayoutName(ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetCurrentLayoutName
    Return GetCurrentLayoutName_A(Channel, LayoutName)
  End Function
  ''' <summary>
  ''' All four coordinates are ByRef through both layers, so results land in the variables the first
  ''' caller supplied.
  ''' </summary>
  Public Function GetDrawingExtents_A(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Return GetDrawingExtents(Channel, X1, Y1, X2, Y2)
  End Function
  Private Function FastLookAPI_Interface_GetDrawingExtents(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer Implements FastLookAPI_Interface.GetDrawingExtents
    Return GetDrawingExtents_A(Channel, X1, Y1, X2, Y2)
  End Function
  Public Function GetDrawingExtentsStr_A(ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer
    Return GetDrawingExtentsStr(Channel, X1, Y1, X2, Y2)
  End Function
  Private Function FastLookAPI_Interface_GetDrawingExtentsStr(ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDrawingExtentsStr
    Return GetDrawingExtentsStr_A(Channel, X1, Y1, X2, Y2)
  End Function
  Public Function GetDrawingWindowRectStr_A(ByVal Channel As Integer, ByVal Left As System.Text.StringBuilder, ByVal Top As System.Text.StringBuilder, ByVal Right As System.Text.StringBuilder, ByVal Bottom As System.Text.StringBuilder) As Integer
    Return GetDrawingWindowRectStr(Channel, Left, Top, Right, Bottom)
  End Function
  Private Function FastLookAPI_Interface_GetDrawingWindowRectStr(ByVal Channel As Integer, ByVal Left As System.Text.StringBuilder, ByVal Top As System.Text.StringBuilder, ByVal Right As System.Text.StringBuilder, ByVal Bottom As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDrawingWindowRectStr
    Return GetDrawingWindowRectStr_A(Channel, Left, Top, Right, Bottom)
  End Function
  Public Function GetDroppedFile_A(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
    Return GetDroppedFile(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_GetDroppedFile(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDroppedFile
    Return GetDroppedFile_A(Channel, FileName)
  End Function
  ''' <summary>
  ''' hBitmap is ByRef at both layers, so the handle written natively reaches the caller, who must
  ''' arrange its release.
  ''' </summary>
  Public Function GetDwgBitMap_A(ByVal Channel As Integer, ByRef hBitmap As IntPtr) As Integer
    Return GetDwgBitMap(Channel, hBitmap)
  End Function
  Private Function FastLookAPI_Interface_GetDwgBitMap(ByVal Channel As Integer, ByRef hBitmap As IntPtr) As Integer Implements FastLookAPI_Interface.GetDwgBitMap
    Return GetDwgBitMap_A(Channel, hBitmap)
  End Function
  Public Function GetDwgCreateDate_A(ByVal Channel As Integer, ByVal CreateDate As System.Text.StringBuilder, ByVal CreateTime As System.Text.StringBuilder) As Integer
    Return GetDwgCreateDate(Channel, CreateDate, CreateTime)
  End Function
  Private Function FastLookAPI_Interface_GetDwgCreateDate(ByVal Channel As Integer, ByVal CreateDate As System.Text.StringBuilder, ByVal CreateTime As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgCreateDate
    Return GetDwgCreateDate_A(Channel, CreateDate, CreateTime)
  End Function
  Public Function GetDwgEditTime_A(ByVal Channel As Integer, ByVal EditTime As System.Text.StringBuilder) As Integer
    Return GetDwgEditTime(Channel, EditTime)
  End Function
  Private Function FastLookAPI_Interface_GetDwgEditTime(ByVal Channel As Integer, ByVal EditTime As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgEditTime
    Return GetDwgEditTime_A(Channel, EditTime)
  End Function
  Public Function GetDwgElapsedTimer_A(ByVal Channel As Integer, ByVal ElapsedTime As System.Text.StringBuilder) As Integer
    Return GetDwgElapsedTimer(Channel, ElapsedTime)
  End Function
  Private Function FastLookAPI_Interface_GetDwgElapsedTimer(ByVal Channel As Integer, ByVal ElapsedTime As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgElapsedTimer
    Return GetDwgElapsedTimer_A(Channel, ElapsedTime)
  End Function
  Public Function GetDwgName_A(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
    Return GetDwgName(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_GetDwgName(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgName
    Return GetDwgName_A(Channel, FileName)
  End Function
  ''' <summary>
  ''' The returned IntPtr is passed back untouched; no check for IntPtr.Zero is made.
  ''' </summary>
  Public Function GetDwgThumbNail_A(ByVal DrawingFileName As String, ByVal BitmapFileName As String) As IntPtr
    Return GetDwgThumbNail(DrawingFileName, BitmapFileName)
  End Function
  Private Function FastLookAPI_Interface_GetDwgThumbNail(ByVal DrawingFileName As String, ByVal BitmapFileName As String) As IntPtr Implements FastLookAPI_Interface.GetDwgThumbNail
    Return GetDwgThumbNail_A(DrawingFileName, BitmapFileName)
  End Function
  Public Function GetDwgUpdateDate_A(ByVal Channel As Integer, ByVal UpdateDate As System.Text.StringBuilder, ByVal UpdateTime As System.Text.StringBuilder) As Integer
    Return GetDwgUpdateDate(Channel, UpdateDate, UpdateTime)
  End Function
  Private Function FastLookAPI_Interface_GetDwgUpdateDate(ByVal Channel As Integer, ByVal UpdateDate As System.Text.StringBuilder, ByVal UpdateTime As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgUpdateDate
    Return GetDwgUpdateDate_A(Channel, UpdateDate, UpdateTime)
  End Function
  Public Function GetEntityDataByTag_A(ByVal Channel As Integer, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetEntityDataByTag(Channel, Tag, Value)
  End Function
  Private Function FastLookAPI_Interface_GetEntityDataByTag(ByVal Channel As Integer, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetEntityDataByTag
    Return GetEntityDataByTag_A(Channel, Tag, Value)
  End Function
  Public Function GetEntityInfoByTag_A(ByVal Channel As Integer, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetEntityInfoByTag(Channel, Tag, Value)
  End Function
  Private Function FastLookAPI_Interface_GetEntityInfoByTag(ByVal Channel As Integer, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetEntityInfoByTag
    Return GetEntityInfoByTag_A(Channel, Tag, Value)
  End Function
  Public Function GetFastLookINIEntry_A(ByVal Tag As String, ByVal Value As System.Text.StringBuilder, ByVal DefaultStr As String, ByVal Section As String, ByVal Path As String, ByVal GetFromINI As Integer) As Integer
    Return GetFastLookINIEntry(Tag, Value, DefaultStr, Section, Path, GetFromINI)
  End Function
  Private Function FastLookAPI_Interface_GetFastLookINIEntry(ByVal Tag As String, ByVal Value As System.Text.StringBuilder, ByVal DefaultStr As String, ByVal Section As String, ByVal Path As String, ByVal GetFromINI As Integer) As Integer Implements FastLookAPI_Interface.GetFastLookINIEntry
    Return GetFastLookINIEntry_A(Tag, Value, DefaultStr, Section, Path, GetFromINI)
  End Function
  Public Function GetFirstBlockInsert_A(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
    Return GetFirstBlockInsert(Channel, BlockName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstBlockInsert(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstBlockInsert
    Return GetFirstBlockInsert_A(Channel, BlockName)
  End Function
  Public Function GetFirstBlockName_A(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
    Return GetFirstBlockName(Channel, BlockName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstBlockName(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstBlockName
    Return GetFirstBlockName_A(Channel, BlockName)
  End Function
  Public Function GetFirstDroppedFile_A(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
    Return GetFirstDroppedFile(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstDroppedFile(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstDroppedFile
    Return GetFirstDroppedFile_A(Channel, FileName)
  End Function
  Public Function GetFirstEntity_A(ByVal Channel As Integer, ByVal EntityType As String, ByVal LayoutList As String) As Integer
    Return GetFirstEntity(Channel, EntityType, LayoutList)
  End Function
  Private Function FastLookAPI_Interface_GetFirstEntity(ByVal Channel As Integer, ByVal EntityType As String, ByVal LayoutList As String) As Integer Implements FastLookAPI_Interface.GetFirstEntity
    Return GetFirstEntity_A(Channel, EntityType, LayoutList)
  End Function
  Public Function GetFirstEntityData_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetFirstEntityData(Channel, Tag, Value)
  End Function
  Private Function FastLookAPI_Interface_GetFirstEntityData(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstEntityData
    Return GetFirstEntityData_A(Channel, Tag, Value)
  End Function
  Public Function GetFirstEntityInfo_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetFirstEntityInfo(Channel, Tag, Value)
  End Function
  Private Function FastLookAPI_Interface_GetFirstEntityInfo(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstEntityInfo
    Return GetFirstEntityInfo_A(Channel, Tag, Value)
  End Function
  ''' <summary>
  ''' Its interface implementation sits after the GetFirstLayerConfigName pair; member order has no
  ''' effect on binding in Visual Basic.
  ''' </summary>
  Public Function GetFirstEntityInRect_A(ByVal Channel As Integer, ByVal EntityType As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Mode As Integer) As Integer
    Return GetFirstEntityInRect(Channel, EntityType, X1, Y1, X2, Y2, Mode)
  End Function
  Public Function GetFirstLayerConfigName_A(ByVal Channel As Integer, ByVal LayerConfigName As System.Text.StringBuilder) As Integer
    Return GetFirstLayerConfigName(Channel, LayerConfigName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstLayerConfigName(ByVal Channel As Integer, ByVal LayerConfigName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLayerConfigName
    Return GetFirstLayerConfigName_A(Channel, LayerConfigName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstEntityInRect(ByVal Channel As Integer, ByVal EntityType As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Mode As Integer) As Integer Implements FastLookAPI_Interface.GetFirstEntityInRect
    Return GetFirstEntityInRect_A(Channel, EntityType, X1, Y1, X2, Y2, Mode)
  End Function
  Public Function GetFirstLayerName_A(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
    Return GetFirstLayerName(Channel, LayerName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstLayerName(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLayerName
    Return GetFirstLayerName_A(Channel, LayerName)
  End Function
  Public Function GetFirstLayoutName_A(ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer
    Return GetFirstLayoutName(Channel, LayoutName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstLayoutName(ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLayoutName
    Return GetFirstLayoutName_A(Channel, LayoutName)
  End Function
  Public Function GetFirstLinkSymbolName_A(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
    Return GetFirstLinkSymbolName(Channel, SymbolName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstLinkSymbolName(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLinkSymbolName
    Return GetFirstLinkSymbolName_A(Channel, SymbolName)
  End Function
  ''' <summary>
  ''' NumFields is ByRef through both layers, so a count written natively reaches the caller's
  ''' variable.
  ''' </summary>
  Public Function GetFirstObjectDataField_A(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
    Return GetFirstObjectDataField(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
  End Function
  Private Function FastLookAPI_Interface_GetFirstObjectDataField(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstObjectDataField
    Return GetFirstObjectDataField_A(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
  End Function
  Public Function GetFirstObjectDataTableField_A(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal DefaultValue As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
    Return GetFirstObjectDataTableField(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
  End Function
  Private Function FastLookAPI_Interface_GetFirstObjectDataTableField(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal DefaultValue As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstObjectDataTableField
    Return GetFirstObjectDataTableField_A(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
  End Function
  Public Function GetFirstRasterReference_A(ByVal Channel As Integer, ByVal FileName As String, ByVal RasterFileName As System.Text.StringBuilder) As Integer
    Return GetFirstRasterReference(Channel, FileName, RasterFileName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstRasterReference(ByVal Channel As Integer, ByVal FileName As String, ByVal RasterFileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRasterReference
    Return GetFirstRasterReference_A(Channel, FileName, RasterFileName)
  End Function
  Public Function GetFirstRedFontStyleName_A(ByVal Channel As Integer, ByVal FontStyleName As System.Text.StringBuilder) As Integer
    Return GetFirstRedFontStyleName(Channel, FontStyleName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstRedFontStyleName(ByVal Channel As Integer, ByVal FontStyleName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedFontStyleName
    Return GetFirstRedFontStyleName_A(Channel, FontStyleName)
  End Function
  Public Function GetFirstRedLayerName_A(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
    Return GetFirstRedLayerName(Channel, LayerName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstRedLayerName(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedLayerName
    Return GetFirstRedLayerName_A(Channel, LayerName)
  End Function
  Public Function GetFirstRedlineReference_A(ByVal Channel As Integer, ByVal RedlineFileName As String, ByVal ReferenceFileName As System.Text.StringBuilder) As Integer
    Return GetFirstRedlineReference(Channel, RedlineFileName, ReferenceFileName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstRedlineReference(ByVal Channel As Integer, ByVal RedlineFileName As String, ByVal ReferenceFileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedlineReference
    Return GetFirstRedlineReference_A(Channel, RedlineFileName, ReferenceFileName)
  End Function
  Public Function GetFirstRedLineStyleName_A(ByVal Channel As Integer, ByVal LineStyleName As System.Text.StringBuilder) As Integer
    Return GetFirstRedLineStyleName(Channel, LineStyleName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstRedLineStyleName(ByVal Channel As Integer, ByVal LineStyleName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedLineStyleName
    Return GetFirstRedLineStyleName_A(Channel, LineStyleName)
  End Function
  Public Function GetFirstRedSymbolName_A(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
    Return GetFirstRedSymbolName(Channel, SymbolName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstRedSymbolName(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedSymbolName
    Return GetFirstRedSymbolName_A(Channel, SymbolName)
  End Function
  Public Function GetFirstSelEntity_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Reserved As Integer) As Integer
    Return GetFirstSelEntity(Channel, Tag, Reserved)
  End Function
  Private Function FastLookAPI_Interface_GetFirstSelEntity(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Reserved As Integer) As Integer Implements FastLookAPI_Interface.GetFirstSelEntity
    Return GetFirstSelEntity_A(Channel, Tag, Reserved)
  End Function
  Public Function GetFirstTextEntity_A(ByVal Channel As Integer) As Integer
    Return GetFirstTextEntity(Channel)
  End Function
  Private Function FastLookAPI_Interface_GetFirstTextEntity(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.GetFirstTextEntity
    Return GetFirstTextEntity_A(Channel)
  End Function
  Public Function GetFirstViewName_A(ByVal Channel As Integer, ByVal ViewName As System.Text.StringBuilder) As Integer
    Return GetFirstViewName(Channel, ViewName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstViewName(ByVal Channel As Integer, ByVal ViewName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstViewName
    Return GetFirstViewName_A(Channel, ViewName)
  End Function
  Public Function GetFirstXrefBlock_A(ByVal Channel As Integer, ByVal FileName As String, ByVal BlockName As System.Text.StringBuilder) As Integer
    Return GetFirstXrefBlock(Channel, FileName, BlockName)
  End Function
  Private Function FastLookAPI_Interface_GetFirstXrefBlock(ByVal Channel As Integer, ByVal FileName As String, ByVal BlockName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstXrefBlock
    Return GetFirstXrefBlock_A(Channel, FileName, BlockName)
  End Function
  ''' <summary>
  ''' Flag is ByRef, so the native value reaches the caller; StringVal must already have enough
  ''' Capacity.
  ''' </summary>
  Public Function GetFLConfig_A(ByVal Channel As Integer, ByVal Index As Integer, ByRef Flag As Integer, ByVal StringVal As System.Text.StringBuilder) As Integer
    Return GetFLConfig(Channel, Index, Flag, StringVal)
  End Function
  Private Function FastLookAPI_Interface_GetFLConfig(ByVal Channel As Integer, ByVal Index As Integer, ByRef Flag As Integer, ByVal StringVal As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetFLConfig
    Return GetFLConfig_A(Channel, Index, Flag, StringVal)
  End Function
  ''' <summary>
  ''' Calls the same export as GetFLConfig_A, but the last argument is an integer, so no buffer is
  ''' involved.
  ''' </summary>
  Public Function GetFLConfigNull_A(ByVal Channel As Integer, ByVal IndexNo As Integer, ByRef FlagNo As Integer, ByVal StrVal As Integer) As Integer
    Return GetFLConfigNull(Channel, IndexNo, FlagNo, StrVal)
  End Function
  Private Function FastLookAPI_Interface_GetFLConfigNull(ByVal Channel As Integer, ByVal IndexNo As Integer, ByRef FlagNo As Integer, ByVal StrVal As Integer) As Integer Implements FastLookAPI_Interface.GetFLConfigNull
    Return GetFLConfigNull_A(Channel, IndexNo, FlagNo, StrVal)
  End Function
  ''' <summary>
  ''' Both arguments are plain integers and the status comes back unchanged.
  ''' </summary>
  Public Function GetFLStatus_A(ByVal Channel As Integer, ByVal Tag As Integer) As Integer
    Return GetFLStatus(Channel, Tag)
  End Function
  Private Function FastLookAPI_Interface_GetFLStatus(ByVal Channel As Integer, ByVal Tag As Integer) As Integer Implements FastLookAPI_Interface.GetFLStatus
    Return GetFLStatus_A(Channel, Tag)
  End Function
  Public Function GetLayerAttributes_A(ByVal Channel As Integer, ByVal LayerName As String, ByVal Attrib As Integer) As Integer
    Return GetLayerAttributes(Channel, LayerName, Attrib)
  End Function
  Private Function FastLookAPI_Interface_GetLayerAttributes(ByVal Channel As Integer, ByVal LayerName As String, ByVal Attrib As Integer) As Integer Implements FastLookAPI_Interface.GetLayerAttributes
    Return GetLayerAttributes_A(Channel, LayerName, Attrib)
  End Function
  Public Function GetLinkData_A(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As System.Text.StringBuilder) As Integer
    Return GetLinkData(Channel, LinkHandle, DataType, DataString)
  End Function
  Private Function FastLookAPI_Interface_GetLinkData(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetLinkData
    Return GetLinkData_A(Channel, LinkHandle, DataType, DataString)
  End Function
  Public Function GetLinkHandle_A(ByVal Channel As Integer) As Integer
    Return GetLinkHandle(Channel)
  End Function
  Private Function FastLookAPI_Interface_GetLinkHandle(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.GetLinkHandle
    Return GetLinkHandle_A(Channel)
  End Function
  Public Function GetLinkString_A(ByVal Channel As Integer, ByVal LinkString As System.Text.StringBuilder) As Integer
    Return GetLinkString(Channel, LinkString)
  End Function
  Private Function FastLookAPI_Interface_GetLinkString(ByVal Channel As Integer, ByVal LinkString As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetLinkString
    Return GetLinkString_A(Channel, LinkString)
  End Function
  ''' <summary>
  ''' The bitmap handle comes back through hBitmap, not through the return value, which is the
  ''' native status.
  ''' </summary>
  Public Function GetLinkSymbolBitmap_A(ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorIndexOrRGB As String, ByVal ForeColorIndexOrRGB As String, ByRef hBitmap As IntPtr) As Integer
    Return GetLinkSymbolBitmap(Channel, SymbolName, Width, Height, BackColorIndexOrRGB, ForeColorIndexOrRGB, hBitmap)
  End Function
  Private Function FastLookAPI_Interface_GetLinkSymbolBitmap(ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorIndexOrRGB As String, ByVal ForeColorIndexOrRGB As String, ByRef hBitmap As IntPtr) As Integer Implements FastLookAPI_Interface.GetLinkSymbolBitmap
    Return GetLinkSymbolBitmap_A(Channel, SymbolName, Width, Height, BackColorIndexOrRGB, ForeColorIndexOrRGB, hBitmap)
  End Function
  ''' <summary>
  ''' Width and Height are ByRef at both layers, so the native values reach the original caller.
  ''' </summary>
  Public Function GetLinkSymbolSize_A(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
    Return GetLinkSymbolSize(Channel, SymbolName, SymbolFile, Width, Height)
  End Function
  Private Function FastLookAPI_Interface_GetLinkSymbolSize(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer Implements FastLookAPI_Interface.GetLinkSymbolSize
    Return GetLinkSymbolSize_A(Channel, SymbolName, SymbolFile, Width, Height)
  End Function
  Public Function GetLinkSymbolSizeStr_A(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal SizeStr As System.Text.StringBuilder) As Integer
    Return GetLinkSymbolSizeStr(Channel, SymbolName, SymbolFile, SizeStr)
  End Function
  Private Function FastLookAPI_Interface_GetLinkSymbolSizeStr(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal SizeStr As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetLinkSymbolSizeStr
    Return GetLinkSymbolSizeStr_A(Channel, SymbolName, SymbolFile, SizeStr)
  End Function
  Public Function GetMasterRedlineFileName_A(ByVal Channel As Integer, ByVal OriginalFileName As String, ByVal MasterFileName As System.Text.StringBuilder) As Integer
    Return GetMasterRedlineFileName(Channel, OriginalFileName, MasterFileName)
  End Function
  Private Function FastLookAPI_Interface_GetMasterRedlineFileName(ByVal Channel As Integer, ByVal OriginalFileName As String, ByVal MasterFileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetMasterRedlineFileName
    Return GetMasterRedlineFileName_A(Channel, OriginalFileName, MasterFileName)
  End Function
  Public Function GetMeasure_A(ByVal Channel As Integer, ByVal Measurement As System.Text.StringBuilder) As Integer
    Return GetMeasure(Channel, Measurement)
  End Function
  Private Function FastLookAPI_Interface_GetMeasure(ByVal Channel As Integer, ByVal Measurement As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetMeasure
    Return GetMeasure_A(Channel, Measurement)
  End Function
  Public Function GetMultiplier_A(ByVal Channel As Integer, ByVal Tag As Integer, ByVal Mutiplier As System.Text.StringBuilder) As Integer
    Return GetMultiplier(Channel, Tag, Mutiplier)
  End Function
  Private Function FastLookAPI_Interface_GetMultiplier(ByVal Channel As Integer, ByVal Tag As Integer, ByVal Mutiplier As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetMultiplier
    Return GetMultiplier_A(Channel, Tag, Mutiplier)
  End Function
  Public Function GetNamedViewInfoByTag_A(ByVal Channel As Integer, ByVal ViewName As String, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetNamedViewInfoByTag(Channel, ViewName, Tag, Value)
  End Function
  Private Function FastLookAPI_Interface_GetNamedViewInfoByTag(ByVal Channel As Integer, ByVal ViewName As String, ByVal Tag As String, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNamedViewInfoByTag
    Return GetNamedViewInfoByTag_A(Channel, ViewName, Tag, Value)
  End Function
  Public Function GetNextBlockInsert_A(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
    Return GetNextBlockInsert(Channel, BlockName)
  End Function
  Private Function FastLookAPI_Interface_GetNextBlockInsert(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextBlockInsert
    Return GetNextBlockInsert_A(Channel, BlockName)
  End Function
  Public Function GetNextBlockName_A(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
    Return GetNextBlockName(Channel, BlockName)
  End Function
  Private Function FastLookAPI_Interface_GetNextBlockName(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextBlockName
    Return GetNextBlockName_A(Channel, BlockName)
  End Function
  Public Function GetNextDroppedFile_A(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer
    Return GetNextDroppedFile(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_GetNextDroppedFile(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextDroppedFile
    Return GetNextDroppedFile_A(Channel, FileName)
  End Function
  Public Function GetNextEntity_A(ByVal Channel As Integer) As Integer
    Return GetNextEntity(Channel)
  End Function
  Private Function FastLookAPI_Interface_GetNextEntity(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNextEntity
    Return GetNextEntity_A(Channel)
  End Function
  Public Function GetNextEntityData_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetNextEntityData(Channel, Tag, Value)
  End Function
  Private Function FastLookAPI_Interface_GetNextEntityData(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextEntityData
    Return GetNextEntityData_A(Channel, Tag, Value)
  End Function
  Public Function GetNextEntityInfo_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetNextEntityInfo(Channel, Tag, Value)
  End Function
  Private Function FastLookAPI_Interface_GetNextEntityInfo(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextEntityInfo
    Return GetNextEntityInfo_A(Channel, Tag, Value)
  End Function
  Public Function GetNextEntityInRect_A(ByVal Channel As Integer) As Integer
    Return GetNextEntityInRect(Channel)
  End Function
  Private Function FastLookAPI_Interface_GetNextEntityInRect(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNextEntityInRect
    Return GetNextEntityInRect_A(Channel)
  End Function
  Public Function GetNextLayerConfigName_A(ByVal Channel As Integer, ByVal LayerConfigName As System.Text.StringBuilder) As Integer
    Return GetNextLayerConfigName(Channel, LayerConfigName)
  End Function
  Private Function FastLookAPI_Interface_GetNextLayerConfigName(ByVal Channel As Integer, ByVal LayerConfigName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLayerConfigName
    Return GetNextLayerConfigName_A(Channel, LayerConfigName)
  End Function
  Public Function GetNextLayerName_A(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
    Return GetNextLayerName(Channel, LayerName)
  End Function
  Private Function FastLookAPI_Interface_GetNextLayerName(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLayerName
    Return GetNextLayerName_A(Channel, LayerName)
  End Function
  Public Function GetNextLayoutName_A(ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer
    Return GetNextLayoutName(Channel, LayoutName)
  End Function
  Private Function FastLookAPI_Interface_GetNextLayoutName(ByVal Channel As Integer, ByVal LayoutName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLayoutName
    Return GetNextLayoutName_A(Channel, LayoutName)
  End Function
  Public Function GetNextLinkSymbolName_A(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
    Return GetNextLinkSymbolName(Channel, SymbolName)
  End Function
  Private Function FastLookAPI_Interface_GetNextLinkSymbolName(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLinkSymbolName
    Return GetNextLinkSymbolName_A(Channel, SymbolName)
  End Function
  Public Function GetNextObjectDataField_A(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
    Return GetNextObjectDataField(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
  End Function
  Private Function FastLookAPI_Interface_GetNextObjectDataField(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal Value As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextObjectDataField
    Return GetNextObjectDataField_A(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
  End Function
  Public Function GetNextObjectDataTableField_A(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal DefaultValue As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer
    Return GetNextObjectDataTableField(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
  End Function
  Private Function FastLookAPI_Interface_GetNextObjectDataTableField(ByVal Channel As Integer, ByVal TableName As System.Text.StringBuilder, ByRef NumFields As Integer, ByVal FieldName As System.Text.StringBuilder, ByVal FieldDescription As System.Text.StringBuilder, ByVal DefaultValue As System.Text.StringBuilder, ByVal FieldType As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextObjectDataTableField
    Return GetNextObjectDataTableField_A(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
  End Function
  Public Function GetNextRasterReference_A(ByVal Channel As Integer, ByVal RasterFileName As System.Text.StringBuilder) As Integer
    Return GetNextRasterReference(Channel, RasterFileName)
  End Function
  Private Function FastLookAPI_Interface_GetNextRasterReference(ByVal Channel As Integer, ByVal RasterFileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRasterReference
    Return GetNextRasterReference_A(Channel, RasterFileName)
  End Function
  Public Function GetNextRedFontStyleName_A(ByVal Channel As Integer, ByVal FontStyleName As System.Text.StringBuilder) As Integer
    Return GetNextRedFontStyleName(Channel, FontStyleName)
  End Function
  Private Function FastLookAPI_Interface_GetNextRedFontStyleName(ByVal Channel As Integer, ByVal FontStyleName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedFontStyleName
    Return GetNextRedFontStyleName_A(Channel, FontStyleName)
  End Function
  Public Function GetNextRedLayerName_A(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer
    Return GetNextRedLayerName(Channel, LayerName)
  End Function
  Private Function FastLookAPI_Interface_GetNextRedLayerName(ByVal Channel As Integer, ByVal LayerName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedLayerName
    Return GetNextRedLayerName_A(Channel, LayerName)
  End Function
  Public Function GetNextRedlineReference_A(ByVal Channel As Integer, ByVal ReferenceFileName As System.Text.StringBuilder) As Integer
    Return GetNextRedlineReference(Channel, ReferenceFileName)
  End Function
  Private Function FastLookAPI_Interface_GetNextRedlineReference(ByVal Channel As Integer, ByVal ReferenceFileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedlineReference
    Return GetNextRedlineReference_A(Channel, ReferenceFileName)
  End Function
  Public Function GetNextRedLineStyleName_A(ByVal Channel As Integer, ByVal LineStyleName As System.Text.StringBuilder) As Integer
    Return GetNextRedLineStyleName(Channel, LineStyleName)
  End Function
  Private Function FastLookAPI_Interface_GetNextRedLineStyleName(ByVal Channel As Integer, ByVal LineStyleName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedLineStyleName
    Return GetNextRedLineStyleName_A(Channel, LineStyleName)
  End Function
  Public Function GetNextRedSymbolName_A(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer
    Return GetNextRedSymbolName(Channel, SymbolName)
  End Function
  Private Function FastLookAPI_Interface_GetNextRedSymbolName(ByVal Channel As Integer, ByVal SymbolName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedSymbolName
    Return GetNextRedSymbolName_A(Channel, SymbolName)
  End Function
  Public Function GetNextSelEntity_A(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Reserved As Integer) As Integer
    Return GetNextSelEntity(Channel, Tag, Reserved)
  End Function
  Private Function FastLookAPI_Interface_GetNextSelEntity(ByVal Channel As Integer, ByVal Tag As System.Text.StringBuilder, ByVal Reserved As Integer) As Integer Implements FastLookAPI_Interface.GetNextSelEntity
    Return GetNextSelEntity_A(Channel, Tag, Reserved)
  End Function
  Public Function GetNextTextEntity_A(ByVal Channel As Integer) As Integer
    Return GetNextTextEntity(Channel)
  End Function
  Private Function FastLookAPI_Interface_GetNextTextEntity(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNextTextEntity
    Return GetNextTextEntity_A(Channel)
  End Function
  Public Function GetNextViewName_A(ByVal Channel As Integer, ByVal ViewName As System.Text.StringBuilder) As Integer
    Return GetNextViewName(Channel, ViewName)
  End Function
  Private Function FastLookAPI_Interface_GetNextViewName(ByVal Channel As Integer, ByVal ViewName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextViewName
    Return GetNextViewName_A(Channel, ViewName)
  End Function
  Public Function GetNextXrefBlock_A(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer
    Return GetNextXrefBlock(Channel, BlockName)
  End Function
  Private Function FastLookAPI_Interface_GetNextXrefBlock(ByVal Channel As Integer, ByVal BlockName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextXrefBlock
    Return GetNextXrefBlock_A(Channel, BlockName)
  End Function
  Public Function GetNumberOfPages_A(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Return GetNumberOfPages(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_GetNumberOfPages(ByVal Channel As Integer, ByVal FileName As String) As Integer Implements FastLookAPI_Interface.GetNumberOfPages
    Return GetNumberOfPages_A(Channel, FileName)
  End Function
  Public Function GetNumSelectedEntities_A(ByVal Channel As Integer) As Integer
    Return GetNumSelectedEntities(Channel)
  End Function
  Private Function FastLookAPI_Interface_GetNumSelectedEntities(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNumSelectedEntities
    Return GetNumSelectedEntities_A(Channel)
  End Function
  ''' <summary>
  ''' The Double result is returned without rounding, the only Double return among these wrappers.
  ''' </summary>
  Public Function GetPolygonAreaByHandle_A(ByVal Channel As Integer, ByVal Handle As String) As Double
    Return GetPolygonAreaByHandle(Channel, Handle)
  End Function
  Private Function FastLookAPI_Interface_GetPolygonAreaByHandle(ByVal Channel As Integer, ByVal Handle As String) As Double Implements FastLookAPI_Interface.GetPolygonAreaByHandle
    Return GetPolygonAreaByHandle_A(Channel, Handle)
  End Function
  Public Function GetPrinterProperty_A(ByVal OptionIndex As Integer, ByVal Value As System.Text.StringBuilder) As Integer
    Return GetPrinterProperty(OptionIndex, Value)
  End Function
  Private Function FastLookAPI_Interface_GetPrinterProperty(ByVal OptionIndex As Integer, ByVal Value As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetPrinterProperty
    Return GetPrinterProperty_A(OptionIndex, Value)
  End Function
  ''' <summary>
  ''' Same ByRef forwarding as GetDrawingExtents_A.
  ''' </summary>
  Public Function GetRectCoords_A(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Return GetRectCoords(Channel, X1, Y1, X2, Y2)
  End Function
  Private Function FastLookAPI_Interface_GetRectCoords(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer Implements FastLookAPI_Interface.GetRectCoords
    Return GetRectCoords_A(Channel, X1, Y1, X2, Y2)
  End Function
  Public Function GetRectCoordsStr_A(ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer
    Return GetRectCoordsStr(Channel, X1, Y1, X2, Y2)
  End Function
  Private Function FastLookAPI_Interface_GetRectCoordsStr(ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetRectCoordsStr
    Return GetRectCoordsStr_A(Channel, X1, Y1, X2, Y2)
  End Function
  Public Function GetRedEntityProperties_A(ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As System.Text.StringBuilder) As Integer
    Return GetRedEntityProperties(Channel, Handle, PropIndex, PropertyString)
  End Function
  Private Function FastLookAPI_Interface_GetRedEntityProperties(ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedEntityProperties
    Return GetRedEntityProperties_A(Channel, Handle, PropIndex, PropertyString)
  End Function
  Public Function GetRedLayerSettings_A(ByVal Channel As Integer, ByVal LayerName As String, ByVal PropIndex As Integer, ByVal ValueString As System.Text.StringBuilder) As Integer
    Return GetRedLayerSettings(Channel, LayerName, PropIndex, ValueString)
  End Function
  Private Function FastLookAPI_Interface_GetRedLayerSettings(ByVal Channel As Integer, ByVal LayerName As String, ByVal PropIndex As Integer, ByVal ValueString As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedLayerSettings
    Return GetRedLayerSettings_A(Channel, LayerName, PropIndex, ValueString)
  End Function
  Public Function GetRedlineAttribute_A(ByVal Channel As Integer, ByVal AttributeStr As System.Text.StringBuilder) As Integer
    Return GetRedlineAttribute(Channel, AttributeStr)
  End Function
  Private Function FastLookAPI_Interface_GetRedlineAttribute(ByVal Channel As Integer, ByVal AttributeStr As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedlineAttribute
    Return GetRedlineAttribute_A(Channel, AttributeStr)
  End Function
  Public Function GetRedlineFileStatus_A(ByVal Channel As Integer, ByVal FileName As String, ByVal Index As Integer, ByVal Reserved As String) As Integer
    Return GetRedlineFileStatus(Channel, FileName, Index, Reserved)
  End Function
  Private Function FastLookAPI_Interface_GetRedlineFileStatus(ByVal Channel As Integer, ByVal FileName As String, ByVal Index As Integer, ByVal Reserved As String) As Integer Implements FastLookAPI_Interface.GetRedlineFileStatus
    Return GetRedlineFileStatus_A(Channel, FileName, Index, Reserved)
  End Function
  Public Function GetRedlineGroupProperties_A(ByVal Channel As Integer, ByVal GroupName As String, ByVal PropIndex As Integer, ByVal PropertyString As System.Text.StringBuilder) As Integer
    Return GetRedlineGroupProperties(Channel, GroupName, PropIndex, PropertyString)
  End Function
  Private Function FastLookAPI_Interface_GetRedlineGroupProperties(ByVal Channel As Integer, ByVal GroupName As String, ByVal PropIndex As Integer, ByVal PropertyString As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedlineGroupProperties
    Return GetRedlineGroupProperties_A(Channel, GroupName, PropIndex, PropertyString)
  End Function
  Public Function GetRedlinePath_A(ByVal Channel As Integer, ByVal RedlinePath As System.Text.StringBuilder) As Integer
    Return GetRedlinePath(Channel, RedlinePath)
  End Function
  Private Function FastLookAPI_Interface_GetRedlinePath(ByVal Channel As Integer, ByVal RedlinePath As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedlinePath
    Return GetRedlinePath_A(Channel, RedlinePath)
  End Function
  ''' <summary>
  ''' Same handle forwarding as GetLinkSymbolBitmap_A.
  ''' </summary>
  Public Function GetRedSymbolBitmap_A(ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorRGB As String, ByVal ForeColorRGB As String, ByRef hBitmap As IntPtr) As Integer
    Return GetRedSymbolBitmap(Channel, SymbolName, Width, Height, BackColorRGB, ForeColorRGB, hBitmap)
  End Function
  Private Function FastLookAPI_Interface_GetRedSymbolBitmap(ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorRGB As String, ByVal ForeColorRGB As String, ByRef hBitmap As IntPtr) As Integer Implements FastLookAPI_Interface.GetRedSymbolBitmap
    Return GetRedSymbolBitmap_A(Channel, SymbolName, Width, Height, BackColorRGB, ForeColorRGB, hBitmap)
  End Function
  ''' <summary>
  ''' Width and Height reach the caller through the ByRef chain.
  ''' </summary>
  Public Function GetRedSymbolSize_A(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
    Return GetRedSymbolSize(Channel, SymbolName, SymbolFile, Width, Height)
  End Function
  Private Function FastLookAPI_Interface_GetRedSymbolSize(ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer Implements FastLookAPI_Interface.GetRedSymbolSize
    Return GetRedSymbolSize_A(Channel, SymbolName, SymbolFile, Width, Height)
  End Function
  ''' <summary>
  ''' Both builders must already have enough Capacity for whatever is written back.
  ''' </summary>
  Public Function GetUser_A(ByVal UserName As System.Text.StringBuilder, ByVal Password As System.Text.StringBuilder) As Integer
    Return GetUser(UserName, Password)
  End Function
  Private Function FastLookAPI_Interface_GetUser(ByVal UserName As System.Text.StringBuilder, ByVal Password As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetUser
    Return GetUser_A(UserName, Password)
  End Function
  Public Function GetViewPoint_A(ByVal Channel As Integer, ByVal Xpos As System.Text.StringBuilder, ByVal Ypos As System.Text.StringBuilder, ByVal Zpos As System.Text.StringBuilder) As Integer
    Return GetViewPoint(Channel, Xpos, Ypos, Zpos)
  End Function
  Private Function FastLookAPI_Interface_GetViewPoint(ByVal Channel As Integer, ByVal Xpos As System.Text.StringBuilder, ByVal Ypos As System.Text.StringBuilder, ByVal Zpos As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetViewPoint
    Return GetViewPoint_A(Channel, Xpos, Ypos, Zpos)
  End Function
  ''' <summary>
  ''' Same ByRef forwarding as GetRectCoords_A.
  ''' </summary>
  Public Function GetWindowCoords_A(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Return GetWindowCoords(Channel, X1, Y1, X2, Y2)
  End Function
  Private Function FastLookAPI_Interface_GetWindowCoords(ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer Implements FastLookAPI_Interface.GetWindowCoords
    Return GetWindowCoords_A(Channel, X1, Y1, X2, Y2)
  End Function
  Public Function GetWindowCoordsStr_A(ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer
    Return GetWindowCoordsStr(Channel, X1, Y1, X2, Y2)
  End Function
  Private Function FastLookAPI_Interface_GetWindowCoordsStr(ByVal Channel As Integer, ByVal X1 As System.Text.StringBuilder, ByVal Y1 As System.Text.StringBuilder, ByVal X2 As System.Text.StringBuilder, ByVal Y2 As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetWindowCoordsStr
    Return GetWindowCoordsStr_A(Channel, X1, Y1, X2, Y2)
  End Function
  Public Function HasRight_A(ByVal Index As Integer) As Integer
    Return HasRight(Index)
  End Function
  Private Function FastLookAPI_Interface_HasRight(ByVal Index As Integer) As Integer Implements FastLookAPI_Interface.HasRight
    Return HasRight_A(Index)
  End Function
  Public Function HatchRedEntByTag_A(ByVal Channel As Integer, ByVal Tag As String) As Integer
    Return HatchRedEntByTag(Channel, Tag)
  End Function
  Private Function FastLookAPI_Interface_HatchRedEntByTag(ByVal Channel As Integer, ByVal Tag As String) As Integer Implements FastLookAPI_Interface.HatchRedEntByTag
    Return HatchRedEntByTag_A(Channel, Tag)
  End Function
  Public Function HatchTextPlineByTag_A(ByVal Channel As Integer, ByVal FileName As String, ByVal Delimeter As String) As Integer
    Return HatchTextPlineByTag(Channel, FileName, Delimeter)
  End Function
  Private Function FastLookAPI_Interface_HatchTextPlineByTag(ByVal Channel As Integer, ByVal FileName As String, ByVal Delimeter As String) As Integer Implements FastLookAPI_Interface.HatchTextPlineByTag
    Return HatchTextPlineByTag_A(Channel, FileName, Delimeter)
  End Function
  Public Function HideAllLinks_A(ByVal Channel As Integer) As Integer
    Return HideAllLinks(Channel)
  End Function
  Private Function FastLookAPI_Interface_HideAllLinks(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.HideAllLinks
    Return HideAllLinks_A(Channel)
  End Function
  Public Function HighlightPolygon_A(ByVal Channel As Integer, ByVal EntityHandle As String, ByVal Color As Integer) As Integer
    Return HighlightPolygon(Channel, EntityHandle, Color)
  End Function
  Private Function FastLookAPI_Interface_HighlightPolygon(ByVal Channel As Integer, ByVal EntityHandle As String, ByVal Color As Integer) As Integer Implements FastLookAPI_Interface.HighlightPolygon
    Return HighlightPolygon_A(Channel, EntityHandle, Color)
  End Function
  Public Function IdentifyFileType_A(ByVal FileName As String) As Integer
    Return IdentifyFileType(FileName)
  End Function
  Private Function FastLookAPI_Interface_IdentifyFileType(ByVal FileName As String) As Integer Implements FastLookAPI_Interface.IdentifyFileType
    Return IdentifyFileType_A(FileName)
  End Function
  ''' <summary>
  ''' The builders act as both input and output, so their text before the call matters.
  ''' </summary>
  Public Function ImageToPixelCoordsStr_A(ByVal Channel As Integer, ByVal X As System.Text.StringBuilder, ByVal Y As System.Text.StringBuilder) As Integer
    Return ImageToPixelCoordsStr(Channel, X, Y)
  End Function
  Private Function FastLookAPI_Interface_ImageToPixelCoordsStr(ByVal Channel As Integer, ByVal X As System.Text.StringBuilder, ByVal Y As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.ImageToPixelCoordsStr
    Return ImageToPixelCoordsStr_A(Channel, X, Y)
  End Function
  Public Function ImportCadToRed_A(ByVal Channel As Integer, ByVal CadLayer As String, ByVal RedLayer As String, ByVal DelRedBeforeAddFlag As Integer, ByVal CreateNewRedLayerFlag As Integer) As Integer
    Return ImportCadToRed(Channel, CadLayer, RedLayer, DelRedBeforeAddFlag, CreateNewRedLayerFlag)
  End Function
  Private Function FastLookAPI_Interface_ImportCadToRed(ByVal Channel As Integer, ByVal CadLayer As String, ByVal RedLayer As String, ByVal DelRedBeforeAddFlag As Integer, ByVal CreateNewRedLayerFlag As Integer) As Integer Implements FastLookAPI_Interface.ImportCadToRed
    Return ImportCadToRed_A(Channel, CadLayer, RedLayer, DelRedBeforeAddFlag, CreateNewRedLayerFlag)
  End Function
  Public Function InsertLinkSymbol_A(ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer
    Return InsertLinkSymbol(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
  End Function
  Private Function FastLookAPI_Interface_InsertLinkSymbol(ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.InsertLinkSymbol
    Return InsertLinkSymbol_A(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
  End Function
  Public Function InsertRedSymbol_A(ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer
    Return InsertRedSymbol(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
  End Function
  Private Function FastLookAPI_Interface_InsertRedSymbol(ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.InsertRedSymbol
    Return InsertRedSymbol_A(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
  End Function
  Public Function IsAcadDwg_A(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Return IsAcadDwg(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_IsAcadDwg(ByVal Channel As Integer, ByVal FileName As String) As Integer Implements FastLookAPI_Interface.IsAcadDwg
    Return IsAcadDwg_A(Channel, FileName)
  End Function
  Public Function KillRedlineFlash_A(ByVal Channel As Integer) As Integer
    Return KillRedlineFlash(Channel)
  End Function
  Private Function FastLookAPI_Interface_KillRedlineFlash(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.KillRedlineFlash
    Return KillRedlineFlash_A(Channel)
  End Function
  ''' <summary>
  ''' strlen is forwarded as given; it is not compared with the builder's Capacity.
  ''' </summary>
  Public Function LinkHistoryGetFirst_A(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal strlen As Integer) As Integer
    Return LinkHistoryGetFirst(Channel, FileName, strlen)
  End Function
  Private Function FastLookAPI_Interface_LinkHistoryGetFirst(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal strlen As Integer) As Integer Implements FastLookAPI_Interface.LinkHistoryGetFirst
    Return LinkHistoryGetFirst_A(Channel, FileName, strlen)
  End Function
  Public Function LinkHistoryGetNext_A(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal strlen As Integer) As Integer
    Return LinkHistoryGetNext(Channel, FileName, strlen)
  End Function
  Private Function FastLookAPI_Interface_LinkHistoryGetNext(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal strlen As Integer) As Integer Implements FastLookAPI_Interface.LinkHistoryGetNext
    Return LinkHistoryGetNext_A(Channel, FileName, strlen)
  End Function
  Public Function LinkReloadFile_A(ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
    Return LinkReloadFile(Channel, RedrawNow)
  End Function
  Private Function FastLookAPI_Interface_LinkReloadFile(ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.LinkReloadFile
    Return LinkReloadFile_A(Channel, RedrawNow)
  End Function
  Public Function LinkSaveNow_A(ByVal Channel As Integer) As Integer
    Return LinkSaveNow(Channel)
  End Function
  Private Function FastLookAPI_Interface_LinkSaveNow(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LinkSaveNow
    Return LinkSaveNow_A(Channel)
  End Function
  Public Function LoadBlockAttributes_A(ByVal Channel As Integer) As Integer
    Return LoadBlockAttributes(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadBlockAttributes(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockAttributes
    Return LoadBlockAttributes_A(Channel)
  End Function
  Public Function LoadBlockInsertAttributes_A(ByVal Channel As Integer) As Integer
    Return LoadBlockInsertAttributes(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadBlockInsertAttributes(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockInsertAttributes
    Return LoadBlockInsertAttributes_A(Channel)
  End Function
  Public Function LoadBlockInsertData_A(ByVal Channel As Integer) As Integer
    Return LoadBlockInsertData(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadBlockInsertData(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockInsertData
    Return LoadBlockInsertData_A(Channel)
  End Function
  Public Function LoadBlockInsertInfo_A(ByVal Channel As Integer) As Integer
    Return LoadBlockInsertInfo(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadBlockInsertInfo(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockInsertInfo
    Return LoadBlockInsertInfo_A(Channel)
  End Function
  Public Function LoadDatabaseLinkData_A(ByVal Channel As Integer) As Integer
    Return LoadDatabaseLinkData(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadDatabaseLinkData(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadDatabaseLinkData
    Return LoadDatabaseLinkData_A(Channel)
  End Function
  Public Function LoadExtendedData_A(ByVal Channel As Integer) As Integer
    Return LoadExtendedData(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadExtendedData(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadExtendedData
    Return LoadExtendedData_A(Channel)
  End Function
  Public Function LoadFileForData_A(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Return LoadFileForData(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_LoadFileForData(ByVal Channel As Integer, ByVal FileName As String) As Integer Implements FastLookAPI_Interface.LoadFileForData
    Return LoadFileForData_A(Channel, FileName)
  End Function
  Public Function LoadObjectData_A(ByVal Channel As Integer) As Integer
    Return LoadObjectData(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadObjectData(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadObjectData
    Return LoadObjectData_A(Channel)
  End Function
  Public Function LoadObjectDataTables_A(ByVal Channel As Integer) As Integer
    Return LoadObjectDataTables(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadObjectDataTables(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadObjectDataTables
    Return LoadObjectDataTables_A(Channel)
  End Function
  Public Function LoadPolygons_A(ByVal Channel As Integer) As Integer
    Return LoadPolygons(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadPolygons(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadPolygons
    Return LoadPolygons_A(Channel)
  End Function
  Public Function LoadTextEntities_A(ByVal Channel As Integer) As Integer
    Return LoadTextEntities(Channel)
  End Function
  Private Function FastLookAPI_Interface_LoadTextEntities(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadTextEntities
    Return LoadTextEntities_A(Channel)
  End Function
  ''' <summary>
  ''' Named Caption here and Capt in the declaration; the argument is matched by position, so the
  ''' name difference has no effect.
  ''' </summary>
  Public Function MakeLink_A(ByVal Channel As Integer, ByVal StoreString As String, ByVal Caption As String, ByVal TextHeight As Double, ByVal Color As Integer, ByVal HideFlag As Integer, ByVal PlineFlag As Integer) As Integer
    Return MakeLink(Channel, StoreString, Caption, TextHeight, Color, HideFlag, PlineFlag)
  End Function
  Private Function FastLookAPI_Interface_MakeLink(ByVal Channel As Integer, ByVal StoreString As String, ByVal Caption As String, ByVal TextHeight As Double, ByVal Color As Integer, ByVal HideFlag As Integer, ByVal PlineFlag As Integer) As Integer Implements FastLookAPI_Interface.MakeLink
    Return MakeLink_A(Channel, StoreString, Caption, TextHeight, Color, HideFlag, PlineFlag)
  End Function
  ''' <summary>
  ''' Channel is a Short at every layer, so an Integer channel passed by a caller is narrowed before
  ''' this method runs.
  ''' </summary>
  Public Function MakeRedAttributeTags_A(ByVal Channel As Short, ByVal RedLayer As String, ByVal TextToAddToNote As String, ByVal AddTextBeforeNoteFlag As Integer, ByVal AddSpaceFlag As Integer) As Integer
    Return MakeRedAttributeTags(Channel, RedLayer, TextToAddToNote, AddTextBeforeNoteFlag, AddSpaceFlag)
  End Function
  Private Function FastLookAPI_Interface_MakeRedAttributeTags(ByVal Channel As Short, ByVal RedLayer As String, ByVal TextToAddToNote As String, ByVal AddTextBeforeNoteFlag As Integer, ByVal AddSpaceFlag As Integer) As Integer Implements FastLookAPI_Interface.MakeRedAttributeTags
    Return MakeRedAttributeTags_A(Channel, RedLayer, TextToAddToNote, AddTextBeforeNoteFlag, AddSpaceFlag)
  End Function
  Public Function MouseClickAction_A(ByVal Channel As Integer, ByVal MouseButtonNum As Integer, ByVal TypeAction As Integer, ByVal SubAction As Integer, ByVal ThirdParam As Integer, ByVal MenuString As String) As Integer
    Return MouseClickAction(Channel, MouseButtonNum, TypeAction, SubAction, ThirdParam, MenuString)
  End Function
  Private Function FastLookAPI_Interface_MouseClickAction(ByVal Channel As Integer, ByVal MouseButtonNum As Integer, ByVal TypeAction As Integer, ByVal SubAction As Integer, ByVal ThirdParam As Integer, ByVal MenuString As String) As Integer Implements FastLookAPI_Interface.MouseClickAction
    Return MouseClickAction_A(Channel, MouseButtonNum, TypeAction, SubAction, ThirdParam, MenuString)
  End Function
  Public Function MoveSelectedLinks_A(ByVal Channel As Integer) As Integer
    Return MoveSelectedLinks(Channel)
  End Function
  Private Function FastLookAPI_Interface_MoveSelectedLinks(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.MoveSelectedLinks
    Return MoveSelectedLinks_A(Channel)
  End Function
  Public Function MoveSelectedRedlineEntities_A(ByVal Channel As Integer) As Integer
    Return MoveSelectedRedlineEntities(Channel)
  End Function
  Private Function FastLookAPI_Interface_MoveSelectedRedlineEntities(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.MoveSelectedRedlineEntities
    Return MoveSelectedRedlineEntities_A(Channel)
  End Function
  ''' <summary>
  ''' Returns the IntPtr from the native side unchanged, with no check for IntPtr.Zero.
  ''' </summary>
  Public Function OEM_OpenDwgWindow_A(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal Code As Integer) As IntPtr
    Return OEM_OpenDwgWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight, Code)
  End Function
  Private Function FastLookAPI_Interface_OEM_OpenDwgWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal Code As Integer) As IntPtr Implements FastLookAPI_Interface.OEM_OpenDwgWindow
    Return OEM_OpenDwgWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight, Code)
  End Function
  Public Function OpenDataChannel_A(ByVal Channel As Integer) As Integer
    Return OpenDataChannel(Channel)
  End Function
  Private Function FastLookAPI_Interface_OpenDataChannel(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.OpenDataChannel
    Return OpenDataChannel_A(Channel)
  End Function
  ''' <summary>
  ''' The returned handle is not stored; CloseDwgWindow later identifies the window by channel, not
  ''' by this handle.
  ''' </summary>
  Public Function OpenDwgWindow_A(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
    Return OpenDwgWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
  End Function
  Private Function FastLookAPI_Interface_OpenDwgWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr Implements FastLookAPI_Interface.OpenDwgWindow
    Return OpenDwgWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
  End Function
  Public Function OpenDwgWindowName_A(ByVal ParentName As String, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
    Return OpenDwgWindowName(ParentName, Channel, Xpos, Ypos, wWidth, sHeight)
  End Function
  Private Function FastLookAPI_Interface_OpenDwgWindowName(ByVal ParentName As String, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr Implements FastLookAPI_Interface.OpenDwgWindowName
    Return OpenDwgWindowName_A(ParentName, Channel, Xpos, Ypos, wWidth, sHeight)
  End Function
  Public Function OpenEmbeddedOverLookWindow_A(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
    Return OpenEmbeddedOverLookWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
  End Function
  Private Function FastLookAPI_Interface_OpenEmbeddedOverLookWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer Implements FastLookAPI_Interface.OpenEmbeddedOverLookWindow
    Return OpenEmbeddedOverLookWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
  End Function
  ''' <summary>
  ''' The unqualified OpenFileDialog here is the private Declare, not the Windows Forms class of the
  ''' same name.
  ''' </summary>
  Public Function OpenFileDialog_A(ByVal Channel As Integer, ByVal FileMask As System.Text.StringBuilder, ByVal FileTypes As System.Text.StringBuilder, ByVal Overwrite As Integer) As Integer
    Return OpenFileDialog(Channel, FileMask, FileTypes, Overwrite)
  End Function
  Private Function FastLookAPI_Interface_OpenFileDialog(ByVal Channel As Integer, ByVal FileMask As System.Text.StringBuilder, ByVal FileTypes As System.Text.StringBuilder, ByVal Overwrite As Integer) As Integer Implements FastLookAPI_Interface.OpenFileDialog
    Return OpenFileDialog_A(Channel, FileMask, FileTypes, Overwrite)
  End Function
  ''' <summary>
  ''' WinTitle is the only extra argument over OpenDwgWindow_A.
  ''' </summary>
  Public Function OpenOverLookWindow_A(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal WinTitle As String) As IntPtr
    Return OpenOverLookWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight, WinTitle)
  End Function
  Private Function FastLookAPI_Interface_OpenOverLookWindow(ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal WinTitle As String) As IntPtr Implements FastLookAPI_Interface.OpenOverLookWindow
    Return OpenOverLookWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight, WinTitle)
  End Function
  Public Function OverLookChangeChannel_A(ByVal Channel As Integer) As Integer
    Return OverLookChangeChannel(Channel)
  End Function
  Private Function FastLookAPI_Interface_OverLookChangeChannel(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.OverLookChangeChannel
    Return OverLookChangeChannel_A(Channel)
  End Function
  Public Function PixelToImageCoordsStr_A(ByVal Channel As Integer, ByVal X As System.Text.StringBuilder, ByVal Y As System.Text.StringBuilder) As Integer
    Return PixelToImageCoordsStr(Channel, X, Y)
  End Function
  Private Function FastLookAPI_Interface_PixelToImageCoordsStr(ByVal Channel As Integer, ByVal X As System.Text.StringBuilder, ByVal Y As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.PixelToImageCoordsStr
    Return PixelToImageCoordsStr_A(Channel, X, Y)
  End Function
  Public Function PlaceDwgNote_A(ByVal Channel As Integer, ByVal NoteStr As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal Color As Integer, ByVal Height As Double, ByVal Length As String) As Integer
    Return PlaceDwgNote(Channel, NoteStr, X1, Y1, Color, Height, Length)
  End Function
  Private Function FastLookAPI_Interface_PlaceDwgNote(ByVal Channel As Integer, ByVal NoteStr As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal Color As Integer, ByVal Height As Double, ByVal Length As String) As Integer Implements FastLookAPI_Interface.PlaceDwgNote
    Return PlaceDwgNote_A(Channel, NoteStr, X1, Y1, Color, Height, Length)
  End Function
  Public Function PlaceRectangle_A(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Color As Integer) As Integer
    Return PlaceRectangle(Channel, X1, Y1, X2, Y2, Color)
  End Function
  Private Function FastLookAPI_Interface_PlaceRectangle(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Color As Integer) As Integer Implements FastLookAPI_Interface.PlaceRectangle
    Return PlaceRectangle_A(Channel, X1, Y1, X2, Y2, Color)
  End Function
  ''' <summary>
  ''' Returns as soon as the native side does; nothing here waits for the command to be handled.
  ''' </summary>
  Public Function PostDrawWndCommand_A(ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Return PostDrawWndCommand(Channel, WinMessage, wParam, lParam)
  End Function
  Private Function FastLookAPI_Interface_PostDrawWndCommand(ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer Implements FastLookAPI_Interface.PostDrawWndCommand
    Return PostDrawWndCommand_A(Channel, WinMessage, wParam, lParam)
  End Function
  Public Function PrintFile_A(ByVal Channel As Integer, ByVal FileMask As String, ByVal Dialog As Integer) As Integer
    Return PrintFile(Channel, FileMask, Dialog)
  End Function
  Private Function FastLookAPI_Interface_PrintFile(ByVal Channel As Integer, ByVal FileMask As String, ByVal Dialog As Integer) As Integer Implements FastLookAPI_Interface.PrintFile
    Return PrintFile_A(Channel, FileMask, Dialog)
  End Function
  Public Function PrintFileOptions_A(ByVal Channel As Integer, ByVal FileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Return PrintFileOptions(Channel, FileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
  End Function
  Private Function FastLookAPI_Interface_PrintFileOptions(ByVal Channel As Integer, ByVal FileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer Implements FastLookAPI_Interface.PrintFileOptions
    Return PrintFileOptions_A(Channel, FileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
  End Function
  ''' <summary>
  ''' All ten arguments keep their order.
  ''' </summary>
  Public Function PrintFileToFile_A(ByVal Channel As Integer, ByVal FileMask As String, ByVal OutFileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Return PrintFileToFile(Channel, FileMask, OutFileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
  End Function
  Private Function FastLookAPI_Interface_PrintFileToFile(ByVal Channel As Integer, ByVal FileMask As String, ByVal OutFileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer Implements FastLookAPI_Interface.PrintFileToFile
    Return PrintFileToFile_A(Channel, FileMask, OutFileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
  End Function
  Public Function RedEntFillByTag_A(ByVal Channel As Integer, ByVal TagName As String, ByVal FillType As Integer, ByVal Color As Integer, ByVal PaintNow As Integer) As Integer
    Return RedEntFillByTag(Channel, TagName, FillType, Color, PaintNow)
  End Function
  Private Function FastLookAPI_Interface_RedEntFillByTag(ByVal Channel As Integer, ByVal TagName As String, ByVal FillType As Integer, ByVal Color As Integer, ByVal PaintNow As Integer) As Integer Implements FastLookAPI_Interface.RedEntFillByTag
    Return RedEntFillByTag_A(Channel, TagName, FillType, Color, PaintNow)
  End Function
  Public Function RedlineReloadFile_A(ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
    Return RedlineReloadFile(Channel, RedrawNow)
  End Function
  Private Function FastLookAPI_Interface_RedlineReloadFile(ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.RedlineReloadFile
    Return RedlineReloadFile_A(Channel, RedrawNow)
  End Function
  Public Function RedlineSaveNow_A(ByVal Channel As Integer) As Integer
    Return RedlineSaveNow(Channel)
  End Function
  Private Function FastLookAPI_Interface_RedlineSaveNow(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.RedlineSaveNow
    Return RedlineSaveNow_A(Channel)
  End Function
  ''' <summary>
  ''' SymbolFile is passed before SymbolName, matching the declaration, so callers must use that
  ''' order.
  ''' </summary>
  Public Function RedSymbolPlaceAtDWGCoords_A(ByVal Channel As Integer, ByVal SymbolFile As String, ByVal SymbolName As String, ByVal Xcoord As Double, ByVal Ycoord As Double, ByVal ScaleFactor As Double) As Integer
    Return RedSymbolPlaceAtDWGCoords(Channel, SymbolFile, SymbolName, Xcoord, Ycoord, ScaleFactor)
  End Function
  Private Function FastLookAPI_Interface_RedSymbolPlaceAtDWGCoords(ByVal Channel As Integer, ByVal SymbolFile As String, ByVal SymbolName As String, ByVal Xcoord As Double, ByVal Ycoord As Double, ByVal ScaleFactor As Double) As Integer Implements FastLookAPI_Interface.RedSymbolPlaceAtDWGCoords
    Return RedSymbolPlaceAtDWGCoords_A(Channel, SymbolFile, SymbolName, Xcoord, Ycoord, ScaleFactor)
  End Function
  Public Function RemoveRedlineReference_A(ByVal Channel As Integer, ByVal FileName As String, ByVal DeleteFlag As Integer) As Integer
    Return RemoveRedlineReference(Channel, FileName, DeleteFlag)
  End Function
  Private Function FastLookAPI_Interface_RemoveRedlineReference(ByVal Channel As Integer, ByVal FileName As String, ByVal DeleteFlag As Integer) As Integer Implements FastLookAPI_Interface.RemoveRedlineReference
    Return RemoveRedlineReference_A(Channel, FileName, DeleteFlag)
  End Function
  ''' <summary>
  ''' New name first, old name second, exactly as received.
  ''' </summary>
  Public Function RenameLinkSymbolInFile_A(ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer
    Return RenameLinkSymbolInFile(Channel, NewSymbolName, OldSymbolName)
  End Function
  Private Function FastLookAPI_Interface_RenameLinkSymbolInFile(ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer Implements FastLookAPI_Interface.RenameLinkSymbolInFile
    Return RenameLinkSymbolInFile_A(Channel, NewSymbolName, OldSymbolName)
  End Function
  Public Function RenameRedSymbolInFile_A(ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer
    Return RenameRedSymbolInFile(Channel, NewSymbolName, OldSymbolName)
  End Function
  Private Function FastLookAPI_Interface_RenameRedSymbolInFile(ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer Implements FastLookAPI_Interface.RenameRedSymbolInFile
    Return RenameRedSymbolInFile_A(Channel, NewSymbolName, OldSymbolName)
  End Function
  Public Function SaveCurrentLayerConfig_A(ByVal Channel As Integer, ByVal ConfigName As String) As Integer
    Return SaveCurrentLayerConfig(Channel, ConfigName)
  End Function
  Private Function FastLookAPI_Interface_SaveCurrentLayerConfig(ByVal Channel As Integer, ByVal ConfigName As String) As Integer Implements FastLookAPI_Interface.SaveCurrentLayerConfig
    Return SaveCurrentLayerConfig_A(Channel, ConfigName)
  End Function
  Public Function SaveRedlineReferencesToFile_A(ByVal Channel As Integer) As Integer
    Return SaveRedlineReferencesToFile(Channel)
  End Function
  Private Function FastLookAPI_Interface_SaveRedlineReferencesToFile(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.SaveRedlineReferencesToFile
    Return SaveRedlineReferencesToFile_A(Channel)
  End Function
  Public Function SearchDialog_A(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal FileNameMask As System.Text.StringBuilder, ByVal OverWriteFlag As Integer) As Integer
    Return SearchDialog(Channel, FileName, FileNameMask, OverWriteFlag)
  End Function
  Private Function FastLookAPI_Interface_SearchDialog(ByVal Channel As Integer, ByVal FileName As System.Text.StringBuilder, ByVal FileNameMask As System.Text.StringBuilder, ByVal OverWriteFlag As Integer) As Integer Implements FastLookAPI_Interface.SearchDialog
    Return SearchDialog_A(Channel, FileName, FileNameMask, OverWriteFlag)
  End Function
  Public Function SelectLinkEntityByHandle_A(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal SelectDeselect As Integer) As Integer
    Return SelectLinkEntityByHandle(Channel, LinkHandle, SelectDeselect)
  End Function
  Private Function FastLookAPI_Interface_SelectLinkEntityByHandle(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal SelectDeselect As Integer) As Integer Implements FastLookAPI_Interface.SelectLinkEntityByHandle
    Return SelectLinkEntityByHandle_A(Channel, LinkHandle, SelectDeselect)
  End Function
  Public Function SelectRedlineEntitiesByTag_A(ByVal Channel As Integer, ByVal szTags As String, ByVal SelectFlag As Integer) As Integer
    Return SelectRedlineEntitiesByTag(Channel, szTags, SelectFlag)
  End Function
  Private Function FastLookAPI_Interface_SelectRedlineEntitiesByTag(ByVal Channel As Integer, ByVal szTags As String, ByVal SelectFlag As Integer) As Integer Implements FastLookAPI_Interface.SelectRedlineEntitiesByTag
    Return SelectRedlineEntitiesByTag_A(Channel, szTags, SelectFlag)
  End Function
  ''' <summary>
  ''' Forwards the message parameters as pointer-sized values.
  ''' </summary>
  Public Function SendDrawWndCommand_A(ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Return SendDrawWndCommand(Channel, WinMessage, wParam, lParam)
  End Function
  Private Function FastLookAPI_Interface_SendDrawWndCommand(ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer Implements FastLookAPI_Interface.SendDrawWndCommand
    Return SendDrawWndCommand_A(Channel, WinMessage, wParam, lParam)
  End Function
  Public Function SendFLCommand_A(ByVal Channel As Integer, ByVal Param1 As Integer, ByVal Param2 As Integer) As Integer
    Return SendFLCommand(Channel, Param1, Param2)
  End Function
  Private Function FastLookAPI_Interface_SendFLCommand(ByVal Channel As Integer, ByVal Param1 As Integer, ByVal Param2 As Integer) As Integer Implements FastLookAPI_Interface.SendFLCommand
    Return SendFLCommand_A(Channel, Param1, Param2)
  End Function
  Public Function SendLinkToBack_A(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer
    Return SendLinkToBack(Channel, LinkHandle, RedrawNow)
  End Function
  Private Function FastLookAPI_Interface_SendLinkToBack(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.SendLinkToBack
    Return SendLinkToBack_A(Channel, LinkHandle, RedrawNow)
  End Function
  Public Function SetActiveLayout_A(ByVal Channel As Integer, ByVal LayoutName As String, ByVal ApplyToCurrentFile As Integer) As Integer
    Return SetActiveLayout(Channel, LayoutName, ApplyToCurrentFile)
  End Function
  Private Function FastLookAPI_Interface_SetActiveLayout(ByVal Channel As Integer, ByVal LayoutName As String, ByVal ApplyToCurrentFile As Integer) As Integer Implements FastLookAPI_Interface.SetActiveLayout
    Return SetActiveLayout_A(Channel, LayoutName, ApplyToCurrentFile)
  End Function
  Public Function SetClickSettings_A(ByVal Channel As Integer, ByVal Index As Integer, ByVal dX As Integer, ByVal dY As Integer) As Integer
    Return SetClickSettings(Channel, Index, dX, dY)
  End Function
  Private Function FastLookAPI_Interface_SetClickSettings(ByVal Channel As Integer, ByVal Index As Integer, ByVal dX As Integer, ByVal dY As Integer) As Integer Implements FastLookAPI_Interface.SetClickSettings
    Return SetClickSettings_A(Channel, Index, dX, dY)
  End Function
  ''' <summary>
  ''' The delegate is passed on but not stored, so this wrapper does not keep it alive; the caller
  ''' must hold a reference for as long as the callback may fire.
  ''' </summary>
  Public Function SetCoordsCallBack_A(ByVal Channel As Integer, ByVal Address As CoordsCallBack) As Integer
    Return SetCoordsCallBack(Channel, Address)
  End Function
  Private Function FastLookAPI_Interface_SetCoordsCallBack(ByVal Channel As Integer, ByVal Address As CoordsCallBack) As Integer Implements FastLookAPI_Interface.SetCoordsCallBack
    Return SetCoordsCallBack_A(Channel, Address)
  End Function
  Public Function SetCurrentWorkingDir_A(ByVal Channel As Integer, ByVal WorkingPath As String) As Integer
    Return SetCurrentWorkingDir(Channel, WorkingPath)
  End Function
  Private Function FastLookAPI_Interface_SetCurrentWorkingDir(ByVal Channel As Integer, ByVal WorkingPath As String) As Integer Implements FastLookAPI_Interface.SetCurrentWorkingDir
    Return SetCurrentWorkingDir_A(Channel, WorkingPath)
  End Function
  ''' <summary>
  ''' Same lifetime rule as SetCoordsCallBack_A.
  ''' </summary>
  Public Function SetEventCallBack_A(ByVal Channel As Integer, ByVal Address As EventCallBack) As Integer
    Return SetEventCallBack(Channel, Address)
  End Function
  Private Function FastLookAPI_Interface_SetEventCallBack(ByVal Channel As Integer, ByVal Address As EventCallBack) As Integer Implements FastLookAPI_Interface.SetEventCallBack
    Return SetEventCallBack_A(Channel, Address)
  End Function
  ''' <summary>
  ''' Same lifetime rule for the EventCallBackEx delegate.
  ''' </summary>
  Public Function SetEventCallBackEx_A(ByVal Channel As Integer, ByVal Address As EventCallBackEx) As Integer
    Return SetEventCallBackEx(Channel, Address)
  End Function
  Private Function FastLookAPI_Interface_SetEventCallBackEx(ByVal Channel As Integer, ByVal Address As EventCallBackEx) As Integer Implements FastLookAPI_Interface.SetEventCallBackEx
    Return SetEventCallBackEx_A(Channel, Address)
  End Function
  Public Function SetFindLinkHandleMode_A(ByVal Channel As Integer) As Integer
    Return SetFindLinkHandleMode(Channel)
  End Function
  Private Function FastLookAPI_Interface_SetFindLinkHandleMode(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.SetFindLinkHandleMode
    Return SetFindLinkHandleMode_A(Channel)
  End Function
  Public Function SetFlashColor_A(ByVal Channel As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer
    Return SetFlashColor(Channel, ForeGround, Background)
  End Function
  Private Function FastLookAPI_Interface_SetFlashColor(ByVal Channel As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer Implements FastLookAPI_Interface.SetFlashColor
    Return SetFlashColor_A(Channel, ForeGround, Background)
  End Function
  ''' <summary>
  ''' StrVal is plain text here, so nothing is written back, unlike GetFLConfig_A.
  ''' </summary>
  Public Function SetFLConfig_A(ByVal Channel As Integer, ByVal IndexNo As Integer, ByVal FlagNo As Integer, ByVal StrVal As String) As Integer
    Return SetFLConfig(Channel, IndexNo, FlagNo, StrVal)
  End Function
  Private Function FastLookAPI_Interface_SetFLConfig(ByVal Channel As Integer, ByVal IndexNo As Integer, ByVal FlagNo As Integer, ByVal StrVal As String) As Integer Implements FastLookAPI_Interface.SetFLConfig
    Return SetFLConfig_A(Channel, IndexNo, FlagNo, StrVal)
  End Function
  Public Function SetFLPrinter_A(ByVal PrinterName As String) As Integer
    Return SetFLPrinter(PrinterName)
  End Function
  Private Function FastLookAPI_Interface_SetFLPrinter(ByVal PrinterName As String) As Integer Implements FastLookAPI_Interface.SetFLPrinter
    Return SetFLPrinter_A(PrinterName)
  End Function
  Public Function SetLayerAttributes_A(ByVal Channel As Integer, ByVal LayerName As String, ByVal Visible As Integer, ByVal ColorIndex As Integer) As Integer
    Return SetLayerAttributes(Channel, LayerName, Visible, ColorIndex)
  End Function
  Private Function FastLookAPI_Interface_SetLayerAttributes(ByVal Channel As Integer, ByVal LayerName As String, ByVal Visible As Integer, ByVal ColorIndex As Integer) As Integer Implements FastLookAPI_Interface.SetLayerAttributes
    Return SetLayerAttributes_A(Channel, LayerName, Visible, ColorIndex)
  End Function
  Public Function SetLinkData_A(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As String) As Integer
    Return SetLinkData(Channel, LinkHandle, DataType, DataString)
  End Function
  Private Function FastLookAPI_Interface_SetLinkData(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As String) As Integer Implements FastLookAPI_Interface.SetLinkData
    Return SetLinkData_A(Channel, LinkHandle, DataType, DataString)
  End Function
  ''' <summary>
  ''' Same lifetime rule as the other callback setters.
  ''' </summary>
  Public Function SetLinkDialogCallback_A(ByVal Channel As Integer, ByVal Address As LinkDialogCallBack) As Integer
    Return SetLinkDialogCallback(Channel, Address)
  End Function
  Private Function FastLookAPI_Interface_SetLinkDialogCallback(ByVal Channel As Integer, ByVal Address As LinkDialogCallBack) As Integer Implements FastLookAPI_Interface.SetLinkDialogCallback
    Return SetLinkDialogCallback_A(Channel, Address)
  End Function
  Public Function SetPageNumber_A(ByVal Channel As Integer, ByVal PageNumber As Integer) As Integer
    Return SetPageNumber(Channel, PageNumber)
  End Function
  Private Function FastLookAPI_Interface_SetPageNumber(ByVal Channel As Integer, ByVal PageNumber As Integer) As Integer Implements FastLookAPI_Interface.SetPageNumber
    Return SetPageNumber_A(Channel, PageNumber)
  End Function
  Public Function SetPrinterProperty_A(ByVal OptionIndex As Integer, ByVal Value As String) As Integer
    Return SetPrinterProperty(OptionIndex, Value)
  End Function
  Private Function FastLookAPI_Interface_SetPrinterProperty(ByVal OptionIndex As Integer, ByVal Value As String) As Integer Implements FastLookAPI_Interface.SetPrinterProperty
    Return SetPrinterProperty_A(OptionIndex, Value)
  End Function
  Public Function SetPrintOptions_A(ByVal Channel As Integer, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Return SetPrintOptions(Channel, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
  End Function
  Private Function FastLookAPI_Interface_SetPrintOptions(ByVal Channel As Integer, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer Implements FastLookAPI_Interface.SetPrintOptions
    Return SetPrintOptions_A(Channel, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
  End Function
  ''' <summary>
  ''' Nine arguments forwarded positionally; Font and Style remain strings and Size an Integer.
  ''' </summary>
  Public Function SetPrintStamp_A(ByVal Channel As Integer, ByVal TextString As String, ByVal Position As Integer, ByVal DateAndTimeVal As Integer, ByVal Background As Integer, ByVal Font As String, ByVal Size As Integer, ByVal Style As String, ByVal Last As Integer) As Integer
    Return SetPrintStamp(Channel, TextString, Position, DateAndTimeVal, Background, Font, Size, Style, Last)
  End Function
  Private Function FastLookAPI_Interface_SetPrintStamp(ByVal Channel As Integer, ByVal TextString As String, ByVal Position As Integer, ByVal DateAndTimeVal As Integer, ByVal Background As Integer, ByVal Font As String, ByVal Size As Integer, ByVal Style As String, ByVal Last As Integer) As Integer Implements FastLookAPI_Interface.SetPrintStamp
    Return SetPrintStamp_A(Channel, TextString, Position, DateAndTimeVal, Background, Font, Size, Style, Last)
  End Function
  Public Function SetRedEntityProperties_A(ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As String, ByVal RedrawFlag As Integer) As Integer
    Return SetRedEntityProperties(Channel, Handle, PropIndex, PropertyString, RedrawFlag)
  End Function
  Private Function FastLookAPI_Interface_SetRedEntityProperties(ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As String, ByVal RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.SetRedEntityProperties
    Return SetRedEntityProperties_A(Channel, Handle, PropIndex, PropertyString, RedrawFlag)
  End Function
  Public Function SetRedLayerSettings_A(ByVal Channel As Integer, ByVal LayerName As String, ByVal IndexFlag As Integer, ByVal ValueString As String) As Integer
    Return SetRedLayerSettings(Channel, LayerName, IndexFlag, ValueString)
  End Function
  Private Function FastLookAPI_Interface_SetRedLayerSettings(ByVal Channel As Integer, ByVal LayerName As String, ByVal IndexFlag As Integer, ByVal ValueString As String) As Integer Implements FastLookAPI_Interface.SetRedLayerSettings
    Return SetRedLayerSettings_A(Channel, LayerName, IndexFlag, ValueString)
  End Function
  Public Function SetRedlineFileStatus_A(ByVal Channel As Integer, ByVal FileName As String, ByVal PropertyIndex As Integer, ByVal PropertyValue As Integer, ByVal Reserved As String) As Integer
    Return SetRedlineFileStatus(Channel, FileName, PropertyIndex, PropertyValue, Reserved)
  End Function
  Private Function FastLookAPI_Interface_SetRedlineFileStatus(ByVal Channel As Integer, ByVal FileName As String, ByVal PropertyIndex As Integer, ByVal PropertyValue As Integer, ByVal Reserved As String) As Integer Implements FastLookAPI_Interface.SetRedlineFileStatus
    Return SetRedlineFileStatus_A(Channel, FileName, PropertyIndex, PropertyValue, Reserved)
  End Function
  Public Function SetRedlinePath_A(ByVal Channel As Integer, ByVal FileName As String) As Integer
    Return SetRedlinePath(Channel, FileName)
  End Function
  Private Function FastLookAPI_Interface_SetRedlinePath(ByVal Channel As Integer, ByVal FileName As String) As Integer Implements FastLookAPI_Interface.SetRedlinePath
    Return SetRedlinePath_A(Channel, FileName)
  End Function
  Public Function SetRight_A(ByVal Index As Integer, ByVal OnOff As Integer) As Integer
    Return SetRight(Index, OnOff)
  End Function
  Private Function FastLookAPI_Interface_SetRight(ByVal Index As Integer, ByVal OnOff As Integer) As Integer Implements FastLookAPI_Interface.SetRight
    Return SetRight_A(Index, OnOff)
  End Function
  Public Function SetViewPoint_A(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double) As Integer
    Return SetViewPoint(Channel, X1, Y1, Z1)
  End Function
  Private Function FastLookAPI_Interface_SetViewPoint(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double) As Integer Implements FastLookAPI_Interface.SetViewPoint
    Return SetViewPoint_A(Channel, X1, Y1, Z1)
  End Function
  Public Function ShowAllLinks_A(ByVal Channel As Integer) As Integer
    Return ShowAllLinks(Channel)
  End Function
  Private Function FastLookAPI_Interface_ShowAllLinks(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.ShowAllLinks
    Return ShowAllLinks_A(Channel)
  End Function
  ''' <summary>
  ''' Duration precedes the colours, the reverse of FlashRedEntByTag_A.
  ''' </summary>
  Public Function StartLinkFlash_A(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal Duration As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer
    Return StartLinkFlash(Channel, LinkHandle, Duration, ForeGround, Background)
  End Function
  Private Function FastLookAPI_Interface_StartLinkFlash(ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal Duration As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer Implements FastLookAPI_Interface.StartLinkFlash
    Return StartLinkFlash_A(Channel, LinkHandle, Duration, ForeGround, Background)
  End Function
  Public Function StartMeasure_A(ByVal Channel As Integer, ByVal Mode As Integer) As Integer
    Return StartMeasure(Channel, Mode)
  End Function
  Private Function FastLookAPI_Interface_StartMeasure(ByVal Channel As Integer, ByVal Mode As Integer) As Integer Implements FastLookAPI_Interface.StartMeasure
    Return StartMeasure_A(Channel, Mode)
  End Function
  Public Function StopDrawing_A(ByVal Channel As Integer) As Integer
    Return StopDrawing(Channel)
  End Function
  Private Function FastLookAPI_Interface_StopDrawing(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.StopDrawing
    Return StopDrawing_A(Channel)
  End Function
  Public Function StopLinkFlash_A(ByVal Channel As Integer, ByVal LinkHandle As Integer) As Integer
    Return StopLinkFlash(Channel, LinkHandle)
  End Function
  Private Function FastLookAPI_Interface_StopLinkFlash(ByVal Channel As Integer, ByVal LinkHandle As Integer) As Integer Implements FastLookAPI_Interface.StopLinkFlash
    Return StopLinkFlash_A(Channel, LinkHandle)
  End Function
  Public Function SyncLinkFlash_A(ByVal Channel As Integer, ByVal SyncLevel As Integer) As Integer
    Return SyncLinkFlash(Channel, SyncLevel)
  End Function
  Private Function FastLookAPI_Interface_SyncLinkFlash(ByVal Channel As Integer, ByVal SyncLevel As Integer) As Integer Implements FastLookAPI_Interface.SyncLinkFlash
    Return SyncLinkFlash_A(Channel, SyncLevel)
  End Function
  Public Function TogglePrintText_A(ByVal Channel As Integer, ByVal Mode As Integer) As Integer
    Return TogglePrintText(Channel, Mode)
  End Function
  Private Function FastLookAPI_Interface_TogglePrintText(ByVal Channel As Integer, ByVal Mode As Integer) As Integer Implements FastLookAPI_Interface.TogglePrintText
    Return TogglePrintText_A(Channel, Mode)
  End Function
  ''' <summary>
  ''' The three text inputs pass through unchanged.
  ''' </summary>
  Public Function UpdateRedlineAttributes_A(ByVal Channel As Integer, ByVal TagFile As String, ByVal Delimiter As String, ByVal EndOfLine As String) As Integer
    Return UpdateRedlineAttributes(Channel, TagFile, Delimiter, EndOfLine)
  End Function
  Private Function FastLookAPI_Interface_UpdateRedlineAttributes(ByVal Channel As Integer, ByVal TagFile As String, ByVal Delimiter As String, ByVal EndOfLine As String) As Integer Implements FastLookAPI_Interface.UpdateRedlineAttributes
    Return UpdateRedlineAttributes_A(Channel, TagFile, Delimiter, EndOfLine)
  End Function
  Public Function ViewLayout_A(ByVal Channel As Integer, ByVal LayoutName As String) As Integer
    Return ViewLayout(Channel, LayoutName)
  End Function
  Private Function FastLookAPI_Interface_ViewLayout(ByVal Channel As Integer, ByVal LayoutName As String) As Integer Implements FastLookAPI_Interface.ViewLayout
    Return ViewLayout_A(Channel, LayoutName)
  End Function
  Public Function ViewStoredView_A(ByVal Channel As Integer, ByVal ViewName As String) As Integer
    Return ViewStoredView(Channel, ViewName)
  End Function
  Private Function FastLookAPI_Interface_ViewStoredView(ByVal Channel As Integer, ByVal ViewName As String) As Integer Implements FastLookAPI_Interface.ViewStoredView
    Return ViewStoredView_A(Channel, ViewName)
  End Function
  ''' <summary>
  ''' All four inputs are forwarded unchanged and the native status is returned.
  ''' </summary>
  Public Function WriteProblemReport_A(ByVal Channel As Integer, ByVal FileName As String, ByVal Subject As String, ByVal Description As String) As Integer
    Return WriteProblemReport(Channel, FileName, Subject, Description)
  End Function
  Private Function FastLookAPI_Interface_WriteProblemReport(ByVal Channel As Integer, ByVal FileName As String, ByVal Subject As String, ByVal Description As String) As Integer Implements FastLookAPI_Interface.WriteProblemReport
    Return WriteProblemReport_A(Channel, FileName, Subject, Description)
  End Function
  Public Function ZoomDuringSelection_A(ByVal Channel As Integer) As Integer
    Return ZoomDuringSelection(Channel)
  End Function
  Private Function FastLookAPI_Interface_ZoomDuringSelection(ByVal Channel As Integer) As Integer Implements FastLookAPI_Interface.ZoomDuringSelection
    Return ZoomDuringSelection_A(Channel)
  End Function
  ''' <summary>
  ''' The two corners are forwarded as given; nothing here orders them or checks for an empty
  ''' rectangle.
  ''' </summary>
  Public Function ZoomToRect_A(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Integer
    Return ZoomToRect(Channel, X1, Y1, X2, Y2)
  End Function
  Private Function FastLookAPI_Interface_ZoomToRect(ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Integer Implements FastLookAPI_Interface.ZoomToRect
    Return ZoomToRect_A(Channel, X1, Y1, X2, Y2)
  End Function

  '************************************* 	Declarations for Windows API Calls


  Public Function FreeLibrary_A(ByVal LibHandle As IntPtr) As Integer
    ' Returns nonzero on success; a handle from LoadLibrary_A should be released once for each
    ' successful load.
    Return FreeLibrary(LibHandle)
  End Function
  Private Function FastLookAPI_Interface_FreeLibrary(ByVal LibHandle As IntPtr) As Integer Implements FastLookAPI_Interface.FreeLibrary
    Return FreeLibrary_A(LibHandle)
  End Function
  Public Function LoadLibrary_A(ByVal FLLib As String) As IntPtr
    ' Each successful call adds one reference that FreeLibrary_A must later release; the handle is
    ' returned, not kept.
    Return LoadLibrary(FLLib)
  End Function
  Private Function FastLookAPI_Interface_LoadLibrary(ByVal FLLib As String) As IntPtr Implements FastLookAPI_Interface.LoadLibrary
    Return LoadLibrary_A(FLLib)
  End Function
  Public Function GetPrivateProfileInt_A(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultNo As Integer, ByVal FLUserIni As String) As Integer
    ' Returns DefaultNo when the key is absent, so a caller cannot tell a missing key from one set
    ' to that value.
    Return GetPrivateProfileInt(fieldsection, inifield, DefaultNo, FLUserIni)
  End Function
  Private Function FastLookAPI_Interface_GetPrivateProfileInt(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultNo As Integer, ByVal FLUserIni As String) As Integer Implements FastLookAPI_Interface.GetPrivateProfileInt
    Return GetPrivateProfileInt_A(fieldsection, inifield, DefaultNo, FLUserIni)
  End Function
  Public Function GetPrivateProfileString_A(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultStr As String, ByVal Answer As System.Text.StringBuilder, ByVal Size As Integer, ByVal UserIni As String) As Integer
    ' Size should not exceed Answer's Capacity, since the native side writes up to Size characters
    ' into the buffer the marshaller allocates.
    Return GetPrivateProfileString(fieldsection, inifield, DefaultStr, Answer, Size, UserIni)
  End Function
  Private Function FastLookAPI_Interface_GetPrivateProfileString(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultStr As String, ByVal Answer As System.Text.StringBuilder, ByVal Size As Integer, ByVal UserIni As String) As Integer Implements FastLookAPI_Interface.GetPrivateProfileString
    Return GetPrivateProfileString_A(fieldsection, inifield, DefaultStr, Answer, Size, UserIni)
  End Function
  Public Function GetWindowsDirectory_A(ByVal WinPath As System.Text.StringBuilder, ByVal Size As Integer) As Integer
    ' A result of Size or more means the buffer was too small and gives the size required.
    Return GetWindowsDirectory(WinPath, Size)
  End Function
  Private Function FastLookAPI_Interface_GetWindowsDirectory(ByVal WinPath As System.Text.StringBuilder, ByVal Size As Integer) As Integer Implements FastLookAPI_Interface.GetWindowsDirectory
    Return GetWindowsDirectory_A(WinPath, Size)
  End Function
  Public Function WritePrivateProfileString_A(ByVal fieldsection As String, ByVal inifield As String, ByVal FLPath As String, ByVal FLUserIni As String) As Integer
    ' Passing Nothing for FLPath deletes the key, so a Nothing value is not the same as writing an
    ' empty string.
    Return WritePrivateProfileString(fieldsection, inifield, FLPath, FLUserIni)
  End Function
  Private Function FastLookAPI_Interface_WritePrivateProfileString(ByVal fieldsection As String, ByVal inifield As String, ByVal FLPath As String, ByVal FLUserIni As String) As Integer Implements FastLookAPI_Interface.WritePrivateProfileString
    Return WritePrivateProfileString_A(fieldsection, inifield, FLPath, FLUserIni)
  End Function
  Public Function WinHelp_A(ByVal hWndMain As IntPtr, ByVal lpszHelp As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
    ' dwData is forwarded as a 32-bit Integer.
    Return WinHelp(hWndMain, lpszHelp, uCommand, dwData)
  End Function
  Private Function FastLookAPI_Interface_WinHelp(ByVal hWndMain As IntPtr, ByVal lpszHelp As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer Implements FastLookAPI_Interface.WinHelp
    Return WinHelp_A(hWndMain, lpszHelp, uCommand, dwData)
  End Function
  Public Function SetParent_A(ByVal WindToChange As IntPtr, ByVal NewParent As IntPtr) As IntPtr
    ' The previous parent handle is returned, which lets a caller restore it later with another
    ' call.
    Return SetParent(WindToChange, NewParent)
  End Function
  Private Function FastLookAPI_Interface_SetParent(ByVal WindToChange As IntPtr, ByVal NewParent As IntPtr) As IntPtr Implements FastLookAPI_Interface.SetParent
    Return SetParent_A(WindToChange, NewParent)
  End Function
  Public Function GetParent_A(ByVal ChildWind As IntPtr) As IntPtr
    ' IntPtr.Zero comes back for a top-level window without an owner.
    Return GetParent(ChildWind)
  End Function
  Private Function FastLookAPI_Interface_GetParent(ByVal ChildWind As IntPtr) As IntPtr Implements FastLookAPI_Interface.GetParent
    Return GetParent_A(ChildWind)
  End Function


  Public Function GetLastError_A() As Integer
    ' Useful only directly after the failing call on the same thread, since later calls on that
    ' thread can change the value.
    Return GetLastError()
  End Function
  Private Function FastLookAPI_Interface_GetLastError() As Integer Implements FastLookAPI_Interface.GetLastError
    Return GetLastError_A()
  End Function
  Public Function DeleteObject_A(ByVal hObject As IntPtr) As Integer
    ' A handle must be deleted once only; after a successful call it no longer refers to anything.
    Return DeleteObject(hObject)
  End Function
  Private Function FastLookAPI_Interface_DeleteObject(ByVal hObject As IntPtr) As Integer Implements FastLookAPI_Interface.DeleteObject
    Return DeleteObject_A(hObject)
  End Function
  Public Function GetTempFileName_A(ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As System.Text.StringBuilder) As Integer
    ' lpTempFileName should hold at least 260 characters; with wUnique 0 the file is created as
    ' well as named.
    Return GetTempFileName(lpszPath, lpPrefixString, wUnique, lpTempFileName)
  End Function
  Private Function FastLookAPI_Interface_GetTempFileName(ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As System.Text.StringBuilder) As Integer Implements FastLookAPI_Interface.GetTempFileName
    Return GetTempFileName_A(lpszPath, lpPrefixString, wUnique, lpTempFileName)
  End Function

  Public Function GlobalAddAtom_A(ByVal lpString As String) As Short
    ' The native ATOM is 16 bits, taken as Short bit for bit, so atoms from 0xC000 up are negative.
    Return GlobalAddAtom(lpString)
  End Function
  ''' <summary>
  ''' Passes through the Short atom returned by GlobalAddAtom_A unchanged.
  ''' </summary>
  Private Function FastLookAPI_Interface_GlobalAddAtom(ByVal lpString As String) As Short Implements FastLookAPI_Interface.GlobalAddAtom
    Return GlobalAddAtom_A(lpString)
  End Function
  Public Function GlobalDeleteAtom_A(ByVal nAtom As Short) As Short
    ' A result of 0 means success; a nonzero result equal to nAtom means the delete failed.
    Return GlobalDeleteAtom(nAtom)
  End Function
  Private Function FastLookAPI_Interface_GlobalDeleteAtom(ByVal nAtom As Short) As Short Implements FastLookAPI_Interface.GlobalDeleteAtom
    Return GlobalDeleteAtom_A(nAtom)
  End Function
  Public Function GlobalGetAtomName_A(ByVal nAtom As Short, ByVal lpBuffer As System.Text.StringBuilder, ByVal nSize As Integer) As Integer
    ' nSize is in characters and should not exceed lpBuffer's Capacity.
    Return GlobalGetAtomName(nAtom, lpBuffer, nSize)
  End Function
  Private Function FastLookAPI_Interface_GlobalGetAtomName(ByVal nAtom As Short, ByVal lpBuffer As System.Text.StringBuilder, ByVal nSize As Integer) As Integer Implements FastLookAPI_Interface.GlobalGetAtomName
    Return GlobalGetAtomName_A(nAtom, lpBuffer, nSize)
  End Function
  Public Function FindWindow_A(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    ' Returns IntPtr.Zero when nothing matches, so callers should test the result before using it.
    Return FindWindow(lpClassName, lpWindowName)
  End Function
  Private Function FastLookAPI_Interface_FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr Implements FastLookAPI_Interface.FindWindow
    Return FindWindow_A(lpClassName, lpWindowName)
  End Function
  Public Function SendMessage_A(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    ' Blocks until the target window has processed the message.
    Return SendMessage(hWnd, Msg, wParam, lParam)
  End Function
  Private Function FastLookAPI_Interface_SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer Implements FastLookAPI_Interface.SendMessage
    Return SendMessage_A(hWnd, Msg, wParam, lParam)
  End Function
  Public Function PostMessage_A(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    ' Returns immediately; the message is handled later by the window's thread.
    Return PostMessage(hWnd, Msg, wParam, lParam)
  End Function
  Private Function FastLookAPI_Interface_PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer Implements FastLookAPI_Interface.PostMessage
    Return PostMessage_A(hWnd, Msg, wParam, lParam)
  End Function
  Public Function SetForegroundWindow_A(ByVal hWnd As IntPtr) As Integer
    ' Windows may refuse the request, so the result must be checked.
    Return SetForegroundWindow(hWnd)
  End Function
  Private Function FastLookAPI_Interface_SetForegroundWindow(ByVal hWnd As IntPtr) As Integer Implements FastLookAPI_Interface.SetForegroundWindow
    Return SetForegroundWindow_A(hWnd)
  End Function
  Public Function SetActiveWindow_A(ByVal hWnd As IntPtr) As Integer
    ' Has an effect only for a window on the calling thread's message queue.
    Return SetActiveWindow(hWnd)
  End Function
  Private Function FastLookAPI_Interface_SetActiveWindow(ByVal hWnd As IntPtr) As Integer Implements FastLookAPI_Interface.SetActiveWindow
    Return SetActiveWindow_A(hWnd)
  End Function
  Public Function BringWindowToTop_A(ByVal hwnd As IntPtr) As Integer
    ' Nonzero on success.
    Return BringWindowToTop(hwnd)
  End Function
  Private Function FastLookAPI_Interface_BringWindowToTop(ByVal hwnd As IntPtr) As Integer Implements FastLookAPI_Interface.BringWindowToTop
    Return BringWindowToTop_A(hwnd)
  End Function

  ''' <summary>
  ''' Implements the interface by calling the Declare directly; unlike the other interface members
  ''' there is no Public SetWindowPos_A, so this call is reachable only through a
  ''' FastLookAPI_Interface reference.
  ''' </summary>
  Private Function FastLookAPI_Interface_SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Integer Implements FastLookAPI_Interface.SetWindowPos
    Return SetWindowPos(hWnd, hWndInsertAfter, X, Y, cx, cy, uFlags)
  End Function

End Class
