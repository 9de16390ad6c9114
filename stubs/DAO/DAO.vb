' Stands in for DAO, the COM library over the Access database engine, which cannot be had here. It holds only the
' members DatafileManager calls and does the work through Mono.Data.Sqlite: a data file (any extension) is an
' SQLite 3 file. The OleDb stand-in (stubs/OleDb) reads and writes the same files; the format they share:
' - A TableDef is the SQLite table of the same name (always quoted [ ]). Names starting "sqlite_" are system tables:
'   Attributes has dbSystemObject.
' - Fields are the table's columns and OrdinalPosition is their order in the table; setting OrdinalPosition
'   rebuilds the table in the new order, so the order persists.
' - DataTypeEnum <-> declared column type: dbBoolean BIT, dbByte TINYINT, dbInteger SMALLINT, dbLong INT,
'   5 CURRENCY, dbSingle SINGLE, dbDouble DOUBLE, dbDate DATETIME, dbText VARCHAR(Size) (Size default 50,
'   max 255), 11 BLOB, dbMemo MEMO, 15 GUID. dbLong with FieldAttributeEnum.dbAutoIncrField is
'   INTEGER PRIMARY KEY AUTOINCREMENT. A field's Required is NOT NULL; default values are not kept.
' - An Index is an SQLite index: CREATE [UNIQUE] INDEX [<table>.<name>] ON [<table>] ([col], ...); its Name is the
'   part after the first ".". Primary (written as UNIQUE) reads back as: unique and (named "PrimaryKey" or its only
'   column is the AutoNumber field). Required: its columns are NOT NULL (appending a Required index makes them so).
' - Renaming a table: ALTER TABLE [old] RENAME TO [new] (its indexes are recreated under the new prefix); renaming a
'   field: ALTER TABLE [t] RENAME COLUMN [old] TO [new]. Appending or deleting a field, changing its Type or Size,
'   reordering: the table is rebuilt (CREATE new, INSERT ... SELECT, DROP old, RENAME, indexes recreated).
' - Database.Version: PRAGMA user_version 3 -> "3.0", 12 -> "12.0", anything else -> "4.0".
' - CompactDatabase(src, dst) copies src's content into the new file dst (VACUUM INTO); dst must not exist.
' - A Recordset reads its rows when opened and writes Edit/Update and Delete back by rowid. Jet Like patterns
'   (* and ?) become SQLite's (% and _). OpenDatabase's Exclusive and ReadOnly are not enforced.
' - Collections are enumerated over a copy, so a Delete inside For Each over the same collection skips nothing.

Public Enum DataTypeEnum
    dbBoolean = 1
    dbByte = 2
    dbInteger = 3
    dbLong = 4
    dbSingle = 6
    dbDouble = 7
    dbDate = 8
    dbBinary = 9
    dbText = 10
    dbMemo = 12
    dbDecimal = 20
End Enum

Public Enum RecordsetTypeEnum
    dbOpenDynaset = 2
    dbOpenSnapshot = 4
End Enum

Public Enum TableDefAttributeEnum
    dbSystemObject = -2147483646
End Enum

Public Enum FieldAttributeEnum
    dbAutoIncrField = 16
End Enum

