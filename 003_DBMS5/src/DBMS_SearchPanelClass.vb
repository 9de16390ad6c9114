' Builds and lays out a search form inside a tab panel: one edit control per DataTable column
' whose FieldInfo has UseInQuery set, an optional "Refined Search" cascade of drop-down lists,
' Clear/Save/Search buttons and a color legend. Assigning DataTable runs Initialize once to build
' the container hierarchy, then CreateControls rebuilds the FIELD_OBJECT wrappers and Resize
' positions them. On Search, GetSearchInfoFromFields turns each field's text into a filter clause
' and passes the combined string to DBMS_Data.OpenNewDataView. Saved searches travel as
' "name^value|name^value" strings: GetFilteredFieldValues writes them, FillFieldsFromFieldString
' reads them, and DBMS_SavedQueryClass events call back into EditQuery and ExecuteQuery.
' HasBeenInitialized guards every member that touches controls created in Initialize.
Option Strict Off
Option Explicit On

Imports DevComponents.DotNetBar
Imports System.Text
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms
Imports DBMS5.DBMS_DataClass

''' <summary>
''' Nothing is drawn until a DataTable is assigned. The constructor only creates the saved-query
''' object and sets the default colors, so Resize and the property setters return early or do
''' nothing visible until Initialize has finished.
''' </summary>
Public Class DBMS_SearchPanelClass
    '**************************************************************************************
    '*  This class handles displaying the search fields as defined by the user.
    '*
    '* This class depends on the DevComponents.DotNetBar component to display
    '**************************************************************************************

    'these control panels will all be children of mParent 
    Private mpnlDisplay As Devcomponents.dotnetbar.panelex
    ''' <summary>
    ''' Fixed viewport that fills the space left by the header, the buttons, the legend and the
    ''' scroll bar. mpnlDisplay sits inside it at the full height of all fields, and scrolling moves
    ''' mpnlDisplay by giving it a negative Top.
    ''' </summary>
    Private mpnlDisplayContainer As Devcomponents.dotnetbar.panelex
    ''' <summary>
    ''' Holds the Clear, Save and Search buttons. It is docked to the bottom with a height of 32.
    ''' </summary>
    Private mpnlLegend As Devcomponents.dotnetbar.panelex
    ''' <summary>
    ''' Carries the "Search Criteria" title. Resize hides it whenever the refined search panel is
    ''' visible.
    ''' </summary>
    Private mpnlHeader As Devcomponents.dotnetbar.panelex
    ''' <summary>
    ''' Its Resize event drives this class's Resize. Its TabItem is selected when a saved query is
    ''' opened for editing.
    ''' </summary>
    Private mParent As DevComponents.DotNetBar.TabControlPanel
    ''' <summary>
    ''' Passed to DBMS_SavedQueryClass as that object's host panel and not used otherwise.
    ''' </summary>
    Private mSavedSearchParent As DevComponents.DotNetBar.TabControlPanel
    Private mScrollBar As VScrollBar
    Private mpnlMainContainer As Panel
    Private mpnlScroll As Panel
    Private mDataTable As DataTable
    Private mFont As System.Drawing.Font
    ''' <summary>
    ''' Set to True as the last step of Initialize, after every control exists. If Initialize throws
    ''' part way through, it stays False, and the Font and AdvancedSearchFields setters and Resize
    ''' keep skipping their control work.
    ''' </summary>
    Private HasBeenInitialized As Boolean = False
    Private btnClear As DevComponents.DotNetBar.ButtonX
    Private btnSave As DevComponents.DotNetBar.ButtonX
    Private btnSearch As DevComponents.DotNetBar.ButtonX
    Private mgrpLegend As DevComponents.DotNetBar.Controls.GroupPanel
    Private lblHeader As Label
    ''' <summary>
    ''' Non-empty while a saved query is being edited. The next Save then overwrites that query
    ''' instead of asking for a name. Clear, Save and SaveThisQuery reset it to "".
    ''' </summary>
    Private mAlteringSavedQueryName As String
    ''' <summary>
    ''' Appended as "Order By [field]" to the SQL stored by SaveThisQuery. Interactive searches do
    ''' not use it.
    ''' </summary>
    Private mSortField As String
    ''' <summary>
    ''' The handlers below are attached with AddHandler in the constructor, not through Handles
    ''' clauses, so they stay on the object created there.
    ''' </summary>
    WithEvents mSavedQueryObj As DBMS_SavedQueryClass
    ''' <summary>
    ''' One entry per column whose FieldInfo.UseInQuery is True, in column order, which is also the
    ''' top-to-bottom order on screen. CreateControls resets it with ReDim(-1), so after the first
    ''' build it is an empty array rather than Nothing and Length checks are safe.
    ''' </summary>
    Private mFieldObjList() As FIELD_OBJECT
    ''' <summary>
    ''' Names of the refined search columns, in RefinedSearchIndex order. GetAdvancedSearchFields
    ''' rebuilds it from the columns on every CreateControls call.
    ''' </summary>
    Private mAdvancedSearchFields() As String
    Private mexpAdvancedSearch As DevComponents.DotNetBar.ExpandablePanel
    Private mexpLegend As DevComponents.DotNetBar.ExpandablePanel
    ''' <summary>
    ''' The refined search cascade. Level 0 lists every distinct value. Each later level is filled
    ''' and enabled only after the level above it has a value, with its choices narrowed by all the
    ''' levels above.
    ''' </summary>
    Private mAdvSearchObj() As FIELD_OBJECT
    Private mexpAdvancedSearch_Height As Integer
    ''' <summary>
    ''' Format string for date values listed in the refined search combos after the first level.
    ''' </summary>
    Private mDateFormat As String = "M/d/yy"
    Private mScrollBarAdv As VScrollBar
    Private mpnlScrollAdv As Panel
    Private mpnlContainerAdv As Panel
    Private mpnlHeaderAdv As DevComponents.DotNetBar.PanelEx
    Private mpnlFooterAdv As DevComponents.DotNetBar.PanelEx
    Private lblHeaderAdv As Label
    ''' <summary>
    ''' Initialize replaces this instance and the one below with new buttons, and only those new
    ''' buttons get handlers.
    ''' </summary>
    Private btnSetRefinedFields As New ButtonX
    Private btnRemoveRefinedOpt As New ButtonX
    ''' <summary>
    ''' Read by CreateControls only when no refined fields are configured. In that case it decides
    ''' whether the empty "Refined Search" prompt panel is shown. When refined fields exist, the
    ''' panel is shown whatever its value.
    ''' </summary>
    Private mDisplayRefinedSearch As Boolean = True
    ''' <summary>
    ''' Set by Resize from GetFieldLabelSize. ResizeAdvancedSearch does nothing while this is 0,
    ''' that is, until Resize has run at least once with the display container visible.
    ''' </summary>
    Private mFieldLabelWidth As Integer
    Private mTextHeight As Integer
    ''' <summary>
    ''' Upper bound 3 gives four swatches: index 0 text, 1 numeric, 2 date, 3 boolean. mlblText uses
    ''' the same indexes for the captions beside them.
    ''' </summary>
    Private mlblColor(3) As Label
    Private mlblText(3) As Label
    Private mlblLegendHdr As Label
    ''' <summary>
    ''' Color per generic data type. It is applied to each edit control's BackColor and to the
    ''' legend swatches.
    ''' </summary>
    Private mColors As FIELD_COLORS
    ''' <summary>
    ''' Raised after the user picks a new legend color and the existing fields have been recolored.
    ''' </summary>
    Public Event LegendColorsChanged(ByVal sender As Object)

#Region "   Public properties"

    ''' <summary>
    ''' Builds no controls. It wires the saved-query events and the parent's Resize event and sets
    ''' the default type colors, which stay in effect unless FieldColors is assigned before the
    ''' first DataTable.
    ''' </summary>
    Public Sub New(ByVal SearchParent As TabControlPanel, ByVal SavedSearchParent As TabControlPanel)
        mParent = SearchParent
        mSavedSearchParent = SavedSearchParent
        mSavedQueryObj = New DBMS_SavedQueryClass(mSavedSearchParent)

        AddHandler mSavedQueryObj.EditSavedQuery, AddressOf mSavedQueryObj_EditSavedQuery
        AddHandler mSavedQueryObj.ExecuteSavedQuery, AddressOf mSavedQueryObj_ExecuteSavedQuery

        ' Fires from the first layout of the tab onward. Resize returns immediately until
        ' HasBeenInitialized is True.
        AddHandler mParent.Resize, AddressOf mParent_Resize
        ' Starts as an empty array so Length checks work before the first CreateControls.
        mAdvancedSearchFields = New String() {}
        mColors = New FIELD_COLORS
        With mColors
            .BooleanType = Drawing.Color.Green
            .DateType = Drawing.Color.Cyan
            .NumericType = Drawing.Color.Magenta
            .TextType = Drawing.Color.Yellow
        End With

    End Sub

    ''' <summary>
    ''' Assigning it after initialization rebuilds all controls. CreateControls re-reads the refined
    ''' field list from the columns' RefinedSearchIndex values, so the layout follows those values.
    ''' </summary>
    Public Property AdvancedSearchFields() As String()
        Get
            Return mAdvancedSearchFields
        End Get
        Set(ByVal value As String())
            mAdvancedSearchFields = value
            If HasBeenInitialized Then CreateControls()
        End Set
    End Property

    ''' <summary>
    ''' Only triggers a relayout. mexpAdvancedSearch.Visible changes on the next CreateControls, for
    ''' example through RecreateControls.
    ''' </summary>
    Public Property DisplayRefinedSearch() As Boolean
        Get
            Return mDisplayRefinedSearch
        End Get
        Set(ByVal value As Boolean)
            If value <> mDisplayRefinedSearch Then
                mDisplayRefinedSearch = value
                ' Calls the public Resize of this class, which returns early before
                ' initialization.
                Me.Resize()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Affects only refined-search lists filled after the change. Combos already filled keep their
    ''' old text.
    ''' </summary>
    Public Property DateFormat() As String
        Get
            Return mDateFormat
        End Get
        Set(ByVal value As String)
            mDateFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Hands out the object that stores and lists saved queries, so callers can work with it
    ''' directly.
    ''' </summary>
    Public Property SavedSearchObject() As DBMS_SavedQueryClass
        Get
            Return mSavedQueryObj
        End Get
        Set(ByVal value As DBMS_SavedQueryClass)
            mSavedQueryObj = value
        End Set
    End Property

    Public Property SortField() As String
        Get
            Return mSortField
        End Get
        Set(ByVal value As String)
            If LCase(mSortField <> value) Then
                mSortField = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChangeFont pushes the font to every field's label and control. Positions are not recomputed
    ''' until the next Resize, and label widths are measured with mFont there.
    ''' </summary>
    Public Property Font() As System.Drawing.Font
        Get
            Return mFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            mFont = value
            If (HasBeenInitialized) Then ChangeFont()
        End Set
    End Property

    ''' <summary>
    ''' FIELD_COLORS is a class, so the getter returns the live object. Assigning a new one does not
    ''' recolor existing fields or swatches, but controls built by the next CreateControls use it.
    ''' </summary>
    Public Property FieldColors() As FIELD_COLORS
        Get
            Return mColors
        End Get
        Set(ByVal value As FIELD_COLORS)
            mColors = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning the same table again does nothing. A different table runs Initialize the first
    ''' time, rebuilds all field controls, and passes the table on to the saved-query object so that
    ''' it works on the same table.
    ''' </summary>
    Public Property DataTable() As DataTable
        Get
            Return mDataTable
        End Get
        Set(ByVal value As DataTable)
            If Not mDataTable Is value Then
                mDataTable = value
                If Not HasBeenInitialized Then Initialize()
                CreateControls()
                mSavedQueryObj.DataTable = mDataTable
            End If
        End Set
    End Property

    ''' <summary>
    ''' Does nothing before a table has been assigned, because CreateControls reads mDataTable's
    ''' columns.
    ''' </summary>
    Public Sub RecreateControls()
        If Not mDataTable Is Nothing Then CreateControls()
    End Sub

