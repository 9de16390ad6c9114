' Manages printing permission and the main form's DotNetBar menus and toolbars for redline and
' link editing. The Create routines fill the form's bars with copies of items held by
' DotNetBarManager1, and SetToobarVisibility shows or hides those bars from the gVars preference
' and edit-mode flags. SetRedlineMenusAndBars and SetLinkMenusAndBars switch their menu items to
' match the edit flag, then refresh the bars. ResetRedLinkToolStates asks the FL channel in
' gChannel for its select, tool and ortho status and turns that into check marks, with
' GetSelectedTool mapping the current tool to a button GlobalName.
Option Strict Off
Option Explicit On

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports System.IO
Imports PictureDBNet
Imports DBMS_Main.FLAPI
Imports DBMS5.Module1

Partial Module Tools

    ''' <summary>
    ''' Set back to False in the Finally of ResetRedLinkToolStates, whether or not that routine
    ''' failed.
    ''' </summary>
    Private IsUpdatingTools As Boolean
    Private LastViewString As String = ""


    ''' <summary>
    ''' Checks in a fixed order: a printer must be installed, then the file to print is chosen, then
    ''' permission. A file selected in the nav panel wins over CurrentFile. For example, a nav
    ''' selection of "a.PDF" returns False at once, even when CurrentFile is a printable drawing.
    ''' </summary>
    Public Function IsOKToPrint() As Boolean
        '
        'Return true if OK to print the current model
        'NOTE: The value of the CurrentFile variable does not depend on which tab is selected
        'it equals the file shown in the active model
        'If the nav tree has the focus we print the selected drawing
        Dim IsPrintable As Boolean = False

        Try
            ' With no printers installed nothing else is checked.
            If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                Return False
            End If
            DebugOutput("IsOKToPrint: after checking for printers")
            ' Only the first selected path decides, because the method returns or sets IsPrintable
            ' from sel(0) alone.
            If gVars.UseNavPanel AndAlso (DirPanel.NumSelectedFiles > 0) Then
                Dim sel As String() = DirPanel.SelectedFiles
                If sel.Length > 0 Then
                    If LCase(Path.GetExtension(sel(0))) = ".pdf" Then
                        Return False
                    Else
                        IsPrintable = True
                    End If
                End If
            End If

            ' Falls back to the active model's file only when the nav panel gave no printable
            ' selection. An empty CurrentFile leaves IsPrintable False.
            If Not IsPrintable AndAlso (gVars.CurrentFile <> "") Then
                If LCase(Path.GetExtension(gVars.CurrentFile)) = ".pdf" Then
                    'printing PDFs isn't supported in this version
                    Return False
                Else
                    IsPrintable = True
                End If
            End If

            If Not IsPrintable Then
                Return False
            End If

            ' Only a PrintOK value of exactly 1 allows printing. Any other value refuses, even for
            ' a printable file.
            If flPerm.PrintOK = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' After HandleError the function ends without a Return, so VB gives the default False.
            HandleError(True, ex, "", "IsOKToPrint")
        End Try
    End Function

    ''' <summary>
    ''' Every listed redline menu item takes the value of RedlineEditIsOn. An exception on any item
    ''' skips the items after it and the toolbar refresh, then goes to HandleError.
    ''' </summary>
    Public Sub SetRedlineMenusAndBars()
        '
        'Turn redline menu and toolbar items on or off if if TurnOnLayers menu item
        Dim BM As DotNetBarManager = frmMain.DotNetBarManager1

        Try
            BM.GetItem("mR_PlaceViewMark").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Leader").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Note").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Line").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Box").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Circle").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Arcs").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Pline").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Cloud").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Sketch").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_Sticky").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mR_InsertSymbol").Visible = gVars.RedlineEditIsOn
            BM.GetItem("mRedlineEdit").Visible = gVars.RedlineEditIsOn
            ' Called after the menu items are set, so the bars follow the same RedlineEditIsOn
            ' value.
            SetToobarVisibility()
            If gVars.RedlineEditIsOn Then
                ' The EDIT_COMMAND event goes to the FL channel only when redline editing is
                ' switched on. Nothing is sent when it is switched off.
                Call FL_EventCallBack(gChannel, FLeventTypeID.EDIT_COMMAND, 0)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "SetRedlineMenusAndBars")
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so failures go to the caller. Both callers here wrap the call in their own
    ''' handler. Each bar is looked up by name in the manager's Bars collection.
    ''' </summary>
    Public Sub SetToobarVisibility()

        '
        'tool bars should be visible only if they are selected and redline edit is on
        'NOTE: This seems not to work if called from a form_deactivate event
        Dim BM As Bar = frmMain.DotNetBarManager1.Bars("FunctionBar")

        ' The function bar depends only on the user preference, not on any edit mode.
        If gVars.UseFunctionToolbar Then
            BM.Show()
        Else
            BM.Hide()
        End If

        BM = frmMain.DotNetBarManager1.Bars("LinkBar")
        ' The link bar needs both the preference and link editing on. "And" evaluates both flags,
        ' which gives the same result as AndAlso for plain Booleans.
        If gVars.UseLinkToolbar And gVars.LinkEditIsOn Then
            BM.Show()
        Else
            BM.Hide()
        End If

        Dim BM2 As Bar = frmMain.DotNetBarManager1.Bars("RedlineBar")
        Dim BM3 As Bar = frmMain.DotNetBarManager1.Bars("RedEntity")

        ' With redline editing off, both redline bars are hidden whatever the user preferences
        ' say.
        If gVars.RedlineEditIsOn Then
            If gVars.UseRedlineToolbar Then
                BM2.Show()
            Else
                BM2.Hide()
            End If
            If gVars.UseRedEntityToolbar Then
                BM3.Show()
            Else
                BM3.Hide()
            End If
        Else
            BM2.Hide()
            BM3.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Works like SetRedlineMenusAndBars, driven by LinkEditIsOn, but sends no FL event.
    ''' </summary>
    Public Sub SetLinkMenusAndBars()
        '
        'Turn ID_Link menu and toolbar items on or off if layers are on
        Dim BM As DotNetBarManager = frmMain.DotNetBarManager1

        Try
            BM.GetItem("mL_Box").Visible = gVars.LinkEditIsOn
            BM.GetItem("mL_Polyline").Visible = gVars.LinkEditIsOn
            BM.GetItem("mL_Circle").Visible = gVars.LinkEditIsOn
            BM.GetItem("mL_Cloud").Visible = gVars.LinkEditIsOn
            BM.GetItem("mL_Symbol").Visible = gVars.LinkEditIsOn
            BM.GetItem("mL_SelectEntity").Visible = gVars.LinkEditIsOn
            BM.GetItem("mL_ShowHidden").Visible = gVars.LinkEditIsOn
            BM.GetItem("mL_DeleteFile").Visible = gVars.LinkEditIsOn
            SetToobarVisibility()
        Catch ex As Exception
            HandleError(True, ex, "", "SetLinkMenusAndBars")
        End Try

    End Sub
    ''' <summary>
    ''' Adds copies rather than the manager's own items, so the bar holds its own instances. Each
    ''' call appends another full set.
    ''' </summary>
    Public Sub CreateDataToolbar()
        Dim BM As DotNetBarManager = frmMain.DotNetBarManager1
        Dim BR As Bar = frmMain.DataBar
        Dim BB As ButtonItem

        BR.Items.Add(BM.Items("ID_Data_ViewFile").Copy())
        ' BeginGroup starts a new group before First and before Sort, which splits the bar into
        ' view, navigation and sort/filter groups.
        BB = BM.Items("ID_Data_First").Copy()
        BB.BeginGroup = True
        BR.Items.Add(BB)
        BR.Items.Add(BM.Items("ID_Data_Prev").Copy())
        BR.Items.Add(BM.Items("ID_Data_Next").Copy())
        BR.Items.Add(BM.Items("ID_Data_Last").Copy())
        BB = BM.Items("ID_Data_Sort").Copy()
        BB.BeginGroup = True
        BR.Items.Add(BB)
        BR.Items.Add(BM.Items("ID_Data_Filter").Copy())
        BR.HideFloatingInactive = False
        ' Layout is recalculated only after all items are added, so the bar sizes to its full
        ' content.
        BR.RecalcLayout()
    End Sub
    ''' <summary>
    ''' Unlike the other Create routines, this one traps errors, so a missing item name is reported
    ''' through HandleError and the items after it are not added.
    ''' </summary>
    Public Sub CreateFunctionToolbar()
        Dim BM As DotNetBarManager = frmMain.DotNetBarManager1
        Dim BR As Bar = frmMain.FunctionBar
        Dim BB As ButtonItem

        Try
            DebugOutput("in CreateFunctionToolbar")
            BR.Items.Add(BM.Items("ID_3D_DisplayMode").Copy())
            BR.Items.Add(BM.Items("ID_3DRotate").Copy())
            BR.Items.Add(BM.Items("ID_NewWindow").Copy())
            BR.Items.Add(BM.Items("ID_Tile").Copy())
            BB = BM.Items("ID_OpenFile").Copy()
            BB.BeginGroup = True
            BR.Items.Add(BB)
            BR.Items.Add(BM.Items("ID_SearchForFile").Copy())
            BB = BM.Items("ID_Print").Copy()
            BB.BeginGroup = True
            BR.Items.Add(BB)
            BB = BM.Items("ID_OverLook").Copy()
            BB.BeginGroup = True
            BR.Items.Add(BB)
            BR.Items.Add(BM.Items("ID_Redraw").Copy())
            BB = BM.Items("ID_ZoomIn").Copy()
            BB.BeginGroup = True
            BR.Items.Add(BB)
            BR.Items.Add(BM.Items("ID_ZoomOut").Copy())
            BR.Items.Add(BM.Items("ID_ZoomPrevious").Copy())
            BB = BM.Items("ID_ZoomExtents").Copy()
            BB.BeginGroup = True
            BR.Items.Add(BB)
            BR.Items.Add(BM.Items("ID_InitialView").Copy())
            BR.Items.Add(BM.Items("ID_Layers").Copy())
            BB = BM.Items("ID_RotateLeft").Copy()
            BB.BeginGroup = True
            BR.Items.Add(BB)
            BR.Items.Add(BM.Items("ID_RotateRight").Copy())
            DebugOutput("CreateFunctionToolbar: gVars.AcornSpecialFolder = " & gVars.AcornSpecialFolder)
            ' The find-drawing button is added only when AcornSpecialFolder is non-empty. The bar
            ' therefore has one more button in that case.
            If gVars.AcornSpecialFolder <> "" Then
                BR.Items.Add(BM.Items("ID_AcornFindDrawing").Copy())
                DebugOutput("CreateFunctionToolbar: ID_AcornFindDrawing added")
            End If


            BR.HideFloatingInactive = False
            BR.RecalcLayout()
        Catch ex As Exception
            HandleError(True, ex, "", "CreateFunctionToolbar")
        End Try

    End Sub
    ''' <summary>
    ''' Sets its initial visibility directly from RedlineEditIsOn. Later changes go through
    ''' SetToobarVisibility.
    ''' </summary>
    Public Sub CreateRedlineToolbar()
        Dim BR As Bar = frmMain.RedlineBar
        Dim BM As DotNetBarManager = frmMain.DotNetBarManager1
        BR.Items.Add(BM.Items("ID_R_SelectEntity").Copy())
        BR.Items.Add(BM.Items("ID_R_Line").Copy())
        BR.Items.Add(BM.Items("ID_R_Leader").Copy())
        BR.Items.Add(BM.Items("ID_R_Box").Copy())
        BR.Items.Add(BM.Items("ID_R_Arcs").Copy())
        BR.Items.Add(BM.Items("ID_R_Circle").Copy())
        BR.Items.Add(BM.Items("ID_R_Note").Copy())
        BR.Items.Add(BM.Items("ID_R_Pline").Copy())
        BR.Items.Add(BM.Items("ID_R_Cloud").Copy())
        BR.Items.Add(BM.Items("ID_R_Sketch").Copy())
        BR.Items.Add(BM.Items("ID_R_Sticky").Copy())
        BR.Items.Add(BM.Items("ID_R_InsertSymbol").Copy())
        BR.Items.Add(BM.Items("ID_R_FilePref").Copy())
        BR.Items.Add(BM.Items("ID_R_PlaceViewMark").Copy())
        BR.Items.Add(BM.Items("ID_DisplayViewMarks").Copy())

        BR.RecalcLayout()
        BR.Visible = gVars.RedlineEditIsOn
        BR.HideFloatingInactive = False
    End Sub
    ''' <summary>
    ''' Leaves visibility alone. The link bar is shown or hidden only by SetToobarVisibility.
    ''' </summary>
    Public Sub CreateLinkToolbar()
        Dim BR As Bar = frmMain.LinkBar
        Dim BM As DotNetBarManager = frmMain.DotNetBarManager1

        BR.Items.Add(BM.Items("ID_L_SelectEntity").Copy())
        BR.Items.Add(BM.Items("ID_L_Box").Copy())
        BR.Items.Add(BM.Items("ID_L_Polyline").Copy())
        BR.Items.Add(BM.Items("ID_L_Circle").Copy())
        BR.Items.Add(BM.Items("ID_L_Cloud").Copy())
        BR.Items.Add(BM.Items("ID_L_Symbol").Copy())
        BR.Items.Add(BM.Items("ID_L_ShowHidden").Copy())
        BR.Items.Add(BM.Items("ID_L_Prev_History").Copy())

        BR.RecalcLayout()
        BR.HideFloatingInactive = False
    End Sub
    ''' <summary>
    ''' Does nothing until MenuHasBeenCreated is true. Buttons form an option set when their
    ''' Description equals OptionSetKey. Within that set only the button whose GlobalName matches
    ''' GetSelectedTool is checked. For example, tool REDLINE_BOX maps to "ID_R_Box", so with the
    ''' default "DrawTool" key only that button is checked. An unmapped tool returns "" and clears
    ''' the whole set.
    ''' </summary>
    Public Sub ResetRedLinkToolStates(Optional ByVal OptionSetKey As String = "DrawTool")
        'Reset the redlines tool state
        'Default is to reset the command tool
        If MenuHasBeenCreated Then
            Dim BB As ButtonItem
            Dim st As Integer
            Dim BM As DotNetBarManager = frmMain.DotNetBarManager1
            Dim TDM As ThisTool = New ThisTool(frmMain.DotNetBarManager1)

            Try
                ' Status 0 means no select command is active, 1 means redline select and 2 means
                ' link select. Any other value leaves both select buttons as they were.
                st = FLAPI.GetFLStatus(gChannel, FLStatusTypeID.SELECT_COMMAND)

                '
                'Toggle the select redline entity command
                Select Case st
                    Case 0
                        TDM("ID_R_SelectEntity").Checked = False
                        TDM("ID_L_SelectEntity").Checked = False
                    Case 1
                        TDM("ID_R_SelectEntity").Checked = True
                        TDM("ID_L_SelectEntity").Checked = False
                    Case 2
                        TDM("ID_R_SelectEntity").Checked = False
                        TDM("ID_L_SelectEntity").Checked = True
                End Select

                'Toggle other checked states in this OptionSet
                Dim BI As ButtonItem
                Dim stool As String = GetSelectedTool()
                For i As Integer = 0 To BM.Items.Count - 1
                    ' The type name is compared exactly, so only plain ButtonItem instances are
                    ' considered, not subclasses.
                    If BM.Items(i).GetType.ToString = ("DevComponents.DotNetBar.ButtonItem") Then
                        BI = BM.Items(i)
                        If BI.Description = OptionSetKey Then
                            If stool = BI.GlobalName Then
                                BI.Checked = True
                            Else
                                BI.Checked = False
                            End If
                        End If
                    End If
                Next

                '
                'The arc menu item needs a redraw
                If LastArcUsed <> "" Then
                    ' The arc button shows the image of the arc variant named in LastArcUsed. It
                    ' is checked for any tool name starting with the 8 characters "ID_R_Arc". For
                    ' example, "ID_R_Arc_CP" matches.
                    BB = BM.Items("ID_R_Arcs")
                    BB.ImageIndex = CType(BM.Items(LastArcUsed), ButtonItem).ImageIndex
                    If Left(stool, 8) = "ID_R_Arc" Then                 'save last arctool
                        BB.Checked = True
                    Else
                        BB.Checked = False
                    End If
                End If

                '
                'the ortho menu item
                BB = BM.Items("ID_R_Ortho")
                ' Any nonzero ORTHO status counts as ortho on.
                BB.Checked = (FLAPI.GetFLStatus(gChannel, FLStatusTypeID.ORTHO) <> 0)
            Catch ex As Exception
                HandleError(True, ex, "", "ResetRedLinkToolStates")
            Finally
                ' Runs on success and after errors alike.
                IsUpdatingTools = False
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Maps the FL channel's CURRENT_TOOL id to the GlobalName of the button that represents it.
    ''' Linked tools give ID_L_ names and redline tools give ID_R_ names, with one name for each arc
    ''' variant. Any other id gives "", which matches no button in ResetRedLinkToolStates.
    ''' </summary>
    Public Function GetSelectedTool() As String
        DebugOutput("in GetSelectedTool")
        Dim toolid As Integer = FLAPI.GetFLStatus(gChannel, FLStatusTypeID.CURRENT_TOOL)

        Select Case toolid
            Case FLToolID.LINKED_BOX
                Return "ID_L_Box"
            Case FLToolID.LINKED_CIRCLE
                Return "ID_L_Circle"
            Case FLToolID.LINKED_CLOUD
                Return "ID_L_Cloud"
            Case FLToolID.LINKED_SYMBOL
                Return "ID_L_Symbol"
            Case FLToolID.LINKED_POLYLINE
                Return "ID_L_Polyline"
            Case FLToolID.ARC_3P
                Return "ID_R_Arc_3P"
            Case FLToolID.ARC_CP
                Return "ID_R_Arc_CP"
            Case FLToolID.ARC_SER
                Return "ID_R_Arc_SER"
            Case FLToolID.REDLINE_BOX
                Return "ID_R_Box"
            Case FLToolID.REDLINE_CIRCLE
                Return "ID_R_Circle"
            Case FLToolID.REDLINE_CLOUD
                Return "ID_R_Cloud"
            Case FLToolID.REDLINE_SYMBOL
                Return "ID_R_InsertSymbol"
            Case FLToolID.REDLINE_LEADER
                Return "ID_R_Leader"
            Case FLToolID.REDLINE_LINE
                Return "ID_R_Line"
            Case FLToolID.REDLINE_POLYLINE
                Return "ID_R_Pline"
            Case FLToolID.REDLINE_NOTE
                Return "ID_R_Note"
            Case FLToolID.REDLINE_SKETCH
                Return "ID_R_Sketch"
            Case FLToolID.REDLINE_STICKY
                Return "ID_R_Sticky"
            Case Else
                Return ""
        End Select

    End Function

End Module