Friend Module Jet
    ''' <summary>Declared column type of each DataTypeEnum value (dbText is VARCHAR(Size)).</summary>
    Friend ReadOnly TypeWords() As String = {"", "BIT", "TINYINT", "SMALLINT", "INT", "CURRENCY", "SINGLE", "DOUBLE", "DATETIME", "", "VARCHAR", "BLOB", "MEMO", "", "", "GUID"}

    Friend Function Q(ByVal name As String) As String
        Return "[" & name & "]"
    End Function
End Module

''' <summary>What TableDefs, Fields and Indexes share: an item is found by name (any case) or by place.</summary>
Public MustInherit Class JetCollection(Of T)
    Implements IEnumerable
    Friend ReadOnly Items As New List(Of T)
    Private ReadOnly NameFn As Func(Of T, String)

    Friend Sub New(ByVal NameFn As Func(Of T, String))
        Me.NameFn = NameFn
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Object) As T
        Get
            If TypeOf Index Is String Then
                For Each x In Items
                    If String.Equals(NameFn(x), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return x
                Next
                Throw New ArgumentException("Item not found in this collection: " & CStr(Index))
            End If
            Return Items(CInt(Index))
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.ToArray().GetEnumerator()
    End Function
End Class

Public Class DBEngine
    Public Function OpenDatabase(ByVal Name As String, Optional ByVal Exclusive As Object = False, Optional ByVal [ReadOnly] As Object = False) As Database
        If Not File.Exists(Name) Then Throw New FileNotFoundException("Could not find file '" & Name & "'.")
        Return New Database(Name)
    End Function

    Public Sub CompactDatabase(ByVal SrcName As String, ByVal DstName As String, Optional ByVal DstLocale As Object = Nothing, Optional ByVal Options As Object = Nothing)
        Dim db = OpenDatabase(SrcName)
        Try
            db.Exec("VACUUM INTO @p0", Database.NativePath(DstName))
        Finally
            db.Close()
        End Try
    End Sub
End Class

Public Class DBEngineClass
    Inherits DBEngine
End Class

Public Class Database
    Private ReadOnly mName As String
    Friend ReadOnly Conn As SqliteConnection

    Friend Sub New(ByVal Name As String)
        mName = Name
        Conn = New SqliteConnection("Data Source=" & NativePath(Name) & ";Version=3")
        Conn.Open()
    End Sub

    ''' <summary>Paths written with backslashes reach SQLite with the platform's separator.</summary>
    Friend Shared Function NativePath(ByVal p As String) As String
        Return If(Path.DirectorySeparatorChar = "/"c, p.Replace("\"c, "/"c), p)
    End Function

    Public ReadOnly Property Name As String
        Get
            Return mName
        End Get
    End Property

    Public ReadOnly Property Version As String
        Get
            Select Case CLng(Rows("PRAGMA user_version")(0)(0))
                Case 3 : Return "3.0"
                Case 12 : Return "12.0"
                Case Else : Return "4.0"
            End Select
        End Get
    End Property

    Public Sub Close()
        Conn.Close()
        Conn.Dispose()
    End Sub

    Public ReadOnly Property TableDefs As TableDefs
        Get
            Return New TableDefs(Me)
        End Get
    End Property

    Public Function CreateTableDef(Optional ByVal Name As Object = Nothing) As TableDef
        Return New TableDef(Nothing, CStr(Name))
    End Function

    Public Function OpenRecordset(ByVal Name As String, Optional ByVal Type As Object = Nothing) As Recordset
        Return New Recordset(Me, Name)
    End Function

    Friend Function Command(ByVal sql As String, ByVal args() As Object) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, Conn)
        For i = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, args(i))
        Next
        Return cmd
    End Function

    Friend Sub Exec(ByVal sql As String, ParamArray args() As Object)
        Using cmd = Command(sql, args)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Function Rows(ByVal sql As String, ParamArray args() As Object) As List(Of Object())
        Return Rows(sql, args, New List(Of String))
    End Function

    ''' <summary>Reads all the rows; names gets the column names.</summary>
    Friend Function Rows(ByVal sql As String, ByVal args() As Object, ByVal names As List(Of String)) As List(Of Object())
        Dim result As New List(Of Object())
        Using cmd = Command(sql, args), rd = cmd.ExecuteReader()
            For c = 0 To rd.FieldCount - 1
                names.Add(rd.GetName(c))
            Next
            While rd.Read()
                Dim row(rd.FieldCount - 1) As Object
                rd.GetValues(row)
                result.Add(row)
            End While
        End Using
        Return result
    End Function
End Class

Public Class TableDefs
    Inherits JetCollection(Of TableDef)
    Private ReadOnly Db As Database

    Friend Sub New(ByVal Db As Database)
        MyBase.New(Function(t) t.Name)
        Me.Db = Db
        Refresh()
    End Sub

    Public Sub Refresh()
        Items.Clear()
        For Each r In Db.Rows("SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY name COLLATE NOCASE")
            Items.Add(New TableDef(Db, CStr(r(0))))
        Next
    End Sub

    Public Sub Append(ByVal Obj As Object)
        CType(Obj, TableDef).Create(Db)
        Items.Add(CType(Obj, TableDef))
    End Sub

    Public Sub Delete(ByVal Name As String)
        Dim t = Item(Name)
        Db.Exec("DROP TABLE " & Q(t.Name))
        Items.Remove(t)
    End Sub
End Class

Public Class TableDef
    Friend Db As Database ' Nothing until the TableDef is appended
    Private mName As String
    Private mFields As Fields
    Private mIndexes As Indexes

    Friend Sub New(ByVal Db As Database, ByVal Name As String)
        Me.Db = Db
        mName = Name
    End Sub

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            If Db IsNot Nothing Then
                Dim idx = Indexes.Items
                Db.Exec("ALTER TABLE " & Q(mName) & " RENAME TO " & Q(value))
                mName = value
                For Each i In idx
                    i.Drop()
                    i.Create()
                Next
            End If
            mName = value
        End Set
    End Property

    Public ReadOnly Property Attributes As Integer
        Get
            Return If(mName.StartsWith("sqlite_", StringComparison.OrdinalIgnoreCase), CInt(TableDefAttributeEnum.dbSystemObject), 0)
        End Get
    End Property

    Public ReadOnly Property Fields As Fields
        Get
            If mFields Is Nothing Then
                mFields = New Fields(Me, Nothing)
                If Db IsNot Nothing Then mFields.Refresh()
            End If
            Return mFields
        End Get
    End Property

    Public ReadOnly Property Indexes As Indexes
        Get
            If mIndexes Is Nothing Then
                mIndexes = New Indexes(Me)
                If Db IsNot Nothing Then mIndexes.Load()
            End If
            Return mIndexes
        End Get
    End Property

    Public Function CreateField(Optional ByVal Name As Object = Nothing, Optional ByVal Type As Object = Nothing, Optional ByVal Size As Object = Nothing) As Field
        Return New Field With {.mName = CStr(Name), .mType = CShort(If(Type, 0)), .mSize = CInt(If(Size, 50))}
    End Function

    Public Function CreateIndex(Optional ByVal Name As Object = Nothing) As Index
        Return New Index With {.mName = CStr(Name)}
    End Function

    Friend Function ColumnSql(ByVal f As Field) As String
        If f.IsAuto Then Return Q(f.mName) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Dim word = If(f.mType = DataTypeEnum.dbText, "VARCHAR(" & f.mSize & ")", TypeWords(f.mType))
        Return Q(f.mName) & " " & word & If(f.NotNull, " NOT NULL", "")
    End Function

    ''' <summary>Marks the columns of a Required index NOT NULL; True when one changed.</summary>
    Friend Function RequireColumns(ByVal idx As Index) As Boolean
        RequireColumns = False
        For Each f In Fields.Items
            If idx.Fields.Items.Any(Function(x) String.Equals(x.Name, f.mName, StringComparison.OrdinalIgnoreCase)) AndAlso Not f.NotNull AndAlso Not f.IsAuto Then
                f.NotNull = True
                RequireColumns = True
            End If
        Next
    End Function

    Friend Sub Create(ByVal Db As Database)
        For Each i In Indexes.Items
            If i.Required Then RequireColumns(i)
        Next
        Db.Exec("CREATE TABLE " & Q(mName) & " (" & String.Join(", ", Fields.Items.Select(Function(f) ColumnSql(f))) & ")")
        Me.Db = Db
        For Each f In Fields.Items
            f.Source = f.mName
        Next
        For Each i In Indexes.Items
            i.Create()
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the table from Fields as they now stand: each field's Source names the column its values come from
    ''' (Nothing for a new field). Indexes whose fields all remain are recreated.
    ''' </summary>
    Friend Sub Rebuild()
        Dim cols = Fields.Items
        Dim keep = Indexes.Items.Where(Function(i) i.Fields.Items.All(Function(x) cols.Any(Function(c) String.Equals(c.mName, x.Name, StringComparison.OrdinalIgnoreCase)))).ToList()
        Dim tmp = "~" & mName
        Dim copied = cols.Where(Function(c) c.Source IsNot Nothing).ToList()
        Using tr = Db.Conn.BeginTransaction()
            Db.Exec("CREATE TABLE " & Q(tmp) & " (" & String.Join(", ", cols.Select(Function(f) ColumnSql(f))) & ")")
            Db.Exec("INSERT INTO " & Q(tmp) & " (" & String.Join(", ", copied.Select(Function(c) Q(c.mName))) & ") SELECT " &
                    String.Join(", ", copied.Select(Function(c) Q(c.Source))) & " FROM " & Q(mName))
            Db.Exec("DROP TABLE " & Q(mName))
            Db.Exec("ALTER TABLE " & Q(tmp) & " RENAME TO " & Q(mName))
            For Each i In keep
                i.Create()
            Next
            tr.Commit()
        End Using
        For Each c In cols
            c.Source = c.mName
        Next
        Indexes.Items.RemoveAll(Function(i) Not keep.Contains(i))
    End Sub
End Class

Public Class Field
    Friend Owner As Fields
    Friend Source As String
    Friend mName As String
    Friend mType As Short
    Friend mSize As Integer
    Friend mOrdinal As Short
    Friend NotNull As Boolean

    ''' <summary>The appended table this field is a column of, or Nothing.</summary>
    Private Function Table() As TableDef
        If Owner IsNot Nothing AndAlso Owner.Appended Then Return Owner.Table
        Return Nothing
    End Function

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            Dim t = Table()
            If t IsNot Nothing Then
                t.Db.Exec("ALTER TABLE " & Q(t.Name) & " RENAME COLUMN " & Q(mName) & " TO " & Q(value))
                Source = value
            End If
            mName = value
        End Set
    End Property

    Public Property [Type] As Short
        Get
            Return mType
        End Get
        Set(ByVal value As Short)
            mType = value
            If Table() IsNot Nothing Then Table().Rebuild()
        End Set
    End Property

    Public Property Size As Integer
        Get
            Return If(mType = DataTypeEnum.dbText, mSize, 0)
        End Get
        Set(ByVal value As Integer)
            mSize = value
            If Table() IsNot Nothing Then Table().Rebuild()
        End Set
    End Property

    Public Property Attributes As Integer

    Friend ReadOnly Property IsAuto As Boolean
        Get
            Return (Attributes And FieldAttributeEnum.dbAutoIncrField) <> 0
        End Get
    End Property

    ''' <summary>
    ''' Setting it on an appended field reorders the columns by OrdinalPosition (ties keep their order) and rebuilds.
    ''' </summary>
    Public Property OrdinalPosition As Short
        Get
            Return mOrdinal
        End Get
        Set(ByVal value As Short)
            mOrdinal = value
            Dim t = Table()
            If t IsNot Nothing Then
                Dim sorted = t.Fields.Items.OrderBy(Function(f) f.mOrdinal).ToList()
                t.Fields.Items.Clear()
                t.Fields.Items.AddRange(sorted)
                t.Rebuild()
            End If
        End Set
    End Property

    ''' <summary>The value in the current record of the recordset this field belongs to.</summary>
    Public Property Value As Object
        Get
            Return Owner.Rs.GetValue(mName)
        End Get
        Set(ByVal v As Object)
            Owner.Rs.SetValue(mName, v)
        End Set
    End Property
End Class

Public Class FieldClass
    Inherits Field
End Class

Public Class Fields
    Inherits JetCollection(Of Field)
    Friend ReadOnly Table As TableDef
    Friend ReadOnly Rs As Recordset

    Friend Sub New(ByVal Table As TableDef, ByVal Rs As Recordset)
        MyBase.New(Function(f) f.mName)
        Me.Table = Table
        Me.Rs = Rs
    End Sub

    Friend ReadOnly Property Appended As Boolean
        Get
            Return Table IsNot Nothing AndAlso Table.Db IsNot Nothing
        End Get
    End Property

    Public Sub Append(ByVal Obj As Object)
        Dim f = CType(Obj, Field)
        f.Owner = Me
        f.mOrdinal = CShort(Items.Count)
        Items.Add(f)
        If Appended Then Table.Rebuild()
    End Sub

    Public Sub Delete(ByVal Name As String)
        Items.Remove(Item(Name))
        If Appended Then Table.Rebuild()
    End Sub

    ''' <summary>Reads the columns back from the file; OrdinalPosition is the column's place.</summary>
    Public Sub Refresh()
        If Not Appended Then Exit Sub
        Items.Clear()
        Dim sql = CStr(Table.Db.Rows("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @p0", Table.Name)(0)(0))
        Dim auto = sql.ToUpperInvariant().Contains("AUTOINCREMENT")
        For Each r In Table.Db.Rows("PRAGMA table_info(" & Q(Table.Name) & ")")
            ' cid, name, type, notnull, dflt_value, pk
            Dim f As New Field With {.Owner = Me, .mName = CStr(r(1)), .Source = CStr(r(1)), .mOrdinal = CShort(r(0)), .NotNull = CLng(r(3)) <> 0}
            Dim word = CStr(r(2)).ToUpperInvariant()
            If word = "INTEGER" AndAlso CLng(r(5)) > 0 AndAlso auto Then
                f.mType = DataTypeEnum.dbLong
                f.Attributes = FieldAttributeEnum.dbAutoIncrField
            ElseIf word.StartsWith("VARCHAR") Then
                f.mType = DataTypeEnum.dbText
                f.mSize = If(word.Contains("("), CInt(Val(word.Substring(word.IndexOf("("c) + 1))), 255)
            ElseIf Array.IndexOf(TypeWords, word) > 0 Then
                f.mType = CShort(Array.IndexOf(TypeWords, word))
            Else
                f.mType = If(word = "INTEGER", DataTypeEnum.dbLong, DataTypeEnum.dbMemo)
            End If
            Items.Add(f)
        Next
    End Sub
End Class

Public Class Index
    Friend Table As TableDef
    Friend SqlName As String
    Friend mName As String
    Public Property Primary As Boolean
    Public Property Required As Boolean
    Public Property Unique As Boolean
    Public ReadOnly Property Fields As New Fields(Nothing, Nothing)

    Private ReadOnly Property Appended As Boolean
        Get
            Return Table IsNot Nothing AndAlso Table.Db IsNot Nothing AndAlso SqlName IsNot Nothing
        End Get
    End Property

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            If Appended Then Drop()
            mName = value
            If Table IsNot Nothing AndAlso Table.Db IsNot Nothing Then Create()
        End Set
    End Property

    Public Function CreateField(ByVal Name As String) As Field
        Return New Field With {.mName = Name}
    End Function

    Friend Sub Create()
        SqlName = Table.Name & "." & mName
        Table.Db.Exec("CREATE " & If(Unique Or Primary, "UNIQUE ", "") & "INDEX " & Q(SqlName) & " ON " & Q(Table.Name) &
                      " (" & String.Join(", ", Fields.Items.Select(Function(f) Q(f.Name))) & ")")
    End Sub

    Friend Sub Drop()
        Table.Db.Exec("DROP INDEX " & Q(SqlName))
        SqlName = Nothing
    End Sub
End Class

Public Class IndexClass
    Inherits Index
End Class

Public Class Indexes
    Inherits JetCollection(Of Index)
    Private ReadOnly Table As TableDef

    Friend Sub New(ByVal Table As TableDef)
        MyBase.New(Function(i) i.mName)
        Me.Table = Table
    End Sub

    ''' <summary>Reads the table's indexes from the file (those made by CREATE INDEX), ordered by name.</summary>
    Friend Sub Load()
        For Each r In Table.Db.Rows("PRAGMA index_list(" & Q(Table.Name) & ")")
            ' seq, name, unique, origin, partial
            If CStr(r(3)) <> "c" Then Continue For
            Dim full = CStr(r(1))
            Dim i As New Index With {.Table = Table, .SqlName = full, .mName = full.Substring(full.IndexOf("."c) + 1), .Unique = CLng(r(2)) <> 0}
            For Each c In Table.Db.Rows("PRAGMA index_info(" & Q(full) & ")")
                i.Fields.Items.Add(New Field With {.mName = CStr(c(2))})
            Next
            Dim cols = i.Fields.Items.Select(Function(x) Table.Fields(x.Name)).ToList()
            i.Required = cols.All(Function(f) f.NotNull OrElse f.IsAuto)
            i.Primary = i.Unique AndAlso (String.Equals(i.mName, "PrimaryKey", StringComparison.OrdinalIgnoreCase) OrElse (cols.Count = 1 AndAlso cols(0).IsAuto))
            Items.Add(i)
        Next
        Dim sorted = Items.OrderBy(Function(i) i.mName, StringComparer.OrdinalIgnoreCase).ToList()
        Items.Clear()
        Items.AddRange(sorted)
    End Sub

    Public Sub Append(ByVal Obj As Object)
        Dim i = CType(Obj, Index)
        i.Table = Table
        Items.Add(i)
        If Table.Db Is Nothing Then Exit Sub
        If i.Required AndAlso Table.RequireColumns(i) Then Table.Rebuild() Else i.Create()
    End Sub

    Public Sub Delete(ByVal Name As String)
        Dim i = Item(Name)
        If Table.Db IsNot Nothing Then i.Drop()
        Items.Remove(i)
    End Sub
End Class

Public Class Recordset
    Private ReadOnly Db As Database
    Private ReadOnly Table As String ' Nothing when the rows can't be written back
    Private ReadOnly Names As New List(Of String)
    Private ReadOnly Data As List(Of Object())
    Private Pos As Integer
    Private Buffer As Object()
    Private ReadOnly mFields As Fields

    Friend Sub New(ByVal Db As Database, ByVal sql As String)
        Me.Db = Db
        sql = Regex.Replace(sql, "(\bLike\s+')((?:[^']|'')*)'", Function(x) x.Groups(1).Value & x.Groups(2).Value.Replace("*"c, "%"c).Replace("?"c, "_"c) & "'", RegexOptions.IgnoreCase)
        Dim m = Regex.Match(sql, "^\s*Select\s+\*\s+From\s+\[([^\]]+)\]", RegexOptions.IgnoreCase)
        If m.Success Then
            Table = m.Groups(1).Value
            sql = "SELECT rowid AS [~rowid], " & sql.Substring(sql.IndexOf("*"c))
        End If
        Data = Db.Rows(sql, {}, Names)
        mFields = New Fields(Nothing, Me)
        For Each n In Names.Skip(If(Table Is Nothing, 0, 1))
            mFields.Items.Add(New Field With {.mName = n, .Owner = mFields})
        Next
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            Return mFields
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Data.Where(Function(r) r IsNot Nothing).Count()
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return Pos >= Data.Count
        End Get
    End Property

    Public Sub MoveFirst()
        Pos = 0
        SkipDeleted()
    End Sub

    Public Sub MoveNext()
        Pos += 1
        SkipDeleted()
    End Sub

    Private Sub SkipDeleted()
        While Pos < Data.Count AndAlso Data(Pos) Is Nothing
            Pos += 1
        End While
    End Sub

    Private Function Column(ByVal name As String) As Integer
        Column = Names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
        If Column < 0 Then Throw New ArgumentException("Item not found in this collection: " & name)
    End Function

    Friend Function GetValue(ByVal name As String) As Object
        Return If(Buffer, Data(Pos))(Column(name))
    End Function

    Friend Sub SetValue(ByVal name As String, ByVal v As Object)
        If Buffer Is Nothing Then Throw New InvalidOperationException("Update or CancelUpdate without AddNew or Edit.")
        Buffer(Column(name)) = v
    End Sub

    Public Sub Edit()
        If Table Is Nothing Then Throw New InvalidOperationException("This recordset is not updatable.")
        Buffer = CType(Data(Pos).Clone(), Object())
    End Sub

    Public Sub Update()
        Dim changed = Enumerable.Range(1, Names.Count - 1).Where(Function(c) Not Equals(Buffer(c), Data(Pos)(c))).ToList()
        If changed.Count > 0 Then
            Db.Exec("UPDATE " & Q(Table) & " SET " & String.Join(", ", changed.Select(Function(c, k) Q(Names(c)) & " = @p" & k)) & " WHERE rowid = @p" & changed.Count,
                    changed.Select(Function(c) Buffer(c)).Concat({Buffer(0)}).ToArray())
        End If
        Data(Pos) = Buffer
        Buffer = Nothing
    End Sub

    Public Sub Delete()
        If Table Is Nothing Then Throw New InvalidOperationException("This recordset is not updatable.")
        Db.Exec("DELETE FROM " & Q(Table) & " WHERE rowid = @p0", Data(Pos)(0))
        Data(Pos) = Nothing
    End Sub

    Public Sub Close()
        Data.Clear()
    End Sub
End Class
