' Stand-in for the DevComponents DotNetBar UI library: the enumerations DBMS5 names.
Namespace DevComponents.DotNetBar

    ''' <summary>
    ''' The library's enumeration lists more styles, such as Office2010 and Metro, and only these
    ''' five are defined here.
    ''' </summary>
    Public Enum eDotNetBarStyle
        OfficeXP
        Office2000
        Office2003
        VS2005
        Office2007
    End Enum

    Public Enum eColorSchemePart
        None
        BarBackground
        BarBackground2
        BarDockedBorder
        BarDockedText
        ItemText
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    Public Enum eBorderType
        None
        SingleLine
        RaisedInner
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    Public Enum eCornerType
        Rounded
    End Enum

    Public Enum eStyleTextAlignment
        Near
        Center
    End Enum

    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum

    Public Enum eCollapseDirection
        BottomToTop
        LeftToRight
    End Enum

    Public Enum eDockSide
        Top
        Document
    End Enum

    <Flags()> Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
        All = 15
    End Enum

    Public Enum eHotTrackingStyle
        Image
    End Enum

    Public Enum eButtonColor
        OrangeWithBackground
    End Enum

    Public Enum eGrabHandleStyle
        Office2003
    End Enum

    Public Enum eTabLayoutType
        FixedWithNavigationBox
    End Enum

    Public Enum eTabStripAlignment
        Top
        Bottom
        Left
    End Enum

    Public Enum eItemAlignment
        Near
        Far
    End Enum

    Public Enum eBarType
        Toolbar
        MenuBar
        StatusBar
    End Enum

    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum

    Public Enum eImagePosition
        Left
        Right
    End Enum

    Public Enum eHorizontalItemsAlignment
        Center
    End Enum

    ''' <summary>Shortcut keys; each value is the Windows Forms key combination it stands for.</summary>
    Public Enum eShortcut
        F1 = Keys.F1
        F5 = Keys.F5
        F11 = Keys.F11
        F12 = Keys.F12
        Ins = Keys.Insert
        Del = Keys.Delete
        CtrlA = Keys.Control Or Keys.A
        CtrlB = Keys.Control Or Keys.B
        CtrlC = Keys.Control Or Keys.C
        CtrlD = Keys.Control Or Keys.D
        CtrlN = Keys.Control Or Keys.N
        CtrlP = Keys.Control Or Keys.P
        CtrlR = Keys.Control Or Keys.R
        CtrlT = Keys.Control Or Keys.T
        CtrlV = Keys.Control Or Keys.V
        CtrlX = Keys.Control Or Keys.X
        CtrlY = Keys.Control Or Keys.Y
        CtrlZ = Keys.Control Or Keys.Z
    End Enum

End Namespace
