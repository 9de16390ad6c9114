' Lets the user inspect and change the structure of an Access .mdb datafile through DAO: its
' tables, each table's fields in stored order, each field's name, type and size, and the table's
' indexes. OpenThisDB opens the file exclusively into the shared CurDb and FillTablesCombo lists
' its tables. Selecting a table sets CurTableName and LookupFile and loads that table's fields and
' indexes. Selecting a field copies its properties into the edit controls, whose Tags keep the
' loaded values so btnModifyField_Click can compare against them. Most editing handlers reload the
' affected lists in a Finally block, and CheckButtons recomputes which buttons are usable from
' list counts and selections. Field and table deletes and renames also update View_Map in the
' datafile and the _U, _L and Attr_Map tables in the companion lookup file.
Option Explicit On
Option Infer Off

Imports System.IO

Partial Public Class Form1

    ''' <summary>
    ''' Holds a field's name, DAO data type and AutoNumber flag; ToString returns only the name, so
    ''' an instance placed in a list control is shown by its name.
    ''' </summary>
    Private Class Field_Info
        Private mFieldName As String
        Private mFieldType As DAO.DataTypeEnum
        Private mAutoNumber As Boolean

        ''' <summary>
        ''' Only the name is set here; FieldType starts at the enum's zero value and AutoNumber at
        ''' False until assigned.
        ''' </summary>
        Public Sub New(ByVal FieldName As String)
            mFieldName = FieldName
        End Sub

        Public Property FieldName() As String
            Get
                Return mFieldName
            End Get
            Set(ByVal value As String)
                mFieldName = value
            End Set
        End Property


        Public Property FieldType() As DAO.DataTypeEnum
            Get
                Return mFieldType
            End Get
            Set(ByVal value As DAO.DataTypeEnum)
                mFieldType = value
            End Set
        End Property

        Public Property AutoNumber() As Boolean
            Get
                Return mAutoNumber
            End Get
            Set(ByVal value As Boolean)
                mAutoNumber = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return mFieldName
        End Function
    End Class

    ''' <summary>
    ''' Each flag is True only while its edit control has focus (set on Enter, cleared on Leave).
    ''' The change handlers check them, so values written by GetFieldProperties do not enable the
    ''' Modify button, while user edits do.
    ''' </summary>
    Private UserInFieldName As Boolean = False
    Private UserInFieldSize As Boolean = False
    Private UserInFieldType As Boolean = False
    ''' <summary>
    ''' Set by GetFieldsForTable when any field of the current table carries dbAutoIncrField; used
    ''' to hold a table to a single AutoNumber field when adding or retyping fields.
    ''' </summary>
    Private HasAutoNumberField As Boolean = False

    ''' <summary>
    ''' End points of the red insertion line drawn during a field drag. They are kept so the same
    ''' line can be erased by drawing over it in the list's back color; IsDrawn says whether the
    ''' line is currently on screen.
    ''' </summary>
    Private Structure LINE_STRUCT
        Dim X, Y As Integer
        Dim X2, Y2 As Integer
        Dim IsDrawn As Boolean
    End Structure

    ''' <summary>
    ''' Insert position the drop line currently marks; DragOver redraws only when the position it
    ''' computes differs from this one.
    ''' </summary>
    Private DragIndex As Integer
    Private DropLine As LINE_STRUCT
    ''' <summary>
    ''' Set when a drag starts in or enters the field list, and cleared on drop.
    ''' </summary>
    Private DraggingFile As Boolean = False

    Private MouseIsDown As Integer
    ''' <summary>
    ''' Client point of the last mouse press on a selected field; MouseMove starts a drag once the
    ''' pointer moves more than 3 pixels away from it on either axis.
    ''' </summary>
    Private MouseDownPoint As Point

    ''' <summary>
    ''' btnModifyField_Click has no Handles clause, so its Click event is wired here, after
    ''' InitializeComponent has created the button.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler btnModifyField.Click, AddressOf btnModifyField_Click
    End Sub

    ''' <summary>
    ''' Returns the form to its no-database state: groups, lists and editing buttons are disabled,
    ''' the table and index lists are emptied and the version label is blanked. CurDb itself is not
    ''' closed here.
    ''' </summary>
    Private Sub ClearAllData()
        gbProperties.Enabled = False
        gbIndexes.Enabled = False
        gbFields.Enabled = False
        cboTables.Items.Clear()
        cboTables.Enabled = False
        lstFields.Items.Clear()
        lstFields.Enabled = False
        btnModifyField.Enabled = False
        btnAddField.Enabled = False
        btnDeleteField.Enabled = False
        btnNewTable.Enabled = False
        btnRemoveTable.Enabled = False
        btnRenameTable.Enabled = False
        btnSaveFieldPosition.Enabled = False
        lblFields.Enabled = False
        lblTable.Enabled = False
        cboIndexes.Items.Clear()
        lblDatabaseVersion.Text = ""
        mSaveDatabaseAs.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens DatabaseFile into CurDb after closing any database already open, shows its version and
    ''' fills the table list. An empty path is ignored and a missing file is reported. When
    ''' TableName is given, the matching table is selected without regard to case, which loads its
    ''' fields and indexes through cboTables_SelectedIndexChanged; a name that is not in the
    ''' database is reported.
    ''' </summary>
    Public Sub OpenThisDB(ByVal DatabaseFile As String, Optional ByVal TableName As String = "", Optional ByVal FieldName As String = "")
        Dim index As Integer
        If DatabaseFile = "" Then Exit Sub

        If Not IO.File.Exists(DatabaseFile) Then
            HandleError(True, Nothing, "This datafile does not exist: " + DatabaseFile, "OpenThisDB")
            Exit Sub
        End If
        If Not CurDb Is Nothing Then
            CurDb.Close()
            CurDb = Nothing
        End If
        ' A fresh engine object is created for every open.
        dbEng = New DAO.DBEngineClass
        ClearAllData()
        cboTables.Items.Clear()
        'Open a DB
        Try
            ' The True argument asks for exclusive use, so the open fails while another process
            ' holds the file; that failure is reported and the UI stays cleared.
            CurDb = dbEng.OpenDatabase(DatabaseFile, True, False)
        Catch ex As Exception
            HandleError(True, Nothing, "Could not open the Database for exclusive use!", "OpenThisDB")
            Exit Sub
        End Try
        If Not CurDb Is Nothing Then
            ' The version string is converted to a whole number for the known cases. For example,
            ' "4.0" becomes 4 and shows "Access 2000/2003"; any other value is shown as the raw
            ' string.
            Select Case CInt(CurDb.Version)
                Case 3
                    lblDatabaseVersion.Text = "Access 95/97"
                Case 4
                    lblDatabaseVersion.Text = "Access 2000/2003"
                Case 12
                    lblDatabaseVersion.Text = "Access 2007"
                Case Else
                    lblDatabaseVersion.Text = CurDb.Version
            End Select
            Me.Text = AppTitle & " - " & Path.GetFileName(DatabaseFile)
            FillTablesCombo()
            ' Removing a table is offered only when at least two are listed, the same rule
            ' btnRemoveTable_Click enforces.
            If cboTables.Items.Count > 1 Then
                btnRemoveTable.Enabled = True
            End If
            cboTables.Enabled = True
            lblTable.Enabled = True
            gbProperties.Enabled = True
            lstFields.Enabled = True
            lblFields.Enabled = True
            gbIndexes.Enabled = True
            gbFields.Enabled = True
            mSaveDatabaseAs.Enabled = True
            If TableName <> "" Then
                If TableExistsInThisDB(CurDb, TableName) Then
                    For index = 0 To cboTables.Items.Count - 1
                        ' Both names are lowered before comparing, so "customers" selects a table
                        ' listed as "Customers".
                        If LCase(cboTables.Items(index).ToString) = LCase(TableName) Then
                            cboTables.SelectedIndex = index
                        End If
                    Next
                Else
                    HandleError(True, Nothing, "The launched table (" & TableName & ") does not exist!", "OpenThisDB")
                End If
            End If
            ' CheckButtons runs last, so it sees the filled table list and any selection made
            ' above.
            CheckButtons()
        Else
            MsgBox("OpenDatabase failed!")
        End If
    End Sub

    ''' <summary>
    ''' Lists the user tables of CurDb, skipping system objects and the View_Map, Attr_Map and
    ''' Attr_Map4 tables. It then selects TableToSelect by exact, case-sensitive name, or the first
    ''' table when no name is given. Setting SelectedIndex raises cboTables_SelectedIndexChanged,
    ''' which loads fields and indexes. If TableToSelect is not found, nothing is selected and the
    ''' field list keeps its previous content.
    ''' </summary>
    Private Sub FillTablesCombo(Optional ByVal TableToSelect As String = "")
        Dim index As Integer
        Dim ThisTable As DAO.TableDef

        Try
            cboTables.Items.Clear()
            For Each ThisTable In CurDb.TableDefs
                ' Attributes is a bit mask, so a table counts as a system object whenever the
                ' dbSystemObject bit is set, whatever other bits it carries.
                If (ThisTable.Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
                    If ThisTable.Name <> "Attr_Map" And _
                        ThisTable.Name <> "Attr_Map4" And _
                        ThisTable.Name <> "View_Map" Then
                        cboTables.Items.Add(ThisTable.Name)
                    End If
                End If
            Next
            ' With no user tables, nothing is selected and no field or index loading happens.
            If cboTables.Items.Count > 0 Then
                If Not TableToSelect Is Nothing And TableToSelect <> "" Then
                    For index = 0 To cboTables.Items.Count - 1
                        If cboTables.Items(index).ToString = TableToSelect Then
                            cboTables.SelectedIndex = index
                            Exit For
                        End If
                    Next
                Else
                    cboTables.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "FillTablesCombo")
        End Try
    End Sub

    ''' <summary>
    ''' Enables buttons from the current counts and selections. New Table needs an open database,
    ''' Remove Table needs a selected table among at least two, and Rename Table needs a selected
    ''' table. Add Field needs a selected table. Delete Field needs at least two fields, so a table
    ''' is never left without a field.
    ''' </summary>
    Private Sub CheckButtons()
        Dim index As Integer
        Try
            btnNewTable.Enabled = False
            If Not CurDb Is Nothing Then
                btnNewTable.Enabled = True
            End If
            Select Case cboTables.Items.Count
                Case 0
                    btnRemoveTable.Enabled = False
                    btnRenameTable.Enabled = False
                Case 1
                    btnRemoveTable.Enabled = False
                    If cboTables.SelectedIndex > -1 Then
                        btnRenameTable.Enabled = True
                    Else
                        btnRenameTable.Enabled = False
                    End If
                Case Else
                    If cboTables.SelectedIndex > -1 Then
                        btnRemoveTable.Enabled = True
                        btnRenameTable.Enabled = True
                    Else
                        btnRemoveTable.Enabled = False
                        btnRenameTable.Enabled = False
                    End If
            End Select
            ' With a single field, Save Position is switched off because there is nothing to
            ' reorder. With more fields, its state is left to the drag-drop and save handlers.
            ' Modify is forced off only when the list is empty; otherwise the edit controls'
            ' change handlers manage it.
            Select Case lstFields.Items.Count
                Case 0
                    If cboTables.SelectedIndex > -1 Then
                        btnAddField.Enabled = True
                    Else
                        btnAddField.Enabled = False
                    End If
                    btnDeleteField.Enabled = False
                    btnSaveFieldPosition.Enabled = False
                    btnModifyField.Enabled = False
                Case 1
                    btnAddField.Enabled = True
                    btnDeleteField.Enabled = False
                    btnSaveFieldPosition.Enabled = False
                Case Else
                    btnAddField.Enabled = True
                    btnDeleteField.Enabled = True
            End Select
            ' New Index needs a selected table. Remove Index is switched off when there are no
            ' indexes and on when one is selected. When indexes exist but none is selected, it is
            ' left as it was, and cboIndexes_SelectedIndexChanged keeps it in step from then on.
            index = cboIndexes.Items.Count
            If index = 0 Then
                If cboTables.SelectedIndex > -1 Then
                    btnNewIndex.Enabled = True
                Else
                    btnNewIndex.Enabled = False
                End If
                btnRemoveIndex.Enabled = False
            Else
                btnNewIndex.Enabled = True
                If cboIndexes.SelectedIndex > -1 Then
                    btnRemoveIndex.Enabled = True
                End If
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "CheckButtons")
        End Try
    End Sub

    ''' <summary>
    ''' Fills ThisCombo with the index names of the table named by CurTableName, so CurTableName
    ''' must be set first. SelectIndex, when given, is selected by exact name; otherwise nothing is
    ''' selected. The method ends with CheckButtons so the index buttons match the new list.
    ''' </summary>
    Private Sub FillIndexCombo(ByVal ThisCombo As System.Windows.Forms.ComboBox, Optional ByVal SelectIndex As String = "")
        Dim index As Integer
        Dim ThisIndex As DAO.Index
        Try
            ThisCombo.Items.Clear()
            For Each ThisIndex In CurDb.TableDefs(CurTableName).Indexes
                ThisCombo.Items.Add(ThisIndex.Name)
            Next
            If Not SelectIndex Is Nothing And SelectIndex <> "" Then
                For index = 0 To ThisCombo.Items.Count - 1
                    If ThisCombo.Items(index).ToString = SelectIndex Then
                        ThisCombo.SelectedIndex = index
                        Exit For
                    End If
                Next
            End If
            CheckButtons()
        Catch ex As Exception
            HandleError(True, ex, "", "FillIndexCombo")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the field names of TableName into lstFields in OrdinalPosition order, and sets
    ''' CurTableName and HasAutoNumberField. Names and ordinals go into a DataTable whose
    ''' DefaultView sorts by Ordinal: ordinals ID 0, Name 2, City 1 are listed as ID, City, Name.
    ''' Selecting the first item raises lstFields_SelectedIndexChanged, which loads that field's
    ''' properties. Save Position is disabled because the list now matches the stored order.
    ''' </summary>
    Private Sub GetFieldsForTable(ByVal TableName As String)
        Dim index As Integer
        Dim ThisTable As DAO.TableDef
        Dim ThisField As DAO.Field

        CurTableName = TableName
        Try
            HasAutoNumberField = False
            lstFields.Items.Clear()
            ThisTable = CurDb.TableDefs(TableName)
            If Not ThisTable Is Nothing Then
                Dim FieldTable As DataTable = New DataTable
                Dim row As DataRow
                FieldTable.Columns.Add("Name", Type.GetType("System.String"))
                FieldTable.Columns.Add("Ordinal", Type.GetType("System.Int32"))
                For Each ThisField In ThisTable.Fields
                    row = FieldTable.NewRow()
                    row("Name") = ThisField.Name
                    row("Ordinal") = ThisField.OrdinalPosition
                    FieldTable.Rows.Add(row)

                    ' Attributes is a bit mask and any nonzero And result counts as True, so one
                    ' AutoNumber field is enough to set the flag.
                    If ThisField.Attributes And DAO.FieldAttributeEnum.dbAutoIncrField Then HasAutoNumberField = True
                Next
                If FieldTable.Rows.Count > 0 Then
                    FieldTable.DefaultView.Sort = "Ordinal"
                    For index = 0 To CInt(FieldTable.DefaultView.Count - 1)
                        lstFields.Items.Add(FieldTable.DefaultView(index)("Name"))
                    Next
                End If
                FieldTable.Dispose()
            End If
            If lstFields.Items.Count > 0 Then lstFields.SelectedIndex = 0
            btnSaveFieldPosition.Enabled = False
            CheckButtons()
        Catch ex As Exception
            HandleError(True, ex, "", "GetFieldsForTable")
        End Try
    End Sub

    ''' <summary>
    ''' Works like GetFieldsForTable, but lists the fields in Fields collection order instead of
    ''' sorting them by OrdinalPosition.
    ''' </summary>
    Private Sub GetFieldsForTable_Old(ByVal TableName As String)
        Dim ThisTable As DAO.TableDef
        Dim ThisField As DAO.Field

        CurTableName = TableName
        Try
            HasAutoNumberField = False
            lstFields.Items.Clear()
            ThisTable = CurDb.TableDefs(TableName)
            If Not ThisTable Is Nothing Then
                For Each ThisField In ThisTable.Fields
                    lstFields.Items.Add(ThisField.Name)
                    If ThisField.Attributes And DAO.FieldAttributeEnum.dbAutoIncrField Then HasAutoNumberField = True
                Next
            End If
            If lstFields.Items.Count > 0 Then lstFields.SelectedIndex = 0
            btnSaveFieldPosition.Enabled = False
            CheckButtons()
        Catch ex As Exception
            HandleError(True, ex, "", "GetFieldsForTable")
        End Try
    End Sub

    ''' <summary>
    ''' Shows one field of CurTableName in the edit controls and stores the loaded values in their
    ''' Tags: the name in txtFieldName.Tag, the size in txtFieldSize.Tag for text fields only, and
    ''' the type in cboDataType.Tag. btnModifyField_Click and cboDataType_SelectedIndexChanged
    ''' compare against these Tags. An AutoNumber field shows the AutoNumber entry with the type
    ''' combo locked. For other fields, the entry whose FieldType matches is selected; if none
    ''' matches, nothing is selected and the type Tag stays Nothing.
    ''' </summary>
    Private Sub GetFieldProperties(ByVal FieldName As String)
        Dim ThisTable As DAO.TableDef
        Dim ThisField As DAO.Field
        Dim ThisType As DATA_TYPE_ITEM

        ' This lookup sits outside the Try, so CurTableName must name an existing table.
        ThisTable = CurDb.TableDefs.Item(CurTableName)
        Try
            ClearFieldProperties()
            If Not ThisTable Is Nothing Then
                ThisField = ThisTable.Fields(FieldName)
                If Not ThisField Is Nothing Then
                    txtFieldName.Text = ThisField.Name
                    txtFieldName.Tag = ThisField.Name
                    ' Size is shown and editable only for text fields; for every other type the
                    ' size box stays empty and disabled, as ClearFieldProperties left it.
                    If ThisField.Type = DAO.DataTypeEnum.dbText Then
                        txtFieldSize.Text = ThisField.Size
                        txtFieldSize.Tag = ThisField.Size
                        txtFieldSize.Enabled = True
                    End If
                    cboDataType.Enabled = True
                    If ThisField.Attributes And DAO.FieldAttributeEnum.dbAutoIncrField Then
                        FillDataTypeCombo(cboDataType, True)
                        cboDataType.Tag = ThisField.Type
                        cboDataType.SelectedIndex = AutoNumberComboIndex
                        cboDataType.Enabled = False
                    Else
                        FillDataTypeCombo(cboDataType, False)
                        cboDataType.SelectedIndex = -1
                        For Each ThisType In cboDataType.Items
                            If ThisType.FieldType = ThisField.Type Then
                                cboDataType.SelectedItem = ThisType
                                cboDataType.Tag = ThisField.Type
                            End If
                        Next
                    End If
                End If
            End If
            CheckButtons()
        Catch ex As Exception
            HandleError(True, ex, "", "GetFieldProperties")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the edit controls and their Tags so that values from the previously shown field are
    ''' never compared against. The combo change made here has an effect only if the user has focus
    ''' in the combo.
    ''' </summary>
    Private Sub ClearFieldProperties()
        txtFieldName.Text = ""
        txtFieldName.Tag = Nothing
        txtFieldSize.Text = ""
        txtFieldSize.Tag = Nothing
        cboDataType.SelectedIndex = -1
        cboDataType.Tag = Nothing
        txtFieldSize.Enabled = False
    End Sub

    ''' <summary>
    ''' Closes CurDb when the form closes; any error raised by the close is ignored.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not CurDb Is Nothing Then
            Try
                CurDb.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The order matters: the UI is cleared first, globals are set before AppTitle is read for the
    ''' title, and only then is the command line parsed.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = FormBackgroundColor
        Me.Icon = Nothing
        Try
            ClearAllData()
            SetGlobalVars()
            Me.Text = AppTitle
            ParseCommandLine()
            DebugOutput("clear")
        Catch ex As Exception
            HandleError(True, ex, "", "Form1_Load")
        End Try
    End Sub

    ''' <summary>
    ''' The engine is created if needed and the UI cleared before the dialog opens, so cancelling
    ''' leaves no tables listed. A chosen file goes through OpenThisDB.
    ''' </summary>
    Private Sub mOpenDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mOpenDatabase.Click
        Dim dlgDatafile As OpenFileDialog = New OpenFileDialog()
        Try
            If dbEng Is Nothing Then dbEng = New DAO.DBEngineClass
            ClearAllData()
            dlgDatafile.Filter = "Access Data File (*.mdb)|*.mdb"
            dlgDatafile.FilterIndex = 0
            If dlgDatafile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                OpenThisDB(dlgDatafile.FileName)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "mOpenDatabase_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Makes the selected table current and derives LookupFile by swapping the datafile's extension
    ''' for .lkp5 in the same folder (Shop.mdb gives Shop.lkp5). It then loads the table's fields
    ''' and indexes. A cleared selection (-1) is ignored.
    ''' </summary>
    Private Sub cboTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTables.SelectedIndexChanged
        Dim tbo As ComboBox = CType(sender, ComboBox)

        If tbo.SelectedIndex > -1 Then
            CurTableName = CStr(tbo.Items.Item(tbo.SelectedIndex))
            LookupFile = Path.GetDirectoryName(CurDb.Name) & "\" & Path.GetFileNameWithoutExtension(CurDb.Name) & ".lkp5"
            GetFieldsForTable(CurTableName)
            FillIndexCombo(cboIndexes)
        End If
    End Sub

    ''' <summary>
    ''' Moves the dragged field, which is always the selected one, to the drop position within the
    ''' list only. Nothing is written to the database until Save Position is clicked, and this
    ''' handler enables that button.
    ''' </summary>
    Private Sub lstFields_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFields.DragDrop
        Dim lst As ListBox = CType(sender, ListBox)
        Dim index As Integer
        Dim p As Point
        Dim itm As Object

        Try
            DraggingFile = False
            p = lst.PointToClient(New Point(e.X, e.Y))
            index = lst.IndexFromPoint(p)
            ' Dropping past the last item or outside any item appends the field: Add puts a second
            ' copy at the end, and Remove deletes the first occurrence, which is the original.
            If index = -1 Or index >= lst.Items.Count Then
                lst.Items.Add(lst.Items.Item(lst.SelectedIndex))
                lst.Items.Remove(lst.Items.Item(lst.SelectedIndex))
            Else
                itm = lst.Items.Item(lst.SelectedIndex)
                ' Moving down inserts first and removes afterwards, so the earlier original is the
                ' copy removed: dragging A onto C in A,B,C,D gives A,B,A,C,D and then B,A,C,D.
                ' Moving up removes first and then inserts at the target: dragging D onto B gives
                ' A,B,C and then A,D,B,C.
                If index > lst.SelectedIndex Then
                    lst.Items.Insert(index, itm)
                    lst.Items.Remove(itm)
                Else
                    lst.Items.Remove(itm)
                    lst.Items.Insert(index, itm)
                End If
                lst.SelectedItem = itm
            End If
            btnSaveFieldPosition.Enabled = True
        Catch ex As Exception
            HandleError(True, ex, "", "lstFields_DragDrop")
        End Try
    End Sub

    Private Sub lstFields_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFields.DragEnter
        ' Any drop effect is accepted, and the drag is marked as in progress.
        e.Effect = DragDropEffects.All
        DraggingFile = True
    End Sub

    ''' <summary>
    ''' Erases the drop line when the drag leaves the list, so no stale marker stays on screen.
    ''' </summary>
    Private Sub lstFields_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DragLeave
        Dim lst As ListBox = CType(sender, ListBox)
        Dim g As Graphics

        If DropLine.IsDrawn Then
            g = lst.CreateGraphics
            Using ErasePen As New Pen(lst.BackColor)
                g.DrawLine(ErasePen, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
            End Using
            g.Dispose()
            DropLine.IsDrawn = False
        End If
    End Sub

    ''' <summary>
    ''' Computes the insert position under the cursor and draws a red line there. The line runs
    ''' along the top edge of the item the field would go before, or under the last item when the
    ''' position is past the end. Only a change of position redraws, and the previous line is erased
    ''' first by redrawing it in the list's back color.
    ''' </summary>
    Private Sub lstFields_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFields.DragOver
        Dim lst As ListBox = CType(sender, ListBox)
        Dim p As Point
        Dim itm As Integer
        Dim g As Graphics
        Dim rect As Rectangle

        p = lst.PointToClient(Cursor.Position)
        itm = lst.IndexFromPoint(p)
        ' No item under the cursor, or an empty list, maps to position 0. An index above 65000 is
        ' treated as past the end. A point below the item's rectangle moves the position to after
        ' that item.
        If itm = -1 Or lst.Items.Count = 0 Then
            itm = 0
        ElseIf itm > 65000 Then
            itm = lst.Items.Count
        Else
            rect = lst.GetItemRectangle(itm)
            If p.Y > rect.Y + rect.Height Then
                itm = itm + 1
            End If
        End If

        If itm <> DragIndex Then
            g = lst.CreateGraphics
            DragIndex = itm
            If DropLine.IsDrawn Then
                Using ErasePen As New Pen(lst.BackColor)
                    g.DrawLine(ErasePen, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
                End Using
            End If
            ' Any position beyond the last item is clamped to the item count, and the line is
            ' drawn along the bottom of the last item.
            If DragIndex > lst.Items.Count - 1 Then
                DragIndex = lst.Items.Count
                rect = lst.GetItemRectangle(DragIndex - 1)
                DropLine.X = rect.X
                DropLine.Y = rect.Y + rect.Height
                DropLine.X2 = rect.X + rect.Width
                DropLine.Y2 = rect.Y + rect.Height
            Else
                rect = lst.GetItemRectangle(DragIndex)
                DropLine.X = rect.X
                DropLine.Y = rect.Y
                DropLine.X2 = rect.X + rect.Width
                DropLine.Y2 = rect.Y
            End If
            g.DrawLine(Pens.Red, DropLine.X, DropLine.Y, DropLine.X2, DropLine.Y2)
            g.Dispose()
            DropLine.IsDrawn = True
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws a field name. The event args draw the background and focus rectangle, and the
    ''' text is drawn white for a selected item and black otherwise, offset 2 pixels from the left
    ''' and top. Calls with no item (an index below 0) draw nothing.
    ''' </summary>
    Private Sub lstFields_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstFields.DrawItem
        Dim lst As ListBox
        Dim ForeColor As Color
        Try
            If e.Index < 0 Then Exit Sub

            lst = CType(sender, ListBox)

            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                ForeColor = Color.White
            Else
                ForeColor = Color.Black
            End If
            e.DrawBackground()
            Using TextBrush As New SolidBrush(ForeColor)
                e.Graphics.DrawString(lst.Items(e.Index).ToString, e.Font, TextBrush, 2, e.Bounds.Y + 2)
            End Using
            e.DrawFocusRectangle()
        Catch ex As Exception
            HandleError(True, ex, "", "lst_DrawItem")
        End Try
    End Sub

    ''' <summary>
    ''' The press point is recorded only when a field is selected, because only the selected field
    ''' can be dragged.
    ''' </summary>
    Private Sub lstFields_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFields.MouseDown
        Dim lst As ListBox = CType(sender, ListBox)
        If lst.SelectedIndex < 0 Then
            Exit Sub
        End If
        MouseDownPoint.X = e.X
        MouseDownPoint.Y = e.Y
    End Sub

    ''' <summary>
    ''' Starts a drag of the selected field's name once the left button is held and the pointer has
    ''' moved more than 3 pixels from the press point on either axis. DoDragDrop does not return
    ''' until the drag ends.
    ''' </summary>
    Private Sub lstFields_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFields.MouseMove
        Dim lst As ListBox = CType(sender, ListBox)

        If e.Button = Windows.Forms.MouseButtons.Left And lst.SelectedIndex >= 0 Then
            If Math.Abs(MouseDownPoint.X - e.X) > 3 Or Math.Abs(MouseDownPoint.Y - e.Y) > 3 Then
                MouseDownPoint.Y = e.Y
                DraggingFile = True
                lst.DoDragDrop(lst.Items.Item(lst.SelectedIndex).ToString, DragDropEffects.Move Or DragDropEffects.Copy)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Modify is disabled before the newly selected field's properties are loaded, since freshly
    ''' loaded values have no pending change.
    ''' </summary>
    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        Dim lst As ListBox = CType(sender, ListBox)
        If lst.SelectedIndex > -1 Then
            btnModifyField.Enabled = False
            GetFieldProperties(CStr(lst.Items.Item(lst.SelectedIndex)))
        End If
    End Sub

    Private Sub txtFieldName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldName.Enter
        UserInFieldName = True
    End Sub

    Private Sub txtFieldName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldName.Leave
        UserInFieldName = False
    End Sub

    ''' <summary>
    ''' Only typing by the user enables Modify; text set by GetFieldProperties arrives while
    ''' UserInFieldName is False.
    ''' </summary>
    Private Sub txtFieldName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldName.TextChanged
        If UserInFieldName Then
            btnModifyField.Enabled = True
        End If
    End Sub

    Private Sub txtFieldSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldSize.Enter
        UserInFieldSize = True
    End Sub

    Private Sub txtFieldSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldSize.Leave
        UserInFieldSize = False
    End Sub

    ''' <summary>
    ''' Works the same way for the size box, gated by UserInFieldSize.
    ''' </summary>
    Private Sub txtFieldSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldSize.TextChanged
        If UserInFieldSize Then
            btnModifyField.Enabled = True
        End If
    End Sub

    Private Sub cboDataType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataType.Enter
        UserInFieldType = True
    End Sub

    Private Sub cboDataType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataType.Leave
        UserInFieldType = False
    End Sub


    ''' <summary>
    ''' Reacts only to selections the user makes. Choosing AutoNumber when the table already has one
    ''' is refused, and the combo is put back on the entry matching the loaded type in
    ''' cboDataType.Tag. That reselection re-enters this handler, which finds the type unchanged and
    ''' does nothing more. Otherwise, a type that differs from the Tag enables Modify and switches
    ''' the size box on for Text and off for any other type.
    ''' </summary>
    Private Sub cboDataType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataType.SelectedIndexChanged
        Dim index As Integer
        Dim NewType As DAO.DataTypeEnum

        Try
            If UserInFieldType Then
                If cboDataType.SelectedIndex > -1 Then
                    If cboDataType.SelectedIndex = AutoNumberComboIndex And HasAutoNumberField Then
                        MsgBox("You cannot have more than one AutoNumber field!")
                        For index = 0 To cboDataType.Items.Count - 1
                            If index <> AutoNumberComboIndex AndAlso CType(cboDataType.Items(index), DATA_TYPE_ITEM).FieldType = CInt(cboDataType.Tag) Then
                                cboDataType.SelectedIndex = index
                            End If
                        Next
                        Exit Sub
                    End If
                    NewType = CType(cboDataType.Items(cboDataType.SelectedIndex), DATA_TYPE_ITEM).FieldType()
                    If cboDataType.Tag <> NewType Then
                        btnModifyField.Enabled = True
                        If cboDataType.SelectedIndex > -1 Then
                            If NewType = DAO.DataTypeEnum.dbText Then
                                ' 50 is filled in only when the box is empty, so a size the user
                                ' already typed is kept; for non-text types the box is cleared.
                                If txtFieldSize.Text = "" Then txtFieldSize.Text = CStr(50)
                                lblFieldSize.Enabled = True
                                txtFieldSize.Enabled = True
                            Else
                                txtFieldSize.Text = ""
                                lblFieldSize.Enabled = False
                                txtFieldSize.Enabled = False
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "cboDataType_SelectedIndexChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Adds one field to the current table from AddFieldForm. FillDataTypeCombo receives True only
    ''' when the table has no AutoNumber field yet, the inverse of HasAutoNumberField. Text fields
    ''' take their size from the dialog. Whatever happens after OK, the Finally reloads the field
    ''' list, which also recomputes HasAutoNumberField.
    ''' </summary>
    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        Dim FieldName As String
        Dim FieldType As DAO.DataTypeEnum
        Dim AutoNumber As Boolean
        Dim FieldSize As Integer
        Dim NewField As DAO.Field

        Dim dlgAddField As New AddFieldForm
        If HasAutoNumberField Then
            FillDataTypeCombo(dlgAddField.cboDataType, False)
        Else
            FillDataTypeCombo(dlgAddField.cboDataType, True)
        End If
        If dlgAddField.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            FieldName = dlgAddField.txtFieldName.Text
            FieldType = CType(dlgAddField.cboDataType.Items(dlgAddField.cboDataType.SelectedIndex), DATA_TYPE_ITEM).FieldType()
            AutoNumber = CType(dlgAddField.cboDataType.Items(dlgAddField.cboDataType.SelectedIndex), DATA_TYPE_ITEM).AutoNumber

            NewField = New DAO.FieldClass
            Try
                If FieldType = DAO.DataTypeEnum.dbText Then
                    FieldSize = CInt(dlgAddField.txtFieldSize.Text)
                    NewField = CurDb.TableDefs(CurTableName).CreateField(FieldName, FieldType, FieldSize)
                Else
                    NewField = CurDb.TableDefs.Item(CurTableName).CreateField(FieldName, FieldType)
                    ' The AutoNumber choice is applied only to a Long field. Attributes is a bit
                    ' mask, so Or adds the auto-increment bit without clearing the others.
                    If FieldType = DAO.DataTypeEnum.dbLong Then
                        If AutoNumber Then
                            NewField.Attributes = NewField.Attributes Or DAO.FieldAttributeEnum.dbAutoIncrField
                        End If
                    End If
                End If
                CurDb.TableDefs.Item(CurTableName).Fields.Append(NewField)
            Catch ex As Exception
                HandleError(True, ex, "", "btnAddField_Click")
            Finally
                GetFieldsForTable(CurTableName)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Carries the name, type and size shown in the properties box into the field. The Tags hold the field as
    ''' GetFieldProperties loaded it. The indexes on the field are taken off and appended again afterwards.
    ''' </summary>
    Private Sub btnModifyField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim OldName, NewName As String
        Dim OldType, NewType As DAO.DataTypeEnum
        Dim OldSize As Integer = 0
        Dim NewSize As Integer = 0
        Dim WhatChanged As Integer = 0
        Dim ThisTable As DAO.TableDef
        Dim ThisField As DAO.Field
        Dim ThisIndex As DAO.Index
        Dim Rs As DAO.Recordset
        Dim FieldValue As Object

        ' Nothing is done unless both a field and a type are selected.
        If lstFields.SelectedIndex < 0 Or cboDataType.SelectedIndex < 0 Then Exit Sub
        ' The old values come from the Tags set by GetFieldProperties; a missing size Tag, as for
        ' non-text fields, counts as size 0.
        OldName = CStr(txtFieldName.Tag)
        NewName = txtFieldName.Text
        OldType = CType(cboDataType.Tag, DAO.DataTypeEnum)
        NewType = CType(cboDataType.Items(cboDataType.SelectedIndex), DATA_TYPE_ITEM).FieldType
        If Not txtFieldSize.Tag Is Nothing Then OldSize = CInt(txtFieldSize.Tag)
        If NewName = "" Then
            MsgBox("You must enter a field name!", MsgBoxStyle.Exclamation, "Entry Error")
            Exit Sub
        End If
        ' The duplicate check ignores changes of case alone, so renaming Name to NAME passes here
        ' and is then applied as a rename.
        If LCase(NewName) <> LCase(OldName) And FieldExists(NewName) Then
            MsgBox("This field name already exists in this table!", MsgBoxStyle.Exclamation, "Entry Error")
            Exit Sub
        End If
        If NewType = DAO.DataTypeEnum.dbText Then
            ' A size must be from 1 to 255. Byte.TryParse rejects non-numbers and anything outside
            ' 0 to 255, and the Val test rejects 0. For example, "300", "abc" and "0" all fail,
            ' while "50" passes.
            If Val(txtFieldSize.Text) < 1 Or Not Byte.TryParse(txtFieldSize.Text, Nothing) Then
                MsgBox("You must enter value between 1 and 255 for a field size!", MsgBoxStyle.Exclamation, "Entry Error")
                Exit Sub
            End If
            NewSize = CInt(txtFieldSize.Text)
            ' WhatChanged gathers ChangeType flags with Or, so a rename plus a resize carries both
            ' NameChanged and SizeChanged. Size counts only for Text fields, and with no flags set
            ' the handler returns without touching the database.
            If NewSize <> OldSize Then WhatChanged = WhatChanged Or ChangeType.SizeChanged
        End If
        If NewName <> OldName Then WhatChanged = WhatChanged Or ChangeType.NameChanged
        If NewType <> OldType Then WhatChanged = WhatChanged Or ChangeType.TypeChanged
        If WhatChanged = 0 Then Exit Sub

        Try
            ' Only type or size changes can invalidate stored values, so only they go through
            ' LookupCanHandleNewProperties and the scan below; a plain rename skips both.
            If (WhatChanged And (ChangeType.TypeChanged Or ChangeType.SizeChanged)) <> 0 Then
                If Not LookupCanHandleNewProperties(OldName, WhatChanged, OldType, NewType, OldSize, NewSize) Then Exit Sub
                ' The values already in the table are checked against the new type and size; the user is asked once.
                Rs = CurDb.OpenRecordset("Select * From [" & CurTableName & "]", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                Do While Not Rs.EOF
                    FieldValue = Rs.Fields(OldName).Value
                    ' Null values are skipped. The scan stops at the first value ValueIsOK
                    ' rejects; if the user declines, the handler exits before anything is changed,
                    ' and the Finally still reloads the lists.
                    If Not IsDBNull(FieldValue) AndAlso ValueIsOK(CStr(FieldValue), NewType, NewSize) <> ValueCheck.OK Then
                        If MsgBox("Some of the values in this field will not be valid if you continue with this change!" & vbCrLf & vbCrLf & _
                            "Are you sure you want to change this field's properties?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Field Properties Error") <> MsgBoxResult.Yes Then Exit Sub
                        Exit Do
                    End If
                    Rs.MoveNext()
                Loop
                Rs.Close()
            End If

            ' The indexes are gathered under OldName before the field is altered, because after a
            ' rename the field no longer answers to that name.
            Dim SavedIndexes() As DAO.Index = GetIndexesForThisField(OldName, NewName)
            ThisTable = CurDb.TableDefs(CurTableName)
            ThisField = ThisTable.Fields(OldName)
            ' Each property is set on the table's live field only when its flag is on, so an
            ' unchanged property is never rewritten.
            If (WhatChanged And ChangeType.NameChanged) <> 0 Then ThisField.Name = NewName
            If (WhatChanged And ChangeType.TypeChanged) <> 0 Then ThisField.Type = NewType
            If (WhatChanged And ChangeType.SizeChanged) <> 0 Then ThisField.Size = NewSize
            For Each ThisIndex In SavedIndexes
                ThisTable.Indexes.Append(ThisIndex)
            Next
            ' Only a rename touches the other tables that refer to the field by name.
            If (WhatChanged And ChangeType.NameChanged) <> 0 Then
                FixViewMapForField(OldName, NewName)
                FixLookupAndAttributeData(OldName, NewName)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "btnModifyField_Click")
        Finally
            ' The lists are rebuilt whether or not the change succeeded, so the controls show what
            ' is actually stored.
            GetFieldsForTable(CurTableName)
            FillIndexCombo(cboIndexes)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each listed field's list position as its OrdinalPosition; for example, the third name
    ''' in the list gets 2. The Fields collection is then refreshed. The Finally reloads the list
    ''' sorted by the stored ordinals, so it shows what was saved even if a write failed.
    ''' </summary>
    Private Sub btnSaveFieldPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFieldPosition.Click
        Dim index As Integer
        Dim ThisTable As DAO.TableDef

        ThisTable = CurDb.TableDefs(CurTableName)

        Try
            For index = 0 To lstFields.Items.Count - 1
                CType(ThisTable.Fields(lstFields.Items(index).ToString), DAO.Field).OrdinalPosition = CShort(index)
            Next
            ThisTable.Fields.Refresh()
            btnSaveFieldPosition.Enabled = False
        Catch ex As Exception
            HandleError(True, ex, "", "btnSaveFieldPosition_Click")
        Finally
            GetFieldsForTable(CurTableName)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected field once OkToDeleteField agrees. The View_Map row for the table is
    ''' removed if this field is one of the columns it names. Matching rows are removed from the
    ''' table's _U and _L lookup tables and from Attr_Map, and so is every index that uses the
    ''' field. Only then is the field itself deleted. The cleanup steps each have their own Try, so
    ''' a failure is reported and the following steps still run.
    ''' </summary>
    Private Sub btnDeleteField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteField.Click
        Dim FieldToDelete As String
        Dim LookupTableName As String
        Dim LkUdb As DAO.Database = Nothing
        Dim ThisTable As DAO.TableDef
        Dim Immrs As DAO.Recordset = Nothing
        Dim strSql1, FileNmeFld, PathField, Reserved As String

        If lstFields.SelectedIndex < 0 Then Exit Sub

        FieldToDelete = CStr(lstFields.Items(lstFields.SelectedIndex))

        Try
            If Not OkToDeleteField(FieldToDelete) Then Exit Sub
            ThisTable = CurDb.TableDefs(CurTableName)

            'Delete the record in View_Map
            'Delete the record in the TABLENAME_U lookup table
            'Delete the record in the TABLENAME_L lookup table
            'Delete the record in the Attr_Map table
            Immrs = Nothing

            Try
                FileNmeFld = ""
                PathField = ""
                Reserved = ""
                If TableExistsInThisDB(CurDb, "View_Map") Then
                    ' Single quotes in names are doubled so the name stays one SQL string literal.
                    ' Like with no wildcard characters in the name matches the whole name.
                    strSql1 = "Select * From [View_Map] Where [TableName] Like '" & Replace(CurTableName, "'", "''") & "'"
                    Immrs = CurDb.OpenRecordset(strSql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    If Immrs.RecordCount > 0 Then
                        Immrs.MoveFirst()
                        If Not IsDBNull(Immrs.Fields("FileNmeFld").Value) Then FileNmeFld = CStr(Immrs.Fields("FileNmeFld").Value)
                        If Not IsDBNull(Immrs.Fields("Path_Field").Value) Then PathField = CStr(Immrs.Fields("Path_Field").Value)
                        If Not IsDBNull(Immrs.Fields("Reserved1").Value) Then Reserved = CStr(Immrs.Fields("Reserved1").Value)
                        ' The row is deleted only when the field being deleted is the one it uses
                        ' as FileNmeFld, Path_Field or Reserved1, compared without regard to case.
                        Select Case LCase(FieldToDelete)
                            Case LCase(FileNmeFld), LCase(PathField), LCase(Reserved)
                                Immrs.Delete()
                        End Select
                    End If
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "btnDeleteField_Click, Deleting ViewMap record")
            Finally
                If Not Immrs Is Nothing Then
                    Immrs.Close()
                End If
            End Try

            Try
                LookupTableName = ""
                ' LookupFile lies beside the datafile, as set in cboTables_SelectedIndexChanged;
                ' when the file is absent, the _U and _L steps are skipped. The lookup tables are
                ' named after the data table with _U or _L appended, for example Customers_U.
                If IO.File.Exists(LookupFile) Then
                    LkUdb = dbEng.OpenDatabase(LookupFile)
                    LookupTableName = CurTableName & "_U"
                    If TableExistsInThisDB(LkUdb, LookupTableName) Then
                        strSql1 = "Select * From [" & LookupTableName & "] Where [FieldName] = '" & Replace(FieldToDelete, "'", "''") & "'"
                        Immrs = LkUdb.OpenRecordset(strSql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        If Immrs.RecordCount > 0 Then
                            Immrs.MoveFirst()
                            ' The SQL already filters on FieldName; the loop repeats the test
                            ' without regard to case and deletes each matching row before moving
                            ' on.
                            Do While Not Immrs.EOF
                                If LCase(Immrs.Fields("FieldName").Value) = LCase(FieldToDelete) Then Immrs.Delete()
                                Immrs.MoveNext()
                            Loop
                        End If
                        Immrs.Close()
                    End If

                    LookupTableName = CurTableName & "_L"
                    If TableExistsInThisDB(LkUdb, LookupTableName) Then
                        strSql1 = "Select * From [" & LookupTableName & "] Where [FieldName] = '" & Replace(FieldToDelete, "'", "''") & "'"
                        Immrs = LkUdb.OpenRecordset(strSql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        If Immrs.RecordCount > 0 Then
                            Immrs.MoveFirst()
                            Do While Not Immrs.EOF
                                If LCase(Immrs.Fields("FieldName").Value) = LCase(FieldToDelete) Then Immrs.Delete()
                                Immrs.MoveNext()
                            Loop
                        End If
                        Immrs.Close()
                    End If
                End If


                ' Every Attr_Map row for this table and field is removed, not just the first.
                If TableExistsInThisDB(LkUdb, "Attr_Map") Then
                    strSql1 = "Select * From [Attr_Map] Where [Table_Name] Like '" & Replace(CurTableName, "'", "''") & "' And [Field_Name] Like '" & Replace(FieldToDelete, "'", "''") & "'"
                    Immrs = LkUdb.OpenRecordset(strSql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    If Immrs.RecordCount > 0 Then
                        Immrs.MoveFirst()
                        Do While Not Immrs.EOF
                            Immrs.Delete()
                            Immrs.MoveNext()
                        Loop
                    End If
                    Immrs.Close()
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "btnDeleteField_Click, Deleting Lookup records")
            Finally
                ' The lookup database is closed in the Finally whatever happened in this step.
                If Not LkUdb Is Nothing Then
                    LkUdb.Close()
                    LkUdb = Nothing
                End If
            End Try

            Try
                Dim ThisIndex As DAO.Index
                Dim ThisField As DAO.Field
                Dim IndexNo As Integer

                ' Indexes are walked from last to first so that deleting one does not shift the
                ' positions still to be visited. An index is dropped as soon as any of its fields
                ' is the one being deleted, so no index refers to the field when it is removed.
                For IndexNo = ThisTable.Indexes.Count - 1 To 0 Step -1
                    ThisIndex = ThisTable.Indexes(IndexNo)
                    For Each ThisField In ThisIndex.Fields
                        If LCase(ThisField.Name) = LCase(FieldToDelete) Then
                            ThisTable.Indexes.Delete(ThisIndex.Name)
                            Exit For
                        End If
                    Next
                Next
            Catch ex As Exception
                HandleError(True, ex, "", "btnDeleteField_Click, Deleting Indexes")
            End Try

            'Actually delete the field
            ThisTable.Fields.Delete(FieldToDelete)

        Catch ex As Exception
            HandleError(True, ex, "", "btnDeleteField_Click")
            If Not LkUdb Is Nothing Then LkUdb.Close()
        Finally
            ' The field list is reloaded whether or not the delete went through.
            GetFieldsForTable(CurTableName)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a table name and refuses one that already exists. It then builds the table in
    ''' memory: an ID Long AutoNumber field with a primary, required, unique index named ID, plus
    ''' the first user field from AddFieldForm. The TableDef is appended to the database only after
    ''' both fields and the index are in place, so cancelling the dialog leaves nothing in the
    ''' database.
    ''' </summary>
    Private Sub btnNewTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewTable.Click
        Dim FieldName As String
        Dim FieldType As DAO.DataTypeEnum = 0
        Dim NewField As DAO.Field
        Dim NewIndex As DAO.Index
        Dim NewTable As DAO.TableDef
        Dim NewTableName As String = ""
        Dim strPrompt As String
        Dim strTitle As String
        Dim dlgAddField As AddFieldForm
        Dim FieldSize As Integer
        Dim index As Integer
        Try
            strPrompt = "Enter a Name for your new Table: "
            strTitle = "Create Table"
            NewTableName = InputBox(strPrompt, strTitle)
            If NewTableName <> "" Then
                If TableExistsInThisDB(CurDb, NewTableName) Then
                    MsgBox("This table name already exists!", MsgBoxStyle.Critical, "Add Table")
                    Exit Sub
                End If
                NewTable = CurDb.CreateTableDef(NewTableName)
                dlgAddField = New AddFieldForm
                dlgAddField.lblHeader.Text = "Please enter the properties for the first field of your new table:"
                dlgAddField.IsFirstField = True
                FillDataTypeCombo(dlgAddField.cboDataType, True)
                If dlgAddField.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    NewField = New DAO.FieldClass
                    FieldName = "ID"
                    FieldType = DAO.DataTypeEnum.dbLong
                    NewField = NewTable.CreateField(FieldName, FieldType)
                    NewField.Attributes = NewField.Attributes Or DAO.FieldAttributeEnum.dbAutoIncrField
                    NewTable.Fields.Append(NewField)
                    NewIndex = NewTable.CreateIndex("ID")
                    NewField = NewIndex.CreateField("ID")
                    NewIndex.Primary = True
                    NewIndex.Required = True
                    NewIndex.Unique = True
                    NewIndex.Fields.Append(NewField)
                    NewTable.Indexes.Append(NewIndex)

                    NewField = New DAO.FieldClass
                    FieldName = dlgAddField.txtFieldName.Text
                    FieldType = CType(dlgAddField.cboDataType.Items(dlgAddField.cboDataType.SelectedIndex), DATA_TYPE_ITEM).FieldType()
                    ' Text fields take their size from the dialog; other types are created with no
                    ' size argument.
                    If FieldType = DAO.DataTypeEnum.dbText Then
                        FieldSize = CInt(dlgAddField.txtFieldSize.Text)
                        NewField = NewTable.CreateField(FieldName, FieldType, FieldSize)
                    Else
                        NewField = NewTable.CreateField(FieldName, FieldType)
                    End If
                    NewTable.Fields.Append(NewField)
                    CurDb.TableDefs.Append(NewTable)
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "btnNewTable_Click")
        Finally
            FillTablesCombo()
            ' Selecting the new table raises cboTables_SelectedIndexChanged, which sets
            ' CurTableName and loads the fields before the explicit reload here. An empty name
            ' matches no item, and a refused existing name selects that existing table.
            For index = 0 To cboTables.Items.Count - 1
                If cboTables.Items.Item(index) = NewTableName Then
                    cboTables.SelectedIndex = index
                    lstFields.Items.Clear()
                    GetFieldsForTable(CurTableName)
                End If
            Next
        End Try
    End Sub


    ''' <summary>
    ''' Renames the current table and updates View_Map and the lookup and attribute data to match.
    ''' CurTableName still holds the old name when it is passed to the fix-up helpers along with the
    ''' new name; it changes only when FillTablesCombo in the Finally selects the table again. A
    ''' blank or cancelled name makes FillTablesCombo select the first table, and an existing name
    ''' is refused and then selected.
    ''' </summary>
    Private Sub btnRenameTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenameTable.Click
        Dim NewTableName As String = ""
        Dim ThisTable As DAO.TableDef
        Try
            NewTableName = InputBox("Please enter a new name for this Table:", "Rename Table")
            If NewTableName <> "" Then
                If TableExistsInThisDB(CurDb, NewTableName) Then
                    MsgBox("This table name already exists!", MsgBoxStyle.Critical, "Add Table")
                    Exit Sub
                End If
                ThisTable = CurDb.TableDefs(CurTableName)
                ThisTable.Name = NewTableName
                FixViewMapForTable(CurTableName, NewTableName)
                FixLookupAndAttributeDataForTable(CurTableName, NewTableName)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "btnRenameTable_Click")
        Finally
            FillTablesCombo(NewTableName)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, and only with at least two tables listed, deletes the current table. It
    ''' then removes the table's View_Map row, its _U and _L tables in the lookup file, and its
    ''' Attr_Map rows. CurTableName still holds the removed table's name for these steps, until
    ''' FillTablesCombo in the Finally selects the first remaining table.
    ''' </summary>
    Private Sub btnRemoveTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveTable.Click
        Dim LookupDb As DAO.Database = Nothing
        Dim Message As String = ""
        Dim strSql1 As String
        Dim Immrs As DAO.Recordset
        Dim TableName As String

        Try
            ' The count is taken from the listed tables, which leave out system and mapping
            ' tables.
            If cboTables.Items.Count < 2 Then
                MsgBox("You cannot delete the only Table in the Datafile!", MsgBoxStyle.Critical, "Delete Table")
                Exit Sub
            End If
            Message = "Deleting a table will lose all data stored within it!"
            Message = Message & vbCrLf & vbCrLf & "Are you sure you wish to delete the " & CurTableName & " table?"
            If MsgBox(Message, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Table") <> MsgBoxResult.Yes Then Exit Sub

            'Delete the table
            'Delete the View_Map records for the table
            'Deleteing the TABNAME_U and TABNAME_L tables in the lookup file
            'Delete the Attr_Map records for the table in the lookup file
            CurDb.TableDefs.Delete(CurTableName)
            CurDb.TableDefs.Refresh()
            If TableExistsInThisDB(CurDb, "View_Map") Then
                strSql1 = "Select * From [View_Map] Where [TableName] Like '" & Replace(CurTableName, "'", "''") & "'"
                Immrs = CurDb.OpenRecordset(strSql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' Each of these View_Map blocks deletes at most the first row whose TableName
                ' matches.
                If Immrs.RecordCount > 0 Then
                    Immrs.MoveFirst()
                    Immrs.Delete()
                End If
                Immrs.Close()
            End If
            If TableExistsInThisDB(CurDb, "View_Map") Then
                strSql1 = "Select * From [View_Map] Where [TableName] Like '" & Replace(CurTableName, "'", "''") & "'"
                Immrs = CurDb.OpenRecordset(strSql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If Immrs.RecordCount > 0 Then
                    Immrs.MoveFirst()
                    Immrs.Delete()
                End If
                Immrs.Close()
            End If
            ' The lookup tables are dropped outright, while Attr_Map is shared, so only its rows
            ' for this table are deleted.
            If IO.File.Exists(LookupFile) Then
                LookupDb = dbEng.OpenDatabase(LookupFile)
                TableName = CurTableName & "_U"
                If TableExistsInThisDB(LookupDb, TableName) Then
                    LookupDb.TableDefs.Delete(TableName)
                End If
                TableName = CurTableName & "_L"
                If TableExistsInThisDB(LookupDb, TableName) Then
                    LookupDb.TableDefs.Delete(TableName)
                End If
                TableName = "Attr_Map"
                If TableExistsInThisDB(LookupDb, TableName) Then
                    strSql1 = "Select * From [Attr_Map] Where [Table_Name] Like '" & Replace(CurTableName, "'", "''") & "'"
                    Immrs = LookupDb.OpenRecordset(strSql1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    If Immrs.RecordCount > 0 Then
                        Immrs.MoveFirst()
                        Do While Not Immrs.EOF
                            Immrs.Delete()
                            Immrs.MoveNext()
                        Loop
                    End If
                    Immrs.Close()
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "btnRemoveTable_Click")
        Finally
            ' The lookup database is closed whether or not the steps above succeeded.
            If Not LookupDb Is Nothing Then
                LookupDb.Close()
            End If
            FillTablesCombo()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a single-field index from AddIndexForm that is neither primary nor required, and is
    ''' unique only if its box is checked. The fields offered are the current table's fields in
    ''' collection order. The Finally refills the index list and selects the new index; if the
    ''' dialog was cancelled, NewIndexName is still empty and nothing is selected.
    ''' </summary>
    Private Sub btnNewIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewIndex.Click
        Dim NewIndexName As String = ""
        Dim FieldName As String
        Dim dlgIndex As New AddIndexForm
        Dim NewIndex As DAO.Index
        Dim NewField As DAO.Field
        Dim ThisField As DAO.Field

        Try
            dlgIndex.cboFields.Items.Clear()
            For Each ThisField In CurDb.TableDefs(CurTableName).Fields
                dlgIndex.cboFields.Items.Add(ThisField.Name)
            Next
            If dlgIndex.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                FieldName = CStr(dlgIndex.cboFields.Items(dlgIndex.cboFields.SelectedIndex))
                NewIndexName = dlgIndex.txtIndexName.Text
                NewIndex = CurDb.TableDefs(CurTableName).CreateIndex(NewIndexName)
                NewField = NewIndex.CreateField(FieldName)
                NewIndex.Primary = False
                NewIndex.Required = False
                NewIndex.Unique = dlgIndex.chkUnique.Checked
                NewIndex.Fields.Append(NewField)
                CurDb.TableDefs(CurTableName).Indexes.Append(NewIndex)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "btnNewIndex_Click")
        Finally
            FillIndexCombo(cboIndexes, NewIndexName)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected index by name after confirmation. The index list is refilled in the
    ''' Finally, which leaves no index selected.
    ''' </summary>
    Private Sub btnRemoveIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveIndex.Click
        Dim IndexToDelete As String
        Dim Message As String

        Try

            If cboIndexes.SelectedIndex < 0 Then
                Exit Sub
            End If
            IndexToDelete = CStr(cboIndexes.Items(cboIndexes.SelectedIndex))
            Message = "Are you sure you wish to delete the '" & IndexToDelete & "' index?"
            If MsgBox(Message, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Index") <> MsgBoxResult.Yes Then Exit Sub
            CurDb.TableDefs(CurTableName).Indexes.Delete(IndexToDelete)
        Catch ex As Exception
            HandleError(True, ex, "", "btnRemoveIndex_Click")
        Finally
            FillIndexCombo(cboIndexes)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Remove Index in step with the index selection after CheckButtons has set its initial
    ''' state.
    ''' </summary>
    Private Sub cboIndexes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIndexes.SelectedIndexChanged
        If cboIndexes.SelectedIndex < 0 Then
            btnRemoveIndex.Enabled = False
        Else
            btnRemoveIndex.Enabled = True
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Creating a new datafile is handed entirely to CreateDBFromTemplate.
    ''' </summary>
    Private Sub mCreateNewDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mCreateDatabase.Click
        CreateDBFromTemplate()
    End Sub

    Private Sub mClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saving under another name is handed entirely to SaveDBAsDialog; the menu item is enabled
    ''' only while a database is open.
    ''' </summary>
    Private Sub mSaveDatabaseAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mSaveDatabaseAs.Click
        SaveDBAsDialog()
    End Sub
End Class
