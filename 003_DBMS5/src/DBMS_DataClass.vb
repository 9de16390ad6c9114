' Wraps a single OleDb connection to an Access data file and describes its tables and fields to
' the rest of the program. Database.OpenDatabase picks a provider from the file extension, opens
' the connection and caches the list of user tables. OpenTable fills a DataTable, looks for or
' creates a unique index so the table can be edited, and builds update commands. It attaches a
' DATA_TABLE_INFO under the key "TableInfo" and, when opened for viewing, a DATA_FIELD_INFO to
' each column under "FieldInfo". GetViewMap reads an optional View_Map table into a DATA_VIEW_MAP,
' and GridInfoClass keeps grid column widths in a TabularView table inside a separate settings
' file. OpenDatabase must succeed before OpenTable, TableExists, TableList, Close or GetDataReader
' are used, because those read the connection or table list it sets.
Imports System.Data.OleDb
Imports System.IO

Public Class DBMS_DataClass
    ''' <summary>
    ''' Coarse category of a field's type, used by ValueIsOK to choose a check;
    ''' GetGenericDataType(Type) returns DT_NO_SEARCH_OR_ENTRY (-1) for every type it does not list.
    ''' </summary>
    Public Enum GEN_DATA_TYPE
        DT_NO_SEARCH_OR_ENTRY = -1
        DT_NOT_SET = 0
        DT_TEXT = 1
        DT_NUMERIC = 2
        DT_DATE = 3
        DT_BOOLEAN = 4
    End Enum

    ''' <summary>
    ''' Describes which columns of a data table hold a file path and file name, as read from that
    ''' table's row in View_Map by GetViewMap.
    ''' </summary>
    Public Class DATA_VIEW_MAP
        ''' <summary>
        ''' True only when GetViewMap found a View_Map row for the table and every column it names
        ''' exists in the table.
        ''' </summary>
        Public HasViewMap As Boolean
        ''' <summary>
        ''' Set when the View_Map column ViewFldQty is "1"; the full path is then held in
        ''' FileNameField alone and PathField stays empty.
        ''' </summary>
        Public PathInSingleField As Boolean

        Public FileNameField As String
        ''' <summary>
        ''' Copied from the field's MaxLength, so it stays -1 when the schema gives no character
        ''' length.
        ''' </summary>
        Public FileNameFieldLength As Integer

        Public PathField As String
        Public PathFieldLength As Integer

        ''' <summary>
        ''' Filled from the Reserved1 column of View_Map unless that column holds "none" in any
        ''' letter case.
        ''' </summary>
        Public SheetField As String

        Public StripDriveLetter As Boolean
        ''' <summary>
        ''' Not set in the constructor, so it starts False by default and becomes True only when the
        ''' View_Map Backslash column is "1".
        ''' </summary>
        Public UseBackslash As Boolean
        Public PathAllCaps As Boolean

        Public Sub New()
            HasViewMap = False
            StripDriveLetter = False
            PathAllCaps = False
            FileNameField = ""
            PathField = ""
            SheetField = ""
            FileNameFieldLength = 0
            PathFieldLength = 0
        End Sub
    End Class    'DATA_VIEW_MAP

    '''<Summary>Stores information about a particular field.</Summary>
    Public Class DATA_FIELD_INFO
        ''' <summary>
        ''' Result of the most recent ValueIsOK call, read back through FalureCause.
        ''' </summary>
        Public Enum ValueFailure
            NoFailure
            IncorrectDataType
            ValueTooLong
        End Enum

        Private mGenericDataType As GEN_DATA_TYPE
        Private mValueFailure As ValueFailure


        Public Name As String
        Public DisplayName As String
        Public UseInQuery As Boolean     'Do you want to use this field in Queries?
        Public UseInMainDisplay As Boolean
        Public HasLookUps As Boolean
        Public DefaultValue As String
        Public LockedToLookUp As Boolean
        Public LookUpCombo As ComboBox
        Public EditCombo As ComboBox
        ''' <summary>
        ''' The constructor sets this to 1.
        ''' </summary>
        Public NumDisplayLines As Byte
        Public DataType As Type
        ''' <summary>
        ''' -1 means no length limit is known; OpenTable replaces it with the schema's
        ''' CHARACTER_MAXIMUM_LENGTH when that value is not null, and ValueIsOK enforces it only
        ''' when it is above zero.
        ''' </summary>
        Public MaxLength As Integer = -1
        Public HasDWGMap As Boolean
        ''' <summary>
        ''' Starts as a zero-length array rather than Nothing, so its length can be read before any
        ''' map is added.
        ''' </summary>
        Public AttrMapInfo() As DBMS_AttributeClass.DATA_ATTR_MAP
        Public HasIDWMap As Boolean
        ''' <summary>
        ''' -1 until GetGridInfoForThisTable copies in a saved width; SaveGridInfoForThisTable
        ''' stores only widths above 10.
        ''' </summary>
        Public GridColumnWidth As Integer
        Public ReportColumnWidth As Integer
        ''' <summary>
        ''' OpenTable sets this from the schema's IS_NULLABLE column when the column is found in the
        ''' schema.
        ''' </summary>
        Public IsNullable As Boolean
        Public RefinedSearchIndex As Integer
        ''' <summary>
        ''' OpenTable sets this only for the column it detected as the autonumber field.
        ''' </summary>
        Public IsReadOnly As Boolean

        Public Sub New()
            Name = ""
            DisplayName = ""
            UseInQuery = True
            UseInMainDisplay = True
            HasLookUps = False
            DefaultValue = ""
            LockedToLookUp = False
            LookUpCombo = Nothing
            EditCombo = Nothing
            NumDisplayLines = 1
            HasDWGMap = False
            HasIDWMap = False
            ' An upper bound of -1 gives an empty array with no elements.
            ReDim AttrMapInfo(-1)
            GenericDataType = GEN_DATA_TYPE.DT_NOT_SET
            GridColumnWidth = -1
        End Sub

        ''' <summary>
        ''' A ComboBox or ListBox shows an item's ToString, so a field object placed directly in one
        ''' shows its DisplayName.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return DisplayName
        End Function

        ''' <summary>
        ''' Reports why the last ValueIsOK call failed; it reads NoFailure before any call, since
        ''' that is the enum's zero value.
        ''' </summary>
        Public ReadOnly Property FalureCause() As ValueFailure
            Get
                Return mValueFailure
            End Get
        End Property

        Public Property GenericDataType() As GEN_DATA_TYPE
            Get
                ' The result is worked out from DataType on every read, so DataType must be set
                ' before this is read.
                Return GetGenericDataType(Me.DataType)
            End Get
            Set(ByVal Value As GEN_DATA_TYPE)
                mGenericDataType = Value
            End Set
        End Property

        ''' <summary>
        ''' Each branch returns True as soon as the value passes, so control reaches the end only
        ''' after a branch has recorded a failure, or when the type matched no Case (DT_NOT_SET or
        ''' DT_NO_SEARCH_OR_ENTRY), which returns True. For example, with MaxLength 10 a text value
        ''' of 11 characters sets ValueTooLong and returns False.
        ''' </summary>
        Public Function ValueIsOK(ByVal FieldValue As String, Optional ByVal DisplayError As Boolean = False) As Boolean
            Dim RetVal As Boolean = True
            Dim NewVal As Object

            ' Reset first so FalureCause describes only this call and not an earlier one.
            mValueFailure = ValueFailure.NoFailure

            Select Case GenericDataType
                Case GEN_DATA_TYPE.DT_DATE
                    ' IsDate parses using the current culture's date formats.
                    If IsDate(FieldValue) Then
                        Return True
                    Else
                        mValueFailure = ValueFailure.IncorrectDataType
                    End If

                Case GEN_DATA_TYPE.DT_BOOLEAN
                    ' Only the words true and false pass, in any letter case; "1", "0" or "yes"
                    ' are rejected.
                    Select Case FieldValue.ToLower
                        Case "true", "false"
                            Return True
                        Case Else
                            mValueFailure = ValueFailure.IncorrectDataType
                    End Select

                Case GEN_DATA_TYPE.DT_NUMERIC
                    ' IsNumeric is a loose first filter; TryParse for the column's exact .NET type
                    ' then enforces that type's range and form. For example, "300" passes
                    ' IsNumeric but fails Byte.TryParse, and "2.5" fails Integer.TryParse.
                    If IsNumeric(FieldValue) Then
                        Select Case DataType.ToString
                            Case "System.Int32"
                                RetVal = Integer.TryParse(FieldValue, NewVal)

                            Case "System.Byte"
                                RetVal = Byte.TryParse(FieldValue, NewVal)

                            Case "System.Int16"
                                RetVal = Int16.TryParse(FieldValue, NewVal)

                            Case "System.Single"
                                RetVal = Single.TryParse(FieldValue, NewVal)

                            Case "System.Decimal"
                                RetVal = Decimal.TryParse(FieldValue, NewVal)

                            Case "System.Double"
                                RetVal = Double.TryParse(FieldValue, NewVal)

                        End Select

                        If Not RetVal Then
                            mValueFailure = ValueFailure.IncorrectDataType
                        Else
                            Return True
                        End If
                    Else
                        mValueFailure = ValueFailure.IncorrectDataType
                    End If

                Case GEN_DATA_TYPE.DT_TEXT
                    ' A MaxLength of zero or less, including the -1 default, means the length is
                    ' not checked.
                    If MaxLength > 0 Then
                        ' Len counts characters and returns 0 for Nothing, so an empty value
                        ' always fits.
                        If Len(FieldValue) > MaxLength Then
                            mValueFailure = ValueFailure.ValueTooLong
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            ' Reached only after a branch recorded a failure or when the type matched no Case, in
            ' which case the failure is still NoFailure and True is returned.
            If mValueFailure <> ValueFailure.NoFailure Then
                ' The message is shown only when the caller asks for it; the failure is still kept
                ' for FalureCause either way.
                If DisplayError Then ShowError(mValueFailure)
                Return False
            Else
                Return True
            End If

        End Function

        ''' <summary>
        ''' Builds a message that names the field and passes it to HandleError; a NoFailure value
        ''' leaves the message empty.
        ''' </summary>
        Private Sub ShowError(ByVal err As ValueFailure)
            Dim ErrMsg As String = ""

            Select Case err
                Case ValueFailure.IncorrectDataType
                    ErrMsg = "Data was not the correct data type for the '" & Me.Name & "' field!"

                Case ValueFailure.ValueTooLong
                    ErrMsg = "Data was too long for the '" & Me.Name & "' field!"

            End Select

            HandleError(True, Nothing, ErrMsg, "DATA_FIELD_INFO.ShowError")
        End Sub
    End Class    'DATA_FIELD_INFO

    '''<Summary>Stores information about a particular table.</Summary>
    Public Class DATA_TABLE_INFO
        ''' <summary>
        ''' Per-table information that OpenTable attaches to each DataTable it returns, under the
        ''' ExtendedProperties key "TableInfo".
        ''' </summary>
        Private mDataAdapter As OleDbDataAdapter
        Private mIsPre2000 As Boolean = False

        ''' <summary>
        ''' True only when OpenTable managed to build update, insert and delete commands for the
        ''' table.
        ''' </summary>
        Public Editable As Boolean
        Public ViewMapInfo As DATA_VIEW_MAP
        Public DataFile As String
        Public DataBase As DBMS_DataClass.Database

        Public LookupsHaveBeenSet As Boolean = False
        Public AttrMapHasBeenSet As Boolean = False

        ''' <summary>
        ''' Set by OpenTable when its SQL text contains " Where " with exactly that case and
        ''' spacing.
        ''' </summary>
        Public IsFiltered As Boolean = False

        ''' <summary>
        ''' Empty when OpenTable found no autonumber column; when empty, the RowUpdated handler does
        ''' nothing.
        ''' </summary>
        Public AutoNumberField As String

        ''' <summary>
        ''' Name from the first unique index row found for the table, or the autonumber column when
        ''' no such index was found.
        ''' </summary>
        Public UniqueField As String

        Public Sub New()
            Editable = False
            mDataAdapter = Nothing
            ViewMapInfo = Nothing
            DataFile = ""
        End Sub

        ''' <summary>
        ''' Each assignment of a non-null adapter adds a RowUpdated handler, so assigning the same
        ''' adapter twice makes the handler run twice per row; a previously assigned adapter keeps
        ''' its handler.
        ''' </summary>
        Public Property DataAdapter() As OleDbDataAdapter
            Get
                Return mDataAdapter
            End Get
            Set(ByVal Value As OleDbDataAdapter)
                mDataAdapter = Value
                If Not (mDataAdapter Is Nothing) Then
                    AddHandler mDataAdapter.RowUpdated, AddressOf Me.DataAdapter_RowUpdated
                End If
            End Set
        End Property

        Public ReadOnly Property IsPre2000() As Boolean
            Get
                Return mIsPre2000
            End Get
        End Property

        Private Sub DataAdapter_RowUpdated(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)
            If e.StatementType = StatementType.Insert Then
                If AutoNumberField <> "" Then
                    Dim sSQL As String
                    Dim ID As Integer = 0
                    Dim cmd As OleDbCommand
                    ' ExecuteScalar needs an open connection, so it is reopened if it has been
                    ' closed.
                    If DataBase.Connection.State = ConnectionState.Closed Then DataBase.Connection.Open()
                    sSQL = "SELECT @@IDENTITY"
                    cmd = New OleDbCommand(sSQL, DataBase.Connection)
                    ID = CInt(cmd.ExecuteScalar)

                    ' A positive value is copied into the row; otherwise the row keeps its value
                    ' and IsPre2000 is set.
                    If ID > 0 Then
                        e.Row.Item(AutoNumberField) = ID
                    Else
                        mIsPre2000 = True
                    End If
                End If
            End If
        End Sub
    End Class    'DATA_TABLE_INFO

    ''' <summary>
    ''' Owns one OleDbConnection to one data file, plus the list of user tables read from its schema
    ''' when the file was opened.
    ''' </summary>
    Public Class Database

        ''' <summary>
        ''' Empty until OpenDatabase finds the file; OpenTable copies it into each table's
        ''' DATA_TABLE_INFO.
        ''' </summary>
        Private mDataFile As String = ""
        Private mConnection As OleDbConnection
        ''' <summary>
        ''' Snapshot of the user table list taken in OpenDatabase; TableExists and TableList read
        ''' only this copy, so a table created later, for example by CreateViewMapTable, is not
        ''' listed until the file is opened again.
        ''' </summary>
        Private mUserTables As DataTable
        ''' <summary>
        ''' When the file carries the read-only attribute, OpenTable turns every edit request into a
        ''' read-only open.
        ''' </summary>
        Private mDataFileIsReadonly As Boolean = False

        ReadOnly Property DataFile() As String
            Get
                Return mDataFile
            End Get
        End Property

        ''' <summary>
        ''' Returns True only when the file exists, the connection opens and the file has at least
        ''' one user table; on success the connection is left open for later calls.
        ''' </summary>
        Public Function OpenDatabase(ByVal FileName As String) As Boolean
            Try
                DebugOutput("in OpenDatabase: " & FileName)
                If File.Exists(FileName) Then

                    DebugOutput("OpenDatabase: File exists")
                    mDataFile = FileName

                    ' The attributes are a bit set, so And isolates the read-only bit from any
                    ' others that are set.
                    If (File.GetAttributes(mDataFile) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        mDataFileIsReadonly = True
                    End If

                    ' The extension is lowercased, so ".ACCDB" also gets the ACE 12.0 provider;
                    ' every other extension gets Jet 4.0.
                    If LCase(Path.GetExtension(FileName)) = ".accdb" Then
                        mConnection = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileName)
                    Else
                        mConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FileName)
                    End If

                    DebugOutput("OpenDatabase: mConnection = " & mConnection.ConnectionString)

                    ' An open failure is shown with MsgboxA and returns False, but mDataFile and
                    ' mConnection have already been set at that point.
                    Try
                        mConnection.Open()
                        DebugOutput("OpenDatabase: after mConnection.Open")

                    Catch ex As Exception
                        MsgboxA(ex.ToString)
                        Return False

                    End Try

                    ' The restriction array is catalog, schema, table name and table type; asking
                    ' for type "TABLE" leaves out system tables and views.
                    mUserTables = mConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

                    ' A file with no user tables counts as a failed open.
                    If mUserTables.Rows.Count = 0 Then Return False

                    ' gDB.CurDataBaseType is set with the same extension test used to choose the
                    ' provider.
                    gDB.CurDataBaseType = DB_TYPE.Access

                    If LCase(Path.GetExtension(FileName)) = ".accdb" Then
                        gDB.CurDataBaseType = DB_TYPE.Access2007
                    Else
                        gDB.CurDataBaseType = DB_TYPE.Access
                    End If

                    DebugOutput("OpenDatabase: gDB.CurDataBaseType = " & gDB.CurDataBaseType.ToString)

                    Return True
                Else
                    DebugOutput("OpenDatabase: " & FileName & " - does not exist!")
                    DebugOutput("OpenDatabase: " & FileName & " - returning False")
                    Return False
                End If

            Catch ex As Exception
                HandleError(True, ex, "", "OpenDatabase")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Needs mConnection to exist, so it can only be called once OpenDatabase has got as far as
        ''' building the connection.
        ''' </summary>
        Public Sub Close()
            If mConnection.State = ConnectionState.Open Then mConnection.Close()
        End Sub

        Public ReadOnly Property Connection() As OleDbConnection
            Get
                Return mConnection
            End Get
        End Property

        ''' <summary>
        ''' Returns the cached table names except View_Map, in schema order; for tables Parts,
        ''' View_Map and Vendors it returns {"Parts", "Vendors"}. It returns Nothing when the list
        ''' is empty or reading it throws.
        ''' </summary>
        Public ReadOnly Property TableList() As String()
            Get
                Dim FldList() As String = Nothing
                Try
                    If mUserTables.Rows.Count > 0 Then
                        Dim x As Integer = 0
                        Dim dr As DataRow

                        ' Starts from an empty array and grows it by one slot for each name kept.
                        ReDim FldList(-1)
                        For Each dr In mUserTables.Rows
                            If dr.Item("Table_Name") <> "View_Map" Then
                                ReDim Preserve FldList(x)
                                FldList(x) = CStr(dr.Item("Table_Name"))
                                x += 1
                            End If
                        Next

                    End If

                    Return FldList
                Catch ex As Exception
                    Return FldList
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Both sides are lowercased, so "parts" finds "Parts"; an empty name returns False without
        ''' searching.
        ''' </summary>
        Public Function TableExists(ByVal TableName As String) As Boolean
            If TableName = "" Then Return False

            If mUserTables.Rows.Count > 0 Then
                TableName = LCase(TableName)
                For Each dr As DataRow In mUserTables.Rows
                    If LCase(dr("Table_Name")) = TableName Then
                        Return True
                    End If
                Next
            End If

            Return False
        End Function

        ''' <summary>
        ''' Wraps the table name in brackets so names with spaces can be used, then defers to the
        ''' SQL overload with the same name as the table key.
        ''' </summary>
        Public Function OpenTable(ByVal TableName As String, ByVal ForEdit As Boolean, Optional ByVal ForViewing As Boolean = True) As DataTable
            Dim SQLString As String
            SQLString = "SELECT * From [" & TableName & "]"
            Return OpenTable(SQLString, TableName, ForEdit, ForViewing)
        End Function

        ''' <summary>
        ''' Steps run in this order: check the schema, find or create a unique index when editing,
        ''' fill the table, build update commands if editing is possible, then, when viewing, attach
        ''' field info, the view map and lookups. TableName drives the schema lookups and the
        ''' DataTable's name, while SQLString alone decides which rows are loaded.
        ''' </summary>
        Public Function OpenTable(ByVal SQLString As String, ByVal TableName As String, ByVal ForEdit As Boolean, Optional ByVal ForViewing As Boolean = True) As DataTable
            Dim da As New OleDbDataAdapter
            Dim drFld, dRow As DataRow
            Dim dRowArray() As DataRow
            Dim IsFiltered As Boolean = False
            Dim iCnt As Integer
            Dim tblIndexes As DataTable
            Dim dt As DataTable = Nothing
            Dim schemaTable As DataTable = Nothing
            Dim curTable As String
            Dim IsUniqueTable As Boolean = False
            Dim AutoNumberField As String = ""
            Dim UniqueFieldName As String = ""

            Try
                DebugOutput("in OpenTable")
                ' The test is case-sensitive and needs the spaces, so " WHERE " or "Where[" does
                ' not mark the table as filtered.
                If SQLString.Contains(" Where ") Then IsFiltered = True

                If mConnection.State <> ConnectionState.Open Then mConnection.Open()

                ' Column schema for TableName only; it is used later to find the autonumber column
                ' and each field's length and nullability.
                schemaTable = mConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, TableName, Nothing})

                ' A read-only file turns an edit request into a read-only open, so no index is
                ' created and no update commands are built.
                If ForEdit Then
                    If mDataFileIsReadonly Then
                        ForEdit = False
                    End If
                End If

                If ForEdit Then
                    ' Reads every index in the file and keeps the first unique one on this table;
                    ' for a unique index over several columns only the column of the row met first
                    ' is recorded.
                    tblIndexes = mConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, New Object() {Nothing, Nothing, Nothing, Nothing})

                    If tblIndexes.Rows.Count > 0 Then
                        For Each dRow In tblIndexes.Rows
                            If LCase(dRow.Item("TABLE_NAME")) = LCase(TableName) Then
                                If dRow("UNIQUE") = True Then
                                    UniqueFieldName = CStr(dRow("COLUMN_NAME"))
                                    IsUniqueTable = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    For Each drFld In schemaTable.Rows
                        ' The first column whose DATA_TYPE is 3 and COLUMN_FLAGS is 90 is taken as
                        ' the autonumber field.
                        If drFld.Item("DATA_TYPE") = 3 And drFld.Item("COLUMN_FLAGS") = 90 Then
                            AutoNumberField = CStr(drFld.Item("COLUMN_NAME"))
                            Exit For
                        End If
                    Next

                    ' Without a unique index, View_Map is given one on TableName automatically;
                    ' any other table is only offered a new FL_ID column, and only to an
                    ' administrator.
                    If Not IsUniqueTable Then
                        If TableName = "View_Map" Then
                            Try
                                curTable = "CREATE UNIQUE INDEX ID ON [" & TableName & "] (TableName)"
                                Dim cmdUnique As New OleDbCommand(curTable, mConnection)
                                cmdUnique.ExecuteNonQuery()
                                IsUniqueTable = True
                            Catch ex As Exception
                                HandleError(False, Nothing, "Could not create a unique index on '" & TableName & "'", "DBMS_DataClass.OpenTable")
                            End Try
                        Else
                            If gDB.IsAdmin Then
                                If MsgBox("You will need a unique index in order to be able to edit." & ControlChars.CrLf & _
                                    "Would you like to create one now?", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Need Unique Field") = MsgBoxResult.Yes Then
                                    Try
                                        Try
                                            ' Adds an identity column FL_ID that numbers existing
                                            ' rows from 1; AutoNumberField changes to FL_ID only
                                            ' if this command succeeds.
                                            curTable = "ALTER TABLE [" & TableName & "] ADD COLUMN FL_ID int IDENTITY(1,1) NOT NULL"
                                            Dim cmdUnique As New OleDbCommand(curTable, mConnection)
                                            cmdUnique.ExecuteNonQuery()
                                            AutoNumberField = "FL_ID"
                                        Catch ex As Exception
                                            HandleError(False, Nothing, "Could not create a unique autonumber field in '" & TableName & "'", "DBMS_DataClass.OpenTable")

                                            ' If the ALTER failed but an autonumber column was
                                            ' found earlier, any non-unique index named after that
                                            ' column is dropped and a unique index is built on the
                                            ' column instead.
                                            If AutoNumberField <> "" Then
                                                ' Quotes are doubled for the DataTable filter, and
                                                ' Like without wildcards matches the whole name.
                                                curTable = "TABLE_NAME Like '" & TableName.Replace("'", "''") & "' And COLUMN_NAME = '" & AutoNumberField.Replace("'", "''") & "'"
                                                dRowArray = tblIndexes.Select(curTable)
                                                If dRowArray.Length > 0 Then
                                                    For iCnt = 0 To dRowArray.Length - 1
                                                        If dRowArray(iCnt).Item("UNIQUE") = False Then
                                                            If LCase(dRowArray(iCnt).Item("INDEX_NAME")) = LCase(AutoNumberField) Then
                                                                Dim cmdDrop As New OleDbCommand("DROP INDEX [" & CStr(dRowArray(iCnt).Item("INDEX_NAME")) & "] ON [" & TableName & "]", mConnection)
                                                                cmdDrop.ExecuteNonQuery()
                                                                ' Deleting the row only marks it in the in-memory
                                                                ' index list so that list matches the dropped index;
                                                                ' nothing is written back.
                                                                dRowArray(iCnt).Delete()
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                                curTable = "CREATE UNIQUE INDEX [" & AutoNumberField & "] ON [" & TableName & "] ([" & AutoNumberField & "])"
                                                Dim cmdUnique As New OleDbCommand(curTable, mConnection)
                                                cmdUnique.ExecuteNonQuery()
                                                IsUniqueTable = True
                                            End If
                                        End Try

                                        ' Runs after either path; when the ALTER failed and no
                                        ' FL_ID column exists this command throws, the outer
                                        ' handler reports it, and IsUniqueTable keeps any True
                                        ' already set above.
                                        curTable = "CREATE UNIQUE INDEX FL_ID ON [" & TableName & "] (FL_ID)"
                                        Dim cmdUnique2 As New OleDbCommand(curTable, mConnection)
                                        cmdUnique2.ExecuteNonQuery()
                                        IsUniqueTable = True
                                    Catch ex As Exception
                                        HandleError(False, Nothing, "Could not create a unique autonumber field and index in '" & TableName & "'", "DBMS_DataClass.OpenTable")
                                    End Try
                                End If
                            Else
                                MsgBox("You will need a unique index in order to be able to edit!", MsgBoxStyle.SystemModal, "Need Unique Field")
                            End If
                        End If
                    End If
                End If

                ' The select command uses the shared connection, which is also what the command
                ' builder's commands and the RowUpdated handler use.
                da.SelectCommand = New OleDbCommand
                da.SelectCommand.CommandText = SQLString
                da.SelectCommand.Connection = mConnection

                DebugOutput("Opening Table: " & TableName & " - Before fill")
                dt = New DataTable(TableName)
                da.Fill(dt)

                DebugOutput("Opening Table: " & TableName & " - After fill")

                Dim DTinfo As New DATA_TABLE_INFO
                DTinfo.DataFile = mDataFile
                DTinfo.DataBase = Me
                DTinfo.AutoNumberField = AutoNumberField
                DTinfo.UniqueField = UniqueFieldName
                ' With no unique index name, the autonumber column stands in as the unique field.
                If DTinfo.UniqueField = "" Then DTinfo.UniqueField = AutoNumberField

                ' Commands are built only when editing was requested and a unique index is known.
                ' Brackets are set as quote marks so column and table names with spaces work. If
                ' the builder throws, the message is shown, Editable stays False and no adapter is
                ' stored.
                If ForEdit And IsUniqueTable Then
                    Dim ocb As OleDbCommandBuilder
                    Try
                        ocb = New OleDbCommandBuilder(da)
                        ocb.QuotePrefix = "["
                        ocb.QuoteSuffix = "]"
                        da.UpdateCommand = ocb.GetUpdateCommand
                        da.InsertCommand = ocb.GetInsertCommand
                        da.DeleteCommand = ocb.GetDeleteCommand
                        DTinfo.Editable = True
                        ' Assigning the adapter also hooks RowUpdated so new autonumber values
                        ' flow back into inserted rows.
                        DTinfo.DataAdapter = da

                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If

                ' Only a viewing open attaches FieldInfo to the columns and a view map and lookups
                ' to the table; otherwise the table gets only its TableInfo.
                If ForViewing Then
                    For Each dc As DataColumn In dt.Columns
                        Dim fld As New DBMS_DataClass.DATA_FIELD_INFO
                        If dc.ColumnName = AutoNumberField Then
                            fld.IsReadOnly = True
                        End If

                        fld.Name = dc.ColumnName
                        fld.DataType = dc.DataType

                        If Not schemaTable Is Nothing Then
                            ' Quotes in the column name are doubled so the filter expression stays
                            ' valid.
                            curTable = "COLUMN_NAME = '" & dc.ColumnName.Replace("'", "''") & "'"
                            dRowArray = schemaTable.Select(curTable)

                            If dRowArray.Length > 0 Then
                                ' Only text columns report a character length; other columns keep
                                ' MaxLength at -1.
                                If dRowArray(0).Item("CHARACTER_MAXIMUM_LENGTH") IsNot System.DBNull.Value Then
                                    fld.MaxLength = CInt(dRowArray(0).Item("CHARACTER_MAXIMUM_LENGTH"))
                                End If

                                fld.IsNullable = CBool(dRowArray(0).Item("IS_NULLABLE"))
                            End If
                        End If

                        dc.ExtendedProperties.Add("FieldInfo", fld)
                    Next

                    ' Must follow the loop above, because GetViewMap reads the FieldInfo of the
                    ' path and file name columns to get their lengths.
                    Dim viewMap As DBMS_DataClass.DATA_VIEW_MAP = DBMS_DataClass.GetViewMap(Me, dt)

                    DTinfo.ViewMapInfo = viewMap
                    DTinfo.IsFiltered = IsFiltered
                    dt.ExtendedProperties.Add("TableInfo", DTinfo)
                    ' The next two calls need LookUpOBJ to be set, either from an earlier table or
                    ' by CreateLookupObject; an existing object is pointed at this table instead.
                    If LookUpOBJ Is Nothing Then
                        CreateLookupObject(dt)
                    Else
                        LookUpOBJ.Table = dt
                    End If
                    LookUpOBJ.GetLookups()
                    LookUpOBJ.GetFieldDisplaySettings()
                Else
                    dt.ExtendedProperties.Add("TableInfo", DTinfo)
                End If

                DebugOutput("OpenTable: " & TableName & " - end of sub")
                Return dt

            Catch ex As Exception
                ' On error the caller gets whatever dt holds: Nothing if the failure came before
                ' the fill, or a partly prepared table after it.
                HandleError(True, ex, "", "DBMS_DataClass.OpenTable")
                Return dt
            End Try
        End Function

        ''' <summary>
        ''' Creates View_Map with the column names GetViewMap reads and flag columns stored as text
        ''' such as "1". The unique index on TableName allows one row per table, which matches
        ''' GetViewMap reading only the first row. It uses the connection left open by OpenDatabase.
        ''' </summary>
        Public Function CreateViewMapTable() As Boolean
            Dim sSQL As String

            Try
                sSQL = "CREATE TABLE View_Map (TableName varchar(64), Path_Field varchar(64), FileNmeFld varchar(64)," & _
                    " ViewFldQty varchar(10), Backslash varchar(10), StripDrive varchar(10), Path_Caps varchar(10)," & _
                    " Reserved1 varchar(64), Reserved2 varchar(255), Reserved3 varchar(255))"
                Dim cmd1 As New OleDbCommand(sSQL, mConnection)
                cmd1.ExecuteNonQuery()

                sSQL = "CREATE UNIQUE INDEX TableName ON View_Map(TableName)"
                Dim cmd2 As New OleDbCommand(sSQL, mConnection)
                cmd2.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                HandleError(True, ex, "", "DBMS_DataClass.CreateViewMapTable")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Text containing "select" anywhere, in any letter case, is used as SQL as it stands; any
        ''' other text is taken as a table name, so "Parts" becomes SELECT * From [Parts]. The
        ''' caller owns the returned reader and must close it.
        ''' </summary>
        Public Function GetDataReader(ByVal TableNameOrSQL As String) As OleDbDataReader
            Dim sSQL As String

            Dim dr As OleDbDataReader

            If mConnection.State <> ConnectionState.Open Then mConnection.Open()

            ' If the connection still is not open after trying, Nothing is returned instead of a
            ' reader.
            If mConnection.State <> ConnectionState.Open Then
                Return Nothing
            End If

            If InStr(LCase(TableNameOrSQL), "select") = 0 Then
                sSQL = "SELECT * From [" & TableNameOrSQL & "]"
            Else
                sSQL = TableNameOrSQL
            End If

            Dim cmd = New OleDbCommand(sSQL, mConnection)
            dr = cmd.ExecuteReader()

            Return dr
        End Function

    End Class    'Database

    ''' <summary>
    ''' Saves and restores grid column widths per data file, table and field in the TabularView
    ''' table of a separate settings database, opened lazily the first time it is needed.
    ''' </summary>
    Public Class GridInfoClass
        Private mTabularTable As DataTable
        ''' <summary>
        ''' Once True, the loaded TabularView table and its open connection are reused for the life
        ''' of this object, so later changes to the settings file by others are not seen.
        ''' </summary>
        Private mSettingsTableIsOpen As Boolean
        Private mSettingsDB As String
        Private mTabularTableInfo As DATA_TABLE_INFO

        Public Sub New(ByVal SettingsDB As String)
            mSettingsDB = SettingsDB
        End Sub

        ''' <summary>
        ''' Merges the current widths of ThisDT's columns into the cached TabularView rows, then
        ''' writes them to the settings file through the adapter OpenTable built. ThisDT must carry
        ''' TableInfo and, on every column, FieldInfo.
        ''' </summary>
        Public Sub SaveGridInfoForThisTable(ByVal ThisDT As DataTable)
            Dim dr As DataRow = Nothing
            Dim drs() As DataRow = Nothing
            Dim dc As DataColumn
            Dim SelectSQL As String
            Dim fldFound As Boolean
            Dim fld As DATA_FIELD_INFO
            Dim DBName As String
            Dim da As OleDbDataAdapter

            If Not GetSettingsFromDB() Then Exit Sub

            Try
                DebugOutput("in SaveGridInfoForThisTable")
                ' Only the file name is kept, without its folder, so data files with the same name
                ' in different folders share the same width rows.
                DBName = Path.GetFileName(DirectCast(ThisDT.ExtendedProperties.Item("TableInfo"), DATA_TABLE_INFO).DataFile)

                SelectSQL = "[DBName] = '" & DBName.Replace("'", "''") & "' AND [TableName] = '" & ThisDT.TableName.Replace("'", "''") & "'"
                DebugOutput("   SQL = " & SelectSQL)

                Try
                    ' If this Select throws, drs stays Nothing and the Length read below fails
                    ' into the outer handler.
                    drs = mTabularTable.Select(SelectSQL)
                Catch ex As Exception
                    HandleError(True, ex, "Select statement failed (SQL= " & SelectSQL & ")", "GridInfoClass.SaveGridInfoForThisTable")
                End Try

                DebugOutput("    Num rows found = " & CStr(drs.Length))

                ' When a match is found, Exit For leaves dr on the matching row, and that row is
                ' updated below.
                For Each dc In ThisDT.Columns
                    fldFound = False
                    If drs.Length > 0 Then
                        For Each dr In drs
                            If LCase(dc.ColumnName) = LCase(dr.Item("FieldName")) Then
                                fldFound = True
                                Exit For
                            End If
                        Next
                    End If
                    DebugOutput("    fieldFound = " & fldFound.ToString)

                    fld = CType(dc.ExtendedProperties.Item("FieldInfo"), DATA_FIELD_INFO)

                    ' Widths of 10 or less, including the -1 default, are neither added nor
                    ' updated.
                    If fld.GridColumnWidth > 10 Then
                        If fldFound = False Then
                            dr = mTabularTable.NewRow
                            dr.Item("DBName") = DBName
                            dr.Item("TableName") = ThisDT.TableName
                            dr.Item("FieldName") = dc.ColumnName
                            dr.Item("ColWidth") = fld.GridColumnWidth
                            mTabularTable.Rows.Add(dr)
                        Else
                            dr.Item("ColWidth") = fld.GridColumnWidth
                        End If
                    End If
                Next

                ' Editable is True only if TabularView had a unique index when it was opened;
                ' otherwise the merged rows stay in memory only.
                If mTabularTableInfo.Editable Then
                    DebugOutput("    mTabularTableInfo is Editable")

                    da = mTabularTableInfo.DataAdapter
                    If Not da Is Nothing Then
                        Try
                            DebugOutput("    before da.Update(mTabularTable)")
                            da.Update(mTabularTable)
                        Catch ex As Exception
                            HandleError(True, ex, "Could not save tabular options!", "GridInfoClass.SaveGridInfoForThisTable")
                        End Try
                    End If
                Else
                    HandleError(False, Nothing, "User Settings file is not editable.", "GridInfoClass.SaveGridInfoForThisTable")
                End If

            Catch ex As Exception
                HandleError(True, ex, "", "GridInfoClass.SaveGridInfoForThisTable")
            End Try
        End Sub

        ''' <summary>
        ''' Copies the saved ColWidth onto each column whose name matches a saved FieldName,
        ''' ignoring letter case; the columns must carry FieldInfo, so ThisDT must have been opened
        ''' for viewing.
        ''' </summary>
        Public Sub GetGridInfoForThisTable(ByVal ThisDT As DataTable)
            Dim drs() As DataRow
            Dim dr As DataRow
            Dim dc As DataColumn
            Dim SelectSQL As String
            Dim tblInfo As DATA_TABLE_INFO

            Try
                If Not GetSettingsFromDB() Then Exit Sub

                If mTabularTable.Rows.Count > 0 Then
                    tblInfo = CType(ThisDT.ExtendedProperties.Item("TableInfo"), DATA_TABLE_INFO)

                    SelectSQL = "[DBName] = '" & Path.GetFileName(tblInfo.DataFile).Replace("'", "''") & "' AND [TableName] = '" & ThisDT.TableName.Replace("'", "''") & "'"
                    DebugOutput("GetGridInfoForThisTable: SQL = " & SelectSQL)
                    drs = mTabularTable.Select(SelectSQL)

                    DebugOutput("GetGridInfoForThisTable: dRows.Length = " & drs.Length.ToString)
                    If drs.Length > 0 Then
                        For Each dc In ThisDT.Columns
                            For Each dr In drs
                                If LCase(dc.ColumnName) = LCase(dr.Item("FieldName")) Then
                                    DirectCast(dc.ExtendedProperties.Item("FieldInfo"), DATA_FIELD_INFO).GridColumnWidth = CInt(dr.Item("ColWidth"))
                                End If
                            Next
                        Next
                    End If
                End If

            Catch ex As Exception
                HandleError(True, ex, "", "GridInfoClass.GetGridInfoForThisTable")
            End Try
        End Sub

        ''' <summary>
        ''' Opens the settings table only on the first successful call; after a failure each later
        ''' call tries again.
        ''' </summary>
        Private Function GetSettingsFromDB() As Boolean
            If Not mSettingsTableIsOpen Then
                If Not OpenTabularTable() Then Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' A missing settings file returns False at once. TabularView is opened for editing but not
        ''' for viewing, so no view map or lookups are set up for it. On success the database stays
        ''' open so Save can update through it later; on failure its connection is closed.
        ''' </summary>
        Private Function OpenTabularTable() As Boolean

            If Not File.Exists(mSettingsDB) Then Return False

            Dim db As New Database
            If db.OpenDatabase(mSettingsDB) Then
                mTabularTable = db.OpenTable("TabularView", True, False)
                If mTabularTable IsNot Nothing Then
                    mTabularTableInfo = CType(mTabularTable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
                    If mTabularTableInfo IsNot Nothing Then
                        mSettingsTableIsOpen = True
                        Return True
                    End If
                End If
            End If

            If db.Connection IsNot Nothing Then db.Close()
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Reads the row for ThisTable from View_Map and fills a DATA_VIEW_MAP. When View_Map or the
    ''' row is missing, or any named column is absent from ThisTable, the map comes back with
    ''' HasViewMap False. The column lengths are read from FieldInfo, so ThisTable must already have
    ''' field info attached.
    ''' </summary>
    Public Shared Function GetViewMap(ByVal DB As Database, ByVal ThisTable As DataTable) As DBMS_DataClass.DATA_VIEW_MAP

        Dim dMap As New DBMS_DataClass.DATA_VIEW_MAP    'Holds our view map object
        Dim Vtable As DataTable = Nothing
        Dim HasErrors As Boolean = False
        Dim TableName As String = ThisTable.TableName
        Dim fld As DBMS_DataClass.DATA_FIELD_INFO

        With dMap
            .HasViewMap = False
            .StripDriveLetter = False
            .PathAllCaps = False
            .FileNameField = ""
            .PathField = ""
            .SheetField = ""
            .PathInSingleField = False
        End With

        Try
            If DB.TableExists("View_Map") Then
                ' View_Map is opened neither for editing nor for viewing, so OpenTable does not
                ' call GetViewMap again or reset the lookups for this helper table.
                Vtable = DB.OpenTable("Select * From [View_Map] Where [TableName] = '" & TableName.Replace("'", "''") & "'", "View_Map", False, False)
                If Vtable.Rows.Count > 0 Then
                    With Vtable.Rows(0)
                        ' A value of exactly "1" means single-field mode; any other value means
                        ' the path and the file name are in two separate columns.
                        If .Item("ViewFldQty") = "1" Then
                            dMap.PathInSingleField = True
                        Else
                            dMap.PathInSingleField = False
                        End If

                        ' Single-field mode needs only a non-empty FileNmeFld that names a column
                        ' of ThisTable; two-field mode needs both Path_Field and FileNmeFld to
                        ' pass the same test.
                        If dMap.PathInSingleField = True Then
                            If .Item("FileNmeFld") Is System.DBNull.Value Then
                                HasErrors = True
                            ElseIf .Item("FileNmeFld") = "" Then
                                HasErrors = True
                            Else
                                dMap.FileNameField = CStr(.Item("FileNmeFld"))
                                If ColumnExistsInTable(dMap.FileNameField, ThisTable) Then
                                    fld = CType(ThisTable.Columns(dMap.FileNameField).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                                    dMap.FileNameFieldLength = fld.MaxLength
                                Else
                                    HasErrors = True
                                End If
                            End If
                        Else
                            If .Item("Path_Field") Is System.DBNull.Value Then
                                HasErrors = True
                            ElseIf .Item("Path_Field") = "" Then
                                HasErrors = True
                            Else
                                dMap.PathField = CStr(.Item("Path_Field"))
                                If ColumnExistsInTable(dMap.PathField, ThisTable) Then
                                    fld = CType(ThisTable.Columns(dMap.PathField).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                                    dMap.PathFieldLength = fld.MaxLength
                                Else
                                    HasErrors = True
                                End If
                            End If

                            If .Item("FileNmeFld") Is System.DBNull.Value Then
                                HasErrors = True
                            ElseIf .Item("FileNmeFld") = "" Then
                                HasErrors = True
                            Else
                                dMap.FileNameField = CStr(.Item("FileNmeFld"))
                                If ColumnExistsInTable(dMap.FileNameField, ThisTable) Then
                                    fld = CType(ThisTable.Columns(dMap.FileNameField).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                                    dMap.FileNameFieldLength = fld.MaxLength
                                Else
                                    HasErrors = True
                                End If
                            End If
                        End If

                        ' Each flag becomes True only for the exact text "1"; null or any other
                        ' value leaves it False.
                        If Not .Item("Backslash") Is System.DBNull.Value Then
                            If .Item("Backslash") = "1" Then dMap.UseBackslash = True
                        End If

                        If Not .Item("StripDrive") Is System.DBNull.Value Then
                            If .Item("StripDrive") = "1" Then dMap.StripDriveLetter = True
                        End If

                        If Not .Item("Path_Caps") Is System.DBNull.Value Then
                            If .Item("Path_Caps") = "1" Then dMap.PathAllCaps = True
                        End If

                        'dMap.SheetField takes the Reserved1 Field
                        If Not .Item("Reserved1") Is System.DBNull.Value Then
                            If LCase(.Item("Reserved1")) <> "none" Then
                                dMap.SheetField = CStr(.Item("Reserved1"))
                            End If
                        End If


                        ' The map is returned with any fields already filled in even when
                        ' HasErrors is set, but HasViewMap then stays False.
                        If Not HasErrors Then dMap.HasViewMap = True
                    End With

                    Vtable.Dispose()
                End If
            End If

            Return dMap

        Catch ex As Exception
            HandleError(True, ex, "", "GetViewMap")
            Return dMap
        End Try
    End Function

    ''' <summary>
    ''' Maps a provider type to a category; a type that is not listed matches Case Else, so nothing
    ''' is returned and the function gives the enum's default of 0, DT_NOT_SET.
    ''' </summary>
    Public Shared Function GetGenericDataType(ByVal DataType As System.Data.OleDb.OleDbType) As GEN_DATA_TYPE

        Select Case DataType
            Case OleDbType.SmallInt, _
                OleDbType.Integer, _
                OleDbType.Single, _
                OleDbType.Double, _
                OleDbType.Numeric, _
                OleDbType.VarNumeric, _
                OleDbType.TinyInt, _
                OleDbType.BigInt, _
                OleDbType.Decimal
                Return GEN_DATA_TYPE.DT_NUMERIC

            Case OleDbType.Boolean
                Return GEN_DATA_TYPE.DT_BOOLEAN

            Case OleDbType.BSTR, _
                OleDbType.Char, _
                OleDbType.LongVarChar, _
                OleDbType.LongVarWChar, _
                OleDbType.VarChar, _
                OleDbType.VarWChar, _
                OleDbType.WChar
                Return GEN_DATA_TYPE.DT_TEXT

            Case OleDbType.Date, _
                OleDbType.DBDate
                Return GEN_DATA_TYPE.DT_DATE
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Compares the type's full name, so only these exact types are mapped; System.Int64 or
    ''' System.Char, for example, give DT_NO_SEARCH_OR_ENTRY (-1), unlike the other overload, which
    ''' gives DT_NOT_SET for types it does not list.
    ''' </summary>
    Public Shared Function GetGenericDataType(ByVal DataType As System.Type) As GEN_DATA_TYPE
        Select Case DataType.ToString
            Case "System.String"
                Return GEN_DATA_TYPE.DT_TEXT

            Case "System.Int16", _
                "System.Int32", _
                "System.Single", _
                "System.Decimal", _
                "System.Double", _
                "System.Byte"
                Return GEN_DATA_TYPE.DT_NUMERIC

            Case "System.Boolean"
                Return GEN_DATA_TYPE.DT_BOOLEAN

            Case "System.DateTime"
                Return GEN_DATA_TYPE.DT_DATE

            Case Else
                Return GEN_DATA_TYPE.DT_NO_SEARCH_OR_ENTRY
        End Select
    End Function
End Class