#End Region
#Region "   Public Functions"

    ''' <summary>
    ''' Lookup combos come from each column's FieldInfo and can be hosted by another container. This
    ''' moves each field's control back onto mpnlDisplay. A control found under a different parent
    ''' gets back the text typed while it was hosted here (SearchValue). A control with no parent is
    ''' cleared.
    ''' </summary>
    Public Sub AttachLookupControls()
        Try
            DebugOutput("in AttachLookupControls")
            If Not mFieldObjList Is Nothing Then
                If mFieldObjList.Length > 0 Then
                    For i As Integer = 0 To mFieldObjList.Length - 1
                        DebugOutput("AttachLookupControls: mFieldObjList(" & i.ToString & ").Item.Parent is nothing")
                        ' Fields whose control is Nothing are logged and skipped, and the loop
                        ' continues with the rest.
                        If Not mFieldObjList(i).Item Is Nothing Then
                            If Not mFieldObjList(i).Item.Parent Is Nothing Then
                                If Not mFieldObjList(i).Item.Parent.Equals(mFieldObjList(i).Parent) Then
                                    mFieldObjList(i).Item.Parent = mpnlDisplay
                                    ' SearchValue is read before the FieldText setter runs, and
                                    ' that setter resets mSearchValue to "", so the restore works
                                    ' only once.
                                    mFieldObjList(i).FieldText() = mFieldObjList(i).SearchValue
                                End If
                            Else
                                DebugOutput("AttachLookupControls: mFieldObjList(" & i.ToString & ").Item.Parent is nothing")
                                mFieldObjList(i).Item.Parent = mpnlDisplay
                                mFieldObjList(i).Item.Text = ""
                            End If
                        Else
                            DebugOutput("AttachLookupControls: mFieldObjList(" & i.ToString & ").Item is nothing")
                        End If
                    Next
                End If
                ' Lays out again so the reattached controls get their positions and sizes.
                Resize()
            Else
                DebugOutput("AttachLookupControls: mFieldObjList is nothing")
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.AttachLookupControls")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the fields from the saved values and remembers the query name, so the next Save
    ''' overwrites it. An empty FieldValues leaves both the fields and the edit name untouched.
    ''' </summary>
    Public Sub EditQuery(ByVal QueryName As String, ByVal FieldValues As String)
        If FieldValues <> "" Then
            FillFieldsFromFieldString(FieldValues)
            mAlteringSavedQueryName = QueryName
        End If
    End Sub

    ''' <summary>
    ''' Clears every field first. An empty SqlString stops there, which leaves the form blank.
    ''' Otherwise the passed SQL is replaced by a filter rebuilt from the restored field values, so
    ''' the view is filtered by what the current field list can express. With no field values, no
    ''' view is opened.
    ''' </summary>
    Public Sub ExecuteQuery(ByVal SqlString As String, ByVal FieldValues As String)
        Try
            'make sure all fields are reset to nothing
            For i As Integer = 0 To mFieldObjList.Length - 1
                mFieldObjList(i).FieldText() = ""
            Next

            'If run from the SavedSearches, there is no search string, so we will only want to set all fields
            If SqlString = "" Then Exit Sub

            Dim whereString As String
            whereString = ""
            If FieldValues <> "" Then
                FillFieldsFromFieldString(FieldValues)
                ' GetSearchInfoFromFields returns only the filter expression (no Select or Order
                ' By), and that is what OpenNewDataView receives. whereString stays "".
                SqlString = GetSearchInfoFromFields()
                DBMS_Data.OpenNewDataView(mDataTable, SqlString, whereString)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.ExecuteQuery")
        End Try
    End Sub

