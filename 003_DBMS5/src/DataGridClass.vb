#Region "Option and Import Statements"
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

#End Region ' Option and Import Statements

Public Class DataGridClass
#Region "Special Class for Drawing Name and Row Index"
    ''' <summary>
    ''' Pairs a drawing path with the view row it came from, plus an optional layout or sheet taken
    ''' from the row.
    ''' </summary>
    Private Class DRAWING_INFO
        Private mDrawing As String
        Private mRowIndex As Integer
        Private mLayout As String = ""

        Public Sub New(ByVal DrawingFile As String, ByVal RowIndex As Integer)
            mDrawing = DrawingFile
            mRowIndex = RowIndex
        End Sub

#Region "Properties defined here are"
        ' DrawingFile (Readonly)
        ' LayoutName (ReadWrite)
        ' RowIndex (ReadOnly)
#End Region ' Properties defined here are

#Region "Read Only Properties Here"
        ' This is a READ ONLY Property
        Public ReadOnly Property DrawingFile() As String
            Get
                DrawingFile = mDrawing
            End Get
        End Property
#End Region ' Read Only Properties Here
#Region "Read Write Properties Here"
        ' This is a READ ONLY Property
        Public ReadOnly Property RowIndex() As Integer
            Get
                RowIndex = mRowIndex
            End Get
        End Property
        ' This is a READ WRITE Property
        Public Property LayoutName() As String
            Get
                LayoutName = mLayout
            End Get
            Set(ByVal value As String)
                mLayout = value
            End Set
        End Property
#End Region ' Read Write Properties Here
    End Class

#End Region ' Special Class for Drawing Name and Row Index

    ' New special class to hold information about the sort
    Public Class SortChangedArgs
        Public SortField As String
        Public SortDirection As String

        ''' <summary>
        ''' Rebuilds the bracketed form, e.g. SortField "Part No" and "desc" give "[Part No] DESC".
        ''' With an empty sort it gives "[] ".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "[" & SortField & "] " & UCase(SortDirection)
        End Function

        ''' <summary>
        ''' Parses a DataView sort string. For "[Part No] DESC" the bracketed text becomes SortField
        ''' "Part No", with its space kept, and the rest gives SortDirection "DESC". Spaces outside
        ''' the brackets are dropped. Text with no brackets is taken whole as the field name. After
        ''' the first closing bracket every other letter, comma included, goes into the direction,
        ''' so only the first bracketed name is ever the SortField. An empty string leaves both
        ''' fields as Nothing.
        ''' </summary>
        Public Sub New(ByVal SortString As String)
            Dim mChar As String
            Dim mFieldFlag As Boolean = False
            Dim mFieldString As String = ""
            Dim mDirString As String = ""

            If SortString <> "" Then
                mFieldFlag = True
                For Index As Integer = 0 To SortString.Length - 1
                    mChar = SortString.Substring(Index, 1)
                    If mChar = "[" Then
                    ElseIf mChar = "]" Then
                        mFieldFlag = False
                    ElseIf mChar = " " Then
                        If mFieldFlag = True Then
                            mFieldString = mFieldString & mChar
                        Else
                            mFieldFlag = False
                        End If
                    Else
                        If mFieldFlag = True Then
                            mFieldString = mFieldString & mChar
                        Else
                            mDirString = mDirString & mChar
                        End If
                    End If
                Next
                SortField = mFieldString
                SortDirection = UCase(mDirString)
            End If
        End Sub
    End Class ' SortChangedArgs : End Class

    ' VIEW_TYPE is used to determine what view is shown in the DataGrid.
    ' The Different Views are being combined, so this is sort of important.
    Public Enum VIEW_TYPE
        AllRecords = 1
        Filtered = 2
        NewRecords = 3
    End Enum

#Region "Variable Declaration Section"
    Private mDataGrid As DataGridView
    Private mParent As DevComponents.DotNetBar.TabControlPanel
    Private mDataView As DataView
    Private mDataTable As DataTable
    Private mCurRow As DataRow
    Private mEnableEdit As Boolean = False
    Private mSelectedIndexes() As Integer
    Private mTableInfo As DBMS_DataClass.DATA_TABLE_INFO
    Private mGridStyle As DataGridTableStyle
    Private mBackgroundColor As Color
    Private mHeaderBackColor As Color
    Private mGridLineColor As Color
    Private mCaptionBar As Label
    Private mHasChanges As Boolean
    Private WithEvents mBmb As BindingManagerBase
    Private mDateFormat As String = "MM/dd/yy"
    Private mAllowAdd As Boolean = False
    Private mViewType As VIEW_TYPE
    Private mCancelDelete As Boolean = False
    Private SelectedForDeleteCount As Integer = 0
    Private mCellBackColor As Color
    Private mTabItem As DevComponents.DotNetBar.TabItem
    Private mAutoSizeCells As Boolean = False
    Private mAutoSizeHeaders As Boolean = False
    Private mDoNotSendSortNotification As Boolean = False
    ''' <summary>
    ''' Unique-field value of the row to make current again after the next sort. Nothing means no
    ''' row is saved.
    ''' </summary>
    Private mCurIDValue As Object = Nothing
    Private mInChangeDataView As Boolean = False
    ''' <summary>
    ''' Set by a middle-button drag start. It makes DragOver fill each crossed cell of the same
    ''' column.
    ''' </summary>
    Private mCopyAll As Boolean = False
    Private mEditingCell As Boolean = False
    ''' <summary>
    ''' The cell the current edit combo belongs to, so clicks on that cell leave its combo visible.
    ''' </summary>
    Private mCellBeingEdited As DataGridViewCell = Nothing

    ' This variable is the Sort information
    Private mSortField As String = ""

    ' This variable is used for the Copy function, so the user doesn't
    ' have to pick options each time.
    Private mCopyToFolder As String = ""

    ' Declaration of the events this class will send out
    Public Event SortChanged(ByVal sender As Object, ByVal e As SortChangedArgs)
    Public Event SelectionChanged(ByVal sender As Object)
    Public Event UserAddedRow(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs)
    Public Event NeedViewMap(ByVal sender As Object, ByVal MyTable As DataTable)
    Public Event GridIsEmpty(ByVal sender As Object)

#End Region ' Variable Declaration Section

#Region "Public Functions Defined here are"
    <System.ComponentModel.Description("Just a dummy function")>
    Public Sub New()
        mDataGrid = New DataGridView
    End Sub


    Public Sub New(ByVal Parent As Object, ByVal BackgroundColor As Color, _
                   Optional ByVal Caption As String = "")

        mDataGrid = New DataGridView
        ' The parent must be a TabControlPanel. Its TabItem decides whether edit combos are shown.
        mParent = CType(Parent, DevComponents.DotNetBar.TabControlPanel)
        mBackgroundColor = BackgroundColor
        mHeaderBackColor = Color.FromArgb(142, 179, 231)
        mGridLineColor = Color.FromArgb(172, 202, 240)

#Region "Set Caption Style"
        mCaptionBar = New Label

        With mCaptionBar
            .Height = 18
            ' Only display the caption bar, if one is passed
            If Caption = "" Then
                .Visible = False
            Else
                .Text = Caption
                .TextAlign = ContentAlignment.MiddleLeft
                .Dock = DockStyle.Top
                .Visible = True
                .BackColor = Color.FromArgb(0, 84, 227)
                .ForeColor = Color.White
            End If
        End With
#End Region ' Set Caption Style

#Region "Set DataGrid Style"
        With mDataGrid
            ' Needed for the right- and middle-button drag copy between cells.
            .AllowDrop = True
            .Dock = DockStyle.Fill
            .Name = "DbGrid1"
            ' Rows are added through AddRecord or the AllowAdd setting, and deleted through
            ' DeleteSelectedRecords.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersWidth = 30
            .ColumnHeadersHeight = 20
            .RowTemplate.Height = 18
            .RowTemplate.MinimumHeight = 12
            .RowTemplate.DefaultCellStyle.Padding = New Padding(0, 0, 0, 0)

            ' Both flags still hold their initial False here, so this always gives None. Later
            ' changes go through SetSizingModes.
            If mAutoSizeCells = True Then
                If mAutoSizeHeaders = True Then
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                Else
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
                End If
            Else
                If mAutoSizeHeaders Then
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
                Else
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                End If
            End If

            .RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
            .BackgroundColor = mBackgroundColor
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = mHeaderBackColor
            .RowHeadersDefaultCellStyle.BackColor = mHeaderBackColor
            .GridColor = mGridLineColor

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
#End Region ' Set DataGrid Style

#Region "Add DataGrid and Other Controls to Parent"
        ' The caption is added after the grid, so the caption docked to the top takes the top
        ' strip and the filled grid takes the rest.
        Parent.controls.add(mDataGrid)
        Parent.controls.add(mCaptionBar)
#End Region ' Add DataGrid and Other Controls to Parent

        ' An empty array rather than Nothing, so Length can be read before the first selection.
        ReDim mSelectedIndexes(-1)

