Partial Public Class Form1

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds every toolbar command once and registers it in DotNetBarManager1.Items. Category
    ''' groups each command under Data, Function, Redline or Linking. Name strings must stay unique
    ''' and unchanged, because the arc menu below finds items by them. Items enter .Items in the
    ''' order they are added here.
    ''' </summary>
    Private Sub CreateToolbarTools()
        ' The handler at the end of this Try absorbs any exception, and the Sub returns normally
        ' whether or not every block ran. A caller therefore gets no signal from the call itself
        ' that the toolbar was only partly built, and there is no return value to check.
        Try
            ' The With expression is evaluated once, so every .Items below refers to the same
            ' manager's collection. If DotNetBarManager1 is Nothing, the first .Items.Add raises a
            ' NullReferenceException. That exception lands in the Catch before any item is
            ' registered, and the method ends with no commands at all.
            With DotNetBarManager1
                ' One variable is reused for every top-level item. Each New starts a fresh
                ' ButtonItem, and the previous one stays in .Items. A property set after
                ' .Items.Add still changes the added item, because the collection holds that same
                ' object.
                Dim btn As DevComponents.DotNetBar.ButtonItem
                '======Data Tools==========================
                btn = New DevComponents.DotNetBar.ButtonItem
                ' Eight commands carry the Data category: First, Previous, Next and Last Record,
                ' Launch For Edit, Sort, Filter and View Image. Category is a plain string, so a
                ' new data command must spell it exactly the same way to be grouped with these.
                btn.Category = "Data"
                ' GlobalName and Name hold the same string for each item. Name is the key used by
                ' string lookups in .Items, as the arc menu below relies on.
                btn.GlobalName = "ID_Data_First"
                ' ImageIndex picks an image by position in the manager's image list. Reordering or
                ' inserting images in that list shifts every icon set in this method.
                btn.ImageIndex = 114
                ' The four record-navigation buttons take images 114, 115, 116 and 117, in the
                ' order they are added. Those four icons must therefore stay adjacent in the image
                ' list, in First, Previous, Next, Last order, or the arrows will appear on the
                ' wrong buttons.
                btn.Name = "ID_Data_First"
                ' The "&" marks the next letter as the access key and is not displayed.
                btn.Text = "&First Record"
                ' The tooltip is a separate literal and is not derived from Text; it only drops
                ' the ampersand. Renaming a command means editing both strings by hand.
                btn.Tooltip = "First Record"
                ' Items are registered with the manager rather than with one bar, so the Name is
                ' what identifies the command.
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Data"
                btn.GlobalName = "ID_Data_Prev"
                btn.ImageIndex = 115
                btn.Name = "ID_Data_Prev"
                btn.Text = "&Previous Record"
                ' The tooltip names CTRL+P, but no shortcut is assigned to the item in this
                ' method.
                btn.Tooltip = "Previous Record (CTRL+P)"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Data"
                btn.GlobalName = "ID_Data_Next"
                btn.ImageIndex = 116
                btn.Name = "ID_Data_Next"
                btn.Text = "&Next Record"
                ' Previous and Next are the only record commands whose tooltips name a key chord.
                ' First and Last show only their titles.
                btn.Tooltip = "Next Record (CTRL+N)"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Data"
                btn.GlobalName = "ID_Data_Last"
                btn.ImageIndex = 117
                btn.Name = "ID_Data_Last"
                btn.Text = "&Last Record"
                btn.Tooltip = "Last Record"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Data"
                btn.GlobalName = "ID_Data_Launch"
                ' This uses image 43, the same icon as the Launch command in the Function group.
                btn.ImageIndex = 43
                ' Launch For Edit lives in the Data group under ID_Data_Launch, while a plain
                ' Launch command is built later in the Function group under ID_Launch. They are
                ' two distinct Names, so a lookup for one never returns the other.
                btn.Name = "ID_Data_Launch"
                btn.Text = "&Launch For Edit"
                btn.Tooltip = "Launch For Edit"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Data"
                btn.GlobalName = "ID_Data_Sort"
                ' Sort (123) and Filter (124) sit next to each other in the image list, and View
                ' Image below uses 129. That 129 is the largest ImageIndex assigned anywhere in
                ' this method, so the manager's image list needs at least 130 entries for every
                ' button here to have its icon.
                btn.ImageIndex = 123
                btn.Name = "ID_Data_Sort"
                btn.Text = "&Sort Data"
                btn.Tooltip = "Sort Data"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Data"
                btn.GlobalName = "ID_Data_Filter"
                btn.ImageIndex = 124
                btn.Name = "ID_Data_Filter"
                ' The Name keeps the short form "Filter", so code matching on Name must use
                ' ID_Data_Filter rather than the displayed wording.
                btn.Text = "&Find Records Matching Filter"
                btn.Tooltip = "Find Records Matching Filter"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Data"
                btn.GlobalName = "ID_Data_ViewFile"
                btn.ImageIndex = 129
                btn.Name = "ID_Data_ViewFile"
                btn.Text = "&View Image from Current Record"
                btn.Tooltip = "View Image from Current Record"
                .Items.Add(btn)
                ' From here to the redline tools, every command belongs to the "Function"
                ' category.
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_3DRotate"
                ' Images 0 to 11 follow the alphabetical order of the command Names: 3D Rotate 0,
                ' Associated Files 2, Background Color 3, and so on up to Configuration 11. Index
                ' 1 fits that same order but goes to Additional Redline Files in the Redline
                ' group.
                btn.ImageIndex = 0
                btn.Name = "ID_3DRotate"
                btn.Text = "&3D Rotate"
                btn.Tooltip = "3D Rotate"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_3D_DisplayMode"
                ' Index 100 is also used by the Contrast button, so both drop-down parents show
                ' the same icon.
                btn.ImageIndex = 100
                btn.Name = "ID_3D_DisplayMode"
                btn.Text = "3D Display &Mode"
                btn.Tooltip = "3D Display Mode"
                ' The button is added before its options are attached. This works because btn
                ' still refers to the same ButtonItem object now held in .Items, so the SubItems
                ' calls below extend that item. Reassigning btn before the options are added would
                ' attach them to the wrong button.
                .Items.Add(btn)
                ' btn2 is declared once and reused for all eight option items, the four display
                ' modes and the four contrast levels. Its scope is the With block, and each option
                ' ends up held only by its parent's SubItems.
                Dim btn2 As DevComponents.DotNetBar.ButtonItem
                ' The two-argument constructor takes the name and the text, and GlobalName is set
                ' to the same string just after. Option items get no Category or ImageIndex,
                ' because they are added only as sub items of their parent.
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_3D_WireFrame", "&Wire Frame")
                btn2.GlobalName = "ID_3D_WireFrame"
                ' All four display modes share the OptionGroup "3D_DisplayMode", which makes them
                ' one exclusive choice where checking one unchecks the others. A new mode must use
                ' exactly the same group string to join that choice.
                btn2.OptionGroup = "3D_DisplayMode"
                ' Options appear in the drop-down in the order they are added: Wire Frame, Hide,
                ' Shade, Shade With Outline. They are never passed to .Items.Add in this method.
                btn.SubItems.Add(btn2)
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_3D_Hide", "&Hide")
                btn2.GlobalName = "ID_3D_Hide"
                btn2.OptionGroup = "3D_DisplayMode"
                btn.SubItems.Add(btn2)
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_3D_Shade", "&Shade")
                btn2.GlobalName = "ID_3D_Shade"
                btn2.OptionGroup = "3D_DisplayMode"
                btn.SubItems.Add(btn2)
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_3D_ShadeWOutline", "Shade With Out&line")
                btn2.GlobalName = "ID_3D_ShadeWOutline"
                btn2.OptionGroup = "3D_DisplayMode"
                ' Checked is never set on any option here, so neither the four display modes nor
                ' the four contrast levels start with a selected entry as a result of this method.
                btn.SubItems.Add(btn2)
                ' From this line on, btn refers to Associated Files. The four display options stay
                ' attached to the 3D Display Mode button already held in .Items.
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_AssocFiles"
                btn.ImageIndex = 2
                btn.Name = "ID_AssocFiles"
                btn.Text = "&Associated  Files"
                btn.Tooltip = "Associated  Files"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_BackgroundColor"
                btn.ImageIndex = 3
                btn.Name = "ID_BackgroundColor"
                ' Background Color has no ampersand in its text, so it gets no access key. Blocks,
                ' Configuration, Initial View and Paper Space below are built the same way.
                btn.Text = "Background Color"
                btn.Tooltip = "Background Color"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_BlockAttr"
                btn.ImageIndex = 4
                btn.Name = "ID_BlockAttr"
                btn.Text = "Get &Block Attributes"
                btn.Tooltip = "Get Block Attributes"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Blocks"
                btn.ImageIndex = 5
                btn.Name = "ID_Blocks"
                ' The trailing ellipsis is in Text only, and the tooltip carries the bare word.
                ' Default Layer Config, Export File, Layers, Open File, Search For File, Mail and
                ' Stored Views also drop the ellipsis from their tooltips.
                btn.Text = "Blocks..."
                btn.Tooltip = "Blocks"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_CalcCombDist"
                btn.ImageIndex = 6
                btn.Name = "ID_CalcCombDist"
                btn.Text = "Calculate &Combined Distance"
                btn.Tooltip = "Calculate Combined Distance"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_CalcDist"
                btn.ImageIndex = 7
                btn.Name = "ID_CalcDist"
                btn.Text = "Calculate &Distance"
                btn.Tooltip = "Calculate Distance"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_CalcPolyArea"
                btn.ImageIndex = 8
                btn.Name = "ID_CalcPolyArea"
                btn.Text = "Calculate Polygon &Area"
                btn.Tooltip = "Calculate Polygon Area"
                .Items.Add(btn)

                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Cascade"
                ' Cascade takes image 104, between Close All Windows at 103 and Tile at 105. These
                ' three window-arrangement commands share that block of the image list, even
                ' though their blocks are spread far apart in this method.
                btn.ImageIndex = 104
                btn.Name = "ID_Cascade"
                btn.Text = "&Cascade"
                btn.Tooltip = "Cascade"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_CalibrateMeasure"
                btn.ImageIndex = 9
                btn.Name = "ID_CalibrateMeasure"
                btn.Text = "Calibrate &Measure"
                btn.Tooltip = "Calibrate Measure"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_CloseAllWindows"
                btn.ImageIndex = 103
                btn.Name = "ID_CloseAllWindows"
                btn.Text = "Close &All Windows"
                btn.Tooltip = "Close All Windows"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Compare"
                btn.ImageIndex = 10
                btn.Name = "ID_Compare"
                btn.Text = "Comp&are Files"
                btn.Tooltip = "Compare Files"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Config"
                btn.ImageIndex = 11
                btn.Name = "ID_Config"
                btn.Text = "Configuration"
                btn.Tooltip = "Configuration"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Contrast"
                btn.ImageIndex = 100
                btn.Name = "ID_Contrast"
                btn.Text = "Contr&ast"
                btn.Tooltip = "Contrast"
                .Items.Add(btn)
                ' btn now holds the Contrast button, so these four options attach to it. They use
                ' their own "Contrast" group, separate from the 3D display group, so picking a
                ' contrast level does not clear the display mode.
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_ContrastLightest", "&Lightest")
                btn2.GlobalName = "ID_ContrastLightest"
                btn2.OptionGroup = "Contrast"
                btn.SubItems.Add(btn2)
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_ContrastLight", "Li&ght")
                btn2.GlobalName = "ID_ContrastLight"
                btn2.OptionGroup = "Contrast"
                btn.SubItems.Add(btn2)
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_ContrastDark", "&Dark")
                btn2.GlobalName = "ID_ContrastDark"
                btn2.OptionGroup = "Contrast"
                btn.SubItems.Add(btn2)
                btn2 = New DevComponents.DotNetBar.ButtonItem("ID_ContrastDarkest", "Dar&kest")
                btn2.GlobalName = "ID_ContrastDarkest"
                btn2.OptionGroup = "Contrast"
                btn.SubItems.Add(btn2)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_DefaultLayerConfig"
                btn.ImageIndex = 17
                btn.Name = "ID_DefaultLayerConfig"
                btn.Text = "Default Layer &Config..."
                btn.Tooltip = "Default Layer Config"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Export"
                btn.ImageIndex = 22
                btn.Name = "ID_Export"
                btn.Text = "&Export File..."
                btn.Tooltip = "Export File"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                ' Unlike the record buttons, the four page-navigation buttons do not use adjacent
                ' images: First Page 23, Previous Page 52, Next Page 47, Last Page 42. Each icon
                ' has to stay at its own index, because moving one image does not move the others
                ' in step.
                btn.GlobalName = "ID_FirstPage"
                btn.ImageIndex = 23
                btn.Name = "ID_FirstPage"
                btn.Text = "&First Page"
                btn.Tooltip = "First Page"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_PreviousPage"
                btn.ImageIndex = 52
                btn.Name = "ID_PreviousPage"
                btn.Text = "&Previous Page"
                btn.Tooltip = "Previous Page"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_NextPage"
                btn.ImageIndex = 47
                btn.Name = "ID_NextPage"
                btn.Text = "&Next Page"
                btn.Tooltip = "Next Page"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_LastPage"
                btn.ImageIndex = 42
                btn.Name = "ID_LastPage"
                btn.Text = "&Last Page"
                btn.Tooltip = "Last Page"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_GoToPage"
                btn.ImageIndex = 26
                btn.Name = "ID_GoToPage"
                btn.Text = "&Go To Page"
                btn.Tooltip = "Go To Page"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_GetDBLinks"
                btn.ImageIndex = 24
                ' This is the only button whose image is drawn to the right of its text; every
                ' other item keeps the default position.
                btn.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
                btn.Name = "ID_GetDBLinks"
                btn.Text = "Get &DataBase Links"
                btn.Tooltip = "Get DataBase Links"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_GetExtData"
                btn.ImageIndex = 25
                btn.Name = "ID_GetExtData"
                btn.Text = "Get &Extended Data"
                btn.Tooltip = "Get Extended Data"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_IdentifyEntity"
                btn.ImageIndex = 28
                btn.Name = "ID_IdentifyEntity"
                ' Identify Entity puts its ampersand in the Tooltip, not in the Text, so the
                ' button text itself has no access key. View Redlining, Delete Redline File and
                ' Show Hidden Links below are set up the same way.
                btn.Text = "Identify Entity"
                btn.Tooltip = "&Identify Entity"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_GrayScale"
                ' Gray Scale takes 27 and Identify Entity 28, although Identify Entity is added
                ' first. Across this range, image numbers follow the alphabetical order of the
                ' Names, not the order of the blocks: Get DataBase Links 24, Get Extended Data 25,
                ' Go To Page 26, Gray Scale 27, Identify Entity 28, Initial View 29, Invert Raster
                ' 30.
                btn.ImageIndex = 27
                btn.Name = "ID_GrayScale"
                btn.Text = "&Gray Scale"
                btn.Tooltip = "Gray Scale"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_InitialView"
                btn.ImageIndex = 29
                btn.Name = "ID_InitialView"
                btn.Text = "Initial View"
                btn.Tooltip = "Initial View"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_InvertRaster"
                btn.ImageIndex = 30
                btn.Name = "ID_InvertRaster"
                ' "&&" shows as one literal ampersand in the text, while the single "&" before "k"
                ' marks that letter as the access key. The tooltip is plain text and spells out
                ' "and" instead.
                btn.Text = "Invert Blac&k && White Raster"
                btn.Tooltip = "Invert Black and White Raster"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Launch"
                ' Images 42 to 53 continue through the Function Names in alphabetical order, from
                ' Last Page at 42 and Launch at 43 to Print at 53. That order places Next Page at
                ' 47 and Previous Page at 52, far from First Page at 23.
                btn.ImageIndex = 43
                btn.Name = "ID_Launch"
                btn.Text = "&Launch"
                btn.Tooltip = "Launch"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Layers"
                btn.ImageIndex = 44
                btn.Name = "ID_Layers"
                btn.Text = "&Layers..."
                btn.Tooltip = "Layers"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_MonoVector"
                btn.ImageIndex = 45
                btn.Name = "ID_MonoVector"
                btn.Text = "&Monochrome Vector"
                btn.Tooltip = "Monochrome Vector"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_NewWindow"
                btn.ImageIndex = 46
                btn.Name = "ID_NewWindow"
                btn.Text = "&Open New Window"
                btn.Tooltip = "Open New Window"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_OpenFile"
                btn.ImageIndex = 48
                btn.Name = "ID_OpenFile"
                btn.Text = "&Open File..."
                btn.Tooltip = "Open File"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_OverLook"
                btn.ImageIndex = 49
                btn.Name = "ID_OverLook"
                btn.Text = "Open OverLook &Window"
                btn.Tooltip = "Open OverLook Window"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Pan"
                btn.ImageIndex = 50
                btn.Name = "ID_Pan"
                btn.Text = "&Pan"
                btn.Tooltip = "Pan"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_PaperSpace"
                btn.ImageIndex = 51
                btn.Name = "ID_PaperSpace"
                btn.Text = "Paper Space"
                btn.Tooltip = "Paper Space"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Print"
                btn.ImageIndex = 53
                btn.Name = "ID_Print"
                btn.Text = "&Print"
                btn.Tooltip = "Print"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Redraw"
                ' Redraw uses 81, and the rotate commands follow at 83 to 88. This continues the
                ' alphabetical run of Names: Redraw, Rotate0, Rotate180, Rotate270, Rotate90,
                ' RotateLeft, RotateRight.
                btn.ImageIndex = 81
                btn.Name = "ID_Redraw"
                btn.Text = "Re&draw"
                btn.Tooltip = "Redraw"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Rotate0"
                ' Image 83 goes with 0 degrees, 84 with 180, 85 with 270 and 86 with 90. The
                ' pairing follows the text order of the Names, where "Rotate180" sorts before
                ' "Rotate90", so image 86 is the 90-degree icon, not the 270-degree one.
                btn.ImageIndex = 83
                btn.Name = "ID_Rotate0"
                ' The text is only the angle, with its first digit as the access key; the tooltip
                ' carries the full wording.
                btn.Text = "&0"
                btn.Tooltip = "Rotate to 0 degrees"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Rotate180"
                btn.ImageIndex = 84
                ' Only the 180 button is aligned to the far end of its container; the other rotate
                ' buttons keep the default alignment.
                btn.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
                btn.Name = "ID_Rotate180"
                btn.Text = "&180"
                btn.Tooltip = "Rotate to 180 degrees"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Rotate270"
                btn.ImageIndex = 85
                btn.Name = "ID_Rotate270"
                btn.Text = "&270"
                btn.Tooltip = "Rotate to 270 degrees"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Rotate90"
                btn.ImageIndex = 86
                btn.Name = "ID_Rotate90"
                btn.Text = "&90"
                btn.Tooltip = "Rotate to 90 degrees"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_RotateLeft"
                btn.ImageIndex = 87
                ' The Name says Left while the text reads Counterclockwise, and ID_RotateRight
                ' below is the clockwise command. Code that looks these up must use the Name,
                ' because the visible wording contains neither Left nor Right.
                btn.Name = "ID_RotateLeft"
                btn.Text = "C&ounterclockwise"
                btn.Tooltip = "Rotate Counterclockwise"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_RotateRight"
                btn.ImageIndex = 88
                btn.Name = "ID_RotateRight"
                btn.Text = "&Clockwise"
                btn.Tooltip = "Rotate Clockwise"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_SearchForFile"
                btn.ImageIndex = 89
                btn.Name = "ID_SearchForFile"
                btn.Text = "Searc&h For File..."
                btn.Tooltip = "Search For File"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_SendMail"
                btn.ImageIndex = 90
                btn.Name = "ID_SendMail"
                ' The Name and the tooltip say Send Mail, while the text is only "Mail...", with M
                ' as its access key.
                btn.Text = "&Mail..."
                btn.Tooltip = "Send Mail"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_StoredViews"
                btn.ImageIndex = 91
                btn.Name = "ID_StoredViews"
                btn.Text = "S&tored Views..."
                btn.Tooltip = "Stored Views"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_Tile"
                btn.ImageIndex = 105
                btn.Name = "ID_Tile"
                btn.Text = "&Tile"
                ' The tooltip reads Tile View Windows, wording that appears in neither the Name
                ' nor the Text.
                btn.Tooltip = "Tile View Windows"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_ViewPoint"
                btn.ImageIndex = 93
                btn.Name = "ID_ViewPoint"
                btn.Text = "&View Point"
                btn.Tooltip = "View Point"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_ZoomExtents"
                ' Zoom Extents through Zoom Previous take consecutive images 94 to 98, again in
                ' alphabetical order of their Names. View Point sits just before them at 93, after
                ' Stored Views at 91.
                btn.ImageIndex = 94
                btn.Name = "ID_ZoomExtents"
                btn.Text = "Zoom &Extents"
                btn.Tooltip = "Zoom Extents"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_ZoomIn"
                btn.ImageIndex = 95
                btn.Name = "ID_ZoomIn"
                btn.Text = "Zoom &In"
                btn.Tooltip = "Zoom In"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_ZoomLimits"
                btn.ImageIndex = 96
                btn.Name = "ID_ZoomLimits"
                btn.Text = "&Zoom Limits"
                btn.Tooltip = "Zoom Limits"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_ZoomOut"
                btn.ImageIndex = 97
                btn.Name = "ID_ZoomOut"
                btn.Text = "Zoom &Out"
                btn.Tooltip = "Zoom Out"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.Category = "Function"
                btn.GlobalName = "ID_ZoomPrevious"
                btn.ImageIndex = 98
                btn.Name = "ID_ZoomPrevious"
                btn.Text = "Zoom P&revious"
                btn.Tooltip = "Zoom Previous"
                ' Zoom Previous is the last Function command. Every item added after this one
                ' carries Redline or Linking as its Category.
                .Items.Add(btn)
                ' Redline tools
                btn = New DevComponents.DotNetBar.ButtonItem
                ' In the redline and linking blocks, Category is set last rather than first. The
                ' order of assignments within a block has no effect, since every property is set
                ' before the item is added.
                btn.ImageIndex = 73
                ' ID_R_On is the first of 29 Redline items. Thirteen of them, the shape, note and
                ' symbol placers, carry the DrawTool Description.
                btn.GlobalName = "ID_R_On"
                btn.Name = "ID_R_On"
                btn.Text = "View Redlining"
                btn.Tooltip = "&View Redlining"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 65
                btn.GlobalName = "ID_R_EditMode"
                btn.Name = "ID_R_EditMode"
                btn.Text = "Redline &Edit Mode"
                btn.Tooltip = "Redline Edit Mode"
                btn.Category = "Redline"
                .Items.Add(btn)
                ' Category decides the group, not the Name prefix. This item and Display ViewMarks
                ' belong to Redline without the "ID_R_" prefix.
                btn = New DevComponents.DotNetBar.ButtonItem
                ' Additional Redline Files takes image 1, far below the 55 to 80 block used by the
                ' other redline commands. Display ViewMarks at the end of the group likewise sits
                ' outside that block, at 19.
                btn.ImageIndex = 1
                btn.GlobalName = "ID_AdditionalRedlineFiles"
                btn.Name = "ID_AdditionalRedlineFiles"
                btn.Text = "A&dditional Redline Files"
                btn.Tooltip = "Additional Redline Files"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 59
                btn.GlobalName = "ID_R_Capture"
                btn.Name = "ID_R_Capture"
                ' Capture Image Entities has no ampersand in either string, so it has no access
                ' key at all.
                btn.Text = "Capture Image Entities"
                btn.Tooltip = "Capture Image Entities"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 63
                btn.GlobalName = "ID_R_CreateSymbol"
                btn.Name = "ID_R_CreateSymbol"
                btn.Text = "Create &Symbol"
                btn.Tooltip = "Create Symbol"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 62
                btn.GlobalName = "ID_R_CreateDWG"
                btn.Name = "ID_R_CreateDWG"
                btn.Text = "Crea&te Redline DWG"
                btn.Tooltip = "Create Redline DWG"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 64
                btn.GlobalName = "ID_R_DeleteFile"
                btn.Name = "ID_R_DeleteFile"
                btn.Text = "Delete Redline File"
                btn.Tooltip = "Delete Red&line File"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 67
                btn.GlobalName = "ID_R_Fill"
                btn.Name = "ID_R_Fill"
                ' Fill and Hatch are left without the DrawTool Description. Any selection of
                ' buttons by that tag skips them, grouping them with the mode and file commands
                ' rather than with Line or Box.
                btn.Text = "&Fill"
                btn.Tooltip = "Fill"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 68
                btn.GlobalName = "ID_R_Hatch"
                btn.Name = "ID_R_Hatch"
                btn.Text = "&Hatch"
                btn.Tooltip = "Hatch"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 80
                btn.GlobalName = "ID_R_UndoDelete"
                btn.Name = "ID_R_UndoDelete"
                btn.Text = "&Undo Delete"
                btn.Tooltip = "Undo Delete"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 77
                btn.GlobalName = "ID_R_SelectEntity"
                btn.Name = "ID_R_SelectEntity"
                ' Select Entity carries no DrawTool tag. The Linking group has its own Se&lect
                ' Entity command under ID_L_SelectEntity, and only Name and Category separate the
                ' two.
                btn.Text = "&Select Entity"
                btn.Tooltip = "Select Redline Entity"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 71
                btn.GlobalName = "ID_R_Line"
                btn.Name = "ID_R_Line"
                btn.Text = "&Line"
                btn.Tooltip = "Draw a Line"
                btn.Category = "Redline"
                ' The "DrawTool" Description marks buttons that place a shape or note. In both
                ' Redline and Linking only such buttons carry it, while mode, file and view
                ' commands leave it unset. Give any new drawing button the same tag so it is
                ' grouped with these.
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 70
                btn.GlobalName = "ID_R_Leader"
                btn.Name = "ID_R_Leader"
                btn.Text = "&Leader Note"
                btn.Tooltip = "Draw a Leader Note"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 58
                btn.GlobalName = "ID_R_Box"
                btn.Name = "ID_R_Box"
                btn.Text = "&Box"
                btn.Tooltip = "Draw a Box"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 55
                btn.GlobalName = "ID_R_Arc_3P"
                btn.Name = "ID_R_Arc_3P"
                btn.Text = "Arc: &3 Point"
                btn.Tooltip = "Draw an Arc: 3 Point"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                ' The 3-point arc registered here is also copied under the Arc button further
                ' down. It therefore exists both as a top-level command and, as a separate object,
                ' as a drop-down entry.
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 56
                btn.GlobalName = "ID_R_Arc_CP"
                btn.Name = "ID_R_Arc_CP"
                btn.Text = "Arc: &Center, Start, End"
                btn.Tooltip = "Draw an Arc: Center, Start, End"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 57
                btn.GlobalName = "ID_R_Arc_SER"
                btn.Name = "ID_R_Arc_SER"
                btn.Text = "Arc: &Start, End, Radius"
                btn.Tooltip = "Draw an Arc: Start, End, Radius"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                ' Start, End, Radius is the last arc registered on its own. After this Add, all
                ' three arc Names exist in .Items, which the Arc parent below needs.
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                ' The Arc parent reuses image 57 from the Start, End, Radius arc.
                btn.ImageIndex = 57
                btn.GlobalName = "ID_R_Arcs"
                btn.Name = "ID_R_Arcs"
                ' The parent's text is the bare word Arc, with A as its access key. Its tooltip is
                ' the general "Draw an Arc" rather than one of the three specific methods.
                btn.Text = "&Arc"
                btn.Tooltip = "Draw an Arc"
                btn.Category = "Redline"
                ' The three arc buttons are fetched from .Items by name, so their blocks must stay
                ' above this point. Moving them below would break the lookup, and through the
                ' Catch no later item would be created. The Arc button itself carries no DrawTool
                ' Description, unlike the three arc buttons it lists.
                btn.SubItems.Add(.Items("ID_R_Arc_3P").Copy)
                ' Copy produces a new item, so each entry under Arc is a separate object from the
                ' one in .Items. A setting changed later on one of them is not applied to the
                ' other.
                btn.SubItems.Add(.Items("ID_R_Arc_CP").Copy)
                ' The copies are added in the same order as the originals were registered: 3
                ' Point, then Center Start End, then Start End Radius.
                btn.SubItems.Add(.Items("ID_R_Arc_SER").Copy)
                ' The parent is added only after its sub items are attached, the reverse of the 3D
                ' and Contrast blocks. Since btn is the same object either way, both orders leave
                ' the drop-down filled.
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 60
                btn.GlobalName = "ID_R_Circle"
                btn.Name = "ID_R_Circle"
                btn.Text = "&Circle"
                btn.Tooltip = "Draw a Circle"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 72
                btn.GlobalName = "ID_R_Note"
                btn.Name = "ID_R_Note"
                btn.Text = "&Note"
                btn.Tooltip = "Draw a Note"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 76
                btn.GlobalName = "ID_R_Pline"
                btn.Name = "ID_R_Pline"
                btn.Text = "&Polyline"
                btn.Tooltip = "Draw a Polyline"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 61
                btn.GlobalName = "ID_R_Cloud"
                btn.Name = "ID_R_Cloud"
                btn.Text = "C&loud"
                btn.Tooltip = "Draw a Cloud"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 78
                btn.GlobalName = "ID_R_Sketch"
                btn.Name = "ID_R_Sketch"
                btn.Text = "&Sketch"
                btn.Tooltip = "Sketch"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 79
                btn.GlobalName = "ID_R_Sticky"
                btn.Name = "ID_R_Sticky"
                ' Sticky Note is described as "Place" rather than "Draw", but it still carries the
                ' DrawTool tag like the other shape and note tools.
                btn.Text = "S&ticky Note"
                btn.Tooltip = "Place a Sticky Note"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 69
                btn.GlobalName = "ID_R_InsertSymbol"
                btn.Name = "ID_R_InsertSymbol"
                ' Insert Symbol and Create Symbol are separate commands. Only ID_R_InsertSymbol is
                ' tagged as a drawing tool, and ID_R_CreateSymbol was left untagged.
                btn.Text = "Insert Symb&ol"
                btn.Tooltip = "Insert a Symbol"
                btn.Category = "Redline"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 66
                btn.GlobalName = "ID_R_FilePref"
                btn.Name = "ID_R_FilePref"
                btn.Text = "File P&references"
                btn.Tooltip = "File Preferences"
                btn.Category = "Redline"
                ' From File Preferences to the end of the Redline group, no item carries the
                ' DrawTool tag.
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 74
                btn.GlobalName = "ID_R_Ortho"
                btn.Name = "ID_R_Ortho"
                btn.Text = "&Ortho Mode"
                btn.Tooltip = "Ortho draw mode"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 75
                btn.GlobalName = "ID_R_PlaceViewMark"
                btn.Name = "ID_R_PlaceViewMark"
                btn.Text = "Place &ViewMark"
                btn.Tooltip = "Place a ViewMark"
                btn.Category = "Redline"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 19
                btn.GlobalName = "ID_DisplayViewMarks"
                btn.Name = "ID_DisplayViewMarks"
                btn.Text = "&Display ViewMarks"
                btn.Tooltip = "Display ViewMarks"
                btn.Category = "Redline"
                .Items.Add(btn)
                ' Linking commands start here. Several reuse the texts of redline tools ("&Box",
                ' "&Polyline", "&Circle"), so only Name and Category tell them apart.
                btn = New DevComponents.DotNetBar.ButtonItem
                ' ID_L_On is the first of 14 Linking items, five of which carry the DrawTool tag.
                ' Their images fall between 31 and 41, except Go to First Link at 101 and Link
                ' History at 102; image 38 is shared by both Previous entries.
                btn.ImageIndex = 36
                btn.GlobalName = "ID_L_On"
                btn.Name = "ID_L_On"
                btn.Text = "&View Links"
                btn.Tooltip = "View Links"
                btn.Category = "Linking"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 35
                btn.GlobalName = "ID_L_EditMode"
                btn.Name = "ID_L_EditMode"
                btn.Text = "Lin&k Edit Mode"
                btn.Tooltip = "Link Edit Mode"
                btn.Category = "Linking"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 34
                btn.GlobalName = "ID_L_DeleteFile"
                btn.Name = "ID_L_DeleteFile"
                btn.Text = "Dele&te Link File"
                btn.Tooltip = "Delete Link File"
                btn.Category = "Linking"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                ' Go to First Link and Link History take 101 and 102. That places them next to
                ' index 100, shared by the two drop-down parents, and just before the 103 to 105
                ' window commands.
                btn.ImageIndex = 101
                btn.GlobalName = "ID_L_FirstLink"
                btn.Name = "ID_L_FirstLink"
                btn.Text = "Go to &First Link"
                btn.Tooltip = "Go to First Link"
                btn.Category = "Linking"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 102
                btn.GlobalName = "ID_L_History"
                btn.Name = "ID_L_History"
                btn.Text = "Link &History"
                btn.Tooltip = "Link History"
                btn.Category = "Linking"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 39
                btn.GlobalName = "ID_L_SelectEntity"
                btn.Name = "ID_L_SelectEntity"
                btn.Text = "Se&lect Entity"
                btn.Tooltip = "Select Link Entity"
                btn.Category = "Linking"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 31
                btn.GlobalName = "ID_L_Box"
                btn.Name = "ID_L_Box"
                ' The text "&Box" matches the redline Box. Only the tooltip, Rectangular Link,
                ' shows the user which group this button belongs to.
                btn.Text = "&Box"
                btn.Tooltip = "Rectangular Link"
                btn.Category = "Linking"
                ' Link shapes use the same "DrawTool" tag as the redline shapes, so the tag alone
                ' cannot tell them apart; Category or Name does.
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 37
                btn.GlobalName = "ID_L_Polyline"
                btn.Name = "ID_L_Polyline"
                btn.Text = "&Polyline"
                btn.Tooltip = "Polyline Link"
                btn.Category = "Linking"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 32
                btn.GlobalName = "ID_L_Circle"
                btn.Name = "ID_L_Circle"
                btn.Text = "&Circle"
                btn.Tooltip = "Circle Link"
                btn.Category = "Linking"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 33
                btn.GlobalName = "ID_L_Cloud"
                btn.Name = "ID_L_Cloud"
                btn.Text = "Clo&ud"
                btn.Tooltip = "Cloud Link"
                btn.Category = "Linking"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 41
                btn.GlobalName = "ID_L_Symbol"
                btn.Name = "ID_L_Symbol"
                btn.Text = "Insert S&ymbol"
                btn.Tooltip = "Symbol Link"
                btn.Category = "Linking"
                btn.Description = "DrawTool"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 40
                btn.GlobalName = "ID_L_ShowHidden"
                btn.Name = "ID_L_ShowHidden"
                btn.Text = "Show Hidden Links"
                btn.Tooltip = "&Show Hidden Links"
                btn.Category = "Linking"
                .Items.Add(btn)
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 38
                btn.GlobalName = "ID_L_Previous"
                btn.Name = "ID_L_Previous"
                btn.Text = "P&revious Link"
                ' The text is singular, while the tooltip reads Previous Links.
                btn.Tooltip = "Previous Links"
                btn.Category = "Linking"
                .Items.Add(btn)
                ' This entry reuses Previous Link's image, but its Name is "ID_L_Prev_History". A
                ' lookup by name therefore reaches it separately from "ID_L_Previous".
                btn = New DevComponents.DotNetBar.ButtonItem
                btn.ImageIndex = 38
                btn.GlobalName = "ID_L_Prev_History"
                btn.Name = "ID_L_Prev_History"
                ' The text names both Previous Link and Link History, which already exist as
                ' ID_L_Previous and ID_L_History. This entry is a third command with its own Name
                ' and does not replace either of them.
                btn.Text = "Previous Link/Link History"
                btn.Tooltip = "Previous Link/Link History"
                btn.Category = "Linking"
                ' The drop-down of this button holds an ItemContainer wrapping a
                ' ControlContainerItem rather than button sub items. Its content is therefore a
                ' hosted control slot, not a list of commands.
                Dim cc As New DevComponents.DotNetBar.ItemContainer
                ' No control is assigned to ccc in this method, so the hosted slot is empty when
                ' the build finishes.
                Dim ccc As New DevComponents.DotNetBar.ControlContainerItem
                ' The nesting runs ControlContainerItem inside ItemContainer inside the button.
                ' The ItemContainer is the button's one sub item, and the control slot sits one
                ' level below it.
                cc.SubItems.Add(ccc)
                btn.SubItems.Add(cc)
                ' This is the last item built. Because every block runs in sequence, finding
                ' ID_L_Prev_History in .Items after the call shows the method ran to the end
                ' without an exception.
                .Items.Add(btn)
            End With
        Catch ex As Exception
            ' Any exception ends the whole build. Items added before the failure stay registered,
            ' and every item after it is never created. The error goes to HandleError with this
            ' method's name and the message is shown; the error string is left to its default.
            HandleError(True, ex, , "CreateToolbarTools")
        End Try
    End Sub

#End Region

End Class
