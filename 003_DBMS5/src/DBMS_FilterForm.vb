''' <summary>
''' Builds a filter expression in txtFormula from pieces the user picks: fields from lstFields, the
''' sixteen operator buttons, functions from cboFunction and typed values. Two fields carry state
''' between the handlers. LastEntry holds the kind of piece last appended, and LastFldType holds the
''' generic data type of the last field clicked. Each handler checks these to reject an out-of-order
''' piece with a message box, and updates them after appending. Values are formatted by LastFldType
''' before they are added, and OK and Cancel set DialogResult and hide the form, leaving its formula
''' text in place.
''' </summary>
Public Class DBMS_FilterForm
    ''' <summary>
    ''' Kinds of piece that can end the formula; handlers compare LastEntry with these to decide
    ''' whether the next piece may follow.
    ''' </summary>
    Private Enum Entry_Type As Byte
        None = 0
        OperatorType = 1
        Value = 2
        Func = 3
        OpenParen = 4
        CloseParen = 5
        Compare = 6
        FieldName = 7
        Comp_Not = 8
    End Enum
    ''' <summary>
    ''' Starts as None, the enum's zero value, and goes back to None only when txtFormula becomes
    ''' empty.
    ''' </summary>
    Private LastEntry As Entry_Type
    ''' <summary>
    ''' Set only in lstFields_Click and never reset, so it keeps the last field's type even after
    ''' the formula is cleared.
    ''' </summary>
    Private LastFldType As DBMS_DataClass.GEN_DATA_TYPE

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
        ' Entries ending in "()" are inserted without their closing parenthesis; "NOW" is inserted
        ' as it stands.
        With Me.cboFunction.Items
            .Add("ABS()")
            .Add("ASC()")
            .Add("ATN()")
            .Add("CHR()")
            .Add("CHR$()")
            .Add("COS()")
            .Add("DATE()")
            .Add("DATE$()")
            .Add("DAY()")
            .Add("EXP()")
            .Add("FIX()")
            .Add("HOUR()")
            .Add("INT()")
            .Add("LCASE()")
            .Add("LCASE$()")
            .Add("LEN()")
            .Add("LOG()")
            .Add("LTRIM()")
            .Add("LTRIM$()")
            .Add("MINUTE()")
            .Add("MONTH()")
            .Add("NOW")
            .Add("RND()")
            .Add("SGN()")
            .Add("SIN()")
            .Add("SPACE$()")
            .Add("SQR()")
            .Add("STR$()")
            .Add("TAN()")
            .Add("TIME$()")
            .Add("TODAY()")
            .Add("TRIM$()")
            .Add("UCASE$()")
            .Add("VAL()")
            .Add("WEEKDAY()")
            .Add("YEAR()")
        End With
        ' Lays the buttons out in a 4 by 4 grid to the right of lstFields, with columns 40 px
        ' apart and rows 42 px apart from y = 18; if lstFields ends at x = 200, the columns sit at
        ' 210, 250, 290 and 330.
        Dim Col0 As Integer = Me.lstFields.Left + Me.lstFields.Width + 10
        Dim Col1 As Integer = Col0 + 40
        Dim Col2 As Integer = Col1 + 40
        Dim Col3 As Integer = Col2 + 40
        Dim Row0 As Integer = 18
        Dim Row1 As Integer = Row0 + 42
        Dim Row2 As Integer = Row1 + 42
        Dim Row3 As Integer = Row2 + 42
        ' Each 32 px button gets its index as Name and its token as Text; all share
        ' btnOperator_Click, which decides by Text alone.
        For I As Integer = 0 To 15
            Dim NewButton As New DevComponents.DotNetBar.ButtonX
            With NewButton
                .Width = 32
                .Height = 32
                .Name = I.ToString
                Select Case I
                    Case 0
                        .Text = "="
                        .Left = Col0
                        .Top = Row0
                    Case 1
                        .Text = "<>"
                        .Left = Col1
                        .Top = Row0
                    Case 2
                        .Text = "And"
                        .Left = Col2
                        .Top = Row0
                    Case 3
                        .Text = "+"
                        .Left = Col3
                        .Top = Row0
                    Case 4
                        .Text = "<"
                        .Left = Col0
                        .Top = Row1
                    Case 5
                        .Text = ">"
                        .Left = Col1
                        .Top = Row1
                    Case 6
                        .Text = "Or"
                        .Left = Col2
                        .Top = Row1
                    Case 7
                        .Text = "-"
                        .Left = Col3
                        .Top = Row1
                    Case 8
                        .Text = "<="
                        .Left = Col0
                        .Top = Row2
                    Case 9
                        .Text = ">="
                        .Left = Col1
                        .Top = Row2
                    Case 10
                        .Text = "Not"
                        .Left = Col2
                        .Top = Row2
                    Case 11
                        .Text = "*"
                        .Left = Col3
                        .Top = Row2
                    Case 12
                        .Text = "("
                        .Left = Col0
                        .Top = Row3
                    Case 13
                        .Text = ")"
                        .Left = Col1
                        .Top = Row3
                    Case 14
                        .Text = "Like"
                        .Left = Col2
                        .Top = Row3
                    Case 15
                        .Text = "/"
                        .Left = Col3
                        .Top = Row3
                End Select
            End With
            Me.Controls.Add(NewButton)
            AddHandler NewButton.Click, AddressOf btnOperator_Click
        Next I
    End Sub

    ''' <summary>
    ''' Validates the clicked token against LastEntry, records the new kind, then appends the token
    ''' with a separating space.
    ''' </summary>
    Private Sub btnOperator_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tempBtn As DevComponents.DotNetBar.ButtonX
        Dim tempoperator As String
        tempBtn = CType(sender, DevComponents.DotNetBar.ButtonX)
        tempoperator = tempBtn.Text
        Select Case tempoperator
            ' "(" is accepted in any state and on an empty formula.
            Case "("
                Me.LastEntry = Entry_Type.OpenParen
            Case ")"
                ' ")" is refused only when the formula is empty.
                If Me.txtFormula.Text = "" Then
                    MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                    Exit Sub
                Else
                    Me.LastEntry = Entry_Type.CloseParen
                End If
            Case "Or", "And"
                ' And/Or set LastEntry to Compare, which is the same state checked here, so two
                ' conjunctions in a row are refused, as is a conjunction at the start.
                If Me.LastEntry = Entry_Type.Compare Or Me.txtFormula.Text = "" Then
                    MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                    Exit Sub
                Else
                    Me.LastEntry = Entry_Type.Compare
                End If
            Case "Not"
                ' Not may start the formula or follow a field, a parenthesis, a function or
                ' And/Or, but not another Not, a value or an operator.
                If Me.LastEntry = Entry_Type.Comp_Not Or Me.LastEntry = Entry_Type.Value Or Me.LastEntry = Entry_Type.OperatorType Then
                    MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                    Exit Sub
                Else
                    Me.LastEntry = Entry_Type.Comp_Not
                End If
            Case "Like"
                ' Only the type of the most recently clicked field is checked. Setting
                ' OperatorType lets a value follow, and btnAddValue_Click then sees "Like" at the
                ' end of the formula.
                If Me.LastFldType <> DBMS_DataClass.GEN_DATA_TYPE.DT_TEXT Then
                    MsgBox("Can only use ""Like"" with a text field!", MsgBoxStyle.Exclamation, "Filter Builder")
                    Exit Sub
                Else
                    Me.LastEntry = Entry_Type.OperatorType
                End If
            Case Else
                ' The remaining ten operators (=, <>, <, >, <=, >=, +, -, *, /) are allowed only
                ' straight after a field or ")".
                Select Case Me.LastEntry
                    Case Entry_Type.CloseParen, Entry_Type.FieldName
                        If Me.txtFormula.Text = "" Then
                            MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                            Exit Sub
                        End If
                    Case Else
                        MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                        Exit Sub
                End Select
                Me.LastEntry = Entry_Type.OperatorType
        End Select
        ' A space goes before every token except ")", unless the formula is empty or already ends
        ' in a space. "[A]" then "=" gives "[A] =", while "ABS([A]" then ")" gives "ABS([A])".
        If tempBtn.Text <> ")" And Me.txtFormula.Text <> "" And Not Me.txtFormula.Text.EndsWith(" ") Then
            Me.txtFormula.Text = Me.txtFormula.Text & " "
        End If
        Me.txtFormula.Text = Me.txtFormula.Text & tempBtn.Text
    End Sub

    ''' <summary>
    ''' Keeps the add button usable only while there is text to add.
    ''' </summary>
    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        If Me.txtValue.Text = "" Then
            Me.btnAddValue.Enabled = False
        Else
            Me.btnAddValue.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Appends the clicked field in square brackets and records its type; no LastEntry check is
    ''' made, so a field may follow any piece.
    ''' </summary>
    Private Sub lstFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.Click
        Dim TempFld As DBMS_DataClass.DATA_FIELD_INFO
        Dim FldSyntax As String
        Try
            ' Items are DATA_FIELD_INFO objects. A click with no selection makes SelectedIndex -1,
            ' and the resulting exception goes to HandleError.
            TempFld = CType(Me.lstFields.Items(Me.lstFields.SelectedIndex), DBMS_DataClass.DATA_FIELD_INFO)
            Me.LastEntry = Entry_Type.FieldName
            Me.LastFldType = TempFld.GenericDataType
            FldSyntax = "[" & TempFld.Name & "]"
            If Me.txtFormula.Text.Length = 0 Then
                Me.txtFormula.Text = FldSyntax
            Else
                ' A field right after "(" gets no space, so "ABS(" plus field Price gives
                ' "ABS([Price])".
                Select Case Me.txtFormula.Text.Substring(Me.txtFormula.Text.Length - 1)
                    Case "("
                        Me.txtFormula.Text = Me.txtFormula.Text & FldSyntax
                    Case Else
                        Me.txtFormula.Text = Me.txtFormula.Text & " " & FldSyntax
                End Select
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "lstFields_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Formats txtValue according to LastFldType and appends it. A value cannot start the formula
    ''' or follow another value, a ")" or a field, so an operator must come between a field and its
    ''' value.
    ''' </summary>
    Private Sub btnAddValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddValue.Click
        Dim ValueSyntax As String = ""
        If txtValue.Text = "" Then
            MsgBox("You must enter a Value!", MsgBoxStyle.Exclamation, "Filter Builder")
            Exit Sub
        End If
        If Me.txtFormula.Text.Length = 0 Then
            MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
            Exit Sub
        End If
        Select Case Me.LastEntry
            Case Entry_Type.Value, Entry_Type.CloseParen, Entry_Type.FieldName
                MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                Exit Sub
        End Select
        ' If LastFldType matches none of these cases, ValueSyntax stays empty and only the
        ' separator is appended.
        Select Case Me.LastFldType
            Case DBMS_DataClass.GEN_DATA_TYPE.DT_TEXT
                ' Checks whether the formula ends with the "Like" operator, which comes right before
                ' the value. When it does, the text is wrapped in % wildcards.
                If Me.txtFormula.Text.EndsWith("Like", StringComparison.OrdinalIgnoreCase) Then
                    ' Single quotes are doubled inside the literal: O'Brien after Like becomes
                    ' '%O''Brien%'.
                    ValueSyntax = "'%" & txtValue.Text.Replace("'", "''") & "%'"
                Else
                    ValueSyntax = "'" & txtValue.Text.Replace("'", "''") & "'"
                End If
            Case DBMS_DataClass.GEN_DATA_TYPE.DT_BOOLEAN
                ' Accepts true, 1, -1, false or 0 in any letter case; anything else is refused.
                Select Case LCase(txtValue.Text)
                    Case "true", "1", "-1"
                        ValueSyntax = "True"
                    Case "false", "0"
                        ValueSyntax = "False"
                    Case Else
                        MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                        Exit Sub
                End Select
            Case DBMS_DataClass.GEN_DATA_TYPE.DT_DATE
                If Not IsDate(txtValue.Text) Then
                    MsgBox("Value must be a date!", MsgBoxStyle.Exclamation, "Filter Builder")
                    Exit Sub
                Else
                    ' The date is read in the current culture and written month-first in the
                    ' invariant format.
                    ValueSyntax = "#" & CDate(txtValue.Text).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
                End If
            ' IsNumeric and CDbl read the text in the current culture, and the result is written
            ' invariantly, so "1,5" in a comma-decimal culture becomes 1.5.
            Case DBMS_DataClass.GEN_DATA_TYPE.DT_NUMERIC
                If Not IsNumeric(txtValue.Text) Then
                    MsgBox("Value must be numeric!", MsgBoxStyle.Exclamation, "Filter Builder")
                    Exit Sub
                Else
                    ValueSyntax = CDbl(txtValue.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                End If
        End Select
        ' No space is added after "(" or after an existing space, so "[Name] Like" gives "[Name]
        ' Like '%x%'".
        Select Case Me.txtFormula.Text.Substring(Me.txtFormula.Text.Length - 1)
            Case "(", " "
                Me.txtFormula.Text = txtFormula.Text & ValueSyntax
            Case Else
                Me.txtFormula.Text = txtFormula.Text & " " & ValueSyntax
        End Select
        ' Marking a value blocks another value, a Not, a function and the comparison/arithmetic
        ' operators. Clearing txtValue disables btnAddValue through its TextChanged handler.
        Me.LastEntry = Entry_Type.Value
        txtValue.Text = ""
    End Sub

    ''' <summary>
    ''' A function is refused straight after a field, a value or ")"; otherwise it is appended after
    ''' a space.
    ''' </summary>
    Private Sub cboFunction_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFunction.SelectedIndexChanged
        If Me.cboFunction.SelectedIndex > -1 Then
            If Me.LastEntry = Entry_Type.FieldName Or Me.LastEntry = Entry_Type.Value Or Me.LastEntry = Entry_Type.CloseParen Then
                MsgBox("Incorrect Entry!", MsgBoxStyle.Exclamation, "Filter Builder")
                Exit Sub
            End If
            If Not Me.txtFormula.Text.EndsWith(" ") And Me.txtFormula.Text <> "" Then
                Me.txtFormula.Text = Me.txtFormula.Text & " "
            End If
            ' Items are the plain strings added in Form1_Load.
            Dim tempFunc As String = CType(Me.cboFunction.Items(Me.cboFunction.SelectedIndex), String)
            If tempFunc <> "" Then
                ' Drops a closing ")" so the function is left open for its argument, e.g.
                ' "ABS()" becomes "ABS(".
                If tempFunc.EndsWith(")") Then
                    tempFunc = tempFunc.Substring(0, tempFunc.Length - 1)
                End If
                Me.txtFormula.Text = Me.txtFormula.Text & tempFunc
                ' After Func, a field, value, Not or "(" may follow, but the comparison and
                ' arithmetic buttons refuse it.
                Me.LastEntry = Entry_Type.Func
            End If
        End If
    End Sub

    ''' <summary>
    ''' The only place LastEntry returns to None; it covers both btnClear and a user emptying the
    ''' box by hand.
    ''' </summary>
    Private Sub txtFormula_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFormula.TextChanged
        If Me.txtFormula.Text = "" Then
            Me.LastEntry = Entry_Type.None
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Emptying the text fires txtFormula_TextChanged, which resets LastEntry; LastFldType is
        ' left unchanged.
        Me.txtFormula.Text = ""
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Hide rather than Close keeps this instance and its controls, including txtFormula, alive
    ''' after the dialog ends.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
