' Builds the entries of frmMain's main menu bar in a single procedure, CreateMainMenus, working
' group by group. It starts with a hidden set of keyboard-shortcut items, then fills File, Edit,
' Display, Redline, Links, Info, Data, Options, Window and Help. Each entry is either a new
' ButtonItem named in code or a copy of an item already registered in frmMain.DotNetBarManager1.
' Visibility and check marks are read once, at build time, from gVars and FLData. Nested submenus
' are made by pointing the working group at a button just added. Nothing here clears existing
' sub-items, so every call appends a further full set.
#Region "Imports"

Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports DevComponents.DotNetBar

#End Region
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    '---------------------------------------------------------
    Private Sub CreateMainMenus()
    ' Current container that new entries go into; it is repointed at a top-level menu, or at a
    ' button just added, whenever the menu being filled changes.
    Dim aGroup As ButtonItem
    ' Entry being built; it is reused for every item, so each one must be added to aGroup before
    ' the variable is overwritten.
    Dim aButton As ButtonItem
    ' Registered items of frmMain's bar manager, looked up by key and mostly copied into the menus
    ' below.
    Dim items As DevComponents.DotNetBar.Items
        '----------------------------
        items = frmMain.DotNetBarManager1.Items

        ' Any failure below ends the rest of the build, for example a lookup in items that yields
        ' no item to copy, or a copy that cannot be converted to ButtonItem; entries added before
        ' that point stay in place.
        Try
            ' The FunctionKeys group is added to the main menu so that its buttons, each carrying
            ' one shortcut (F5, F11, F12 and Ctrl+B, N, P, D, R, T, V), belong to the menu bar;
            ' the group is hidden at the end of the block so it never shows as a menu title.
            aGroup = New ButtonItem("FunctionKeys")
            frmMain.MainMenu.Items.Add(aGroup)  'main menu
            ' Each shortcut button gets the same string as both Name and GlobalName; only the key
            ' combination differs from one button to the next.
            aButton = New ButtonItem("ID_F5")
            aButton.GlobalName = "ID_F5"
            aButton.Shortcuts.Add(eShortcut.F5)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_F11")
            aButton.GlobalName = "ID_F11"
            aButton.Shortcuts.Add(eShortcut.F11)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_F12")
            aButton.GlobalName = "ID_F12"
            aButton.Shortcuts.Add(eShortcut.F12)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_CTRL_B")
            aButton.GlobalName = "ID_CTRL_B"
            aButton.Shortcuts.Add(eShortcut.CtrlB)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_CTRL_N")
            aButton.GlobalName = "ID_CTRL_N"
            aButton.Shortcuts.Add(eShortcut.CtrlN)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_CTRL_P")
            aButton.GlobalName = "ID_CTRL_P"
            aButton.Shortcuts.Add(eShortcut.CtrlP)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_CTRL_D")
            aButton.GlobalName = "ID_CTRL_D"
            aButton.Shortcuts.Add(eShortcut.CtrlD)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_CTRL_R")
            aButton.GlobalName = "ID_CTRL_R"
            aButton.Shortcuts.Add(eShortcut.CtrlR)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_CTRL_T")
            aButton.GlobalName = "ID_CTRL_T"
            aButton.Shortcuts.Add(eShortcut.CtrlT)
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("ID_CTRL_V")
            aButton.GlobalName = "ID_CTRL_V"
            aButton.Shortcuts.Add(eShortcut.CtrlV)
            aGroup.SubItems.Add(aButton)
            'these are not visible
            aGroup.Visible = False

            ' File menu: from here every Add goes to mFile until aGroup is repointed at the Exit
            ' button.
            aGroup = mFile
            ' The ampersand in a caption marks the following letter as the access key, so this
            ' entry is underlined and reached with O while the File menu is open.
            aButton = New ButtonItem("mOpenDatabase", "&Open Database...")
            aButton.GlobalName = "mOpenDatabase"
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("mCreateDBFromTemplate", "&Create Database From Template")
            aButton.GlobalName = "mCreateDBFromTemplate"
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("mModifyDatabase", "&Modify Database/Table")
            aButton.GlobalName = "mModifyDatabase"
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("mOpenTable", "&Open Table...")
            ' BeginGroup draws a separator above this entry, splitting the database commands from
            ' the table and data transfer commands.
            aButton.BeginGroup = True
            aButton.GlobalName = "mOpenTable"
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("mImportData", "&Import Data...")
            aButton.GlobalName = "mImportData"
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem("mExportData", "&Export Data...")
            aButton.GlobalName = "mExportData"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            ' Copy gives the menu its own instance of the registered item, so setting BeginGroup
            ' on the next line changes only the menu entry and not the item held by the manager.
            aButton = items("ID_OpenFile").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            ' Unlike its neighbours, ID_OverLook is added without Copy, so the menu holds the same
            ' object that items holds and any later change to that object shows in both places;
            ' ID_Compare and ID_AdditionalRedlineFiles below are added the same way.
            aGroup.SubItems.Add(items("ID_OverLook"))

            ' Here the Name (mSearchForFile) and the GlobalName (ID_SearchForFile) differ, and
            ' GlobalItem is switched on, so lookups by name and by global name use different keys
            ' for this one entry.
            aButton = New ButtonItem("mSearchForFile", "Searc&h for File...")
            aButton.ImageIndex = 89
            aButton.GlobalItem = True
            aButton.GlobalName = "ID_SearchForFile"
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_Compare"))

            aButton = New ButtonItem("mFileType", "&File Types")
            aButton.GlobalName = "mFileType"
            aGroup.SubItems.Add(aButton)

            ' The Send Mail, Export and Print copies each start a new section; Setup Printer then
            ' sits in the print section with no separator of its own.
            aButton = New ButtonItem
            aButton = items("ID_SendMail").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_Export").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_Print").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mSetupPrinter", "&Setup Printer")
            aButton.GlobalName = "mSetupPrinter"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_Data_Launch").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mLogin", "Lo&gin...")
            aButton.BeginGroup = True
            aButton.GlobalName = "mLogin"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mChangePassword", "Change Password...")
            aButton.GlobalName = "mChangePassword"
            aGroup.SubItems.Add(aButton)

            ' Exit is added as a normal entry and then used as a parent, which turns it into a
            ' submenu holding Exit to Standby and Exit And Close.
            aButton = New ButtonItem("ID_Exit", "E&xit")
            aButton.BeginGroup = True
            aButton.GlobalName = "ID_Exit"
            aGroup.SubItems.Add(aButton)

            ' Until aGroup is reassigned to mEdit, adds go into the Exit submenu rather than the
            ' File menu.
            aGroup = aButton
            aButton = New ButtonItem("mExitToStandby", "Exit to Standby")
            aButton.GlobalName = "mExitToStandby"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mExitAndClose", "Exit And Close")
            aButton.GlobalName = "mExitAndClose"
            aGroup.SubItems.Add(aButton)
            '================================================== Edit =========================================
            aGroup = mEdit
            ' Edit menu: three picture copy variants, then a separated pair of data clipboard
            ' entries, then a separated Find.
            aButton = New ButtonItem("mCopyBitmap", "Copy (&Bitmap)")
            aButton.GlobalName = "mCopyBitmap"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mCopyVector", "Copy (&Vector)")
            aButton.GlobalName = "mCopyVector"
            aGroup.SubItems.Add(aButton)

            ' A doubled ampersand renders as one literal ampersand, so the caption shows "Copy
            ' (B&W Vector)" with C as the access key.
            aButton = New ButtonItem("mCopyBWVector", "&Copy (B&&W Vector)")
            aButton.GlobalName = "mCopyBWVector"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mCopyData", "Copy &Selected Data to Clipboard")
            aButton.BeginGroup = True
            aButton.GlobalName = "mCopyData"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mClipboardDataOptions", "Clipboard Data &Options")
            aButton.GlobalName = "mClipboardDataOptions"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mFind", "&Find...")
            aButton.BeginGroup = True
            aButton.GlobalName = "mFind"
            aGroup.SubItems.Add(aButton)

            '================================================ Display ========================================
            aGroup = mDisplay
            ' Display menu: the zoom commands are all copies of registered items, added back to
            ' back with no separators.
            aGroup.SubItems.Add(items("ID_ZoomExtents").Copy)
            aGroup.SubItems.Add(items("ID_ZoomIn").Copy)
            aGroup.SubItems.Add(items("ID_ZoomOut").Copy)
            aGroup.SubItems.Add(items("ID_ZoomPrevious").Copy)
            aGroup.SubItems.Add(items("ID_ZoomLimits").Copy)

            aButton = New ButtonItem
            aButton = items("ID_Blocks").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_Layers").Copy)
            aGroup.SubItems.Add(items("ID_DefaultLayerConfig").Copy)
            aGroup.SubItems.Add(items("ID_StoredViews").Copy)

            aButton = New ButtonItem
            aButton = items("ID_Pan").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_PaperSpace").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            ' Rotate 2D is a new parent entry with no GlobalName; the next block fills it with the
            ' rotate right and left copies and the fixed-angle copies.
            aButton = New ButtonItem("mRotate", "&Rotate 2D")
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            ' Subitems here land in the Rotate 2D submenu; aGroup is set back to mDisplay
            ' afterwards so that 3D Rotate and ViewPoint follow Rotate 2D in the Display menu
            ' itself.
            aGroup = aButton
            aButton = New ButtonItem
            aButton = items("ID_RotateRight").Copy
            aGroup.SubItems.Add(aButton)
            aButton = New ButtonItem
            aButton = items("ID_RotateLeft").Copy
            aGroup.SubItems.Add(aButton)
            aGroup.SubItems.Add(items("ID_Rotate0").Copy)
            aGroup.SubItems.Add(items("ID_Rotate90").Copy)
            aGroup.SubItems.Add(items("ID_Rotate180").Copy)
            aGroup.SubItems.Add(items("ID_Rotate270").Copy)

            aGroup = mDisplay
            aGroup.SubItems.Add(items("ID_3DRotate").Copy)
            aGroup.SubItems.Add(items("ID_ViewPoint").Copy)

            aButton = New ButtonItem
            aButton = items("ID_3D_DisplayMode").Copy
            ' The separator moves with the edition flag: IsFLProfessional = 1 puts it above 3D
            ' Display Mode, and 0 puts it above Gray Scale, so for 0 or 1 exactly one of the two
            ' entries starts a section; any other value leaves both without one.
            If FLData.IsFLProfessional = 1 Then
                aButton.BeginGroup = True
            End If
            aGroup.SubItems.Add(aButton)

            aButton = items("ID_GrayScale").Copy
            If FLData.IsFLProfessional = 0 Then
                aButton.BeginGroup = True
            End If
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_MonoVector").Copy)
            aGroup.SubItems.Add(items("ID_InvertRaster").Copy)

            aGroup.SubItems.Add(items("ID_Contrast").Copy)
            ' Page is created without a GlobalName and is used on the next lines as the parent of
            ' the page navigation copies.
            aButton = New ButtonItem("mPage", "Pa&ge")
            aGroup.SubItems.Add(aButton)

            aGroup = aButton
            aGroup.SubItems.Add(items("ID_FirstPage").Copy)
            aGroup.SubItems.Add(items("ID_PreviousPage").Copy)
            aGroup.SubItems.Add(items("ID_NextPage").Copy)
            aGroup.SubItems.Add(items("ID_LastPage").Copy)
            aGroup.SubItems.Add(items("ID_GoToPage").Copy)

            ' Back to mDisplay, so Redraw is the last entry of the Display menu and sits in its
            ' own section.
            aGroup = mDisplay
            aButton = New ButtonItem
            aButton = items("ID_Redraw").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            '================================================= Redline =======================================
            aGroup = mRedline
            ' Redline menu: On and Edit Mode are always shown, while the drawing tools added below
            ' are shown only if gVars.RedlineEditIsOn was true at build time.
            aGroup.SubItems.Add(items("ID_R_On").Copy)
            aGroup.SubItems.Add(items("ID_R_EditMode").Copy)

            aButton = New ButtonItem
            aButton = items("ID_R_PlaceViewMark").Copy
            aButton.BeginGroup = True
            ' The copy is given its own m-prefixed Name, which differs from the ID_ key it was
            ' looked up by.
            aButton.Name = "mR_PlaceViewMark"
            ' Visibility is a snapshot of gVars.RedlineEditIsOn; nothing in this procedure updates
            ' it if the flag changes later.
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            ' Display View Marks is renamed like the tools around it, but its visibility is not
            ' tied to RedlineEditIsOn here.
            aButton = New ButtonItem
            aButton = items("ID_DisplayViewMarks").Copy
            aButton.Name = "mDisplayViewMarks"
            aGroup.SubItems.Add(aButton)

            ' Leader starts a new section; the remaining redline tools, through Insert Symbol,
            ' follow the same rename-and-hide pattern.
            aButton = New ButtonItem
            aButton = items("ID_R_Leader").Copy
            aButton.BeginGroup = True
            aButton.Name = "mR_Leader"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Note").Copy
            aButton.Name = "mR_Note"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Line").Copy
            aButton.Name = "mR_Line"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Box").Copy
            aButton.Name = "mR_Box"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Circle").Copy
            aButton.Name = "mR_Circle"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Arcs").Copy
            aButton.Name = "mR_Arcs"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Pline").Copy
            aButton.Name = "mR_Pline"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Cloud").Copy
            aButton.Name = "mR_Cloud"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Sketch").Copy
            aButton.Name = "mR_Sketch"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Sticky").Copy
            aButton.Name = "mR_Sticky"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_InsertSymbol").Copy
            aButton.Name = "mR_InsertSymbol"
            aButton.Visible = gVars.RedlineEditIsOn
            aGroup.SubItems.Add(aButton)

            ' Redline Edit menu: selection and undo, an Additional Modes submenu, fill and hatch
            ' commands, capture and symbol commands, file preferences and DWG creation.
            aGroup = mRedlineEdit
            aGroup.SubItems.Add(items("ID_R_SelectEntity").Copy)
            aGroup.SubItems.Add(items("ID_R_UndoDelete").Copy)

            ' Additional Modes is added here and filled next, with aGroup pointing at it until the
            ' reset to mRedlineEdit.
            aButton = New ButtonItem("mR_AdditionalModes", "&Additional Modes")
            aGroup.SubItems.Add(aButton)

            aGroup = aButton
            aButton = New ButtonItem("mDisplaySolidEntities", "&Display Solid Entities")
            aButton.GlobalName = "mDisplaySolidEntities"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mAutoFill", "&Auto Fill")
            aButton.GlobalName = "mAutoFill"
            aGroup.SubItems.Add(aButton)

            ' Highlight Fill and Solid Fill share the option group RedFillType, which in DotNetBar
            ' makes them act as a pair of exclusive choices when checked.
            aButton = New ButtonItem("mHighlightFill", "&Highlight Fill")
            aButton.OptionGroup = "RedFillType"
            aButton.GlobalName = "mHighlightFill"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mSolidFill", "&Solid Fill")
            aButton.OptionGroup = "RedFillType"
            aButton.GlobalName = "mSolidFill"
            aGroup.SubItems.Add(aButton)

            ' Ortho is the last entry of Additional Modes, set off from the fill options by a
            ' separator.
            aButton = New ButtonItem
            aButton = items("ID_R_Ortho").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            'continue the RedlineEdit group
            aGroup = mRedlineEdit
            ' aGroup was reset above, so Fill and everything after it go back into the Redline
            ' Edit menu itself.
            aButton = New ButtonItem
            aButton = items("ID_R_Fill").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_R_Hatch").Copy)

            aButton = New ButtonItem("mHatchPatern", "Hatch &Pattern")
            aButton.GlobalName = "mHatchPatern"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_R_Capture").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_R_CreateSymbol").Copy)

            aButton = New ButtonItem
            aButton = items("ID_R_FilePref").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_AdditionalRedlineFiles"))
            aGroup.SubItems.Add(items("ID_R_DeleteFile").Copy)

            ' After Create DWG, the visibility of the whole Redline Edit menu is set from the same
            ' flag as the redline tools, so with editing off the menu is hidden along with them.
            aButton = New ButtonItem
            aButton = items("ID_R_CreateDWG").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            'Set Visibility of Redline Menu
            mRedlineEdit.Visible = gVars.RedlineEditIsOn
            '================================================== Links ========================================
            aGroup = mLinks
            ' Links menu mirrors Redline: On, Edit Mode and the navigation entries always show,
            ' while the link drawing and edit tools are renamed with an m prefix and shown only if
            ' gVars.LinkEditIsOn was true at build time.
            aGroup.SubItems.Add(items("ID_L_On").Copy)
            aGroup.SubItems.Add(items("ID_L_EditMode").Copy)

            aButton = New ButtonItem
            aButton = items("ID_L_Previous").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_L_FirstLink").Copy)
            aGroup.SubItems.Add(items("ID_L_History").Copy)

            aButton = New ButtonItem
            aButton = items("ID_L_Box").Copy
            aButton.Name = "mL_Box"
            aButton.BeginGroup = True
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_L_Polyline").Copy
            aButton.Name = "mL_Polyline"
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_L_Circle").Copy
            aButton.Name = "mL_Circle"
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_L_Cloud").Copy
            aButton.Name = "mL_Cloud"
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_L_Symbol").Copy
            aButton.Name = "mL_Symbol"
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            ' Select Entity and Show Hidden each open a new section; Delete File stays in the Show
            ' Hidden section.
            aButton = New ButtonItem
            aButton = items("ID_L_SelectEntity").Copy
            aButton.Name = "mL_SelectEntity"
            aButton.BeginGroup = True
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_L_ShowHidden").Copy
            aButton.Name = "mL_ShowHidden"
            aButton.BeginGroup = True
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_L_DeleteFile").Copy
            aButton.Name = "mL_DeleteFile"
            aButton.Visible = gVars.LinkEditIsOn
            aGroup.SubItems.Add(aButton)

            '=================================================== Info ========================================
            aGroup = mInfo
            ' Info menu, first part: File Info and the Measure submenu; the rest of Info is
            ' appended after the Data menu is built, so those entries appear below Measure.
            aButton = New ButtonItem("mFileInfo", "&File Info...")
            aButton.GlobalName = "mFileInfo"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mMeasure", "&Measure")
            aGroup.SubItems.Add(aButton)

            ' Measure's submenu receives the three distance and area calculation copies; aGroup
            ' then moves on to mData.
            aGroup = aButton
            aGroup.SubItems.Add(items("ID_CalcDist").Copy)
            aGroup.SubItems.Add(items("ID_CalcCombDist").Copy)
            aGroup.SubItems.Add(items("ID_CalcPolyArea").Copy)

            '============================================ Data ===============================================
            aGroup = mData
            ' Data menu: refresh commands first, then record commands (add, change, save, remove),
            ' then update, sort, filter and Quick Report.
            aButton = New ButtonItem("mAddSelectedImages", "&Add Selected Drawings/Images...")
            aButton.GlobalName = "mAddSelectedImages"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mRefreshDataFromDwg", "&Refresh Data from Drawing")
            aButton.GlobalName = "mRefreshDataFromDwg"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mRefreshDataFromFile", "&Refresh Data from Database")
            aButton.GlobalName = "mRefreshDataFromFile"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mDataAdd", "&Add")
            aButton.GlobalName = "mDataAdd"
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mDataEdit", "&Change")
            aButton.GlobalName = "mDataEdit"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mDataSave", "&Save")
            aButton.GlobalName = "mDataSave"
            aGroup.SubItems.Add(aButton)

            ' Remove is a parent: the next block turns it into a submenu offering Current Record
            ' or All Records.
            aButton = New ButtonItem("mDataDelete", "&Remove")
            aButton.GlobalName = "mDataDelete"
            aGroup.SubItems.Add(aButton)

            aGroup = aButton
            aButton = New ButtonItem("mDataDeleteCurrent", "&Current Record")
            aButton.GlobalName = "mDataDeleteCurrent"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mDataDeleteAll", "&All Records")
            aButton.GlobalName = "mDataDeleteAll"
            aGroup.SubItems.Add(aButton)

            ' Reset to mData so that Update and the entries after it follow Remove in the Data
            ' menu, not inside its submenu.
            aGroup = mData
            aButton = New ButtonItem("mDataUpdate", "&Update...")
            aButton.GlobalName = "mDataUpdate"
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_Data_Sort").Copy)
            aGroup.SubItems.Add(items("ID_Data_Filter").Copy)

            aButton = New ButtonItem("mDataQuickReport", "&Quick Report...")
            aButton.GlobalName = "mDataQuickReport"
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)
            '============================================================== Info ========================================
            aGroup = mInfo
            ' Second part of the Info menu; these Adds land after the Measure submenu because
            ' mInfo already holds File Info and Measure from the first part.
            aGroup.SubItems.Add(items("ID_CalibrateMeasure").Copy)

            aButton = New ButtonItem
            aButton = items("ID_AssocFiles").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mBlockAttributeList", "Block Attribute &List...")
            aButton.BeginGroup = True
            aButton.GlobalName = "mBlockAttributeList"
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_BlockAttr").Copy)
            aGroup.SubItems.Add(items("ID_GetExtData").Copy)

            aButton = New ButtonItem("mObjectData", "Get &Object Data")
            aButton.GlobalName = "mObjectData"
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_GetDBLinks").Copy)
            aGroup.SubItems.Add(items("ID_IdentifyEntity").Copy)
            '============================================================ Options =======================================
            aGroup = mOptions
            ' Options menu: all entries here are new ButtonItems, and two of them take their
            ' initial check mark from gVars.
            aButton = New ButtonItem("mAdmin", "&Database Admin")
            aButton.GlobalName = "mAdmin"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mSetPathForViewing", "&Set Path for Viewing...")
            aButton.GlobalName = "mSetPathForViewing"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mSetLookupInfo", "&Set LookUp Info...")
            aButton.GlobalName = "mSetLookupInfo"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mMapBlockAttr", "&Map Block/File Attributes to Fields")
            aButton.GlobalName = "mMapBlockAttr"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mOptionsRedline", "&Redlining...")
            aButton.BeginGroup = True
            aButton.GlobalName = "mOptionsRedline"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mEditFTPSites", "Edit &FTP Sites...")
            aButton.GlobalName = "mEditFTPSites"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mSaveLastDirectory", "Save &Last Directory Used")
            aButton.GlobalName = "mSaveLastDirectory"
            ' Checked is read once from gVars.UseLastDir; nothing here ties the check mark to
            ' later changes of that value.
            aButton.Checked = gVars.UseLastDir
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mDisplayFileSize", "&Display File Size")
            aButton.GlobalName = "mDisplayFileSize"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mOpenFilesInNewWindow", "Open Files in &New Window")
            aButton.GlobalName = "mOpenFilesInNewWindow"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mAutoTile", "Auto Tile New &Windows")
            aButton.GlobalName = "mAutoTile"
            ' Likewise, the Auto Tile check mark starts from gVars.AutoTile.
            aButton.Checked = gVars.AutoTile
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mHPGLPenColors", "Set &HPGL Pen Colors...")
            aButton.GlobalName = "mHPGLPenColors"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mOptionsDlg", "&Options...")
            aButton.BeginGroup = True
            aButton.GlobalName = "mOptionsDlg"
            aGroup.SubItems.Add(aButton)

            ' Save Options gets its own separator, so it sits apart from the Options... dialog
            ' entry.
            aButton = New ButtonItem("mSaveOptions", "&Save Options")
            aButton.BeginGroup = True
            aButton.GlobalName = "mSaveOptions"
            aGroup.SubItems.Add(aButton)

            '=====================================================  Window ========================================
            aGroup = mWindow
            ' Window menu: arrangement commands, a separated Use Tabs toggle, window creation and
            ' closing, then the list of open windows.
            aGroup.SubItems.Add(items("ID_Cascade").Copy)
            aGroup.SubItems.Add(items("ID_Tile").Copy)

            aButton = New ButtonItem("mArrangeIcons", "&Arrange Icons")
            aButton.GlobalName = "mArrangeIcons"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mUseTabs", "&Use Tabs for Windows")
            aButton.GlobalName = "mUseTabs"
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem
            aButton = items("ID_NewWindow").Copy
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aGroup.SubItems.Add(items("ID_CloseAllWindows").Copy)

            ' MdiWindowListItem is filled at run time by DotNetBar with entries for the open MDI
            ' child windows, shown here under a separator and without icons.
            Dim menu As New MdiWindowListItem("mMDIWindowList")
            menu.BeginGroup = True
            menu.ShowWindowIcons = False
            aGroup.SubItems.Add(menu)

            '======================================================= Help =========================================
            aGroup = mHelp
            ' Help menu: Report a Problem, then a separated block holding the help dialog and two
            ' About entries.
            aButton = New ButtonItem("mReportProblem", "&Report a Problem...")
            aButton.GlobalName = "mReportProblem"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mDBMS_HelpDlg", "FastLook &DBMS Help...")
            aButton.GlobalName = "mDBMS_HelpDlg"
            aButton.BeginGroup = True
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mAboutDBMS", "&About FastLook DBMS...")
            aButton.GlobalName = "mAboutDBMS"
            aGroup.SubItems.Add(aButton)

            aButton = New ButtonItem("mAbout", "&About FastLook...")
            aButton.GlobalName = "mAbout"
            aGroup.SubItems.Add(aButton)


            ' RecalcLayout runs once, after all groups are filled, so the bar's layout reflects
            ' every entry added above.
            frmMain.MainMenu.RecalcLayout()
            ' AcceptDropItems = False keeps items from being dropped onto the main menu bar, so
            ' its entries stay as built here.
            frmMain.MainMenu.AcceptDropItems = False


        Catch ex As Exception
            ' Reports the exception with the procedure name; there is no retry or cleanup, so the
            ' menus keep whatever was added before the failure.
            HandleError(True, ex, "", "CreateMainMenus")
        End Try

    End Sub

End Class
