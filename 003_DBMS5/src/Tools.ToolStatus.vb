' Recomputes the enabled, checked, visible and caption state of the main form's menu items and
' toolbar buttons from the viewer state of the active channel. It also handles the file-list
' navigation keys, the File menu drop-down and a typed open-by-name dialog. UpdateToolStatus reads
' a batch of FLAPI status codes for gChannel, combines them with the flPerm permissions and gVars
' settings, and then updates up to three tool groups (functions, redline, link) chosen by a
' TOOL_GROUP bit mask. Many states are products of integer or Boolean flags: under Option Strict
' Off any nonzero product converts to True, so a single zero factor disables a tool. F11_Function
' and F12_Function move the DirPanel selection and pass the new file either to ViewFile or to the
' thumbnail object.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports DevComponents.DotNetBar
Imports System.Windows.Forms
Imports System.Text
Imports System.IO
Imports DBMS_Main.FLAPI
Imports PictureDBLibrary
Partial Module Tools
  'This function decides what tools (buttons, menu items) should be enabled or not
  Sub UpdateToolStatus(Optional ByVal ToolGroup As TOOL_GROUP = TOOL_GROUP.All)
    ' ToolGroup defaults to All; callers can pass a mask of TOOL_GROUP bits to refresh only some
    ' groups, while the status snapshot, status bar, panels and DataStub are refreshed on every
    ' call that gets past the guard.
    DebugOutput("in UpdateToolStatus")
    ' Output buffer that GetDwgName fills with the current drawing name; GetFLConfig reuses it
    ' later, which is why the name is first copied into tpStr.
    Dim FLFName As New StringBuilder(256)
    ' Returns before any tool is touched, and before IsUpdatingTools is set, when the menu does
    ' not exist yet or tools are being held disabled until the last file arrives.
    If Not MenuHasBeenCreated OrElse _
      gVars.ToolsAreDisabledWaitingForLastFile Then Exit Sub
    Dim MainMnu As Object = frmMain.MainMenu
    Dim TLoop As Integer
    Dim W_File, W_File2, W_Views, W_ZoomIn, W_Layers, W_ZoomPrev, W_Zoom_Ext _
      , W_ZoomOut, W_ZoomWindow, W_Redline, W_FSolid, W_SolidFill, W_MonoVector _
      , W_AutoFill, W_FHighlight, W_Link, W_Link2, W_LinkKeep, W_VBQuery _
      , W_HotSpots As Integer
    Dim W_Annotation, W_FileInfo, W_FitToWidth, W_ImageAdjust, W_LayerState, W_IsBackground _
      , W_IsSubDirActive, W_PaperSpace, W_DisempowerTools, W_GrayScale _
      , W_Reloadable, W_HasMultiPages, W_CurrentPageNum, W_IsDeleted, W_Transform _
      , W_HasAudio, W_IsQuerable, W_USeTracking, W_WindowIsCompare As Integer
    ' Wraps the DotNetBar manager so tools can be looked up by their string ID through Item.
    Dim theTool As New ThisTool(frmMain.DotNetBarManager1)
    Dim FName As String = ""
    Dim ToEnable, EnableTrans As Integer
    Dim RedEnabled, LinkEnabled As Boolean
    Dim PictureWF, DWGCount As Integer
    Dim tpStr As String
    Try
      ' FName is not a file name here: it records the last checkpoint reached, and the Catch block
      ' passes it to HandleError so the error text shows where the update stopped.
      FName = "Before setting Variables"
      ' Stays True for the whole update, including the DoEvents near the end, and is reset both
      ' after a successful run and in the Catch block.
      IsUpdatingTools = True
      DebugOutput("UpdateToolStatus: FastLook calls begin")
      ' Reads all the status codes once up front so that every group below works from one
      ' snapshot; a few codes are queried again inline where a fresh value is needed.
      W_Redline = FLAPI.GetFLStatus(gChannel, 16)
      W_AutoFill = FLAPI.GetFLStatus(gChannel, 41)
      W_FSolid = FLAPI.GetFLStatus(gChannel, 31)
      W_FHighlight = FLAPI.GetFLStatus(gChannel, 32)
      W_SolidFill = FLAPI.GetFLStatus(gChannel, 33)
      W_MonoVector = FLAPI.GetFLStatus(gChannel, 43)
      W_Link = FLAPI.GetFLStatus(gChannel, 28)
      W_LinkKeep = FLAPI.GetFLStatus(gChannel, 40)
      W_Link2 = FLAPI.GetFLStatus(gChannel, 44)
      W_HotSpots = FLAPI.GetFLStatus(gChannel, 5)
      W_VBQuery = FLAPI.GetFLStatus(gChannel, 3)
      W_Zoom_Ext = FLAPI.GetFLStatus(gChannel, 49)
      W_ZoomPrev = FLAPI.GetFLStatus(gChannel, 27)
      W_ZoomWindow = FLAPI.GetFLStatus(gChannel, 19)
      W_ZoomIn = FLAPI.GetFLStatus(gChannel, 20)
      W_Layers = FLAPI.GetFLStatus(gChannel, 21)
      DebugOutput("UpdateToolStatus: FastLook calls 2")
      W_Views = FLAPI.GetFLStatus(gChannel, 22)
      W_Annotation = FLAPI.GetFLStatus(gChannel, 23)
      W_ZoomOut = FLAPI.GetFLStatus(gChannel, 48)
      W_FileInfo = FLAPI.GetFLStatus(gChannel, 52)
      W_ImageAdjust = FLAPI.GetFLStatus(gChannel, 53)
      W_FitToWidth = FLAPI.GetFLStatus(gChannel, 25)
      W_LayerState = FLAPI.GetFLStatus(gChannel, 36)
      W_IsBackground = FLAPI.GetFLStatus(gChannel, 37)
      W_IsSubDirActive = FLAPI.GetFLStatus(gChannel, 38)
      W_DisempowerTools = FLAPI.GetFLStatus(gChannel, 39)
      W_GrayScale = FLAPI.GetFLStatus(gChannel, 57)
      W_PaperSpace = FLAPI.GetFLStatus(gChannel, 89)
      W_Reloadable = FLAPI.GetFLStatus(gChannel, 81)
      W_HasMultiPages = FLAPI.GetFLStatus(gChannel, 88)
      W_IsQuerable = FLAPI.GetFLStatus(gChannel, 99)
      W_CurrentPageNum = FLAPI.GetFLStatus(gChannel, 78)
      W_IsDeleted = FLAPI.GetFLStatus(gChannel, 86)
      W_Transform = FLAPI.GetFLStatus(gChannel, 58)
      W_HasAudio = FLAPI.GetFLStatus(gChannel, 101)
      W_USeTracking = FLAPI.GetFLStatus(gChannel, 47)
      W_WindowIsCompare = FLAPI.GetFLStatus(gChannel, 107)

      FName = "After setting Variables"
      ' Turns the tracking status into three 0/1 flags that are later used as multipliers: 0 sets
      ' W_File, 1 sets W_File2, 2 sets DWGCount. With 3, or any value outside 0 to 3, all three
      ' stay at zero, so the tools that depend on them are disabled.
      Select Case W_USeTracking
        Case 0
          W_File = 1
          W_File2 = 0
          DWGCount = 0
        Case 1
          W_File = 0
          W_File2 = 1
          DWGCount = 0
        Case 2
          W_File = 0
          DWGCount = 1
          W_File2 = 0
        Case 3
          W_File = 0
          DWGCount = 0
          W_File2 = 0
      End Select
      FName = "before GetDwgName"
      DebugOutput("UpdateToolStatus: FastLook calls 5")
      FLAPI.GetDwgName(gChannel, FLFName)
      ' An empty name means no drawing is loaded; ToEnable then zeroes every product that includes
      ' it.
      If FLFName.ToString = "" Then
        ToEnable = 0
        EnableTrans = 0
        ' Forcing W_IsDeleted to 0 keeps the page navigation buttons disabled when nothing is
        ' loaded, whatever the status snapshot returned.
        W_IsDeleted = 0
        tpStr = ""
      Else
        ToEnable = 1
        tpStr = FLFName.ToString
        ' Read only when a drawing is loaded; the values 28 and 29 later switch the paper space
        ' button to its "Sheets..." form.
        EnableTrans = FLAPI.GetFLStatus(gChannel, 98)
      End If
      DebugOutput("UpdateToolStatus: FastLook calls completed")
      ' In a compare window both edit flags are forced off, regardless of edit mode and
      ' permissions.
      If FL_Wind_Collection.WindowIsCompare(gChannel) Then
        '--------------------------------------------------------
        ' Don't enable Redline or Link Tools for Compare windows
        '--------------------------------------------------------
        RedEnabled = False
        LinkEnabled = False
      Else
        ' The result is True only if every factor is nonzero. For example, edit on (True, -1 as a
        ' number), ToEnable 1, W_FileInfo 1 and permission True give (-1)(1)(1)(-1) = 1, which is
        ' True; if W_FileInfo is 0 the product is 0 and every redline drawing tool is disabled.
        RedEnabled = gVars.RedlineEditIsOn * ToEnable * W_FileInfo * flPerm.MakeRedOK
        LinkEnabled = gVars.LinkEditIsOn * ToEnable * W_FileInfo * flPerm.MakeLinkOK
      End If
      FName = "before function group"

      ' The bit test selects this group when its Functions bit is set; the extra equality test
      ' covers All independently of All's bit pattern.
      If (ToolGroup And TOOL_GROUP.Functions) = TOOL_GROUP.Functions _
        Or ToolGroup = TOOL_GROUP.All Then
        '-----------------------------------------------
        'Main tools update
        '-----------------------------------------------
        theTool.Item("ID_OpenFile").Enabled = -1 * flPerm.FileOpenOK   ' File open rights?

        'Turn on window tile/cascade functions
        'if not using MDI child windows
        If gVars.UseMDITabs Then
          'cannot handle in child windows
          theTool.Item("mAutoTile").Enabled = False
          theTool.Item("ID_Cascade").Enabled = False
          theTool.Item("ID_Tile").Enabled = False
          theTool.Item("mArrangeIcons").Enabled = False
        Else
          theTool.Item("ID_Cascade").Enabled = True
          theTool.Item("ID_Tile").Enabled = True
          theTool.Item("mAutoTile").Enabled = True
          theTool.Item("mArrangeIcons").Enabled = True
        End If

        ' Checked states mirror gVars settings directly, so they are refreshed even when no
        ' drawing is loaded.
        theTool.Item("mSaveLastDirectory").Checked = gVars.UseLastDir
        theTool.Item("mOpenFilesInNewWindow").Checked = gVars.OpenFilesInNewWindow
        theTool.Item("mCreateCatalog").Enabled = -1 * flPerm.CreateCatalogOK
        theTool.Item("mFind").Enabled = -1 * W_Redline

        ' The login item is shown only when the user may change users, the network count type is 0
        ' and the program runs on a network; And evaluates all three conditions.
        If flPerm.ChangeUserOK And _
              FLData.NetworkCountType = 0 And _
              gVars.IsNetwork Then
          theTool.Item("mLogin").Visible = True
        Else
          theTool.Item("mLogin").Visible = False
        End If
        theTool.Item("mChangePassword").Visible = flPerm.ChangePassword

        ' The sign of a product does not matter, because -1 and 1 both convert to True. Vector
        ' copies also need W_File2, so they are enabled only when the tracking status was 1.
        theTool.Item("mCopyBitmap").Enabled = -1 * ToEnable * flPerm.CopyClipOK
        theTool.Item("mCopyBWVector").Enabled = -1 * ToEnable * W_File2 * flPerm.CopyClipOK
        theTool.Item("mCopyVector").Enabled = -1 * ToEnable * W_File2 * flPerm.CopyClipOK
        theTool.Item("mCopyData").Enabled = -1 * ToEnable * flPerm.CopyClipOK * W_File
        theTool.Item("mClipboardDataOptions").Enabled = -1 * ToEnable * flPerm.CopyClipOK * W_GrayScale
        theTool.Item("mDisplayFileSize").Checked = gVars.DisplayFileSize
        theTool.Item("mFileInfo").Enabled = -1 * ToEnable * W_FileInfo
        theTool.Item("mBlockAttributeList").Enabled = -1 * W_LayerState
        theTool.Item("mObjectData").Enabled = -1 * W_HasMultiPages
        theTool.Item("mOptionsDlg").Enabled = -1 * flPerm.ConfigOK
        theTool.Item("mUseTabs").Checked = gVars.UseMDITabs
        ' Printing is decided by IsOKToPrint rather than by the status snapshot.
        theTool.Item("ID_Print").Enabled = IsOKToPrint()
        theTool.Item("ID_OverLook").Enabled = -1 * ToEnable
        theTool.Item("ID_Launch").Enabled = -1 * flPerm.LaunchOK
        ' The -1 factor is omitted here, which changes nothing: two True flags give (-1)(-1) = 1,
        ' which is still True.
        theTool.Item("ID_SendMail").Enabled = MapiObj.IsAvailable * flPerm.EmailOK

        'TOOL BAR
        theTool.Item("ID_Compare").Enabled = -1 * ToEnable
        theTool.Item("ID_3DRotate").Enabled = -1 * W_IsQuerable * ToEnable
        theTool.Item("ID_Blocks").Enabled = -1 * W_ZoomIn * ToEnable
        ' The four contrast buttons need DWGCount, so they are enabled only when the tracking
        ' status was 2 and a drawing is loaded.
        theTool.Item("ID_ContrastDark").Enabled = -1 * DWGCount * ToEnable
        theTool.Item("ID_ContrastDark").Checked = False
        theTool.Item("ID_ContrastDarkest").Enabled = -1 * DWGCount * ToEnable
        theTool.Item("ID_ContrastDarkest").Checked = False
        theTool.Item("ID_ContrastLight").Enabled = -1 * DWGCount * ToEnable
        theTool.Item("ID_ContrastLight").Checked = False
        theTool.Item("ID_ContrastLightest").Enabled = -1 * DWGCount * ToEnable
        theTool.Item("ID_ContrastLightest").Checked = False
        ' After all four contrast buttons are unchecked, W_ImageAdjust values 2 to 5 check exactly
        ' one of them; any other value leaves none checked.
        Select Case W_ImageAdjust
          Case 2
            theTool.Item("ID_ContrastLightest").Checked = True
          Case 3
            theTool.Item("ID_ContrastLight").Checked = True
          Case 4
            theTool.Item("ID_ContrastDark").Checked = True
          Case 5
            theTool.Item("ID_ContrastDarkest").Checked = True
        End Select
        theTool.Item("ID_DefaultLayerConfig").Enabled = -1 * W_Layers * flPerm.LayerConfigOK * flPerm.LayerManipulateOK
        theTool.Item("ID_GrayScale").Enabled = -1 * W_FileInfo * ToEnable
        theTool.Item("ID_GrayScale").Checked = -1 * W_CurrentPageNum
        ' The final checked state of the grayscale button comes from this fresh read: it is
        ' checked only when the status equals exactly 1, and any other value, including other
        ' nonzero values, unchecks it.
        PictureWF = FLAPI.GetFLStatus(gChannel, 78)
        If PictureWF = 1 Then
          theTool.Item("ID_GrayScale").Checked = True
        Else
          theTool.Item("ID_GrayScale").Checked = False
        End If
        theTool.Item("ID_InitialView").Checked = -1 * FLAPI.GetFLStatus(gChannel, 7)
        theTool.Item("ID_InvertRaster").Enabled = -1 * ToEnable * DWGCount
        theTool.Item("ID_Layers").Enabled = -1 * W_Layers * flPerm.LayerManipulateOK
        theTool.Item("ID_MonoVector").Enabled = -1 * W_File2 * ToEnable
        theTool.Item("ID_MonoVector").Checked = -1 * W_ZoomOut
        ' All page buttons start disabled, and the block below enables only those that make sense
        ' for the current page.
        theTool.Item("ID_FirstPage").Enabled = False
        theTool.Item("ID_GoToPage").Enabled = False
        theTool.Item("ID_LastPage").Enabled = False
        theTool.Item("ID_NextPage").Enabled = False
        theTool.Item("ID_PreviousPage").Enabled = False
        ' W_IsDeleted holds the page count and W_Transform the current page. For example, a count
        ' of 5 on page 1 enables GoToPage, Next and Last; on page 5 it enables GoToPage, First and
        ' Previous; on page 3 it enables all five.
        If W_IsDeleted > 1 Then
          'multi-page loaded file
          theTool.Item("ID_GoToPage").Enabled = True
          If W_Transform > 1 Then
            'and it's not the first page
            theTool.Item("ID_FirstPage").Enabled = True
            theTool.Item("ID_PreviousPage").Enabled = True
          End If
          If W_Transform < W_IsDeleted Then
            'and it's not the last page
            theTool.Item("ID_LastPage").Enabled = True
            theTool.Item("ID_NextPage").Enabled = True
          End If
        End If

        theTool.Item("ID_Pan").Enabled = -1 * W_FileInfo * ToEnable
        '-----------------------------------------------------
        'Paper Space/Layout controls
        '-----------------------------------------------------
        If EnableTrans = 28 Or EnableTrans = 29 Then
          theTool.Item("ID_PaperSpace").Text = "Sheets..."
          theTool.Item("ID_PaperSpace").Enabled = -1 * ToEnable
          theTool.Item("ID_PaperSpace").Checked = False
          PictureWF = FLAPI.GetFLStatus(gChannel, 93)
          If PictureWF < 2 Then
            theTool.Item("ID_PaperSpace").Enabled = False
          End If
        Else
          PictureWF = FLAPI.GetFLStatus(gChannel, 93)
          If PictureWF > 2 Then
            theTool.Item("ID_PaperSpace").Text = "Layouts..."
            theTool.Item("ID_PaperSpace").Enabled = -1 * ToEnable
            theTool.Item("ID_PaperSpace").Checked = False
          Else
            theTool.Item("ID_PaperSpace").Text = "Paper Space"
            theTool.Item("ID_PaperSpace").Enabled = -1 * ToEnable * W_Reloadable
            ' In toggle mode the button is checked only when status 80 equals 1.
            PictureWF = FLAPI.GetFLStatus(gChannel, 80)
            If PictureWF = 1 Then
              theTool.Item("ID_PaperSpace").Checked = True
            Else
              theTool.Item("ID_PaperSpace").Checked = False
            End If
          End If
        End If

        theTool.Item("ID_Redraw").Enabled = -1 * ToEnable
        ' All six rotation commands share one condition: a loaded drawing and a nonzero
        ' W_WindowIsCompare.
        theTool.Item("ID_RotateRight").Enabled = -1 * W_WindowIsCompare * ToEnable
        theTool.Item("ID_RotateLeft").Enabled = -1 * W_WindowIsCompare * ToEnable
        theTool.Item("ID_Rotate0").Enabled = -1 * W_WindowIsCompare * ToEnable
        theTool.Item("ID_Rotate180").Enabled = -1 * W_WindowIsCompare * ToEnable
        theTool.Item("ID_Rotate270").Enabled = -1 * W_WindowIsCompare * ToEnable
        theTool.Item("ID_Rotate90").Enabled = -1 * W_WindowIsCompare * ToEnable
        theTool.Item("ID_StoredViews").Enabled = -1 * W_Views
        theTool.Item("ID_ViewPoint").Enabled = -1 * W_Annotation
        theTool.Item("ID_ZoomExtents").Enabled = -1 * W_Zoom_Ext * ToEnable
        theTool.Item("ID_ZoomIn").Enabled = -1 * W_Zoom_Ext * ToEnable
        theTool.Item("ID_ZoomLimits").Enabled = -1 * W_ZoomWindow
        theTool.Item("ID_ZoomOut").Enabled = -1 * W_Zoom_Ext * ToEnable
        theTool.Item("ID_ZoomPrevious").Enabled = -1 * W_ZoomPrev
        theTool.Item("ID_AssocFiles").Enabled = -1 * ToEnable * W_FitToWidth
        theTool.Item("ID_CalcCombDist").Enabled = -1 * ToEnable * W_FileInfo
        theTool.Item("ID_CalcDist").Enabled = -1 * ToEnable * W_FileInfo
        theTool.Item("ID_CalcPolyArea").Enabled = -1 * ToEnable * W_FileInfo
        theTool.Item("ID_CalibrateMeasure").Enabled = -1 * ToEnable * W_FileInfo
        theTool.Item("ID_BlockAttr").Enabled = -1 * ToEnable * W_LayerState
        theTool.Item("ID_GetDBLinks").Enabled = -1 * ToEnable * W_IsSubDirActive
        theTool.Item("ID_GetExtData").Enabled = -1 * ToEnable * W_DisempowerTools
        theTool.Item("ID_IdentifyEntity").Enabled = -1 * ToEnable * W_DisempowerTools

        theTool.Item("ID_Config").Enabled = -1 * flPerm.ConfigOK

        'Get 3D Settings
        FLAPI.GetFLConfig(gChannel, 51, PictureWF, FLFName)
        ' The 3D display mode menu is shown only for the professional edition. Its four choices
        ' are cleared, then one is checked by the mode GetFLConfig wrote into PictureWF: 0, 2, 3
        ' or 4. A value of 1 or any other value leaves none checked.
        If FLData.IsFLProfessional = 1 Then
          theTool.Item("ID_3D_DisplayMode").Visible = True
          theTool.Item("ID_3D_WireFrame").Checked = False
          theTool.Item("ID_3D_Hide").Checked = False
          theTool.Item("ID_3D_Shade").Checked = False
          theTool.Item("ID_3D_ShadeWOutline").Checked = False
          Select Case PictureWF
            Case 0
              theTool.Item("ID_3D_WireFrame").Checked = True
            Case 2
              theTool.Item("ID_3D_Hide").Checked = True
            Case 3
              theTool.Item("ID_3D_Shade").Checked = True
            Case 4
              theTool.Item("ID_3D_ShadeWOutline").Checked = True
          End Select
        Else
          theTool.Item("ID_3D_DisplayMode").Visible = False
        End If
        ' The layer panel, when it exists, follows the same enable rule as the ID_Layers button.
        If Not frmMain.mLayerObj Is Nothing Then
          frmMain.mLayerObj.Enabled = -1 * W_Layers * flPerm.LayerManipulateOK
        End If
      End If
      FName = "before redline group"

      ' Redline group; most tools simply follow RedEnabled, so compare windows and missing
      ' permissions disable them all at once.
      If (ToolGroup And TOOL_GROUP.Redline) = TOOL_GROUP.Redline _
        Or ToolGroup = TOOL_GROUP.All Then
        ' Global redline options do not include ToEnable, so they can be enabled with no drawing
        ' loaded as long as edit mode, W_FileInfo and the permission are all nonzero.
        theTool.Item("mOptionsRedline").Enabled = gVars.RedlineEditIsOn * W_FileInfo * flPerm.RedGlobalPrefOK
        theTool.Item("mAutoFill").Enabled = RedEnabled
        theTool.Item("mAutoFill").Checked = -1 * W_AutoFill

        theTool.Item("mSolidFill").Enabled = RedEnabled
        theTool.Item("mSolidFill").Checked = -1 * W_SolidFill

        theTool.Item("mDisplaySolidEntities").Enabled = RedEnabled
        theTool.Item("mDisplaySolidEntities").Checked = -1 * W_FSolid

        theTool.Item("mHighlightFill").Enabled = RedEnabled
        theTool.Item("mHighlightFill").Checked = -1 * W_FHighlight

        theTool.Item("mHatchPatern").Enabled = RedEnabled * W_MonoVector
        theTool.Item("mFilePreferences").Enabled = RedEnabled

        theTool.Item("ID_AdditionalRedlineFiles").Enabled = RedEnabled
        theTool.Item("ID_R_Arcs").Enabled = RedEnabled
        theTool.Item("ID_R_Arc_3P").Enabled = RedEnabled
        theTool.Item("ID_R_Arc_CP").Enabled = RedEnabled
        theTool.Item("ID_R_Arc_SER").Enabled = RedEnabled
        theTool.Item("ID_R_Box").Enabled = RedEnabled
        theTool.Item("ID_R_Capture").Enabled = RedEnabled
        theTool.Item("ID_R_Circle").Enabled = RedEnabled
        theTool.Item("ID_R_Cloud").Enabled = RedEnabled

        theTool.Item("ID_R_CreateDWG").Enabled = RedEnabled * W_MonoVector
        ' Builds the caption from the copied drawing name. For example, "plan.dwg" gives ".DWG",
        ' and any extension beginning with ".DWG" is cut back to ".DWG". With no drawing loaded
        ' the extension is empty and the caption ends after "Redline ".
        Dim ext As String = UCase(Path.GetExtension(tpStr))
        If ext.StartsWith(".DWG") Then
          ext = ".DWG"
        End If
        '------------------------------------------
        ' Correct the Text
        '------------------------------------------
        theTool.Item("ID_R_CreateDWG").Text = "Create Redline " & ext
        theTool.Item("ID_R_CreateSymbol").Enabled = RedEnabled
        theTool.Item("ID_R_DeleteFile").Enabled = RedEnabled * W_MonoVector * flPerm.DeleteRedOK
        theTool.Item("ID_DisplayViewMarks").Enabled = gVars.RedlineViewIsOn
        ' Edit mode itself is not tied to ToEnable or to the compare-window check, so it can be
        ' toggled even while RedEnabled keeps the drawing tools off.
        theTool.Item("ID_R_EditMode").Enabled = -1 * W_FileInfo * flPerm.MakeRedOK
        theTool.Item("ID_R_EditMode").Checked = gVars.RedlineEditIsOn
        theTool.Item("ID_R_Fill").Enabled = RedEnabled
        theTool.Item("ID_R_Hatch").Enabled = RedEnabled
        theTool.Item("ID_R_InsertSymbol").Enabled = RedEnabled
        theTool.Item("ID_R_Leader").Enabled = RedEnabled
        theTool.Item("ID_R_Line").Enabled = RedEnabled
        theTool.Item("ID_R_Note").Enabled = RedEnabled

        theTool.Item("ID_R_On").Enabled = -1 * W_FileInfo * flPerm.ViewRedOK
        theTool.Item("ID_R_On").Checked = gVars.RedlineViewIsOn
        theTool.Item("ID_R_Ortho").Enabled = RedEnabled
        theTool.Item("ID_R_PlaceViewMark").Enabled = RedEnabled
        theTool.Item("ID_R_Pline").Enabled = RedEnabled

        theTool.Item("ID_R_FilePref").Enabled = RedEnabled * flPerm.RedPrefOK
        theTool.Item("ID_R_SelectEntity").Enabled = RedEnabled
        ' The same W_PaperSpace value selects which selection tool is checked: 1 checks the
        ' redline one, and 2 (below) checks the link one.
        If W_PaperSpace = 1 Then
          theTool.Item("ID_R_SelectEntity").Checked = True
        Else
          theTool.Item("ID_R_SelectEntity").Checked = False
        End If
        theTool.Item("ID_R_Sketch").Enabled = RedEnabled
        theTool.Item("ID_R_Sticky").Enabled = RedEnabled
        ' Undo-delete also needs a fresh nonzero status 94 at the time of the update.
        theTool.Item("ID_R_UndoDelete").Enabled = RedEnabled * FLAPI.GetFLStatus(gChannel, 94)

        'Store custom
        For TLoop = 0 To frmMain.RedEntity.Items.Count - 1
          ' Custom redline entity items are looked up by their GlobalName and follow RedEnabled
          ' like the built-in drawing tools.
          theTool.Item(frmMain.RedEntity.Items(TLoop).GlobalName).Enabled = RedEnabled
        Next TLoop

      End If
      FName = "before link group"
      ' Link group; it mirrors the redline group but uses LinkEnabled and the link permissions.
      If (ToolGroup And TOOL_GROUP.Link) = TOOL_GROUP.Link _
        Or ToolGroup = TOOL_GROUP.All Then
        theTool.Item("ID_L_Box").Enabled = LinkEnabled
        theTool.Item("ID_L_Circle").Enabled = LinkEnabled
        theTool.Item("ID_L_Cloud").Enabled = LinkEnabled
        ' The toolbar and menu delete commands share one formula so they always agree.
        theTool.Item("ID_L_DeleteFile").Enabled = LinkEnabled * W_Link2 * flPerm.DeleteLinkOK
        theTool.Item("mL_DeleteFile").Enabled = LinkEnabled * W_Link2 * flPerm.DeleteLinkOK

        theTool.Item("ID_L_EditMode").Enabled = -1 * flPerm.MakeLinkOK
        theTool.Item("ID_L_EditMode").Checked = gVars.LinkEditIsOn
        theTool.Item("ID_L_On").Enabled = -1 * W_FileInfo * flPerm.ViewLinkOK
        theTool.Item("ID_L_On").Checked = gVars.LinkViewIsOn
        theTool.Item("ID_L_Polyline").Enabled = LinkEnabled
        theTool.Item("ID_L_Symbol").Enabled = LinkEnabled
        ' Link navigation depends on link view and W_Link only, not on LinkEnabled, so it stays
        ' usable in compare windows.
        theTool.Item("ID_L_Previous").Enabled = gVars.LinkViewIsOn * W_Link
        theTool.Item("ID_L_FirstLink").Enabled = gVars.LinkViewIsOn * W_Link
        theTool.Item("ID_L_History").Enabled = gVars.LinkViewIsOn * W_Link
        theTool.Item("ID_L_SelectEntity").Enabled = LinkEnabled
        If W_PaperSpace = 2 Then
          theTool.Item("ID_L_SelectEntity").Checked = True
        Else
          theTool.Item("ID_L_SelectEntity").Checked = False
        End If
        theTool.Item("ID_L_ShowHidden").Enabled = LinkEnabled
        theTool.Item("ID_L_ShowHidden").Checked = -1 * W_LinkKeep
      End If
      FName = "after link group"
      ' The status bar indicators use the view flags, not the edit flags, and need a nonzero
      ' status multiplier.
      If Not StatusBar Is Nothing Then
        StatusBar.RedlineIndicatorOn = gVars.RedlineViewIsOn * W_MonoVector
        FName = "before LinkIndicatorOn"
        StatusBar.LinkIndicatorOn = gVars.LinkViewIsOn * W_Link2
        FName = "before StatusBar.Refresh"
        StatusBar.Refresh()
      End If
      ' The layer and layout panels are refreshed on every update, whichever ToolGroup was
      ' requested.
      If Not frmMain.mLayerObj Is Nothing Then
        FName = "before mLayerObj.Refresh"
        frmMain.mLayerObj.Refresh(False)
      End If
      If Not frmMain.mLayoutViewsObj Is Nothing Then
        FName = "before mLayoutViewsObj.Refresh"
        frmMain.mLayoutViewsObj.Refresh()
      End If
      FName = "before Data_UpdateToolStatus"
      ' Passes the loaded-drawing flag on so the data side can update its own tools.
      DataStub.Data_UpdateToolStatus(ToEnable)
      ' Pending window messages are processed here while IsUpdatingTools is still True, so any
      ' handler that runs during this call sees an update in progress.
      System.Windows.Forms.Application.DoEvents()
      IsUpdatingTools = False
      DebugOutput("UpdateToolStatus: completed")
    Catch ex As Exception
      ' Any failure in the update is reported together with the last checkpoint, and the update
      ' flag is still cleared.
      HandleError(True, ex, "", "UpdateToolStatus: ThisLine = " & FName)
      DebugOutput("UpdateToolStatus: error")
      IsUpdatingTools = False
    End Try
  End Sub

  'Handles F11 key in file list.
  Sub F11_Function()
    Dim NewFile As String
    ' Works only when the navigation panel is in use and on its Files tab.
    If Not gVars.UseNavPanel Or DirPanel Is Nothing Then Exit Sub
    If NavPnlStatus.CurrentTab <> "tbFiles" Then Exit Sub
    ' At index 0 there is no previous file, and with -1 nothing is selected, so the key does
    ' nothing.
    If DirPanel.SelectedIndex <= 0 Then Exit Sub

    DirPanel.SelectedIndex = DirPanel.SelectedIndex - 1
    NewFile = DirPanel.FullPath
    ' Without a thumbnail view, the file is opened directly, and the flag keeps the navigation
    ' panel from being updated until that view finishes; with a thumbnail view, the thumbnail
    ' object receives the file instead.
    If ThumbNailObj Is Nothing Then
      gVars.DisableNavUpdateUntilViewFinished = True
      ViewFile(NewFile, VT.FKeys, NEW_WINDOW.NW_Decide, "")
    Else
      ThumbNailObj.CurrentFile = NewFile
    End If
  End Sub
  'Handles F12 key in file list.
  Sub F12_Function()
    Dim NewFile As String
    If Not gVars.UseNavPanel Or DirPanel Is Nothing Then Exit Sub
    DebugOutput("F12")
    If NavPnlStatus.CurrentTab <> "tbFiles" Then Exit Sub
    ' Moves down only while a following file exists. For example, with FileCount 10, indexes 0 to
    ' 8 advance, while 9, or no selection, does nothing.
    If DirPanel.SelectedIndex > -1 And _
      DirPanel.SelectedIndex < DirPanel.FileCount - 1 Then
      DirPanel.SelectedIndex = DirPanel.SelectedIndex + 1
      NewFile = DirPanel.FullPath
      If ThumbNailObj Is Nothing Then
        gVars.DisableNavUpdateUntilViewFinished = True
        ViewFile(NewFile, VT.FKeys, NEW_WINDOW.NW_Decide, "")
      Else
        ThumbNailObj.CurrentFile = NewFile
      End If
    End If
  End Sub

  ''' <summary>
  ''' Runs when a menu drops down; only the File menu is handled, where Launch, Send Mail and Export
  ''' are set from the file list GetFilesToActUpon returns rather than from the active drawing.
  ''' </summary>
  Sub MenuExpanded(ByVal e As DevComponents.DotNetBar.ButtonItem)
    Dim bItem As ButtonItem
    Dim MenuName As String
    MenuName = e.Name
    If MenuName = "mFile" Then
      '------------------------------------------------------------------
      ' In case the user wants to print, save as, send etc from the File Menu
      '-----------------------------------------------------------------
      Dim HasWarned(0) As String
      Dim FNames() As String = GetFilesToActUpon()
      bItem = DirectCast(frmMain.DotNetBarManager1.Items("ID_Launch"), DevComponents.DotNetBar.ButtonItem)
      ' Launch is enabled only when the array's upper bound is exactly 1, while mail needs an
      ' upper bound above 0. For example, an upper bound of 3 allows mail but disables Launch.
      If UBound(FNames) = 1 Then
        bItem.Enabled = -1 * flPerm.LaunchOK
      Else
        bItem.Enabled = False
      End If
      bItem = DirectCast(frmMain.DotNetBarManager1.Items("ID_SendMail"), DevComponents.DotNetBar.ButtonItem)
      If UBound(FNames) > 0 Then
        bItem.Enabled = MapiObj.IsAvailable * flPerm.EmailOK
      Else
        bItem.Enabled = False
      End If
      bItem = DirectCast(frmMain.DotNetBarManager1.Items("ID_Export"), DevComponents.DotNetBar.ButtonItem)
      bItem.Enabled = -1 * flPerm.ExportOK
    End If
  End Sub
  ''' <summary>
  ''' Opens a file from a typed name: first as typed, then, if that does not exist, with a default
  ''' folder and extension added.
  ''' </summary>
  Private Sub CTRL_V_Proc()
    Dim vd As ViewDialog = New ViewDialog
    Dim TryStr As String
    Dim DefaultExt As String = ""
    Dim ExtList() As String
    Dim DefaultPath As String = ""
    Try
      vd.txtViewStr.Text = LastViewString
      If vd.ShowDialog() <> DialogResult.OK Then Exit Sub
      If vd.txtViewStr.Text = "" Then Exit Sub
      ' The text is remembered before any existence check, so a name that is not found still
      ' pre-fills the dialog next time.
      LastViewString = vd.txtViewStr.Text
      TryStr = Trim(vd.txtViewStr.Text)
      If File.Exists(TryStr) Then
        ViewFile(TryStr, VT.DWG, NEW_WINDOW.NW_Decide, "")
        Exit Sub
      End If
      ' The extension comes from a single-entry filter list that is not ".*"; otherwise from the
      ' current file; otherwise ".dwg". A name that already has an extension gets nothing
      ' appended.
      If Not Path.HasExtension(TryStr) Then
        If Not FFObj Is Nothing Then
          ExtList = FFObj.ExtensionList
          If ExtList.Length = 1 AndAlso ExtList(0) <> ".*" Then
            DefaultExt = ExtList(0)
          End If
        End If
        If DefaultExt = "" Then
          If gVars.CurrentFile <> "" Then
            DefaultExt = Path.GetExtension(gVars.CurrentFile)
          Else
            DefaultExt = ".dwg"
          End If
        End If
      End If
      ' A folder is added only when the typed text has none: the current file's folder first,
      ' otherwise the navigation panel's path.
      If Path.GetDirectoryName(TryStr) = "" Then
        If gVars.CurrentFile <> "" Then
          DefaultPath = Path.GetDirectoryName(gVars.CurrentFile)
        ElseIf gVars.UseNavPanel AndAlso Not DirPanel Is Nothing Then
          DefaultPath = DirPanel.CurrentPath
        End If
      End If
      If DefaultPath <> "" AndAlso Not DefaultPath.EndsWith("\") Then
        DefaultPath &= "\"
      End If
      ' For example, typing "A101" while viewing "C:\Plans\B.dwg" tries "C:\Plans\A101.dwg". If
      ' the text has a folder but no extension, only the extension is appended, and a relative
      ' result resolves against the process working directory.
      TryStr = DefaultPath & TryStr & DefaultExt
      If File.Exists(TryStr) Then
        ViewFile(TryStr, VT.DWG, NEW_WINDOW.NW_Decide, "")
      Else
        MsgboxA("Cannot find: '" & TryStr & "'")
      End If
    Catch ex As Exception
      ' Exceptions from the dialog or from path handling are reported here instead of leaving the
      ' procedure.
      HandleError(True, ex, "", "CTRL_V_Proc")
    End Try
  End Sub

End Module
