' Reads and writes the per-table field settings kept in a companion ".lkp5" file next to the
' table's data file, and applies them to the DATA_FIELD_INFO object stored on each column of the
' table. The Table setter works out that file's path and clears two cached tables. GetLookups and
' SetLookUpInfo copy FieldSettings rows into each column's field info and fill lookup combo boxes
' from LookupValues rows. ChangeLookups, SaveFieldDisplaySettings and ChangeRefinedSearchFields
' show a dialog or write changes back, then reset the caches so they are reread. Every public
' routine first calls hasLookUpFile, which may create the file, and errors go to
' Module1.HandleError rather than being thrown.
Imports System.data
Imports DBMS5.DBMS_DataClass
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.windows.forms


Public Class DBMS_LookupClass

    ''' <summary>
    ''' Table whose columns carry the "FieldInfo" objects this class reads and updates; assigned
    ''' only through the Table property.
    ''' </summary>
    Private mDataTable As DataTable
    ''' <summary>
    ''' Distinct field names collected by EditedFieldNameList; Nothing until the first call, and set
    ''' to a zero-length array after ChangeLookups reloads them.
    ''' </summary>
    Private mEditedFieldNames() As String
    ''' <summary>
    ''' Full path of the lookup file, derived from the table's data file by swapping the extension,
    ''' e.g. D:\data\parts.dat becomes D:\data\parts.lkp5.
    ''' </summary>
    Private mLookupFile As String
    ''' <summary>
    ''' Read-only cache of this table's FieldSettings rows, loaded on first use by fillLookupInfo
    ''' and set back to Nothing whenever it may be stale.
    ''' </summary>
    Private mtblLookUpInfo As DataTable
    ''' <summary>
    ''' Cache of this table's LookupValues rows sorted by Value, loaded on first use by
    ''' fillLookupValues and shared by every field's combo.
    ''' </summary>
    Private mtblLookUpValues As DataTable

    ''' <summary>
    ''' Raised after lookup settings or the refined search order have been reloaded, passing the
    ''' table so listeners can refresh from its field info.
    ''' </summary>
    Public Event LookUpsChanged(ByVal obj As Object, ByVal datatable As DataTable)

    ''' <summary>
    ''' Two-choice import dialog: after ShowDialog the caller reads DialogResult and importType, and
    ''' because the buttons only hide the form, the caller still owns it and must dispose it.
    ''' </summary>
    Public Class LookUpImportForm
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' 1 means import from the current field and 2 from an external table; it starts at 1 to
        ''' match RadioButton1 being checked by default.
        ''' </summary>
        Public importType As Integer = 1

        Friend WithEvents Button1 As System.Windows.Forms.Button
        Friend WithEvents Button2 As System.Windows.Forms.Button
        Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
        Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

        End Sub

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub
        Private Sub InitializeComponent()
            Me.Button1 = New System.Windows.Forms.Button
            Me.Button2 = New System.Windows.Forms.Button
            Me.RadioButton1 = New System.Windows.Forms.RadioButton
            Me.RadioButton2 = New System.Windows.Forms.RadioButton
            Me.SuspendLayout()
            '
            'Button1
            '
            Me.Button1.Location = New System.Drawing.Point(39, 115)
            Me.Button1.Name = "Button1"
            Me.Button1.Size = New System.Drawing.Size(94, 29)
            Me.Button1.TabIndex = 0
            Me.Button1.Text = "Import"
            Me.Button1.UseVisualStyleBackColor = True
            '
            'Button2
            '
            Me.Button2.Location = New System.Drawing.Point(160, 115)
            Me.Button2.Name = "Button2"
            Me.Button2.Size = New System.Drawing.Size(94, 29)
            Me.Button2.TabIndex = 1
            Me.Button2.Text = "Cancel"
            Me.Button2.UseVisualStyleBackColor = True
            '
            'RadioButton1
            '
            Me.RadioButton1.AutoSize = True
            Me.RadioButton1.Checked = True
            Me.RadioButton1.Location = New System.Drawing.Point(33, 40)
            Me.RadioButton1.Name = "RadioButton1"
            Me.RadioButton1.Size = New System.Drawing.Size(169, 17)
            Me.RadioButton1.TabIndex = 2
            Me.RadioButton1.TabStop = True
            Me.RadioButton1.Text = "Import values from current field"
            Me.RadioButton1.UseVisualStyleBackColor = True
            '
            'RadioButton2
            '
            Me.RadioButton2.AutoSize = True
            Me.RadioButton2.Location = New System.Drawing.Point(33, 65)
            Me.RadioButton2.Name = "RadioButton2"
            Me.RadioButton2.Size = New System.Drawing.Size(192, 17)
            Me.RadioButton2.TabIndex = 3
            Me.RadioButton2.Text = "Import values from an external table"
            Me.RadioButton2.UseVisualStyleBackColor = True
            '
            'DBMS_LookUpImportForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(292, 160)
            Me.Controls.Add(Me.RadioButton2)
            Me.Controls.Add(Me.RadioButton1)
            Me.Controls.Add(Me.Button2)
            Me.Controls.Add(Me.Button1)
            Me.Name = "DBMS_LookUpImportForm"
            Me.Text = " Import LookUps"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub


        ''' <summary>
        ''' Copies the main form's icon and the shared background colour so the dialog matches the
        ''' rest of the program.
        ''' </summary>
        Private Sub DBMS_LookUpImportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


            Me.Icon = Module1.frmMain.Icon
            Me.BackColor = Module1.FormBackgroundColor
        End Sub

        ''' <summary>
        ''' Setting DialogResult before hiding lets ShowDialog return OK to the caller while the
        ''' form object and its importType stay readable.
        ''' </summary>
        Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
            Me.DialogResult = DialogResult.OK
            Me.Hide()

        End Sub

        Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
        End Sub

        ''' <summary>
        ''' Maps the first option to import type 1; the second option's handler below maps to 2.
        ''' </summary>
        Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
            Me.importType = 1

        End Sub

        Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
            Me.importType = 2
        End Sub
    End Class
    '********************************
    Public Sub New(ByVal passedTable As DataTable)

        ' Goes through the Table setter so the lookup file path is worked out as soon as the
        ' object is built.
        Me.Table = passedTable
    End Sub

    '********************************
    Public WriteOnly Property Table() As DataTable
        Set(ByVal Value As DataTable)
            ' A Nothing value is ignored, leaving the previous table, path and caches in place.
            If Not Value Is Nothing Then
                ' Assigning the same table again keeps the caches, so nothing is reread.
                If Me.mDataTable IsNot Value Then
                    Me.mDataTable = Value
                    Me.mLookupFile = CType(Me.mDataTable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO).DataFile
                    ' Keeps the folder and base name and swaps the extension, e.g.
                    ' C:\db\orders.mdb gives C:\db\orders.lkp5.
                    Me.mLookupFile = System.IO.Path.GetDirectoryName(Me.mLookupFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(Me.mLookupFile) & ".lkp5"
                    ' Both caches belong to the old file, so they are cleared to force a reload
                    ' from the new one.
                    Me.mtblLookUpInfo = Nothing
                    Me.mtblLookUpValues = Nothing
                End If
            End If
        End Set
    End Property
    '********************************
    Public Class listPair

        Private listName As String
        Private listDataRow As Object

        ''' <summary>
        ''' Pairs a display name with any value; ToString returns the name, so a list control shows
        ''' the name while Val returns the stored object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal Val As Object)
            Me.listName = Name
            Me.listDataRow = Val
        End Sub

        Public ReadOnly Property Val() As Object
            Get
                Return Me.listDataRow
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Me.listName
        End Function
    End Class

    '********************************
    Public Sub GetLookups()
        ' Loads settings and combos for every column, but only when the lookup file exists or can
        ' be created.
        If (hasLookUpFile()) Then
            SetLookUpInfo(Me.mDataTable)
        End If
    End Sub
    ''' <summary>
    ''' Shows the lookup editing dialog and then reloads only the fields recorded by
    ''' EditedFieldNameList; fieldName, when given, is passed on to the dialog.
    ''' </summary>
    Public Sub ChangeLookups(Optional ByVal fieldName As String = Nothing)
        Try

            If (hasLookUpFile()) Then
                Dim fmDBMSLookUPs As New DBMS_LookUPform
                fmDBMSLookUPs.Table = Me.mDataTable

                If (Not (fieldName Is Nothing)) Then fmDBMSLookUPs.FieldName = fieldName
                fmDBMSLookUPs.StartPosition = FormStartPosition.CenterParent
                ' Reloading happens only when the dialog returns Yes and EditedFieldNameList has
                ' been called at least once.
                If (fmDBMSLookUPs.ShowDialog(frmMain) = DialogResult.Yes AndAlso Not Me.mEditedFieldNames Is Nothing) Then
                    ' The values cache is dropped on every Yes, even if no field names were
                    ' recorded.
                    Me.mtblLookUpValues = Nothing
                    If (Me.mEditedFieldNames.Length > 0) Then
                        'reload the values for just the fields that change
                        Me.mtblLookUpInfo = Nothing
                        Me.mtblLookUpValues = Nothing


                        Dim i As Integer
                        For i = 0 To Me.mEditedFieldNames.Length - 1

                            ' Each edited field is reloaded on its own; the name filter in
                            ' SetLookUpInfo leaves the other columns' combos unchanged.
                            Me.SetLookUpInfo(Me.mDataTable, Me.mEditedFieldNames(i))
                        Next
                        ' This leaves a zero-length array rather than Nothing, so the next
                        ' EditedFieldNameList call takes its append branch: UBound is -1, j
                        ' becomes 0, and the array grows to one slot.
                        ReDim Me.mEditedFieldNames(-1)
                        ' Raised only when at least one field was reloaded.
                        RaiseEvent LookUpsChanged(Me, Me.mDataTable)
                    End If

                End If
                fmDBMSLookUPs.Dispose()
            End If
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass.ChangeLookups")
        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds each column's display name and its display and search flags from the saved
    ''' FieldSettings rows.
    ''' </summary>
    Public Sub GetFieldDisplaySettings()
        Try
            If (hasLookUpFile()) Then


                Dim lookUpTable As DataTable

                ' Opened read-only; if the file cannot be opened this is Nothing, the first Select
                ' raises an exception, and the Catch reports it.
                lookUpTable = getLookupInfoTable(False)


                Dim dataCol As DataColumn
                Dim fldInfo As DATA_FIELD_INFO

                For Each dataCol In Me.mDataTable.Columns
                    fldInfo = CType(dataCol.ExtendedProperties("FieldInfo"), DATA_FIELD_INFO)
                    ' Resetting to the column name first means a missing row, a null value or an
                    ' empty DisplayName all end up showing the plain field name.
                    fldInfo.DisplayName = fldInfo.Name

                    ' Single quotes are doubled for the filter expression, e.g. Cust's becomes
                    ' FieldName='Cust''s'.
                    Dim filterString As String = "FieldName='" & dataCol.ColumnName.Replace("'", "''") & "'"
                    Dim rws() As DataRow = lookUpTable.Select(filterString)
                    If (rws.Length > 0) Then
                        ' A null flag leaves the current setting unchanged instead of forcing it
                        ' to False.
                        If (Not rws(0)("UseInDisplay") Is System.DBNull.Value) Then
                            fldInfo.UseInMainDisplay = CBool(rws(0)("UseInDisplay"))
                        End If
                        If (Not rws(0)("UseInSearch") Is System.DBNull.Value) Then
                            fldInfo.UseInQuery = CBool(rws(0)("UseInSearch"))
                        End If
                        If (Not rws(0)("DisplayName") Is System.DBNull.Value) Then
                            If (rws(0)("DisplayName") <> "") Then fldInfo.DisplayName = CStr(rws(0)("DisplayName"))
                        End If
                    End If
                Next

            End If
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass.GetFieldDisplaySettings")
        End Try
    End Sub
    ''' <summary>
    ''' Writes each column's display name and its display and search flags back to FieldSettings,
    ''' adding rows for columns that have none yet.
    ''' </summary>
    Public Sub SaveFieldDisplaySettings()
        Try
            If (hasLookUpFile()) Then

                ' Opened editable because rows are changed and sent back through the table's data
                ' adapter.
                Dim lookUpTable As DataTable = getLookupInfoTable(True)
                Dim tableInfo As DATA_TABLE_INFO = CType(lookUpTable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
                ' Stops before any row is touched when the file cannot be edited.
                If (Not tableInfo.Editable) Then
                    Module1.HandleError(True, Nothing, "Cannot edit Field Settings", "DBMS_LookUpClass.SaveFieldDisplaySettings")
                    Return
                End If
                Dim dataCol As DataColumn
                Dim fldInfo As DATA_FIELD_INFO
                Dim rws() As DataRow
                Dim dr As DataRow
                For Each dataCol In Me.mDataTable.Columns
                    fldInfo = CType(dataCol.ExtendedProperties("FieldInfo"), DATA_FIELD_INFO)
                    Dim filterString As String = "FieldName='" & dataCol.ColumnName.Replace("'", "''") & "'"
                    rws = lookUpTable.Select(filterString)
                    If (rws.Length > 0) Then
                        dr = rws(0)
                    Else

                        ' New rows get the table and field names and True flags; the flags are
                        ' overwritten from the field info just below.
                        dr = lookUpTable.NewRow
                        dr("TableName") = Me.mDataTable.TableName
                        dr("FieldName") = dataCol.ColumnName
                        dr("UseInDisplay") = True
                        dr("UseInSearch") = True
                        lookUpTable.Rows.Add(dr)
                    End If
                    dr("DisplayName") = fldInfo.DisplayName
                    dr("UseInDisplay") = fldInfo.UseInMainDisplay
                    dr("UseInSearch") = fldInfo.UseInQuery

                Next
                ' The adapter sends the added and changed rows to the lookup file in one call.
                If (Not tableInfo.DataAdapter Is Nothing) Then
                    tableInfo.DataAdapter.Update(lookUpTable)
                Else
                    Module1.HandleError(True, Nothing, "Cannot edit Field Settings", "DBMS_LookUpClass.SaveFieldDisplaySettings")
                End If
            End If
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass.SaveFieldDisplaySettings")
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user choose and order the refined search fields, then stores each column's position
    ''' as RefinedSearchIndex, where 0 means not used.
    ''' </summary>
    Public Sub ChangeRefinedSearchFields()
        Try
            If (hasLookUpFile()) Then
                Dim fmPick As New DBMS_ImportExportForm
                fmPick.Text = "Set Refined Search Fields"
                fmPick.lblHeader.Text = "Select the fields you wish to use for refined searches, in the order you wish to refine the seach.  To select a field, simply drag and drop it into the selected listbox."
                fmPick.Tag = "AdvancedSearch"
                fmPick.lstALL.Items.Clear()
                fmPick.lstSelected.Items.Clear()

                ' VB gives this array Count+1 slots (0 to Count), so saved indexes 1 to Count fit
                ' directly, e.g. with 4 columns an index of 3 goes into fields(3) and slot 0 stays
                ' empty.
                Dim fields(Me.mDataTable.Columns.Count) As String
                Dim fldInfo As DATA_FIELD_INFO
                Dim dataCol As DataColumn
                For Each dataCol In Me.mDataTable.Columns
                    fldInfo = CType(dataCol.ExtendedProperties("FieldInfo"), DATA_FIELD_INFO)
                    If (fldInfo.RefinedSearchIndex > 0) Then
                        fields(fldInfo.RefinedSearchIndex) = dataCol.ColumnName
                    Else
                        fmPick.lstALL.Items.Add(dataCol.ColumnName)
                    End If
                Next
                ' Walking the array in index order fills the selected list in saved order; empty
                ' slots hold Nothing, which VB treats as equal to "", so they are skipped.
                For Each str As String In fields
                    If (str <> "") Then fmPick.lstSelected.Items.Add(str)
                Next


                If (fmPick.ShowDialog(frmMain) = DialogResult.OK) Then
                    ' Nothing is written unless the user changed the selection.
                    If (fmPick.SelectedItemsChanged) Then
                        Dim lookUpTable As DataTable = getLookupInfoTable(True)
                        Dim tableInfo As DATA_TABLE_INFO = CType(lookUpTable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
                        If (Not tableInfo.Editable) Then
                            Module1.HandleError(True, Nothing, "The Lookup file is not editable.  The file may be readonly.", "DBMS_LookUpClass.ChangeRefinedSearchFields")
                            Return
                        End If
                        ' Every index is cleared first so fields removed from the selection end up
                        ' at 0.
                        For Each dataCol In Me.mDataTable.Columns
                            fldInfo = CType(dataCol.ExtendedProperties("FieldInfo"), DATA_FIELD_INFO)
                            fldInfo.RefinedSearchIndex = 0
                        Next

                        Dim i As Integer
                        ' A list position gives a one-based index, e.g. the third selected field
                        ' gets RefinedSearchIndex 3.
                        For i = 0 To fmPick.lstSelected.Items.Count - 1
                            fldInfo = CType(Me.mDataTable.Columns(fmPick.lstSelected.Items.Item(i).ToString()).ExtendedProperties("FieldInfo"), DATA_FIELD_INFO)
                            fldInfo.RefinedSearchIndex = i + 1
                        Next
                        For Each dataCol In Me.mDataTable.Columns
                            fldInfo = CType(dataCol.ExtendedProperties("FieldInfo"), DATA_FIELD_INFO)
                            Dim filterString As String = "FieldName='" & dataCol.ColumnName.Replace("'", "''") & "'"
                            Dim rws() As DataRow = lookUpTable.Select(filterString)
                            ' New rows are added only for fields that are now selected; existing
                            ' rows are always updated, including back to 0.
                            If (rws.Length = 0) Then
                                If (fldInfo.RefinedSearchIndex > 0) Then
                                    Dim dr As DataRow
                                    dr = lookUpTable.NewRow
                                    dr("TableName") = Me.mDataTable.TableName
                                    dr("FieldName") = fldInfo.Name
                                    dr("RefinedSearchIndex") = fldInfo.RefinedSearchIndex
                                    dr("UseInDisplay") = True
                                    dr("UseInSearch") = True
                                    lookUpTable.Rows.Add(dr)
                                End If
                            Else
                                rws(0)("RefinedSearchIndex") = fldInfo.RefinedSearchIndex
                            End If
                        Next
                        ' Editable was already checked above with an early return, so this branch
                        ' always runs here.
                        If (tableInfo.Editable) Then
                            tableInfo.DataAdapter.Update(lookUpTable)
                            ' AcceptChanges marks the saved rows unchanged, and clearing the cache
                            ' makes the next fillLookupInfo read the new indexes.
                            lookUpTable.AcceptChanges()
                            Me.mtblLookUpInfo = Nothing
                        End If
                        RaiseEvent LookUpsChanged(Me, Me.mDataTable)
                    End If
                End If
                fmPick.Dispose()
            End If
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass.ChangeRefinedSearchFields")
        End Try
    End Sub

    ''' <summary>
    ''' Opens this table's FieldSettings rows from the lookup file with a fresh Database object;
    ''' returns Nothing when the file is missing, cannot be opened or an error occurs.
    ''' </summary>
    Private Function getLookupInfoTable(ByVal Editable As Boolean) As DataTable
        Dim tblConnString As String = "SELECT * FROM FieldSettings Where TableName = '" & Me.mDataTable.TableName.Replace("'", "''") & "'"
        Dim db As DBMS_DataClass.Database
        Try
            If (IO.File.Exists(Me.mLookupFile)) Then
                db = New Database
                If (db.OpenDatabase(Me.mLookupFile)) Then
                    Return db.OpenTable(tblConnString, "FieldSettings", Editable, False)
                End If
            End If
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass.getLookupInfoTable")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Adds a field name to the edited list unless it is already present, e.g. adding "Name",
    ''' "City" and then "Name" again gives {"Name","City"}.
    ''' </summary>
    Public Sub EditedFieldNameList(ByVal fieldName As String)
        Try
            If (Me.mEditedFieldNames Is Nothing) Then
                ReDim Me.mEditedFieldNames(0)
                mEditedFieldNames(0) = fieldName
            Else
                Dim i As Integer
                For i = 0 To Me.mEditedFieldNames.Length - 1
                    If (Me.mEditedFieldNames(i) = fieldName) Then
                        Exit Sub
                    End If

                Next

                ' The array grows by one slot, e.g. with two names UBound is 1, so j is 2 and the
                ' new name goes in the third slot.
                Dim j As Integer = UBound(Me.mEditedFieldNames) + 1
                ReDim Preserve Me.mEditedFieldNames(j)
                Me.mEditedFieldNames(j) = fieldName
            End If
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass.EditedFieldNameList")
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether the lookup file exists, first trying to create it through
    ''' DBMS_Data.CreateNewLookupFile when it does not; after a caught exception the function
    ''' returns its default, False.
    ''' </summary>
    Private Function hasLookUpFile() As Boolean
        Try
            If (IO.File.Exists(Me.mLookupFile)) Then
                Return True
            Else
                DBMS_Data.CreateNewLookupFile(Me.mDataTable)
                If (IO.File.Exists(Me.mLookupFile)) Then
                    Return True
                Else
                    Return False
                End If

            End If

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass_.hasLookUpFile")
        End Try
    End Function
    ''' <summary>
    ''' Applies lookup settings to one column, or to all columns when fieldName is Nothing, building
    ''' or refreshing a combo for each field that has lookups.
    ''' </summary>
    Private Sub SetLookUpInfo(ByVal thisDT As DataTable, Optional ByVal fieldName As String = Nothing)
        Dim tableInfo As DATA_TABLE_INFO = CType(thisDT.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
        Dim dataCol As DataColumn

        Dim theCombo As ComboBox
        Dim fldInfo As DATA_FIELD_INFO
        Try


            For Each dataCol In thisDT.Columns
                ' Or does not short-circuit, so both tests run; Nothing matches every column.
                If (dataCol.ColumnName = fieldName Or fieldName Is Nothing) Then

                    fldInfo = CType(dataCol.ExtendedProperties("FieldInfo"), DATA_FIELD_INFO)
                    ' A GenericDataType of 0 means it has not been set yet, so it is computed once
                    ' from the column's .NET type.
                    If (fldInfo.GenericDataType = 0) Then fldInfo.GenericDataType = GetGenericDataType(dataCol.DataType)

                    If (fldInfo.GenericDataType <> GEN_DATA_TYPE.DT_NO_SEARCH_OR_ENTRY) Then


                        ' Must run before the HasLookUps test, because fillLookupInfo resets and
                        ' then sets that flag.
                        fillLookupInfo(thisDT, fldInfo)
                        If (fldInfo.HasLookUps) Then
                            ' An existing combo is reused and cleared, so controls that already
                            ' hold it see the new items.
                            If (fldInfo.LookUpCombo Is Nothing) Then
                                theCombo = New ComboBox
                            Else
                                theCombo = fldInfo.LookUpCombo
                                theCombo.Items.Clear()
                            End If
                            With theCombo
                                ' When locked, the DropDownList style allows only values from the
                                ' list; otherwise free text can also be typed.
                                If (fldInfo.LockedToLookUp) Then
                                    .DropDownStyle = ComboBoxStyle.DropDownList
                                Else
                                    .DropDownStyle = ComboBoxStyle.DropDown
                                End If
                                .DrawMode = Windows.Forms.DrawMode.Normal
                            End With

                            fldInfo.LookUpCombo = fillLookupValues(theCombo, fldInfo.Name)
                            ' EditCombo is reset to Nothing each time the lookup combo is rebuilt.
                            fldInfo.EditCombo = Nothing
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass_.SetLookUpInfo")
        End Try
        ' Set after the Try, so the flag is set even when an error was reported.
        tableInfo.LookupsHaveBeenSet = True
    End Sub

    ''' <summary>
    ''' Adds the field's lookup values to the combo, loading all values for the table once and
    ''' filtering per field; the same combo is returned even after an error.
    ''' </summary>
    Private Function fillLookupValues(ByVal comboToFill As ComboBox, ByVal fieldName As String) As ComboBox
        Try

            If (mtblLookUpValues Is Nothing) Then
                ' Rows come back sorted by Value, so each combo lists its values in that order.
                Dim tblConnString As String = "SELECT * FROM LookupValues Where TableName = '" & Me.mDataTable.TableName.Replace("'", "''") & "' ORDER BY [Value]"
                Dim db As dbms_dataclass.Database
                If (IO.File.Exists(Me.mLookupFile)) Then
                    db = New dbms_dataclass.Database
                    If (db.OpenDatabase(mLookupFile)) Then
                        mtblLookUpValues = db.OpenTable(tblConnString, "LookupValues", False, False)
                    End If
                End If
            End If
            If (Not mtblLookUpValues Is Nothing) Then
                Dim filterString As String = "FieldName = '" & fieldName.Replace("'", "''") & "'"
                Dim rws() As DataRow = mtblLookUpValues.Select(filterString)
                Dim dr As DataRow
                For Each dr In rws
                    comboToFill.Items.Add(dr("Value"))
                Next
            End If
            fillLookupValues = comboToFill
        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass_.fillLookupValues")
            fillLookupValues = comboToFill
        End Try
    End Function
    ''' <summary>
    ''' Copies the default value, lookup type and refined search index from the field's
    ''' FieldSettings rows into its field info.
    ''' </summary>
    Private Sub fillLookupInfo(ByVal thisDT As DataTable, ByVal fldInfo As DATA_FIELD_INFO)
        Dim filterString As String = "FieldName = '" & fldInfo.Name.Replace("'", "''") & "'"

        ' Reset first so a field with no settings row, or a file that cannot be read, ends up
        ' without lookups.
        fldInfo.HasLookUps = False
        Try

            If (IO.File.Exists(Me.mLookupFile)) Then
                If mtblLookUpInfo Is Nothing Then
                    mtblLookUpInfo = getLookupInfoTable(False)
                    If (mtblLookUpInfo Is Nothing) Then Return
                End If
                Dim rws() As DataRow = mtblLookUpInfo.Select(filterString)
                Dim dr As DataRow
                For Each dr In rws
                    ' A null Default leaves any existing DefaultValue unchanged.
                    If (dr("Default") IsNot System.DBNull.Value) Then
                        fldInfo.DefaultValue = CStr(dr("Default"))
                    End If
                    Dim i As Integer
                    If (dr("LookupType") IsNot System.DBNull.Value) Then
                        i = CInt(dr("LookupType"))
                    Else
                        i = 0
                    End If
                    ' LookupType 1 gives a list with free entry allowed, 2 gives a list the value
                    ' must come from, and any other value or null gives no lookups.
                    If (i = 1) Then
                        fldInfo.HasLookUps = True
                        fldInfo.LockedToLookUp = False
                    ElseIf (i = 2) Then
                        fldInfo.HasLookUps = True
                        fldInfo.LockedToLookUp = True
                    Else
                        fldInfo.HasLookUps = False
                        fldInfo.LockedToLookUp = False
                    End If

                    ' If several rows match, the last one read decides every setting.
                    If (dr("RefinedSearchIndex") IsNot System.DBNull.Value) Then
                        fldInfo.RefinedSearchIndex = CInt(dr("RefinedSearchIndex"))
                    Else
                        fldInfo.RefinedSearchIndex = 0
                    End If
                Next
            End If

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_LookUpClass_.fillLookupInfo")
        End Try
    End Sub
End Class