#Region "Add Event Handlers"
        AddHandler mDataGrid.ClientSizeChanged, AddressOf DataGrid_ClientSizeChanged
        AddHandler mDataGrid.ColumnWidthChanged, AddressOf DataGrid_ColumnWidthChanged
        AddHandler mDataGrid.MouseUp, AddressOf DataGrid_MouseUp
        AddHandler mDataGrid.UserAddedRow, AddressOf DataGrid_UserAddedRow
        AddHandler mDataGrid.RowHeaderMouseDoubleClick, AddressOf DataGrid_RowHeaderMouseDoubleClick
        AddHandler mDataGrid.CellMouseDoubleClick, AddressOf DataGrid_CellMouseDoubleClick
        AddHandler mDataGrid.SelectionChanged, AddressOf DataGrid_SelectionChanged
        AddHandler mDataGrid.CellFormatting, AddressOf DataGrid_CellFormatting
        AddHandler mDataGrid.CellPainting, AddressOf DataGrid_CellPainting
        AddHandler mDataGrid.RowPrePaint, AddressOf DataGrid_RowPrePaint
        AddHandler mDataGrid.Scroll, AddressOf DataGrid_Scroll
        AddHandler mDataGrid.CellBeginEdit, AddressOf DataGrid_CellBeginEdit
        AddHandler mDataGrid.KeyUp, AddressOf DataGrid_KeyUp
        AddHandler mDataGrid.CellMouseClick, AddressOf DataGrid_CellMouseClick
        AddHandler mDataGrid.Sorted, AddressOf DataGrid_Sorted
        AddHandler mDataGrid.RowsAdded, AddressOf DataGrid_RowsAdded
        AddHandler mDataGrid.CellMouseDown, AddressOf DataGrid_CellMouseDown
        AddHandler mDataGrid.CellMouseUp, AddressOf DataGrid_CellMouseUp
        AddHandler mDataGrid.DragDrop, AddressOf DataGrid_DragDrop
        AddHandler mDataGrid.DragOver, AddressOf DataGrid_DragOver
        AddHandler mDataGrid.CellEndEdit, AddressOf DataGrid_CellEndEdit
        AddHandler mDataGrid.CellValidating, AddressOf DataGrid_CellValidating
        AddHandler mDataGrid.DataError, AddressOf DataGrid_DataError
#End Region ' Add Event Handlers
    End Sub
#End Region ' Public Functions Defined here are

#Region "Properties Defined Here are"
    ' AllowAdd (ReadWrite)
    ' AutoSizeCells (ReadWrite)
    ' AutoSizeHeaders (ReadWrite)
    ' Caption (ReadWrite)
    ' CurrentRow (ReadOnly)
    ' CurrentSort (ReadWrite)
    ' DataTable (ReadWrite)
    ' DataView (ReadWrite) Returns the one defined in this class.
    '          When set to anything other than the one in this class,
    '          returns the defined one, otherwise it uses thisone for
    '          everything to add filters and the like.
    ' DateFormat (ReadWrite)
    ' EditEnabled (ReadWrite) Turns on/off edit in designated table
    ' Enabled (ReadWrite)
    ' NumberOfSelectedRows (Readonly)
    ' RecordPosition (ReadWrite)
    ' RowCount  (ReadOnly)
    ' RowHeight (ReadWrite)
    ' TabItem (ReadWrite)
    ' ViewType (ReadWrite)

#Region "ReadWrite Properties: should allow AddField and AllowDelete to be assigned."
    Public Property AllowAdd() As Boolean
        Get
            AllowAdd = mAllowAdd
        End Get
        Set(ByVal Allow As Boolean)
            mAllowAdd = Allow
            mDataGrid.AllowUserToAddRows = mAllowAdd
        End Set
    End Property

    Public Property AutoSizeCells() As Boolean
        Get
            AutoSizeCells = mAutoSizeCells
        End Get
        Set(ByVal sizeCells As Boolean)
            If Me.mAutoSizeCells = sizeCells Then Exit Property
            mAutoSizeCells = sizeCells
            SetSizingModes()
        End Set
    End Property

    Public Property AutoSizeHeaders() As Boolean
        Get
            AutoSizeHeaders = mAutoSizeHeaders
        End Get
        Set(ByVal sizeHeaders As Boolean)
            If Me.mAutoSizeHeaders = sizeHeaders Then Exit Property
            mAutoSizeHeaders = sizeHeaders
            SetSizingModes()
        End Set
    End Property

    Public Property Caption() As String
        Get
            Caption = mCaptionBar.Text
        End Get
        Set(ByVal Cap As String)
            mCaptionBar.Text = Cap
        End Set
    End Property

    Public Property CurrentSort() As String
        Get
            If Not mDataView Is Nothing Then
                CurrentSort = mDataView.Sort
            Else
                CurrentSort = ""
            End If
        End Get
        Set(ByVal SortFields As String)
            If Not mDataView Is Nothing Then
                mDataView.Sort = SortFields
            End If
        End Set
    End Property

    Public Property DataTable() As DataTable
        Get
            DataTable = mDataTable
        End Get
        Set(ByVal table As DataTable)
            ' The table info is reloaded only when the table object changes. The view is always
            ' rebound, so setting the same table again still refreshes the grid.
            If mDataTable Is table = False Then
                mDataTable = table
                ChangeTable()
            End If
            ' Make sure DataView gets rebound in case this is called before
            ' RefreshFromDatafile.
            ChangeDataView(mDataTable.DefaultView)
        End Set
    End Property

    Public Property DataView() As DataView
        Get
            DataView = mDataView
        End Get
        Set(ByVal dview As DataView)
            ' The table is taken from the view, so a view on a different table also reloads that
            ' table's info.
            If mDataTable Is dview.Table = False Then
                mDataTable = dview.Table
                ChangeTable()
            End If
            ChangeDataView(dview)
        End Set
    End Property

    Public Property DateFormat() As String
        Get
            DateFormat = mDateFormat
        End Get
        Set(ByVal dateForm As String)
            mDateFormat = dateForm
            ChangeDateFormat()
        End Set
    End Property

    Public Property EditEnabled() As Boolean
        Get
            EditEnabled = mEnableEdit
        End Get
        Set(ByVal EnableEdit As Boolean)

            ' Check to see if the table is editable before allowing by way of modifying EnableEdit.
            If EnableEdit = True AndAlso Not mDataTable Is Nothing Then
                ' A table whose TableInfo is not Editable can never be put into edit mode. This
                ' needs ChangeTable to have loaded mTableInfo first.
                If Not mTableInfo.Editable Then EnableEdit = False
            End If

            Try
                mEnableEdit = EnableEdit

                ' Row-header selection in edit mode lets a click go to a cell for editing.
                ' Full-row selection is used otherwise, so clicks select whole rows for the file
                ' actions.
                If mEnableEdit = True Then
                    mDataGrid.ReadOnly = False
                    mDataGrid.AllowUserToAddRows = mAllowAdd
                    mDataGrid.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect

                    If mParent.TabItem.IsSelected Then
                    End If
                Else
                    mEditingCell = False

                    mDataGrid.ReadOnly = True
                    mDataGrid.AllowUserToAddRows = False
                    mDataGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect

                    ' Clear up any Edit Combos that may be visible
                    If mDataTable Is Nothing = False Then
                        For Each col As DataColumn In mDataTable.Columns
                            Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO = _
                                CType(col.ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)

                            If mFieldInfo.HasLookUps AndAlso _
                                        mFieldInfo.EditCombo Is Nothing = False Then
                                mFieldInfo.EditCombo.Visible = False

                                ' Remove handlers for Edit Combo
                                RemoveHandler mFieldInfo.EditCombo.SelectedIndexChanged, AddressOf EditCombo_SelectedIndexChanged
                                RemoveHandler mFieldInfo.EditCombo.TextChanged, AddressOf EditCombo_TextChanged
                                If mFieldInfo.EditCombo.Parent Is Me Then mFieldInfo.EditCombo.Parent = Nothing
                            End If
                        Next
                    End If

                End If
            Catch ex As Exception
                HandleError(True, ex, "", "DataGridClass.EditEnabled")
            End Try
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Enabled = mDataGrid.Enabled
        End Get
        Set(ByVal GridEnabled As Boolean)
            mDataGrid.Enabled = GridEnabled
        End Set
    End Property

    Public Property RecordPosition() As Integer
        Get
            If Not mBmb Is Nothing Then
                RecordPosition = mBmb.Position
            End If
        End Get
        Set(ByVal RecPos As Integer)
            ' Set Record position using Binding Managers if possible.
            If RecPos > -1 And RecPos < mDataView.Count Then
                If Not mBmb Is Nothing Then
                    mBmb.Position = RecPos
                End If
            End If
        End Set
    End Property

    Public Property RowHeight() As Integer
        Get
            RowHeight = mDataGrid.RowTemplate.Height
        End Get
        Set(ByVal NewHeight As Integer)
            ' Heights below the template minimum are raised to it. With the minimum of 12 set in
            ' the constructor, a request for 8 gives 12.
            If NewHeight = mDataGrid.RowTemplate.Height Then Exit Property
            If NewHeight < mDataGrid.RowTemplate.MinimumHeight Then
                mDataGrid.RowTemplate.Height = mDataGrid.RowTemplate.MinimumHeight
            Else
                mDataGrid.RowTemplate.Height = NewHeight
            End If
        End Set
    End Property

    Public Property TabItem() As DevComponents.DotNetBar.TabItem
        Get
            TabItem = mTabItem
        End Get
        Set(ByVal tabItem1 As DevComponents.DotNetBar.TabItem)
            mTabItem = tabItem1
        End Set
    End Property

    Public Property ViewType() As VIEW_TYPE
        Get
            ViewType = mViewType
        End Get
        Set(ByVal view As VIEW_TYPE)
            ' Values outside the enum keep the previous colour. Refresh repaints the cells with
            ' the new colour.
            mViewType = view
            ' Select Appropriate Color
            Select Case mViewType
                Case VIEW_TYPE.AllRecords : mCellBackColor = Color.White
                Case VIEW_TYPE.Filtered : mCellBackColor = Color.LightCyan
                Case VIEW_TYPE.NewRecords : mCellBackColor = Color.Yellow
            End Select

            mDataGrid.Refresh()

        End Set
    End Property

