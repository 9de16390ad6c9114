' Builds and reacts to the redline-editing toolbar combos (colour, layer, font style, line style)
' that sit on frmMain's DotNetBar manager, talking to the drawing engine through FLAPI on channel
' gChannel. Each Fill routine rebuilds a combo found by its item id, and when RefreshNow is True
' it reads the current property back with GetRedEntityProperties and selects the matching entry.
' ComboToolValueChanged and TextToolValueChanged write user edits back with
' SetRedEntityProperties, choosing one call form when entities are selected and another when none
' are, and both return at once while IsUpdatingTools is True. AddColorToColorCombo records palette
' picks in RedlineSessionColors so that FillColorCombo replays them each time it rebuilds the
' list. GetLineThicknessBitmap draws small preview images of line thickness.
Option Strict Off
Option Explicit On
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports System.Text
Imports DBMS_Main
Imports DBMS5.Module1

Partial Module Tools



    ''' <summary>
    ''' Rebuilds the colour combo in a fixed order: "By Layer" (Tag -1), the nine standard colours
    ''' (Tags 0 to 8), every named session colour, and last "More..." (Tag -2). The Tag holds the
    ''' colour index that is read and written as property 2 elsewhere in this module.
    ''' </summary>
    Public Sub FillColorCombo(ByVal RefreshNow As Boolean)
        ' Exits without touching the combo when redline editing is off, so the list keeps whatever
        ' it last held.
        If gVars.RedlineEditIsOn = False Then Exit Sub

        Try
            DebugOutput("in FillColorCombo, RefreshNow = " & CStr(RefreshNow))

            Dim cbox As ComboBoxItem
            Dim colorID As Integer

            ' The colour combo is found by its item id on every call, so this routine does not
            ' depend on any reference held elsewhere.
            cbox = frmMain.DotNetBarManager1.GetItem("ID_RE_Color")
            cbox.Items.Clear()

            'add by layer option
            Dim CItem As DevComponents.Editors.ComboItem
            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "By Layer" 'msg
            CItem.Tag = -1
            cbox.Items.Add(CItem)
            ' SetByLayerColor receives the combo right after the By Layer item is added, so at
            ' that point the item is both the first and the only entry.
            SetByLayerColor(cbox, Nothing)

            'add the standard colors
            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Black"
            CItem.Tag = 0
            CItem.Image = GetColorBitmap(0, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Red"
            CItem.Tag = 1
            CItem.Image = GetColorBitmap(1, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Yellow"
            CItem.Tag = 2
            CItem.Image = GetColorBitmap(2, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Green"
            CItem.Tag = 3
            CItem.Image = GetColorBitmap(3, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Cyan"
            CItem.Tag = 4
            CItem.Image = GetColorBitmap(4, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Blue"
            CItem.Tag = 5
            CItem.Image = GetColorBitmap(5, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Magenta"
            CItem.Tag = 6
            CItem.Image = GetColorBitmap(6, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "White"
            CItem.Tag = 7
            CItem.Image = GetColorBitmap(7, "")
            cbox.Items.Add(CItem)

            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "Dark Gray"
            CItem.Tag = 8
            CItem.Image = GetColorBitmap(8, "")
            cbox.Items.Add(CItem)

            Dim X As Integer

            ' Session colours are read from index 1 up, so slot 0 of RedlineSessionColors is never
            ' shown. An entry with an empty ColorName is skipped.
            For X = 1 To UBound(RedlineSessionColors)
                If RedlineSessionColors(X).ColorName <> "" Then
                    CItem = New DevComponents.Editors.ComboItem
                    CItem.Tag = RedlineSessionColors(X).ColorNumber
                    CItem.Text = RedlineSessionColors(X).ColorName
                    CItem.Image = GetColorBitmap(RedlineSessionColors(X).ColorNumber, RedlineSessionColors(X).RGB)
                    cbox.Items.Add(CItem)
                End If
            Next

            ' Only a refresh asks the engine which colour is current. Without a refresh, the
            ' selection falls to index 0 ("By Layer") through the check at the end of this
            ' routine.
            If RefreshNow = True Then
                Dim NewColor As New StringBuilder(256)
                Dim ret As Integer
                ret = FLAPI.GetRedEntityProperties(gChannel, "", 2, NewColor)
                DebugOutput("in FillColorCombo, GetRedEntityProperties: ColorName = " & NewColor.ToString)
                If ret > 0 Then
                    ' Val reads the leading number and Int drops the fraction, so "3" gives 3 and
                    ' "12.7" gives 12. Text with no leading number gives 0, which matches Black.
                    colorID = CInt(Int(Val(NewColor.ToString)))
                    For X = 0 To cbox.Items.Count - 1
                        CItem = CType(cbox.Items.Item(X), DevComponents.Editors.ComboItem)
                        If CType(CItem.Tag, Integer) = colorID Then
                            cbox.SelectedIndex = X
                            Exit For
                        End If
                    Next
                    ' A current colour that matches no item is added as a new session colour and
                    ' made current, so the combo can still show it.
                    If cbox.SelectedIndex = -1 Then
                        AddColorToColorCombo(colorID, "", "", True)
                    End If

                End If

            End If

            'this will place the 'more colors' option at the bottom of the list
            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "More..." 'msg
            CItem.Tag = -2
            cbox.Items.Add(CItem)


            Application.DoEvents()

            ' Falls back to the first item, "By Layer", when nothing has been selected.
            If cbox.SelectedIndex = -1 Then cbox.SelectedIndex = 0

        Catch ex As Exception
            HandleError(True, ex, "", "FillColorCombo")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the layer combo from the engine's red layer names. Unlike the other Fill routines, it
    ''' runs even when redline editing is off.
    ''' </summary>
    Public Sub FillLayerCombo(ByVal RefreshNow As Boolean)
        DebugOutput("in FillLayerCombo")

        Try
            Dim cbox As ComboBoxItem

            cbox = frmMain.DotNetBarManager1.GetItem("ID_RE_Layer")
            cbox.Items.Clear()
            Dim RLayerName As New StringBuilder(256)
            Dim RLayerCount As Integer
            ' The "First" call returns the number of layers and loads the first name. Each pass of
            ' the loop adds the current name and then fetches the next one, so the loop runs
            ' exactly RLayerCount times.
            RLayerCount = FLAPI.GetFirstRedLayerName(gChannel, RLayerName)
            Dim I As Integer
            Dim CItem As DevComponents.Editors.ComboItem
            For I = 1 To RLayerCount
                CItem = New DevComponents.Editors.ComboItem
                CItem.Text = RLayerName.ToString
                cbox.Items.Add(CItem)
                ' The buffer is emptied before each fetch so that every item holds only the name
                ' returned by its own call.
                RLayerName.Length = 0
                FLAPI.GetNextRedLayerName(gChannel, RLayerName)
            Next

            If RefreshNow = True Then
                If RLayerCount > 0 Then
                    RLayerName.Length = 0

                    Dim ret As Integer
                    ' Property 0 is compared to the item texts without regard to case. For
                    ' example, "Markup" in the engine selects an item shown as "MARKUP".
                    ret = FLAPI.GetRedEntityProperties(gChannel, "", 0, RLayerName)
                    If ret > 0 Then
                        For I = 0 To cbox.Items.Count - 1
                            CItem = CType(cbox.Items.Item(I), DevComponents.Editors.ComboItem)
                            If LCase(CItem.Text) = LCase(RLayerName.ToString) Then
                                cbox.SelectedIndex = I
                                ' Returning on a match also skips the DoEvents below, so that call
                                ' only runs when no item matched.
                                Exit Sub
                            End If
                        Next
                    End If
                    If cbox.SelectedIndex = -1 Then cbox.SelectedIndex = 0
                End If

                Application.DoEvents()
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "FillLayerCombo")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds only the top of the font-style combo. It drops the leading items up to the first
    ''' one tagged 1, then inserts "&lt;default&gt;", the engine's style names and a dashed divider
    ''' above it, leaving the tagged-1 item and everything after it as they were.
    ''' </summary>
    Public Sub FillFontStyleCombo(ByVal RefreshNow As Boolean)

        If gVars.RedlineEditIsOn = False Then Exit Sub

        DebugOutput("in FillFontStyleCombo")

        Try

            Dim cbox As ComboBoxItem
            cbox = frmMain.DotNetBarManager1.GetItem("ID_RE_FontStyle")

            ' The trimming loop runs only when there are more than two items. It stops at the
            ' first item whose Tag is 1, or when the list is empty.
            If cbox.Items.Count > 2 Then
                Do Until cbox.Items.Count = 0
                    If CInt(CType(cbox.Items.Item(0), DevComponents.Editors.ComboItem).Tag) = 1 Then
                        'get out if first item is separator
                        Exit Do
                    Else
                        cbox.Items.Remove(cbox.Items.Item(0))
                    End If
                Loop
            End If
            'add Dafault to the top of the list
            Dim CItem As DevComponents.Editors.ComboItem
            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "<default>" ' msg
            CItem.Tag = 0
            ' "<default>" goes to index 0, so the style names inserted next start at index 1.
            cbox.Items.Insert(0, CItem)

            Dim rStyleName As New StringBuilder(256)
            Dim rStyleCount As Integer
            rStyleCount = FLAPI.GetFirstRedFontStyleName(gChannel, rStyleName)
            Dim I As Integer
            For I = 1 To rStyleCount
                CItem = New DevComponents.Editors.ComboItem
                CItem.Text = rStyleName.ToString
                CItem.Tag = 0
                cbox.Items.Insert(I, CItem)
                rStyleName.Length = 0
                FLAPI.GetNextRedFontStyleName(gChannel, rStyleName)
            Next
            '
            'add -------------------
            CItem = New DevComponents.Editors.ComboItem
            CItem.Text = "-------------------------"
            CItem.Tag = 0
            cbox.Items.Insert(I, CItem)

            If RefreshNow = True Then
                If rStyleCount > 0 Then
                    rStyleName.Length = 0

                    Dim ret As Integer
                    ' Property 5 holds the current style name. It is matched without regard to
                    ' case, and any failure falls back to index 0, "<default>".
                    ret = FLAPI.GetRedEntityProperties(gChannel, "", 5, rStyleName)
                    If ret > 0 Then
                        For I = 0 To cbox.Items.Count - 1
                            CItem = CType(cbox.Items.Item(I), DevComponents.Editors.ComboItem)
                            If LCase(CItem.Text) = LCase(rStyleName.ToString) Then
                                cbox.SelectedIndex = I
                                Exit Sub
                            End If
                        Next

                        If cbox.SelectedIndex = -1 Then cbox.SelectedIndex = 0
                    Else
                        cbox.SelectedIndex = 0
                    End If
                Else
                    cbox.SelectedIndex = 0
                End If
            End If

            Application.DoEvents()

        Catch ex As Exception
            HandleError(True, ex, "", "FillFontStyleCombo")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the line-style combo from the engine's names, using the same first/next enumeration
    ''' as the layer combo, and on refresh selects the item that matches property 6.
    ''' </summary>
    Public Sub FillLineStyleCombo(ByVal RefreshNow As Boolean)
        If gVars.RedlineEditIsOn = False Then Exit Sub

        Try
            Dim cbox As ComboBoxItem
            cbox = frmMain.DotNetBarManager1.GetItem("ID_RE_LineStyle")

            cbox.Items.Clear()
            Dim rLineStyleName As New StringBuilder(256)
            Dim rLineStyleCount As Integer
            rLineStyleCount = FLAPI.GetFirstRedLineStyleName(gChannel, rLineStyleName)

            Dim I As Integer
            Dim CItem As DevComponents.Editors.ComboItem
            For I = 1 To rLineStyleCount
                CItem = New DevComponents.Editors.ComboItem
                CItem.Text = rLineStyleName.ToString
                cbox.Items.Add(CItem)
                rLineStyleName.Length = 0
                FLAPI.GetNextRedLineStyleName(gChannel, rLineStyleName)
            Next
            If RefreshNow = True Then
                If rLineStyleCount > 0 Then
                    rLineStyleName.Length = 0
                    Dim ret As Integer
                    ret = FLAPI.GetRedEntityProperties(gChannel, "", 6, rLineStyleName)
                    If ret > 0 Then
                        ' This loop has no Exit For, so if two items differ only in case, the
                        ' later one ends up selected.
                        For I = 0 To cbox.Items.Count - 1
                            CItem = CType(cbox.Items.Item(I), DevComponents.Editors.ComboItem)
                            If LCase(CItem.Text) = LCase(rLineStyleName.ToString) Then
                                cbox.SelectedIndex = I
                            End If
                        Next
                    End If
                    If cbox.SelectedIndex = -1 Then cbox.SelectedIndex = 0
                End If
            End If
            Application.DoEvents()

        Catch ex As Exception
            HandleError(True, ex, "", "FillLineStyleCombo")
        End Try

    End Sub

    ''' <summary>
    ''' Handles a change in any redline combo. It first works out whether the engine has a selection
    ''' that contains entities, then writes the chosen value to the property that belongs to the
    ''' tool.
    ''' </summary>
    Public Sub ComboToolValueChanged(ByVal Tool As ComboBoxItem)
        'implemented
        'ID_RE_Layer
        'ID_RE_Color
        'ID_RE_Rotation
        'ID_RE_FontStyle
        'ID_RE_LineWidth
        If IsUpdatingTools = True Then Exit Sub

        DebugOutput("in ComboToolValueChanged: " & Tool.GlobalName)

        Try
            Dim selCount As Integer
            selCount = 0
            Dim selset As Boolean
            ' The selection count is only asked for when the status query returns 1. Otherwise
            ' selCount stays 0 and the writes below use the form for no selection.
            selset = (FLAPI.GetFLStatus(gChannel, 89) = 1)
            If selset = True Then
                selCount = FLAPI.GetNumSelectedEntities(gChannel)
            End If

            Dim tValue As String
            Dim Idx As Integer
            Dim CItem As DevComponents.Editors.ComboItem
            Dim cbox As ComboBoxItem
            Select Case Tool.GlobalName
                Case "ID_RE_LineStyle"
                    If Tool.SelectedIndex < 0 Then Exit Sub
                    If Tool.SelectedIndex = -1 Then Exit Sub
                    tValue = CType(Tool.SelectedItem, DevComponents.Editors.ComboItem).Text
                    ' With entities selected, the value is sent with "-1" and a final argument of
                    ' 2. Otherwise it goes with an empty string and 0. The other tools in this
                    ' routine follow the same pattern.
                    If selCount > 0 Then
                        FLAPI.SetRedEntityProperties(gChannel, "-1", 6, tValue, 2)
                    Else
                        FLAPI.SetRedEntityProperties(gChannel, "", 6, tValue, 0)
                    End If
                Case "ID_RE_FontStyle"
                    If Tool.SelectedIndex < 0 Then Exit Sub

                    CItem = CType(Tool.SelectedItem, DevComponents.Editors.ComboItem)
                    tValue = CItem.Text
                    ' Picking the dashed divider undoes the choice: the combo goes back to the
                    ' last valid index kept in Tool.Tag, or to 0, and nothing is sent.
                    If Left(tValue, 3) = "---" Then
                        If Tool.Tag IsNot Nothing Then
                            Tool.SelectedIndex = CInt(Tool.Tag)
                        Else
                            Tool.SelectedIndex = 0
                        End If
                        Exit Sub
                    Else
                        ' Tool.Tag keeps the last valid font-style index so that a later divider
                        ' pick can return to it.
                        Tool.Tag = Tool.SelectedIndex
                    End If
                    If tValue <> "" Then
                        If selCount > 0 Then
                            FLAPI.SetRedEntityProperties(gChannel, "-1", 5, tValue, 2)
                        Else
                            FLAPI.SetRedEntityProperties(gChannel, "", 5, tValue, 0)
                        End If
                    End If

                Case "ID_RE_LineWidth"
                    'conversion problem on loading form LineWidth.Text = "5" = .Tag = 5
                    Dim LWidth As Double
                    ' The width is taken from the text of the editable box, not from a list item,
                    ' so a typed value is handled the same way as a picked one.
                    LWidth = Val(CType(Tool.ComboBoxEx, System.Windows.Forms.ComboBox).Text)
                    If LWidth >= 0 Then

                        Dim OTag As Double = 0
                        If Tool.Tag IsNot Nothing Then
                            DebugOutput("ComboToolValueChanged: Tool.Tag = " & CStr(Tool.Tag))
                            If IsNumeric(Tool.Tag) Then
                                OTag = CDbl(Tool.Tag)
                            End If
                        End If

                        ' Tool.Tag holds the last width sent, and a value is written only when it
                        ' changes. For example, with Tag 5, typing "5" sends nothing, while "7"
                        ' sends "7" and sets Tag to 7. Since OTag starts at 0, a first value of 0
                        ' is never sent.
                        If LWidth <> OTag Then
                            tValue = CType(Tool.ComboBoxEx, System.Windows.Forms.ComboBox).Text
                            If selCount > 0 Then
                                FLAPI.SetRedEntityProperties(gChannel, "-1", 7, tValue, 2)
                            Else
                                FLAPI.SetRedEntityProperties(gChannel, "", 7, tValue, 0)
                            End If
                            Tool.Tag = LWidth
                        End If
                        DebugOutput("ComboToolValueChanged: finished ID_RE_LineWidth")
                    End If
                Case "ID_RE_Rotation"
                    ' Only text whose leading number is at least 0 and below 360 is sent. For
                    ' example, "400" or "-10" is ignored, and the text is passed on exactly as
                    ' typed.
                    If Val(CType(Tool.ComboBoxEx, System.Windows.Forms.ComboBox).Text) >= 0 And Val(CType(Tool.ComboBoxEx, System.Windows.Forms.ComboBox).Text) < 360 Then

                        tValue = CType(Tool.ComboBoxEx, System.Windows.Forms.ComboBox).Text
                        If selCount > 0 Then
                            FLAPI.SetRedEntityProperties(gChannel, "-1", 14, tValue, 2)
                        Else
                            FLAPI.SetRedEntityProperties(gChannel, "", 14, tValue, 0)
                        End If
                    End If
                Case "ID_RE_Layer"
                    If Tool.SelectedIndex < 0 Then Exit Sub
                    ' The layer name comes from the item text, and empty text is ignored.
                    CItem = CType(Tool.Items.Item(Tool.SelectedIndex), DevComponents.Editors.ComboItem)
                    tValue = CItem.Text
                    If tValue <> "" Then
                        If selCount > 0 Then
                            FLAPI.SetRedEntityProperties(gChannel, "-1", 9, tValue, 2)
                        Else
                            FLAPI.SetRedEntityProperties(gChannel, "", 9, tValue, 0)
                        End If


                        ' RefreshRedlineEntityToolBar is called only after a layer write, and only
                        ' when a layer name was sent.
                        RefreshRedlineEntityToolBar()

                    End If
                Case "ID_RE_Color"
                    If Tool.SelectedIndex < 0 Then Exit Sub
                    CItem = CType(Tool.Items.Item(Tool.SelectedIndex), DevComponents.Editors.ComboItem)
                    If CItem.Tag Is Nothing Then
                        Exit Sub
                    End If


                    ' Tag -2 is the "More..." item, which opens the colour palette. Any other Tag
                    ' is itself the colour index to send.
                    If CType(CItem.Tag, Integer) = -2 Then
                        'more colors
                        Dim idxText As New StringBuilder(256)
                        FLAPI.GetRedEntityProperties(gChannel, "", 2, idxText)
                        ' The current colour, property 2, is read before the palette opens so that
                        ' it can be restored if nothing is picked.
                        Dim oldIdx As Integer = CInt(Val(idxText.ToString))

                        Dim newIndex As Integer
                        newIndex = oldIdx
                        cbox = frmMain.DotNetBarManager1.GetItem("ID_RE_Color")

                        Dim sPT As Point
                        ' The palette's screen position comes from the combo's rectangle on its
                        ' bar, converted to screen coordinates, together with the configured
                        ' palette size.
                        sPT = GetStartPointForDisplayingAForm(frmMain.DotNetBarManager1.GetItemBar(cbox).RectangleToScreen(cbox.DisplayRectangle), gVars.ColorPaletteSize)

                        idxText = New StringBuilder(256)
                        Dim rgb As New StringBuilder(256)
                        ' A return of 1 means a colour was chosen. A palette index that no item
                        ' carries yet is added as a session colour and made current before the
                        ' write below.
                        If FLAPI.GetColorPaletteIndex(frmMain.Handle.ToInt32, sPT.X, sPT.Y, newIndex, rgb, idxText) = 1 Then
                            ' Str puts a leading space before non-negative numbers, so index 12
                            ' becomes " 12", while -1 from "By Layer" becomes "-1".
                            tValue = Str(newIndex)
                            Dim IsNewColor As Boolean = True
                            For Idx = 0 To Tool.Items.Count - 1
                                CItem = CType(Tool.Items(Idx), DevComponents.Editors.ComboItem)
                                If CType(CItem.Tag, Integer) = newIndex Then
                                    IsNewColor = False
                                    Exit For
                                End If
                            Next
                            If IsNewColor = True Then
                                'new color
                                tValue = Str(newIndex)
                                AddColorToColorCombo(newIndex, idxText.ToString, rgb.ToString, True)
                            End If
                        Else
                            ' When no colour is chosen, the combo goes back to the item for the
                            ' old colour and the routine exits without writing anything.
                            For Idx = 0 To Tool.Items.Count - 1
                                CItem = CType(Tool.Items(Idx), DevComponents.Editors.ComboItem)
                                If CType(CItem.Tag, Integer) = oldIdx Then
                                    Tool.SelectedIndex = Idx
                                    Exit For
                                End If
                            Next
                            Exit Sub
                        End If
                    Else
                        tValue = Str(CType(Tool.SelectedItem, DevComponents.Editors.ComboItem).Tag)
                    End If

                    If selCount > 0 Then
                        FLAPI.SetRedEntityProperties(gChannel, "-1", 2, tValue, 2)
                    Else
                        FLAPI.SetRedEntityProperties(gChannel, "", 2, tValue, 0)
                    End If

                Case "ID_RE_FillType"
                    If Tool.SelectedIndex < 0 Then Exit Sub

                    ' With entities selected, the fill type's list index is written as property
                    ' 11. Without a selection, the index is turned into engine commands, as the
                    ' case comments show.
                    If selCount > 0 Then
                        tValue = Tool.SelectedIndex.ToString
                        FLAPI.SetRedEntityProperties(gChannel, "-1", 11, tValue, 2)
                    Else

                        Select Case Tool.SelectedIndex
                            Case 0 'None
                                FLAPI.SendFLCommand(gChannel, 393, 0)
                            Case 1 'Solid Fill
                                FLAPI.SendFLCommand(gChannel, 392, 0)
                                FLAPI.SendFLCommand(gChannel, 205, 0)
                            Case 2 'Hatch
                                FLAPI.SendFLCommand(gChannel, 392, 0)
                                FLAPI.SendFLCommand(gChannel, 207, 0)
                        End Select
                    End If
                Case Else
                    MsgboxA(Tool.GlobalName & " needs to be emplemented!")
            End Select

            Application.DoEvents()
        Catch ex As Exception
            HandleError(True, ex, "", "ComboToolValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a colour to the session list and to the colour combo, and can make it the current item.
    ''' When ColorName is empty, the engine supplies both the name and the RGB string for
    ''' ColorIndex.
    ''' </summary>
    Public Sub AddColorToColorCombo(ByVal ColorIndex As Integer, ByVal ColorName As String, ByVal RGBstr As String, ByVal MakeCurrent As Boolean)
        Try

            Dim Cbox As ComboBoxItem
            Cbox = frmMain.DotNetBarManager1.GetItem("ID_RE_Color")

            Dim Idx As Integer
            Dim CItem As DevComponents.Editors.ComboItem

            If ColorName = "" Then
                Dim cColorName As New StringBuilder(ColorName, 50)
                Dim cColorRGB As New StringBuilder(RGBstr, 20)
                FLAPI.GetColorInfo(ColorIndex, cColorRGB, cColorName)
                RGBstr = cColorRGB.ToString
                ColorName = cColorName.ToString
            End If

            ' RedlineSessionColors grows by one slot for each call, and a colour already in the
            ' list is not checked for, so FillColorCombo later replays every colour added here.
            ReDim Preserve RedlineSessionColors(UBound(RedlineSessionColors) + 1)
            RedlineSessionColors(UBound(RedlineSessionColors)).ColorName = ColorName
            RedlineSessionColors(UBound(RedlineSessionColors)).ColorNumber = ColorIndex
            RedlineSessionColors(UBound(RedlineSessionColors)).RGB = RGBstr

            CItem = New DevComponents.Editors.ComboItem

            CItem.Text = ColorName
            CItem.Tag = ColorIndex
            ' GetColorBitmap is given the RGB string as well as the index, so session colours draw
            ' their swatch from that string.
            CItem.Image = GetColorBitmap(ColorIndex, RGBstr)

            ' Inserting before the last item keeps the final entry last. When "More..." already
            ' ends the list, the new colour lands just above it.
            Cbox.Items.Insert(Cbox.Items.Count - 1, CItem)

            Application.DoEvents()

            'make the new color the current in our color combo
            If MakeCurrent = True Then
                ' The flag is raised around the selection change so that ComboToolValueChanged
                ' returns at once instead of writing the colour back to the engine.
                IsUpdatingTools = True
                For Idx = 0 To Cbox.Items.Count - 1
                    ' Selects the first item whose Tag equals ColorIndex. If a standard colour has
                    ' the same index, that earlier item wins.
                    CItem = CType(Cbox.Items.Item(Idx), DevComponents.Editors.ComboItem)        'remember the Tag contains RL color index
                    If CType(CItem.Tag, Integer) = ColorIndex Then
                        Cbox.SelectedIndex = Idx
                        Application.DoEvents()
                        Exit For
                    End If
                Next
                IsUpdatingTools = False
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "AddColorToColorCombo")
        End Try

    End Sub

    ''' <summary>
    ''' Handles edits to the text-box tools, text height (property 4) and scale (property 8), using
    ''' the same selection test and the same two call forms as ComboToolValueChanged.
    ''' </summary>
    Public Sub TextToolValueChanged(ByVal Tool As TextBoxItem)
        Try
            If IsUpdatingTools = True Then Exit Sub

            DebugOutput("in TextToolValueChanged: " & Tool.GlobalName)

            Dim selCount As Integer
            selCount = 0
            Dim selset As Boolean
            selset = (FLAPI.GetFLStatus(gChannel, 89) = 1)
            If selset = True Then
                selCount = FLAPI.GetNumSelectedEntities(gChannel)
            End If

            Dim tValue As String
            Select Case Tool.GlobalName
                Case "ID_RE_TextHeight"
                    ' Text whose leading number is negative is ignored. Otherwise the text is sent
                    ' exactly as typed.
                    If Val(Tool.ControlText) >= 0 Then
                        tValue = Tool.ControlText
                        If selCount > 0 Then
                            FLAPI.SetRedEntityProperties(gChannel, "-1", 4, tValue, 2)
                        Else
                            FLAPI.SetRedEntityProperties(gChannel, "", 4, tValue, 0)
                        End If
                    End If
                Case "ID_RE_Scale"
                    If Val(Tool.ControlText) >= 0 Then
                        tValue = Tool.ControlText
                        If selCount > 0 Then
                            FLAPI.SetRedEntityProperties(gChannel, "-1", 8, tValue, 2)
                        Else
                            FLAPI.SetRedEntityProperties(gChannel, "", 8, tValue, 0)
                        End If
                    End If
                Case Else
                    MsgboxA(Tool.GlobalName & " needs to be emplemented!")
            End Select

        Catch ex As Exception
            HandleError(True, ex, "", "TextToolValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a 16 by 12 white bitmap with Thickness rows of black horizontal lines, centred
    ''' vertically. The caller owns the returned bitmap, while the pen and the graphics object are
    ''' disposed here.
    ''' </summary>
    Public Function GetLineThicknessBitmap(ByVal Thickness As Byte) As Bitmap
        Dim bitMap As New Bitmap(16, 12, Imaging.PixelFormat.Format16bppRgb565)
        Dim G As Graphics = Graphics.FromImage(bitMap)
        Dim LinePen As Pen
        LinePen = New Pen(Color.Black)
        G.Clear(Color.White)

        Dim I As Integer
        Dim yPos As Integer
        ' Thickness is capped at the bitmap height, so a value of 12 or more fills every row
        ' starting from the top.
        If Thickness >= bitMap.Height Then
            yPos = 0
            Thickness = CByte(bitMap.Height)
        Else
            ' CInt rounds halves to the nearest even number. Thickness 4 starts at row 4 (8/2),
            ' thickness 1 starts at row 6 (5.5 rounds to 6), and thickness 3 starts at row 4 (4.5
            ' rounds to 4).
            yPos = CInt((bitMap.Height - Thickness) / 2)
        End If
        ' One line is drawn per unit of thickness, each one row lower than the last. A thickness
        ' of 0 leaves the bitmap plain white.
        For I = 1 To Thickness
            G.DrawLine(LinePen, 0, yPos, bitMap.Width, yPos)
            yPos = yPos + 1
        Next I
        LinePen.Dispose()
        G.Dispose()
        GetLineThicknessBitmap = bitMap
    End Function

End Module
