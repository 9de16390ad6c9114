' Keeps the redline entity toolbar in step with the redline engine on channel gChannel.
' RefreshRedlineEntityToolBar queries each property in turn (layer, color, text height, font
' style, line style with scale, line width, fill type, rotation), either for the current selection
' or, when nothing is selected, for the active drawing mode. It then sets each control's
' selection, text, visibility and enabled state. FillEntityToobarInfo and FillLineWidthCombo
' rebuild the combo lists that the refresh matches against, so the lists must be filled before a
' refresh can select anything in them. Both routines set the shared IsUpdatingTools flag while
' they work and clear it in their Finally blocks.
Option Strict Off
Option Explicit On

Imports System.IO
Imports PictureDBNet
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.AdvTree

Partial Module Tools

    ''' <summary>
    ''' Does nothing unless redline editing is on. The GetRedEntityProperties return code drives
    ''' each control: 1 means success, the named error codes each have their own handling, and any
    ''' other code hides or clears the control and shows an error. A DEFAULT_VALUE result for any
    ''' property sets gotDefaultValue, which later raises the one-time missing-options prompt.
    ''' </summary>
    Public Sub RefreshRedlineEntityToolBar()
        If gVars.RedlineEditIsOn = True Then
            Dim manager As DotNetBarManager = frmMain.DotNetBarManager1
            Dim bar As Bar = manager.Bars("RedEntity")
            Dim numSelEntities As Integer
            Dim sb As System.Text.StringBuilder
            Dim entFilter As String
            Dim DataString As String = Nothing
            Dim textItem As TextBoxItem
            Dim comboItem As ComboBoxItem
            Dim i As Integer
            Dim k As Integer
            Dim retVal As Integer
            Dim foundColorCode As Boolean = False
            Dim gotDefaultValue As Boolean = False

            Try

                ' Leaving here still runs the Finally block, so the bar is recalculated and
                ' IsUpdatingTools is reset to False even though nothing was refreshed.
                If manager.Bars("RedEntity").Visible = False Then
                    Exit Sub
                End If
                If gVars.RedlineEditIsOn = False Then
                    Exit Sub
                End If

                IsUpdatingTools = True
                bar.SuspendLayout()

                DebugOutput("in RefreshRedlineEntityToolBar")

                ' The selection count picks the filter passed to every property query below. It
                ' also decides visibility later: with at least one entity selected, a control is
                ' shown whenever its query succeeds; with none selected, visibility depends on the
                ' fill mode read next.
                numSelEntities = FLAPI.GetNumSelectedEntities(gChannel)
                If numSelEntities > 0 Then
                    entFilter = "-1"
                Else
                    entFilter = ""
                End If

                ' Read once and reused by every visibility decision below, so all controls are
                ' judged against the same mode.
                Dim FLStatus = FLAPI.GetFLStatus(gChannel, FLAPI.FL_STATUS.FILL_MODE) 'need to set the current Fill mode type here so we can properly detect changes if we are adding a vertex using the advanced dialog.  Previously it would ALWAYS show FillNone even after the fill mode was switched to solid

                ' The layer combo is only cleared on failure, never hidden, unlike most other
                ' controls.
                comboItem = bar.Items("ID_RE_Layer")
                comboItem.Enabled = True
                ' This initial value is only a placeholder; each matching loop below overwrites
                ' cItem with the item it is testing.
                Dim cItem As DevComponents.Editors.ComboItem = comboItem.SelectedItem
                sb = New System.Text.StringBuilder(256)
                retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.LAYER, sb)
                If retVal <> 1 Then
                    Select Case retVal
                        Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                            comboItem.SelectedIndex = -1
                        Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                            comboItem.SelectedIndex = -1
                        Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                            comboItem.SelectedIndex = -1
                            gotDefaultValue = True
                        Case Else
                            comboItem.SelectedIndex = -1
                            HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.LAYER) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                    End Select
                Else
                    'If we're here, then it was successful in getting the current values
                    DataString = sb.ToString
                    If DataString <> "" Then
                        ' Linear search by display text, stopping at the first match.
                        ' SelectedIndex is assigned only when the matched item is not already
                        ' selected. If no item's text matches, the previous selection is left as
                        ' it was.
                        For i = 0 To comboItem.Items.Count - 1
                            cItem = comboItem.Items(i)
                            If cItem.Text = DataString Then
                                If cItem IsNot comboItem.SelectedItem Then
                                    comboItem.SelectedIndex = i
                                End If
                                Exit For
                            End If
                        Next
                    Else
                        comboItem.SelectedIndex = -1
                    End If
                    ' This Visible = True is reached only on success; failure paths leave the
                    ' layer combo's visibility untouched.
                    comboItem.Visible = True
                End If

                '------------------------------------------------------------- Begin Get Current Redline Attributes -----------------------------------------------------------------------
                sb = New System.Text.StringBuilder(256)
                ' The color section reuses DataString, which at this point still holds the layer
                ' text on success or Nothing if the layer query failed.
                comboItem = bar.Items("ID_RE_Color")
                comboItem.Enabled = True
                ' This receives the layer result, so it must stay after the layer query and before
                ' DataString is overwritten by the color text.
                SetByLayerColor(comboItem, DataString)
                retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.COLOR, sb)
                If retVal <> 1 Then
                    ' Unlike the layer combo, the color combo is hidden when the attribute is
                    ' unused or the call fails, but only cleared when values are mixed or
                    ' defaulted.
                    Select Case retVal
                        Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                            comboItem.SelectedIndex = -1
                        Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                            comboItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                            comboItem.SelectedIndex = -1
                            gotDefaultValue = True
                        Case Else
                            comboItem.Visible = False
                            HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.COLOR) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                    End Select
                Else
                    'If we're here, then it was successful in getting the current values
                    DataString = sb.ToString
                    ' Val reads the leading number from the text, e.g. "7" gives 7, and text with
                    ' no leading digits gives 0. Codes above 255 clear the selection instead of
                    ' being matched.
                    k = Val(DataString)
                    If k > 255 Then
                        comboItem.SelectedIndex = -1
                    Else
                        For i = 0 To comboItem.Items.Count - 1
                            cItem = comboItem.Items(i)
                            ' Items are matched on their Tag converted to an integer, not on their
                            ' text. A Tag that cannot be converted throws, and the outer Catch
                            ' reports it.
                            If CInt(cItem.Tag) = k Then
                                If cItem IsNot comboItem.SelectedItem Then
                                    comboItem.SelectedIndex = i
                                End If
                                foundColorCode = True
                                Exit For
                            End If
                        Next
                        ' When no item carries this color code, it is appended to the list through
                        ' AddColorToColorCombo, so the next refresh can match it.
                        If Not foundColorCode Then
                            AddColorToColorCombo(k, "", "", True)
                        End If
                    End If
                    comboItem.Visible = True
                End If

                '------------------------------------------------------------- End Get Current Redline Attributes -------------------------------------------------------------------------

                sb = New System.Text.StringBuilder(256)
                ' Text height is hidden for mixed values, unused attributes and errors. A default
                ' value blanks the text instead.
                textItem = bar.Items("ID_RE_TextHeight")
                textItem.Enabled = True
                retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.TEXTHEIGHT, sb)
                If retVal <> 1 Then
                    Select Case retVal
                        Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                            textItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                            textItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                            textItem.ControlText = ""
                            gotDefaultValue = True
                        Case Else
                            textItem.Visible = False
                            HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.TEXTHEIGHT) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                    End Select
                Else
                    'If we're here, then it was successful in getting the current values
                    DataString = sb.ToString
                    ' Only the first five characters are shown, e.g. "12.34567" is displayed as
                    ' "12.34".
                    textItem.ControlText = Left$(DataString, 5)
                    If numSelEntities > 0 Then
                        textItem.Visible = True
                    Else
                        ' With nothing selected, text height is shown only while the fill mode is
                        ' TEXT or TEXTBOX.
                        If FLStatus = FLAPI.FILLMODE.TEXT OrElse FLStatus = FLAPI.FILLMODE.TEXTBOX Then
                            textItem.Visible = True
                        Else
                            textItem.Visible = False
                        End If
                    End If
                End If

                ' Font style follows the same text-matching rule as the layer combo. It is also
                ' hidden for mixed values, and with no selection it shows only in the TEXT and
                ' TEXTBOX modes.
                comboItem = bar.Items("ID_RE_FontStyle")
                sb = New System.Text.StringBuilder(256)
                comboItem.Enabled = True
                retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.FONTSTYLE, sb)
                If retVal <> 1 Then
                    Select Case retVal
                        Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                            comboItem.SelectedIndex = -1
                            comboItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                            comboItem.SelectedIndex = -1
                            comboItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                            comboItem.SelectedIndex = -1
                            gotDefaultValue = True
                        Case Else
                            comboItem.SelectedIndex = -1
                            comboItem.Visible = False
                            HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.FONTSTYLE) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                    End Select
                Else
                    'If we're here, then it was successful in getting the current values
                    DataString = sb.ToString 'eg: "Font1, Drop Shadow, 14B-Regular"
                    If DataString <> "" Then
                        For i = 0 To comboItem.Items.Count - 1
                            cItem = comboItem.Items(i)
                            If cItem.Text = DataString Then
                                If cItem IsNot comboItem.SelectedItem Then
                                    comboItem.SelectedIndex = i
                                End If
                                Exit For
                            End If
                        Next
                    Else
                        comboItem.SelectedIndex = -1
                    End If
                    If numSelEntities > 0 Then
                        comboItem.Visible = True
                    Else
                        If FLStatus = FLAPI.FILLMODE.TEXT OrElse FLStatus = FLAPI.FILLMODE.TEXTBOX Then
                            comboItem.Visible = True
                        Else
                            comboItem.Visible = False
                        End If
                    End If
                End If

                ' Line style and the scale text box share one query. Every branch shows or hides
                ' the two controls together.
                comboItem = bar.Items("ID_RE_LineStyle")
                textItem = bar.Items("ID_RE_Scale")
                sb = New System.Text.StringBuilder(256)
                comboItem.Enabled = True
                textItem.Enabled = True
                retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.LINESTYLE, sb)
                If retVal <> 1 Then
                    Select Case retVal
                        Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                            comboItem.Visible = False
                            textItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                            comboItem.Visible = False
                            textItem.Visible = False
                        ' A default value leaves both controls visible, with no selected style and
                        ' a blank scale.
                        Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                            comboItem.SelectedIndex = -1
                            gotDefaultValue = True
                            textItem.ControlText = ""
                        Case Else
                            comboItem.Visible = False
                            textItem.Visible = False
                            HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.LINESTYLE) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                    End Select
                Else
                    'If we're here, then it was successful in getting the current values
                    DataString = sb.ToString
                    If DataString <> "" Then
                        For i = 0 To comboItem.Items.Count - 1
                            cItem = comboItem.Items(i)
                            If cItem.Text = DataString Then
                                If cItem IsNot comboItem.SelectedItem Then
                                    comboItem.SelectedIndex = i
                                End If
                                Exit For
                            End If
                        Next
                    Else
                        comboItem.SelectedIndex = -1
                    End If

                    If numSelEntities > 0 Then
                        comboItem.Visible = True
                        textItem.Visible = True
                    Else
                        ' With no selection, line style and scale appear only in the listed
                        ' shape-drawing modes. Line width uses the same list further down.
                        Select Case FLStatus
                            Case FLAPI.FILLMODE.NONE,
                            FLAPI.FILLMODE.LINE,
                            FLAPI.FILLMODE.POLY,
                            FLAPI.FILLMODE.CIRCLE_CENTER,
                            FLAPI.FILLMODE.ELLIPSE_CENTER,
                            FLAPI.FILLMODE.TICK,
                            FLAPI.FILLMODE.RECTANGLE_VERTEX,
                            FLAPI.FILLMODE.FREEPOLY,
                            FLAPI.FILLMODE.RECTANGLE_2PT,
                            FLAPI.FILLMODE.ELLIPSE_2PT
                                comboItem.Visible = True
                                textItem.Visible = True
                            Case Else
                                comboItem.Visible = False
                                textItem.Visible = False
                        End Select
                    End If

                    'Now get the scale
                    sb.Length = 0
                    ' The builder is emptied and reused for the multiplier. This call counts any
                    ' positive return as success, unlike the "= 1" test elsewhere. On failure, the
                    ' scale box keeps whatever text it had.
                    If FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.MULTIPLIER, sb) > 0 Then
                        DataString = sb.ToString
                        textItem.ControlText = DataString
                    End If
                End If

                ' Line width is not re-enabled here, unlike the other controls, so it keeps
                ' whatever enabled state it already had.
                comboItem = bar.Items("ID_RE_LineWidth")
                sb = New System.Text.StringBuilder(256)
                retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.LINEWIDTH, sb)
                If retVal <> 1 Then
                    Select Case retVal
                        Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                            comboItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                            comboItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                            comboItem.SelectedIndex = -1
                            gotDefaultValue = True
                        Case Else
                            comboItem.Visible = False
                            HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.LINEWIDTH) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                    End Select
                Else
                    'If we're here, then it was successful in getting the current values
                    DataString = sb.ToString
                    DebugOutput("RefreshRedlineEntityToolBar: ID_RE_LineWidth: DataString = " & DataString)
                    ' Writing straight to the inner ComboBox's Text lets a width that matches no
                    ' list entry still be displayed. Tag keeps the numeric value, e.g. "0.575"
                    ' gives 0.575.
                    CType(comboItem.ComboBoxEx, ComboBox).Text = DataString
                    comboItem.Tag = Val(DataString)
                    If numSelEntities > 0 Then
                        comboItem.Visible = True
                    Else
                        Select Case FLStatus
                            Case FLAPI.FILLMODE.NONE,
                            FLAPI.FILLMODE.LINE,
                            FLAPI.FILLMODE.POLY,
                            FLAPI.FILLMODE.CIRCLE_CENTER,
                            FLAPI.FILLMODE.ELLIPSE_CENTER,
                            FLAPI.FILLMODE.TICK,
                            FLAPI.FILLMODE.RECTANGLE_VERTEX,
                            FLAPI.FILLMODE.FREEPOLY,
                            FLAPI.FILLMODE.RECTANGLE_2PT,
                            FLAPI.FILLMODE.ELLIPSE_2PT
                                comboItem.Visible = True
                            Case Else
                                comboItem.Visible = False
                        End Select
                    End If
                End If

                ' Fill type is queried from the engine only when something is selected. Otherwise
                ' it is set from the extended fill-mode status values.
                comboItem = bar.Items("ID_RE_FillType")
                If numSelEntities > 0 Then
                    sb = New System.Text.StringBuilder(256)
                    retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.FILLTYPE, sb)
                    If retVal <> 1 Then
                        Select Case retVal
                            Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                                comboItem.Enabled = False
                            Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                                comboItem.Enabled = False
                            Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                                comboItem.SelectedIndex = -1
                                gotDefaultValue = True
                            Case Else
                                comboItem.Enabled = False
                                HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.FILLTYPE) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                        End Select
                    Else
                        'If we're here, then it was successful in getting the current values
                        DataString = sb.ToString
                        If DataString <> "" Then
                            Dim CBvalue As Integer
                            ' The text is mapped to a fixed index, so the combo's items must be in
                            ' the order No Fill, Solid, Highlight. Any unrecognised text falls
                            ' back to index 0, the same as "No Fill".
                            Select Case DataString
                                Case "No Fill"
                                    CBvalue = 0
                                Case "Solid"
                                    CBvalue = 1
                                Case "Highlight"
                                    CBvalue = 2
                                Case Else
                                    CBvalue = 0
                            End Select
                            If comboItem.SelectedIndex <> CBvalue Then
                                comboItem.SelectedIndex = CBvalue
                            End If
                        Else
                            comboItem.SelectedIndex = -1
                        End If
                        ' Success always re-enables the combo, undoing any disable from an earlier
                        ' mixed or failed refresh.
                        comboItem.Enabled = True
                    End If
                Else
                    ' With nothing selected: an extended fill mode of 0 selects index 0. Otherwise
                    ' a nonzero rectangle index selects 2, a nonzero ellipse index selects 1, and
                    ' anything else selects 0. Under Option Strict Off, the integer status values
                    ' act as Booleans, so any nonzero value counts as true.
                    Dim FillMode1 As Integer = FLAPI.GetFLStatus(gChannel, FLAPI.FL_STATUS.EXTENDED_FILL_MODE1)
                    If FillMode1 = 0 Then
                        comboItem.SelectedIndex = 0
                    ElseIf FLAPI.GetFLStatus(gChannel, FLAPI.FL_STATUS.EXTENDED_FILL_MODE_RECT_INDEX) Then
                        comboItem.SelectedIndex = 2
                    ElseIf FLAPI.GetFLStatus(gChannel, FLAPI.FL_STATUS.EXTENDED_FILL_MODE_ELLIPSE_INDEX) Then
                        comboItem.SelectedIndex = 1
                    Else
                        comboItem.SelectedIndex = 0
                    End If
                    ' The fill type can only be changed in these five drawing modes; in every
                    ' other mode it is shown but disabled.
                    Select Case FLStatus
                        Case FLAPI.FILLMODE.NONE,
                    FLAPI.FILLMODE.RECTANGLE_VERTEX,
                    FLAPI.FILLMODE.CIRCLE_CENTER,
                    FLAPI.FILLMODE.POLY,
                    FLAPI.FILLMODE.ELLIPSE_CENTER
                            comboItem.Enabled = True
                        Case Else
                            comboItem.Enabled = False
                    End Select
                End If

                comboItem = bar.Items("ID_RE_Rotation")
                sb = New System.Text.StringBuilder(256)
                retVal = FLAPI.GetRedEntityProperties(gChannel, entFilter, FLAPI.REDENTPROP.TEXT_ROTATION, sb)
                If retVal <> 1 Then
                    Select Case retVal
                        Case FLAPI.RedEntPropRetVal.ERR_MIXED_VALUES 'if more than one handle matches the filter, and the values are different for each, no error is displayed
                            comboItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_ATTRIB_NOT_USED
                            comboItem.Visible = False
                        Case FLAPI.RedEntPropRetVal.ERR_DEFAULT_VALUE
                            comboItem.SelectedIndex = -1
                            gotDefaultValue = True
                        Case Else
                            comboItem.Visible = False
                            HandleError(DisplayMsg:=True, exObj:=Nothing, ErrorStr:="Error on GetRedEntityProperties(" & CStr(FLAPI.REDENTPROP.TEXT_ROTATION) & "), retVal=" & CStr(retVal), Procedure:="RefreshRedlineEntityToolBar")
                    End Select
                Else
                    'If we're here, then it was successful in getting the current values
                    DataString = sb.ToString
                    ' A zero fractional part is dropped: "45.000" splits into "45" and "000", Val
                    ' gives 0, and "45" is shown. "45.5" and a plain "45" are left unchanged.
                    Dim parts() As String = DataString.Split(CChar("."))
                    If parts.Length = 2 AndAlso Val(parts(1)) = 0 Then
                        DataString = parts(0)
                    End If
                    CType(comboItem.ComboBoxEx, ComboBox).Text = DataString
                    If numSelEntities > 0 Then
                        comboItem.Visible = True
                    Else
                        Select Case FLStatus
                            Case FLAPI.FILLMODE.TEXT,
                            FLAPI.FILLMODE.TEXTBOX
                                ' In the text modes the rotation combo is editable, so any angle
                                ' can be typed. In REDLINE_EDIT it is limited to the list entries.
                                comboItem.DropDownStyle = ComboBoxStyle.DropDown
                                comboItem.Visible = True
                            Case FLAPI.FILLMODE.REDLINE_EDIT
                                comboItem.DropDownStyle = ComboBoxStyle.DropDownList
                                comboItem.Visible = True
                            Case Else
                                comboItem.Visible = False
                        End Select
                    End If
                End If

                bar.WrapItemsFloat = False
                bar.HideFloatingInactive = False

                'Try to make sure that the items on the bar stay consistent.
                'This logic only works because the acctions related to these items should all be tied together.

                comboItem = bar.Items("ID_RE_Rotation")
                ' If both rotation and line width ended up hidden, rotation is shown but disabled
                ' so that spot on the bar is not empty. The non-short-circuit And evaluates both
                ' sides, which is harmless here.
                If comboItem.Visible = False And bar.Items("ID_RE_LineWidth").Visible = False Then
                    comboItem.Visible = True
                    comboItem.Enabled = False
                End If
                comboItem = bar.Items("ID_RE_LineStyle")
                ' The same rule applies to the line style and font style pair. A disabled line
                ' style combo and a disabled text height box are shown, and the scale box is
                ' hidden.
                If comboItem.Visible = False And bar.Items("ID_RE_FontStyle").Visible = False Then
                    comboItem.Visible = True
                    comboItem.Enabled = False
                    textItem = bar.Items("ID_RE_Scale")
                    textItem.Visible = False
                    textItem = bar.Items("ID_RE_TextHeight")
                    textItem.Visible = True
                    textItem.Enabled = False
                End If

                ' OneTimeErrorsThrown.RGLFileCannotBeFound is set before the prompt, so the
                ' question is asked at most once however many refreshes report defaults. The error
                ' is logged silently whether the user answers Yes or No.
                If gotDefaultValue AndAlso OneTimeErrorsThrown.RGLFileCannotBeFound = False Then
                    OneTimeErrorsThrown.RGLFileCannotBeFound = True
                    If MsgBox("Could not find the specified Redline Options Path!" & vbCrLf & "Would you like to set the correct path now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Missing Options File") = MsgBoxResult.Yes Then

                        Dim f As New OptionsDialog

                        ' The Tag string is handed to the options dialog before ShowDialog, which
                        ' blocks until the dialog is closed.
                        f.Tag = "pnlRedLink"
                        f.ShowDialog()

                    End If

                    HandleError(DisplayMsg:=False, exObj:=Nothing, ErrorStr:="Error: RGL file cannot be found", Procedure:="RefreshRedlineEntityToolBar")
                End If

                ' Pending window messages are processed while the bar's layout is still suspended;
                ' the Finally block resumes it afterwards.
                Application.DoEvents()

            Catch ex As Exception
                ' Any exception skips the remaining controls, leaving them as they were, but the
                ' Finally block still restores layout and clears IsUpdatingTools.
                HandleError(True, ex, , "RefreshRedlineEntityToolBar")
            Finally
                ' The order matters: recalculate the size, resume layout, then recalculate the
                ' layout. This runs on every exit path, including the early Exit Sub and
                ' exceptions.
                bar.RecalcSize() 'Supposedly this should be called AFTER ResumeLayout(), which is normally called immediately after SuspendLayout(), but only after all sizing and positioning is done
                bar.ResumeLayout()
                bar.RecalcLayout() 'Supposedly this is the same as doing a calc size followed by a force layout
                IsUpdatingTools = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the item lists for the color, line style, font style, layer and line width combos.
    ''' Only the color fill receives True. Line width is built with RefreshNow False, so it does not
    ''' read the current width itself; RefreshRedlineEntityToolBar sets that afterwards.
    ''' </summary>
    Public Sub FillEntityToobarInfo()
        If gVars.RedlineEditIsOn = True And gVars.RedlineEditIsOn = True Then
            DebugOutput("in FillEntityToobarInfo")
            FillColorCombo(True)
            FillLineStyleCombo(False)
            FillFontStyleCombo(False)
            FillLayerCombo(False)
            FillLineWidthCombo(False)
        End If
    End Sub

    ''' <summary>
    ''' Builds six line-width choices scaled to the current view: "0.000", plus widths for 2, 4, 6,
    ''' 8 and 10 pixels, each multiplied by 1.15. When RefreshNow is True, it also shows the current
    ''' default width.
    ''' </summary>
    Public Sub FillLineWidthCombo(ByVal RefreshNow As Boolean)
        Dim UnitsPerPixel As Single
        Dim LineThick As Single
        Dim DataString As String
        Dim WorldX1 As Double
        Dim WorldY1 As Double
        Dim WorldX2 As Double
        Dim WorldY2 As Double
        Dim sb As System.Text.StringBuilder
        Dim j As Integer = 0
        Dim WindowPixelWidth As Integer
        If gVars.RedlineEditIsOn = True Then
            DebugOutput("in FillLineWidthCombo")
            Try
                IsUpdatingTools = True
                Dim bItem As ComboBoxItem
                bItem = frmMain.DotNetBarManager1.GetItem("ID_RE_LineWidth")

                ' The window's world X range divided by its pixel width gives the world units per
                ' pixel. For example, a range of 0 to 100 in a 400-pixel window gives 0.25.
                FLAPI.GetWindowCoords(gChannel, WorldX1, WorldY1, WorldX2, WorldY2)
                UnitsPerPixel = CSng(Math.Abs(WorldX2 - WorldX1))
                DebugOutput("UnitsPerPixel: " & CStr(UnitsPerPixel))
                ' A zero-width world range leaves the list untouched. Leaving inside Try still
                ' runs Finally, which clears IsUpdatingTools.
                If UnitsPerPixel = 0 Then Exit Sub
                WindowPixelWidth = FL_Wind_Collection.WindowWidth(gChannel)
                UnitsPerPixel = UnitsPerPixel / WindowPixelWidth
                ' Clearing the list drops any previous selection. The displayed text is set
                ' separately below, and only when RefreshNow is True.
                bItem.Items.Clear()
                bItem.DropDownStyle = ComboBoxStyle.DropDown

                Dim MyComboItem As DevComponents.Editors.ComboItem
                MyComboItem = New DevComponents.Editors.ComboItem
                MyComboItem.Text = "0.000"
                ' The zero entry is added by hand, so its text keeps the leading zero that the
                ' computed entries lose.
                MyComboItem.Tag = 0.0F
                MyComboItem.Image = GetLineThicknessBitmap(1)
                bItem.Items.Add(MyComboItem)
                For j = 2 To 10 Step 2
                    ' Rounded to four decimals. At 0.25 units per pixel, j = 2, 4, 6, 8, 10 gives
                    ' 0.575, 1.15, 1.725, 2.3 and 2.875.
                    LineThick = CSng(Math.Round(UnitsPerPixel * (j * 1.15F), 4))
                    DataString = Trim(CStr(LineThick))
                    ' A leading zero is stripped from the text only, so 0.575 is shown as ".575"
                    ' while its Tag keeps 0.575. A value of 1.15 is left unchanged.
                    If Left(DataString, 1) = "0" Then
                        DataString = Right(DataString, Len(DataString) - 1)
                    End If
                    MyComboItem = New DevComponents.Editors.ComboItem
                    MyComboItem.Text = DataString
                    MyComboItem.Tag = LineThick
                    ' Each entry's picture uses the same pixel step j, so the images stay the same
                    ' while the numbers follow the zoom.
                    MyComboItem.Image = GetLineThicknessBitmap(CByte(j))
                    bItem.Items.Add(MyComboItem)
                Next

                If RefreshNow = True Then
                    sb = New System.Text.StringBuilder(100)
                    ' Uses the empty filter and counts any positive return as success. The text is
                    ' cut to five characters, and on failure it falls back to "0.000".
                    If FLAPI.GetRedEntityProperties(gChannel, "", FLAPI.REDENTPROP.LINEWIDTH, sb) > 0 Then
                        CType(bItem.ComboBoxEx, ComboBox).Text = Left(sb.ToString, 5)
                    Else
                        CType(bItem.ComboBoxEx, ComboBox).Text = "0.000"
                    End If
                    ' The Tag is taken from the text actually displayed, so a failed query gives a
                    ' Tag of 0.
                    bItem.Tag = Val(CType(bItem.ComboBoxEx, ComboBox).Text)
                End If
                ' Also cleared in Finally, which covers the early exit and the exception path.
                IsUpdatingTools = False

            Catch ex As Exception
                HandleError(True, ex,, "FillLineWidthCombo")
            Finally
                IsUpdatingTools = False
            End Try
        End If
    End Sub

End Module