#End Region ' ReadWrite Properties: should allow AddField and AllowDelete to be assigned.

#Region "ReadOnly Properties: DataGrid, TabItem, CellBackColor, and SelectedRow can only be examined."
    Public ReadOnly Property CurrentRow() As DataRow
        Get
            ' Needs a bound view and a current position of 0 or more.
            CurrentRow = mDataView(mBmb.Position).Row
        End Get
    End Property

    Public ReadOnly Property NumberOfSelectedRows() As Integer
        Get
            ' Return Number of selected rows, if any.
            NumberOfSelectedRows = mDataGrid.SelectedRows.Count
        End Get
    End Property

    Public ReadOnly Property RowCount() As Integer
        Get
            RowCount = mDataGrid.Rows.Count
        End Get
    End Property

#End Region ' ReadOnly Properties: DataGrid, TabItem, CellBackColor, and SelectedRow can only be examined.

#End Region ' Properties Defined Here are

#Region "Methods Defined Here are"
    ' AddRecord
    ' DataView
    ' DeleteSelectedRecords
    ' EndEdit
    ' RefreshFromDatafile
    ' Refresh
    ' SaveChanges
    ' ViewSelectedImages
    ' PrintSelectedImages
    ' SelectRowForThisDrawing
    ' ResetColumnProperties
    ' SetRecordPositionToThisUniqueValue

#Region "Add a new record to the datagrid"
    Public Sub AddRecord()
        ' Add new record to table (Which causes a redisplay of the view)

        If EditEnabled Then
            Try
                Dim NewRecord As DataRow = mDataTable.NewRow

                For Each column As DataGridViewColumn In mDataGrid.Columns
                    Dim mFieldInfo = CType(mDataTable.Columns(column.Name).ExtendedProperties("FieldInfo"), _
                        DBMS_DataClass.DATA_FIELD_INFO)

                    'Add the default field to the table when a new record is added.
                    '(Note: If the field does not have a default value for it, just leave it 
                    '       as it is)
                    If mFieldInfo.DefaultValue <> "" Then _
                            NewRecord(column.Name) = mFieldInfo.DefaultValue
                Next

                'Only need to add the new record to the data table and the rest
                '  will take care of itself...The new row will automatically show
                '  up in the database, as well as the data grid.  
                mDataTable.Rows.Add(NewRecord)
            Catch ex As Exception
                HandleError(True, ex, "", "DataGridClass.AddRecord")
            End Try
        End If

    End Sub

#End Region ' Add a new record to the datagrid

#Region "Delete the currently selected record(s) from the datagrid"
    Public Sub DeleteSelectedRecords()
        ' Delete the current record (Which causes a redisplay of the view)
        ' This routine does not ask the user if they want to delete the record(s),
        ' that needs to be done before you call this one.
        Dim DelMessage As String = ""
        Dim SelectedRowViews() As DataRow
        Dim Index As Integer
        Dim GrossDelete As Boolean = False

        Try
            Call DebugOutput("In DeleteSelectedRecords")

            If mDataGrid.SelectedRows.Count > 1 Then
                DelMessage = "Are you sure you wish to delete these records?"
            Else
                DelMessage = "Are you sure you wish to delete this record?"
            End If

            ' If Here we are Validated, otherwise do nothing
            Call DebugOutput("DeleteSelectedRecords: after prompt")
            ' Nothing is deleted unless the user answers Yes here. Callers such as the Delete key
            ' handler therefore do not prompt on their own.
            If MsgBox(DelMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete Records") _
                                                                = MsgBoxResult.Yes Then
                ' Rows are captured as DataRow references before any delete. Removing or deleting
                ' rows shifts the grid's selection and indexes, so indexes must not be used once
                ' the loop starts.
                ReDim SelectedRowViews(mDataGrid.SelectedRows.Count - 1)

                For Index = 0 To mDataGrid.SelectedRows.Count - 1
                    SelectedRowViews(Index) = mDataView(mDataGrid.SelectedRows.Item(Index).Index).Row
                Next Index

                Call DebugOutput("mDataGrid.SelectedRows.Count: " & mDataGrid.SelectedRows.Count)

                For Index = 0 To SelectedRowViews.Length - 1
                    ' A row added since the last save has no database record. It is removed from
                    ' the table outright, while saved rows are only marked Deleted.
                    If SelectedRowViews(Index).RowState = DataRowState.Added Then
                        ' Remove unsaved record here.  COMMITDELETE will not work on these
                        mDataTable.Rows.Remove(SelectedRowViews(Index))
                        Call DebugOutput("DeleteSelectedRecords: removed added row")
                    Else
                        SelectedRowViews(Index).Delete()
                        Call DebugOutput("DeleteSelectedRecords: deleted saved row")
                        GrossDelete = True
                    End If
                Next Index
                ' RemoveDeletedRecords runs once after the loop, and only when at least one saved
                ' row was marked.
                If GrossDelete = True Then
                    Call RemoveDeletedRecords(mDataTable)
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DataGridClass.DeleteSelectedRecords")
        End Try
    End Sub
#End Region ' Delete the currently selected record(s) from the datagrid

#Region "Inform DataGRid that an EditEnd has been commited"
    Public Sub EndEdit()
        Me.mEditingCell = False
        ' The pending edit is only pushed through the binding manager once ListChanged has seen a
        ' change.
        If mHasChanges Then mBmb.EndCurrentEdit()
    End Sub
#End Region ' Inform DataGRid that an EditEnd has been commited

#Region "Calls GetDrawingNameForThisIndex For each Selected Index"
    ' This one creates an array of Drawings found.
    Public Function GetSelectedImages() As String()
        Dim mReturnValue() As String
        Dim mDrawingName As String

        ReDim mReturnValue(-1)

        If GetSelectedIndexes() > 0 Then
            For Index = 0 To mSelectedIndexes.Length - 1
                mDrawingName = GetDrawingNameForThisIndex(mSelectedIndexes(Index))
                If mDrawingName <> "" Then
                    ReDim Preserve mReturnValue(UBound(mReturnValue) + 1)
                    mReturnValue(UBound(mReturnValue)) = mDrawingName
                End If
            Next
        End If

        Return mReturnValue
    End Function
#End Region ' Calls GetDrawingNameForThisIndex For each Selected Index

#Region "Launches the Selected Images if any, or the current record"
    Public Sub LaunchSelectedImages()
        Dim mIntegerArray(0) As Integer

        ' With nothing selected the current row is used. A position of -1 means there is no
        ' current row, and nothing is launched.
        If GetSelectedIndexes() < 1 Then
            ' Just do current record
            If mBmb.Position >= 0 Then
                mIntegerArray(0) = mBmb.Position
                LaunchFiles(mIntegerArray)
            End If
        Else
            ' Do all selected Images
            LaunchFiles(mSelectedIndexes)
        End If
    End Sub
#End Region ' Launches the Selected Images if any, or the current record

#Region "Prints the Selected Images if any, or the current record"
    Public Sub PrintSelectedImages()
        Dim mIntegerArray(0) As Integer

        If GetSelectedIndexes() < 1 Then
            ' Just do current record
            If mBmb.Position >= 0 Then
                mIntegerArray(0) = mBmb.Position
                PrintFiles(mIntegerArray)
            End If
        Else
            ' Do all selected Images
            PrintFiles(mSelectedIndexes)
        End If
    End Sub
#End Region ' Prints the Selected Images if any, or the current record

#Region "Refresh information in DataGrid to DataGrid."
    Public Sub Refresh()
        ' Public Sub to refresh data in grid
        mDataGrid.Refresh()
    End Sub
#End Region ' Refresh information in DataGrid to DataGrid.

#Region "Refresh information in the DataGrid."
    Public Sub RefreshFromDatafile()
        ' Refresh the Dataview and update screen
        Dim OldIDValue As Object = Nothing, mAutoView As Boolean

        mAutoView = gDB.AutoView
        Try
            Call DebugOutput("in RefreshFromDatafile, AutoView = " & gDB.AutoView.ToString)
            If mDataView Is Nothing Then
                Call DebugOutput("in RefreshFromDatafile, AmDataView Is Nothing")
                Exit Sub
            End If

            ' AutoView is switched off during the reload and restored in Finally, even when the
            ' reload fails or exits early.
            gDB.AutoView = False

            ' The current row's unique value is saved before Clear and Fill, because row positions
            ' after the reload need not match the old ones.
            If mDataView.Count > 0 And mTableInfo.UniqueField <> "" Then
                OldIDValue = mDataView(mBmb.Position).Item(mTableInfo.UniqueField)
            End If

            mDataView.Table.Clear()
            mTableInfo.DataAdapter.Fill(mDataView.Table)

            ' New stuff
            If OldIDValue Is Nothing = False Then
                ' A failed comparison leaves the position where Fill left it rather than reporting
                ' an error.
                Try
                    For RowNo As Integer = 0 To mDataView.Count - 1
                        If mDataView.Item(RowNo).Item(mTableInfo.UniqueField) = OldIDValue Then
                            mBmb.Position = RowNo
                            Exit For
                        End If
                    Next
                Catch
                End Try
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "DataGridClass.RefreshFromDatafile")
        Finally
            gDB.AutoView = mAutoView
        End Try
    End Sub
