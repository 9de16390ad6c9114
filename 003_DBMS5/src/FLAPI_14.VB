Imports System.Runtime.InteropServices
Imports System.Text

Public Class FLAPI_14
   Implements FastLookAPI_Interface

   Private Const FLEng_Dll As String = "fleng32.dll"
   Private Const cSet As CharSet = CharSet.Ansi   ' or Unicode
   Private Const eSpell As Boolean = True

   Private Declare Function AddRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal CreateFlag As Integer) As Integer
   Private Declare Function BringToTop Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer) As Integer
   Private Declare Function BringLinkToFront Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer
   Private Declare Function BypassContextMenu Lib "fleng32.dll" (ByVal Channel As Integer, ByVal MenuIndex As Integer, ByVal YesNo As Integer) As Integer
   Private Declare Function CenterAndZoom Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Height As Double) As Integer
   Private Declare Function CloseDataChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
   Private Declare Function CloseDwgWindow Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
   Private Declare Function CloseEmbeddedOverLookWindow Lib "fleng32.dll" () As Integer
    Private Declare Function CloseOverLookWindow Lib "fleng32.dll" () As Integer
    Private Declare Function CompareFiles Lib "fleng32.dll" (ByVal CompareChannel As Integer, ByVal Channel1 As Integer, ByVal Channel2 As Integer, ByVal Color1 As Integer, ByVal Color2 As Integer, ByVal UseDialog As Integer) As Integer
    Private Declare Function CreateLinkEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal RedrawFlag As Integer) As Integer
    Private Declare Function CreateLinkEntityStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer, ByVal LinkType As Integer, ByVal StoreString As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal RedrawFlag As Integer) As Integer
    Private Declare Function CreateRedLayer Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal VisibleFlag As Integer, ByVal Color As Integer) As Integer
    Private Declare Function CreateRedEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByRef PointsArray As Double, ByVal Radius As Double, ByVal Rotation As Double, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer
    Private Declare Function CreateRedEntityStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal EntityType As Integer, ByVal NumPoints As Integer, ByVal PointsStr As String, ByVal RadiusStr As String, ByVal RotationStr As String, ByVal SymbolName As String, ByVal SymbolScaleStr As String, ByVal NoteText As String, ByVal RedrawFlag As Integer) As Integer
    Private Declare Function CreateRedSymbolFromSelectedEntities Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal DeleteSelectedEntities As Integer, ByVal OkToOverwriteSymbol As Integer) As Integer
    Private Declare Function DeleteLinkEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As Integer, ByVal EraseFlag As Integer) As Integer
    Private Declare Function DeleteLinkSymbolFromFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String) As Integer
    Private Declare Function DeleteRedEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal EraseFlag As Integer) As Integer
    Private Declare Function DeleteRedFills Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function DeleteRedLayer Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String) As Integer
    Private Declare Function DeleteRedSymbolFromFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String) As Integer
    Private Declare Function DoDragDropLinkSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer
    Private Declare Function DoDragDropRedSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer
    Private Declare Function DoesTagExist Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String) As Integer
    Private Declare Function DrawDwgFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
    Private Declare Function DrawDwgFileView Lib "fleng32.dll" (ByVal Channel As Integer, ByVal dwgName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Height As Double, ByVal ViewpointX As Double, ByVal ViewpointY As Double, ByVal ViewpointZ As Double) As Integer
    Private Declare Function DrawThisTempFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
    Private Declare Function DuplicateSelectedLinks Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function DuplicateSelectedRedlineEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function DwgWindowSize Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal w As Integer, ByVal h As Integer) As Integer
    Private Declare Function EmbeddedOverLookChangeChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function EmbeddedOverlookSetReticleStyle Lib "fleng32.dll" (ByVal Style As Integer, ByVal FillColor As String, ByVal BorderColor As String) As Integer
    Private Declare Function EmbeddedOverLookWindowSize Lib "fleng32.dll" (ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
    Private Declare Function EmbeddedOverLookZoomPrevious Lib "fleng32.dll" () As Integer
    Private Declare Function EmbeddedOverLookZoomToReticle Lib "fleng32.dll" () As Integer
    Private Declare Function EndMeasure Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function ExportFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Drawing As String, ByVal ToDrawing As String) As Integer
    Private Declare Function ExportLinkFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BaseDrawing As String, ByVal ToFile As String) As Integer
    Private Declare Function FindAllLinksThatContainLinks Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ByvalReturnString As StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
    Private Declare Function FindAllLinksWithinThisLink Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkID As Integer, ByVal ReturnString As StringBuilder, ByRef ReturnStringSize As Integer, ByVal Flag As Integer) As Integer
    Private Declare Function FindEntityAtCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X As Double, ByVal Y As Double) As Integer
    Private Declare Function FindFirstLink Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function FindFirstTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder) As Integer
    Private Declare Function FindFirstTagTypeAndName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal EntityType As StringBuilder, ByVal EntityName As StringBuilder) As Integer
    Private Declare Function FindNextLink Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function FindNextTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder) As Integer
    Private Declare Function FindNextTagTypeAndName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal EntityType As StringBuilder, ByVal EntityName As StringBuilder) As Integer
    Private Declare Function FindPlineAreaByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String) As Integer
    Private Declare Function FlashRedEntByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal Fcolor As Integer, ByVal Bcolor As Integer, ByVal Duration As Integer) As Integer
    Private Declare Function FLDrawBlock Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As String) As Integer
    Private Declare Function FLEngineVersion Lib "fleng32.dll" (ByVal FullVersion As StringBuilder) As Integer
    Private Declare Function FLFreeResources Lib "fleng32.dll" () As Integer
    Private Declare Function FLLogin Lib "fleng32.dll" (ByVal UserName As StringBuilder, ByVal Password As StringBuilder, ByVal UseDialog As Integer) As Integer
    Private Declare Function FLSetCursor Lib "fleng32.dll" (ByVal Channel As Integer, ByVal CursorIndex As Integer, ByVal CursorFile As String) As Integer
    Private Declare Function FLSetDialogControlColors Lib "fleng32.dll" (ByVal Type As Integer, ByVal SubType As Integer, ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Integer
    Private Declare Function GetClickCoordStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Button As Integer, ByVal Units As Integer, ByVal Xposition As StringBuilder, ByVal Yposition As StringBuilder) As Integer
    Private Declare Function GetColorInfo Lib "fleng32.dll" (ByVal ColorNum As Integer, ByVal RGBVal As StringBuilder, ByVal ColorName As StringBuilder) As Integer
    Private Declare Function GetColorPaletteIndex Lib "fleng32.dll" (ByVal hwndParent As Integer, ByVal x As Integer, ByVal y As Integer, ByRef ColorNum As Integer, ByVal RGBstr As StringBuilder, ByVal ColorName As StringBuilder) As Integer
    Private Declare Function GetCurrentLayoutName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As StringBuilder) As Integer
    Private Declare Function GetDrawingExtents Lib "fleng32.dll" (ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Private Declare Function GetDrawingExtentsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As StringBuilder, ByVal Y1 As StringBuilder, ByVal X2 As StringBuilder, ByVal Y2 As StringBuilder) As Integer
    Private Declare Function GetDrawingWindowRectStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Left As StringBuilder, ByVal Top As StringBuilder, ByVal Right As StringBuilder, ByVal Bottom As StringBuilder) As Integer
    Private Declare Function GetDroppedFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    Private Declare Function GetDwgCreateDate Lib "fleng32.dll" (ByVal Channel As Integer, ByVal CreateDate As StringBuilder, ByVal CreateTime As StringBuilder) As Integer
    Private Declare Function GetDwgEditTime Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EditTime As StringBuilder) As Integer
    Private Declare Function GetDwgElapsedTimer Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ElapsedTime As StringBuilder) As Integer
    Private Declare Function GetDwgName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    Private Declare Function GetDwgThumbNail Lib "fleng32.dll" (ByVal DrawingFileName As String, ByVal BitmapFileName As String) As IntPtr
    Private Declare Function GetDwgUpdateDate Lib "fleng32.dll" (ByVal Channel As Integer, ByVal UpdateDate As StringBuilder, ByVal UpdateTime As StringBuilder) As Integer
    Private Declare Function GetEntityDataByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetEntityInfoByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetFastLookINIEntry Lib "fleng32.dll" (ByVal Tag As String, ByVal Value As StringBuilder, ByVal DefaultStr As String, ByVal Section As String, ByVal Path As String, ByVal GetFromINI As Integer) As Integer
    Private Declare Function GetFirstBlockInsert Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Private Declare Function GetFirstBlockName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Private Declare Function GetFirstDroppedFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    Private Declare Function GetFirstEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EntityType As String, ByVal LayoutList As String) As Integer
    Private Declare Function GetFirstEntityData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetFirstEntityInfo Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetFirstEntityInRect Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EntityType As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Mode As Integer) As Integer
    Private Declare Function GetFirstLayerConfigName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerConfigName As StringBuilder) As Integer
    Private Declare Function GetFirstLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    Private Declare Function GetFirstLayoutName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As StringBuilder) As Integer
    Private Declare Function GetFirstLinkSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer
    Private Declare Function GetFirstObjectDataField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As StringBuilder, ByRef NumFields As Integer, ByVal FieldName As StringBuilder, ByVal FieldDescription As StringBuilder, ByVal Value As StringBuilder, ByVal FieldType As StringBuilder) As Integer
    Private Declare Function GetFirstObjectDataTableField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As StringBuilder, ByRef NumFields As Integer, ByVal FieldName As StringBuilder, ByVal FieldDescription As StringBuilder, ByVal DefaultValue As StringBuilder, ByVal FieldType As StringBuilder) As Integer
    Private Declare Function GetFirstRasterReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal RasterFileName As StringBuilder) As Integer
    Private Declare Function GetFirstRedFontStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FontStyleName As StringBuilder) As Integer
    Private Declare Function GetFirstRedLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    Private Declare Function GetFirstRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedlineFileName As String, ByVal ReferenceFileName As StringBuilder) As Integer
    Private Declare Function GetFirstRedLineStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LineStyleName As StringBuilder) As Integer
    Private Declare Function GetFirstRedSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer
    Private Declare Function GetFirstSelEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Reserved As Integer) As Integer
    Private Declare Function GetFirstTextEntity Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function GetFirstViewName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As StringBuilder) As Integer
    Private Declare Function GetFirstXrefBlock Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal BlockName As StringBuilder) As Integer
    Private Declare Function GetFLConfig Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Index As Integer, ByRef Flag As Integer, ByVal StringVal As StringBuilder) As Integer
    Private Declare Sub GetFLSn Lib "fleng32.dll" (ByVal SerialNum As StringBuilder)
    <DllImport(FLEng_Dll)>
    Private Shared Function GetFLStatus(ByVal Channel As Integer, ByVal Tag As Integer) As Integer
    End Function
    Private Declare Function GetLayerAttributes Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal Attrib As Integer) As Integer
    Private Declare Function GetLinkData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As StringBuilder) As Integer
    Private Declare Function GetLinkHandle Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function GetLinkString Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkString As StringBuilder) As Integer
    Private Declare Function GetLinkSymbolBitmap Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorIndexOrRGB As String, ByVal ForeColorIndexOrRGB As String, ByRef hBitmap As IntPtr) As Integer
    Private Declare Function GetLinkSymbolSize Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
    Private Declare Function GetLinkSymbolSizeStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByVal SizeStr As StringBuilder) As Integer
    Private Declare Function GetMasterRedlineFileName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal OriginalFileName As String, ByVal MasterFileName As StringBuilder) As Integer
    Private Declare Function GetMeasure Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Measurement As StringBuilder) As Integer
    Private Declare Function GetMultiplier Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As Integer, ByVal Mutiplier As StringBuilder) As Integer
    Private Declare Function GetNamedViewInfoByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As String, ByVal Tag As String, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetNextBlockInsert Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Private Declare Function GetNextBlockName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Private Declare Function GetNextDroppedFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As StringBuilder) As Integer
    Private Declare Function GetNextEntity Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function GetNextEntityInRect Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function GetNextEntityData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetNextEntityInfo Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetNextLayerConfigName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerConfigName As StringBuilder) As Integer
    Private Declare Function GetNextLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    Private Declare Function GetNextLayoutName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As StringBuilder) As Integer
    Private Declare Function GetNextLinkSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer
    Private Declare Function GetNextObjectDataField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As StringBuilder, ByRef NumFields As Integer, ByVal FieldName As StringBuilder, ByVal FieldDescription As StringBuilder, ByVal Value As StringBuilder, ByVal FieldType As StringBuilder) As Integer
    Private Declare Function GetNextObjectDataTableField Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TableName As StringBuilder, ByRef NumFields As Integer, ByVal FieldName As StringBuilder, ByVal FieldDescription As StringBuilder, ByVal DefaultValue As StringBuilder, ByVal FieldType As StringBuilder) As Integer
    Private Declare Function GetNextRasterReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RasterFileName As StringBuilder) As Integer
    Private Declare Function GetNextRedFontStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FontStyleName As StringBuilder) As Integer
    Private Declare Function GetNextRedLayerName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As StringBuilder) As Integer
    Private Declare Function GetNextRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ReferenceFileName As StringBuilder) As Integer
    Private Declare Function GetNextRedLineStyleName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LineStyleName As StringBuilder) As Integer
    Private Declare Function GetNextRedSymbolName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As StringBuilder) As Integer
    Private Declare Function GetNextSelEntity Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As StringBuilder, ByVal Reserved As Integer) As Integer
    Private Declare Function GetNextTextEntity Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function GetNextViewName Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As StringBuilder) As Integer
    Private Declare Function GetNextXrefBlock Lib "fleng32.dll" (ByVal Channel As Integer, ByVal BlockName As StringBuilder) As Integer
    Private Declare Function GetNumberOfPages Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
    Private Declare Function GetNumSelectedEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function GetPolygonAreaByHandle Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String) As Double
    Private Declare Function GetPrinterProperty Lib "fleng32.dll" (ByVal OptionIndex As Integer, ByVal Value As StringBuilder) As Integer
    Private Declare Function GetRectCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Private Declare Function GetRectCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As StringBuilder, ByVal Y1 As StringBuilder, ByVal X2 As StringBuilder, ByVal Y2 As StringBuilder) As Integer
    Private Declare Function GetRedEntityProperties Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As StringBuilder) As Integer
    Private Declare Function GetRedLayerSettings Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal PropIndex As Integer, ByVal ValueString As StringBuilder) As Integer
    Private Declare Function GetRedlineAttribute Lib "fleng32.dll" (ByVal Channel As Integer, ByVal AttributeStr As StringBuilder) As Integer
    Private Declare Function GetRedlineFileStatus Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal Index As Integer, ByVal Reserved As String) As Integer
    Private Declare Function GetRedlineGroupProperties Lib "fleng32.dll" (ByVal Channel As Integer, ByVal GroupName As String, ByVal PropIndex As Integer, ByVal PropertyString As StringBuilder) As Integer
    Private Declare Function GetRedlinePath Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedlinePath As StringBuilder) As Integer
    Private Declare Function GetRedSymbolSize Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
    Private Declare Function GetRedSymbolBitmap Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolName As String, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColorRGB As String, ByVal ForeColorRGB As String, ByRef hBitmap As IntPtr) As Integer
    Private Declare Function GetUser Lib "fleng32.dll" (ByVal UserName As StringBuilder, ByVal Password As StringBuilder) As Integer
    Private Declare Function GetViewPoint Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Xpos As StringBuilder, ByVal Ypos As StringBuilder, ByVal Zpos As StringBuilder) As Integer
    Private Declare Function GetWindowCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
    Private Declare Function GetWindowCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As StringBuilder, ByVal Y1 As StringBuilder, ByVal X2 As StringBuilder, ByVal Y2 As StringBuilder) As Integer
    Private Declare Function HatchRedEntByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String) As Integer
    Private Declare Function HatchTextPlineByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal Delimeter As String) As Integer
    Private Declare Function HideAllLinks Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function HighlightPolygon Lib "fleng32.dll" (ByVal Channel As Integer, ByVal EntityHandle As String, ByVal Color As Integer) As Integer
    Private Declare Function IdentifyFileType Lib "fleng32.dll" (ByVal FileName As String) As Integer
    Private Declare Function ImageToPixelCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X As StringBuilder, ByVal Y As StringBuilder) As Integer
    Private Declare Function ImportCadToRed Lib "fleng32.dll" (ByVal Channel As Integer, ByVal CadLayer As String, ByVal RedLayer As String, ByVal DelRedBeforeAddFlag As Integer, ByVal CreateNewRedLayerFlag As Integer) As Integer
    Private Declare Function InsertLinkSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkType As Integer, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal DataString As String, ByVal OverwritePriority As Integer) As Integer
    Private Declare Function InsertRedSymbol Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Tag As String, ByVal SymbolName As String, ByVal SymbolScale As Double, ByVal ColorIndexOrRGB As String, ByVal Rotation As Double, ByVal OverwritePriority As Integer) As Integer
    Private Declare Function IsAcadDwg Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
    Private Declare Function KillRedlineFlash Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LinkHistoryGetFirst Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As StringBuilder, ByVal strlen As Integer) As Integer
    Private Declare Function LinkHistoryGetNext Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As StringBuilder, ByVal strlen As Integer) As Integer
    Private Declare Function LinkReloadFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
    Private Declare Function LinkSaveNow Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadBlockAttributes Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadBlockInsertAttributes Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadBlockInsertData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadBlockInsertInfo Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadDatabaseLinkData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadExtendedData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadFileForData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
    Private Declare Function LoadObjectData Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadObjectDataTables Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadPolygons Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function LoadTextEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function MakeLink Lib "fleng32.dll" (ByVal Channel As Integer, ByVal StoreString As String, ByVal Capt As String, ByVal TextHeight As Double, ByVal Color As Integer, ByVal HideFlag As Integer, ByVal PlineFlag As Integer) As Integer
    Private Declare Function MakeRedAttributeTags Lib "fleng32.dll" (ByVal Channel As Short, ByVal RedLayer As String, ByVal TextToAddToNote As String, ByVal AddTextBeforeNoteFlag As Integer, ByVal AddSpaceFlag As Integer) As Integer
    Private Declare Function MouseClickAction Lib "fleng32.dll" (ByVal Channel As Integer, ByVal MouseButtonNum As Integer, ByVal TypeAction As Integer, ByVal SubAction As Integer, ByVal ThirdParam As Integer, ByVal MenuString As String) As Integer
    Private Declare Function MoveSelectedLinks Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function MoveSelectedRedlineEntities Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function OpenDataChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function OpenDwgWindow Lib "fleng32.dll" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
    Private Declare Function OpenDwgWindowName Lib "fleng32.dll" (ByVal ParentName As String, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As IntPtr
    Private Declare Function OpenEmbeddedOverLookWindow Lib "fleng32.dll" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer) As Integer
    Private Declare Function OpenFileDialog Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As StringBuilder, ByVal FileTypes As StringBuilder, ByVal Overwrite As Integer) As Integer
    Private Declare Function OpenOverLookWindow Lib "fleng32.dll" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal WinTitle As String) As IntPtr
    Private Declare Function OverLookChangeChannel Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function PixelToImageCoordsStr Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X As StringBuilder, ByVal Y As StringBuilder) As Integer
    Private Declare Function PostDrawWndCommand Lib "fleng32.dll" (ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Private Declare Function PlaceDwgNote Lib "fleng32.dll" (ByVal Channel As Integer, ByVal NoteStr As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal Color As Integer, ByVal Height As Double, ByVal Length As String) As Integer
    Private Declare Function PlaceRectangle Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Color As Integer) As Integer
    Private Declare Function PrintFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As String, ByVal Dialog As Integer) As Integer
    Private Declare Function PrintFileOptions Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Private Declare Function PrintFileToFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileMask As String, ByVal OutFileMask As String, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Private Declare Function RedEntFillByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TagName As String, ByVal FillType As Integer, ByVal Color As Integer, ByVal PaintNow As Integer) As Integer
    Private Declare Function RedlineReloadFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal RedrawNow As Integer) As Integer
    Private Declare Function RedlineSaveNow Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function RedSymbolPlaceAtDWGCoords Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SymbolFile As String, ByVal SymbolName As String, ByVal Xcoord As Double, ByVal Ycoord As Double, ByVal ScaleFactor As Double) As Integer
    Private Declare Function RemoveRedlineReference Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal DeleteFlag As Integer) As Integer
    Private Declare Function RenameLinkSymbolInFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer
    Private Declare Function RenameRedSymbolInFile Lib "fleng32.dll" (ByVal Channel As Integer, ByVal NewSymbolName As String, ByVal OldSymbolName As String) As Integer
    Private Declare Function SaveCurrentLayerConfig Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ConfigName As String) As Integer
    Private Declare Function SaveRedlineReferencesToFile Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function SearchDialog Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As StringBuilder, ByVal FileNameMask As StringBuilder, ByVal OverWriteFlag As Integer) As Integer
    Private Declare Function SelectLinkEntityByHandle Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal SelectDeselect As Integer) As Integer
    Private Declare Function SelectRedlineEntitiesByTag Lib "fleng32.dll" (ByVal Channel As Integer, ByVal szTags As String, ByVal SelectFlag As Integer) As Integer
    Private Declare Function SendDrawWndCommand Lib "fleng32.dll" (ByVal Channel As Integer, ByVal WinMessage As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Private Declare Function SendFLCommand Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Param1 As Integer, ByVal Param2 As Integer) As Integer
    Private Declare Function SendLinkToBack Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal RedrawNow As Integer) As Integer
    Private Declare Function SetActiveLayout Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As String, ByVal ApplyToCurrentFile As Integer) As Integer
    Private Declare Function SetClickSettings Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Index As Integer, ByVal dX As Integer, ByVal dY As Integer) As Integer
    Private Declare Function SetCoordsCallBack Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Address As CoordsCallBack) As Integer
    Private Declare Function SetCurrentWorkingDir Lib "fleng32.dll" (ByVal Channel As Integer, ByVal WorkingPath As String) As Integer
    Private Declare Function SetEventCallBack Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Address As EventCallBack) As Integer
    Private Declare Function SetEventCallBackEx Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Address As EventCallBackEx) As Integer
    Private Declare Function SetFindLinkHandleMode Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function SetFlashColor Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer
    Private Declare Function SetFLConfig Lib "fleng32.dll" (ByVal Channel As Integer, ByVal IndexNo As Integer, ByVal FlagNo As Integer, ByVal StrVal As String) As Integer
    Private Declare Function SetFLPrinter Lib "fleng32.dll" (ByVal PrinterName As String) As Integer
    Private Declare Function SetLayerAttributes Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal Visible As Integer, ByVal ColorIndex As Integer) As Integer
    Private Declare Function SetLinkData Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal DataType As Integer, ByVal DataString As String) As Integer
    <DllImport(FLEng_Dll)>
    Private Shared Function SetLinkDialogCallback(ByVal Channel As Integer, ByVal Address As LinkDialogCallBack) As Integer
    End Function
    Private Declare Function SetPageNumber Lib "fleng32.dll" (ByVal Channel As Integer, ByVal PageNumber As Integer) As Integer
    Private Declare Function SetPrinterProperty Lib "fleng32.dll" (ByVal OptionIndex As Integer, ByVal Value As String) As Integer
    Private Declare Function SetPrintOptions Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Mode As Integer, ByVal Selection As Integer, ByVal PScale As Double, ByVal AScale As Double, ByVal xoff As Double, ByVal yoff As Double, ByVal Copies As Integer) As Integer
    Private Declare Function SetPrintStamp Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TextString As String, ByVal Position As Integer, ByVal DateAndTimeVal As Integer, ByVal Background As Integer, ByVal Font As String, ByVal Size As Integer, ByVal Style As String, ByVal Last As Integer) As Integer
    Private Declare Function SetRedEntityProperties Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Handle As String, ByVal PropIndex As Integer, ByVal PropertyString As String, ByVal RedrawFlag As Integer) As Integer
    Private Declare Function SetRedLayerSettings Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayerName As String, ByVal IndexFlag As Integer, ByVal ValueString As String) As Integer
    Private Declare Function SetRedlineFileStatus Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal PropertyIndex As Integer, ByVal PropertyValue As Integer, ByVal Reserved As String) As Integer
    Private Declare Function SetRedlinePath Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String) As Integer
    Private Declare Function SetViewPoint Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double) As Integer
    Private Declare Function ShowAllLinks Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function StartLinkFlash Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer, ByVal Duration As Integer, ByVal ForeGround As Integer, ByVal Background As Integer) As Integer
    Private Declare Function StartMeasure Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Mode As Integer) As Integer
    Private Declare Function StopDrawing Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function StopLinkFlash Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LinkHandle As Integer) As Integer
    Private Declare Function SyncLinkFlash Lib "fleng32.dll" (ByVal Channel As Integer, ByVal SyncLevel As Integer) As Integer
    Private Declare Function TogglePrintText Lib "fleng32.dll" (ByVal Channel As Integer, ByVal Mode As Integer) As Integer
    Private Declare Function UpdateRedlineAttributes Lib "fleng32.dll" (ByVal Channel As Integer, ByVal TagFile As String, ByVal Delimiter As String, ByVal EndOfLine As String) As Integer
    Private Declare Function ViewLayout Lib "fleng32.dll" (ByVal Channel As Integer, ByVal LayoutName As String) As Integer
    Private Declare Function ViewStoredView Lib "fleng32.dll" (ByVal Channel As Integer, ByVal ViewName As String) As Integer
    Private Declare Function ZoomDuringSelection Lib "fleng32.dll" (ByVal Channel As Integer) As Integer
    Private Declare Function ZoomToRect Lib "fleng32.dll" (ByVal Channel As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Integer

    '*****************************************************************
    'Release 12 APIs
    '*****************************************************************
    <DllImport(FLEng_Dll)>
    Private Shared Function FLColorTest(ByVal hWhdParent As IntPtr) As Integer
    End Function

    Private Declare Function GetFLConfigNull Lib "fleng32.dll" Alias "GetFLConfig" (ByVal Channel As Integer, ByVal IndexNo As Integer, ByRef FlagNo As Integer, ByVal StrVal As Integer) As Integer
    Private Declare Function OEM_OpenDwgWindow Lib "fleng32.dll" (ByVal hParent As IntPtr, ByVal Channel As Integer, ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal wWidth As Integer, ByVal sHeight As Integer, ByVal Code As Integer) As IntPtr
    Private Declare Function GetDwgBitMap Lib "fleng32.dll" (ByVal Channel As Integer, ByRef hBitmap As IntPtr) As Integer
    Private Declare Function ChangePassword Lib "fleng32.dll" () As Integer
    Private Declare Sub ShowVersions Lib "fleng32.dll" (ByVal hwndParent As IntPtr)
    Private Declare Function HasRight Lib "fleng32.dll" (ByVal Index As Integer) As Integer
    Private Declare Function SetRight Lib "fleng32.dll" (ByVal Index As Integer, ByVal OnOff As Integer) As Integer


    Private Declare Function FLSetDebugLoggingMode Lib "fleng32.dll" (ByVal BitSwitch As Integer) As Integer
    Private Declare Function WriteProblemReport Lib "fleng32.dll" (ByVal Channel As Integer, ByVal FileName As String, ByVal Subject As String, ByVal Description As String) As Integer
    Private Declare Sub SetBypassSwitch Lib "fleng32.dll" (ByVal Peram1 As Integer, ByVal Code As Integer)

    'IDENTITY
    <DllImport("kernel32.dll")>
    Private Shared Function FreeLibrary(ByVal LibHandle As IntPtr) As Integer
    End Function
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function LoadLibrary(ByVal FLLib As String) As IntPtr
    End Function
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function GetPrivateProfileInt(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultNo As Integer, ByVal FLUserIni As String) As Integer
    End Function
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function GetPrivateProfileString(ByVal fieldsection As String, ByVal inifield As String, ByVal DefaultStr As String, ByVal Answer As StringBuilder, ByVal Size As Integer, ByVal UserIni As String) As Integer
    End Function
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function GetWindowsDirectory(ByVal WinPath As StringBuilder, ByVal Size As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function WritePrivateProfileString(ByVal fieldsection As String, ByVal inifield As String, ByVal FLPath As String, ByVal FLUserIni As String) As Integer
    End Function
    <DllImport("user32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function WinHelp(ByVal hWndMain As IntPtr, ByVal lpszHelp As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
    End Function
    <DllImport("user32.dll")>
    Private Shared Function SetParent(ByVal WindToChange As IntPtr, ByVal NewParent As IntPtr) As IntPtr
    End Function
    <DllImport("user32.dll")>
    Private Shared Function GetParent(ByVal ChildWind As IntPtr) As IntPtr
    End Function
    <DllImport("kernel32.dll")>
    Private Shared Function GetLastError() As Integer
    End Function
    <DllImport("gdi32.dll")>
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Integer
    End Function
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function GetTempFileName(ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As StringBuilder) As Integer
    End Function

    'IDENTITY
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function GlobalAddAtom(ByVal lpString As String) As UShort
    End Function
    <DllImport("kernel32.dll")>
    Private Shared Function GlobalDeleteAtom(ByVal nAtom As UShort) As UShort
    End Function
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function GlobalGetAtomName(ByVal nAtom As UShort, ByVal lpBuffer As StringBuilder, ByVal nSize As Integer) As Integer
    End Function
    <DllImport("user32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function
    <DllImport("user32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    End Function

    <DllImport("user32.dll")>
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Integer
    End Function
    <DllImport("user32.dll")>
    Private Shared Function SetActiveWindow(ByVal hWnd As IntPtr) As Integer
    End Function
    <DllImport("user32.dll")>
    Private Shared Function BringWindowToTop(ByVal hwnd As IntPtr) As Integer
    End Function
    <DllImport("user32.dll")>
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Integer
    End Function
    '************************************************************************
    'IDENTITY - The following are wrappers around the actual DLL calls.
    '************************************************************************
    Public Sub GetFLSn_A(ByVal SerialNum As StringBuilder)
        GetFLSn(SerialNum)
    End Sub
    Private Sub FastLookAPI_Interface_GetFLSn(ByVal SerialNum As StringBuilder) Implements FastLookAPI_Interface.GetFLSn
        GetFLSn_A(SerialNum)
    End Sub
    Public Sub SetBypassSwitch_A(ByVal Peram1 As Integer, ByVal Code As Integer)
        SetBypassSwitch(Peram1, Code)
    End Sub
    Private Sub FastLookAPI_Interface_SetBypassSwitch(ByVal Peram1 As Integer, ByVal Code As Integer) Implements FastLookAPI_Interface.SetBypassSwitch
        SetBypassSwitch_A(Peram1, Code)
    End Sub
    Public Sub ShowVersions_A(ByVal hwndParent As IntPtr)
        ShowVersions(hwndParent)
    End Sub
    Private Sub FastLookAPI_Interface_ShowVersions(ByVal hwndParent As IntPtr) Implements FastLookAPI_Interface.ShowVersions
        ShowVersions_A(hwndParent)
    End Sub
#Region "Generated FastLook API 14 Code"
    Public Function AddRedlineReference_A(Channel As Integer, FileName As String, CreateFlag As Integer) As Integer
        Return AddRedlineReference(Channel, FileName, CreateFlag)
    End Function
    Private Function FastLookAPI_Interface_AddRedlineReference(Channel As Integer, FileName As String, CreateFlag As Integer) As Integer Implements FastLookAPI_Interface.AddRedlineReference
        Return AddRedlineReference_A(Channel, FileName, CreateFlag)
    End Function
    Public Function BringLinkToFront_A(Channel As Integer, LinkHandle As Integer, RedrawNow As Integer) As Integer
        Return BringLinkToFront(Channel, LinkHandle, RedrawNow)
    End Function
    Private Function FastLookAPI_Interface_BringLinkToFront(Channel As Integer, LinkHandle As Integer, RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.BringLinkToFront
        Return BringLinkToFront_A(Channel, LinkHandle, RedrawNow)
    End Function
    Public Function BringToTop_A(Channel As Integer, Handle As Integer) As Integer
        Return BringToTop(Channel, Handle)
    End Function
    Private Function FastLookAPI_Interface_BringToTop(Channel As Integer, Handle As Integer) As Integer Implements FastLookAPI_Interface.BringToTop
        Return BringToTop_A(Channel, Handle)
    End Function
    Public Function BypassContextMenu_A(Channel As Integer, MenuIndex As Integer, YesNo As Integer) As Integer
        Return BypassContextMenu(Channel, MenuIndex, YesNo)
    End Function
    Private Function FastLookAPI_Interface_BypassContextMenu(Channel As Integer, MenuIndex As Integer, YesNo As Integer) As Integer Implements FastLookAPI_Interface.BypassContextMenu
        Return BypassContextMenu_A(Channel, MenuIndex, YesNo)
    End Function
    Public Function CenterAndZoom_A(Channel As Integer, X1 As Double, Y1 As Double, Height As Double) As Integer
        Return CenterAndZoom(Channel, X1, Y1, Height)
    End Function
    Private Function FastLookAPI_Interface_CenterAndZoom(Channel As Integer, X1 As Double, Y1 As Double, Height As Double) As Integer Implements FastLookAPI_Interface.CenterAndZoom
        Return CenterAndZoom_A(Channel, X1, Y1, Height)
    End Function
    Public Function ChangePassword_A() As Integer
        Return ChangePassword()
    End Function
    Private Function FastLookAPI_Interface_ChangePassword() As Integer Implements FastLookAPI_Interface.ChangePassword
        Return ChangePassword_A()
    End Function
    Public Function CloseDataChannel_A(Channel As Integer) As Integer
        Return CloseDataChannel(Channel)
    End Function
    Private Function FastLookAPI_Interface_CloseDataChannel(Channel As Integer) As Integer Implements FastLookAPI_Interface.CloseDataChannel
        Return CloseDataChannel_A(Channel)
    End Function
    Public Function CloseDwgWindow_A(Channel As Integer) As Integer
        Return CloseDwgWindow(Channel)
    End Function
    Private Function FastLookAPI_Interface_CloseDwgWindow(Channel As Integer) As Integer Implements FastLookAPI_Interface.CloseDwgWindow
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
    Public Function CompareFiles_A(CompareChannel As Integer, Channel1 As Integer, Channel2 As Integer, Color1 As Integer, Color2 As Integer, UseDialog As Integer) As Integer
        Return CompareFiles(CompareChannel, Channel1, Channel2, Color1, Color2, UseDialog)
    End Function
    Private Function FastLookAPI_Interface_CompareFiles(CompareChannel As Integer, Channel1 As Integer, Channel2 As Integer, Color1 As Integer, Color2 As Integer, UseDialog As Integer) As Integer Implements FastLookAPI_Interface.CompareFiles
        Return CompareFiles_A(CompareChannel, Channel1, Channel2, Color1, Color2, UseDialog)
    End Function
    Public Function CreateLinkEntity_A(Channel As Integer, Handle As Integer, LinkType As Integer, StoreString As String, EntityType As Integer, NumPoints As Integer, ByRef PointsArray As Double, Radius As Double, Rotation As Double, SymbolName As String, SymbolScale As Double, RedrawFlag As Integer) As Integer
        Return CreateLinkEntity(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, RedrawFlag)
    End Function
    Private Function FastLookAPI_Interface_CreateLinkEntity(Channel As Integer, Handle As Integer, LinkType As Integer, StoreString As String, EntityType As Integer, NumPoints As Integer, ByRef PointsArray As Double, Radius As Double, Rotation As Double, SymbolName As String, SymbolScale As Double, RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateLinkEntity
        Return CreateLinkEntity_A(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, RedrawFlag)
    End Function
    Public Function CreateLinkEntityStr_A(Channel As Integer, Handle As Integer, LinkType As Integer, StoreString As String, EntityType As Integer, NumPoints As Integer, PointsStr As String, RadiusStr As String, RotationStr As String, SymbolName As String, SymbolScaleStr As String, RedrawFlag As Integer) As Integer
        Return CreateLinkEntityStr(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, RedrawFlag)
    End Function
    Private Function FastLookAPI_Interface_CreateLinkEntityStr(Channel As Integer, Handle As Integer, LinkType As Integer, StoreString As String, EntityType As Integer, NumPoints As Integer, PointsStr As String, RadiusStr As String, RotationStr As String, SymbolName As String, SymbolScaleStr As String, RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateLinkEntityStr
        Return CreateLinkEntityStr_A(Channel, Handle, LinkType, StoreString, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, RedrawFlag)
    End Function
    Public Function CreateRedEntity_A(Channel As Integer, Handle As String, EntityType As Integer, NumPoints As Integer, ByRef PointsArray As Double, Radius As Double, Rotation As Double, SymbolName As String, SymbolScale As Double, NoteText As String, RedrawFlag As Integer) As Integer
        Return CreateRedEntity(Channel, Handle, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, NoteText, RedrawFlag)
    End Function
    Private Function FastLookAPI_Interface_CreateRedEntity(Channel As Integer, Handle As String, EntityType As Integer, NumPoints As Integer, ByRef PointsArray As Double, Radius As Double, Rotation As Double, SymbolName As String, SymbolScale As Double, NoteText As String, RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateRedEntity
        Return CreateRedEntity_A(Channel, Handle, EntityType, NumPoints, PointsArray, Radius, Rotation, SymbolName, SymbolScale, NoteText, RedrawFlag)
    End Function
    Public Function CreateRedEntityStr_A(Channel As Integer, Handle As String, EntityType As Integer, NumPoints As Integer, PointsStr As String, RadiusStr As String, RotationStr As String, SymbolName As String, SymbolScaleStr As String, NoteText As String, RedrawFlag As Integer) As Integer
        Return CreateRedEntityStr(Channel, Handle, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, NoteText, RedrawFlag)
    End Function
    Private Function FastLookAPI_Interface_CreateRedEntityStr(Channel As Integer, Handle As String, EntityType As Integer, NumPoints As Integer, PointsStr As String, RadiusStr As String, RotationStr As String, SymbolName As String, SymbolScaleStr As String, NoteText As String, RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.CreateRedEntityStr
        Return CreateRedEntityStr_A(Channel, Handle, EntityType, NumPoints, PointsStr, RadiusStr, RotationStr, SymbolName, SymbolScaleStr, NoteText, RedrawFlag)
    End Function
    Public Function CreateRedLayer_A(Channel As Integer, LayerName As String, VisibleFlag As Integer, Color As Integer) As Integer
        Return CreateRedLayer(Channel, LayerName, VisibleFlag, Color)
    End Function
    Private Function FastLookAPI_Interface_CreateRedLayer(Channel As Integer, LayerName As String, VisibleFlag As Integer, Color As Integer) As Integer Implements FastLookAPI_Interface.CreateRedLayer
        Return CreateRedLayer_A(Channel, LayerName, VisibleFlag, Color)
    End Function
    Public Function CreateRedSymbolFromSelectedEntities_A(Channel As Integer, SymbolName As String, SymbolFile As String, DeleteSelectedEntities As Integer, OkToOverwriteSymbol As Integer) As Integer
        Return CreateRedSymbolFromSelectedEntities(Channel, SymbolName, SymbolFile, DeleteSelectedEntities, OkToOverwriteSymbol)
    End Function
    Private Function FastLookAPI_Interface_CreateRedSymbolFromSelectedEntities(Channel As Integer, SymbolName As String, SymbolFile As String, DeleteSelectedEntities As Integer, OkToOverwriteSymbol As Integer) As Integer Implements FastLookAPI_Interface.CreateRedSymbolFromSelectedEntities
        Return CreateRedSymbolFromSelectedEntities_A(Channel, SymbolName, SymbolFile, DeleteSelectedEntities, OkToOverwriteSymbol)
    End Function
    Public Function DeleteLinkEntity_A(Channel As Integer, Handle As Integer, EraseFlag As Integer) As Integer
        Return DeleteLinkEntity(Channel, Handle, EraseFlag)
    End Function
    Private Function FastLookAPI_Interface_DeleteLinkEntity(Channel As Integer, Handle As Integer, EraseFlag As Integer) As Integer Implements FastLookAPI_Interface.DeleteLinkEntity
        Return DeleteLinkEntity_A(Channel, Handle, EraseFlag)
    End Function
    Public Function DeleteLinkSymbolFromFile_A(Channel As Integer, SymbolName As String) As Integer
        Return DeleteLinkSymbolFromFile(Channel, SymbolName)
    End Function
    Private Function FastLookAPI_Interface_DeleteLinkSymbolFromFile(Channel As Integer, SymbolName As String) As Integer Implements FastLookAPI_Interface.DeleteLinkSymbolFromFile
        Return DeleteLinkSymbolFromFile_A(Channel, SymbolName)
    End Function
    Public Function DeleteRedEntity_A(Channel As Integer, Handle As String, EraseFlag As Integer) As Integer
        Return DeleteRedEntity(Channel, Handle, EraseFlag)
    End Function
    Private Function FastLookAPI_Interface_DeleteRedEntity(Channel As Integer, Handle As String, EraseFlag As Integer) As Integer Implements FastLookAPI_Interface.DeleteRedEntity
        Return DeleteRedEntity_A(Channel, Handle, EraseFlag)
    End Function
    Public Function DeleteRedFills_A(Channel As Integer) As Integer
        Return DeleteRedFills(Channel)
    End Function
    Private Function FastLookAPI_Interface_DeleteRedFills(Channel As Integer) As Integer Implements FastLookAPI_Interface.DeleteRedFills
        Return DeleteRedFills_A(Channel)
    End Function
    Public Function DeleteRedLayer_A(Channel As Integer, LayerName As String) As Integer
        Return DeleteRedLayer(Channel, LayerName)
    End Function
    Private Function FastLookAPI_Interface_DeleteRedLayer(Channel As Integer, LayerName As String) As Integer Implements FastLookAPI_Interface.DeleteRedLayer
        Return DeleteRedLayer_A(Channel, LayerName)
    End Function
    Public Function DeleteRedSymbolFromFile_A(Channel As Integer, SymbolName As String) As Integer
        Return DeleteRedSymbolFromFile(Channel, SymbolName)
    End Function
    Private Function FastLookAPI_Interface_DeleteRedSymbolFromFile(Channel As Integer, SymbolName As String) As Integer Implements FastLookAPI_Interface.DeleteRedSymbolFromFile
        Return DeleteRedSymbolFromFile_A(Channel, SymbolName)
    End Function
    Public Function DoDragDropLinkSymbol_A(Channel As Integer, LinkType As Integer, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, DataString As String, OverwritePriority As Integer) As Integer
        Return DoDragDropLinkSymbol(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
    End Function
    Private Function FastLookAPI_Interface_DoDragDropLinkSymbol(Channel As Integer, LinkType As Integer, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, DataString As String, OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.DoDragDropLinkSymbol
        Return DoDragDropLinkSymbol_A(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
    End Function
    Public Function DoDragDropRedSymbol_A(Channel As Integer, Tag As String, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, OverwritePriority As Integer) As Integer
        Return DoDragDropRedSymbol(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
    End Function
    Private Function FastLookAPI_Interface_DoDragDropRedSymbol(Channel As Integer, Tag As String, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.DoDragDropRedSymbol
        Return DoDragDropRedSymbol_A(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
    End Function
    Public Function DoesTagExist_A(Channel As Integer, Tag As String) As Integer
        Return DoesTagExist(Channel, Tag)
    End Function
    Private Function FastLookAPI_Interface_DoesTagExist(Channel As Integer, Tag As String) As Integer Implements FastLookAPI_Interface.DoesTagExist
        Return DoesTagExist_A(Channel, Tag)
    End Function
    Public Function DrawDwgFile_A(Channel As Integer, FileName As String) As Integer
        Return DrawDwgFile(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_DrawDwgFile(Channel As Integer, FileName As String) As Integer Implements FastLookAPI_Interface.DrawDwgFile
        Return DrawDwgFile_A(Channel, FileName)
    End Function
    Public Function DrawDwgFileView_A(Channel As Integer, dwgName As String, XCenter As Double, YCenter As Double, Height As Double, ViewpointX As Double, ViewpointY As Double, ViewpointZ As Double) As Integer
        Return DrawDwgFileView(Channel, dwgName, XCenter, YCenter, Height, ViewpointX, ViewpointY, ViewpointZ)
    End Function
    Private Function FastLookAPI_Interface_DrawDwgFileView(Channel As Integer, dwgName As String, XCenter As Double, YCenter As Double, Height As Double, ViewpointX As Double, ViewpointY As Double, ViewpointZ As Double) As Integer Implements FastLookAPI_Interface.DrawDwgFileView
        Return DrawDwgFileView_A(Channel, dwgName, XCenter, YCenter, Height, ViewpointX, ViewpointY, ViewpointZ)
    End Function
    Public Function DrawThisTempFile_A(Channel As Integer, FileName As String) As Integer
        Return DrawThisTempFile(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_DrawThisTempFile(Channel As Integer, FileName As String) As Integer Implements FastLookAPI_Interface.DrawThisTempFile
        Return DrawThisTempFile_A(Channel, FileName)
    End Function
    Public Function DuplicateSelectedLinks_A(Channel As Integer) As Integer
        Return DuplicateSelectedLinks(Channel)
    End Function
    Private Function FastLookAPI_Interface_DuplicateSelectedLinks(Channel As Integer) As Integer Implements FastLookAPI_Interface.DuplicateSelectedLinks
        Return DuplicateSelectedLinks_A(Channel)
    End Function
    Public Function DuplicateSelectedRedlineEntities_A(Channel As Integer) As Integer
        Return DuplicateSelectedRedlineEntities(Channel)
    End Function
    Private Function FastLookAPI_Interface_DuplicateSelectedRedlineEntities(Channel As Integer) As Integer Implements FastLookAPI_Interface.DuplicateSelectedRedlineEntities
        Return DuplicateSelectedRedlineEntities_A(Channel)
    End Function
    Public Function DwgWindowSize_A(Channel As Integer, X1 As Integer, Y1 As Integer, w As Integer, h As Integer) As Integer
        Return DwgWindowSize(Channel, X1, Y1, w, h)
    End Function
    Private Function FastLookAPI_Interface_DwgWindowSize(Channel As Integer, X1 As Integer, Y1 As Integer, w As Integer, h As Integer) As Integer Implements FastLookAPI_Interface.DwgWindowSize
        Return DwgWindowSize_A(Channel, X1, Y1, w, h)
    End Function
    Public Function EmbeddedOverLookChangeChannel_A(Channel As Integer) As Integer
        Return EmbeddedOverLookChangeChannel(Channel)
    End Function
    Private Function FastLookAPI_Interface_EmbeddedOverLookChangeChannel(Channel As Integer) As Integer Implements FastLookAPI_Interface.EmbeddedOverLookChangeChannel
        Return EmbeddedOverLookChangeChannel_A(Channel)
    End Function
    Public Function EmbeddedOverlookSetReticleStyle_A(Style As Integer, FillColor As String, BorderColor As String) As Integer
        Return EmbeddedOverlookSetReticleStyle(Style, FillColor, BorderColor)
    End Function
    Private Function FastLookAPI_Interface_EmbeddedOverlookSetReticleStyle(Style As Integer, FillColor As String, BorderColor As String) As Integer Implements FastLookAPI_Interface.EmbeddedOverlookSetReticleStyle
        Return EmbeddedOverlookSetReticleStyle_A(Style, FillColor, BorderColor)
    End Function
    Public Function EmbeddedOverLookWindowSize_A(Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As Integer
        Return EmbeddedOverLookWindowSize(Xpos, Ypos, wWidth, sHeight)
    End Function
    Private Function FastLookAPI_Interface_EmbeddedOverLookWindowSize(Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As Integer Implements FastLookAPI_Interface.EmbeddedOverLookWindowSize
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
    Public Function EndMeasure_A(Channel As Integer) As Integer
        Return EndMeasure(Channel)
    End Function
    Private Function FastLookAPI_Interface_EndMeasure(Channel As Integer) As Integer Implements FastLookAPI_Interface.EndMeasure
        Return EndMeasure_A(Channel)
    End Function
    Public Function ExportFile_A(Channel As Integer, Drawing As String, ToDrawing As String) As Integer
        Return ExportFile(Channel, Drawing, ToDrawing)
    End Function
    Private Function FastLookAPI_Interface_ExportFile(Channel As Integer, Drawing As String, ToDrawing As String) As Integer Implements FastLookAPI_Interface.ExportFile
        Return ExportFile_A(Channel, Drawing, ToDrawing)
    End Function
    Public Function ExportLinkFile_A(Channel As Integer, BaseDrawing As String, ToFile As String) As Integer
        Return ExportLinkFile(Channel, BaseDrawing, ToFile)
    End Function
    Private Function FastLookAPI_Interface_ExportLinkFile(Channel As Integer, BaseDrawing As String, ToFile As String) As Integer Implements FastLookAPI_Interface.ExportLinkFile
        Return ExportLinkFile_A(Channel, BaseDrawing, ToFile)
    End Function
    Public Function FindAllLinksThatContainLinks_A(Channel As Integer, ReturnString As StringBuilder, ByRef ReturnStringSize As Integer, Flag As Integer) As Integer
        Return FindAllLinksThatContainLinks(Channel, ReturnString, ReturnStringSize, Flag)
    End Function
    Private Function FastLookAPI_Interface_FindAllLinksThatContainLinks(Channel As Integer, ReturnString As StringBuilder, ByRef ReturnStringSize As Integer, Flag As Integer) As Integer Implements FastLookAPI_Interface.FindAllLinksThatContainLinks
        Return FindAllLinksThatContainLinks_A(Channel, ReturnString, ReturnStringSize, Flag)
    End Function
    Public Function FindAllLinksWithinThisLink_A(Channel As Integer, LinkID As Integer, ReturnString As StringBuilder, ByRef ReturnStringSize As Integer, Flag As Integer) As Integer
        Return FindAllLinksWithinThisLink(Channel, LinkID, ReturnString, ReturnStringSize, Flag)
    End Function
    Private Function FastLookAPI_Interface_FindAllLinksWithinThisLink(Channel As Integer, LinkID As Integer, ReturnString As StringBuilder, ByRef ReturnStringSize As Integer, Flag As Integer) As Integer Implements FastLookAPI_Interface.FindAllLinksWithinThisLink
        Return FindAllLinksWithinThisLink_A(Channel, LinkID, ReturnString, ReturnStringSize, Flag)
    End Function
    Public Function FindEntityAtCoords_A(Channel As Integer, X As Double, Y As Double) As Integer
        Return FindEntityAtCoords(Channel, X, Y)
    End Function
    Private Function FastLookAPI_Interface_FindEntityAtCoords(Channel As Integer, X As Double, Y As Double) As Integer Implements FastLookAPI_Interface.FindEntityAtCoords
        Return FindEntityAtCoords_A(Channel, X, Y)
    End Function
    Public Function FindFirstLink_A(Channel As Integer) As Integer
        Return FindFirstLink(Channel)
    End Function
    Private Function FastLookAPI_Interface_FindFirstLink(Channel As Integer) As Integer Implements FastLookAPI_Interface.FindFirstLink
        Return FindFirstLink_A(Channel)
    End Function
    Public Function FindFirstTag_A(Channel As Integer, Tag As StringBuilder) As Integer
        Return FindFirstTag(Channel, Tag)
    End Function
    Private Function FastLookAPI_Interface_FindFirstTag(Channel As Integer, Tag As StringBuilder) As Integer Implements FastLookAPI_Interface.FindFirstTag
        Return FindFirstTag_A(Channel, Tag)
    End Function
    Public Function FindFirstTagTypeAndName_A(Channel As Integer, Tag As StringBuilder, EntityType As StringBuilder, EntityName As StringBuilder) As Integer
        Return FindFirstTagTypeAndName(Channel, Tag, EntityType, EntityName)
    End Function
    Private Function FastLookAPI_Interface_FindFirstTagTypeAndName(Channel As Integer, Tag As StringBuilder, EntityType As StringBuilder, EntityName As StringBuilder) As Integer Implements FastLookAPI_Interface.FindFirstTagTypeAndName
        Return FindFirstTagTypeAndName_A(Channel, Tag, EntityType, EntityName)
    End Function
    Public Function FindNextLink_A(Channel As Integer) As Integer
        Return FindNextLink(Channel)
    End Function
    Private Function FastLookAPI_Interface_FindNextLink(Channel As Integer) As Integer Implements FastLookAPI_Interface.FindNextLink
        Return FindNextLink_A(Channel)
    End Function
    Public Function FindNextTag_A(Channel As Integer, Tag As StringBuilder) As Integer
        Return FindNextTag(Channel, Tag)
    End Function
    Private Function FastLookAPI_Interface_FindNextTag(Channel As Integer, Tag As StringBuilder) As Integer Implements FastLookAPI_Interface.FindNextTag
        Return FindNextTag_A(Channel, Tag)
    End Function
    Public Function FindNextTagTypeAndName_A(Channel As Integer, Tag As StringBuilder, EntityType As StringBuilder, EntityName As StringBuilder) As Integer
        Return FindNextTagTypeAndName(Channel, Tag, EntityType, EntityName)
    End Function
    Private Function FastLookAPI_Interface_FindNextTagTypeAndName(Channel As Integer, Tag As StringBuilder, EntityType As StringBuilder, EntityName As StringBuilder) As Integer Implements FastLookAPI_Interface.FindNextTagTypeAndName
        Return FindNextTagTypeAndName_A(Channel, Tag, EntityType, EntityName)
    End Function
    Public Function FindPlineAreaByTag_A(Channel As Integer, Tag As String) As Integer
        Return FindPlineAreaByTag(Channel, Tag)
    End Function
    Private Function FastLookAPI_Interface_FindPlineAreaByTag(Channel As Integer, Tag As String) As Integer Implements FastLookAPI_Interface.FindPlineAreaByTag
        Return FindPlineAreaByTag_A(Channel, Tag)
    End Function
    Public Function FlashRedEntByTag_A(Channel As Integer, Tag As String, Fcolor As Integer, Bcolor As Integer, Duration As Integer) As Integer
        Return FlashRedEntByTag(Channel, Tag, Fcolor, Bcolor, Duration)
    End Function
    Private Function FastLookAPI_Interface_FlashRedEntByTag(Channel As Integer, Tag As String, Fcolor As Integer, Bcolor As Integer, Duration As Integer) As Integer Implements FastLookAPI_Interface.FlashRedEntByTag
        Return FlashRedEntByTag_A(Channel, Tag, Fcolor, Bcolor, Duration)
    End Function
    Public Function FLColorTest_A(hWhdParent As IntPtr) As Integer
        Return FLColorTest(hWhdParent)
    End Function
    Private Function FastLookAPI_Interface_FLColorTest(hWhdParent As IntPtr) As Integer Implements FastLookAPI_Interface.FLColorTest
        Return FLColorTest_A(hWhdParent)
    End Function
    Public Function FLDrawBlock_A(Channel As Integer, BlockName As String) As Integer
        Return FLDrawBlock(Channel, BlockName)
    End Function
    Private Function FastLookAPI_Interface_FLDrawBlock(Channel As Integer, BlockName As String) As Integer Implements FastLookAPI_Interface.FLDrawBlock
        Return FLDrawBlock_A(Channel, BlockName)
    End Function
    Public Function FLEngineVersion_A(FullVersion As StringBuilder) As Integer
        Return FLEngineVersion(FullVersion)
    End Function
    Private Function FastLookAPI_Interface_FLEngineVersion(FullVersion As StringBuilder) As Integer Implements FastLookAPI_Interface.FLEngineVersion
        Return FLEngineVersion_A(FullVersion)
    End Function
    Public Function FLFreeResources_A() As Integer
        Return FLFreeResources()
    End Function
    Private Function FastLookAPI_Interface_FLFreeResources() As Integer Implements FastLookAPI_Interface.FLFreeResources
        Return FLFreeResources_A()
    End Function
    Public Function FLLogin_A(UserName As StringBuilder, Password As StringBuilder, UseDialog As Integer) As Integer
        Return FLLogin(UserName, Password, UseDialog)
    End Function
    Private Function FastLookAPI_Interface_FLLogin(UserName As StringBuilder, Password As StringBuilder, UseDialog As Integer) As Integer Implements FastLookAPI_Interface.FLLogin
        Return FLLogin_A(UserName, Password, UseDialog)
    End Function
    Public Function FLSetCursor_A(Channel As Integer, CursorIndex As Integer, CursorFile As String) As Integer
        Return FLSetCursor(Channel, CursorIndex, CursorFile)
    End Function
    Private Function FastLookAPI_Interface_FLSetCursor(Channel As Integer, CursorIndex As Integer, CursorFile As String) As Integer Implements FastLookAPI_Interface.FLSetCursor
        Return FLSetCursor_A(Channel, CursorIndex, CursorFile)
    End Function
    Public Function FLSetDebugLoggingMode_A(BitSwitch As Integer) As Integer
        Return FLSetDebugLoggingMode(BitSwitch)
    End Function
    Private Function FastLookAPI_Interface_FLSetDebugLoggingMode(BitSwitch As Integer) As Integer Implements FastLookAPI_Interface.FLSetDebugLoggingMode
        Return FLSetDebugLoggingMode_A(BitSwitch)
    End Function
    Public Function FLSetDialogControlColors_A(Type As Integer, SubType As Integer, Red As Integer, Green As Integer, Blue As Integer) As Integer
        Return FLSetDialogControlColors(Type, SubType, Red, Green, Blue)
    End Function
    Private Function FastLookAPI_Interface_FLSetDialogControlColors(Type As Integer, SubType As Integer, Red As Integer, Green As Integer, Blue As Integer) As Integer Implements FastLookAPI_Interface.FLSetDialogControlColors
        Return FLSetDialogControlColors_A(Type, SubType, Red, Green, Blue)
    End Function
    Public Function GetClickCoordStr_A(Channel As Integer, Button As Integer, Units As Integer, Xposition As StringBuilder, Yposition As StringBuilder) As Integer
        Return GetClickCoordStr(Channel, Button, Units, Xposition, Yposition)
    End Function
    Private Function FastLookAPI_Interface_GetClickCoordStr(Channel As Integer, Button As Integer, Units As Integer, Xposition As StringBuilder, Yposition As StringBuilder) As Integer Implements FastLookAPI_Interface.GetClickCoordStr
        Return GetClickCoordStr_A(Channel, Button, Units, Xposition, Yposition)
    End Function
    Public Function GetColorInfo_A(ColorNum As Integer, RGBVal As StringBuilder, ColorName As StringBuilder) As Integer
        Return GetColorInfo(ColorNum, RGBVal, ColorName)
    End Function
    Private Function FastLookAPI_Interface_GetColorInfo(ColorNum As Integer, RGBVal As StringBuilder, ColorName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetColorInfo
        Return GetColorInfo_A(ColorNum, RGBVal, ColorName)
    End Function
    Public Function GetColorPaletteIndex_A(hwndParent As IntPtr, x As Integer, y As Integer, ByRef ColorNum As Integer, RGBstr As StringBuilder, ColorName As StringBuilder) As Integer
        Return GetColorPaletteIndex(CType(hwndParent, Integer), x, y, ColorNum, RGBstr, ColorName)
    End Function
    Private Function FastLookAPI_Interface_GetColorPaletteIndex(hwndParent As IntPtr, x As Integer, y As Integer, ByRef ColorNum As Integer, RGBstr As StringBuilder, ColorName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetColorPaletteIndex
        Return GetColorPaletteIndex_A(hwndParent, x, y, ColorNum, RGBstr, ColorName)
    End Function
    Public Function GetCurrentLayoutName_A(Channel As Integer, LayoutName As StringBuilder) As Integer
        Return GetCurrentLayoutName(Channel, LayoutName)
    End Function
    Private Function FastLookAPI_Interface_GetCurrentLayoutName(Channel As Integer, LayoutName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetCurrentLayoutName
        Return GetCurrentLayoutName_A(Channel, LayoutName)
    End Function
    Public Function GetDrawingExtents_A(Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
        Return GetDrawingExtents(Channel, X1, Y1, X2, Y2)
    End Function
    Private Function FastLookAPI_Interface_GetDrawingExtents(Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer Implements FastLookAPI_Interface.GetDrawingExtents
        Return GetDrawingExtents_A(Channel, X1, Y1, X2, Y2)
    End Function
    Public Function GetDrawingExtentsStr_A(Channel As Integer, X1 As StringBuilder, Y1 As StringBuilder, X2 As StringBuilder, Y2 As StringBuilder) As Integer
        Return GetDrawingExtentsStr(Channel, X1, Y1, X2, Y2)
    End Function
    Private Function FastLookAPI_Interface_GetDrawingExtentsStr(Channel As Integer, X1 As StringBuilder, Y1 As StringBuilder, X2 As StringBuilder, Y2 As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDrawingExtentsStr
        Return GetDrawingExtentsStr_A(Channel, X1, Y1, X2, Y2)
    End Function
    Public Function GetDrawingWindowRectStr_A(Channel As Integer, Left As StringBuilder, Top As StringBuilder, Right As StringBuilder, Bottom As StringBuilder) As Integer
        Return GetDrawingWindowRectStr(Channel, Left, Top, Right, Bottom)
    End Function
    Private Function FastLookAPI_Interface_GetDrawingWindowRectStr(Channel As Integer, Left As StringBuilder, Top As StringBuilder, Right As StringBuilder, Bottom As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDrawingWindowRectStr
        Return GetDrawingWindowRectStr_A(Channel, Left, Top, Right, Bottom)
    End Function
    Public Function GetDroppedFile_A(Channel As Integer, FileName As StringBuilder) As Integer
        Return GetDroppedFile(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_GetDroppedFile(Channel As Integer, FileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDroppedFile
        Return GetDroppedFile_A(Channel, FileName)
    End Function
    Public Function GetDwgBitMap_A(Channel As Integer, ByRef hBitmap As IntPtr) As Integer
        Return GetDwgBitMap(Channel, hBitmap)
    End Function
    Private Function FastLookAPI_Interface_GetDwgBitMap(Channel As Integer, ByRef hBitmap As IntPtr) As Integer Implements FastLookAPI_Interface.GetDwgBitMap
        Return GetDwgBitMap_A(Channel, hBitmap)
    End Function
    Public Function GetDwgCreateDate_A(Channel As Integer, CreateDate As StringBuilder, CreateTime As StringBuilder) As Integer
        Return GetDwgCreateDate(Channel, CreateDate, CreateTime)
    End Function
    Private Function FastLookAPI_Interface_GetDwgCreateDate(Channel As Integer, CreateDate As StringBuilder, CreateTime As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgCreateDate
        Return GetDwgCreateDate_A(Channel, CreateDate, CreateTime)
    End Function
    Public Function GetDwgEditTime_A(Channel As Integer, EditTime As StringBuilder) As Integer
        Return GetDwgEditTime(Channel, EditTime)
    End Function
    Private Function FastLookAPI_Interface_GetDwgEditTime(Channel As Integer, EditTime As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgEditTime
        Return GetDwgEditTime_A(Channel, EditTime)
    End Function
    Public Function GetDwgElapsedTimer_A(Channel As Integer, ElapsedTime As StringBuilder) As Integer
        Return GetDwgElapsedTimer(Channel, ElapsedTime)
    End Function
    Private Function FastLookAPI_Interface_GetDwgElapsedTimer(Channel As Integer, ElapsedTime As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgElapsedTimer
        Return GetDwgElapsedTimer_A(Channel, ElapsedTime)
    End Function
    Public Function GetDwgName_A(Channel As Integer, FileName As StringBuilder) As Integer
        Return GetDwgName(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_GetDwgName(Channel As Integer, FileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgName
        Return GetDwgName_A(Channel, FileName)
    End Function
    Public Function GetDwgThumbNail_A(DrawingFileName As String, BitmapFileName As String) As IntPtr
        Return GetDwgThumbNail(DrawingFileName, BitmapFileName)
    End Function
    Private Function FastLookAPI_Interface_GetDwgThumbNail(DrawingFileName As String, BitmapFileName As String) As IntPtr Implements FastLookAPI_Interface.GetDwgThumbNail
        Return GetDwgThumbNail_A(DrawingFileName, BitmapFileName)
    End Function
    Public Function GetDwgUpdateDate_A(Channel As Integer, UpdateDate As StringBuilder, UpdateTime As StringBuilder) As Integer
        Return GetDwgUpdateDate(Channel, UpdateDate, UpdateTime)
    End Function
    Private Function FastLookAPI_Interface_GetDwgUpdateDate(Channel As Integer, UpdateDate As StringBuilder, UpdateTime As StringBuilder) As Integer Implements FastLookAPI_Interface.GetDwgUpdateDate
        Return GetDwgUpdateDate_A(Channel, UpdateDate, UpdateTime)
    End Function
    Public Function GetEntityDataByTag_A(Channel As Integer, Tag As String, Value As StringBuilder) As Integer
        Return GetEntityDataByTag(Channel, Tag, Value)
    End Function
    Private Function FastLookAPI_Interface_GetEntityDataByTag(Channel As Integer, Tag As String, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetEntityDataByTag
        Return GetEntityDataByTag_A(Channel, Tag, Value)
    End Function
    Public Function GetEntityInfoByTag_A(Channel As Integer, Tag As String, Value As StringBuilder) As Integer
        Return GetEntityInfoByTag(Channel, Tag, Value)
    End Function
    Private Function FastLookAPI_Interface_GetEntityInfoByTag(Channel As Integer, Tag As String, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetEntityInfoByTag
        Return GetEntityInfoByTag_A(Channel, Tag, Value)
    End Function
    Public Function GetFastLookINIEntry_A(Tag As String, Value As StringBuilder, DefaultStr As String, Section As String, Path As String, GetFromINI As Integer) As Integer
        Return GetFastLookINIEntry(Tag, Value, DefaultStr, Section, Path, GetFromINI)
    End Function
    Private Function FastLookAPI_Interface_GetFastLookINIEntry(Tag As String, Value As StringBuilder, DefaultStr As String, Section As String, Path As String, GetFromINI As Integer) As Integer Implements FastLookAPI_Interface.GetFastLookINIEntry
        Return GetFastLookINIEntry_A(Tag, Value, DefaultStr, Section, Path, GetFromINI)
    End Function
    Public Function GetFirstBlockInsert_A(Channel As Integer, BlockName As StringBuilder) As Integer
        Return GetFirstBlockInsert(Channel, BlockName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstBlockInsert(Channel As Integer, BlockName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstBlockInsert
        Return GetFirstBlockInsert_A(Channel, BlockName)
    End Function
    Public Function GetFirstBlockName_A(Channel As Integer, BlockName As StringBuilder) As Integer
        Return GetFirstBlockName(Channel, BlockName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstBlockName(Channel As Integer, BlockName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstBlockName
        Return GetFirstBlockName_A(Channel, BlockName)
    End Function
    Public Function GetFirstDroppedFile_A(Channel As Integer, FileName As StringBuilder) As Integer
        Return GetFirstDroppedFile(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstDroppedFile(Channel As Integer, FileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstDroppedFile
        Return GetFirstDroppedFile_A(Channel, FileName)
    End Function
    Public Function GetFirstEntity_A(Channel As Integer, EntityType As String, LayoutList As String) As Integer
        Return GetFirstEntity(Channel, EntityType, LayoutList)
    End Function
    Private Function FastLookAPI_Interface_GetFirstEntity(Channel As Integer, EntityType As String, LayoutList As String) As Integer Implements FastLookAPI_Interface.GetFirstEntity
        Return GetFirstEntity_A(Channel, EntityType, LayoutList)
    End Function
    Public Function GetFirstEntityData_A(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer
        Return GetFirstEntityData(Channel, Tag, Value)
    End Function
    Private Function FastLookAPI_Interface_GetFirstEntityData(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstEntityData
        Return GetFirstEntityData_A(Channel, Tag, Value)
    End Function
    Public Function GetFirstEntityInfo_A(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer
        Return GetFirstEntityInfo(Channel, Tag, Value)
    End Function
    Private Function FastLookAPI_Interface_GetFirstEntityInfo(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstEntityInfo
        Return GetFirstEntityInfo_A(Channel, Tag, Value)
    End Function
    Public Function GetFirstEntityInRect_A(Channel As Integer, EntityType As String, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, Mode As Integer) As Integer
        Return GetFirstEntityInRect(Channel, EntityType, X1, Y1, X2, Y2, Mode)
    End Function
    Private Function FastLookAPI_Interface_GetFirstEntityInRect(Channel As Integer, EntityType As String, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, Mode As Integer) As Integer Implements FastLookAPI_Interface.GetFirstEntityInRect
        Return GetFirstEntityInRect_A(Channel, EntityType, X1, Y1, X2, Y2, Mode)
    End Function
    Public Function GetFirstLayerConfigName_A(Channel As Integer, LayerConfigName As StringBuilder) As Integer
        Return GetFirstLayerConfigName(Channel, LayerConfigName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstLayerConfigName(Channel As Integer, LayerConfigName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLayerConfigName
        Return GetFirstLayerConfigName_A(Channel, LayerConfigName)
    End Function
    Public Function GetFirstLayerName_A(Channel As Integer, LayerName As StringBuilder) As Integer
        Return GetFirstLayerName(Channel, LayerName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstLayerName(Channel As Integer, LayerName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLayerName
        Return GetFirstLayerName_A(Channel, LayerName)
    End Function
    Public Function GetFirstLayoutName_A(Channel As Integer, LayoutName As StringBuilder) As Integer
        Return GetFirstLayoutName(Channel, LayoutName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstLayoutName(Channel As Integer, LayoutName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLayoutName
        Return GetFirstLayoutName_A(Channel, LayoutName)
    End Function
    Public Function GetFirstLinkSymbolName_A(Channel As Integer, SymbolName As StringBuilder) As Integer
        Return GetFirstLinkSymbolName(Channel, SymbolName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstLinkSymbolName(Channel As Integer, SymbolName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstLinkSymbolName
        Return GetFirstLinkSymbolName_A(Channel, SymbolName)
    End Function
    Public Function GetFirstObjectDataField_A(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, Value As StringBuilder, FieldType As StringBuilder) As Integer
        Return GetFirstObjectDataField(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
    End Function
    Private Function FastLookAPI_Interface_GetFirstObjectDataField(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, Value As StringBuilder, FieldType As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstObjectDataField
        Return GetFirstObjectDataField_A(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
    End Function
    Public Function GetFirstObjectDataTableField_A(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, DefaultValue As StringBuilder, FieldType As StringBuilder) As Integer
        Return GetFirstObjectDataTableField(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
    End Function
    Private Function FastLookAPI_Interface_GetFirstObjectDataTableField(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, DefaultValue As StringBuilder, FieldType As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstObjectDataTableField
        Return GetFirstObjectDataTableField_A(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
    End Function
    Public Function GetFirstRasterReference_A(Channel As Integer, FileName As String, RasterFileName As StringBuilder) As Integer
        Return GetFirstRasterReference(Channel, FileName, RasterFileName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstRasterReference(Channel As Integer, FileName As String, RasterFileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRasterReference
        Return GetFirstRasterReference_A(Channel, FileName, RasterFileName)
    End Function
    Public Function GetFirstRedFontStyleName_A(Channel As Integer, FontStyleName As StringBuilder) As Integer
        Return GetFirstRedFontStyleName(Channel, FontStyleName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstRedFontStyleName(Channel As Integer, FontStyleName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedFontStyleName
        Return GetFirstRedFontStyleName_A(Channel, FontStyleName)
    End Function
    Public Function GetFirstRedLayerName_A(Channel As Integer, LayerName As StringBuilder) As Integer
        Return GetFirstRedLayerName(Channel, LayerName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstRedLayerName(Channel As Integer, LayerName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedLayerName
        Return GetFirstRedLayerName_A(Channel, LayerName)
    End Function
    Public Function GetFirstRedlineReference_A(Channel As Integer, RedlineFileName As String, ReferenceFileName As StringBuilder) As Integer
        Return GetFirstRedlineReference(Channel, RedlineFileName, ReferenceFileName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstRedlineReference(Channel As Integer, RedlineFileName As String, ReferenceFileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedlineReference
        Return GetFirstRedlineReference_A(Channel, RedlineFileName, ReferenceFileName)
    End Function
    Public Function GetFirstRedLineStyleName_A(Channel As Integer, LineStyleName As StringBuilder) As Integer
        Return GetFirstRedLineStyleName(Channel, LineStyleName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstRedLineStyleName(Channel As Integer, LineStyleName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedLineStyleName
        Return GetFirstRedLineStyleName_A(Channel, LineStyleName)
    End Function
    Public Function GetFirstRedSymbolName_A(Channel As Integer, SymbolName As StringBuilder) As Integer
        Return GetFirstRedSymbolName(Channel, SymbolName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstRedSymbolName(Channel As Integer, SymbolName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstRedSymbolName
        Return GetFirstRedSymbolName_A(Channel, SymbolName)
    End Function
    Public Function GetFirstSelEntity_A(Channel As Integer, Tag As StringBuilder, Reserved As Integer) As Integer
        Return GetFirstSelEntity(Channel, Tag, Reserved)
    End Function
    Private Function FastLookAPI_Interface_GetFirstSelEntity(Channel As Integer, Tag As StringBuilder, Reserved As Integer) As Integer Implements FastLookAPI_Interface.GetFirstSelEntity
        Return GetFirstSelEntity_A(Channel, Tag, Reserved)
    End Function
    Public Function GetFirstTextEntity_A(Channel As Integer) As Integer
        Return GetFirstTextEntity(Channel)
    End Function
    Private Function FastLookAPI_Interface_GetFirstTextEntity(Channel As Integer) As Integer Implements FastLookAPI_Interface.GetFirstTextEntity
        Return GetFirstTextEntity_A(Channel)
    End Function
    Public Function GetFirstViewName_A(Channel As Integer, ViewName As StringBuilder) As Integer
        Return GetFirstViewName(Channel, ViewName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstViewName(Channel As Integer, ViewName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstViewName
        Return GetFirstViewName_A(Channel, ViewName)
    End Function
    Public Function GetFirstXrefBlock_A(Channel As Integer, FileName As String, BlockName As StringBuilder) As Integer
        Return GetFirstXrefBlock(Channel, FileName, BlockName)
    End Function
    Private Function FastLookAPI_Interface_GetFirstXrefBlock(Channel As Integer, FileName As String, BlockName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFirstXrefBlock
        Return GetFirstXrefBlock_A(Channel, FileName, BlockName)
    End Function
    Public Function GetFLConfig_A(Channel As Integer, Index As Integer, ByRef Flag As Integer, StringVal As StringBuilder) As Integer
        Return GetFLConfig(Channel, Index, Flag, StringVal)
    End Function
    Private Function FastLookAPI_Interface_GetFLConfig(Channel As Integer, Index As Integer, ByRef Flag As Integer, StringVal As StringBuilder) As Integer Implements FastLookAPI_Interface.GetFLConfig
        Return GetFLConfig_A(Channel, Index, Flag, StringVal)
    End Function

    Public Function GetFLConfigNull_A(Channel As Integer, IndexNo As Integer, ByRef FlagNo As Integer, StrVal As Integer) As Integer
        Return GetFLConfigNull(Channel, IndexNo, FlagNo, StrVal)
    End Function
    Private Function FastLookAPI_Interface_GetFLConfigNull(Channel As Integer, IndexNo As Integer, ByRef FlagNo As Integer, StrVal As Integer) As Integer Implements FastLookAPI_Interface.GetFLConfigNull
        Return GetFLConfigNull_A(Channel, IndexNo, FlagNo, StrVal)
    End Function
    Public Function GetFLStatus_A(Channel As Integer, Tag As Integer) As Integer
        Return GetFLStatus(Channel, Tag)
    End Function
    Private Function FastLookAPI_Interface_GetFLStatus(Channel As Integer, Tag As Integer) As Integer Implements FastLookAPI_Interface.GetFLStatus
        Return GetFLStatus_A(Channel, Tag)
    End Function
    Public Function GetLayerAttributes_A(Channel As Integer, LayerName As String, Attrib As Integer) As Integer
        Return GetLayerAttributes(Channel, LayerName, Attrib)
    End Function
    Private Function FastLookAPI_Interface_GetLayerAttributes(Channel As Integer, LayerName As String, Attrib As Integer) As Integer Implements FastLookAPI_Interface.GetLayerAttributes
        Return GetLayerAttributes_A(Channel, LayerName, Attrib)
    End Function
    Public Function GetLinkData_A(Channel As Integer, LinkHandle As Integer, DataType As Integer, DataString As StringBuilder) As Integer
        Return GetLinkData(Channel, LinkHandle, DataType, DataString)
    End Function
    Private Function FastLookAPI_Interface_GetLinkData(Channel As Integer, LinkHandle As Integer, DataType As Integer, DataString As StringBuilder) As Integer Implements FastLookAPI_Interface.GetLinkData
        Return GetLinkData_A(Channel, LinkHandle, DataType, DataString)
    End Function
    Public Function GetLinkHandle_A(Channel As Integer) As Integer
        Return GetLinkHandle(Channel)
    End Function
    Private Function FastLookAPI_Interface_GetLinkHandle(Channel As Integer) As Integer Implements FastLookAPI_Interface.GetLinkHandle
        Return GetLinkHandle_A(Channel)
    End Function
    Public Function GetLinkString_A(Channel As Integer, LinkString As StringBuilder) As Integer
        Return GetLinkString(Channel, LinkString)
    End Function
    Private Function FastLookAPI_Interface_GetLinkString(Channel As Integer, LinkString As StringBuilder) As Integer Implements FastLookAPI_Interface.GetLinkString
        Return GetLinkString_A(Channel, LinkString)
    End Function
    Public Function GetLinkSymbolBitmap_A(Channel As Integer, SymbolName As String, Width As Integer, Height As Integer, BackColorIndexOrRGB As String, ForeColorIndexOrRGB As String, ByRef hBitmap As IntPtr) As Integer
        Return GetLinkSymbolBitmap(Channel, SymbolName, Width, Height, BackColorIndexOrRGB, ForeColorIndexOrRGB, hBitmap)
    End Function
    Private Function FastLookAPI_Interface_GetLinkSymbolBitmap(Channel As Integer, SymbolName As String, Width As Integer, Height As Integer, BackColorIndexOrRGB As String, ForeColorIndexOrRGB As String, ByRef hBitmap As IntPtr) As Integer Implements FastLookAPI_Interface.GetLinkSymbolBitmap
        Return GetLinkSymbolBitmap_A(Channel, SymbolName, Width, Height, BackColorIndexOrRGB, ForeColorIndexOrRGB, hBitmap)
    End Function
    Public Function GetLinkSymbolSize_A(Channel As Integer, SymbolName As String, SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
        Return GetLinkSymbolSize(Channel, SymbolName, SymbolFile, Width, Height)
    End Function
    Private Function FastLookAPI_Interface_GetLinkSymbolSize(Channel As Integer, SymbolName As String, SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer Implements FastLookAPI_Interface.GetLinkSymbolSize
        Return GetLinkSymbolSize_A(Channel, SymbolName, SymbolFile, Width, Height)
    End Function
    Public Function GetLinkSymbolSizeStr_A(Channel As Integer, SymbolName As String, SymbolFile As String, SizeStr As StringBuilder) As Integer
        Return GetLinkSymbolSizeStr(Channel, SymbolName, SymbolFile, SizeStr)
    End Function
    Private Function FastLookAPI_Interface_GetLinkSymbolSizeStr(Channel As Integer, SymbolName As String, SymbolFile As String, SizeStr As StringBuilder) As Integer Implements FastLookAPI_Interface.GetLinkSymbolSizeStr
        Return GetLinkSymbolSizeStr_A(Channel, SymbolName, SymbolFile, SizeStr)
    End Function
    Public Function GetMasterRedlineFileName_A(Channel As Integer, OriginalFileName As String, MasterFileName As StringBuilder) As Integer
        Return GetMasterRedlineFileName(Channel, OriginalFileName, MasterFileName)
    End Function
    Private Function FastLookAPI_Interface_GetMasterRedlineFileName(Channel As Integer, OriginalFileName As String, MasterFileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetMasterRedlineFileName
        Return GetMasterRedlineFileName_A(Channel, OriginalFileName, MasterFileName)
    End Function
    Public Function GetMeasure_A(Channel As Integer, Measurement As StringBuilder) As Integer
        Return GetMeasure(Channel, Measurement)
    End Function
    Private Function FastLookAPI_Interface_GetMeasure(Channel As Integer, Measurement As StringBuilder) As Integer Implements FastLookAPI_Interface.GetMeasure
        Return GetMeasure_A(Channel, Measurement)
    End Function
    Public Function GetMultiplier_A(Channel As Integer, Tag As Integer, Mutiplier As StringBuilder) As Integer
        Return GetMultiplier(Channel, Tag, Mutiplier)
    End Function
    Private Function FastLookAPI_Interface_GetMultiplier(Channel As Integer, Tag As Integer, Mutiplier As StringBuilder) As Integer Implements FastLookAPI_Interface.GetMultiplier
        Return GetMultiplier_A(Channel, Tag, Mutiplier)
    End Function
    Public Function GetNamedViewInfoByTag_A(Channel As Integer, ViewName As String, Tag As String, Value As StringBuilder) As Integer
        Return GetNamedViewInfoByTag(Channel, ViewName, Tag, Value)
    End Function
    Private Function FastLookAPI_Interface_GetNamedViewInfoByTag(Channel As Integer, ViewName As String, Tag As String, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNamedViewInfoByTag
        Return GetNamedViewInfoByTag_A(Channel, ViewName, Tag, Value)
    End Function
    Public Function GetNextBlockInsert_A(Channel As Integer, BlockName As StringBuilder) As Integer
        Return GetNextBlockInsert(Channel, BlockName)
    End Function
    Private Function FastLookAPI_Interface_GetNextBlockInsert(Channel As Integer, BlockName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextBlockInsert
        Return GetNextBlockInsert_A(Channel, BlockName)
    End Function
    Public Function GetNextBlockName_A(Channel As Integer, BlockName As StringBuilder) As Integer
        Return GetNextBlockName(Channel, BlockName)
    End Function
    Private Function FastLookAPI_Interface_GetNextBlockName(Channel As Integer, BlockName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextBlockName
        Return GetNextBlockName_A(Channel, BlockName)
    End Function
    Public Function GetNextDroppedFile_A(Channel As Integer, FileName As StringBuilder) As Integer
        Return GetNextDroppedFile(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_GetNextDroppedFile(Channel As Integer, FileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextDroppedFile
        Return GetNextDroppedFile_A(Channel, FileName)
    End Function
    Public Function GetNextEntity_A(Channel As Integer) As Integer
        Return GetNextEntity(Channel)
    End Function
    Private Function FastLookAPI_Interface_GetNextEntity(Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNextEntity
        Return GetNextEntity_A(Channel)
    End Function
    Public Function GetNextEntityData_A(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer
        Return GetNextEntityData(Channel, Tag, Value)
    End Function
    Private Function FastLookAPI_Interface_GetNextEntityData(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextEntityData
        Return GetNextEntityData_A(Channel, Tag, Value)
    End Function
    Public Function GetNextEntityInfo_A(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer
        Return GetNextEntityInfo(Channel, Tag, Value)
    End Function
    Private Function FastLookAPI_Interface_GetNextEntityInfo(Channel As Integer, Tag As StringBuilder, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextEntityInfo
        Return GetNextEntityInfo_A(Channel, Tag, Value)
    End Function
    Public Function GetNextEntityInRect_A(Channel As Integer) As Integer
        Return GetNextEntityInRect(Channel)
    End Function
    Private Function FastLookAPI_Interface_GetNextEntityInRect(Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNextEntityInRect
        Return GetNextEntityInRect_A(Channel)
    End Function
    Public Function GetNextLayerConfigName_A(Channel As Integer, LayerConfigName As StringBuilder) As Integer
        Return GetNextLayerConfigName(Channel, LayerConfigName)
    End Function
    Private Function FastLookAPI_Interface_GetNextLayerConfigName(Channel As Integer, LayerConfigName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLayerConfigName
        Return GetNextLayerConfigName_A(Channel, LayerConfigName)
    End Function
    Public Function GetNextLayerName_A(Channel As Integer, LayerName As StringBuilder) As Integer
        Return GetNextLayerName(Channel, LayerName)
    End Function
    Private Function FastLookAPI_Interface_GetNextLayerName(Channel As Integer, LayerName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLayerName
        Return GetNextLayerName_A(Channel, LayerName)
    End Function
    Public Function GetNextLayoutName_A(Channel As Integer, LayoutName As StringBuilder) As Integer
        Return GetNextLayoutName(Channel, LayoutName)
    End Function
    Private Function FastLookAPI_Interface_GetNextLayoutName(Channel As Integer, LayoutName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLayoutName
        Return GetNextLayoutName_A(Channel, LayoutName)
    End Function
    Public Function GetNextLinkSymbolName_A(Channel As Integer, SymbolName As StringBuilder) As Integer
        Return GetNextLinkSymbolName(Channel, SymbolName)
    End Function
    Private Function FastLookAPI_Interface_GetNextLinkSymbolName(Channel As Integer, SymbolName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextLinkSymbolName
        Return GetNextLinkSymbolName_A(Channel, SymbolName)
    End Function
    Public Function GetNextObjectDataField_A(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, Value As StringBuilder, FieldType As StringBuilder) As Integer
        Return GetNextObjectDataField(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
    End Function
    Private Function FastLookAPI_Interface_GetNextObjectDataField(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, Value As StringBuilder, FieldType As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextObjectDataField
        Return GetNextObjectDataField_A(Channel, TableName, NumFields, FieldName, FieldDescription, Value, FieldType)
    End Function
    Public Function GetNextObjectDataTableField_A(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, DefaultValue As StringBuilder, FieldType As StringBuilder) As Integer
        Return GetNextObjectDataTableField(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
    End Function
    Private Function FastLookAPI_Interface_GetNextObjectDataTableField(Channel As Integer, TableName As StringBuilder, ByRef NumFields As Integer, FieldName As StringBuilder, FieldDescription As StringBuilder, DefaultValue As StringBuilder, FieldType As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextObjectDataTableField
        Return GetNextObjectDataTableField_A(Channel, TableName, NumFields, FieldName, FieldDescription, DefaultValue, FieldType)
    End Function
    Public Function GetNextRasterReference_A(Channel As Integer, RasterFileName As StringBuilder) As Integer
        Return GetNextRasterReference(Channel, RasterFileName)
    End Function
    Private Function FastLookAPI_Interface_GetNextRasterReference(Channel As Integer, RasterFileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRasterReference
        Return GetNextRasterReference_A(Channel, RasterFileName)
    End Function
    Public Function GetNextRedFontStyleName_A(Channel As Integer, FontStyleName As StringBuilder) As Integer
        Return GetNextRedFontStyleName(Channel, FontStyleName)
    End Function
    Private Function FastLookAPI_Interface_GetNextRedFontStyleName(Channel As Integer, FontStyleName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedFontStyleName
        Return GetNextRedFontStyleName_A(Channel, FontStyleName)
    End Function
    Public Function GetNextRedLayerName_A(Channel As Integer, LayerName As StringBuilder) As Integer
        Return GetNextRedLayerName(Channel, LayerName)
    End Function
    Private Function FastLookAPI_Interface_GetNextRedLayerName(Channel As Integer, LayerName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedLayerName
        Return GetNextRedLayerName_A(Channel, LayerName)
    End Function
    Public Function GetNextRedlineReference_A(Channel As Integer, ReferenceFileName As StringBuilder) As Integer
        Return GetNextRedlineReference(Channel, ReferenceFileName)
    End Function
    Private Function FastLookAPI_Interface_GetNextRedlineReference(Channel As Integer, ReferenceFileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedlineReference
        Return GetNextRedlineReference_A(Channel, ReferenceFileName)
    End Function
    Public Function GetNextRedLineStyleName_A(Channel As Integer, LineStyleName As StringBuilder) As Integer
        Return GetNextRedLineStyleName(Channel, LineStyleName)
    End Function
    Private Function FastLookAPI_Interface_GetNextRedLineStyleName(Channel As Integer, LineStyleName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedLineStyleName
        Return GetNextRedLineStyleName_A(Channel, LineStyleName)
    End Function
    Public Function GetNextRedSymbolName_A(Channel As Integer, SymbolName As StringBuilder) As Integer
        Return GetNextRedSymbolName(Channel, SymbolName)
    End Function
    Private Function FastLookAPI_Interface_GetNextRedSymbolName(Channel As Integer, SymbolName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextRedSymbolName
        Return GetNextRedSymbolName_A(Channel, SymbolName)
    End Function
    Public Function GetNextSelEntity_A(Channel As Integer, Tag As StringBuilder, Reserved As Integer) As Integer
        Return GetNextSelEntity(Channel, Tag, Reserved)
    End Function
    Private Function FastLookAPI_Interface_GetNextSelEntity(Channel As Integer, Tag As StringBuilder, Reserved As Integer) As Integer Implements FastLookAPI_Interface.GetNextSelEntity
        Return GetNextSelEntity_A(Channel, Tag, Reserved)
    End Function
    Public Function GetNextTextEntity_A(Channel As Integer) As Integer
        Return GetNextTextEntity(Channel)
    End Function
    Private Function FastLookAPI_Interface_GetNextTextEntity(Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNextTextEntity
        Return GetNextTextEntity_A(Channel)
    End Function
    Public Function GetNextViewName_A(Channel As Integer, ViewName As StringBuilder) As Integer
        Return GetNextViewName(Channel, ViewName)
    End Function
    Private Function FastLookAPI_Interface_GetNextViewName(Channel As Integer, ViewName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextViewName
        Return GetNextViewName_A(Channel, ViewName)
    End Function
    Public Function GetNextXrefBlock_A(Channel As Integer, BlockName As StringBuilder) As Integer
        Return GetNextXrefBlock(Channel, BlockName)
    End Function
    Private Function FastLookAPI_Interface_GetNextXrefBlock(Channel As Integer, BlockName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetNextXrefBlock
        Return GetNextXrefBlock_A(Channel, BlockName)
    End Function
    Public Function GetNumberOfPages_A(Channel As Integer, FileName As String) As Integer
        Return GetNumberOfPages(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_GetNumberOfPages(Channel As Integer, FileName As String) As Integer Implements FastLookAPI_Interface.GetNumberOfPages
        Return GetNumberOfPages_A(Channel, FileName)
    End Function
    Public Function GetNumSelectedEntities_A(Channel As Integer) As Integer
        Return GetNumSelectedEntities(Channel)
    End Function
    Private Function FastLookAPI_Interface_GetNumSelectedEntities(Channel As Integer) As Integer Implements FastLookAPI_Interface.GetNumSelectedEntities
        Return GetNumSelectedEntities_A(Channel)
    End Function
    Public Function GetPolygonAreaByHandle_A(Channel As Integer, Handle As String) As Double
        Return GetPolygonAreaByHandle(Channel, Handle)
    End Function
    Private Function FastLookAPI_Interface_GetPolygonAreaByHandle(Channel As Integer, Handle As String) As Double Implements FastLookAPI_Interface.GetPolygonAreaByHandle
        Return GetPolygonAreaByHandle_A(Channel, Handle)
    End Function
    Public Function GetPrinterProperty_A(OptionIndex As Integer, Value As StringBuilder) As Integer
        Return GetPrinterProperty(OptionIndex, Value)
    End Function
    Private Function FastLookAPI_Interface_GetPrinterProperty(OptionIndex As Integer, Value As StringBuilder) As Integer Implements FastLookAPI_Interface.GetPrinterProperty
        Return GetPrinterProperty_A(OptionIndex, Value)
    End Function
    Public Function GetRectCoords_A(Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
        Return GetRectCoords(Channel, X1, Y1, X2, Y2)
    End Function
    Private Function FastLookAPI_Interface_GetRectCoords(Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer Implements FastLookAPI_Interface.GetRectCoords
        Return GetRectCoords_A(Channel, X1, Y1, X2, Y2)
    End Function
    Public Function GetRectCoordsStr_A(Channel As Integer, X1 As StringBuilder, Y1 As StringBuilder, X2 As StringBuilder, Y2 As StringBuilder) As Integer
        Return GetRectCoordsStr(Channel, X1, Y1, X2, Y2)
    End Function
    Private Function FastLookAPI_Interface_GetRectCoordsStr(Channel As Integer, X1 As StringBuilder, Y1 As StringBuilder, X2 As StringBuilder, Y2 As StringBuilder) As Integer Implements FastLookAPI_Interface.GetRectCoordsStr
        Return GetRectCoordsStr_A(Channel, X1, Y1, X2, Y2)
    End Function
    Public Function GetRedEntityProperties_A(Channel As Integer, Handle As String, PropIndex As Integer, PropertyString As StringBuilder) As Integer
        Return GetRedEntityProperties(Channel, Handle, PropIndex, PropertyString)
    End Function
    Private Function FastLookAPI_Interface_GetRedEntityProperties(Channel As Integer, Handle As String, PropIndex As Integer, PropertyString As StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedEntityProperties
        Return GetRedEntityProperties_A(Channel, Handle, PropIndex, PropertyString)
    End Function
    Public Function GetRedLayerSettings_A(Channel As Integer, LayerName As String, PropIndex As Integer, ValueString As StringBuilder) As Integer
        Return GetRedLayerSettings(Channel, LayerName, PropIndex, ValueString)
    End Function
    Private Function FastLookAPI_Interface_GetRedLayerSettings(Channel As Integer, LayerName As String, PropIndex As Integer, ValueString As StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedLayerSettings
        Return GetRedLayerSettings_A(Channel, LayerName, PropIndex, ValueString)
    End Function
    Public Function GetRedlineAttribute_A(Channel As Integer, AttributeStr As StringBuilder) As Integer
        Return GetRedlineAttribute(Channel, AttributeStr)
    End Function
    Private Function FastLookAPI_Interface_GetRedlineAttribute(Channel As Integer, AttributeStr As StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedlineAttribute
        Return GetRedlineAttribute_A(Channel, AttributeStr)
    End Function
    Public Function GetRedlineFileStatus_A(Channel As Integer, FileName As String, Index As Integer, Reserved As String) As Integer
        Return GetRedlineFileStatus(Channel, FileName, Index, Reserved)
    End Function
    Private Function FastLookAPI_Interface_GetRedlineFileStatus(Channel As Integer, FileName As String, Index As Integer, Reserved As String) As Integer Implements FastLookAPI_Interface.GetRedlineFileStatus
        Return GetRedlineFileStatus_A(Channel, FileName, Index, Reserved)
    End Function
    Public Function GetRedlineGroupProperties_A(Channel As Integer, GroupName As String, PropIndex As Integer, PropertyString As StringBuilder) As Integer
        Return GetRedlineGroupProperties(Channel, GroupName, PropIndex, PropertyString)
    End Function
    Private Function FastLookAPI_Interface_GetRedlineGroupProperties(Channel As Integer, GroupName As String, PropIndex As Integer, PropertyString As StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedlineGroupProperties
        Return GetRedlineGroupProperties_A(Channel, GroupName, PropIndex, PropertyString)
    End Function
    Public Function GetRedlinePath_A(Channel As Integer, RedlinePath As StringBuilder) As Integer
        Return GetRedlinePath(Channel, RedlinePath)
    End Function
    Private Function FastLookAPI_Interface_GetRedlinePath(Channel As Integer, RedlinePath As StringBuilder) As Integer Implements FastLookAPI_Interface.GetRedlinePath
        Return GetRedlinePath_A(Channel, RedlinePath)
    End Function
    Public Function GetRedSymbolBitmap_A(Channel As Integer, SymbolName As String, Width As Integer, Height As Integer, BackColorRGB As String, ForeColorRGB As String, ByRef hBitmap As IntPtr) As Integer
        Return GetRedSymbolBitmap(Channel, SymbolName, Width, Height, BackColorRGB, ForeColorRGB, hBitmap)
    End Function
    Private Function FastLookAPI_Interface_GetRedSymbolBitmap(Channel As Integer, SymbolName As String, Width As Integer, Height As Integer, BackColorRGB As String, ForeColorRGB As String, ByRef hBitmap As IntPtr) As Integer Implements FastLookAPI_Interface.GetRedSymbolBitmap
        Return GetRedSymbolBitmap_A(Channel, SymbolName, Width, Height, BackColorRGB, ForeColorRGB, hBitmap)
    End Function
    Public Function GetRedSymbolSize_A(Channel As Integer, SymbolName As String, SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer
        Return GetRedSymbolSize(Channel, SymbolName, SymbolFile, Width, Height)
    End Function
    Private Function FastLookAPI_Interface_GetRedSymbolSize(Channel As Integer, SymbolName As String, SymbolFile As String, ByRef Width As Double, ByRef Height As Double) As Integer Implements FastLookAPI_Interface.GetRedSymbolSize
        Return GetRedSymbolSize_A(Channel, SymbolName, SymbolFile, Width, Height)
    End Function
    Public Function GetUser_A(UserName As StringBuilder, Password As StringBuilder) As Integer
        Return GetUser(UserName, Password)
    End Function
    Private Function FastLookAPI_Interface_GetUser(UserName As StringBuilder, Password As StringBuilder) As Integer Implements FastLookAPI_Interface.GetUser
        Return GetUser_A(UserName, Password)
    End Function
    Public Function GetViewPoint_A(Channel As Integer, Xpos As StringBuilder, Ypos As StringBuilder, Zpos As StringBuilder) As Integer
        Return GetViewPoint(Channel, Xpos, Ypos, Zpos)
    End Function
    Private Function FastLookAPI_Interface_GetViewPoint(Channel As Integer, Xpos As StringBuilder, Ypos As StringBuilder, Zpos As StringBuilder) As Integer Implements FastLookAPI_Interface.GetViewPoint
        Return GetViewPoint_A(Channel, Xpos, Ypos, Zpos)
    End Function
    Public Function GetWindowCoords_A(Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
        Return GetWindowCoords(Channel, X1, Y1, X2, Y2)
    End Function
    Private Function FastLookAPI_Interface_GetWindowCoords(Channel As Integer, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer Implements FastLookAPI_Interface.GetWindowCoords
        Return GetWindowCoords_A(Channel, X1, Y1, X2, Y2)
    End Function
    Public Function GetWindowCoordsStr_A(Channel As Integer, X1 As StringBuilder, Y1 As StringBuilder, X2 As StringBuilder, Y2 As StringBuilder) As Integer
        Return GetWindowCoordsStr(Channel, X1, Y1, X2, Y2)
    End Function
    Private Function FastLookAPI_Interface_GetWindowCoordsStr(Channel As Integer, X1 As StringBuilder, Y1 As StringBuilder, X2 As StringBuilder, Y2 As StringBuilder) As Integer Implements FastLookAPI_Interface.GetWindowCoordsStr
        Return GetWindowCoordsStr_A(Channel, X1, Y1, X2, Y2)
    End Function
    Public Function HasRight_A(Index As Integer) As Integer
        Return HasRight(Index)
    End Function
    Private Function FastLookAPI_Interface_HasRight(Index As Integer) As Integer Implements FastLookAPI_Interface.HasRight
        Return HasRight_A(Index)
    End Function
    Public Function HatchRedEntByTag_A(Channel As Integer, Tag As String) As Integer
        Return HatchRedEntByTag(Channel, Tag)
    End Function
    Private Function FastLookAPI_Interface_HatchRedEntByTag(Channel As Integer, Tag As String) As Integer Implements FastLookAPI_Interface.HatchRedEntByTag
        Return HatchRedEntByTag_A(Channel, Tag)
    End Function
    Public Function HatchTextPlineByTag_A(Channel As Integer, FileName As String, Delimeter As String) As Integer
        Return HatchTextPlineByTag(Channel, FileName, Delimeter)
    End Function
    Private Function FastLookAPI_Interface_HatchTextPlineByTag(Channel As Integer, FileName As String, Delimeter As String) As Integer Implements FastLookAPI_Interface.HatchTextPlineByTag
        Return HatchTextPlineByTag_A(Channel, FileName, Delimeter)
    End Function
    Public Function HideAllLinks_A(Channel As Integer) As Integer
        Return HideAllLinks(Channel)
    End Function
    Private Function FastLookAPI_Interface_HideAllLinks(Channel As Integer) As Integer Implements FastLookAPI_Interface.HideAllLinks
        Return HideAllLinks_A(Channel)
    End Function
    Public Function HighlightPolygon_A(Channel As Integer, EntityHandle As String, Color As Integer) As Integer
        Return HighlightPolygon(Channel, EntityHandle, Color)
    End Function
    Private Function FastLookAPI_Interface_HighlightPolygon(Channel As Integer, EntityHandle As String, Color As Integer) As Integer Implements FastLookAPI_Interface.HighlightPolygon
        Return HighlightPolygon_A(Channel, EntityHandle, Color)
    End Function
    Public Function IdentifyFileType_A(FileName As String) As Integer
        Return IdentifyFileType(FileName)
    End Function
    Private Function FastLookAPI_Interface_IdentifyFileType(FileName As String) As Integer Implements FastLookAPI_Interface.IdentifyFileType
        Return IdentifyFileType_A(FileName)
    End Function
    Public Function ImageToPixelCoordsStr_A(Channel As Integer, X As StringBuilder, Y As StringBuilder) As Integer
        Return ImageToPixelCoordsStr(Channel, X, Y)
    End Function
    Private Function FastLookAPI_Interface_ImageToPixelCoordsStr(Channel As Integer, X As StringBuilder, Y As StringBuilder) As Integer Implements FastLookAPI_Interface.ImageToPixelCoordsStr
        Return ImageToPixelCoordsStr_A(Channel, X, Y)
    End Function
    Public Function ImportCadToRed_A(Channel As Integer, CadLayer As String, RedLayer As String, DelRedBeforeAddFlag As Integer, CreateNewRedLayerFlag As Integer) As Integer
        Return ImportCadToRed(Channel, CadLayer, RedLayer, DelRedBeforeAddFlag, CreateNewRedLayerFlag)
    End Function
    Private Function FastLookAPI_Interface_ImportCadToRed(Channel As Integer, CadLayer As String, RedLayer As String, DelRedBeforeAddFlag As Integer, CreateNewRedLayerFlag As Integer) As Integer Implements FastLookAPI_Interface.ImportCadToRed
        Return ImportCadToRed_A(Channel, CadLayer, RedLayer, DelRedBeforeAddFlag, CreateNewRedLayerFlag)
    End Function
    Public Function InsertLinkSymbol_A(Channel As Integer, LinkType As Integer, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, DataString As String, OverwritePriority As Integer) As Integer
        Return InsertLinkSymbol(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
    End Function
    Private Function FastLookAPI_Interface_InsertLinkSymbol(Channel As Integer, LinkType As Integer, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, DataString As String, OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.InsertLinkSymbol
        Return InsertLinkSymbol_A(Channel, LinkType, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, DataString, OverwritePriority)
    End Function
    Public Function InsertRedSymbol_A(Channel As Integer, Tag As String, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, OverwritePriority As Integer) As Integer
        Return InsertRedSymbol(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
    End Function
    Private Function FastLookAPI_Interface_InsertRedSymbol(Channel As Integer, Tag As String, SymbolName As String, SymbolScale As Double, ColorIndexOrRGB As String, Rotation As Double, OverwritePriority As Integer) As Integer Implements FastLookAPI_Interface.InsertRedSymbol
        Return InsertRedSymbol_A(Channel, Tag, SymbolName, SymbolScale, ColorIndexOrRGB, Rotation, OverwritePriority)
    End Function
    Public Function IsAcadDwg_A(Channel As Integer, FileName As String) As Integer
        Return IsAcadDwg(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_IsAcadDwg(Channel As Integer, FileName As String) As Integer Implements FastLookAPI_Interface.IsAcadDwg
        Return IsAcadDwg_A(Channel, FileName)
    End Function
    Public Function KillRedlineFlash_A(Channel As Integer) As Integer
        Return KillRedlineFlash(Channel)
    End Function
    Private Function FastLookAPI_Interface_KillRedlineFlash(Channel As Integer) As Integer Implements FastLookAPI_Interface.KillRedlineFlash
        Return KillRedlineFlash_A(Channel)
    End Function
    Public Function LinkHistoryGetFirst_A(Channel As Integer, FileName As StringBuilder, strlen As Integer) As Integer
        Return LinkHistoryGetFirst(Channel, FileName, strlen)
    End Function
    Private Function FastLookAPI_Interface_LinkHistoryGetFirst(Channel As Integer, FileName As StringBuilder, strlen As Integer) As Integer Implements FastLookAPI_Interface.LinkHistoryGetFirst
        Return LinkHistoryGetFirst_A(Channel, FileName, strlen)
    End Function
    Public Function LinkHistoryGetNext_A(Channel As Integer, FileName As StringBuilder, strlen As Integer) As Integer
        Return LinkHistoryGetNext(Channel, FileName, strlen)
    End Function
    Private Function FastLookAPI_Interface_LinkHistoryGetNext(Channel As Integer, FileName As StringBuilder, strlen As Integer) As Integer Implements FastLookAPI_Interface.LinkHistoryGetNext
        Return LinkHistoryGetNext_A(Channel, FileName, strlen)
    End Function
    Public Function LinkReloadFile_A(Channel As Integer, RedrawNow As Integer) As Integer
        Return LinkReloadFile(Channel, RedrawNow)
    End Function
    Private Function FastLookAPI_Interface_LinkReloadFile(Channel As Integer, RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.LinkReloadFile
        Return LinkReloadFile_A(Channel, RedrawNow)
    End Function
    Public Function LinkSaveNow_A(Channel As Integer) As Integer
        Return LinkSaveNow(Channel)
    End Function
    Private Function FastLookAPI_Interface_LinkSaveNow(Channel As Integer) As Integer Implements FastLookAPI_Interface.LinkSaveNow
        Return LinkSaveNow_A(Channel)
    End Function
    Public Function LoadBlockAttributes_A(Channel As Integer) As Integer
        Return LoadBlockAttributes(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadBlockAttributes(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockAttributes
        Return LoadBlockAttributes_A(Channel)
    End Function
    Public Function LoadBlockInsertAttributes_A(Channel As Integer) As Integer
        Return LoadBlockInsertAttributes(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadBlockInsertAttributes(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockInsertAttributes
        Return LoadBlockInsertAttributes_A(Channel)
    End Function
    Public Function LoadBlockInsertData_A(Channel As Integer) As Integer
        Return LoadBlockInsertData(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadBlockInsertData(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockInsertData
        Return LoadBlockInsertData_A(Channel)
    End Function
    Public Function LoadBlockInsertInfo_A(Channel As Integer) As Integer
        Return LoadBlockInsertInfo(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadBlockInsertInfo(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadBlockInsertInfo
        Return LoadBlockInsertInfo_A(Channel)
    End Function
    Public Function LoadDatabaseLinkData_A(Channel As Integer) As Integer
        Return LoadDatabaseLinkData(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadDatabaseLinkData(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadDatabaseLinkData
        Return LoadDatabaseLinkData_A(Channel)
    End Function
    Public Function LoadExtendedData_A(Channel As Integer) As Integer
        Return LoadExtendedData(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadExtendedData(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadExtendedData
        Return LoadExtendedData_A(Channel)
    End Function
    Public Function LoadFileForData_A(Channel As Integer, FileName As String) As Integer
        Return LoadFileForData(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_LoadFileForData(Channel As Integer, FileName As String) As Integer Implements FastLookAPI_Interface.LoadFileForData
        Return LoadFileForData_A(Channel, FileName)
    End Function
    Public Function LoadObjectData_A(Channel As Integer) As Integer
        Return LoadObjectData(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadObjectData(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadObjectData
        Return LoadObjectData_A(Channel)
    End Function
    Public Function LoadObjectDataTables_A(Channel As Integer) As Integer
        Return LoadObjectDataTables(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadObjectDataTables(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadObjectDataTables
        Return LoadObjectDataTables_A(Channel)
    End Function
    Public Function LoadPolygons_A(Channel As Integer) As Integer
        Return LoadPolygons(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadPolygons(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadPolygons
        Return LoadPolygons_A(Channel)
    End Function
    Public Function LoadTextEntities_A(Channel As Integer) As Integer
        Return LoadTextEntities(Channel)
    End Function
    Private Function FastLookAPI_Interface_LoadTextEntities(Channel As Integer) As Integer Implements FastLookAPI_Interface.LoadTextEntities
        Return LoadTextEntities_A(Channel)
    End Function
    Public Function MakeLink_A(Channel As Integer, StoreString As String, Caption As String, TextHeight As Double, Color As Integer, HideFlag As Integer, PlineFlag As Integer) As Integer
        Return MakeLink(Channel, StoreString, Caption, TextHeight, Color, HideFlag, PlineFlag)
    End Function
    Private Function FastLookAPI_Interface_MakeLink(Channel As Integer, StoreString As String, Capt As String, TextHeight As Double, Color As Integer, HideFlag As Integer, PlineFlag As Integer) As Integer Implements FastLookAPI_Interface.MakeLink
        Return MakeLink_A(Channel, StoreString, Capt, TextHeight, Color, HideFlag, PlineFlag)
    End Function
    Public Function MakeRedAttributeTags_A(Channel As Short, RedLayer As String, TextToAddToNote As String, AddTextBeforeNoteFlag As Integer, AddSpaceFlag As Integer) As Integer
        Return MakeRedAttributeTags(Channel, RedLayer, TextToAddToNote, AddTextBeforeNoteFlag, AddSpaceFlag)
    End Function
    Private Function FastLookAPI_Interface_MakeRedAttributeTags(Channel As Short, RedLayer As String, TextToAddToNote As String, AddTextBeforeNoteFlag As Integer, AddSpaceFlag As Integer) As Integer Implements FastLookAPI_Interface.MakeRedAttributeTags
        Return MakeRedAttributeTags_A(Channel, RedLayer, TextToAddToNote, AddTextBeforeNoteFlag, AddSpaceFlag)
    End Function
    Public Function MouseClickAction_A(Channel As Integer, MouseButtonNum As Integer, TypeAction As Integer, SubAction As Integer, ThirdParam As Integer, MenuString As String) As Integer
        Return MouseClickAction(Channel, MouseButtonNum, TypeAction, SubAction, ThirdParam, MenuString)
    End Function
    Private Function FastLookAPI_Interface_MouseClickAction(Channel As Integer, MouseButtonNum As Integer, TypeAction As Integer, SubAction As Integer, ThirdParam As Integer, MenuString As String) As Integer Implements FastLookAPI_Interface.MouseClickAction
        Return MouseClickAction_A(Channel, MouseButtonNum, TypeAction, SubAction, ThirdParam, MenuString)
    End Function
    Public Function MoveSelectedLinks_A(Channel As Integer) As Integer
        Return MoveSelectedLinks(Channel)
    End Function
    Private Function FastLookAPI_Interface_MoveSelectedLinks(Channel As Integer) As Integer Implements FastLookAPI_Interface.MoveSelectedLinks
        Return MoveSelectedLinks_A(Channel)
    End Function
    Public Function MoveSelectedRedlineEntities_A(Channel As Integer) As Integer
        Return MoveSelectedRedlineEntities(Channel)
    End Function
    Private Function FastLookAPI_Interface_MoveSelectedRedlineEntities(Channel As Integer) As Integer Implements FastLookAPI_Interface.MoveSelectedRedlineEntities
        Return MoveSelectedRedlineEntities_A(Channel)
    End Function
    Public Function OEM_OpenDwgWindow_A(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer, Code As Integer) As IntPtr
        Return OEM_OpenDwgWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight, Code)
    End Function
    Private Function FastLookAPI_Interface_OEM_OpenDwgWindow(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer, Code As Integer) As IntPtr Implements FastLookAPI_Interface.OEM_OpenDwgWindow
        Return OEM_OpenDwgWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight, Code)
    End Function
    Public Function OpenDataChannel_A(Channel As Integer) As Integer
        Return OpenDataChannel(Channel)
    End Function
    Private Function FastLookAPI_Interface_OpenDataChannel(Channel As Integer) As Integer Implements FastLookAPI_Interface.OpenDataChannel
        Return OpenDataChannel_A(Channel)
    End Function
    Public Function OpenDwgWindow_A(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As IntPtr
        Return OpenDwgWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
    End Function
    Private Function FastLookAPI_Interface_OpenDwgWindow(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As IntPtr Implements FastLookAPI_Interface.OpenDwgWindow
        Return OpenDwgWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
    End Function
    Public Function OpenDwgWindowName_A(ParentName As String, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As IntPtr
        Return OpenDwgWindowName(ParentName, Channel, Xpos, Ypos, wWidth, sHeight)
    End Function
    Private Function FastLookAPI_Interface_OpenDwgWindowName(ParentName As String, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As IntPtr Implements FastLookAPI_Interface.OpenDwgWindowName
        Return OpenDwgWindowName_A(ParentName, Channel, Xpos, Ypos, wWidth, sHeight)
    End Function
    Public Function OpenEmbeddedOverLookWindow_A(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As Integer
        Return OpenEmbeddedOverLookWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
    End Function
    Private Function FastLookAPI_Interface_OpenEmbeddedOverLookWindow(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer) As Integer Implements FastLookAPI_Interface.OpenEmbeddedOverLookWindow
        Return OpenEmbeddedOverLookWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight)
    End Function
    Public Function OpenFileDialog_A(Channel As Integer, FileMask As StringBuilder, FileTypes As StringBuilder, Overwrite As Integer) As Integer
        Return OpenFileDialog(Channel, FileMask, FileTypes, Overwrite)
    End Function
    Private Function FastLookAPI_Interface_OpenFileDialog(Channel As Integer, FileMask As StringBuilder, FileTypes As StringBuilder, Overwrite As Integer) As Integer Implements FastLookAPI_Interface.OpenFileDialog
        Return OpenFileDialog_A(Channel, FileMask, FileTypes, Overwrite)
    End Function
    Public Function OpenOverLookWindow_A(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer, WinTitle As String) As IntPtr
        Return OpenOverLookWindow(hParent, Channel, Xpos, Ypos, wWidth, sHeight, WinTitle)
    End Function
    Private Function FastLookAPI_Interface_OpenOverLookWindow(hParent As IntPtr, Channel As Integer, Xpos As Integer, Ypos As Integer, wWidth As Integer, sHeight As Integer, WinTitle As String) As IntPtr Implements FastLookAPI_Interface.OpenOverLookWindow
        Return OpenOverLookWindow_A(hParent, Channel, Xpos, Ypos, wWidth, sHeight, WinTitle)
    End Function
    Public Function OverLookChangeChannel_A(Channel As Integer) As Integer
        Return OverLookChangeChannel(Channel)
    End Function
    Private Function FastLookAPI_Interface_OverLookChangeChannel(Channel As Integer) As Integer Implements FastLookAPI_Interface.OverLookChangeChannel
        Return OverLookChangeChannel_A(Channel)
    End Function
    Public Function PixelToImageCoordsStr_A(Channel As Integer, X As StringBuilder, Y As StringBuilder) As Integer
        Return PixelToImageCoordsStr(Channel, X, Y)
    End Function
    Private Function FastLookAPI_Interface_PixelToImageCoordsStr(Channel As Integer, X As StringBuilder, Y As StringBuilder) As Integer Implements FastLookAPI_Interface.PixelToImageCoordsStr
        Return PixelToImageCoordsStr_A(Channel, X, Y)
    End Function
    Public Function PlaceDwgNote_A(Channel As Integer, NoteStr As String, X1 As Double, Y1 As Double, Color As Integer, Height As Double, Length As String) As Integer
        Return PlaceDwgNote(Channel, NoteStr, X1, Y1, Color, Height, Length)
    End Function
    Private Function FastLookAPI_Interface_PlaceDwgNote(Channel As Integer, NoteStr As String, X1 As Double, Y1 As Double, Color As Integer, Height As Double, Length As String) As Integer Implements FastLookAPI_Interface.PlaceDwgNote
        Return PlaceDwgNote_A(Channel, NoteStr, X1, Y1, Color, Height, Length)
    End Function
    Public Function PlaceRectangle_A(Channel As Integer, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, Color As Integer) As Integer
        Return PlaceRectangle(Channel, X1, Y1, X2, Y2, Color)
    End Function
    Private Function FastLookAPI_Interface_PlaceRectangle(Channel As Integer, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, Color As Integer) As Integer Implements FastLookAPI_Interface.PlaceRectangle
        Return PlaceRectangle_A(Channel, X1, Y1, X2, Y2, Color)
    End Function
    Public Function PostDrawWndCommand_A(Channel As Integer, WinMessage As Integer, wParam As IntPtr, lParam As IntPtr) As Integer
        Return PostDrawWndCommand(Channel, WinMessage, wParam, lParam)
    End Function
    Private Function FastLookAPI_Interface_PostDrawWndCommand(Channel As Integer, WinMessage As Integer, wParam As IntPtr, lParam As IntPtr) As Integer Implements FastLookAPI_Interface.PostDrawWndCommand
        Return PostDrawWndCommand_A(Channel, WinMessage, wParam, lParam)
    End Function
    Public Function PrintFile_A(Channel As Integer, FileMask As String, Dialog As Integer) As Integer
        Return PrintFile(Channel, FileMask, Dialog)
    End Function
    Private Function FastLookAPI_Interface_PrintFile(Channel As Integer, FileMask As String, Dialog As Integer) As Integer Implements FastLookAPI_Interface.PrintFile
        Return PrintFile_A(Channel, FileMask, Dialog)
    End Function
    Public Function PrintFileOptions_A(Channel As Integer, FileMask As String, Mode As Integer, Selection As Integer, PScale As Double, AScale As Double, xoff As Double, yoff As Double, Copies As Integer) As Integer
        Return PrintFileOptions(Channel, FileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
    End Function
    Private Function FastLookAPI_Interface_PrintFileOptions(Channel As Integer, FileMask As String, Mode As Integer, Selection As Integer, PScale As Double, AScale As Double, xoff As Double, yoff As Double, Copies As Integer) As Integer Implements FastLookAPI_Interface.PrintFileOptions
        Return PrintFileOptions_A(Channel, FileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
    End Function
    Public Function PrintFileToFile_A(Channel As Integer, FileMask As String, OutFileMask As String, Mode As Integer, Selection As Integer, PScale As Double, AScale As Double, xoff As Double, yoff As Double, Copies As Integer) As Integer
        Return PrintFileToFile(Channel, FileMask, OutFileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
    End Function
    Private Function FastLookAPI_Interface_PrintFileToFile(Channel As Integer, FileMask As String, OutFileMask As String, Mode As Integer, Selection As Integer, PScale As Double, AScale As Double, xoff As Double, yoff As Double, Copies As Integer) As Integer Implements FastLookAPI_Interface.PrintFileToFile
        Return PrintFileToFile_A(Channel, FileMask, OutFileMask, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
    End Function
    Public Function RedEntFillByTag_A(Channel As Integer, TagName As String, FillType As Integer, Color As Integer, PaintNow As Integer) As Integer
        Return RedEntFillByTag(Channel, TagName, FillType, Color, PaintNow)
    End Function
    Private Function FastLookAPI_Interface_RedEntFillByTag(Channel As Integer, TagName As String, FillType As Integer, Color As Integer, PaintNow As Integer) As Integer Implements FastLookAPI_Interface.RedEntFillByTag
        Return RedEntFillByTag_A(Channel, TagName, FillType, Color, PaintNow)
    End Function
    Public Function RedlineReloadFile_A(Channel As Integer, RedrawNow As Integer) As Integer
        Return RedlineReloadFile(Channel, RedrawNow)
    End Function
    Private Function FastLookAPI_Interface_RedlineReloadFile(Channel As Integer, RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.RedlineReloadFile
        Return RedlineReloadFile_A(Channel, RedrawNow)
    End Function
    Public Function RedlineSaveNow_A(Channel As Integer) As Integer
        Return RedlineSaveNow(Channel)
    End Function
    Private Function FastLookAPI_Interface_RedlineSaveNow(Channel As Integer) As Integer Implements FastLookAPI_Interface.RedlineSaveNow
        Return RedlineSaveNow_A(Channel)
    End Function
    Public Function RedSymbolPlaceAtDWGCoords_A(Channel As Integer, SymbolFile As String, SymbolName As String, Xcoord As Double, Ycoord As Double, ScaleFactor As Double) As Integer
        Return RedSymbolPlaceAtDWGCoords(Channel, SymbolFile, SymbolName, Xcoord, Ycoord, ScaleFactor)
    End Function
    Private Function FastLookAPI_Interface_RedSymbolPlaceAtDWGCoords(Channel As Integer, SymbolFile As String, SymbolName As String, Xcoord As Double, Ycoord As Double, ScaleFactor As Double) As Integer Implements FastLookAPI_Interface.RedSymbolPlaceAtDWGCoords
        Return RedSymbolPlaceAtDWGCoords_A(Channel, SymbolFile, SymbolName, Xcoord, Ycoord, ScaleFactor)
    End Function
    Public Function RemoveRedlineReference_A(Channel As Integer, FileName As String, DeleteFlag As Integer) As Integer
        Return RemoveRedlineReference(Channel, FileName, DeleteFlag)
    End Function
    Private Function FastLookAPI_Interface_RemoveRedlineReference(Channel As Integer, FileName As String, DeleteFlag As Integer) As Integer Implements FastLookAPI_Interface.RemoveRedlineReference
        Return RemoveRedlineReference_A(Channel, FileName, DeleteFlag)
    End Function
    Public Function RenameLinkSymbolInFile_A(Channel As Integer, NewSymbolName As String, OldSymbolName As String) As Integer
        Return RenameLinkSymbolInFile(Channel, NewSymbolName, OldSymbolName)
    End Function
    Private Function FastLookAPI_Interface_RenameLinkSymbolInFile(Channel As Integer, NewSymbolName As String, OldSymbolName As String) As Integer Implements FastLookAPI_Interface.RenameLinkSymbolInFile
        Return RenameLinkSymbolInFile_A(Channel, NewSymbolName, OldSymbolName)
    End Function
    Public Function RenameRedSymbolInFile_A(Channel As Integer, NewSymbolName As String, OldSymbolName As String) As Integer
        Return RenameRedSymbolInFile(Channel, NewSymbolName, OldSymbolName)
    End Function
    Private Function FastLookAPI_Interface_RenameRedSymbolInFile(Channel As Integer, NewSymbolName As String, OldSymbolName As String) As Integer Implements FastLookAPI_Interface.RenameRedSymbolInFile
        Return RenameRedSymbolInFile_A(Channel, NewSymbolName, OldSymbolName)
    End Function
    Public Function SaveCurrentLayerConfig_A(Channel As Integer, ConfigName As String) As Integer
        Return SaveCurrentLayerConfig(Channel, ConfigName)
    End Function
    Private Function FastLookAPI_Interface_SaveCurrentLayerConfig(Channel As Integer, ConfigName As String) As Integer Implements FastLookAPI_Interface.SaveCurrentLayerConfig
        Return SaveCurrentLayerConfig_A(Channel, ConfigName)
    End Function
    Public Function SaveRedlineReferencesToFile_A(Channel As Integer) As Integer
        Return SaveRedlineReferencesToFile(Channel)
    End Function
    Private Function FastLookAPI_Interface_SaveRedlineReferencesToFile(Channel As Integer) As Integer Implements FastLookAPI_Interface.SaveRedlineReferencesToFile
        Return SaveRedlineReferencesToFile_A(Channel)
    End Function
    Public Function SearchDialog_A(Channel As Integer, FileName As StringBuilder, FileNameMask As StringBuilder, OverWriteFlag As Integer) As Integer
        Return SearchDialog(Channel, FileName, FileNameMask, OverWriteFlag)
    End Function
    Private Function FastLookAPI_Interface_SearchDialog(Channel As Integer, FileName As StringBuilder, FileNameMask As StringBuilder, OverWriteFlag As Integer) As Integer Implements FastLookAPI_Interface.SearchDialog
        Return SearchDialog_A(Channel, FileName, FileNameMask, OverWriteFlag)
    End Function
    Public Function SelectLinkEntityByHandle_A(Channel As Integer, LinkHandle As Integer, SelectDeselect As Integer) As Integer
        Return SelectLinkEntityByHandle(Channel, LinkHandle, SelectDeselect)
    End Function
    Private Function FastLookAPI_Interface_SelectLinkEntityByHandle(Channel As Integer, LinkHandle As Integer, SelectDeselect As Integer) As Integer Implements FastLookAPI_Interface.SelectLinkEntityByHandle
        Return SelectLinkEntityByHandle_A(Channel, LinkHandle, SelectDeselect)
    End Function
    Public Function SelectRedlineEntitiesByTag_A(Channel As Integer, szTags As String, SelectFlag As Integer) As Integer
        Return SelectRedlineEntitiesByTag(Channel, szTags, SelectFlag)
    End Function
    Private Function FastLookAPI_Interface_SelectRedlineEntitiesByTag(Channel As Integer, szTags As String, SelectFlag As Integer) As Integer Implements FastLookAPI_Interface.SelectRedlineEntitiesByTag
        Return SelectRedlineEntitiesByTag_A(Channel, szTags, SelectFlag)
    End Function
    Public Function SendDrawWndCommand_A(Channel As Integer, WinMessage As Integer, wParam As IntPtr, lParam As IntPtr) As Integer
        Return SendDrawWndCommand(Channel, WinMessage, wParam, lParam)
    End Function
    Private Function FastLookAPI_Interface_SendDrawWndCommand(Channel As Integer, WinMessage As Integer, wParam As IntPtr, lParam As IntPtr) As Integer Implements FastLookAPI_Interface.SendDrawWndCommand
        Return SendDrawWndCommand_A(Channel, WinMessage, wParam, lParam)
    End Function
    Public Function SendFLCommand_A(Channel As Integer, Param1 As Integer, Param2 As Integer) As Integer
        Return SendFLCommand(Channel, Param1, Param2)
    End Function
    Private Function FastLookAPI_Interface_SendFLCommand(Channel As Integer, Param1 As Integer, Param2 As Integer) As Integer Implements FastLookAPI_Interface.SendFLCommand
        Return SendFLCommand_A(Channel, Param1, Param2)
    End Function
    Public Function SendLinkToBack_A(Channel As Integer, LinkHandle As Integer, RedrawNow As Integer) As Integer
        Return SendLinkToBack(Channel, LinkHandle, RedrawNow)
    End Function
    Private Function FastLookAPI_Interface_SendLinkToBack(Channel As Integer, LinkHandle As Integer, RedrawNow As Integer) As Integer Implements FastLookAPI_Interface.SendLinkToBack
        Return SendLinkToBack_A(Channel, LinkHandle, RedrawNow)
    End Function
    Public Function SetActiveLayout_A(Channel As Integer, LayoutName As String, ApplyToCurrentFile As Integer) As Integer
        Return SetActiveLayout(Channel, LayoutName, ApplyToCurrentFile)
    End Function
    Private Function FastLookAPI_Interface_SetActiveLayout(Channel As Integer, LayoutName As String, ApplyToCurrentFile As Integer) As Integer Implements FastLookAPI_Interface.SetActiveLayout
        Return SetActiveLayout_A(Channel, LayoutName, ApplyToCurrentFile)
    End Function
    Public Function SetClickSettings_A(Channel As Integer, Index As Integer, dX As Integer, dY As Integer) As Integer
        Return SetClickSettings(Channel, Index, dX, dY)
    End Function
    Private Function FastLookAPI_Interface_SetClickSettings(Channel As Integer, Index As Integer, dX As Integer, dY As Integer) As Integer Implements FastLookAPI_Interface.SetClickSettings
        Return SetClickSettings_A(Channel, Index, dX, dY)
    End Function
    Public Function SetCoordsCallBack_A(Channel As Integer, Address As CoordsCallBack) As Integer
        Return SetCoordsCallBack(Channel, Address)
    End Function
    Private Function FastLookAPI_Interface_SetCoordsCallBack(Channel As Integer, Address As CoordsCallBack) As Integer Implements FastLookAPI_Interface.SetCoordsCallBack
        Return SetCoordsCallBack_A(Channel, Address)
    End Function
    Public Function SetCurrentWorkingDir_A(Channel As Integer, WorkingPath As String) As Integer
        Return SetCurrentWorkingDir(Channel, WorkingPath)
    End Function
    Private Function FastLookAPI_Interface_SetCurrentWorkingDir(Channel As Integer, WorkingPath As String) As Integer Implements FastLookAPI_Interface.SetCurrentWorkingDir
        Return SetCurrentWorkingDir_A(Channel, WorkingPath)
    End Function
    Public Function SetEventCallBack_A(Channel As Integer, Address As EventCallBack) As Integer
        Return SetEventCallBack(Channel, Address)
    End Function
    Private Function FastLookAPI_Interface_SetEventCallBack(Channel As Integer, Address As EventCallBack) As Integer Implements FastLookAPI_Interface.SetEventCallBack
        Return SetEventCallBack_A(Channel, Address)
    End Function
    Public Function SetEventCallBackEx_A(Channel As Integer, Address As EventCallBackEx) As Integer
        Return SetEventCallBackEx(Channel, Address)
    End Function
    Private Function FastLookAPI_Interface_SetEventCallBackEx(Channel As Integer, Address As EventCallBackEx) As Integer Implements FastLookAPI_Interface.SetEventCallBackEx
        Return SetEventCallBackEx_A(Channel, Address)
    End Function
    Public Function SetFindLinkHandleMode_A(Channel As Integer) As Integer
        Return SetFindLinkHandleMode(Channel)
    End Function
    Private Function FastLookAPI_Interface_SetFindLinkHandleMode(Channel As Integer) As Integer Implements FastLookAPI_Interface.SetFindLinkHandleMode
        Return SetFindLinkHandleMode_A(Channel)
    End Function
    Public Function SetFlashColor_A(Channel As Integer, ForeGround As Integer, Background As Integer) As Integer
        Return SetFlashColor(Channel, ForeGround, Background)
    End Function
    Private Function FastLookAPI_Interface_SetFlashColor(Channel As Integer, ForeGround As Integer, Background As Integer) As Integer Implements FastLookAPI_Interface.SetFlashColor
        Return SetFlashColor_A(Channel, ForeGround, Background)
    End Function
    Public Function SetFLConfig_A(Channel As Integer, IndexNo As Integer, FlagNo As Integer, StrVal As String) As Integer
        Return SetFLConfig(Channel, IndexNo, FlagNo, StrVal)
    End Function
    Private Function FastLookAPI_Interface_SetFLConfig(Channel As Integer, IndexNo As Integer, FlagNo As Integer, StrVal As String) As Integer Implements FastLookAPI_Interface.SetFLConfig
        Return SetFLConfig_A(Channel, IndexNo, FlagNo, StrVal)
    End Function
    Public Function SetFLPrinter_A(PrinterName As String) As Integer
        Return SetFLPrinter(PrinterName)
    End Function
    Private Function FastLookAPI_Interface_SetFLPrinter(PrinterName As String) As Integer Implements FastLookAPI_Interface.SetFLPrinter
        Return SetFLPrinter_A(PrinterName)
    End Function
    Public Function SetLayerAttributes_A(Channel As Integer, LayerName As String, Visible As Integer, ColorIndex As Integer) As Integer
        Return SetLayerAttributes(Channel, LayerName, Visible, ColorIndex)
    End Function
    Private Function FastLookAPI_Interface_SetLayerAttributes(Channel As Integer, LayerName As String, Visible As Integer, ColorIndex As Integer) As Integer Implements FastLookAPI_Interface.SetLayerAttributes
        Return SetLayerAttributes_A(Channel, LayerName, Visible, ColorIndex)
    End Function
    Public Function SetLinkData_A(Channel As Integer, LinkHandle As Integer, DataType As Integer, DataString As String) As Integer
        Return SetLinkData(Channel, LinkHandle, DataType, DataString)
    End Function
    Private Function FastLookAPI_Interface_SetLinkData(Channel As Integer, LinkHandle As Integer, DataType As Integer, DataString As String) As Integer Implements FastLookAPI_Interface.SetLinkData
        Return SetLinkData_A(Channel, LinkHandle, DataType, DataString)
    End Function
    Public Function SetLinkDialogCallback_A(Channel As Integer, Address As LinkDialogCallBack) As Integer
        Return SetLinkDialogCallback(Channel, Address)
    End Function
    Private Function FastLookAPI_Interface_SetLinkDialogCallback(Channel As Integer, Address As LinkDialogCallBack) As Integer Implements FastLookAPI_Interface.SetLinkDialogCallback
        Return SetLinkDialogCallback_A(Channel, Address)
    End Function
    Public Function SetPageNumber_A(Channel As Integer, PageNumber As Integer) As Integer
        Return SetPageNumber(Channel, PageNumber)
    End Function
    Private Function FastLookAPI_Interface_SetPageNumber(Channel As Integer, PageNumber As Integer) As Integer Implements FastLookAPI_Interface.SetPageNumber
        Return SetPageNumber_A(Channel, PageNumber)
    End Function
    Public Function SetPrinterProperty_A(OptionIndex As Integer, Value As String) As Integer
        Return SetPrinterProperty(OptionIndex, Value)
    End Function
    Private Function FastLookAPI_Interface_SetPrinterProperty(OptionIndex As Integer, Value As String) As Integer Implements FastLookAPI_Interface.SetPrinterProperty
        Return SetPrinterProperty_A(OptionIndex, Value)
    End Function
    Public Function SetPrintOptions_A(Channel As Integer, Mode As Integer, Selection As Integer, PScale As Double, AScale As Double, xoff As Double, yoff As Double, Copies As Integer) As Integer
        Return SetPrintOptions(Channel, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
    End Function
    Private Function FastLookAPI_Interface_SetPrintOptions(Channel As Integer, Mode As Integer, Selection As Integer, PScale As Double, AScale As Double, xoff As Double, yoff As Double, Copies As Integer) As Integer Implements FastLookAPI_Interface.SetPrintOptions
        Return SetPrintOptions_A(Channel, Mode, Selection, PScale, AScale, xoff, yoff, Copies)
    End Function
    Public Function SetPrintStamp_A(Channel As Integer, TextString As String, Position As Integer, DateAndTimeVal As Integer, Background As Integer, Font As String, Size As Integer, Style As String, Last As Integer) As Integer
        Return SetPrintStamp(Channel, TextString, Position, DateAndTimeVal, Background, Font, Size, Style, Last)
    End Function
    Private Function FastLookAPI_Interface_SetPrintStamp(Channel As Integer, TextString As String, Position As Integer, DateAndTimeVal As Integer, Background As Integer, Font As String, Size As Integer, Style As String, Last As Integer) As Integer Implements FastLookAPI_Interface.SetPrintStamp
        Return SetPrintStamp_A(Channel, TextString, Position, DateAndTimeVal, Background, Font, Size, Style, Last)
    End Function
    Public Function SetRedEntityProperties_A(Channel As Integer, Handle As String, PropIndex As Integer, PropertyString As String, RedrawFlag As Integer) As Integer
        Return SetRedEntityProperties(Channel, Handle, PropIndex, PropertyString, RedrawFlag)
    End Function
    Private Function FastLookAPI_Interface_SetRedEntityProperties(Channel As Integer, Handle As String, PropIndex As Integer, PropertyString As String, RedrawFlag As Integer) As Integer Implements FastLookAPI_Interface.SetRedEntityProperties
        Return SetRedEntityProperties_A(Channel, Handle, PropIndex, PropertyString, RedrawFlag)
    End Function
    Public Function SetRedLayerSettings_A(Channel As Integer, LayerName As String, IndexFlag As Integer, ValueString As String) As Integer
        Return SetRedLayerSettings(Channel, LayerName, IndexFlag, ValueString)
    End Function
    Private Function FastLookAPI_Interface_SetRedLayerSettings(Channel As Integer, LayerName As String, IndexFlag As Integer, ValueString As String) As Integer Implements FastLookAPI_Interface.SetRedLayerSettings
        Return SetRedLayerSettings_A(Channel, LayerName, IndexFlag, ValueString)
    End Function
    Public Function SetRedlineFileStatus_A(Channel As Integer, FileName As String, PropertyIndex As Integer, PropertyValue As Integer, Reserved As String) As Integer
        Return SetRedlineFileStatus(Channel, FileName, PropertyIndex, PropertyValue, Reserved)
    End Function
    Private Function FastLookAPI_Interface_SetRedlineFileStatus(Channel As Integer, FileName As String, PropertyIndex As Integer, PropertyValue As Integer, Reserved As String) As Integer Implements FastLookAPI_Interface.SetRedlineFileStatus
        Return SetRedlineFileStatus_A(Channel, FileName, PropertyIndex, PropertyValue, Reserved)
    End Function
    Public Function SetRedlinePath_A(Channel As Integer, FileName As String) As Integer
        Return SetRedlinePath(Channel, FileName)
    End Function
    Private Function FastLookAPI_Interface_SetRedlinePath(Channel As Integer, FileName As String) As Integer Implements FastLookAPI_Interface.SetRedlinePath
        Return SetRedlinePath_A(Channel, FileName)
    End Function
    Public Function SetRight_A(Index As Integer, OnOff As Integer) As Integer
        Return SetRight(Index, OnOff)
    End Function
    Private Function FastLookAPI_Interface_SetRight(Index As Integer, OnOff As Integer) As Integer Implements FastLookAPI_Interface.SetRight
        Return SetRight_A(Index, OnOff)
    End Function
    Public Function SetViewPoint_A(Channel As Integer, X1 As Double, Y1 As Double, Z1 As Double) As Integer
        Return SetViewPoint(Channel, X1, Y1, Z1)
    End Function
    Private Function FastLookAPI_Interface_SetViewPoint(Channel As Integer, X1 As Double, Y1 As Double, Z1 As Double) As Integer Implements FastLookAPI_Interface.SetViewPoint
        Return SetViewPoint_A(Channel, X1, Y1, Z1)
    End Function
    Public Function ShowAllLinks_A(Channel As Integer) As Integer
        Return ShowAllLinks(Channel)
    End Function
    Private Function FastLookAPI_Interface_ShowAllLinks(Channel As Integer) As Integer Implements FastLookAPI_Interface.ShowAllLinks
        Return ShowAllLinks_A(Channel)
    End Function
    Public Function StartLinkFlash_A(Channel As Integer, LinkHandle As Integer, Duration As Integer, ForeGround As Integer, Background As Integer) As Integer
        Return StartLinkFlash(Channel, LinkHandle, Duration, ForeGround, Background)
    End Function
    Private Function FastLookAPI_Interface_StartLinkFlash(Channel As Integer, LinkHandle As Integer, Duration As Integer, ForeGround As Integer, Background As Integer) As Integer Implements FastLookAPI_Interface.StartLinkFlash
        Return StartLinkFlash_A(Channel, LinkHandle, Duration, ForeGround, Background)
    End Function
    Public Function StartMeasure_A(Channel As Integer, Mode As Integer) As Integer
        Return StartMeasure(Channel, Mode)
    End Function
    Private Function FastLookAPI_Interface_StartMeasure(Channel As Integer, Mode As Integer) As Integer Implements FastLookAPI_Interface.StartMeasure
        Return StartMeasure_A(Channel, Mode)
    End Function
    Public Function StopDrawing_A(Channel As Integer) As Integer
        Return StopDrawing(Channel)
    End Function
    Private Function FastLookAPI_Interface_StopDrawing(Channel As Integer) As Integer Implements FastLookAPI_Interface.StopDrawing
        Return StopDrawing_A(Channel)
    End Function
    Public Function StopLinkFlash_A(Channel As Integer, LinkHandle As Integer) As Integer
        Return StopLinkFlash(Channel, LinkHandle)
    End Function
    Private Function FastLookAPI_Interface_StopLinkFlash(Channel As Integer, LinkHandle As Integer) As Integer Implements FastLookAPI_Interface.StopLinkFlash
        Return StopLinkFlash_A(Channel, LinkHandle)
    End Function
    Public Function SyncLinkFlash_A(Channel As Integer, SyncLevel As Integer) As Integer
        Return SyncLinkFlash(Channel, SyncLevel)
    End Function
    Private Function FastLookAPI_Interface_SyncLinkFlash(Channel As Integer, SyncLevel As Integer) As Integer Implements FastLookAPI_Interface.SyncLinkFlash
        Return SyncLinkFlash_A(Channel, SyncLevel)
    End Function
    Public Function TogglePrintText_A(Channel As Integer, Mode As Integer) As Integer
        Return TogglePrintText(Channel, Mode)
    End Function
    Private Function FastLookAPI_Interface_TogglePrintText(Channel As Integer, Mode As Integer) As Integer Implements FastLookAPI_Interface.TogglePrintText
        Return TogglePrintText_A(Channel, Mode)
    End Function
    Public Function UpdateRedlineAttributes_A(Channel As Integer, TagFile As String, Delimiter As String, EndOfLine As String) As Integer
        Return UpdateRedlineAttributes(Channel, TagFile, Delimiter, EndOfLine)
    End Function
    Private Function FastLookAPI_Interface_UpdateRedlineAttributes(Channel As Integer, TagFile As String, Delimiter As String, EndOfLine As String) As Integer Implements FastLookAPI_Interface.UpdateRedlineAttributes
        Return UpdateRedlineAttributes_A(Channel, TagFile, Delimiter, EndOfLine)
    End Function
    Public Function ViewLayout_A(Channel As Integer, LayoutName As String) As Integer
        Return ViewLayout(Channel, LayoutName)
    End Function
    Private Function FastLookAPI_Interface_ViewLayout(Channel As Integer, LayoutName As String) As Integer Implements FastLookAPI_Interface.ViewLayout
        Return ViewLayout_A(Channel, LayoutName)
    End Function
    Public Function ViewStoredView_A(Channel As Integer, ViewName As String) As Integer
        Return ViewStoredView(Channel, ViewName)
    End Function
    Private Function FastLookAPI_Interface_ViewStoredView(Channel As Integer, ViewName As String) As Integer Implements FastLookAPI_Interface.ViewStoredView
        Return ViewStoredView_A(Channel, ViewName)
    End Function
    Public Function WriteProblemReport_A(Channel As Integer, FileName As String, Subject As String, Description As String) As Integer
        Return WriteProblemReport(Channel, FileName, Subject, Description)
    End Function
    Private Function FastLookAPI_Interface_WriteProblemReport(Channel As Integer, FileName As String, Subject As String, Description As String) As Integer Implements FastLookAPI_Interface.WriteProblemReport
        Return WriteProblemReport_A(Channel, FileName, Subject, Description)
    End Function
    Public Function ZoomDuringSelection_A(Channel As Integer) As Integer
        Return ZoomDuringSelection(Channel)
    End Function
    Private Function FastLookAPI_Interface_ZoomDuringSelection(Channel As Integer) As Integer Implements FastLookAPI_Interface.ZoomDuringSelection
        Return ZoomDuringSelection_A(Channel)
    End Function
    Public Function ZoomToRect_A(Channel As Integer, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double) As Integer
        Return ZoomToRect(Channel, X1, Y1, X2, Y2)
    End Function
    Private Function FastLookAPI_Interface_ZoomToRect(Channel As Integer, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double) As Integer Implements FastLookAPI_Interface.ZoomToRect
        Return ZoomToRect_A(Channel, X1, Y1, X2, Y2)
    End Function
    'IDENTITY
    Public Function FreeLibrary_A(LibHandle As IntPtr) As Integer
        Return FreeLibrary(LibHandle)
    End Function
    Private Function FastLookAPI_Interface_FreeLibrary(LibHandle As IntPtr) As Integer Implements FastLookAPI_Interface.FreeLibrary
        Return FreeLibrary_A(LibHandle)
    End Function
    Public Function LoadLibrary_A(FLLib As String) As IntPtr
        Return LoadLibrary(FLLib)
    End Function
    Private Function FastLookAPI_Interface_LoadLibrary(FLLib As String) As IntPtr Implements FastLookAPI_Interface.LoadLibrary
        Return LoadLibrary_A(FLLib)
    End Function
    Public Function GetPrivateProfileInt_A(fieldsection As String, inifield As String, DefaultNo As Integer, FLUserIni As String) As Integer
        Return GetPrivateProfileInt(fieldsection, inifield, DefaultNo, FLUserIni)
    End Function
    Private Function FastLookAPI_Interface_GetPrivateProfileInt(fieldsection As String, inifield As String, DefaultNo As Integer, FLUserIni As String) As Integer Implements FastLookAPI_Interface.GetPrivateProfileInt
        Return GetPrivateProfileInt_A(fieldsection, inifield, DefaultNo, FLUserIni)
    End Function
    Public Function GetPrivateProfileString_A(fieldsection As String, inifield As String, DefaultStr As String, Answer As StringBuilder, Size As Integer, UserIni As String) As Integer
        Return GetPrivateProfileString(fieldsection, inifield, DefaultStr, Answer, Size, UserIni)
    End Function
    Private Function FastLookAPI_Interface_GetPrivateProfileString(fieldsection As String, inifield As String, DefaultStr As String, Answer As StringBuilder, Size As Integer, UserIni As String) As Integer Implements FastLookAPI_Interface.GetPrivateProfileString
        Return GetPrivateProfileString_A(fieldsection, inifield, DefaultStr, Answer, Size, UserIni)
    End Function
    Public Function GetWindowsDirectory_A(WinPath As StringBuilder, Size As Integer) As Integer
        Return GetWindowsDirectory(WinPath, Size)
    End Function
    Private Function FastLookAPI_Interface_GetWindowsDirectory(WinPath As StringBuilder, Size As Integer) As Integer Implements FastLookAPI_Interface.GetWindowsDirectory
        Return GetWindowsDirectory_A(WinPath, Size)
    End Function
    Public Function WritePrivateProfileString_A(fieldsection As String, inifield As String, FLPath As String, FLUserIni As String) As Integer
        Return WritePrivateProfileString(fieldsection, inifield, FLPath, FLUserIni)
    End Function
    Private Function FastLookAPI_Interface_WritePrivateProfileString(fieldsection As String, inifield As String, FLPath As String, FLUserIni As String) As Integer Implements FastLookAPI_Interface.WritePrivateProfileString
        Return WritePrivateProfileString_A(fieldsection, inifield, FLPath, FLUserIni)
    End Function
    Public Function WinHelp_A(hWndMain As IntPtr, lpszHelp As String, uCommand As Integer, dwData As Integer) As Integer
        Return WinHelp(hWndMain, lpszHelp, uCommand, dwData)
    End Function
    Private Function FastLookAPI_Interface_WinHelp(hWndMain As IntPtr, lpszHelp As String, uCommand As Integer, dwData As Integer) As Integer Implements FastLookAPI_Interface.WinHelp
        Return WinHelp_A(hWndMain, lpszHelp, uCommand, dwData)
    End Function
    Public Function SetParent_A(WindToChange As IntPtr, NewParent As IntPtr) As IntPtr
        Return SetParent(WindToChange, NewParent)
    End Function
    Private Function FastLookAPI_Interface_SetParent(WindToChange As IntPtr, NewParent As IntPtr) As IntPtr Implements FastLookAPI_Interface.SetParent
        Return SetParent_A(WindToChange, NewParent)
    End Function
    Public Function GetParent_A(ChildWind As IntPtr) As IntPtr
        Return GetParent(ChildWind)
    End Function
    Private Function FastLookAPI_Interface_GetParent(ChildWind As IntPtr) As IntPtr Implements FastLookAPI_Interface.GetParent
        Return GetParent_A(ChildWind)
    End Function
    Public Function GetLastError_A() As Integer
        Return GetLastError()
    End Function
    Private Function FastLookAPI_Interface_GetLastError() As Integer Implements FastLookAPI_Interface.GetLastError
        Return GetLastError_A()
    End Function
    Public Function DeleteObject_A(hObject As IntPtr) As Integer
        Return DeleteObject(hObject)
    End Function
    Private Function FastLookAPI_Interface_DeleteObject(hObject As IntPtr) As Integer Implements FastLookAPI_Interface.DeleteObject
        Return DeleteObject_A(hObject)
    End Function
    Public Function GetTempFileName_A(lpszPath As String, lpPrefixString As String, wUnique As Integer, lpTempFileName As StringBuilder) As Integer
        Return GetTempFileName(lpszPath, lpPrefixString, wUnique, lpTempFileName)
    End Function
    Private Function FastLookAPI_Interface_GetTempFileName(lpszPath As String, lpPrefixString As String, wUnique As Integer, lpTempFileName As StringBuilder) As Integer Implements FastLookAPI_Interface.GetTempFileName
        Return GetTempFileName_A(lpszPath, lpPrefixString, wUnique, lpTempFileName)
    End Function
    Public Function GlobalAddAtom_A(lpString As String) As Short
        Return BitConverter.ToInt16(BitConverter.GetBytes(GlobalAddAtom(lpString)), 0)
    End Function
    Private Function FastLookAPI_Interface_GlobalAddAtom(lpString As String) As Short Implements FastLookAPI_Interface.GlobalAddAtom
        Return GlobalAddAtom_A(lpString)
    End Function
    Public Function GlobalDeleteAtom_A(nAtom As Short) As Short
        Return BitConverter.ToInt16(BitConverter.GetBytes(GlobalDeleteAtom(BitConverter.ToUInt16(BitConverter.GetBytes(nAtom), 0))), 0)
    End Function
    Private Function FastLookAPI_Interface_GlobalDeleteAtom(nAtom As Short) As Short Implements FastLookAPI_Interface.GlobalDeleteAtom
        Return GlobalDeleteAtom_A(nAtom)
    End Function
    Public Function GlobalGetAtomName_A(nAtom As Short, lpBuffer As StringBuilder, nSize As Integer) As Integer
        Return GlobalGetAtomName(BitConverter.ToUInt16(BitConverter.GetBytes(nAtom), 0), lpBuffer, nSize)
    End Function
    Private Function FastLookAPI_Interface_GlobalGetAtomName(nAtom As Short, lpBuffer As StringBuilder, nSize As Integer) As Integer Implements FastLookAPI_Interface.GlobalGetAtomName
        Return GlobalGetAtomName_A(nAtom, lpBuffer, nSize)
    End Function
    Public Function FindWindow_A(lpClassName As String, lpWindowName As String) As IntPtr
        Return FindWindow(lpClassName, lpWindowName)
    End Function
    Private Function FastLookAPI_Interface_FindWindow(lpClassName As String, lpWindowName As String) As IntPtr Implements FastLookAPI_Interface.FindWindow
        Return FindWindow_A(lpClassName, lpWindowName)
    End Function
    Public Function SendMessage_A(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, lParam As IntPtr) As Integer
        Return SendMessage(hWnd, Msg, wParam, lParam)
    End Function
    Private Function FastLookAPI_Interface_SendMessage(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, lParam As IntPtr) As Integer Implements FastLookAPI_Interface.SendMessage
        Return SendMessage_A(hWnd, Msg, wParam, lParam)
    End Function
    Public Function PostMessage_A(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, lParam As IntPtr) As Integer
        Return PostMessage(hWnd, Msg, wParam, lParam)
    End Function
    Private Function FastLookAPI_Interface_PostMessage(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, lParam As IntPtr) As Integer Implements FastLookAPI_Interface.PostMessage
        Return PostMessage_A(hWnd, Msg, wParam, lParam)
    End Function
    Public Function SetForegroundWindow_A(hWnd As IntPtr) As Integer
        Return SetForegroundWindow(hWnd)
    End Function
    Private Function FastLookAPI_Interface_SetForegroundWindow(hWnd As IntPtr) As Integer Implements FastLookAPI_Interface.SetForegroundWindow
        Return SetForegroundWindow_A(hWnd)
    End Function
    Public Function SetActiveWindow_A(hWnd As IntPtr) As Integer
        Return SetActiveWindow(hWnd)
    End Function
    Private Function FastLookAPI_Interface_SetActiveWindow(hWnd As IntPtr) As Integer Implements FastLookAPI_Interface.SetActiveWindow
        Return SetActiveWindow_A(hWnd)
    End Function
    Public Function BringWindowToTop_A(hwnd As IntPtr) As Integer
        Return BringWindowToTop(hwnd)
    End Function
    Private Function FastLookAPI_Interface_BringWindowToTop(hwnd As IntPtr) As Integer Implements FastLookAPI_Interface.BringWindowToTop
        Return BringWindowToTop_A(hwnd)
    End Function
    Private Function FastLookAPI_Interface_SetWindowPos(hWnd As IntPtr, hWndInsertAfter As IntPtr, X As Integer, Y As Integer, cx As Integer, cy As Integer, uFlags As Integer) As Integer Implements FastLookAPI_Interface.SetWindowPos
        Return SetWindowPos(hWnd, hWndInsertAfter, X, Y, cx, cy, uFlags)
    End Function
#End Region
End Class
