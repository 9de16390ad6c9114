Imports System.Runtime.CompilerServices

' The viewer engine's codes that the program passes to FLAPI or compares with what it returns.
' Where the program itself shows a number (a call that reads by number what another call writes by
' name), that number is used. The other numbers belong to the FastLook host, which is not here:
' those members are marked "host number" and carry a distinct value of their own (from -9001 down)
' until the host's own number is put in.

''' <summary>
''' The codes reached through the FLAPI field, as FLAPI.FL_STATUS.FILL_MODE and so on.
''' </summary>
Partial Public Interface FastLookAPI_Interface

    ''' <summary>
    ''' Status indexes for GetFLStatus.
    ''' </summary>
    Enum FL_STATUS
        FILL_MODE = -9001                       'host number
        EXTENDED_FILL_MODE1 = -9002             'host number
        EXTENDED_FILL_MODE_RECT_INDEX = -9003   'host number
        EXTENDED_FILL_MODE_ELLIPSE_INDEX = -9004 'host number
    End Enum

    ''' <summary>
    ''' Property indexes for GetRedEntityProperties and SetRedEntityProperties, the numbers
    ''' Tools.ToolCombos.vb passes (it sets the layer as 9 and reads it as 0).
    ''' </summary>
    Enum REDENTPROP
        LAYER = 0
        COLOR = 2
        TEXTHEIGHT = 4
        FONTSTYLE = 5
        LINESTYLE = 6
        LINEWIDTH = 7
        MULTIPLIER = 8
        FILLTYPE = 11
        TEXT_ROTATION = 14
    End Enum

    ''' <summary>
    ''' What GetRedEntityProperties returns instead of 1 (value read). Callers also take any
    ''' result above 0 as a value read, so these stay below 0.
    ''' </summary>
    Enum RedEntPropRetVal
        ERR_MIXED_VALUES = -9001    'host number
        ERR_ATTRIB_NOT_USED = -9002 'host number
        ERR_DEFAULT_VALUE = -9003   'host number
    End Enum

    ''' <summary>
    ''' The drawing modes GetFLStatus(FL_STATUS.FILL_MODE) returns. All are host numbers.
    ''' </summary>
    Enum FILLMODE
        NONE = -9001
        LINE = -9002
        POLY = -9003
        CIRCLE_CENTER = -9004
        ELLIPSE_CENTER = -9005
        TICK = -9006
        RECTANGLE_VERTEX = -9007
        FREEPOLY = -9008
        RECTANGLE_2PT = -9009
        ELLIPSE_2PT = -9010
        TEXT = -9011
        TEXTBOX = -9012
        REDLINE_EDIT = -9013
    End Enum

End Interface

''' <summary>
''' The file-type codes IdentifyFileType and GetFLStatus(channel, 98) return, reached as
''' FLAPI.DXF_FILE and so on. GetFileTypeInfo names the shown numbers.
''' </summary>
Public Module FLFileTypes

    <Extension()> Public Function DWG_FILE(ByVal API As FastLookAPI_Interface) As Integer
        Return 1
    End Function
    <Extension()> Public Function DGN_FILE(ByVal API As FastLookAPI_Interface) As Integer
        Return 2
    End Function
    <Extension()> Public Function DXF_FILE(ByVal API As FastLookAPI_Interface) As Integer
        Return 5
    End Function
    <Extension()> Public Function INVENTOR_FILE(ByVal API As FastLookAPI_Interface) As Integer
        Return 28
    End Function
    <Extension()> Public Function SW_FILE(ByVal API As FastLookAPI_Interface) As Integer
        Return 29
    End Function
    <Extension()> Public Function JEDMICS_C4_FILETYPE(ByVal API As FastLookAPI_Interface) As Integer
        Return 30
    End Function
    <Extension()> Public Function DRW_FILE(ByVal API As FastLookAPI_Interface) As Integer
        Return -9001 'host number
    End Function
    <Extension()> Public Function TIFF_1_F_FILETYPE(ByVal API As FastLookAPI_Interface) As Integer
        Return -9002 'host number
    End Function
    <Extension()> Public Function TIFF_4_F_FILETYPE(ByVal API As FastLookAPI_Interface) As Integer
        Return -9003 'host number
    End Function
    <Extension()> Public Function JEDMICS_C4DC_FILETYPE(ByVal API As FastLookAPI_Interface) As Integer
        Return -9004 'host number
    End Function
    <Extension()> Public Function MULTIPAGE_TIFF_FILETYPE(ByVal API As FastLookAPI_Interface) As Integer
        Return -9005 'host number
    End Function
    <Extension()> Public Function MULTI_PCX_FILETYPE(ByVal API As FastLookAPI_Interface) As Integer
        Return -9006 'host number
    End Function

End Module

''' <summary>
''' Event numbers the engine passes to FL_EventCallBack.
''' </summary>
Public Enum FLeventTypeID
    EDIT_COMMAND = -9001    'host number