#End Region ' Refresh information in the DataGrid.

    Public Sub ResetColumnProperties()
        SetColumnSizesAndHeaders()
    End Sub

#Region "Save changes to database after options selected by user."
    Public Sub SaveChanges()
        If mTableInfo.Editable Then
            ' Save changes to database
            Dim ChangedValue As DataTable = mDataView.Table.GetChanges

            If ChangedValue IsNot Nothing Then
                mTableInfo.DataAdapter.Update(ChangedValue)
                mDataView.Table.AcceptChanges()
            End If
        End If
    End Sub
#End Region

#Region "Sets current record so its drawing is displayed."
    Public Function SelectRowForThisDrawing(ByVal DrawingFile As String) As Boolean
        ' Give it a Drawing file, and it selects that row, if any, in the data grid

        If mDataGrid.Rows.Count = 0 Then Return False
        If DrawingFile = "" Then Return False

        Dim mRowIndex As Integer
        Dim mPath, mFile As String
        Dim mSort As String
        mPath = ""
        mFile = ""

        ' Save and cancel sort condition
        mSort = mDataView.Sort

        Try
            ' Only try this if we have a drawing field
            If mTableInfo.ViewMapInfo.HasViewMap Then

                ' Find only works on the columns the view is sorted by. The sort is switched to
                ' the drawing fields for the lookup and put back in Finally, which also runs after
                ' each Return.
                mDoNotSendSortNotification = True

                If mTableInfo.ViewMapInfo.PathInSingleField = True Then
                    ' Cases where path is in one field (Either ABS or REL Path)
                    mDataView.Sort = "[" & mTableInfo.ViewMapInfo.FileNameField & "]"
                    mRowIndex = mDataView.Find(DrawingFile)
                Else
                    ' Cases where path is in two fields (Path & File Name Only)
                    mPath = Path.GetDirectoryName(DrawingFile)
                    If mTableInfo.ViewMapInfo.UseBackslash Then mPath = mPath & "\"
                    mFile = Path.GetFileName(DrawingFile)
                    mDataView.Sort = "[" & mTableInfo.ViewMapInfo.FileNameField & _
                                     "], [" & mTableInfo.ViewMapInfo.PathField & "]"
                    mRowIndex = mDataView.Find(New String() {mFile, mPath})
                End If
                If mRowIndex > -1 Then
                    mBmb.Position = mRowIndex
                    If mTableInfo.UniqueField <> "" Then
                        ' Storing the unique value lets a later sort bring this row back as
                        ' current.
                        mCurIDValue = mDataView(mRowIndex).Item(mTableInfo.UniqueField)
                    End If
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DataGridClass.SelectRowForThisDrawing")
            Return False
        Finally
            ' Restore Sort Condition
            mDataView.Sort = mSort
            mDoNotSendSortNotification = False
        End Try
    End Function
#End Region ' Sets current record so its drawing is displayed.

    Public Sub SetRecordPositionToThisUniqueValue(ByVal ValueForUniqueField As Object)
        ' In some cases, like with UserAddedRow, tthe ID Field is not set
        ' so we go throught it and try to set it properly here instead.

        If ValueForUniqueField Is Nothing = False And _
                    mDataView.Count > 0 And mTableInfo.UniqueField <> "" Then
            Try
                For RowNo As Integer = 0 To mDataView.Count - 1
                    If mDataView.Item(RowNo).Item(mTableInfo.UniqueField) = ValueForUniqueField Then
                        mBmb.Position = RowNo
                        Exit For
                    End If
                Next

            Catch
            End Try
        End If
    End Sub

#Region "Views the Selected Images if any, or the current record"
    Public Sub ViewSelectedImages()
        Dim mIntegerArray(0) As Integer

        If GetSelectedIndexes() < 1 Then
            ' Just do current record
            If mBmb.Position >= 0 Then
                mIntegerArray(0) = mBmb.Position
                ViewFiles(mIntegerArray)
            End If
        Else
            ViewFiles(mSelectedIndexes)
        End If
    End Sub
#End Region ' Views the Selected Images if any, or the current record
#End Region ' Methods Defined Here are