#End Region
#Region "   Private Functions"

    ''' <summary>
    ''' Saved field strings look like "name^value|name^value". The name runs to the first ^ and the
    ''' rest of the pair is the value, so values may contain ^, as in "^^^F^ = 5". A | splits pairs
    ''' only where a name and ^ follow it, so values may also contain |, as in "||Steel". Example:
    ''' "City^Boston|Age^20;30" sets City to Boston and Age to the range 20;30. Names match
    ''' case-insensitively, and pairs without ^ are skipped.
    ''' </summary>
    Private Sub FillFieldsFromFieldString(ByVal FieldValues As String)
        Dim tempColName As String
        Dim tempValue As String
        Dim fldIndex As Integer
        Dim i As Integer
        Dim gotNewFields As Boolean = False

        'make sure all fields are reset to nothing
        For i = 0 To mFieldObjList.Length - 1
            ' Clearing every field first means fields missing from FieldValues end up empty
            ' instead of keeping old values.
            mFieldObjList(i).FieldText() = ""
        Next

        'If run from the SavedSearches, there is no data in the field array, so we will only want to set all fields
        If FieldValues = "" Then Exit Sub

        ' A split never yields an empty array for a non-empty string, so the Length check below
        ' only matters if that ever changes.
        Dim Fields() As String = System.Text.RegularExpressions.Regex.Split(FieldValues, "\|(?=[^|^]+\^)")
        If Fields.Length = 0 Then Exit Sub
        Dim FieldPair As String
        Dim DelPos As Integer
        Dim fldInfo As DATA_FIELD_INFO = Nothing
        Try
            For Each FieldPair In Fields
                ' IndexOf finds the first ^, so the name can't contain ^ but the value keeps any
                ' later ^ characters.
                DelPos = FieldPair.IndexOf("^")
                If DelPos <> -1 Then
                    'Get field name and value
                    tempColName = FieldPair.Substring(0, DelPos)
                    tempValue = FieldPair.Substring(DelPos + 1)
                    'Get position of field
                    fldIndex = -1
                    ' Field names are compared case-insensitively. Exit For stops at the first
                    ' match, so fldInfo is left holding the matched field's info, and the lookup
                    ' handling below relies on that.
                    For i = 0 To mFieldObjList.Length - 1
                        fldInfo = mFieldObjList(i).FieldInfo
                        If LCase(fldInfo.Name) = LCase(tempColName) Then
                            fldIndex = i
                            Exit For
                        End If
                    Next

                    If fldIndex <> -1 Then
                        ' For a ComboFixed field, the FieldText setter adds the value as a new
                        ' lowercase item if no item matches.
                        mFieldObjList(fldIndex).FieldText = tempValue

                        ' The field's Item may be this same LookUpCombo, because CreateControls
                        ' uses the column's lookup combo as the edit control. This step then
                        ' re-applies the value to that control directly.
                        If fldInfo.HasLookUps AndAlso Not fldInfo.LookUpCombo Is Nothing Then
                            ' For a combo locked to its list, the matching item is selected
                            ' without regard to case. There is no Exit For, so with duplicate
                            ' items the last match stays selected. A value with no match leaves
                            ' the selection as the FieldText setter left it.
                            If fldInfo.LockedToLookUp Then
                                For i = 0 To fldInfo.LookUpCombo.Items.Count - 1
                                    If LCase(fldInfo.LookUpCombo.Items(i)) = LCase(tempValue) Then
                                        fldInfo.LookUpCombo.SelectedIndex = i
                                    End If
                                Next
                            Else
                                fldInfo.LookUpCombo.Text = tempValue
                            End If
                        End If

                        ' Pumps pending window messages so each control's update is painted before
                        ' the next pair is applied.
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        'If the field was not found in the field collection then it is not used in the query
                        'If it was renamed, changed, or removed from the table then we 
                        'should give the user a notice that the query used is no longer applicable
                        'Changing the search fields may be too annoying!
                        For Each col As DataColumn In mDataTable.Columns
                            ' This comparison with the column names is case-sensitive, unlike the
                            ' field match above. A hit marks the column's FieldInfo for use in
                            ' queries so that CreateControls adds a control for it. fldIndex gets
                            ' the ordinal, which suppresses the warning below.
                            If col.ColumnName = tempColName Then
                                fldIndex = col.Ordinal
                                fldInfo = col.ExtendedProperties.Item("FieldInfo")
                                fldInfo.UseInQuery = True
                                gotNewFields = True
                                Exit For
                            End If
                        Next
                        If fldIndex = -1 Then
                            ' Shown once for each pair that matches neither a field nor a column,
                            ' so several stale names produce several message boxes.
                            MsgboxA("At least one field in this saved query no longer exists in this table!")
                        End If

                    End If
                End If
            Next

            ' CreateControls throws away the current controls and their text, so the whole string
            ' is applied again to the rebuilt field list, including the pairs set in the first
            ' pass.
            If gotNewFields Then
                CreateControls()
                FillFieldsFromFieldString(FieldValues)
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.FillFieldsFromFieldString")
        End Try
    End Sub

    ''' <summary>
    ''' Cuts a full SELECT down to its condition and moves any ORDER BY part into OrderBy. For
    ''' example, "Select * From [T] Where ([A] = 1) Order By [B]" leaves SQLString as "([A] = 1)"
    ''' and OrderBy as "[B]". The keywords are located by plain text search without regard to case.
    ''' Returns True unless an exception was handled.
    ''' </summary>
    Private Function GetWhereInfoFromFullSQL(ByRef SQLString As String, ByRef OrderBy As String) As Boolean
        Try
            Dim WherePos As Integer
            'first lets get the where string
            WherePos = InStr(LCase(SQLString), "where")
            If WherePos > 0 Then
                ' InStr is 1-based, so WherePos + 5 as a 0-based Substring start skips the five
                ' letters of "where" and the character after them. Without "where", the string is
                ' left as is and only the ORDER BY split below applies.
                SQLString = Trim(SQLString.Substring(WherePos + 5))
            End If
            WherePos = InStr(LCase(SQLString), "order by")
            If WherePos > 0 Then
                ' Same arithmetic: WherePos + 8 skips "order by" and one character. Substring(0,
                ' WherePos - 1) keeps everything before the "o".
                OrderBy = Trim(SQLString.Substring(WherePos + 8))
                SQLString = Trim(SQLString.Substring(0, WherePos - 1))
            End If
            Return True

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.GetWhereInfoFromFullSQL")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refills level 0 of the refined cascade with the distinct values of the table's DefaultView,
    ''' so any row filter on that view narrows the list. It then clears the main-form value of every
    ''' refined field and empties and disables every deeper level, returning the cascade to its
    ''' starting state.
    ''' </summary>
    Private Sub RefreshRefinedSearchValues()
        Try
            Dim dtFields As DataTable
            Dim i As Integer
            Dim x As Integer


            'first clear the lowest level comboBox
            mAdvSearchObj(0).Item.Items.Clear()

            'now run the query to get all of the values for that field
            dtFields = mDataTable.DefaultView.ToTable(True, mAdvSearchObj(0).FieldInfo.Name)
            For Each dr As DataRow In dtFields.Rows
                ' Values are added as they come from the rows. The Sorted flag set in
                ' CreateControls is still in effect, so the list shows in sorted order.
                mAdvSearchObj(0).Item.Items.Add(dr(mAdvSearchObj(0).FieldInfo.Name))
            Next

            'now loop through each lookupcombo and clear the unused fields
            For i = 0 To mAdvSearchObj.Length - 1
                For x = 0 To mFieldObjList.Length - 1
                    ' Each refined level is paired with its main-form field by FieldInfo.Name. The
                    ' match is case-sensitive, and only the first match is cleared.
                    If mFieldObjList(x).FieldInfo.Name = mAdvSearchObj(i).FieldInfo.Name Then
                        mFieldObjList(x).FieldText() = ""
                        Exit For
                    End If
                Next
                ' Level 0 keeps its new list and stays enabled. The deeper levels are refilled
                ' later by mAdvSearchObj_ValueChanged once a parent level has a value.
                If i > 0 Then
                    mAdvSearchObj(i).Item.Items.Clear()
                    mAdvSearchObj(i).Enabled = False
                End If
            Next

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.RefreshRefinedSearchValues")
        End Try
    End Sub

    ''' <summary>
    ''' Splits a "name^value" style pair at the first occurrence of DelimiterStr, compared
    ''' case-sensitively. It returns True only when both the name and the value are non-empty;
    ''' otherwise the function keeps Boolean's default of False. Example: "City^Boston" with "^"
    ''' gives FldName "City" and ValueStr "Boston".
    ''' </summary>
    Private Function ParseValuesFromSavedQueryFieldString(ByVal StringToSplit As String, _
    ByVal DelimiterStr As String, _
    ByRef FldName As String, _
    ByRef ValueStr As String) As Boolean

        Try

            Dim CutPoint As Integer 'this is the character position where the string will be cut

            DebugOutput("in ParseValuesFromSavedQueryFieldString")
            CutPoint = InStr(1, StringToSplit, DelimiterStr, CompareMethod.Binary)
            If CutPoint > 0 Then
                FldName = Left(StringToSplit, CutPoint - 1)
                ' Right takes Len - CutPoint characters, which is everything after the delimiter's
                ' first character. A multi-character delimiter would therefore leave its remaining
                ' characters at the start of ValueStr.
                ValueStr = Right(StringToSplit, Len(StringToSplit) - CutPoint)
                If FldName <> "" And ValueStr <> "" Then
                    Return True
                End If
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.ParseValuesFromSavedQueryFieldString")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Two passes over the fields. The first sums the heights to decide whether a scroll bar is
    ''' needed. For example, 10 text fields with mTextHeight 13 are each 16 high, so top reaches 5 +
    ''' 10 × 21 = 215. In a 150-high container, objBottom is 65, Maximum is 115, SmallChange is 6
    ''' and LargeChange is 23. The second pass places labels and controls, and then the buttons are
    ''' centered.
    ''' </summary>
    Public Sub Resize()
        ' Needs the controls from Initialize. It also skips work while the container is hidden,
        ' since sizes read from a hidden container would be stale.
        If HasBeenInitialized AndAlso mpnlDisplayContainer.Visible Then
            Try
                mpnlDisplay.Width = mpnlDisplayContainer.Width
                ' The width is that of the widest column name (not the display name) in mFont, and
                ' the height is that of one measured line. Both feed the label column width and
                ' the text box height.
                Dim fSize As SizeF = GetFieldLabelSize()
                mFieldLabelWidth = Int(fSize.Width)
                mTextHeight = Int(fSize.Height)

                Dim left As Integer = 2
                Dim top As Integer = 0
                Dim width As Integer
                Dim objLeft As Integer
                Dim i As Integer
                Dim needsScrollBar As Boolean = False

                'first see if we should display the header
                If mexpAdvancedSearch.Visible Then
                    mpnlHeader.Visible = False
                Else
                    mpnlHeader.Visible = True
                End If

                'If this PROVES to be a bug then we will just need to add the header 
                'height to these values
                top = 5

                'setup the field header
                objLeft = left + mFieldLabelWidth + 5

                'loop through each object and set the top coodinates of each object
                'also total the heights of the objects - this will determine if a
                'scroll bar is necessary
                Dim objBottom As Integer

                If mFieldObjList.Length > 0 Then

                    For i = 0 To mFieldObjList.Length - 1
                        ' Only text boxes get their height set here. Combo boxes keep the height
                        ' the control gives them.
                        If mFieldObjList(i).ObjectType = EditObjType.TextBox Then
                            mFieldObjList(i).Item.Height = mTextHeight + 3
                        End If
                        top += mFieldObjList(i).Item.Height + 5
                    Next
                    ' Positive means the stacked fields are taller than the visible container by
                    ' that many pixels.
                    objBottom = top - mpnlDisplayContainer.Height
                    If objBottom > 0 Then
                        needsScrollBar = True
                    Else
                        needsScrollBar = False
                    End If

                    If needsScrollBar = True Then
                        mpnlScroll.Visible = True

                        With mScrollBar
                            ' The range is the overflow plus 50 pixels of slack. A VScrollBar can
                            ' be dragged only up to Maximum - LargeChange + 1, so the reachable
                            ' offset is less than Maximum. Both step sizes are Integers, so the
                            ' fractional products are rounded.
                            .Maximum = objBottom + 50
                            .SmallChange = (objBottom + 50) * 0.05
                            .LargeChange = (objBottom + 50) * 0.2
                        End With
                    Else
                        mpnlScroll.Visible = False
                        ' With no scroll bar to reach them, the fields go back to the top.
                        mScrollBar.Value = 0
                        mpnlDisplay.Top = 0
                    End If

                    ' Pumps pending messages before the display panel's width is read back from
                    ' the container.
                    Application.DoEvents()

                    'setting the width and height of the display panel will 
                    'cause it to resize
                    With mpnlDisplay
                        .Width = mpnlDisplayContainer.Width
                        ' The display panel is made tall enough for every field. The scroll
                        ' handler moves it by changing Top instead of scrolling inside it.
                        .Height = top
                    End With

                    ' The edit controls fill the space right of the label column, less a 5-pixel
                    ' margin. For example, a 300-wide panel with 80-wide labels gives 300 - 87 - 5
                    ' = 208.
                    width = mpnlDisplay.Width - objLeft - 5
                    top = 5
                    'set the top and left coordinates
                    'First set dimensions for the labels
                    For i = 0 To mFieldObjList.Length - 1
                        With mFieldObjList(i).FieldLabel
                            .Left = left
                            .Width = mFieldLabelWidth + 1
                            .TextAlign = ContentAlignment.TopRight
                            ' Labels of combo fields sit 3 pixels lower so their text lines up
                            ' with the combo text. Text box labels line up with the box top.
                            If mFieldObjList(i).ObjectType = EditObjType.TextBox Then
                                .Top = top
                            Else
                                .Top = top + 3
                            End If
                            .Height = mTextHeight
                        End With

                        'set dimensions for edit objects
                        With mFieldObjList(i).Item
                            ' The field's color is reapplied on every layout. mlblColor_MouseClick
                            ' changes BackColor through the FIELD_OBJECT, which updates the
                            ' control right away as well.
                            .BackColor = mFieldObjList(i).BackColor
                            .Left = objLeft
                            .Top = top
                            .Width = width
                        End With
                        top = top + mFieldObjList(i).Item.Height + 5
                    Next
                End If

                'Now reposition the buttons
                btnClear.Left = (mpnlDisplay.Width - btnClear.Width - btnSave.Width - btnSearch.Width - 15) / 2
                btnSave.Left = btnClear.Left + btnClear.Width + 5
                btnSearch.Left = btnSave.Left + btnSave.Width + 5

                mgrpLegend.Left = (mpnlDisplay.Width - mgrpLegend.Width) / 2
                ' While the legend is expanded, its height is set to 6 pixels below the bottom of
                ' the group box.
                If mexpLegend.Expanded Then
                    mexpLegend.Height = mgrpLegend.Top + mgrpLegend.Height + 6
                End If


                Application.DoEvents()

            Catch ex As Exception
                HandleError(True, ex, "", "DBMS_SearchPanelClass.Resize")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lays out the refined search panel. With refined fields, it stacks label/combo rows below the
    ''' title bar and sets the panel height to the bottom of the last row. For example, TitleHeight
    ''' 22 and mTextHeight 13 give rows at 27 and 48 and a height of 69. Without refined fields, it
    ''' sizes the prompt panel to 200 and centers its two buttons.
    ''' </summary>
    Private Sub ResizeAdvancedSearch()
        ' mAdvSearchObj is Nothing until the first CreateControls. mFieldLabelWidth is 0 until
        ' Resize has measured, and mTextHeight, which is set at the same time, is needed for the
        ' row heights.
        If Not mAdvSearchObj Is Nothing AndAlso mFieldLabelWidth <> 0 Then
            If mexpAdvancedSearch.Expanded Then
                Try
                    If mAdvSearchObj.Length > 0 Then
                        Dim left As Integer = 2
                        Dim top As Integer
                        Dim objLeft As Integer
                        Dim width As Integer
                        Dim labelWidth As Integer
                        Dim i As Integer
                        Dim sze As SizeF
                        Dim g As Graphics

                        g = mpnlDisplay.CreateGraphics()

                        ' The refined labels show column names, so the label column here is sized
                        ' from those texts, separately from the main form's label width.
                        For Each fld As FIELD_OBJECT In mAdvSearchObj
                            sze = g.MeasureString(fld.FieldLabel.Text, mFont)
                            If sze.Width > labelWidth Then labelWidth = sze.Width
                        Next

                        objLeft = left + labelWidth + 5
                        ' Rows start 5 pixels below the panel's own title bar, because the combos
                        ' are added directly to the expandable panel.
                        top = mexpAdvancedSearch.TitleHeight + 5
                        width = mexpAdvancedSearch.Width - objLeft - 5

                        'set the top and left coordinates
                        'First set dimensions for the labels
                        For i = 0 To mAdvSearchObj.Length - 1
                            With mAdvSearchObj(i).FieldLabel
                                .Left = left
                                .Width = labelWidth + 1
                                .TextAlign = ContentAlignment.TopRight
                                .Top = top + 3
                                .Height = mTextHeight
                            End With

                            'set dimensions for edit objects
                            With mAdvSearchObj(i).Item
                                .BackColor = mAdvSearchObj(i).BackColor
                                .Left = objLeft
                                .Top = top
                                .Width = width
                                ' Every refined row gets the same height, one text line plus 3, so
                                ' the running top advances in equal steps of mTextHeight + 8.
                                .Height = mTextHeight + 3
                            End With
                            top = top + mAdvSearchObj(i).Item.Height + 5
                        Next
                        mexpAdvancedSearch.Height = top
                    Else
                        mexpAdvancedSearch.Height = 200
                        lblHeaderAdv.Width = mexpAdvancedSearch.Width - 10
                        lblHeaderAdv.Left = 5
                        ' In a panel narrower than a button, both buttons are pinned to the left
                        ' edge instead of getting a negative offset.
                        If mexpAdvancedSearch.Width > btnSetRefinedFields.Width Then
                            btnSetRefinedFields.Left = (mexpAdvancedSearch.Width - btnSetRefinedFields.Width) / 2
                            btnRemoveRefinedOpt.Left = btnSetRefinedFields.Left
                        Else
                            btnSetRefinedFields.Left = 0
                            btnRemoveRefinedOpt.Left = 0
                        End If
                    End If

                Catch ex As Exception
                    HandleError(True, ex, "", "DBMS_SearchPanelClass.ResizeAdvancedSearch")
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Centers the legend caption in the expandable legend and shifts the 2×2 swatch grid by the
    ''' same offset plus 3. Columns are 73 pixels apart, rows 18 apart, and each caption sits 13
    ''' pixels right of its swatch. For example, a 235-wide legend and a 175-wide caption give left
    ''' 30 and then 33, so swatch 0 sits at 36, swatch 1 at 109 and caption 0 at 49.
    ''' </summary>
    Private Sub ResizeLegend()
        Try
            Dim left As Integer = (mexpLegend.Width - mlblLegendHdr.Width) / 2
            mlblLegendHdr.Left = left
            left += 3

            ' Uses the refined panel's TitleHeight (22), as Initialize does, so the grid keeps the
            ' same vertical position it was created with.
            Dim top As Integer = 35 + mexpAdvancedSearch.TitleHeight
            Dim i As Integer
            For i = 0 To 3
                With mlblColor(i)
                    Select Case i
                        Case 0
                            .Left = 3 + left
                            .Top = top
                        Case 1
                            .Left = 76 + left
                            .Top = top
                        Case 2
                            .Left = 3 + left
                            .Top = top + 18
                        Case 3
                            .Left = 76 + left
                            .Top = top + 18
                    End Select
                End With

                With mlblText(i)
                    Select Case i
                        Case 0
                            .Left = 16 + left
                            .Top = top
                        Case 1
                            .Left = 89 + left
                            .Top = top
                        Case 2
                            .Left = 16 + left
                            .Top = top + 18
                        Case 3
                            .Left = 89 + left
                            .Top = top + 18
                    End Select
                End With
            Next

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.ResizeLegend")
        End Try
    End Sub

    ''' <summary>
    ''' Only the field objects get the new font. The header, legend and buttons keep theirs.
    ''' </summary>
    Private Sub ChangeFont()
        Try
            Dim i As Integer
            If mFieldObjList.Length > 0 Then
                For i = 0 To mFieldObjList.Length - 1
                    mFieldObjList(i).Font = mFont
                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.ChangeFont")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once, from the first DataTable assignment. It creates every container, the refined
    ''' search shell, the buttons and the legend, and adds them to mParent in an order that matters
    ''' for docking. HasBeenInitialized is set only when everything is in place.
    ''' </summary>
    Private Sub Initialize()
        Try

            ' An empty array rather than Nothing, so the Length checks in Resize and ChangeFont
            ' work before CreateControls fills it.
            ReDim mFieldObjList(-1)

            'This is the largest container that fills up the 
            'tab panel. Its purpose is to house the scroll bar
            'and the header and container panels
            mpnlMainContainer = New Panel
            With mpnlMainContainer
                .Dock = DockStyle.Fill
                .AutoScroll = False
            End With
            mParent.Controls.Add(mpnlMainContainer)

            'now lets create the advanced search panel
            mexpAdvancedSearch = New DevComponents.DotNetBar.ExpandablePanel
            With mexpAdvancedSearch
                .CanvasColor = System.Drawing.SystemColors.Control
                .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                .Style.Alignment = System.Drawing.StringAlignment.Center
                .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
                .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
                .Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
                .Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
                .Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
                .Style.GradientAngle = 90
                .Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
                .TitleStyle.Alignment = System.Drawing.StringAlignment.Center
                .TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
                .TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
                .TitleStyle.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
                .TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
                .TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
                .TitleStyle.GradientAngle = 90
                .Dock = DockStyle.Top
                .TitleText = "Refined Search"
                .TitleHeight = 22
                ' GrowOnly lets the panel grow to fit its content but not shrink below its set
                ' size.
                .AutoSizeMode = AutoSizeMode.GrowOnly
            End With
            ' Expanding triggers a relayout. A resize of the panel re-stacks its rows.
            ' Right-clicking the panel or its title bar opens the context menu.
            AddHandler mexpAdvancedSearch.ExpandedChanged, AddressOf mexpAdvancedSearch_ExpandedChanged
            AddHandler mexpAdvancedSearch.Resize, AddressOf mexpAdvancedSearch_Resize
            AddHandler mexpAdvancedSearch.MouseUp, AddressOf mexpAdvancedSearch_MouseUp
            AddHandler mexpAdvancedSearch.TitlePanel.MouseUp, AddressOf mexpAdvancedSearch_MouseUp

            ' Holds the prompt text and the Choose/Remove buttons shown when no refined fields are
            ' configured. CreateControls puts it into the refined panel when needed and takes it
            ' out when there are fields to show.
            mpnlContainerAdv = New Panel
            With mpnlContainerAdv
                .Dock = DockStyle.Fill
                .Visible = True
            End With

            'we will create the header and footer for the advanced search panel
            mpnlHeaderAdv = New DevComponents.DotNetBar.PanelEx
            With mpnlHeaderAdv
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Fill
                .AutoScroll = False
            End With

            mpnlFooterAdv = New DevComponents.DotNetBar.PanelEx
            With mpnlFooterAdv
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Bottom
                .Height = 6
                .AutoScroll = False
            End With

            lblHeaderAdv = New Label
            Dim HdrTxt As String
            ' The prompt text appears only in the no-fields state. The two buttons below it, at
            ' tops 115 and 142, clear the 100-pixel label that starts at 8.
            HdrTxt = "Refined Search is a feature which allows you to use specific fields to help you in refining your searches."
            HdrTxt &= vbNewLine & "You have not yet selected fields for this feature."
            With lblHeaderAdv
                .TextAlign = ContentAlignment.TopCenter
                .Text = HdrTxt
                .Top = 8
                .Height = 100
                .BackColor = Drawing.Color.Transparent
            End With
            mpnlHeaderAdv.Controls.Add(lblHeaderAdv)

            'set up the buttons to set the refined search fields and remove the refined search option
            btnSetRefinedFields = New DevComponents.DotNetBar.ButtonX
            With btnSetRefinedFields
                .Height = 22
                .Width = 130
                .Top = 115
                .Text = "Choose Fields Now"
            End With
            AddHandler btnSetRefinedFields.Click, AddressOf btnSetRefinedFields_Click
            mpnlHeaderAdv.Controls.Add(btnSetRefinedFields)

            btnRemoveRefinedOpt = New DevComponents.DotNetBar.ButtonX
            With btnRemoveRefinedOpt
                .Height = 22
                .Width = 130
                .Top = 142
                .Text = "Remove this Option"
            End With
            AddHandler btnRemoveRefinedOpt.Click, AddressOf btnRemoveRefinedOpt_Click
            mpnlHeaderAdv.Controls.Add(btnRemoveRefinedOpt)


            mpnlContainerAdv.Controls.Add(mpnlFooterAdv)
            mpnlContainerAdv.Controls.Add(mpnlHeaderAdv)
            mexpAdvancedSearch.Controls.Add(mpnlContainerAdv)

            'this is the scroll bar which is automatically hidden if
            'the controls do not exceed the physical dimensions
            mScrollBar = New VScrollBar
            With mScrollBar
                .Dock = DockStyle.Fill
                .Width = 10
                .Visible = True
            End With

            'this container holds the scroll bar
            mpnlScroll = New Panel
            With mpnlScroll
                .Width = mScrollBar.Width
                .Dock = DockStyle.Right
                .Visible = True
            End With

            'this is the header panel which will respond to the selection and
            'visibility of the advanced search panel
            mpnlHeader = New DevComponents.DotNetBar.PanelEx
            With mpnlHeader
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Top
                .Height = 25
                .AutoScroll = False
            End With

            'Add the label to the new panel
            lblHeader = New Label
            With lblHeader
                .Dock = DockStyle.Fill
                .TextAlign = ContentAlignment.MiddleCenter
                .Text = "Search Criteria"
                .Font = New Font(.Font.FontFamily, 10, FontStyle.Bold)
            End With
            mpnlHeader.Controls.Add(lblHeader)

            'this container will hold the controls and the legend
            mpnlDisplayContainer = New DevComponents.DotNetBar.PanelEx
            With mpnlDisplayContainer
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Fill
                .AutoScroll = False
            End With

            'this is the panel that displays the search fields
            mpnlDisplay = New DevComponents.DotNetBar.PanelEx
            With mpnlDisplay
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .AutoScroll = False
            End With

            'create the panel for the legend
            mpnlLegend = New DevComponents.DotNetBar.PanelEx
            With mpnlLegend
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .AutoScroll = False
                .Dock = DockStyle.Bottom
                .Height = 32
            End With

            'Here will be put the three control buttons
            Dim vertCenter As Integer = 5
            Dim btnHt As Integer = 20

            'Add the Clear button
            btnClear = New ButtonX
            With btnClear
                .Name = "btnClear"
                .Text = "Clear"
                .Width = 40
                .Height = btnHt
                .Top = vertCenter
                .Left = 5
            End With

            ' All three buttons share btn_Click, which chooses the action by the button's Name, so
            ' these Names have to match its Case labels.
            AddHandler btnClear.Click, AddressOf btn_Click
            mpnlLegend.Controls.Add(btnClear)

            'Add the save button
            btnSave = New ButtonX
            With btnSave
                .Name = "btnSave"
                .Name = "btnSave"
                .Text = "Save"
                .Width = 40
                .Height = btnHt
                .Top = vertCenter
                .Left = btnClear.Left + btnClear.Width + 5
            End With

            AddHandler btnSave.Click, AddressOf btn_Click
            mpnlLegend.Controls.Add(btnSave)

            'Add the Search button
            btnSearch = New ButtonX
            With btnSearch
                .Name = "btnSearch"
                .Name = "btnSearch"
                .Text = "Search"
                .Width = 50
                .Height = btnHt
                .Top = vertCenter
                .Left = btnSave.Left + btnSave.Width + 5
            End With

            AddHandler btnSearch.Click, AddressOf btn_Click
            mpnlLegend.Controls.Add(btnSearch)

            mexpLegend = New DevComponents.DotNetBar.ExpandablePanel
            With mexpLegend
                .CanvasColor = System.Drawing.SystemColors.Control
                .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                .Style.Alignment = System.Drawing.StringAlignment.Center
                .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
                .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
                .Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
                .Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
                .Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
                .Style.GradientAngle = 90
                .Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
                .TitleStyle.Alignment = System.Drawing.StringAlignment.Center
                .TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
                .TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
                .TitleStyle.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
                .TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
                .TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
                .TitleStyle.GradientAngle = 90
                .Dock = DockStyle.Bottom
                .TitleText = "Legend"
                .TitleHeight = 15
                ' Starts collapsed. A click on its title expands it, and then ResizeLegend
                ' recenters its contents.
                .CollapseDirection = DevComponents.DotNetBar.eCollapseDirection.LeftToRight
                .AutoSizeMode = AutoSizeMode.GrowOnly
                .Expanded = False
                .ExpandOnTitleClick = True
            End With
            AddHandler mexpLegend.ExpandedChanged, AddressOf mexpLegend_ExpandedChanged

            mgrpLegend = New DevComponents.DotNetBar.Controls.GroupPanel
            With mgrpLegend
                .Left = 3
                ' Placed just below the buttons' bottom edge, at 28.
                .Top = btnClear.Top + btnClear.Height + 3
                .Width = 175
                .Height = 90
                .DrawTitleBox = False
                .Text = "Legend"
                .Style.BackColorGradientAngle = 90
                .Style.BorderBottom = eStyleBorderType.Solid
                .Style.BorderBottomWidth = 1
                .Style.BorderColorSchemePart = eColorSchemePart.PanelBorder
                .Style.BorderLeft = eStyleBorderType.Solid
                .Style.BorderLeftWidth = 1
                .Style.BorderRight = eStyleBorderType.Solid
                .Style.BorderRightWidth = 1
                .Style.BorderTop = eStyleBorderType.Solid
                .Style.BorderTopWidth = 1
                .Style.CornerDiameter = 4
                .Style.CornerType = eCornerType.Rounded
                .Style.TextColor = Drawing.Color.Black
                .Style.TextLineAlignment = eStyleTextAlignment.Near
            End With

            'add the legend header
            mlblLegendHdr = New Label
            ' One 8-point font is shared by the legend caption and the four swatch captions.
            Dim fnt As Drawing.Font = New Font(mlblLegendHdr.Font.FontFamily, 8)
            With mlblLegendHdr
                ' Offset by the refined panel's TitleHeight (22), which is more than the legend's
                ' own title height of 15.
                .Top = mexpAdvancedSearch.TitleHeight
                .AutoSize = False
                .Font = fnt
                .Width = (mgrpLegend.Width)
                .Left = 0
                .Height = 35
                .TextAlign = ContentAlignment.TopCenter
                .Text = "Date and Number Ranges may be" & vbNewLine & "specified as ( From;To )"
            End With
            mexpLegend.Controls.Add(mlblLegendHdr)

            'now draw the legend panel
            'first draw the color swatches
            Dim top As Integer = 35 + mexpAdvancedSearch.TitleHeight
            For i As Integer = 0 To 3
                mlblColor(i) = New Label
                With mlblColor(i)
                    .Width = 12
                    .Height = 12
                    .BorderStyle = BorderStyle.FixedSingle
                    Select Case i
                        Case 0
                            ' mlblColor_MouseClick maps these Names to FIELD_COLORS members, so
                            ' the Names and its Case labels must stay in sync.
                            .Name = "TextType"
                            .BackColor = mColors.TextType
                            .Left = 3
                            .Top = top
                        Case 1
                            .Name = "NumericType"
                            .BackColor = mColors.NumericType
                            .Left = 76
                            .Top = top
                        Case 2
                            .Name = "DateType"
                            .BackColor = mColors.DateType
                            .Left = 3
                            .Top = top + 18
                        Case 3
                            .Name = "BooleanType"
                            .BackColor = mColors.BooleanType
                            .Left = 76
                            .Top = top + 18
                    End Select
                End With
                mexpLegend.Controls.Add(mlblColor(i))
                ' Clicking a swatch opens a color dialog for that data type.
                AddHandler mlblColor(i).MouseClick, AddressOf mlblColor_MouseClick

                mlblText(i) = New Label
                With mlblText(i)
                    .AutoSize = True
                    .Font = fnt
                    Select Case i
                        Case 0
                            .Left = 16
                            .Top = top
                            .Text = "Text Field"
                        Case 1
                            .Left = 89
                            .Top = top
                            .Text = "Numeric Field"
                        Case 2
                            .Left = 16
                            .Top = top + 18
                            .Text = "Date Field"
                        Case 3
                            .Left = 89
                            .Top = top + 18
                            .Text = "Boolean Field"
                    End Select
                End With
                mexpLegend.Controls.Add(mlblText(i))
            Next

            ' Docking works in reverse order of addition: the control added last docks first. So
            ' mexpLegend takes the very bottom, mpnlLegend sits above it, mpnlHeader takes the top
            ' with mexpAdvancedSearch below it, mpnlScroll takes the right edge, and
            ' mpnlDisplayContainer fills what remains. Changing the order of these Adds changes
            ' the layout.
            mpnlDisplayContainer.Controls.Add(mpnlDisplay)
            mpnlScroll.Controls.Add(mScrollBar)
            mpnlMainContainer.Controls.Add(mpnlDisplayContainer)
            mpnlMainContainer.Controls.Add(mpnlScroll)
            mpnlMainContainer.Controls.Add(mexpAdvancedSearch)
            mpnlMainContainer.Controls.Add(mpnlHeader)
            mpnlMainContainer.Controls.Add(mpnlLegend)
            mpnlMainContainer.Controls.Add(mexpLegend)

            ' A font assigned through the Font property before the first DataTable is kept.
            ' Otherwise the display panel's default font is used for measuring and for the fields.
            If mFont Is Nothing Then
                mFont = mpnlDisplay.Font
            End If

            AddHandler mScrollBar.Scroll, AddressOf mScrollBar_Scroll
            ' Set last so that a failure anywhere above leaves the class uninitialized.
            HasBeenInitialized = True

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.Initialize")
        End Try
    End Sub

    ''' <summary>
    ''' The field selection is done in DBMS_Main, which receives the current table.
    ''' </summary>
    Private Sub btnSetRefinedFields_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DBMS_Main.SetRefinedSearchFields(mDataTable)
    End Sub

    Private Sub btnRemoveRefinedOpt_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DBMS_Main.RemoveRefinedOption()
    End Sub

    Private Sub mexpAdvancedSearch_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ResizeAdvancedSearch()
    End Sub

    Private Sub mexpAdvancedSearch_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the right button opens the menu; other clicks are left to the panel.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            CreateContextMenu()
        End If
    End Sub

    Private Sub mexpAdvancedSearch_ExpandedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ExpandedChangeEventArgs)
        ' Only expanding triggers a relayout. After a collapse, the main fields keep their
        ' positions until the next Resize.
        If e.NewExpandedValue = True Then
            ResizeAdvancedSearch()
            Resize()
        End If
    End Sub

    Private Sub mexpLegend_ExpandedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ExpandedChangeEventArgs)
        If e.NewExpandedValue = True Then
            ' The legend is laid out only when it opens, so its width at that moment decides the
            ' centering.
            ResizeLegend()
        End If
    End Sub

    ''' <summary>
    ''' The clicked swatch's Name picks which FIELD_COLORS member changes. Every field is then
    ''' recolored by its generic data type and LegendColorsChanged is raised. Cancelling the dialog
    ''' changes nothing.
    ''' </summary>
    Private Sub mlblColor_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim lbl As Label = sender

        Try
            Dim cdlg As New ColorDialog
            cdlg.Color = lbl.BackColor
            If cdlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                lbl.BackColor = cdlg.Color
                Select Case lbl.Name
                    Case "TextType"
                        mColors.TextType = cdlg.Color
                    Case "NumericType"
                        mColors.NumericType = cdlg.Color
                    Case "DateType"
                        mColors.DateType = cdlg.Color
                    Case "BooleanType"
                        mColors.BooleanType = cdlg.Color
                End Select

                'now recolor all fields according to their type
                Dim i As Integer
                Dim fld As FIELD_OBJECT
                If Not mFieldObjList Is Nothing AndAlso mFieldObjList.Length > 0 Then
                    For i = 0 To mFieldObjList.Length - 1
                        fld = mFieldObjList(i)
                        ' The FIELD_OBJECT BackColor setter writes straight to the edit control,
                        ' so the new color shows without a relayout.
                        fld.BackColor = mColors.ColorForFieldType(fld.FieldInfo.GenericDataType)
                        fld = Nothing
                    Next
                End If

                RaiseEvent LegendColorsChanged(Me)

            End If

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.mlblColor_MouseClick")
        End Try
    End Sub

    ''' <summary>
    ''' Asks DBMS_Main.FLAPI for a palette color at a point worked out from ObjectRect and
    ''' gVars.ColorPaletteSize. A result of 1 with a three-part comma-separated detail string gives
    ''' a color from those three parts. Any other outcome, or an exception, returns Nothing, which
    ''' for a Color is the default, empty value.
    ''' </summary>
    Private Function GetColorFromColorPallette(ByVal ObjectRect As Rectangle) As System.Drawing.Color
        Dim retColor As Drawing.Color
        Dim pt As Point
        Dim indx As Integer

        Try
            pt = GetStartPointForDisplayingAForm(ObjectRect, gVars.ColorPaletteSize)
            Dim bufferTitle As New System.Text.StringBuilder(256)
            Dim bufferDetail As New System.Text.StringBuilder(256)

            If DBMS_Main.FLAPI.GetColorPaletteIndex(frmMain.Handle.ToInt32, pt.X, pt.Y, indx, bufferDetail, bufferTitle) = 1 Then
                Dim clrs() As String = bufferDetail.ToString.Split(",")
                If clrs.Length = 3 Then
                    retColor = Drawing.Color.FromArgb(clrs(0), clrs(1), clrs(2))
                    ' Exit Try jumps past the reset below, so only a parsed color survives to the
                    ' Return.
                    Exit Try
                End If
            End If
            retColor = Nothing

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.GetColorFromColorPallette")
            retColor = Nothing
        End Try

        Return retColor
    End Function

    ''' <summary>
    ''' Builds a new two-item menu on each right-click and shows it at the cursor, converted to
    ''' frmMain client coordinates.
    ''' </summary>
    Private Sub CreateContextMenu()
        Try
            Dim myMenu As New ContextMenu()
            myMenu.MenuItems.Clear()
            myMenu.MenuItems.Add("Edit Refined Search Fields", New EventHandler(AddressOf EditRefinedSearchMenu_Clicked))
            myMenu.MenuItems.Add("Refresh Refined Search Values", New EventHandler(AddressOf RefreshRefinedSearchMenu_Clicked))
            myMenu.Show(frmMain, frmMain.PointToClient(Cursor.Position))
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.CreateContextMenu")
        End Try
    End Sub

    Private Sub RefreshRefinedSearchMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Refreshing resets the cascade and also clears the refined fields' values on the main
        ' form.
        RefreshRefinedSearchValues()
    End Sub


    Private Sub EditRefinedSearchMenu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        DBMS_Main.SetRefinedSearchFields(mDataTable)
    End Sub

    Private Sub mSavedQueryObj_EditSavedQuery(ByVal sender As Object, ByVal e As DBMS_SavedQueryClass.QueryArgs)
        ' After the fields are loaded, the search tab is brought to the front through the tab's
        ' parent strip so the user sees them.
        EditQuery(e.QueryName, e.FieldValues)
        mParent.TabItem.Parent.SelectedTab = mParent.TabItem
    End Sub

    Private Sub mSavedQueryObj_ExecuteSavedQuery(ByVal sender As Object, ByVal e As DBMS_SavedQueryClass.QueryArgs)
        ' The saved query's SQL and field string are passed unchanged to ExecuteQuery, which
        ' decides what to run.
        ExecuteQuery(e.SQLString, e.FieldValues)
    End Sub

    Private Sub mScrollBar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
        Select Case e.Type
            Case ScrollEventType.SmallDecrement
        End Select
        ' The display panel moves up by the scroll value, so a value of 40 puts its Top at -40 and
        ' shows the fields from 40 pixels down.
        mpnlDisplay.Top = -e.NewValue
    End Sub

    Private Sub mParent_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Resize()
    End Sub

    Private Sub mpnlDisplayContainer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the display panel as wide as its container.
        mpnlDisplay.Width = mpnlDisplayContainer.Width
    End Sub

    ''' <summary>
    ''' Drives the refined search cascade. Levels are walked in order. Each non-empty level up to
    ''' and including the changed one adds an equality clause, joined with And. At the changed
    ''' level, all deeper levels are emptied and disabled. If the changed level now has a value, the
    ''' next level is filled with the distinct values matching the clauses. Finally, the changed
    ''' value is copied into its main-form field as a "^^^F^" exact-match code.
    ''' </summary>
    Private Sub mAdvSearchObj_ValueChanged(ByVal sender As Object)
        Try
            Dim fldObject As FIELD_OBJECT = sender
            Dim i As Integer
            Dim searchStr As String = ""
            Dim fldStr As String = ""
            Dim fldNum As Integer
            Dim thisFldFound As Boolean = False
            Dim lastIndex As Integer = mAdvSearchObj.Length - 1

            If mAdvSearchObj.Length > 0 Then
                For i = 0 To lastIndex
                    'catch all from lower levels only the STARTING from the first item
                    If Not thisFldFound AndAlso mAdvSearchObj(i).FieldText <> "" Then
                        Select Case mAdvSearchObj(i).FieldInfo.GenericDataType
                            Case GEN_DATA_TYPE.DT_DATE
                                fldStr = "[" & mAdvSearchObj(i).FieldInfo.Name & "] = #" & mAdvSearchObj(i).FieldText & "#"
                            Case GEN_DATA_TYPE.DT_BOOLEAN
                                fldStr = "[" & mAdvSearchObj(i).FieldInfo.Name & "] = " & mAdvSearchObj(i).FieldText
                            Case GEN_DATA_TYPE.DT_NUMERIC
                                fldStr = "[" & mAdvSearchObj(i).FieldInfo.Name & "] = " & mAdvSearchObj(i).FieldText
                            Case GEN_DATA_TYPE.DT_TEXT
                                ' Text values are quoted with embedded single quotes doubled, so
                                ' O'Neil becomes 'O''Neil'. Date, boolean and numeric values are
                                ' inserted as typed.
                                fldStr = "[" & mAdvSearchObj(i).FieldInfo.Name & "] = '" & Replace(mAdvSearchObj(i).FieldText, "'", "''") & "'"
                        End Select

                        If searchStr = "" Then
                            searchStr = fldStr
                        Else
                            searchStr &= " And " & fldStr
                        End If
                    End If

                    If mAdvSearchObj(i) Is fldObject Then
                        thisFldFound = True
                        ' The last level has no level below it to fill, so nothing further happens
                        ' for it here.
                        If lastIndex > i Then
                            'we are at the next levelup. Rebuild the filter so we 
                            'get only the relevent fields
                            'for the next level up and enable it
                            Dim DV As DataView
                            Dim dtValues As DataTable
                            Dim x As Integer

                            DV = New DataView(mDataTable)
                            Dim newSort As String = mAdvSearchObj(i + 1).FieldInfo.Name

                            For x = i + 1 To lastIndex
                                'first clear the lowest level comboBox
                                mAdvSearchObj(x).Item.Items.Clear()

                                mAdvSearchObj(x).Enabled = False
                                'if there is no text in the current field then automatically disable the rest
                                If fldObject.FieldText = "" Then
                                    For fldNum = 0 To mFieldObjList.Length - 1
                                        If mFieldObjList(fldNum).FieldInfo.Name = mAdvSearchObj(x).FieldInfo.Name Then
                                            mFieldObjList(fldNum).FieldText() = ""
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next

                            ' Exit For leaves the level loop only. The code that copies the value
                            ' into the main form still runs, which sets the cleared field to "".
                            If fldObject.FieldText = "" Then Exit For

                            'now setup the sort first
                            DV.Sort = "[" & newSort & "]"
                            ' For example, with levels State and City and "NY" chosen for State,
                            ' the filter is "[State] = 'NY'" and the City list gets the cities of
                            ' those rows.
                            DV.RowFilter = searchStr
                            ' When no row matches, the next level stays empty and disabled.
                            If DV.Count > 0 Then
                                ' The leading blank item lets the user pick "" to clear this level
                                ' again, which re-runs this handler with empty text.
                                mAdvSearchObj(i + 1).Item.Items.Add("")
                                'now run the query to get all of the values for that field
                                dtValues = DV.ToTable(True, newSort)
                                'now we have our new list of values so set the next lookupcombo
                                For Each dr As DataRow In dtValues.Rows
                                    ' Null values are left out of the list. Dates are formatted
                                    ' with mDateFormat so they appear the same as the date text
                                    ' used in the filters.
                                    If Not dr(newSort) Is System.DBNull.Value Then
                                        If mAdvSearchObj(i + 1).FieldInfo.GenericDataType = GEN_DATA_TYPE.DT_DATE Then
                                            mAdvSearchObj(i + 1).Item.Items.Add(Format(dr(newSort), mDateFormat))
                                        Else
                                            mAdvSearchObj(i + 1).Item.Items.Add(dr(newSort))
                                        End If
                                    End If
                                Next
                                ' Sorting compares the displayed text, so the blank entry comes
                                ' first and numbers sort as text, with 10 before 9.
                                mAdvSearchObj(i + 1).Item.Sorted = True
                                mAdvSearchObj(i + 1).Enabled = True
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    End If
                Next

                'now set the value of the fast search
                For i = 0 To mFieldObjList.Length - 1
                    If mFieldObjList(i).FieldInfo.Name = fldObject.FieldInfo.Name Then
                        'We want all LIKE values to be entered here
                        If fldObject.FieldText <> "" Then
                            Select Case fldObject.FieldInfo.GenericDataType
                                Case GEN_DATA_TYPE.DT_DATE
                                    ' "^^" at the start tells GetSearchInfoFromFields to skip
                                    ' wildcards, and "^F^" is replaced by the bracketed column
                                    ' name. So choosing NY for State stores "^^^F^ = 'NY'", which
                                    ' becomes "([State] = 'NY')" in the search.
                                    fldStr = "^^^F^ = #" & fldObject.FieldText & "#"
                                Case GEN_DATA_TYPE.DT_BOOLEAN
                                    fldStr = "^^^F^ = " & fldObject.FieldText
                                Case GEN_DATA_TYPE.DT_NUMERIC
                                    fldStr = "^^^F^ = " & fldObject.FieldText
                                Case GEN_DATA_TYPE.DT_TEXT
                                    fldStr = "^^^F^ = '" & Replace(fldObject.FieldText, "'", "''") & "'"
                            End Select
                        Else
                            fldStr = ""
                        End If
                        mFieldObjList(i).FieldText() = fldStr
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.mAdvSearchObj_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked button's Name: Clear empties every field and leaves edit mode;
    ''' Save prompts for a name or overwrites the query being edited; Search builds the filter and
    ''' opens a view only if at least one field produced a clause.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim clickButton As ButtonX
        Dim i As Integer
        Dim SearchStr As String

        clickButton = CType(sender, ButtonX)

        Try
            Select Case clickButton.Name
                Case "btnClear"
                    ' UBound of the empty array after ReDim(-1) is -1, so with no fields the loop
                    ' body does not run.
                    For i = 0 To UBound(mFieldObjList, 1)
                        mFieldObjList(i).FieldText() = ""
                    Next
                    mAlteringSavedQueryName = ""

                Case "btnSave"
                    Dim tempQueryName As String
                    If mAlteringSavedQueryName = "" Then
                        tempQueryName = InputBox("Please enter a name for this Query:", "Save Search", mAlteringSavedQueryName)
                        ' An empty name, which includes cancelling the InputBox, saves nothing.
                        If tempQueryName <> "" Then
                            SaveThisQuery(tempQueryName, False)
                        End If
                    Else
                        SaveThisQuery(mAlteringSavedQueryName, True)
                        mAlteringSavedQueryName = ""
                    End If

                Case "btnSearch"
                    'first lets see if there is anything to search for
                    SearchStr = GetSearchInfoFromFields()
                    If SearchStr <> "" Then
                        DBMS_Data.OpenNewDataView(mDataTable, SearchStr, "")
                    End If
            End Select
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.btn_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Stores a full SELECT over the panel's table with the current filter, plus the raw field
    ''' values needed to refill the form later. For example, table Parts, filter "([Name] Like
    ''' '%bolt%')" and sort field Name give "Select * From [Parts] Where ([Name] Like '%bolt%')
    ''' Order By [Name]". The replace flag passed to AddQueryToDB comes from
    ''' mAlteringSavedQueryName.
    ''' </summary>
    Private Sub SaveThisQuery(ByVal QueryName As String, ByVal ChangingCurrentQuery As Boolean)
        Try
            Dim QueryStr As String
            Dim SQLSearchStr As String
            Dim QueryID As Long
            Dim FilteredFields As String

            'first we will see if there is criteria in this query
            SQLSearchStr = GetSearchInfoFromFields()

            'Do not save without a search string
            If SQLSearchStr = "" Then
                MsgboxA("You must enter text to search for!" & vbCr & "Please try again.")
                Exit Sub
            End If

            If mSortField <> "" Then
                QueryStr = "Select * From [" & mDataTable.TableName & "] Where " & SQLSearchStr & " Order By [" & mSortField & "]"
            Else
                QueryStr = "Select * From [" & mDataTable.TableName & "] Where " & SQLSearchStr
            End If

            ' The field string is saved next to the SQL, because ExecuteQuery and EditQuery
            ' rebuild the search from the field values rather than from the SQL.
            FilteredFields = GetFilteredFieldValues()

            If mAlteringSavedQueryName <> "" Then
                QueryID = mSavedQueryObj.AddQueryToDB(QueryName, QueryStr, FilteredFields, True)
            Else
                QueryID = mSavedQueryObj.AddQueryToDB(QueryName, QueryStr, FilteredFields, False)
            End If
            mAlteringSavedQueryName = ""

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.SaveThisQuery")
        End Try
    End Sub

    ''' <summary>
    ''' Serializes every non-empty field as "name^text", joined by "|", in field order. This is the
    ''' format FillFieldsFromFieldString reads back. For example, City "Boston" and Age "20;30" give
    ''' "City^Boston|Age^20;30". Text is stored raw, including range separators and "^^" or "||"
    ''' prefixes, so a reload gives the same filter.
    ''' </summary>
    Private Function GetFilteredFieldValues() As String
        Try
            Dim fldValues As String = ""
            If mFieldObjList.Length > 0 Then
                Dim colInfo As DATA_FIELD_INFO
                Dim fieldCount As Integer = mFieldObjList.Length - 1
                For i As Integer = 0 To fieldCount
                    colInfo = mFieldObjList(i).FieldInfo
                    If mFieldObjList(i).FieldText <> "" Then
                        If fldValues = "" Then
                            fldValues = colInfo.Name & "^" & mFieldObjList(i).FieldText
                        Else
                            fldValues &= "|" & colInfo.Name & "^" & mFieldObjList(i).FieldText
                        End If
                    End If
                Next
            End If

            Return fldValues

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.GetFilteredFieldValues")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds all search controls from mDataTable. First it makes sure the lookup info is loaded,
    ''' then it removes the old refined and main controls. Next it builds the refined cascade from
    ''' the columns' RefinedSearchIndex, or shows the prompt panel when there is none. Then it
    ''' creates one field per column with UseInQuery, using the column's lookup combo when it has
    ''' one and a text box otherwise, and finally lays everything out.
    ''' </summary>
    Private Sub CreateControls()
        Dim columnInfo As DATA_FIELD_INFO
        Dim fldColumn As DataColumn
        Dim i As Integer

        'first dispose of the current controls
        Try
            ' Lookup info is loaded at most once per table, recorded in the table's TableInfo,
            ' before any field asks for its LookUpCombo.
            If Not CType(mDataTable.ExtendedProperties.Item("TableInfo"), DATA_TABLE_INFO).LookupsHaveBeenSet Then
                DBMS_Data.GetLookUpInfo(mDataTable)
            End If

            'first the fields
            If Not mAdvSearchObj Is Nothing AndAlso mAdvSearchObj.Length > 0 Then
                For i = 0 To mAdvSearchObj.Length - 1
                    'first remove control from parent
                    mexpAdvancedSearch.Controls.Remove(mAdvSearchObj(i).Item)
                    mexpAdvancedSearch.Controls.Remove(mAdvSearchObj(i).FieldLabel)

                    'and now dispose of the objects
                    mAdvSearchObj(i).Dispose()
                Next
            End If

            If Not mFieldObjList Is Nothing AndAlso mFieldObjList.Length > 0 Then
                For i = 0 To mFieldObjList.Length - 1
                    'first remove control from parent
                    mpnlDisplay.Controls.Remove(mFieldObjList(i).Item)
                    ' Only the labels are disposed. Lookup combos belong to the column's FieldInfo
                    ' and are reused by the next build, so they are just removed from the panel.
                    mpnlDisplay.Controls.Remove(mFieldObjList(i).FieldLabel)

                    'and now dispose of the objects
                    mFieldObjList(i).FieldLabel.Dispose()
                Next
            End If
        Catch
            'exception will be thrown if the first time thru
        End Try

        'Setup and get all controls for the field objects
        ReDim mFieldObjList(-1)
        ' Both lists start again from empty. The old entries are dropped even if the cleanup above
        ' stopped part way.
        ReDim mAdvSearchObj(-1)

        'First setup and populate the advanced search panel
        Try
            Dim tempControl As ComboBox
            ' Reloads mAdvancedSearchFields from the columns' RefinedSearchIndex values.
            GetAdvancedSearchFields()

            If mAdvancedSearchFields.Length > 0 Then
                ' With refined fields present, the prompt panel is taken out so the combos can be
                ' added directly to the expandable panel.
                If mpnlContainerAdv.Parent Is mexpAdvancedSearch Then
                    mexpAdvancedSearch.Controls.Remove(mpnlContainerAdv)
                End If
                mexpAdvancedSearch.Visible = True

                For Each fldname As String In mAdvancedSearchFields
                    If fldname <> "" Then
                        ' A missing column name yields Nothing from the collection and is skipped,
                        ' so stale refined field names are ignored.
                        fldColumn = mDataTable.Columns.Item(fldname)
                        If Not fldColumn Is Nothing Then
                            i = UBound(mAdvSearchObj) + 1
                            columnInfo = fldColumn.ExtendedProperties("FieldInfo")
                            ' Every refined column is also forced into the main field list, which
                            ' gives mAdvSearchObj_ValueChanged a main-form field to copy its
                            ' exact-match code into.
                            columnInfo.UseInQuery = True
                            ReDim Preserve mAdvSearchObj(i)
                            mAdvSearchObj(i) = New FIELD_OBJECT
                            tempControl = New ComboBox
                            ' DropDownList limits each refined level to the values listed, so
                            ' filters only use values that exist in the data.
                            tempControl.DropDownStyle = ComboBoxStyle.DropDownList
                            tempControl.DrawMode = DrawMode.Normal

                            With mAdvSearchObj(i)
                                .Item = tempControl
                                .FieldInfo = columnInfo
                                .ObjectType = EditObjType.ComboFixed
                                .FieldLabel.Text = fldname

                                'The first ComboBox should be populated with all values
                                If i = 0 Then
                                    Dim dtValues As DataTable
                                    dtValues = mDataTable.DefaultView.ToTable(True, fldname)

                                    For Each dr As DataRow In dtValues.Rows
                                        .Item.Items.Add(dr(fldname))
                                    Next
                                    .Item.Sorted = True
                                    .Enabled = True
                                Else
                                    .Enabled = False
                                End If
                            End With

                            mexpAdvancedSearch.Controls.Add(mAdvSearchObj(i).FieldLabel)
                            mexpAdvancedSearch.Controls.Add(mAdvSearchObj(i).Item)
                            AddHandler mAdvSearchObj(i).ValueChanged, AddressOf mAdvSearchObj_ValueChanged
                        End If
                    End If
                Next
                ' Setting Expanded raises ExpandedChanged only if the value changes. The explicit
                ' ResizeAdvancedSearch call covers the case where the panel was already expanded.
                mexpAdvancedSearch.Expanded = True
                ResizeAdvancedSearch()
            Else
                mexpAdvancedSearch.Expanded = False
                If Not mpnlContainerAdv.Parent Is mexpAdvancedSearch Then
                    mexpAdvancedSearch.Controls.Add(mpnlContainerAdv)
                End If
                ' mDisplayRefinedSearch matters only here, when there are no refined fields and
                ' the prompt panel would be shown.
                If mDisplayRefinedSearch Then
                    mexpAdvancedSearch.Visible = True
                Else
                    mexpAdvancedSearch.Visible = False
                End If

            End If

            ' Columns come in ordinal order, which becomes the top-to-bottom order of the fields.
            For Each fldColumn In mDataTable.Columns
                columnInfo = fldColumn.ExtendedProperties("FieldInfo")
                If columnInfo.UseInQuery Then
                    i = UBound(mFieldObjList) + 1
                    ReDim Preserve mFieldObjList(i)
                    mFieldObjList(i) = New FIELD_OBJECT
                    'now add edit field for searchbox
                    mpnlDisplay.Controls.Add(mFieldObjList(i).FieldLabel)
                    With mFieldObjList(i).FieldLabel
                        .Tag = fldColumn.ColumnName
                        .Text = columnInfo.DisplayName
                    End With

                    'set up the LookUpCombo if there is one otherwise add the text box
                    If columnInfo.HasLookUps And Not columnInfo.LookUpCombo Is Nothing Then
                        If columnInfo.LookUpCombo.DropDownStyle = ComboBoxStyle.DropDownList Then
                            mFieldObjList(i).ObjectType = EditObjType.ComboFixed
                        Else
                            mFieldObjList(i).ObjectType = EditObjType.Combo
                        End If
                        ' The column's shared lookup combo is used as is and is not added to
                        ' mpnlDisplay here; AttachLookupControls does that. The Item setter hooks
                        ' text events only when the control's type is exactly ComboBox.
                        mFieldObjList(i).Item = columnInfo.LookUpCombo
                    Else
                        ' A multiline text box whose height Resize sets to one text line plus 3
                        ' pixels.
                        Dim tempTB As New DevComponents.DotNetBar.Controls.TextBoxX
                        With tempTB
                            .Multiline = True
                            .WordWrap = True
                            ' Text columns with a known length limit the input to that many
                            ' characters. Other types keep the default limit, since they may hold
                            ' ranges such as "20;30".
                            If columnInfo.GenericDataType = GEN_DATA_TYPE.DT_TEXT AndAlso columnInfo.MaxLength > 0 Then
                                .MaxLength = columnInfo.MaxLength
                            End If
                        End With
                        mFieldObjList(i).ObjectType = EditObjType.TextBox
                        mFieldObjList(i).Item = tempTB

                        mpnlDisplay.Controls.Add(tempTB)
                    End If

                    With mFieldObjList(i)
                        ' Parent is recorded for Combo_TextChanged and AttachLookupControls, which
                        ' compare it with the control's actual parent. Font and BackColor are set
                        ' after Item because their setters write to the control.
                        .Parent = mpnlDisplay
                        .Font = mFont
                        .FieldInfo = columnInfo
                        .BackColor = mColors.ColorForFieldType(columnInfo.GenericDataType)
                    End With
                End If
            Next
            ' Resize measures the labels first, and ResizeAdvancedSearch needs that measured width
            ' and text height.
            Resize()
            ResizeAdvancedSearch()

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.CreateControls")
        End Try

    End Sub

    ''' <summary>
    ''' Collects columns whose RefinedSearchIndex is above 0 into slots by that index, then reads
    ''' the slots in order and skips the empty ones. For example, A with index 2 and B with index 1
    ''' give slots {"", "B", "A"} and the list {"B", "A"}. If two columns share an index, the later
    ''' column overwrites the earlier one.
    ''' </summary>
    Private Sub GetAdvancedSearchFields()
        Dim ColumnInfo As DATA_FIELD_INFO
        Dim TempArray(0) As String
        mAdvancedSearchFields = New String() {}
        Try
            For Each fld As DataColumn In mDataTable.Columns
                ColumnInfo = fld.ExtendedProperties.Item("FieldInfo")
                If ColumnInfo.RefinedSearchIndex > 0 Then
                    ' The array grows only as far as the largest index seen. Slot 0 is never
                    ' filled because indexes start at 1.
                    If UBound(TempArray) < ColumnInfo.RefinedSearchIndex Then ReDim Preserve TempArray(ColumnInfo.RefinedSearchIndex)
                    TempArray(ColumnInfo.RefinedSearchIndex) = ColumnInfo.Name
                End If
            Next

            For Each s As String In TempArray
                If s <> "" Then
                    ReDim Preserve mAdvancedSearchFields(UBound(mAdvancedSearchFields) + 1)
                    mAdvancedSearchFields(UBound(mAdvancedSearchFields)) = s
                End If
            Next

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.GetAdvancedSearchFields")
        End Try
    End Sub

    ''' <summary>
    ''' Measures every column name, not only the fields shown, in mFont and returns the widest
    ''' width, truncated to whole pixels, with the height of the last measurement. A table with no
    ''' columns returns a zero size.
    ''' </summary>
    Private Function GetFieldLabelSize() As SizeF
        Dim g As Graphics = mpnlDisplay.CreateGraphics()
        Dim ObjSize As SizeF
        Dim maxWidth As Integer

        For Each fld As DataColumn In mDataTable.Columns
            ObjSize = g.MeasureString(fld.ColumnName, mFont) 'Get Colname width
            If ObjSize.Width > maxWidth Then
                maxWidth = ObjSize.Width
            End If
        Next
        ObjSize.Width = maxWidth
        Return ObjSize
    End Function

    ''' <summary>
    ''' Escapes text for a LIKE pattern: single quotes are doubled, and % and [ are wrapped in
    ''' brackets. For example, "50% [a]'s" becomes "50[%] [[]a]''s". An empty input returns "".
    ''' </summary>
    Private Function RemoveSpecialCharacters(ByVal Value As String) As String
        Dim TempValue As String
        Dim i As Integer
        RemoveSpecialCharacters = ""

        If Value = "" Then Exit Function

        TempValue = ""
        Try
            For i = 0 To Value.Length - 1
                Dim c As String
                c = Value.Substring(i, 1)
                Select Case c
                    Case "'"
                        TempValue &= "''"
                    Case "%"
                        TempValue &= "[%]"
                    Case "["
                        TempValue &= "[[]"
                    Case Else
                        TempValue &= c
                End Select
            Next

            Return TempValue

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.RemoveSpecialCharacters")
            Return TempValue
        End Try
    End Function

    ''' <summary>
    ''' Turns each non-empty field into one parenthesized clause and joins the clauses in field
    ''' order. A leading "^^" makes the rest a raw expression with ^F^ standing for the column. Text
    ''' gives a case-folded LIKE '%value%', and a leading "||" joins it with Or instead of And.
    ''' Numbers and dates accept one value for = or "from;to" for a range, and values that aren't
    ''' valid are ignored. Example: City "bos" and Age "20;30" give "([City] Like '%bos%') And
    ''' ([Age] &gt;= 20 And [Age] &lt;= 30)".
    ''' </summary>
    Private Function GetSearchInfoFromFields() As String
        Dim i As Integer
        Dim tempSearchString As String = ""
        Try
            Dim fieldStr As String
            Dim ColumnName As String
            Dim tempVal As String
            Dim retStr() As String
            Dim temp As String
            Dim tempColInfo As DATA_FIELD_INFO
            Dim tempIsOrClause As Boolean

            For i = 0 To UBound(mFieldObjList, 1)
                tempColInfo = mFieldObjList(i).FieldInfo
                fieldStr = ""
                ColumnName = tempColInfo.Name
                tempVal = Trim(mFieldObjList(i).FieldText)
                tempIsOrClause = False

                If mFieldObjList(i).FieldText <> "" Then
                    'This is a code that indicates that the wild cards should be ignored
                    If Left$(tempVal, 2) = "^^" Then
                        temp = Right$(tempVal, Len(tempVal) - 2)
                        fieldStr = GetSearchStringForField(temp, "^", ColumnName)
                    Else
                        'This is all fields except boolean
                        Select Case tempColInfo.GenericDataType
                            Case GEN_DATA_TYPE.DT_TEXT
                                'This is a code that indicates that the wild cards should be ignored
                                If Left(mFieldObjList(i).FieldText, 2) = "^^" Then
                                    temp = Right(tempVal, Len(tempVal) - 2)
                                    fieldStr = GetSearchStringForField(temp, "^", ColumnName)
                                ElseIf Left(mFieldObjList(i).FieldText, 2) = "||" Then
                                    tempIsOrClause = True
                                    'a preceding || in the text string indicates that this should be an 'OR clause' instead of an 'AND clause'
                                    fieldStr = "[" & ColumnName & "] Like '%" & LCase(RemoveSpecialCharacters(tempVal.Substring(2))) & "%'"
                                Else
                                    'If no Special characters exist then assume that the search string is correct
                                    'otherwise that means that we should be using wild cards
                                    fieldStr = "[" & ColumnName & "] Like '%" & LCase(RemoveSpecialCharacters(tempVal)) & "%'"
                                End If

                            Case GEN_DATA_TYPE.DT_NUMERIC
                                ' With exactly one ";", each side is used if it is numeric. "20;"
                                ' gives only ">= 20", and ";30" gives only "<= 30". Any other
                                ' number of parts falls through to the single-value test, so
                                ' "1;2;3" produces no clause.
                                retStr = tempVal.Split(";")
                                If retStr.Length = 2 Then
                                    'This means there is a range sent.
                                    'One or both indicators may be used
                                    If IsNumeric(retStr(0)) Then
                                        fieldStr = "[" & ColumnName & "] >= " & retStr(0)
                                    End If
                                    If IsNumeric(retStr(1)) Then
                                        fieldStr &= If(fieldStr = "", "", " And ") & "[" & ColumnName & "] <= " & retStr(1)
                                    End If
                                ElseIf IsNumeric(tempVal) Then
                                    'If no ; char is present then we must have
                                    'just a comma delimted list
                                    fieldStr = "[" & ColumnName & "] = " & tempVal
                                End If

                            Case GEN_DATA_TYPE.DT_DATE
                                ' Dates follow the same range rules as numbers and are wrapped in
                                ' # as date literals.
                                retStr = tempVal.Split(";")
                                If retStr.Length = 2 Then
                                    'This means there is a range sent.
                                    'One or both indicators may be used
                                    If IsDate(retStr(0)) Then
                                        fieldStr = "[" & ColumnName & "] >= #" & retStr(0) & "#"
                                    End If
                                    If IsDate(retStr(1)) Then
                                        fieldStr &= If(fieldStr = "", "", " And ") & "[" & ColumnName & "] <= #" & retStr(1) & "#"
                                    End If
                                ElseIf IsDate(tempVal) Then
                                    'If no ; char is present then we must have
                                    'just a comma delimted list
                                    fieldStr = "[" & ColumnName & "] = #" & tempVal & "#"
                                End If

                            Case GEN_DATA_TYPE.DT_BOOLEAN
                                ' "false", or any text Val reads as 0 other than "true", gives
                                ' False. So "no" and "0" mean False. "true", 1 and -1 give True,
                                ' and a value like "2" produces no clause.
                                If LCase(tempVal) = "false" Or (Val(tempVal) = 0 And LCase(tempVal) <> "true") Then
                                    fieldStr = "[" & ColumnName & "] = False"
                                ElseIf LCase(tempVal) = "true" Or Val(tempVal) = 1 Or Val(tempVal) = -1 Then
                                    fieldStr = "[" & ColumnName & "] = True"
                                End If

                            Case Else
                                'do nothing
                        End Select
                    End If
                    If fieldStr <> "" Then
                        ' Each clause gets its own parentheses, so a range's inner And stays
                        ' together when clauses are joined.
                        fieldStr = "(" & fieldStr & ")"
                        If tempSearchString = "" Then
                            tempSearchString = fieldStr
                        Else
                            ' An Or clause is joined to everything collected so far, with no
                            ' parentheses around the earlier clauses.
                            If tempIsOrClause Then
                                tempSearchString &= " Or " & fieldStr
                            Else
                                tempSearchString &= " And " & fieldStr
                            End If
                        End If
                    End If
                End If
            Next
            DebugOutput("GetSearchInfoFromFields = " & tempSearchString)
            Return tempSearchString

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.GetSearchInfoFromFields")
            Return tempSearchString
        End Try
    End Function

    ''' <summary>
    ''' Copies InputStr, replacing each ControlChar + "f" + ControlChar with the bracketed field
    ''' name. The f may be either case, and any other ControlChar is kept as is. For example, "^F^
    ''' &gt; 5 And ^f^ &lt; 9" for field Qty gives "[Qty] &gt; 5 And [Qty] &lt; 9".
    ''' </summary>
    Private Function GetSearchStringForField(ByVal InputStr As String, ByVal ControlChar As String, ByVal FieldName As String) As String
        Dim t As String
        Dim i As Integer

        GetSearchStringForField = ""
        Try
            For i = 1 To Len(InputStr)
                t = Mid(InputStr, i, 1)
                If t = ControlChar Then
                    If LCase(Mid(InputStr, i, 3)) = ControlChar & "f" & ControlChar Then
                        GetSearchStringForField = GetSearchStringForField & "[" & FieldName & "]"
                        ' Moving i forward by 2 here, plus the loop's own step, skips all three
                        ' characters of the marker.
                        i = i + 2
                    Else
                        GetSearchStringForField = GetSearchStringForField & t
                    End If
                Else
                    GetSearchStringForField = GetSearchStringForField & t
                End If
            Next
            DebugOutput("GetSearchStringForField = " & GetSearchStringForField)
            Return GetSearchStringForField

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_SearchPanelClass.GetSearchStringForField")
            Return GetSearchStringForField
        End Try
    End Function

#End Region
#Region "Inner Classes"
    ''' <summary>
    ''' TextBox fields get their height from Resize and an unshifted label. ComboFixed changes how
    ''' FieldText sets values. Combo takes text directly.
    ''' </summary>
    Private Enum EditObjType As Byte
        TextBox = 1
        Combo = 2
        ComboFixed = 3
    End Enum
    ''' <summary>
    ''' A class, so FieldColors hands out the live object, and the swatch handler's changes to it
    ''' are seen by later CreateControls calls.
    ''' </summary>
    Public Class FIELD_COLORS
        Public TextType As System.Drawing.Color
        Public DateType As System.Drawing.Color
        Public NumericType As System.Drawing.Color
        Public BooleanType As System.Drawing.Color

        Public Function ColorForFieldType(ByVal FieldType As DBMS_DataClass.GEN_DATA_TYPE) As System.Drawing.Color
            Select Case FieldType
                Case GEN_DATA_TYPE.DT_TEXT
                    Return TextType
                Case GEN_DATA_TYPE.DT_DATE
                    Return DateType
                Case GEN_DATA_TYPE.DT_NUMERIC
                    Return NumericType
                Case GEN_DATA_TYPE.DT_BOOLEAN
                    Return BooleanType
                Case Else
                    ' Types without their own color get white.
                    Return Drawing.Color.White
            End Select
        End Function

    End Class
    ''' <summary>
    ''' Pairs a caption label with an edit control held as Object. With Option Strict Off, Text,
    ''' BackColor, Font and Enabled on that control are resolved at run time, so Item must be set
    ''' before any of those properties are used.
    ''' </summary>
    Private Class FIELD_OBJECT
        Implements IDisposable
        Public FieldInfo As DATA_FIELD_INFO
        Public ObjectType As EditObjType
        Public FieldLabel As Label = New Label
        ''' <summary>
        ''' The container this field's control belongs in. Combo_TextChanged and
        ''' AttachLookupControls compare it with the control's actual parent.
        ''' </summary>
        Public Parent As Object

        Private mFont As System.Drawing.Font
        Private mBackColor As System.Drawing.Color
        ''' <summary>
        ''' The last combo text seen while the combo was inside its own Parent. AttachLookupControls
        ''' restores it after moving the control back, and the FieldText setter clears it.
        ''' </summary>
        Private mSearchValue As String = ""
        Private mEnabled As Boolean = True

        Public Event ValueChanged(ByVal sender As Object)

        Public ReadOnly Property SearchValue() As String
            Get
                Return mSearchValue
            End Get
        End Property

        Private mItem As Object
        Public Property Item() As Object
            Get
                Return mItem
            End Get
            Set(ByVal value As Object)
                mItem = value
                ' The check uses the exact type, so a control derived from ComboBox is not hooked.
                ' A Nothing value makes GetType throw.
                If mItem.GetType Is GetType(ComboBox) Then
                    Dim cb As ComboBox
                    cb = CType(mItem, ComboBox)
                    AddHandler cb.TextChanged, AddressOf Combo_TextChanged
                    ' Both typing and picking an item update SearchValue and raise ValueChanged.
                    AddHandler cb.SelectedIndexChanged, AddressOf Combo_TextChanged
                End If
            End Set
        End Property

        Private Sub Combo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim cb As ComboBox
            cb = CType(sender, ComboBox)
            ' Text changes made while the combo is hosted elsewhere don't overwrite SearchValue,
            ' but ValueChanged is still raised.
            If cb.Parent Is Parent Then
                mSearchValue = cb.Text
            End If

            RaiseEvent ValueChanged(Me)

        End Sub


        Public Property BackColor() As Drawing.Color
            Get
                Return mBackColor
            End Get
            Set(ByVal value As Drawing.Color)
                mBackColor = value
                ' Writes through to the control at once, so Item must already be set.
                mItem.BackColor = mBackColor
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                ' Disabling greys out the label together with its control.
                mItem.Enabled = mEnabled
                FieldLabel.Enabled = mEnabled
            End Set
        End Property

        Public Property Font() As System.Drawing.Font
            Get
                Return mFont
            End Get
            Set(ByVal value As System.Drawing.Font)
                mFont = value
                FieldLabel.Font = mFont
                mItem.Font = mFont
            End Set
        End Property

        Public Property FieldText() As String
            Get
                ' Returns the control's current text, so a ComboFixed field reads back the
                ' lowercase value its setter stored.
                Return mItem.Text
            End Get
            Set(ByVal Value As String)
                Dim x As Integer
                Select Case ObjectType
                    Case EditObjType.TextBox
                        mItem.Text() = Value

                    ' The value is lowercased and matched without regard to case. If nothing
                    ' matches, the lowercase value is added as a new item and selected. For
                    ' example, "Boston" selects an existing "BOSTON", or otherwise adds and
                    ' selects "boston".
                    Case EditObjType.ComboFixed
                        Dim cmb As ComboBox
                        cmb = CType(mItem, ComboBox)
                        Value = LCase(Value)
                        ' Clearing the selection first means an empty Value leaves nothing
                        ' selected.
                        cmb.SelectedIndex = -1
                        If Value <> "" Then
                            'Select the combo item if it already exists
                            'if it does not exist then make it so
                            For x = 0 To cmb.Items.Count - 1
                                If LCase(cmb.Items(x)) = Value Then
                                    cmb.SelectedIndex = x
                                    Exit For
                                End If
                            Next
                            If cmb.SelectedIndex = -1 Then
                                'add a new item 
                                cmb.SelectedIndex = cmb.Items.Add(Value)
                            End If
                        End If

                    Case EditObjType.Combo
                        mItem.Text = Value
                End Select

                'reset this value to prevent infinate loop
                mSearchValue = ""
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return mItem.Visible
            End Get
            Set(ByVal value As Boolean)
                mItem.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' Disposes only the label. The edit control is left alone, because lookup combos belong to
        ''' the column's FieldInfo and are reused.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If Not FieldLabel Is Nothing Then FieldLabel.Dispose()
        End Sub
    End Class
#End Region

End Class