End Enum

''' <summary>
''' Status indexes for GetFLStatus. All are host numbers.
''' </summary>
Public Enum FLStatusTypeID
    SELECT_COMMAND = -9001
    ORTHO = -9002
    CURRENT_TOOL = -9003
End Enum

''' <summary>
''' The tool IDs GetFLStatus(FLStatusTypeID.CURRENT_TOOL) returns. All are host numbers.
''' </summary>
Public Enum FLToolID
    LINKED_BOX = -9001
    LINKED_CIRCLE = -9002
    LINKED_CLOUD = -9003
    LINKED_SYMBOL = -9004
    LINKED_POLYLINE = -9005
    ARC_3P = -9006
    ARC_CP = -9007
    ARC_SER = -9008
    REDLINE_BOX = -9009
    REDLINE_CIRCLE = -9010
    REDLINE_CLOUD = -9011
    REDLINE_SYMBOL = -9012
    REDLINE_LEADER = -9013
    REDLINE_LINE = -9014
    REDLINE_POLYLINE = -9015
    REDLINE_NOTE = -9016
    REDLINE_SKETCH = -9017
    REDLINE_STICKY = -9018
End Enum

''' <summary>
''' Setting indexes. SetOptions writes them by name with SetFLConfig; GetOptions reads the same
''' settings by number with GetFLConfig, which gives most numbers here. CGS_LAYOUT,
''' CGS_PACKERASER, CGS_DISPLAY_SCROLLBARS, CGS_COLOR and CIRCLE_LINE_SMOOTHING are passed to
''' GetFLStatus instead, so theirs are the status numbers GetOptions reads.
''' </summary>
Public Enum FLCGS
    CGS_DISPLAY_SCROLLBARS = 3
    CIRCLE_LINE_SMOOTHING = 14
    CGS_PACKERASER = 35
    CGS_COLOR = 48
    CGS_LAYOUT = 101

    MISSING_FILE_NAME_PROMPT = 3
    USER_UNIT_MULTIPLIER = 4
    DISPLAY_XREF = 5
    VECTOR_ORIGIN_LOCATE_COMMAND = 7
    CGS_DISPLAY_ALL_ATTRIBUTES = 11
    INTERPRET_RED_NAMES = 12
    INTERPRET_LINK_NAMES = 13
    REDLINE_OPTION_FILE_PATH = 14
    DEFAULT_LAYER_TABLE = 15
    DGN_FONT_TABLE = 16
    DGN_COORDINATE_MULTIPLIER = 18
    DISPLAY_UNITS_AND_PRECISION_MODE = 19
    DGN_UNIT_DISPLAY_MODE = 20
    DGN_ANGLE_VIEW = 24
    PEN_SETTINGS_FILE = 25
    CGS_DEFAULT_SYMBOL_FILE = 27
    CGS_DEFAULT_LINK_SYMBOL_FILE = 28
    RESOLUTION_FIDELITY_SPEED = 29
    AUTO_APPLY_GLOBAL_DEFAULTS = 30
    CGS_PICK_BOX_SIZE = 33
    CGS_PEN_WIDTH_VECTOR = 35
    DISPLAY_VIEWBORDER = 42
    CGS_ZOOM_BACK_TO_LINK_STATE = 44
    INIT_LAYER_DISPLAY_MODE = 51
    USE_CAD_FONTS_DIR = 52
    MAX_SEGMENT_VERTEXES = 54
    MAX_HATCH_VERTEXES = 55
    MAX_SPLINE_VERTEXES = 56
    DEFAULT_DGN_LIBRARY_FONT = 57
    GRAYSCALE_RED_TO_BLACK = 58
    GRAYSCALE_CYAN_TO_RED = 59
    GRAYSCALE_VECTOR_OUTPUT = 60
    PRINT_BW = 62
    FORCE_VECTOR_PRINT = 63
    STAMP_STRINGS_1_THROUGH_6 = 66
    MAX_TILE_SIZE = 69
    AUTO_PHOTOMETRIC = 72

    CGS_DISPLAY_DYNAMIC_PAN = -9001         'host number
    CGS_MONOCHROME_VECTOR_OUTPUT = -9002    'host number
    CGS_ZOOM_OUT_TO_LAST_SAVED = -9003      'host number
    DEFAULT_CIRCLE_SMOOTHNESS = -9004       'host number
    LINETYPES_ON = -9005                    'host number
    CGS_DISPLAY_FILLS = -9006               'host number