#Region "DataGrid Events here"

    Private Sub DataGrid_CellEndEdit(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        mEditingCell = False
        mCellBeingEdited = Nothing
    End Sub

    Private Sub DataGrid_CellMouseDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        Dim DataGrid As DataGridView = CType(sender, DataGridView)

        ' The CellMouseDown event can also occur when clicking on column and
        ' row headers so don't allow anything in that case
        If Not (e.RowIndex = -1 Or e.ColumnIndex = -1) Then
            ' If right or middle mouse button is depressed, start dragging.
            ' NOTE: If another button is depressed, we should note(?) that
            '       to determine how much to copy.
            If mEnableEdit And mEditingCell = False Then
                If e.Button = Windows.Forms.MouseButtons.Middle Then
                    mCopyAll = True
                Else
                    mCopyAll = False
                End If
                With CType(sender, DataGridView)
                    If e.Button = Windows.Forms.MouseButtons.Right _
                        Or e.Button = Windows.Forms.MouseButtons.Middle Then
                        .DoDragDrop(.Item(e.ColumnIndex, e.RowIndex), _
                                    DragDropEffects.Copy)
                    End If
                End With
            End If
        End If
    End Sub

    Private Sub DataGrid_CellMouseUp( _
        ByVal sender As Object, _
        ByVal e As DataGridViewCellMouseEventArgs)

        ' A right click on the header of the current sort column asks for a prefix and jumps to
        ' the first row, in view order, whose value starts with it, ignoring case. For example,
        ' "ab" matches "ABC-100".
        If e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim mFieldName As String = mDataGrid.Columns(e.ColumnIndex).Name
                If mFieldName = mSortField Then
                    Dim mValue As String = InputBox("Please enter a value to jump to:", gVars.AppTitle, "")
                    If mValue <> "" Then
                        mValue = LCase(mValue)
                        Dim mFound As Boolean = False
                        For Index = 0 To mDataView.Count - 1
                            Dim mCompare As String = LCase(mDataView(Index)(mFieldName).ToString)
                            If mCompare.Length >= mValue.Length Then
                                If Microsoft.VisualBasic.Left(mCompare, mValue.Length) = mValue Then
                                    mBmb.Position = Index
                                    mFound = True
                                    Exit For
                                End If
                            End If
                        Next
                        If mFound = False Then
                            MsgboxA("No match found!")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub DataGrid_DataError( _
        ByVal sender As Object, _
                                  ByVal e As DataGridViewDataErrorEventArgs)

        Select Case e.Context

            Case DataGridViewDataErrorContexts.Commit
                HandleError(True, Nothing, "Could not commit row changes to the database!", "DataGrid_DataError")

            Case DataGridViewDataErrorContexts.RowDeletion
                HandleError(True, Nothing, "Had an error when deleting this record!", "DataGrid_DataError")

            Case DataGridViewDataErrorContexts.ClipboardContent
                HandleError(True, Nothing, "Could not copy to clipboard!", "DataGrid_DataError")

            Case DataGridViewDataErrorContexts.Parsing
                HandleError(True, Nothing, "Could not properly parse data in row " & _
                                           e.RowIndex.ToString & "!", "DataGrid_DataError")

            Case DataGridViewDataErrorContexts.Formatting
                HandleError(True, Nothing, "Had a formating error in row " & _
                                                   e.RowIndex.ToString & "!", "DataGrid_DataError")

            Case DataGridViewDataErrorContexts.Display
                ' While rejected changes are being rolled back, display errors are expected and
                ' are cancelled without a message.
                If gDB.IsRejectingChanges Then
                    e.Cancel = True
                    Exit Sub
                Else
                    HandleError(True, Nothing, "Had a display error in row " & _
                                               e.RowIndex.ToString & "!", "DataGrid_DataError")
                End If

            Case Else
                HandleError(False, Nothing, "Had an error context " & e.Context.ToString & _
                                            " in row " & e.RowIndex.ToString & "!", _
                                            "DataGrid_DataError")
        End Select
    End Sub

    Private Sub DataGrid_CellValidating(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)

        ' Only edits started through CellBeginEdit are checked. Empty text and the grid's new row
        ' are let through unchecked.
        If mEditingCell = True Then
            If e.FormattedValue.ToString <> "" Then
                If mDataGrid.Rows(e.RowIndex).IsNewRow = False Then
                    Dim mFieldInfo = CType(mDataTable.Columns(mDataGrid.Columns(e.ColumnIndex).Name). _
                                       ExtendedProperties("FieldInfo"), _
                                       DBMS_DataClass.DATA_FIELD_INFO)

                    If mFieldInfo.ValueIsOK(e.FormattedValue.ToString, False) = False Then
                        ' Cancelling keeps the cell in edit mode until the value passes ValueIsOK.
                        ' A value that is too long is flagged on the row rather than with a
                        ' message box.
                        e.Cancel = True
                        Select Case mFieldInfo.FalureCause
                            Case DBMS_DataClass.DATA_FIELD_INFO.ValueFailure.IncorrectDataType
                                MsgBox("The value is not the correct data type for this field!", MsgBoxStyle.Critical, "Data Error")
                            Case DBMS_DataClass.DATA_FIELD_INFO.ValueFailure.ValueTooLong
                                mDataGrid.Rows(e.RowIndex).ErrorText = "the value is too long for this field"
                        End Select
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub DataGrid_DragDrop(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.DragEventArgs)

        ' Only text box cells are taken as a payload, so drags from other cell types are ignored.
        If e.Data.GetDataPresent(GetType(Windows.Forms.DataGridViewTextBoxCell)) Then
            Dim dnode As DataGridViewCell = _
                CType(e.Data.GetData(GetType(Windows.Forms.DataGridViewTextBoxCell)), _
                    Windows.Forms.DataGridViewCell)

            With CType(sender, DataGridView)
                Dim clientPoint As Point = .PointToClient(New Point(e.X, e.Y))
                Dim hti As DataGridView.HitTestInfo = .HitTest(clientPoint.X, clientPoint.Y)
                Dim mFieldInfo = CType(mDataTable.Columns(.Columns(dnode.ColumnIndex).Name) _
                    .ExtendedProperties("FieldInfo"), _
                    DBMS_DataClass.DATA_FIELD_INFO)

                If hti.Type = DataGridViewHitTestType.Cell Then
                    Dim dgc As DataGridViewCell = .Item(hti.ColumnIndex, hti.RowIndex)
                    Dim mFieldInfoTarget = CType(mDataTable.Columns(.Columns(dgc.ColumnIndex).Name) _
                        .ExtendedProperties("FieldInfo"), _
                        DBMS_DataClass.DATA_FIELD_INFO)

                    ' A single drop may land in any column, but it is only accepted when the
                    ' target cell's value type equals the source field's data type and the target
                    ' is not locked to a lookup list.
                    If dgc.ValueType Is mFieldInfo.DataType And _
                        mFieldInfoTarget.LockedToLookUp = False Then
                        dgc.Value = dnode.Value
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub DataGrid_DragOver( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.DragEventArgs)
        Dim clientPoint As Point
        Dim hti As DataGridView.HitTestInfo

        With CType(sender, DataGridView)
            clientPoint = .PointToClient(New Point(e.X, e.Y))
            hti = .HitTest(clientPoint.X, clientPoint.Y)
            Dim dnode As DataGridViewCell = _
                CType(e.Data.GetData(GetType(Windows.Forms.DataGridViewTextBoxCell)), _
                    Windows.Forms.DataGridViewCell)

            If hti.Type = DataGridViewHitTestType.Cell Then
                e.Effect = DragDropEffects.Copy
                ' In copy-all mode the value is written as the pointer passes each cell of the
                ' source column. For example, a middle-drag down five rows fills all five without
                ' a drop. Since the column is the same, no type check is needed.
                If mCopyAll = True AndAlso dnode IsNot Nothing AndAlso _
                    dnode.ColumnIndex = hti.ColumnIndex Then
                    .Item(hti.ColumnIndex, hti.RowIndex).Value _
                        = dnode.Value
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End With
    End Sub

    Private Sub DataGrid_CellMouseClick(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        ' A left click on a column header comes before the sort it starts. Saving the current
        ' row's unique value here lets DataGrid_Sorted find that row again after the rows reorder.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso _
            e.RowIndex = -1 AndAlso _
            mTableInfo.UniqueField <> "" Then
            mCurIDValue = mDataGrid.CurrentRow.Cells.Item(mTableInfo.UniqueField).Value
        End If

        If mEnableEdit Then
            Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO

            ' Clear up any Edit Combos that may be visible
            For Index = 0 To mDataGrid.Columns.Count - 1

                mFieldInfo = CType(mDataTable.Columns(mDataGrid.Columns(Index).Name). _
                    ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)

                ' Hides every edit combo except the one for the cell now being edited, so a click
                ' elsewhere clears stale combos.
                If mFieldInfo.HasLookUps AndAlso _
                            mFieldInfo.EditCombo Is Nothing = False AndAlso _
                            (e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse _
                            mCellBeingEdited Is mDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex) = False) Then

                    mFieldInfo.EditCombo.Visible = False
                End If
            Next Index
        End If
    End Sub

    Private Sub DataGrid_CellBeginEdit(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)

        Dim locationOfComboBox As Rectangle
        Dim matchIndex As Integer

        ' Edit combos are only shown when editing is on and this grid's tab is the one in front.
        If mEnableEdit And mParent.TabItem.IsSelected Then
            mEditingCell = True

            Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO = _
                    CType(mDataTable.Columns(mDataGrid.Columns(e.ColumnIndex).Name). _
                    ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)

            If mFieldInfo.HasLookUps Then

                Dim TempArray() As String
                Dim mCurrentCell As DataGridViewCell
                ' Get the boundaries of the cell that is about to enter edit mode 
                locationOfComboBox = Me.mDataGrid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
                ' One edit combo is created per field on first use and then kept in the field
                ' info. It is reused for every cell of that column and is parented on the grid so
                ' it can sit over a cell.
                If mFieldInfo.EditCombo Is Nothing Then
                    ' Set up new edit combo box
                    mFieldInfo.EditCombo = New ComboBox
                    mFieldInfo.EditCombo.DropDownStyle = mFieldInfo.LookUpCombo.DropDownStyle
                    ReDim TempArray(mFieldInfo.LookUpCombo.Items.Count - 1)
                    mFieldInfo.LookUpCombo.Items.CopyTo(TempArray, 0)

                    mFieldInfo.EditCombo.Items.AddRange(TempArray)

                    mFieldInfo.EditCombo.Parent = mDataGrid
                End If

                mFieldInfo.EditCombo.Bounds = locationOfComboBox

                ' Get matching index for for control and select if possible 
                mCurrentCell = mDataGrid.CurrentRow.Cells(e.ColumnIndex)

                mCellBeingEdited = mCurrentCell

                ' Add a place on EditedCombo to store the cell it's editing
                mFieldInfo.EditCombo.Tag = mCurrentCell

                ' Special handling for Dropdown type where you may not have an index value
                If mFieldInfo.EditCombo.DropDownStyle = ComboBoxStyle.DropDown Then
                    ' The handler is detached while the text is loaded from the cell. Otherwise
                    ' setting the combo would write straight back into the cell it is just being
                    ' positioned on.
                    RemoveHandler mFieldInfo.EditCombo.TextChanged, AddressOf EditCombo_TextChanged
                    mFieldInfo.EditCombo.Text = mCurrentCell.Value.ToString
                    AddHandler mFieldInfo.EditCombo.TextChanged, AddressOf EditCombo_TextChanged
                Else
                    ' Set up Edit Combo to new cell
                    RemoveHandler mFieldInfo.EditCombo.SelectedIndexChanged, AddressOf EditCombo_SelectedIndexChanged
                    If mCurrentCell.Value.ToString = "" Then
                        mFieldInfo.EditCombo.SelectedIndex = -1
                    Else
                        matchIndex = mFieldInfo.EditCombo.Items.IndexOf(mCurrentCell.Value)

                        If matchIndex > -1 Then
                            mFieldInfo.EditCombo.SelectedIndex = matchIndex
                        Else
                            ' A cell value missing from the lookup list is added to this combo's
                            ' items so it can still be shown selected. The list for that field
                            ' grows by each such value.
                            mFieldInfo.EditCombo.Items.Add(mCurrentCell.Value)
                            mFieldInfo.EditCombo.SelectedItem = mCurrentCell.Value
                        End If
                    End If
                    AddHandler mFieldInfo.EditCombo.SelectedIndexChanged, AddressOf EditCombo_SelectedIndexChanged
                End If

                mFieldInfo.EditCombo.Visible = True
            End If

            ' Clear up any Edit Combos that may be visible
            For Index = 0 To mDataGrid.Columns.Count - 1

                mFieldInfo = CType(mDataTable.Columns(mDataGrid.Columns(Index).Name). _
                    ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)

                If mFieldInfo.HasLookUps AndAlso _
                            mFieldInfo.EditCombo Is Nothing = False AndAlso _
                            Index <> e.ColumnIndex Then

                    mFieldInfo.EditCombo.Visible = False
                End If
            Next Index

        End If
    End Sub

    Private Sub DataGrid_CellFormatting(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

        e.CellStyle.BackColor = mCellBackColor
    End Sub

    ' This Sub handles the Combo Box display during the Paint mode 
    Private Sub DataGrid_CellPainting(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO

        ' Skip the column and row headers
        If e.RowIndex <> -1 And e.ColumnIndex <> -1 Then

            If mEnableEdit And mParent.TabItem.IsSelected Then
                If (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
                    mFieldInfo = CType(mDataTable.Columns(mDataGrid.Columns(e.ColumnIndex).Name) _
                        .ExtendedProperties("FieldInfo"), _
                        DBMS_DataClass.DATA_FIELD_INFO)

                    If mFieldInfo.HasLookUps AndAlso mFieldInfo.EditCombo Is Nothing = False AndAlso _
                        CType(mFieldInfo.EditCombo.Tag, DataGridViewCell).IsInEditMode Then
                        mFieldInfo.EditCombo.Bounds = e.CellBounds
                        mFieldInfo.EditCombo.Visible = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub DataGrid_CellMouseDoubleClick(ByVal sender As System.Object, _
                                              ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Dim datagrid As DataGridView = CType(sender, DataGridView)

        ' Verify that the row headers were not double-clicked.
        If e.ColumnIndex >= 0 AndAlso datagrid.ReadOnly = True Then
            ViewFiles(New Integer() {e.RowIndex})
        End If
    End Sub

    Private Sub DataGrid_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' If nec. modify scroll bar position
        If mDataGrid.ClientSize.Height > (mDataGrid.RowTemplate.Height * 2) AndAlso _
            mDataGrid.CurrentCell IsNot Nothing Then
            mDataGrid.FirstDisplayedScrollingRowIndex = _
                mDataGrid.CurrentCell.RowIndex
        End If
    End Sub


    ' These two handlers monitor the column width of each column. The idea is that
    ' if column width is changed then adjust datagrid column width here.
    Private Sub DataGrid_ColumnWidthChanged(ByVal sender As Object, _
                                 ByVal e As DataGridViewColumnEventArgs)

        Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO

        mFieldInfo = CType(mDataTable.Columns(e.Column.Name). _
            ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)

        ' The user's width is stored in the field info, so SetColumnSizesAndHeaders restores it
        ' when the view is rebound.
        mFieldInfo.GridColumnWidth = e.Column.Width
    End Sub

    ' For Deleting Rows by Pressing the Delete Rows
    Private Sub DataGrid_KeyUp(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Facilitates Deleting Rows by Pressing the DELETE Key
        ' while in the DataGrid, so no need to press X.
        Select Case e.KeyCode
            Case Keys.Delete
                ' DeleteSelectedRecords asks for confirmation itself, so the key does not delete
                ' without a Yes.
                If mDataGrid.SelectedRows.Count > 0 And EditEnabled Then
                    DeleteSelectedRecords()
                End If
            Case Else
        End Select
    End Sub

    Private Sub DataGrid_MouseUp(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim HitTest As DataGridView.HitTestInfo

        ' Retrieve data about the area of the control that the mouse pointer was clicked.
        HitTest = mDataGrid.HitTest(e.X, e.Y)

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right

                'Check the area of the control that the mouse pointer is 
                '   over.  If it is not over the title bar, create a Context Menu.
                If HitTest.Type <> DataGridViewHitTestType.ColumnHeader Then
                    CreateContextMenu()
                End If
            Case Else

        End Select
    End Sub

    Private Sub DataGrid_RowHeaderMouseDoubleClick(ByVal sender As Object, _
                                                   ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ViewFiles(New Integer() {e.RowIndex})
    End Sub

    Private Sub DataGrid_RowsAdded(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)


        ' Skipped during a rebind. In edit mode a newly added row becomes current, and any ID
        ' saved for a sort is dropped so the sort does not jump back to the old row.
        If mInChangeDataView = False Then
            If mEnableEdit Then
                mCurIDValue = Nothing
                mBmb.Position = e.RowIndex
                Application.DoEvents()
            End If
        End If
    End Sub

    Private Sub DataGrid_RowPrePaint(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs)

        ' Every row is forced to the template height before painting. RowHeight therefore applies
        ' to all rows and overrides auto-sizing and rows resized by hand.
        If e.RowBounds.Height <> mDataGrid.RowTemplate.Height Then
            mDataGrid.Rows(e.RowIndex).Height = mDataGrid.RowTemplate.Height
        End If
    End Sub

    Private Sub DataGrid_RowPostPaint(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)

    End Sub

    Private Sub DataGrid_Scroll(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.ScrollEventArgs)

        ' The combos are placed in grid client coordinates and do not move when the grid scrolls,
        ' so they are hidden here. CellPainting shows the one for the cell still in edit mode
        ' again.
        If mEnableEdit Then
            For Each col As DataColumn In mDataTable.Columns
                Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO = _
                    CType(col.ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                If mFieldInfo.HasLookUps And Not mFieldInfo.EditCombo Is Nothing Then
                    mFieldInfo.EditCombo.Visible = False
                End If
            Next
        End If
    End Sub

    Private Sub DataGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        RaiseEvent SelectionChanged(Me)
    End Sub
#End Region ' DataGrid Events here

#Region "Data Table Events are handled such as DataView_ListChanged"
    ' These handlers monitor changes to the datagrid and set a flag when changes occur.
    ' This was to be used to determine whether the program would save changes when the data form
    ' was being closed.

    Private Sub DataGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs after the grid sorts the bound view. It records the sort field for the header jump
        ' prompt, tells listeners unless a temporary sort is running, and then moves back to the
        ' row whose unique value was saved on the header click.
        Dim mSortChangeArgs As New SortChangedArgs(mDataView.Sort)

        mSortField = mSortChangeArgs.SortField

        ' SelectRowForThisDrawing sets this flag while it changes the sort only to use Find, so
        ' listeners never see that short-lived sort.
        If mDoNotSendSortNotification = False Then
            RaiseEvent SortChanged(Me, mSortChangeArgs)
        End If

        If Not mCurIDValue Is Nothing And _
                    mDataView.Count > 0 And _
                    mTableInfo.UniqueField <> "" Then
            Try
                For RowNo As Integer = 0 To mDataView.Count - 1
                    If mDataView.Item(RowNo).Item(mTableInfo.UniqueField) = mCurIDValue Then
                        mBmb.Position = RowNo
                        Exit For
                    End If
                Next
                ' The saved ID is used once. A later sort with no new header click keeps whatever
                ' position the sort leaves.
                mCurIDValue = Nothing
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Grid-level defaults only fill the new-row cells, so AddRecord applies the same DefaultValue
    ''' to the DataRow it creates instead.
    ''' </summary>
    Private Sub DataGrid_UserAddedRow( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)

        Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO

        ' ' This adds the default value automatically at GRID level. In this
        ' mode, the default values does not get added into the table and is
        ' NOT considered an edit. Note: This needs to be set up for all new records
        ' on all data grids
        For Each mColumn As DataGridViewColumn In mDataGrid.Columns

            mFieldInfo = CType(mDataTable.Columns(mColumn.Name). _
                ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)

            If mFieldInfo.DefaultValue <> "" Then _
                    e.Row.Cells(mColumn.Name).Value = mFieldInfo.DefaultValue
        Next

        RaiseEvent UserAddedRow(sender, e)
    End Sub

    Private Sub PaintSortField()
        Dim mSortChangeArgs As New SortChangedArgs(mDataView.Sort)

        mSortField = mSortChangeArgs.SortField

        For Each columni As DataGridViewColumn In mDataGrid.Columns
            ' Names are matched against column names, not header text. Only the first sort field
            ' is painted red.
            If columni.Name = mSortChangeArgs.SortField Then
                columni.HeaderCell.Style.ForeColor = Color.Red
            Else
                columni.HeaderCell.Style.ForeColor = Color.Black
            End If
        Next
    End Sub

    Private Sub DataView_ListChanged(ByVal sender As Object, _
                                     ByVal e As System.ComponentModel.ListChangedEventArgs)

        Dim DView As DataView = CType(sender, DataView)

        Select Case e.ListChangedType
            Case ComponentModel.ListChangedType.Reset
                'User sorted data here
                PaintSortField()
            Case ComponentModel.ListChangedType.ItemAdded, _
                ComponentModel.ListChangedType.ItemChanged
                mHasChanges = True
            Case ComponentModel.ListChangedType.ItemDeleted
                mHasChanges = True
                ' Only the new-records view reports when its last row is deleted.
                If ViewType = VIEW_TYPE.NewRecords Then
                    If mDataGrid.Rows.Count = 0 Then
                        RaiseEvent GridIsEmpty(Me)
                    End If
                End If

            Case ComponentModel.ListChangedType.ItemMoved
                'Just ignore moved for now ( User Moved A Column )
        End Select
    End Sub

    Private Sub EditCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim EditCombo As ComboBox = CType(sender, ComboBox)

        ' Only a chosen list item is written to the cell that Tag points to. Free text that
        ' matches no item is not written by these handlers.
        If EditCombo.SelectedIndex > -1 AndAlso EditCombo.Tag Is Nothing = False Then
            CType(EditCombo.Tag, DataGridViewCell).Value = EditCombo.SelectedItem.ToString
        End If
    End Sub

    Private Sub EditCombo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim EditCombo As ComboBox = CType(sender, ComboBox)

        If EditCombo.SelectedIndex > -1 AndAlso EditCombo.Tag Is Nothing = False Then
            CType(EditCombo.Tag, DataGridViewCell).Value = EditCombo.SelectedItem.ToString
        End If
    End Sub
#End Region ' Data Table Events are handled such as DataView_ListChanged

#Region "Pop Up Menu Clicked Functions"
    Private Sub ViewMenu_Clicked(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        ' mSelectedIndexes was refilled when the menu opened, so it matches the rows selected at
        ' that moment.
        If mSelectedIndexes.Length >= 1 Then
            ViewFiles(mSelectedIndexes)
        End If
    End Sub

    Private Sub PrintMenu_Clicked(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        If mSelectedIndexes.Length >= 1 Then
            PrintFiles(mSelectedIndexes)
        End If
    End Sub

    Private Sub CopyMenu_Clicked(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        If mSelectedIndexes.Length >= 1 Then
            CopyFiles(mSelectedIndexes)
        End If
    End Sub

    Private Sub RefreshDBMenu_Clicked(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        ' Refresh is only allowed in read-only mode. Clearing the table would drop any unsaved
        ' edits.
        If mDataGrid.ReadOnly = True Then
            RefreshFromDatafile()
        End If
    End Sub
#End Region ' Pop Up Menu Clicked Functions

#Region "Private Functions and Subs"

#Region "Changes Date Format based on user's wish and recent changes."
    Private Sub ChangeDateFormat()
        For Each column As DataGridViewColumn In mDataGrid.Columns
            ' Only DateTime columns take the user's date format. Other columns keep their own
            ' format.
            If column.ValueType.Name = "DateTime" Then
                column.DefaultCellStyle.Format = mDateFormat
            End If
        Next
    End Sub
#End Region ' Changes Date Format based on user's wish and recent changes.

#Region "Changes Data View of the data based on a change by the user."
    ''' <summary>
    ''' Rebinds the grid to a new view. The grid, the binding manager and every row index used
    ''' elsewhere in this class must then refer to this one view. DeleteSelectedRecords and
    ''' GetSelectedIndexes rely on that when they treat grid row N as view row N.
    ''' </summary>
    Private Sub ChangeDataView(ByVal NewDataView As DataView)
        Try
            ' RowsAdded fires for every row while binding. This flag stops DataGrid_RowsAdded from
            ' moving the position during the rebind.
            mInChangeDataView = True
            If mDataView IsNot Nothing Then RemoveHandler mDataView.ListChanged, AddressOf DataView_ListChanged
            mDataView = NewDataView

            ' Clear out the grid control and refresh
            mDataGrid.DataSource = Nothing
            mDataGrid.Refresh()

            ' Now add in the new table and bind and auto resize
            mDataGrid.DataSource = mDataView
            mDataGrid.Refresh()

            ' set up binding Manager
            mBmb = (mDataGrid.BindingContext(mDataView))
            SetColumnSizesAndHeaders()

            ' Clear out the selected rows list
            ReDim mSelectedIndexes(-1)

            If mDataView.Count > 0 Then
                mDataGrid.CurrentCell = mDataGrid.FirstDisplayedCell
            End If

            If mEnableEdit = True Then
                mDataGrid.ReadOnly = False
            Else
                mDataGrid.ReadOnly = True
            End If

            ' The view's ListChanged keeps mHasChanges, the sort header colour and GridIsEmpty up
            ' to date.
            AddHandler mDataView.ListChanged, AddressOf DataView_ListChanged

            PaintSortField()

            mInChangeDataView = False
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub ChangeTable()
        ' Every other member reads table and field settings from these extended properties. The
        ' table must carry "TableInfo", and each column must carry "FieldInfo".
        mTableInfo = CType(mDataTable.ExtendedProperties("TableInfo"), _
                            DBMS_DataClass.DATA_TABLE_INFO)

    End Sub
#End Region ' Changes Data View of the data based on a change by the user.

#Region "Creates the pop-up menu associated with the datagrid and handles rightclicks"
    Private Sub CreateContextMenu()
        Try

            Dim mContextMenu As New ContextMenu
            ' Obtain the number of selected rows.
            Dim mSelCount As Integer = GetSelectedIndexes()

            mContextMenu.MenuItems.Clear()

            Dim menuItem_View As MenuItem = _
                mContextMenu.MenuItems.Add("View File", New EventHandler(AddressOf ViewMenu_Clicked))

            menuItem_View.Enabled = False

            If mSelCount > 0 Then menuItem_View.Enabled = True

            Dim menuItem_Print As MenuItem = _
                mContextMenu.MenuItems.Add("Print File", New EventHandler(AddressOf PrintMenu_Clicked))

            menuItem_Print.Enabled = False

            If mSelCount > 0 Then menuItem_Print.Enabled = True

            Dim menuItem_Copy As MenuItem = _
                mContextMenu.MenuItems.Add("Copy File", New EventHandler(AddressOf CopyMenu_Clicked))

            menuItem_Copy.Enabled = False

            ' Copy also needs the CopyFileOK permission to be 1. Refresh is only offered when the
            ' grid is read-only, matching RefreshDBMenu_Clicked.
            If mSelCount > 0 And flPerm.CopyFileOK = 1 Then menuItem_Copy.Enabled = True
            mContextMenu.MenuItems.Add("-")

            Dim menuItem_RefreshDB As MenuItem = _
                mContextMenu.MenuItems.Add("Refresh Records from Database", _
                                           New EventHandler(AddressOf RefreshDBMenu_Clicked))

            menuItem_RefreshDB.Enabled = False

            If mDataGrid.ReadOnly Then menuItem_RefreshDB.Enabled = True

            mContextMenu.Show(frmMain, _
                           frmMain.PointToClient(Cursor.Position))
        Catch ex As Exception
            HandleError(True, ex, "", "DataGridClass.CreateContextMenu")
        End Try

    End Sub
#End Region ' Creates the pop-up menu associated with the datagrid and handles rightclicks

#Region "Gets the drawing or drawings array for an array of indexes based on the View Map"
    ''' <summary>
    ''' Negative indexes and rows with no drawing name are skipped, so the result can be shorter
    ''' than the input. Each entry keeps its own row index. Without a view map an empty array is
    ''' returned after NeedViewMap is raised.
    ''' </summary>
    Private Function GetDrawingInfoForTheseIndexes(ByVal IndexNo() As Integer) As DRAWING_INFO()
        Dim mReturnValue() As DRAWING_INFO = {}
        Dim mDrawingFileName As String

        If IndexNo.Length = 0 Then Return mReturnValue

        ' Only proceed if there is a mapping for this table
        If mTableInfo.ViewMapInfo.HasViewMap Then
            For IndexChecking As Integer = 0 To IndexNo.Length - 1
                If IndexNo(IndexChecking) > -1 Then
                    Dim TempRow As DataRowView = _
                        mDataView.Item(IndexNo(IndexChecking))

                    mDrawingFileName = GetDrawingNameForThisIndex(IndexNo(IndexChecking))
                    If mDrawingFileName <> "" Then
                        ' Redim and add to array
                        Dim mNewIndex As Integer = UBound(mReturnValue) + 1
                        ReDim Preserve mReturnValue(mNewIndex)
                        mReturnValue(mNewIndex) = New DRAWING_INFO(mDrawingFileName, _
                                                                   IndexNo(IndexChecking))
                        If mTableInfo.ViewMapInfo.SheetField <> "" Then
                            ' A DBNull sheet value leaves LayoutName as "", which PrintFiles and
                            ' ViewFiles take as no layout.
                            If TempRow.Item(mTableInfo.ViewMapInfo.SheetField) IsNot DBNull.Value Then
                                mReturnValue(mNewIndex).LayoutName = CStr(TempRow.Item( _
                                    mTableInfo.ViewMapInfo.SheetField))
                            End If
                        End If
                    End If
                End If
            Next
        Else ' If HasViewMap

            ' Need to raise an event due to the fact that this differs a lot
            ' per project.
            RaiseEvent NeedViewMap(Me, mDataTable)
        End If

        Return mReturnValue
    End Function
#End Region ' Gets the drawing or drawings array for an array of indexes based on the View Map

#Region "GetDrawingNameForThisIndex -- for a given row index -- returns name or nothing"
    Private Function GetDrawingNameForThisIndex(ByVal IndexNo As Integer) As String
        Dim mReturnValue As String
        Dim TempRow As DataRowView

        If IndexNo < 0 Then Return ""

        mReturnValue = ""
        ' Only proceed if there is a mapping for this table
        If mTableInfo.ViewMapInfo.HasViewMap Then
            TempRow = mDataView.Item(IndexNo)
            mReturnValue = GetDrawingNameFromThisRow(TempRow.Row, Nothing)
        End If
        Return mReturnValue
    End Function
#End Region ' GetDrawingNameForThisIndex -- for a given row index -- returns name or nothing

#Region "Gets how many items are selected and returns it."
    ''' <summary>
    ''' Rebuilds mSelectedIndexes from the grid's selected rows in ascending view order and returns
    ''' how many there are. It returns 0 when no view is bound.
    ''' </summary>
    Private Function GetSelectedIndexes() As Integer

        ReDim mSelectedIndexes(-1)
        ' Obtain the collection of selected indexes.
        If Not mDataView Is Nothing Then
            For CheckCount As Integer = 0 To mDataView.Count - 1
                If mDataGrid.Rows(CheckCount).Selected = True Then
                    ' Redim and add
                    ReDim Preserve mSelectedIndexes(UBound(mSelectedIndexes) + 1)
                    mSelectedIndexes(UBound(mSelectedIndexes)) = CheckCount
                End If
            Next CheckCount
        End If

        Return mSelectedIndexes.Length
    End Function
#End Region ' Gets how many items are selected and returns it.

#Region "Calls PrintFile Based on the selected row array."
    Private Sub PrintFiles(ByVal RowIndexes() As Integer)

        Dim mDrawings() As DRAWING_INFO
        Dim mAPrinterLayout As Integer

        mDrawings = GetDrawingInfoForTheseIndexes(RowIndexes)

        If mDrawings.Length = 0 Then Exit Sub

        For RowNo As Integer = 0 To mDrawings.Length - 1

            If File.Exists(mDrawings(RowNo).DrawingFile) Then
                ' The sheet value is used as a layout name for one group of file types and as a
                ' page number for the other. Val takes the leading number, so "2B" gives page 2.
                ' Other types ignore it.
                If mDrawings(RowNo).LayoutName <> "" Then
                    mAPrinterLayout = FLAPI.IdentifyFileType(mDrawings(RowNo).DrawingFile)
                    Select Case mAPrinterLayout
                        Case 1, 5, 7, 28, 29

                            FLAPI.SetActiveLayout(gChannel, mDrawings(RowNo).LayoutName, 0)

                        Case 8, 11, 12, 17, 18, 24

                            FLAPI.SetPageNumber(gChannel, CInt(Int(Val(mDrawings(RowNo).LayoutName))))
                    End Select
                End If

                If mDrawings.Length = 1 Then
                    FLAPI.PrintFile(gChannel, mDrawings(RowNo).DrawingFile, 1)
                Else
                    If RowNo = 0 Then
                        FLAPI.PrintFile(gChannel, mDrawings(RowNo).DrawingFile, 1)
                    Else
                        FLAPI.PrintFile(gChannel, mDrawings(RowNo).DrawingFile, 0)
                    End If
                End If
            Else
                MsgboxA("""" & mDrawings(RowNo).DrawingFile & """ does not exist!" _
                      & vbCrLf & "Please check your data for accuracy.")
                ' A missing file stops the rest of the batch. Files already sent to print stay
                ' sent.
                Exit For
            End If
        Next
    End Sub
#End Region ' Calls PrintFile Based on the selected row array.

#Region "Copies the selected Images to a location on your computer."
    Private Sub CopyFiles(ByVal RowIndexes() As Integer)
        Dim fileExists As Boolean = False
        Dim mNewFile As String = ""
        Dim mFolder As FolderBrowserDialog
        Dim mDrawings() As DRAWING_INFO
        Dim RowNo As Integer

        mDrawings = GetDrawingInfoForTheseIndexes(RowIndexes)

        Try
            If mDrawings.Length = 0 Then Exit Sub
            mFolder = New FolderBrowserDialog
            With mFolder
                .Description = "Select the folder you wish to copy the " & _
                                "selected file(s) to:"
                .ShowNewFolderButton = True
                If mCopyToFolder <> "" Then
                    .SelectedPath = mCopyToFolder
                End If
            End With

            If mFolder.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim testChar As String

                mCopyToFolder = mFolder.SelectedPath
                testChar = mCopyToFolder.Substring(0, 1)

                ' Only check the LOC string passed if not UNC
                If testChar <> "\" Then
                    Dim mLoc As New System.IO.DriveInfo(testChar)

                    ' Make sure they are not trying to copy to a CD.
                    If mLoc.DriveType = DriveType.CDRom Then
                        MsgboxA("You cannot copy to a CD_ROM device!")
                        Exit Sub
                    End If
                End If

                ' Case where refuses to add slash in windows 7 when dealing with c:\ (Long Story)
                If mCopyToFolder.EndsWith("\") = False Then
                    mCopyToFolder &= "\"
                End If

                ' Go through list of files it can copy
                For RowNo = 0 To mDrawings.Length - 1

                    mNewFile = mCopyToFolder & Path.GetFileName(mDrawings(RowNo).DrawingFile)

                    ' Get out as soon as we know one of the files exist
                    If File.Exists(mNewFile) Then
                        fileExists = True
                        Exit For
                    End If
                Next

                ' Only ask once what to do, either overwrite all or none
                If fileExists = True Then
                    If MsgBox("Some of these files exist in the destination folder." _
                    & vbCrLf & vbCrLf & "Do you wish to overwrite with your selected files?", _
                        MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, _
                        "Copying Files") <> MsgBoxResult.Yes Then Exit Sub
                End If

                ' Actual Copy Here
                For RowNo = 0 To mDrawings.Length - 1

                    If File.Exists(mDrawings(RowNo).DrawingFile) Then
                        ' Only the file name is kept, so two drawings with the same name from
                        ' different folders end up as one file, and the later copy wins.
                        mNewFile = mCopyToFolder & Path.GetFileName(mDrawings(RowNo).DrawingFile)
                        Try
                            File.Copy(mDrawings(RowNo).DrawingFile, mNewFile, True)
                        Catch ex As Exception
                            HandleError(True, ex, "Could not copy file: " & _
                                mDrawings(RowNo).DrawingFile, "DataGridClass.CopyFiles")
                            ' A failed copy stops the batch. Files already copied stay in place.
                            Exit Sub
                        End Try
                    Else
                        MsgboxA("""" & mDrawings(RowNo).DrawingFile & """ does not exist!" _
                              & vbCrLf & "Please check your data for accuracy.")
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DataGridClass.CopyFiles")
        End Try

    End Sub
#End Region ' Copies the selected Images to a location on your computer.

    Private Sub SelectThisRow(ByVal RowNumber As Integer)
        Dim mIndex As Integer

        For mIndex = 0 To mDataGrid.Rows.Count - 1
            mDataGrid.Rows(mIndex).Selected = False
        Next
        mDataGrid.Rows(RowNumber).Selected = True
    End Sub

#Region "Set the column sizes and headers for all columns"
    'Set column widths and headers 
    Private Sub SetColumnSizesAndHeaders()
        Dim mColumn As DataGridViewColumn
        Dim mFieldInfo As DBMS_DataClass.DATA_FIELD_INFO

        ' Go through the fields in the data table
        For Each mCol As DataColumn In mDataTable.Columns
            mFieldInfo = CType(mCol.ExtendedProperties("FieldInfo"), _
                DBMS_DataClass.DATA_FIELD_INFO)

            ' Get a matching column from the datagrid
            mColumn = mDataGrid.Columns(mCol.ColumnName)

            ' Fields without a matching grid column are skipped.
            If mColumn Is Nothing = False Then

                ' Set Header Text with Display Name
                mColumn.HeaderText = mFieldInfo.DisplayName
                mColumn.ReadOnly = mFieldInfo.IsReadOnly

                ' Only set visible = true, and reskin column
                ' if field is meant to be shown on main view.
                ' Otherwise, hide the column.
                If mFieldInfo.UseInMainDisplay Then
                    ' Widths of 10 or less are taken as unset and keep the grid's default width.
                    If mFieldInfo.GridColumnWidth > 10 Then _
                        mColumn.Width = mFieldInfo.GridColumnWidth
                    If mFieldInfo.GenericDataType = DBMS_DataClass.GEN_DATA_TYPE.DT_DATE Then _
                        mColumn.DefaultCellStyle.Format = mDateFormat
                    mColumn.Visible = True
                Else
                    mColumn.Visible = False
                End If
            End If
        Next mCol
    End Sub
#End Region ' Set the column sizes and headers for all columns

#Region "Sets the sizing modes set by user"
    Private Sub SetSizingModes()
        With mDataGrid
            If mAutoSizeCells = True Then
                If mAutoSizeHeaders = True Then
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                Else
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
                End If
            Else
                If mAutoSizeHeaders Then
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
                Else
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                End If
            End If
        End With
    End Sub
#End Region ' Sets the sizing modes set by user

#Region "Views selected drawing(s) based on an array of row indexes."
    Private Sub ViewFiles(ByVal RowIndexes() As Integer)
        Dim mDrawings() As DRAWING_INFO

        mDrawings = GetDrawingInfoForTheseIndexes(RowIndexes)

        If mDrawings.Length = 0 Then Exit Sub

        ' Does this exist?
        For RowNo As Integer = 0 To mDrawings.Length - 1
            If File.Exists(mDrawings(RowNo).DrawingFile) Then
                ' The path is recorded before each view, so the last drawing shown in a batch is
                ' the one left recorded.
                gDB.DrawingViewedFromTable = mDrawings(RowNo).DrawingFile
                If mDrawings.Length = 1 Then
                    ViewFile(mDrawings(RowNo).DrawingFile, VT.DBMS, NEW_WINDOW.NW_Decide, mDrawings(RowNo).LayoutName)
                Else
                    ViewFile(mDrawings(RowNo).DrawingFile, VT.DBMS, NEW_WINDOW.NW_Force, mDrawings(RowNo).LayoutName)
                End If
            Else
                MsgboxA("""" & mDrawings(RowNo).DrawingFile & """ does not exist!" _
                      & vbCrLf & "Please check your data for accuracy.")
                ' A missing file stops the remaining drawings. Those already opened stay open.
                Exit For
            End If
        Next
    End Sub
#End Region ' Views selected drawing(s) based on an array of row indexes.

#Region "Launches selected drawing(s) based on an array of row indexes."
    Private Sub LaunchFiles(ByVal RowIndexes() As Integer)
        Dim mDrawings() As DRAWING_INFO
        Dim mProcess As Process
        mDrawings = GetDrawingInfoForTheseIndexes(RowIndexes)

        If mDrawings.Length = 0 Then Exit Sub

        ' Does this exist?
        For RowNo As Integer = 0 To mDrawings.Length - 1

            If File.Exists(mDrawings(RowNo).DrawingFile) Then
                Try
                    ' The file is opened through its shell association. Any start failure stops
                    ' the batch and is reported as having no associated application.
                    mProcess = New Process
                    With mProcess.StartInfo
                        .FileName = mDrawings(RowNo).DrawingFile
                        .ErrorDialog = True
                        .WindowStyle = ProcessWindowStyle.Normal
                    End With
                    mProcess.Start()
                    mProcess.Dispose()
                Catch ex As Exception
                    MsgboxA("There is no associated application for this file type!")
                    ' This is here to trap the "no associated application" error
                    Exit For
                End Try
            Else
                MsgboxA("""" & mDrawings(RowNo).DrawingFile & """ does not exist!" _
                      & vbCrLf & "Please check your data for accuracy.")
                Exit For
            End If
        Next
    End Sub
#End Region ' Launches selected drawing(s) based on an array of row indexes.

#End Region ' Private Functions and Subs

End Class
