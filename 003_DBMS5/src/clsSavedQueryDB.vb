' Shows the saved queries for whichever data table is currently assigned, and lets the user run,
' edit, delete and store them. The queries live in a "Query" table inside a separate settings
' database file. The panel, list box and buttons are built the first time a DataTable is assigned.
' Each newly assigned table reloads the list from the settings table, filtered by that table's
' data file name and table name. Changes are written back through the adapter stored with the
' settings table. Run and Edit hand the stored SQL to the host by raising events carrying
' QueryArgs. QUERY_ROW wraps each settings row so the list box shows its query name, and a small
' module adds a temporary item to the main form's File menu.
Option Strict Off
Option Explicit On

Imports DBMS5.DBMS_DataClass
Imports System.Drawing
Imports DevComponents.DotNetBar


Public Class DBMS_SavedQueryClass
    Private mbtnRunQuery As ButtonX
    Private mbtnDelete As ButtonX
    Private mbtnEdit As ButtonX

    ''' <summary>
    ''' Filled only from the settings rows matching the current data file and table, so its items
    ''' always mirror a subset of mQueryTable.
    ''' </summary>
    Private WithEvents mlstSavedQuery As ListBox
    Private mlblHeader As Label
    Private WithEvents mpnlContainer As PanelEx

    ''' <summary>
    ''' The user's data table; its "TableInfo" extended property supplies the data file whose file
    ''' name scopes the saved queries.
    ''' </summary>
    Private mDatatable As DataTable
    Private mparent As Object
    Private HasBeenInitialized As Boolean = False
    Private mSettingsDBExists As Boolean
    ''' <summary>
    ''' Set only after OpenQueryTable succeeds; until then mQueryTable and mQueryTableInfo are
    ''' Nothing.
    ''' </summary>
    Private mSettingsTableIsOpen As Boolean
    Private mSettingsDB As String
    Private mSettingsDBTemplate As String
    Private mQueryTable As DataTable
    ''' <summary>
    ''' Taken from the settings table's "TableInfo" extended property; its DataAdapter writes every
    ''' insert, update and delete back to the settings file.
    ''' </summary>
    Private mQueryTableInfo As DATA_TABLE_INFO

    Public Event EditSavedQuery(ByVal sender As Object, ByVal e As QueryArgs)
    Public Event ExecuteSavedQuery(ByVal sender As Object, ByVal e As QueryArgs)

    ''' <summary>
    ''' Carries one saved query's name, SQL text and field values to handlers of EditSavedQuery and
    ''' ExecuteSavedQuery.
    ''' </summary>
    Public Class QueryArgs
        Private mQueryName As String
        Public SQLString As String
        Public FieldValues As String

        Public Sub New(ByVal QueryName As String)
            mQueryName = QueryName
        End Sub

        Public Property QueryName() As String
            Get
                Return mQueryName
            End Get
            Set(ByVal Value As String)
                mQueryName = Value
            End Set
        End Property
    End Class

    Public Sub New(ByVal Parent As Object)
        mparent = Parent
    End Sub

    ''' <summary>
    ''' Path of the settings database; it must be set before DataTable is assigned, because the
    ''' first load opens the file from this path.
    ''' </summary>
    Public Property SettingsDatabase() As String
        Get
            Return mSettingsDB

        End Get
        Set(ByVal ByValue As String)
            mSettingsDB = ByValue
        End Set
    End Property

    Public Property DataTable() As DataTable
        Get
            Return mDatatable
        End Get
        Set(ByVal NewDataTable As DataTable)
            ' The controls are created lazily here, so the parent passed to New must be able to
            ' accept them by the time the first table is assigned.
            If HasBeenInitialized = False Then Initialize()

            ' Assigning the same table instance again does not reload the list; only a different
            ' instance triggers ChangeTable.
            If Not NewDataTable Is mDatatable Then
                mDatatable = NewDataTable
                ChangeTable()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns False without saving when the settings table has not been opened, which happens only
    ''' through GetQueriesFromDB after a table has been assigned.
    ''' </summary>
    Public Function AddQueryToDB(ByVal QueryName As String, ByVal SQLString As String, ByVal FieldValues As String, ByVal ChangingCurrentQuery As Boolean) As Boolean

        If mSettingsTableIsOpen = False Then Return False

        Try
            Dim I As Integer
            Dim Where As String

            Dim DBrow As DataRow = Nothing
            Dim DBrows As DataRow()

            Dim DBName As String = System.IO.Path.GetFileName(CType(mDatatable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO).DataFile)
            ' Single quotes are doubled so names such as O'Brien.mdb stay valid inside
            ' DataTable.Select filter literals.
            Where = "[DBName] = '" & DBName.Replace("'", "''") & "' AND [TableName] = '" & mDatatable.TableName.Replace("'", "''") & "'"

            Dim mQuery As QUERY_ROW
            Dim ExistingFound As Boolean
            Dim SavedOK As Boolean

            DBrows = mQueryTable.Select(Where)
            For Each DBrow In DBrows
                With DBrow
                    ' The name match is case-insensitive, so "Sales" and "SALES" count as the same
                    ' query; DBrow keeps the matched row because of Exit For.
                    If LCase(.Item("QueryName")) = LCase(QueryName) Then
                        ExistingFound = True
                        Exit For
                    End If
                End With
            Next

            If ExistingFound Then
                ' When the caller is re-saving the query it is editing, the prompt is skipped and
                ' SavedOK stays False, so the matched row is updated in place below.
                If ChangingCurrentQuery Then
                    GoTo ContinueProcess
                End If

                ' On Yes, the old list entry is removed and the old row is marked deleted, then a
                ' fresh row is added below; on No, nothing changes and False is returned.
                If MsgBox("This Query name already exists!" & vbLf & "Do yo wish to replace with this one?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    For I = 0 To mlstSavedQuery.Items.Count - 1
                        mQuery = mlstSavedQuery.Items(I)
                        If LCase(mQuery.ToString) = LCase(QueryName) Then
                            mlstSavedQuery.Items.Remove(mQuery)
                            Exit For
                        End If
                    Next

                    DBrow.Delete()
                    SavedOK = True
                Else
                    Return False
                End If
            Else
                SavedOK = True
            End If

ContinueProcess:

            ' SavedOK is True for a new name or a confirmed replacement (insert a new row); it is
            ' False only for the in-place update path reached through ContinueProcess.
            If SavedOK Then
                DBrow = mQueryTable.NewRow
                DBrow.Item("DBName") = DBName
                DBrow.Item("TableName") = mDatatable.TableName
                DBrow.Item("QueryName") = QueryName
                DBrow.Item("SQLString") = SQLString
                DBrow.Item("FieldValues") = FieldValues
                mQueryTable.Rows.Add(DBrow)

                mQuery = New QUERY_ROW(DBrow)
                mlstSavedQuery.Items.Add(mQuery)
            Else
                DBrow.Item("QueryName") = QueryName
                DBrow.Item("SQLString") = SQLString
                DBrow.Item("FieldValues") = FieldValues
            End If

            ' A single Update pushes the pending delete, insert or modification to the settings
            ' file in one call.
            mQueryTableInfo.DataAdapter.Update(mQueryTable)

            Return True

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_SavedQueryClass.Resize")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Relies on the settings table already being open, which the DataTable setter arranges; the
    ''' first matching row wins, and an empty string means no match.
    ''' </summary>
    Public Function GetSQLForThisQueryName(ByVal QueryName As String) As String
        Dim SQL As String

        If mQueryTable.Rows.Count > 0 Then
            Dim DBrows As DataRow()
            Dim Where As String

            Dim DBInfo As DATA_TABLE_INFO = CType(mDatatable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
            Where = "[DBName] = '" & System.IO.Path.GetFileName(DBInfo.DataFile).Replace("'", "''") & "' AND [TableName] = '" & mDatatable.TableName.Replace("'", "''") & "' AND [QueryName] = '" & Replace(QueryName, "'", "''") & "'"
            DBrows = mQueryTable.Select(Where)

            If DBrows.Length > 0 Then
                SQL = ConvertFromOldSQL(DBrows(0).Item("SQLString"))
                Return SQL
            End If
        End If
        Return ""

    End Function

    Public Function GetSavedQueryNames() As String()
        ' Starts as a zero-length array, so callers get an empty array rather than Nothing when
        ' the settings file cannot be opened or nothing matches.
        Dim QueryNames(-1) As String

        If GetQueriesFromDB() = False Then Return QueryNames

        If mQueryTable.Rows.Count > 0 Then
            Dim DBrow As DataRow
            Dim Where As String

            Dim TableInfo As DATA_TABLE_INFO = CType(mDatatable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
            Where = "[DBName] = '" & System.IO.Path.GetFileName(TableInfo.DataFile).Replace("'", "''") & "' AND [TableName] = '" & mDatatable.TableName.Replace("'", "''") & "'"
            Dim DBRows() As DataRow = mQueryTable.Select(Where)
            For Each DBrow In DBRows
                ' Grows the array one slot per matching row; with two matches it goes from length
                ' 0 to 1 to 2.
                ReDim Preserve QueryNames(UBound(QueryNames) + 1)
                QueryNames(UBound(QueryNames)) = DBrow.Item("QueryName")
            Next
        End If
        Return QueryNames

    End Function

    ''' <summary>
    ''' Lays out the header, list and buttons within the panel; called after Initialize builds the
    ''' controls and again on every panel size change.
    ''' </summary>
    Public Sub Resize()

        Try

            Dim itmY As Integer

            mlblHeader.Width = mpnlContainer.Width

            With mlstSavedQuery
                .Top = mlblHeader.Height + 5
                .Left = 5
                .Width = mpnlContainer.Width - 10
                ' The list fills the space between the 25-pixel header and the button row; for a
                ' 200-pixel-high panel it is 200 - 30 - 20 - 10 = 140 high.
                .Height = mpnlContainer.Height - .Top - mbtnRunQuery.Height - 10
            End With

            itmY = mlstSavedQuery.Top + mlstSavedQuery.Height + 5

            With mbtnRunQuery
                .Top = itmY
                ' Centres the three buttons: with a 300-pixel panel, (300 - 65 - 45 - 40 - 15) / 2
                ' = 67.5, which the implicit Integer conversion rounds to 68; Delete then sits at
                ' 138 and Edit at 188.
                .Left = ((mpnlContainer.Width - mbtnRunQuery.Width - mbtnDelete.Width - mbtnEdit.Width - 15) / 2)
            End With

            With mbtnDelete
                .Top = itmY
                .Left = mbtnRunQuery.Left + mbtnRunQuery.Width + 5
            End With

            With mbtnEdit
                .Top = itmY
                .Left = mbtnDelete.Left + mbtnDelete.Width + 5
            End With

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_SavedQueryClass.Resize")
        End Try

    End Sub

    Private Function GetQueriesFromDB() As Boolean
        If mSettingsTableIsOpen = False Then
            If OpenQueryTable() = False Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' mSettingsDBExists is set as soon as the file exists, even if opening the database or its
    ''' "Query" table fails afterwards.
    ''' </summary>
    Private Function OpenQueryTable() As Boolean
        If System.IO.File.Exists(mSettingsDB) = False Then
            Return False
        Else
            mSettingsDBExists = True
            Dim db As New Database
            If db.OpenDatabase(mSettingsDB) Then
                mQueryTable = db.OpenTable("Query", True, False)
                If Not mQueryTable Is Nothing Then
                    mQueryTableInfo = mQueryTable.ExtendedProperties("TableInfo")
                    mSettingsTableIsOpen = True
                    Return True
                End If
            End If
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds the controls once, places them inside the parent through a late-bound Controls.Add,
    ''' and lays them out; HasBeenInitialized is set last, so a failure here leaves the next
    ''' assignment to try again.
    ''' </summary>
    Private Sub Initialize()

        Try
            mpnlContainer = New PanelEx
            With mpnlContainer
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.PanelBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.PanelBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Fill
                .AutoScroll = False
            End With

            mlblHeader = New Label()
            With mlblHeader
                .Font = New Font(mlblHeader.Font.FontFamily, 10, FontStyle.Bold)
                .Text = "Query List:"
                .AutoSize = False
                .TextAlign = ContentAlignment.MiddleCenter
                .Height = 25
                .Top = 0
                .Left = 0
                .BackColor = Color.Transparent
            End With
            mpnlContainer.Controls.Add(mlblHeader)

            mlstSavedQuery = New ListBox()
            ' Multiple selection is what lets Delete remove several queries at once, while Run and
            ' Edit require exactly one.
            mlstSavedQuery.SelectionMode = SelectionMode.MultiExtended
            mpnlContainer.Controls.Add(mlstSavedQuery)
            AddHandler mlstSavedQuery.SelectedValueChanged, AddressOf mlstSavedQuery_SelectedValueChanged
            AddHandler mlstSavedQuery.DoubleClick, AddressOf mlstSavedQuery_DoubleClick

            Dim itmY As Integer = 3
            Dim itmHeight As Integer = 20

            mbtnRunQuery = New ButtonX
            With mbtnRunQuery
                .Name = "mbtnRunQuery"
                .Text = "Run Query"
                .Width = 65
                .Height = itmHeight
                .Top = itmY
                .Left = 5
                ' All buttons start disabled and are enabled only by the list's selection handler.
                .Enabled = False
            End With
            AddHandler mbtnRunQuery.Click, AddressOf btn_Click
            mpnlContainer.Controls.Add(mbtnRunQuery)

            mbtnDelete = New ButtonX
            With mbtnDelete
                .Name = "mbtnDelete"
                .Text = "Delete"
                .Width = 45
                .Height = itmHeight
                .Top = itmY
                .Left = mbtnRunQuery.Left + mbtnRunQuery.Width + 5
                .Enabled = False
            End With
            AddHandler mbtnDelete.Click, AddressOf btn_Click

            mpnlContainer.Controls.Add(mbtnDelete)

            mbtnEdit = New ButtonX
            With mbtnEdit
                .Name = "mbtnEdit"
                .Text = "Edit"
                .Width = 40
                .Height = itmHeight
                .Top = itmY
                .Left = mbtnDelete.Left + mbtnDelete.Width + 5
                .Enabled = False
            End With
            AddHandler mbtnEdit.Click, AddressOf btn_Click
            mpnlContainer.Controls.Add(mbtnEdit)

            mparent.controls.add(mpnlContainer)

            AddHandler mpnlContainer.SizeChanged, AddressOf mpnlContainer_SizeChanged
            Resize()

            HasBeenInitialized = True

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_SavedQueryClass.Initialize")
        End Try

    End Sub

    Private Sub ChangeTable()

        Try
            ' Cleared first, so a settings file that cannot be opened leaves an empty list rather
            ' than the previous table's queries.
            mlstSavedQuery.Items.Clear()
            If GetQueriesFromDB() = False Then Exit Sub

            If mQueryTable.Rows.Count > 0 Then
                Dim DBrow As DataRow
                Dim Where As String

                Dim TableInfo As DATA_TABLE_INFO = CType(mDatatable.ExtendedProperties("TableInfo"), DATA_TABLE_INFO)
                Where = "[DBName] = '" & System.IO.Path.GetFileName(TableInfo.DataFile).Replace("'", "''") & "' AND [TableName] = '" & mDatatable.TableName.Replace("'", "''") & "'"
                Dim DBRows() As DataRow = mQueryTable.Select(Where)
                For Each DBrow In DBRows
                    Dim Query As QUERY_ROW
                    Query = New QUERY_ROW(DBrow)
                    mlstSavedQuery.Items.Add(Query)
                Next
            End If

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_SavedQueryClass.ChangeTable")
        End Try

    End Sub

    Private Sub mlstSavedQuery_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RunSelectedQuery()
    End Sub


    ''' <summary>
    ''' Enables buttons by selection count: none disables all three, one enables all, and two or
    ''' more enable only Delete.
    ''' </summary>
    Private Sub mlstSavedQuery_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case CType(sender, ListBox).SelectedItems.Count

            Case 0
                mbtnDelete.Enabled = False
                mbtnEdit.Enabled = False
                mbtnRunQuery.Enabled = False

            Case 1
                mbtnDelete.Enabled = True
                mbtnEdit.Enabled = True
                mbtnRunQuery.Enabled = True

            Case Is > 1
                mbtnDelete.Enabled = True
                mbtnEdit.Enabled = False
                mbtnRunQuery.Enabled = False
        End Select
    End Sub

    Private Sub mpnlContainer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Resize()
    End Sub

    ''' <summary>
    ''' Acts only when exactly one item is selected; both the double-click and the Run button come
    ''' here, so the host sees one ExecuteSavedQuery event either way.
    ''' </summary>
    Private Sub RunSelectedQuery()
        Dim DBRow As QUERY_ROW
        Dim Args As QueryArgs

        If mlstSavedQuery.SelectedItems.Count = 1 Then
            DBRow = CType(mlstSavedQuery.SelectedItems(0), QUERY_ROW)
            Args = New QueryArgs(DBRow.Row.Item("QueryName"))
            Args.SQLString = DBRow.Row.Item("SQLString")
            Args.FieldValues = DBRow.Row.Item("FieldValues")
            RaiseEvent ExecuteSavedQuery(Me, Args)
        End If

    End Sub

    ''' <summary>
    ''' The three buttons share this handler and are told apart by the Name set in Initialize, so
    ''' renaming a button would require changing the matching Case.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim I As Integer
            Dim mQuery As QUERY_ROW
            Dim DBRow As QUERY_ROW
            Dim Args As QueryArgs
            Dim Changes As DataTable

            Select Case CType(sender, ButtonX).Name

                Case "mbtnRunQuery"
                    RunSelectedQuery()

                Case "mbtnDelete"
                    If mlstSavedQuery.SelectedItems.Count > 0 Then
                        ' Walks the selection backwards because removing an item from Items also
                        ' drops it from SelectedItems, which would shift the later indexes.
                        For I = mlstSavedQuery.SelectedItems.Count - 1 To 0 Step -1
                            mQuery = mlstSavedQuery.SelectedItems(I)
                            ' A row added since the last accept has never reached the file, so it
                            ' is simply removed; any other row is marked Deleted so the adapter
                            ' issues a DELETE.
                            If mQuery.Row.RowState = DataRowState.Added Then
                                mQueryTable.Rows.Remove(mQuery.Row)
                            Else
                                mQuery.Row.Delete()
                            End If
                            mlstSavedQuery.Items.Remove(mlstSavedQuery.SelectedItems(I))
                        Next
                    End If

                    ' The command builder supplies the adapter's delete command; OverwriteChanges
                    ' makes its WHERE clause match on the key alone rather than on every original
                    ' column value.
                    Dim builder As New OleDb.OleDbCommandBuilder(mQueryTableInfo.DataAdapter)
                    builder.ConflictOption = ConflictOption.OverwriteChanges
                    ' GetChanges returns Nothing when there are no pending changes, for instance
                    ' when nothing was selected, so the write-back is skipped.
                    Changes = mQueryTable.GetChanges()
                    If Changes Is Nothing Then
                        ' Nothing to delete
                    Else
                        mQueryTableInfo.DataAdapter.Update(mQueryTable)
                        ' Accepting after the update clears the row states, so the same deletions
                        ' are not sent again on the next write.
                        mQueryTable.AcceptChanges()
                        Changes.Dispose()
                    End If

                Case "mbtnEdit"
                    If mlstSavedQuery.SelectedItems.Count = 1 Then
                        DBRow = CType(mlstSavedQuery.SelectedItems(0), QUERY_ROW)
                        Args = New QueryArgs(DBRow.Row.Item("QueryName"))
                        Args.SQLString = DBRow.Row.Item("SQLString")
                        Args.FieldValues = DBRow.Row.Item("FieldValues")
                        RaiseEvent EditSavedQuery(Me, Args)
                    End If

            End Select

        Catch ex As Exception
            Module1.HandleError(True, ex, "", "DBMS_SavedQueryClass.btn_Click")
        End Try

    End Sub

End Class

''' <summary>
''' Wraps one settings row so the list box can hold the row itself while displaying only its name.
''' </summary>
Public Class QUERY_ROW
    Private mRow As DataRow

    Public Sub New(ByVal Row As DataRow)
        mRow = Row
    End Sub

    Public ReadOnly Property Row() As DataRow
        Get
            Return mRow
        End Get
    End Property

    ''' <summary>
    ''' The list box displays this text, and AddQueryToDB compares it case-insensitively to find the
    ''' list entry to replace.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mRow.Item("QueryName")
    End Function

End Class

Friend Module DBMS_TempMenus
    ''' <summary>
    ''' Appends a "mTempLookUp" item to the main form's File menu; its GlobalName is the key
    ''' TempToolClicked matches on.
    ''' </summary>
    Public Sub AddTempMenus()
        With frmMain
            Dim oItem As ButtonItem
            Dim oMItem As ButtonItem

            oItem = .mFile

            ' temp look up tables
            oMItem = New ButtonItem("mTempLookUp", "&mTemp LookUp")
            oMItem.GlobalName = "mTempLookUp"
            oItem.SubItems.Add(oMItem)

        End With

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's GlobalName; only "mTempLookUp" is handled, and it shows a
    ''' message box.
    ''' </summary>
    Public Sub TempToolClicked(ByVal e As ButtonItem)

        Select Case e.GlobalName

            Case "mTempLookUp"
                MsgboxA("Crap")

        End Select

    End Sub
End Module
