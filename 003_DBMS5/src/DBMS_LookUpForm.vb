' Edits the lookup settings for the fields of one data table, kept in a ".lkp5" file beside that
' table's data file. The caller sets Table (and optionally FieldName) before showing the form.
' Load fills the field combo and reads the LookupValues and FieldSettings rows for that table into
' tblValues and tblInfo. Selecting a field fills the value list, default text and check boxes from
' those rows. Each edit changes the in-memory rows and sets mustSave; saveProc writes both tables
' through their DataAdapters, and CloseProc reports through DialogResult whether anything was
' saved.
Imports DBMS5.DBMS_DataClass
Public Class DBMS_LookUpForm
    ''' <summary>
    ''' True while the code itself fills controls, so the TextChanged and CheckedChanged handlers do
    ''' not treat those changes as user edits.
    ''' </summary>
    Dim initial As Boolean = True

    ' tblValues is the table of lookup values (LookupValues)
    ' tblInfo is the table with information about the fields (FieldSettings)
    Dim tblValues, tblInfo As DataTable
    ''' <summary>
    ''' Read from each lookup table's "TableInfo" extended property in saveProc, to get the
    ''' DataAdapter used for writing back.
    ''' </summary>
    Dim tblValuesTableInfo, tblInfoTableInfo As DATA_TABLE_INFO
    ''' <summary>
    ''' Set by every edit path and cleared after a save. When True, closing the form asks whether to
    ''' save.
    ''' </summary>
    Dim mustSave As Boolean = False
    ''' <summary>
    ''' True once the default text has been typed into since the last field switch. The typed value
    ''' is only written to tblInfo by testDefaultValue.
    ''' </summary>
    Dim defaultEdited As Boolean = False
    ''' <summary>
    ''' Becomes True after any save and stays True, so CloseProc returns DialogResult.Yes even if
    ''' later edits were discarded.
    ''' </summary>
    Dim dataSaved As Boolean = False
    ''' <summary>
    ''' Name of the selected field; every FieldName match in tblValues and tblInfo uses it.
    ''' </summary>
    Dim mfieldName As String

    'mDataTable is the data table whose fields get lookup values.
    Dim mDataTable As DataTable
    ' mDataInfo is the DATA_FIELD_INFO of the current field.
    Dim mDataInfo As DATA_FIELD_INFO

    ''' <summary>
    ''' Built by the Table setter from the data file path; getLookupValuesTable and
    ''' getLookupInfoTable read it.
    ''' </summary>
    Dim mLookupFile As String

    ''' <summary>
    ''' An empty string is ignored and the earlier name is kept. If no name is ever set, Load
    ''' selects the first field.
    ''' </summary>
    Public WriteOnly Property FieldName() As String
        Set(ByVal Value As String)
            If Value <> "" Then mfieldName = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigning the table already held, or Nothing, changes nothing. The lookup file gets the data
    ''' file's folder and base name with a ".lkp5" extension: "Data\Books.mdb" gives
    ''' "Data\Books.lkp5". This must be set before Load, which reads mDataTable.
    ''' </summary>
    Public WriteOnly Property Table() As DataTable
        Set(ByVal Value As DataTable)
            Dim tInfo As DATA_TABLE_INFO
            If Value IsNot Nothing AndAlso mDataTable IsNot Value Then
                mDataTable = Value
                tInfo = mDataTable.ExtendedProperties("TableInfo")
                mLookupFile = IO.Path.GetDirectoryName(tInfo.DataFile) & "\" & IO.Path.GetFileNameWithoutExtension(tInfo.DataFile) & ".lkp5"
            End If
        End Set
    End Property

    Private Sub GroupBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupPanel2.Paint
        ' Draws a one-pixel border just outside the lookup list box, on the panel that contains
        ' it.
        e.Graphics.DrawRectangle(Pens.CornflowerBlue, lstLookupVals.Left - 1, lstLookupVals.Top - 1, lstLookupVals.Width + 2, lstLookupVals.Height + 2)
    End Sub

    ''' <summary>
    ''' The combo is filled and both lookup tables are loaded before any item is selected, because
    ''' selecting fires cbFieldNames_SelectedIndexChanged, which reads tblInfo and tblValues.
    ''' </summary>
    Private Sub DBMS_LookUpForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        initial = True
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
        Try
            getFieldsCombo(cbFieldNames) ' populate combo box
            tblValues = getLookupValuesTable()
            tblInfo = getLookupInfoTable()
            If mfieldName Is Nothing Then
                cbFieldNames.SelectedIndex = 0
                initial = False
                Return
            End If
            For i As Integer = 0 To Me.cbFieldNames.Items.Count - 1
                ' Field names are compared without regard to case. If no item matches, nothing is
                ' selected and initial stays True.
                If LCase(cbFieldNames.Items(i).ToString) = LCase(mfieldName) Then
                    cbFieldNames.SelectedIndex = i
                    initial = False
                    Return
                End If
            Next

        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm_Load")
        End Try
    End Sub

    ''' <summary>
    ''' The pending default text belongs to the field that was selected before, so testDefaultValue
    ''' runs before mfieldName is replaced. initial is held True while the controls are refilled, so
    ''' their change events are not counted as edits.
    ''' </summary>
    Private Sub cbFieldNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFieldNames.SelectedIndexChanged
        Dim list As DBMS_LookupClass.listPair

        If defaultEdited Then testDefaultValue()
        defaultEdited = False
        initial = True

        Try
            list = CType(cbFieldNames.SelectedItem, DBMS_LookupClass.listPair)
            mfieldName = list.ToString

            ' Val is the DATA_FIELD_INFO that getFieldsCombo stored with each item. DataIsOK uses
            ' it to check values for this field.
            mDataInfo = list.Val
            getLookupInfo(tblInfo, mfieldName)
            getLookupValues(tblValues, lstLookupVals, mfieldName)
            setButtons()

        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.cbFieldNames_SelectedIndexChanged")
        End Try
        initial = False
    End Sub

    ''' <summary>
    ''' Adds one combo item per column of mDataTable. The item shows the column name and carries the
    ''' column's "FieldInfo" extended property in Val.
    ''' </summary>
    Private Sub getFieldsCombo(ByVal ThisCombo As DevComponents.DotNetBar.Controls.ComboBoxEx)
        Dim pList As DBMS_LookupClass.listPair
        Dim fInfo As DATA_FIELD_INFO
        Dim column As DataColumn

        With mDataTable
            If mDataTable Is Nothing Then Exit Sub

            Try
                For Each column In .Columns
                    fInfo = column.ExtendedProperties("FieldInfo")
                    pList = New DBMS_LookupClass.listPair(column.ColumnName, fInfo)
                    ThisCombo.Items.Add(pList)
                Next
            Catch ex As Exception
                Call HandleError(True, ex, "", "DBMS_LookUpForm.getFieldsCombo")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Reads only this table's rows from the LookupValues table of the lookup file. Quotes in the
    ''' table name are doubled for the SQL literal, so O'Brien becomes O''Brien. Returns Nothing
    ''' when the file does not exist or cannot be opened.
    ''' </summary>
    Private Function getLookupValuesTable() As DataTable
        Dim sqlstr As String = "SELECT * FROM LookupValues Where TableName = '" & mDataTable.TableName.Replace("'", "''") & "'" : Dim db As Database

        Try
            If IO.File.Exists(mLookupFile) Then
                db = New Database
                If db.OpenDatabase(mLookupFile) Then
                    Return db.OpenTable(sqlstr, "LookupValues", True, False)
                End If
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.getLookupValuesTable")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same as getLookupValuesTable, but reads the FieldSettings rows that hold each field's
    ''' default value and LookupType.
    ''' </summary>
    Private Function getLookupInfoTable() As DataTable
        Dim sqlstr As String = "SELECT * FROM FieldSettings Where TableName = '" & mDataTable.TableName.Replace("'", "''") & "'" : Dim db As Database

        Try
            If IO.File.Exists(mLookupFile) Then
                db = New Database
                If db.OpenDatabase(mLookupFile) Then
                    Return db.OpenTable(sqlstr, "FieldSettings", True, False)
                End If
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.getLookupInfoTable")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds the list from scratch, matching rows against mfieldName. Rows marked Deleted are
    ''' skipped, so removed values disappear from the list before any save. Each item keeps its
    ''' DataRow in Val, which is how edit and remove reach the row.
    ''' </summary>
    Private Sub getLookupValues(ByVal dtLookUp As DataTable, ByVal lstLookupVals As ListBox, ByVal fieldName As String)
        lstLookupVals.Items.Clear()
        Try
            For Each Row As DataRow In dtLookUp.Rows
                If Row.RowState <> DataRowState.Deleted AndAlso Row("FieldName") = mfieldName Then
                    lstLookupVals.Items.Add(New DBMS_LookupClass.listPair(CType(Row("Value"), String), Row))
                End If
            Next
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.getLookupValues")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the controls first, so a field with no FieldSettings row shows as disabled with no
    ''' default. If several rows match, the last one wins. ckbLock.Enabled is switched off here;
    ''' ckbEnable_CheckedChanged turns it back on when ckbEnable becomes checked.
    ''' </summary>
    Private Sub getLookupInfo(ByVal dtLookUp As DataTable, ByVal fieldName As String)
        Dim perm As Integer

        txtDefaultValue.Text = ""
        ckbEnable.Checked = False
        ckbLock.Checked = False
        ckbLock.Enabled = False

        Try
            For Each Row As DataRow In dtLookUp.Rows
                If Row("FieldName") IsNot DBNull.Value Then
                    If Row("FieldName") = mfieldName Then
                        If Row("Default") IsNot DBNull.Value Then
                            txtDefaultValue.Text = CType(Row("Default"), String)
                        End If
                        ' LookupType 1 means enabled and unlocked, 2 means enabled and locked.
                        ' DBNull (read as 0) or any other value means disabled.
                        If Row("LookupType") Is DBNull.Value Then perm = 0 Else perm = CType(Row("LookupType"), Integer)
                        Select Case perm
                            Case 1
                                ckbEnable.Checked = True
                                ckbLock.Checked = False
                            Case 2
                                ckbEnable.Checked = True
                                ckbLock.Checked = True
                            Case Else
                                ckbEnable.Checked = False
                                ckbLock.Checked = False
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.getLookupInfo")
        End Try
    End Sub

    ''' <summary>
    ''' The enabled state of ckbLock follows ckbEnable even while initial is True. Only the row
    ''' update below is skipped in that case.
    ''' </summary>
    Private Sub ckbEnable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbEnable.CheckedChanged
        Dim InfoRows() As DataRow
        Dim infoRow As DataRow
        Dim query As String

        Try
            If ckbEnable.Checked Then
                ckbLock.Enabled = True
            Else
                ckbLock.Enabled = False
            End If

            If initial Then Return
            ' Quotes are doubled so that a field name containing an apostrophe still forms a valid
            ' DataTable filter expression.
            query = "FieldName='" & mfieldName.Replace("'", "''") & "'"
            InfoRows = tblInfo.Select(query)

            ' A field with no FieldSettings row gets a new one, with UseInDisplay and UseInSearch
            ' set to True.
            If InfoRows.Length = 0 Then
                infoRow = tblInfo.NewRow
                infoRow("TableName") = mDataTable.TableName
                infoRow("FieldName") = mfieldName
                infoRow("UseInDisplay") = True
                infoRow("UseInSearch") = True
                tblInfo.Rows.Add(infoRow)
            Else
                infoRow = InfoRows(0)
            End If

            If ckbEnable.Checked Then
                ' Re-enabling stores the lock state that ckbLock shows.
                If ckbLock.Checked Then infoRow("LookupType") = 2 Else infoRow("LookupType") = 1
            Else
                ' Unchecking stores 0 whatever the lock box shows, so the lock state is lost until
                ' ckbEnable is checked again.
                infoRow("LookupType") = 0
            End If

            ' Like every other edit path, this records the field name through
            ' LookUpOBJ.EditedFieldNameList and raises mustSave.
            DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
            mustSave = True

        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.ckbEnable_CheckedChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Commits the pending default text first, so it is part of the write. Each table is written
    ''' only when its TableInfo marks it Editable. AcceptChanges then removes Deleted rows and marks
    ''' the rest Unchanged. If an exception occurs, dataSaved and mustSave keep their values.
    ''' </summary>
    Private Sub saveProc()
        testDefaultValue()

        Try
            tblValuesTableInfo = CType(tblValues.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
            If tblValuesTableInfo.Editable Then
                tblValuesTableInfo.DataAdapter.Update(tblValues)
                tblValues.AcceptChanges()
            End If

            tblInfoTableInfo = CType(tblInfo.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
            If tblInfoTableInfo.Editable Then
                tblInfoTableInfo.DataAdapter.Update(tblInfo)
                tblInfo.AcceptChanges()
            End If

            dataSaved = True
            mustSave = False
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.saveProc")
        End Try
    End Sub


    ''' <summary>
    ''' Closing is never cancelled. With unsaved edits the user gets the save prompt, and otherwise
    ''' the form closes without one.
    ''' </summary>
    Private Sub DBMS_LookUpForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mustSave Then
            CloseProc()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If mustSave Then
            Call saveProc()
            mustSave = False
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call CloseProc()
    End Sub

    ''' <summary>
    ''' A No answer leaves the edits in the in-memory tables. The form is hidden, not disposed, so
    ''' its state persists if it is shown again.
    ''' </summary>
    Private Sub CloseProc()
        If mustSave Then
            If MsgBox("Do you wish to save your changes?", MsgBoxStyle.YesNo, "Save before Exit") = MsgBoxResult.Yes Then
                Call saveProc()
            End If
        End If
        If dataSaved Then
            Me.DialogResult = DialogResult.Yes
        Else
            Me.DialogResult = DialogResult.No
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only flags the edit. The text is checked and stored later, by testDefaultValue on a field
    ''' switch or a save.
    ''' </summary>
    Private Sub txtDefaultValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefaultValue.TextChanged
        If initial Then Return
        defaultEdited = True
        DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
        mustSave = True
    End Sub

    ''' <summary>
    ''' Empty text stores Nothing as the default. Text that fails DataIsOK returns before any row is
    ''' touched, after DataIsOK has shown its message. Otherwise the field's FieldSettings row is
    ''' created if needed and its Default set.
    ''' </summary>
    Private Sub testDefaultValue()
        Dim InfoRows() As DataRow
        Dim infoRow As DataRow
        Dim query As String
        Dim defVal As String = Nothing

        Try
            If txtDefaultValue.Text.Length > 0 Then
                If Me.DataIsOK(txtDefaultValue.Text, mDataInfo) Then
                    defVal = txtDefaultValue.Text
                Else
                    Return
                End If
            End If

            query = "FieldName='" & mfieldName.Replace("'", "''") & "'"
            InfoRows = tblInfo.Select(query)

            If InfoRows.Length = 0 Then
                infoRow = tblInfo.NewRow
                infoRow("TableName") = mDataTable.TableName
                infoRow("FieldName") = mfieldName
                infoRow("UseInDisplay") = True
                infoRow("UseInSearch") = True
                tblInfo.Rows.Add(infoRow)
            Else
                infoRow = InfoRows(0)
            End If

            infoRow("Default") = defVal
            DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
            mustSave = True

        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.txtDefaultValue_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Only reachable while ckbEnable is checked, since ckbLock is disabled otherwise. Checked
    ''' stores LookupType 2 and unchecked stores 1.
    ''' </summary>
    Private Sub ckbLock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbLock.CheckedChanged
        Dim InfoRows() As DataRow
        Dim query As String
        Try
            If initial Then Return
            query = "FieldName='" & mfieldName.Replace("'", "''") & "'"
            InfoRows = tblInfo.Select(query)

            If ckbLock.Checked Then
                InfoRows(0)("LookupType") = 2
            Else
                InfoRows(0)("LookupType") = 1
            End If
            DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
            mustSave = True

        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm_.ckbLock_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Boolean accepts only "true" or "false" in any case. Text must fit a MaxLength above 0, so with a
    ''' MaxLength of 10 a 10-character value passes and 11 fails. Types not listed here always fail.
    ''' Every failure shows a message.
    ''' </summary>
    Private Function DataIsOK(ByVal DataText As String, ByVal FldInfo As DATA_FIELD_INFO) As Boolean
        ' Boolean, date and numeric values that fail their check fall out of the Select to the
        ' mismatch message. For a numeric field, "12a" fails IsNumeric and reaches that message.
        Select Case FldInfo.GenericDataType
            Case GEN_DATA_TYPE.DT_BOOLEAN
                Select Case LCase(DataText)
                    Case "true", "false"
                        Return True
                End Select
            Case GEN_DATA_TYPE.DT_DATE
                ' IsDate follows the current culture's date formats, so the accepted dates depend
                ' on regional settings.
                If IsDate(DataText) Then
                    Return True
                End If
            Case GEN_DATA_TYPE.DT_NUMERIC
                If IsNumeric(DataText) Then
                    Return True
                End If
            Case GEN_DATA_TYPE.DT_TEXT
                If FldInfo.MaxLength <= 0 OrElse DataText.Length <= FldInfo.MaxLength Then
                    Return True
                Else
                    HandleError(True, Nothing, "Data for '" & FldInfo.DisplayName & "' field is longer than the field definition!", "DBMS_DataPanelClass.DataIsOK")
                    Return False
                End If
        End Select
        HandleError(True, Nothing, "Data for '" & FldInfo.DisplayName & "' field does not match the data type of the field!", "DBMS_DataPanelClass.DataIsOK")
        Return False
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' InputBox returns "" for both Cancel and an empty entry, so both add nothing. Values
        ' already in the list are not checked, so entering one twice gives two rows.
        Dim answer As String = InputBox("Please enter LookUp value:", "Add LookUp")
        Try

            If answer <> "" AndAlso DataIsOK(answer, mDataInfo) Then
                addValueToLookUpTable(answer)
                setButtons()
                DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
                mustSave = True
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm_.btnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The row exists only in tblValues until saveProc writes it. The list is rebuilt after each
    ''' add, so an import rebuilds it once per value.
    ''' </summary>
    Private Sub addValueToLookUpTable(ByVal answer As String)
        Dim newRow As DataRow = tblValues.NewRow

        newRow("TableName") = mDataTable.TableName
        newRow("FieldName") = mfieldName
        newRow("Value") = answer
        tblValues.Rows.Add(newRow)
        getLookupValues(tblValues, lstLookupVals, mfieldName)
    End Sub

    ''' <summary>
    ''' Runs on a double-click in the list too. It acts only when exactly one item is selected, and
    ''' changes that item's DataRow in place.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLookupVals.DoubleClick, btnEdit.Click
        Dim answer As String

        Try
            If lstLookupVals.SelectedItems.Count <> 1 Then Return
            With CType(CType(lstLookupVals.SelectedItem, DBMS_LookupClass.listPair).Val, DataRow)
                answer = InputBox("Please enter LookUp value:", "Edit LookUp", CType(.Item("Value"), String))
                If answer <> "" AndAlso DataIsOK(answer, mDataInfo) Then
                    .Item("Value") = answer
                    getLookupValues(tblValues, lstLookupVals, mfieldName)
                    DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
                    mustSave = True
                End If
            End With

        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.btnEdit_Click")
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim removed As Boolean = False

        Try
            For Each PList As DBMS_LookupClass.listPair In lstLookupVals.SelectedItems
                ' Delete marks saved rows as Deleted for the adapter to remove, and drops rows
                ' added since the last save at once. The list items are replaced only after the
                ' loop, by getLookupValues.
                CType(PList.Val, DataRow).Delete()
                removed = True
            Next
            If removed Then
                getLookupValues(tblValues, lstLookupVals, mfieldName)
                setButtons()
                DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
                mustSave = True
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.btnRemove_Click")
        End Try
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        Dim removed As Boolean = False
        Try
            ' Only the current field's values are in the list, so other fields' lookup values are
            ' kept.
            For Each Plist As DBMS_LookupClass.listPair In lstLookupVals.Items
                CType(Plist.Val, Data.DataRow).Delete()
                removed = True
            Next
            If removed Then
                getLookupValues(tblValues, lstLookupVals, mfieldName)
                setButtons()
                DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
                mustSave = True
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.btnRemoveAll_Click")
        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim LookUpImportForm As New DBMS_LookupClass.LookUpImportForm()
        LookUpImportForm.TopMost = True
        LookUpImportForm.StartPosition = FormStartPosition.CenterParent
        If LookUpImportForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' importType 1 takes values from the current field's data, 2 from a field in another
            ' database file. Any other value does nothing.
            If LookUpImportForm.importType = 1 Then
                importCurrentFieldValues()
            ElseIf LookUpImportForm.importType = 2 Then
                importFromAnotherDB()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edit and Remove are switched on only by the list's selection handler. Here they are switched
    ''' off when the list is empty, and Remove All follows whether there are items.
    ''' </summary>
    Private Sub setButtons()
        If lstLookupVals.Items.Count > 0 Then
            btnRemoveAll.Enabled = True
        Else
            btnEdit.Enabled = False
            btnRemove.Enabled = False
            btnRemoveAll.Enabled = False
        End If
    End Sub

    Private Sub lstLookupVals_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLookupVals.SelectedIndexChanged
        btnEdit.Enabled = True
        btnRemove.Enabled = True
    End Sub

    ''' <summary>
    ''' Asks in turn for an Access file, a table (listed without Attr_Map, Attr_Map4 and View_Map)
    ''' and a column. It then adds that column's distinct values that pass DataIsOK. For "Red",
    ''' "Blue", "Red" and a null, it adds "Blue" and "Red".
    ''' </summary>
    Private Sub importFromAnotherDB()
        Dim fDialog As New OpenFileDialog()
        fDialog.Filter = "Access Data File (*.mdb)|*.mdb|Access 2007 File (*.accdb)|*.accdb"
        fDialog.FilterIndex = 0
        If fDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim tempDB As New Database
            If tempDB.OpenDatabase(fDialog.FileName) Then
                Dim ListForm As New DBMS_ListForm
                Dim tableString As String
                Dim table As DataTable
                Dim col As DataColumn
                ListForm.StartPosition = FormStartPosition.CenterParent
                ListForm.Text = "Import from Table"
                ListForm.lblHeader.Text = "Please select the Table you wish to Import from:"
                ListForm.ListBox1.Items.Clear()
                For Each tableString In tempDB.TableList
                    If tableString <> "Attr_Map" AndAlso tableString <> "Attr_Map4" AndAlso tableString <> "View_Map" Then
                        ListForm.ListBox1.Items.Add(tableString)
                    End If
                Next
                If ListForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    table = tempDB.OpenTable(ListForm.ListBox1.Items(ListForm.ListBox1.SelectedIndex), False, False)

                    If table IsNot Nothing Then
                        ListForm = New DBMS_ListForm
                        ListForm.StartPosition = FormStartPosition.CenterParent
                        ListForm.Text = "Import from Field"
                        ListForm.lblHeader.Text = "Please select the Field you wish to Import from:"
                        ListForm.ListBox1.Items.Clear()
                        For Each col In table.Columns
                            ListForm.ListBox1.Items.Add(col.ColumnName)
                        Next
                        If ListForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            Dim view As New DataView(table)
                            Dim colName As String = ListForm.ListBox1.Items(ListForm.ListBox1.SelectedIndex)
                            ' Brackets let column names containing spaces work in the sort
                            ' expression.
                            view.Sort = "[" & colName & "]"
                            ' ToTable with True keeps one row per distinct value, and the result
                            ' has only the chosen column, so row(0) below is that column.
                            Dim dTable As DataTable = view.ToTable(True, {colName})

                            Dim changed As Boolean = False
                            For Each row As DataRow In dTable.Rows
                                If row(colName) IsNot DBNull.Value AndAlso DataIsOK(CType(row(0), String), mDataInfo) Then
                                    Call addValueToLookUpTable(CType(row(0), String))
                                    changed = True
                                End If
                            Next
                            ' Once Sorted is True the list box sorts its items, including in later
                            ' rebuilds by getLookupValues.
                            lstLookupVals.Sorted = True
                            If changed Then
                                Call DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
                                mustSave = True
                            End If
                        End If
                    End If
                End If
            Else
                MsgBox("Open Import Database failed!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the distinct values of the current field from mDataTable.DefaultView, so only rows
    ''' passing the view's current filter are used. Each non-null value that passes DataIsOK is
    ''' added as text, after the values already listed.
    ''' </summary>
    Private Sub importCurrentFieldValues()
        Dim changed As Boolean = False
        Dim dTable As DataTable
        Dim tableName As String = mDataTable.TableName
        Dim tInfo As DATA_TABLE_INFO = mDataTable.ExtendedProperties("TableInfo")
        Try
            lstLookupVals.Sorted = False
            dTable = mDataTable.DefaultView.ToTable(True, mfieldName)
            For Each Row As DataRow In dTable.Rows
                If Row(mfieldName) IsNot DBNull.Value Then
                    If DataIsOK(CType(Row(mfieldName), String), mDataInfo) Then
                        ' Row(0) is the same column as Row(mfieldName), because the distinct table
                        ' has only that column.
                        addValueToLookUpTable(CType(Row(0), String))
                        changed = True
                    End If
                End If
            Next
            lstLookupVals.Sorted = True
            If changed Then
                DBMS_Main.LookUpOBJ.EditedFieldNameList(mfieldName)
                mustSave = True
            End If
        Catch ex As Exception
            Call HandleError(True, ex, "", "DBMS_LookUpForm.getLookupValuesTable")
        End Try
    End Sub

End Class