End Enum

''' <summary>
''' Values for FLCGS.RESOLUTION_FIDELITY_SPEED, as GetOptions reads them.
''' </summary>
Public Enum FLCGSRes
    DISPLAY_SPEED_LIGHTEST = 2
    DISPLAY_SPEED_LIGHT = 3
    DISPLAY_SPEED_DARK = 4
    DISPLAY_SPEED_DARKEST = 5
End Enum

''' <summary>
''' Values for FLCGS.DISPLAY_UNITS_AND_PRECISION_MODE, as GetOptions reads them.
''' </summary>
Public Enum FLCGSMeaCom
    MEASUREMENT_UNITS_INCHES = 0
    MEASUREMENT_UNITS_FEET = 1
    MEASUREMENT_UNITS_USER = 2
    MEASUREMENT_UNITS_CENTIMETERS = 3
    MEASUREMENT_UNITS_METERS = 4
End Enum

''' <summary>
''' Values for FLCGS.DGN_UNIT_DISPLAY_MODE, as GetOptions reads them.
''' </summary>
Public Enum FLCGSDGNPull
    MASTER_UNITS = 0
    SUB_UNITS = 1
    DESIGN_UNITS = 2
End Enum

''' <summary>
''' Command numbers for SendFLCommand. Module1.SetFLUseScrollBars sends the scroll bar ones by
''' number.
''' </summary>
Public Enum FLCMDS
    WI_SET_SCROLLBAR = 125
    WI_UN_SET_SCROLLBAR = 169
    EX_LAYOUTS_ON = -9001               'host number
    EX_LAYOUTS_OFF = -9002              'host number
    WI_PACKINGQUOTIENT_PROMPT = -9003   'host number
    WI_PACKERASER_OFF = -9004           'host number
End Enum

''' <summary>
''' SetFLConfig index for the PCP/CTB settings, the 25 OptionsDialog.PrintRedlineLinkOptions.vb sends.
''' </summary>
Public Enum CHANNEL_CONFIG
    SET_PCP_OPTIONS = 25
End Enum

''' <summary>
''' The mouse button MouseClickAction acts on.
''' </summary>
Public Enum MOUSE_EVENT_TYPE
    MOUSE_RIGHT_CLICK = -9001   'host number
End Enum

''' <summary>
''' What MouseClickAction does on the click. All are host numbers.
''' </summary>
Public Enum COMMAND
    FL_AUTO_DETECT = -9001
    FL_EXECUTE_COMMAND = -9002
    FL_DISPLAY_POPUP = -9003
    FL_ADD_POPUP_ITEM = -9004
End Enum
