Option Explicit On

Public Class DBMS_DataPanelClass
    Implements IDisposable

    Private mpnlDataObject As DevComponents.DotNetBar.PanelEx
    ''' <summary>
    ''' Edit panel, a sibling of mpnlDisplay inside mpnlDisplayContainer. EditEnabled keeps only one
    ''' of the two visible, and the scroll bar scrolls it by setting its Top to a negative offset.
    ''' </summary>
    Private mpnlEditData As DevComponents.DotNetBar.PanelEx
    ''' <summary>
    ''' Strip docked to the bottom of the parent that holds the five data buttons. Resize centres
    ''' them and shows the strip only when edit permission is set.
    ''' </summary>
    Private mpnlButtons As DevComponents.DotNetBar.PanelEx

    ''' <summary>
    ''' Holds the display labels and text boxes. Its Height is set to the full laid-out height and
    ''' its Top is moved by the scroll bar, so the container clips it to the visible area.
    ''' </summary>
    Private mpnlDisplay As DevComponents.DotNetBar.PanelEx
    ''' <summary>
    ''' Fill-docked container whose Height is the visible area; both layout routines compare the
    ''' total field height against it to decide whether scrolling is needed.
    ''' </summary>
    Private mpnlDisplayContainer As DevComponents.DotNetBar.PanelEx

    'not using datagrid:
    Private mbtnAdd As DevComponents.DotNetBar.ButtonX
    Private mbtnDelete As DevComponents.DotNetBar.ButtonX
    Private mbtnEdit As DevComponents.DotNetBar.ButtonX
    Private mbtnQuit As DevComponents.DotNetBar.ButtonX
    Private mbtnSave As DevComponents.DotNetBar.ButtonX

    ''' <summary>
    ''' Host tab panel. Its SizeChanged is wired in New, so every resize of the tab triggers Resize.
    ''' </summary>
    Private mParent As DevComponents.DotNetBar.TabControlPanel
    ''' <summary>
    ''' Scroll bar shared by the display and edit panels; mScrollBar_Scroll moves whichever panel is
    ''' active, and its Maximum is recomputed on each layout pass.
    ''' </summary>
    Private mScrollBar As VScrollBar
    Private mTxt As TextBox                 'demo textBox
    Private mpnlMainContainer As Panel      'panel which contains display panel and scroll bar
    ''' <summary>
    ''' Right-docked panel holding the scroll bar. Its Visible flag is the state the layout loops
    ''' compare against, and showing it narrows the fill-docked display container.
    ''' </summary>
    Private mpnlScroll As Panel

    Private mDataView As DataView
    ''' <summary>
    ''' Font for labels and field boxes; when none has been set before Initialize, it defaults to
    ''' the display panel's font.
    ''' </summary>
    Private mFont As Drawing.Font

    ''visible labels and textboxes
    Private mLabelList() As Label
    ''' <summary>
    ''' Display text boxes, each bound to one column of mDataView and tagged with that column's
    ''' field info. Element 0 also supplies the BindingContext used for positions and counts.
    ''' </summary>
    Private mTextBoxList() As DevComponents.DotNetBar.Controls.TextBoxX

    ''Edit labels and textboxes
    Private mEditDataObjList() As FIELD_OBJECT

    ''' <summary>
    ''' Set at the start of Initialize, so the panels are built at most once per instance; the
    ''' DataView setter tests it before calling Initialize.
    ''' </summary>
    Private HasBeenInitialized As Boolean = False

    ''' <summary>
    ''' Column name of the current sort without brackets. A label whose Tag equals it, ignoring
    ''' case, is drawn in mSortedFieldColor.
    ''' </summary>
    Private mSortField As String = ""
    Private mSortedFieldColor As Drawing.Color = Drawing.Color.Red

    Private mEditEnabled As Boolean

    ''' <summary>
    ''' Drives what EditEnabled fills the edit panel with, which buttons ChangeButtonStatus enables,
    ''' and which branch SaveChanges takes. Starts at None, the enum's zero value.
    ''' </summary>
    Private mEditMode As EDIT_MODE

    ''' <summary>
    ''' Upper bound, in lines of text, for any field box height computed by GetTextBoxHeight.
    ''' </summary>
    Private mMaxNumLines As Integer = 3

    ''' <summary>
    ''' Cleared whenever a new DataView is assigned, so the next time editing is turned on the edit
    ''' controls are rebuilt for the new columns; ResizeEditPanel does nothing while it is False.
    ''' </summary>
    Private mEditControlsAreCurrent As Boolean = False

    ''' <summary>
    ''' Row captured when Edit mode starts. SaveChanges writes into this row view, not into whatever
    ''' row is current at save time.
    ''' </summary>
    Private CurrentEditRow As DataRowView

    ''' <summary>
    ''' Binding manager for mDataView, replaced on every CreateDisplayControls; its handler is moved
    ''' from the old manager to the new one so PositionChanged is raised exactly once per move.
    ''' </summary>
    Private WithEvents mBmb As BindingManagerBase
    ''' <summary>
    ''' Gates the whole EditEnabled setter and the visibility of the button strip.
    ''' </summary>
    Private mHasEditPermission As Boolean = False
    ''' <summary>
    ''' When False, ChangeButtonStatus leaves all five buttons disabled.
    ''' </summary>
    Private mEnableDataButtons As Boolean = True

    ''' <summary>
    ''' Display format for bound date columns. Its two-digit year is why EditTextFromRecord reads
    ''' dates from the row instead of from the shown text.
    ''' </summary>
    Private mDateFormat As String = "MM/dd/yy"


#Region " Events "
    ''' <summary>
    ''' Raised when the binding position moves, when a different DataView is assigned, and on every
    ''' SortField assignment.
    ''' </summary>
    Public Event PositionChanged(ByVal sender As Object)
    ''' <summary>
    ''' Raised by the EditEnabled setter only when the edit state actually flips.
    ''' </summary>
    Public Event EditModeChanged(ByVal sender As Object, ByVal IsInEdit As Boolean)
    Public Event NeedViewMap(ByVal sender As Object)

#End Region


    ''' <summary>
    ''' Hooks the parent's resize before any control exists; Resize returns early until Initialize
    ''' has run. The three lists start as empty arrays rather than Nothing, so the Length checks
    ''' throughout the class work from the start.
    ''' </summary>
    Public Sub New(ByVal Parent As DevComponents.DotNetBar.TabControlPanel)
        mParent = Parent
        AddHandler Me.mParent.SizeChanged, AddressOf Me.mParent_Resize

        Me.mLabelList = New Label() {}
        Me.mTextBoxList = New DevComponents.DotNetBar.Controls.TextBoxX() {}
        Me.mEditDataObjList = New DBMS_DataPanelClass.FIELD_OBJECT() {}

    End Sub

#Region " properties "
    ''' <summary>
    ''' Uses the binding manager's position as an index into the DataView, which is valid because
    ''' the manager was obtained for this same view. Returns Nothing when there is no current item
    ''' (position -1). Needs mBmb, which exists only after a DataView with at least one displayed
    ''' column has been assigned.
    ''' </summary>
    Public ReadOnly Property CurrentRow() As DataRow
        Get
            If Me.mBmb.Position > -1 Then
                Return Me.mDataView.Item(Me.mBmb.Position).Row
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting the format re-applies it at once to the bindings of existing date boxes.
    ''' </summary>
    Public Property DateFormat() As String
        Get
            Return mDateFormat
        End Get
        Set(ByVal value As String)
            Me.mDateFormat = value
            Me.ChangeDateFormat()
        End Set
    End Property
    ''' <summary>
    ''' Write-only; it takes effect on the next EditEnabled assignment and on the next Resize, which
    ''' shows or hides the button strip.
    ''' </summary>
    Public WriteOnly Property HasEditPermission() As Boolean
        Set(ByVal value As Boolean)
            mHasEditPermission = value
        End Set
    End Property
    ''' <summary>
    ''' number of records currently displayed
    ''' </summary>
    Public ReadOnly Property RecordCount() As Integer
        Get
            If Me.mTextBoxList.Length < 1 Then
                Return 0
            Else
                Return Me.mTextBoxList(0).BindingContext.Item(Me.mDataView).Count
            End If
        End Get

    End Property

    ''' <summary>
    ''' Position and count both come from the binding manager of the first text box; with no
    ''' displayed column the getter reports 0.
    ''' </summary>
    Public Property RecordPosition() As Integer
        Get
            'return the position
            Dim i As Integer
            If Me.mTextBoxList.Length < 1 Then
                i = 0
            Else
                i = Me.mTextBoxList(0).BindingContext.Item(Me.mDataView).Position
            End If
            Return i
        End Get
        Set(ByVal value As Integer)
            'set position
            If (value > -1) And (value < Me.mDataView.Count) Then
                Me.mTextBoxList(0).BindingContext.Item(Me.mDataView).Position = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only layout passes that run after the change use the new limit.
    ''' </summary>
    Public Property MaximumNumberOfLines() As Integer
        Get
            Return Me.mMaxNumLines
        End Get
        Set(ByVal value As Integer)
            Me.mMaxNumLines = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning the instance already held does nothing. Otherwise the edit controls are marked
    ''' stale, the panels are built on first use, and the sort field is read from the view's Sort
    ''' string before the controls are created, so the sorted column's label is coloured as it is
    ''' made.
    ''' </summary>
    Public Property DataView() As DataView
        Get
            Return Me.mDataView
        End Get
        Set(ByVal value As DataView)

            ''ignore if the value is already set to the same thing:
            If Not Me.mDataView Is value Then
                Me.mEditControlsAreCurrent = False
                Me.mDataView = value
                If Not HasBeenInitialized Then
                    Me.Initialize()
                End If
                Me.mSortField = Me.GetSortFieldFromDataView()

                ''Create Controls
                Me.CreateDisplayControls()

                Me.ChangeButtonStatus()

                RaiseEvent PositionChanged(Me)
            End If
        End Set
    End Property

    Public WriteOnly Property EnableDataButtons() As Boolean
        Set(ByVal value As Boolean)
            Me.mEnableDataButtons = value
            Me.ChangeButtonStatus()
        End Set
    End Property

    ''' <summary>
    ''' Without edit permission, every assignment is ignored. Turning editing on is refused when the
    ''' table's TableInfo says the table is not editable. Only an actual change of state swaps the
    ''' panels, resets the scroll bar and raises EditModeChanged.
    ''' </summary>
    Public Property EditEnabled() As Boolean
        Get
            Return Me.mEditEnabled
        End Get
        Set(ByVal value As Boolean)
            If Me.mHasEditPermission Then

                ''If the table is not editable, then
                '' don't allow editing
                If value = True Then

                    ''don't let it be turned on if editing isn't allowed for this datatable
                    If Not Me.mDataView Is Nothing Then
                        ' Requires the table to carry a DATA_TABLE_INFO under the "TableInfo"
                        ' extended property; the same lookup is used by the save, sort and button
                        ' logic.
                        If Not DirectCast(Me.mDataView.Table.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO).Editable Then
                            value = False

                        End If
                    End If
                End If

                ''If value actually changed
                If Not Me.mEditEnabled = value Then
                    Me.mEditEnabled = value

                    If Me.mEditEnabled Then
                        'make sure the edit controls are current:
                        If Me.mEditControlsAreCurrent = False Then Me.CreateEditControls()
                        ''fill with data if edit
                        If Me.mEditMode = DBMS_DataPanelClass.EDIT_MODE.Edit Then
                            Me.FillEditFieldsFromRecord()
                        ElseIf Me.mEditMode = DBMS_DataPanelClass.EDIT_MODE.Add Then
                            Me.ClearEditFields()

                        End If
                        ' The edit panel starts unscrolled and the display panel is hidden before
                        ' layout, so ResizeEditPanel measures only the panel being shown.
                        Me.mpnlEditData.Top = 0
                        Me.mpnlEditData.Visible = True
                        Me.mpnlDisplay.Visible = False
                        Me.ResizeEditPanel()
                    Else
                        Me.mpnlEditData.Visible = False
                        Me.mpnlDisplay.Top = 0
                        Me.mpnlDisplay.Visible = True
                        ''make sure edit mode is none
                        Me.mEditMode = EDIT_MODE.None
                        Me.Resize()
                    End If
                    ' Both panels are placed at Top 0 above, so the bar is reset to match.
                    Me.mScrollBar.Value = 0
                    RaiseEvent EditModeChanged(Me, mEditEnabled)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The new font is applied to the display labels and text boxes and the form is laid out again;
    ''' edit controls take the font when CreateEditControls next builds them.
    ''' </summary>
    Public Property Font() As Drawing.Font
        Get
            Return Me.mFont
        End Get
        Set(ByVal value As Drawing.Font)
            Me.mFont = value
            Me.ChangeFont()
        End Set
    End Property


    ''Set/get current controls sort field
    Public Property SortField() As String
        Get
            Return Me.mSortField
        End Get
        Set(ByVal Value As String)

            If LCase(Me.mSortField <> Value) Then
                Me.mSortField = Value
                If Me.mLabelList.Length > 0 Then
                    ' Only display labels are recoloured here; edit labels pick up the colour when
                    ' they are rebuilt. For example, SortField "name" colours the label tagged
                    ' "Name" and turns every other label black.
                    For i As Integer = 0 To Me.mLabelList.Length - 1
                        If LCase(CStr(Me.mLabelList(i).Tag)) = LCase(Me.mSortField) Then
                            Me.mLabelList(i).ForeColor = mSortedFieldColor
                        Else
                            Me.mLabelList(i).ForeColor = Drawing.Color.Black
                        End If
                    Next
                End If

            End If
            ' Raised even when the value is unchanged, so listeners refresh after every sort
            ' request.
            RaiseEvent PositionChanged(Me)
        End Set
    End Property


#End Region
    ''' <summary>
    ''' Starts a new record only from None mode. The limit counts every row of the table, not only
    ''' the rows passing the view's filter; once that count reaches DBMS_Main.DemoMaxRecords, the
    ''' user is told and nothing changes.
    ''' </summary>
    Public Sub AddRecord()
        Dim MaxRec As Integer = DBMS_Main.DemoMaxRecords
        If Me.mEditMode = EDIT_MODE.None Then
            If Me.mDataView.Table.Rows.Count >= MaxRec Then
                MsgboxA("The maximum record count for the demo has been reached!" & vbCrLf & _
                    " You will need to remove records to try this function.")

                Exit Sub
            End If
            ' The mode is set before EditEnabled so the setter clears the edit fields to defaults
            ' instead of copying the current record.
            Me.mEditMode = DBMS_DataPanelClass.EDIT_MODE.Add
            Me.EditEnabled = True

            ' After the edit panel is shown, the table is handed to
            ' DBMS_Main.SwitchToAllRecordsGrid, and then the buttons are updated for Add mode.
            DBMS_Main.SwitchToAllRecordsGrid(Me.mDataView.Table)
            Me.ChangeButtonStatus()

        End If

    End Sub


    ''' <summary>
    ''' Confirmation is left to the caller. A row that was added but never saved is removed from the
    ''' table outright; any other row is marked deleted through the view at the current position,
    ''' and the table is handed to DBMS_Data.RemoveDeletedRecords.
    ''' </summary>
    Public Sub DeleteCurrentRecord()

        If Me.mDataView.Count = 0 Then Return ''zero records
        ''if the current record hasn't been saved, remove it:
        If Me.mDataView.Item(Me.mBmb.Position).Row.RowState = DataRowState.Added Then
            Me.mDataView.Table.Rows.Remove(Me.mDataView.Item(Me.mBmb.Position).Row)
        Else
            Me.mDataView.Delete(Me.mBmb.Position)
            DBMS_Data.RemoveDeletedRecords(Me.mDataView.Table)

        End If

        Me.ChangeButtonStatus()

    End Sub
    ''' <summary>
    ''' Enters Add mode, which first resets the edit fields to defaults, then overwrites every
    ''' non-read-only field with the current record's value. Read-only fields keep their defaults,
    ''' and saving adds a new row rather than changing the current one.
    ''' </summary>
    Public Sub DuplicateCurrentRecord()
        If Me.mEditMode = EDIT_MODE.None Then

            If Me.mDataView.Count = 0 Then Return ''zero records
            Me.mEditMode = DBMS_DataPanelClass.EDIT_MODE.Add
            Me.EditEnabled = True
            ''fill edit fields with the current record's values
            If Me.mTextBoxList.Length > 0 And mEditDataObjList.Length = Me.mTextBoxList.Length Then
                For i As Integer = 0 To Me.mTextBoxList.Length - 1
                    If Not Me.mEditDataObjList(i).FieldInfo.IsReadOnly Then
                        Me.mEditDataObjList(i).FieldText = Me.EditTextFromRecord(i)
                    End If
                Next
            End If
            Me.ChangeButtonStatus()

        End If

    End Sub

    ''' <summary>
    ''' The row view is captured before editing is switched on, so both the fill and the later save
    ''' target the record that was current when Edit was pressed.
    ''' </summary>
    Public Sub EditCurrentRecord()
        If Me.mEditMode = EDIT_MODE.None Then

            If Me.mDataView.Count = 0 Then Return ''zero records
            Me.mEditMode = EDIT_MODE.Edit
            Me.CurrentEditRow = Me.mDataView.Item(Me.mBmb.Position)
            Me.EditEnabled = True

            Me.ChangeButtonStatus()

        End If

    End Sub

    ''' <summary>
    ''' Moves to the first record
    ''' </summary>
    Public Sub MoveFirst()
        ' With no displayed column there is no binding manager to move, so each navigation method
        ' returns first.
        If Me.mTextBoxList.Length < 1 Then Return
        Me.mBmb.Position = 0
    End Sub

    Public Sub MoveLast()
        If Me.mTextBoxList.Length < 1 Then Return
        Me.mBmb.Position = Me.mBmb.Count - 1
    End Sub

    ''' <summary>
    ''' Stops at the last record instead of relying on the binding manager to clamp the position.
    ''' </summary>
    Public Sub MoveNext()
        If Me.mTextBoxList.Length < 1 Then Return
        If Me.mBmb.Position >= Me.mBmb.Count - 1 Then Return

        Me.mBmb.Position = Me.mBmb.Position + 1
    End Sub
    Public Sub MovePrevious()
        If Me.mTextBoxList.Length < 1 Then Return
        If Me.mBmb.Position <= 0 Then Return
        Me.mBmb.Position = Me.mBmb.Position - 1
    End Sub

    ''' <summary>
    ''' Rebuilds both control sets for the current view, for example after field display settings
    ''' change. CreateEditControls also lays out the edit panel.
    ''' </summary>
    Public Sub RecreateControls()
        If Me.mDataView Is Nothing Then Return
        Me.CreateDisplayControls()
        Me.CreateEditControls()

    End Sub
    ''' <summary>
    ''' Lays out the display panel and skips all work before Initialize or while the container is
    ''' hidden, for example when the tab is not shown. Field heights depend on text width, and
    ''' showing the scroll bar narrows the container, so it repeats until the needed scroll state
    ''' matches the shown one. Labels, boxes and buttons are then placed.
    ''' </summary>
    Public Sub Resize()
        If Not Me.HasBeenInitialized Then Return

        If Not Me.mpnlDisplayContainer.Visible Then Return

        ' The button strip is shown only with edit permission, also when it is granted later.
        Me.mpnlButtons.Visible = Me.mHasEditPermission

        Try
            Me.mpnlDisplay.Width = Me.mpnlDisplayContainer.Width
            Dim LabelWidth As Integer
            Dim LabelHeight As Integer
            ' Field labels all share one width, that of the widest column name, so every text box
            ' starts at the same x.
            Dim LabelSizeF As SizeF = GetFieldLabelSize()        ''determine label sizes
            LabelWidth = CInt(Int(LabelSizeF.Width))
            LabelHeight = CInt(Int(LabelSizeF.Height))
            Dim DefaultHeight As Integer = LabelHeight     'default height of a single line of text
            Dim Width As Integer            'used for width for textboxes
            'textbox vertical level
            Dim i As Integer                ''loop control variable
            Dim LeftBorder As Integer = 2   'left border position
            Dim hLabelToText As Integer     ''distance between labels and textboxes
            Dim TextBoxToFit As Boolean = False
            Dim mScrollRequired As Boolean = False
            Dim Y As Integer = 0

            '==find the maximum font width of all the labels
            hLabelToText = LeftBorder + LabelWidth + 5
            '==
            Dim counter As Integer = 1


            If Me.mTextBoxList.Length > 0 Then

                ''Problem adjusting to get textboxes to correct height after
                'single resize.  Implement loop, at most 10 times to try
                ''to get it correct
                Do
                    ''adjust textbox heights and get total height
                    Y = 5 'starting location
                    ' Each box's height is recomputed from its current text and width, and Y
                    ' accumulates heights plus 5-pixel gaps. Boxes of 19, 37 and 19 give Y = 5 +
                    ' 24 + 42 + 24 = 95.
                    For i = 0 To Me.mTextBoxList.Length - 1
                        Me.mTextBoxList(i).Height = Me.GetTextBoxHeight(Me.mTextBoxList(i).Text, Me.mTextBoxList(i).Width, DefaultHeight)
                        Y = Y + Me.mTextBoxList(i).Height + 5
                    Next i
                    ' With Y = 95 and a container 80 high, HeightDiff is 15, so scrolling is
                    ' needed; Maximum becomes 65, SmallChange CInt(3.25) = 3 and LargeChange 13.
                    Dim HeightDiff As Integer = Y - Me.mpnlDisplayContainer.Height ''value < 0 means too small
                    If HeightDiff > 0 Then mScrollRequired = True

                    'determine whether anything has to change:
                    If (mScrollRequired = Me.mpnlScroll.Visible) Then TextBoxToFit = True
                    If mScrollRequired Then
                        Me.mpnlScroll.Visible = True
                        With Me.mScrollBar
                            .Maximum = HeightDiff + 50
                            .SmallChange = CInt((HeightDiff + 50) * 0.05)
                            .LargeChange = CInt((HeightDiff + 50) * 0.2)
                        End With

                    Else
                        Me.mpnlScroll.Visible = False
                        ' With no scroll bar to reach them, the fields go back to the top.
                        Me.mpnlDisplay.Top = 0
                        ' While editing, the bar belongs to the edit panel, which ResizeEditPanel lays out next.
                        If Not Me.mEditEnabled Then Me.mScrollBar.Value = 0

                    End If
                    ' Lets the docking change caused by showing or hiding mpnlScroll take effect
                    ' before the next pass measures again; other queued events can run here too.
                    Application.DoEvents()

                    counter = counter + 1
                Loop Until counter > 10 OrElse TextBoxToFit

                ''now resize the container panels
                With Me.mpnlDisplay
                    .Width = Me.mpnlDisplayContainer.Width
                    ' The panel is made as tall as all its fields, so scrolling by moving its Top
                    ' can reach the last one.
                    .Height = Y  'set maximum size of the main container panel
                End With

                'set left of textbox objects
                Width = Me.mpnlDisplay.Width - hLabelToText - 5 '' 5 is buffer
                'reset y location
                Y = 5

                For i = 0 To Me.mTextBoxList.Length - 1
                    With Me.mLabelList(i)
                        .Left = LeftBorder
                        .Width = LabelWidth + 1   'add 1 just for title space
                        .TextAlign = ContentAlignment.TopRight
                        ' Labels sit one pixel above their box and are right-aligned against the
                        ' box's left edge.
                        .Top = Y - 1
                        .Height = LabelHeight

                    End With

                    With Me.mTextBoxList(i)
                        .Left = hLabelToText
                        .Top = Y
                        .Width = Width
                        Y = Y + Me.mTextBoxList(i).Height + 5
                    End With
                Next

            End If
            If Me.mHasEditPermission Then
                Dim hButtons As Integer = 3         ''horizontal space between buttons
                ' All five buttons are assumed to be as wide as Add (20). Five buttons and four
                ' 3-pixel gaps give 112 pixels; on a 300-pixel panel the first starts at CInt(188
                ' / 2) = 94, then 117, 140, 163 and 186.
                Dim ButtonPanelWidth As Integer = Me.mbtnAdd.Width * 5 + hButtons * 4

                Dim left As Integer = CInt((Me.mpnlDisplay.Width - ButtonPanelWidth) / 2)

                Me.mbtnAdd.Left = left
                left = left + Me.mbtnAdd.Width + hButtons
                Me.mbtnDelete.Left = left
                left = left + Me.mbtnAdd.Width + hButtons
                Me.mbtnEdit.Left = left
                left = left + Me.mbtnAdd.Width + hButtons
                Me.mbtnQuit.Left = left
                left = left + Me.mbtnAdd.Width + hButtons
                Me.mbtnSave.Left = left
                left = left + Me.mbtnAdd.Width + hButtons

                ' While editing, the edit panel is laid out too, since it shares the container and
                ' the scroll bar.
                If Me.mEditEnabled Then
                    Me.ResizeEditPanel()
                End If
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.Resize")
        End Try

    End Sub


    ''' <summary>
    ''' Saves the edit data to the current row.  If there is already a row, call this before
    ''' adding a row
    ''' </summary>
    Public Sub SaveChanges()
        If Me.mEditMode = EDIT_MODE.None Then Return
        Dim i As Integer        'loop control variable
        Dim Val1 As String      'value stored in textbox
        Dim UniqueFieldValue As Object = Nothing
        Try

            Select Case Me.mEditMode
                Case EDIT_MODE.Edit
                    For i = 0 To Me.mEditDataObjList.Length - 1
                        Val1 = Me.mEditDataObjList(i).FieldText
                        ' Empty values skip validation here, because they are handled separately
                        ' as null, zero or unchanged when written.
                        If Val1 <> "" Then
                            ''check to see if the value is valid
                            If Not Me.mEditDataObjList(i).FieldInfo.ValueIsOK(Val1, True) Then Exit Sub
                        End If

                    Next

                    Try
                        If Not Me.CurrentEditRow Is Nothing Then
                            'edit record in datatable
                            For i = 0 To Me.mEditDataObjList.Length - 1
                                ''can't modify anything in the standard input (pre 2000 data)

                                If Not Me.mEditDataObjList(i).FieldInfo.IsReadOnly Then
                                    Val1 = Me.mEditDataObjList(i).FieldText
                                    ' An empty field becomes DBNull when the column allows nulls,
                                    ' 0 when it is numeric, and otherwise leaves the row's value
                                    ' as it was.
                                    If Val1 = "" Then

                                        If Me.mEditDataObjList(i).FieldInfo.IsNullable Then
                                            Me.CurrentEditRow(Me.mEditDataObjList(i).FieldInfo.Name) = DBNull.Value
                                        ElseIf Me.mEditDataObjList(i).FieldInfo.GenericDataType = DBMS_DataClass.GEN_DATA_TYPE.DT_NUMERIC Then

                                            Me.CurrentEditRow(Me.mEditDataObjList(i).FieldInfo.Name) = 0

                                        End If
                                    Else
                                        If Me.mEditDataObjList(i).FieldInfo.ValueIsOK(Val1, True) Then
                                            Me.CurrentEditRow(Me.mEditDataObjList(i).FieldInfo.Name) = Val1
                                        Else
                                            'data wasn't saved, not correct type.  bail out
                                            Me.mBmb.EndCurrentEdit()
                                            Me.mDataView.Table.RejectChanges()

                                            Return
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        ' Commits the pending binding edit before the adapter update, so the
                        ' changed row is in its final state when Update runs.
                        Me.mBmb.EndCurrentEdit()

                        ' The table's DATA_TABLE_INFO supplies the adapter. With no adapter,
                        ' RejectChanges discards every pending change in the table, not only this
                        ' row's.
                        Dim DA As OleDb.OleDbDataAdapter = DirectCast(Me.mDataView.Table.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO).DataAdapter
                        If Not DA Is Nothing Then
                            DA.Update(Me.mDataView.Table)
                            Me.mDataView.Table.AcceptChanges()
                        Else
                            ''roll back
                            Me.mDataView.Table.RejectChanges()
                        End If
                        Me.CurrentEditRow = Nothing
                    Catch ex As Exception
                        Me.mBmb.EndCurrentEdit()
                        mDataView.Table.RejectChanges()
                        HandleError(True, ex, "", "mbtnSave_Click")

                    End Try

                Case EDIT_MODE.Add

                    Try
                        Dim DInfo As DBMS_DataClass.DATA_TABLE_INFO
                        Dim NewRow As DataRow
                        Dim DrawingName As String
                        DInfo = DirectCast(Me.mDataView.Table.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO)

                        'first:  if data is wrong, drop out
                        For i = 0 To Me.mEditDataObjList.Length - 1
                            Val1 = Me.mEditDataObjList(i).FieldText
                            If Val1 <> "" Then
                                If Not Me.mEditDataObjList(i).FieldInfo.ValueIsOK(Val1, True) Then Exit Sub
                            End If
                        Next


                        ' The new row is filled only from non-empty fields; columns whose field
                        ' was left empty keep the row's defaults.
                        NewRow = Me.mDataView.Table.NewRow

                        For i = 0 To Me.mEditDataObjList.Length - 1
                            Val1 = Me.mEditDataObjList(i).FieldText

                            If Val1 <> "" Then
                                If Me.mEditDataObjList(i).FieldInfo.ValueIsOK(Val1, True) Then
                                    NewRow.Item(Me.mEditDataObjList(i).FieldInfo.Name) = Val1
                                Else
                                    'data wasn't saved, not correct type.  bail out
                                    Me.mBmb.EndCurrentEdit()
                                    Me.mDataView.Table.RejectChanges()

                                    Return

                                End If
                            End If
                        Next

                        ' The row joins the table only after all values are set, so a failed value
                        ' check above leaves the table untouched.
                        Me.mDataView.Table.Rows.Add(NewRow)
                        Me.mBmb.EndCurrentEdit()

                        ''keep track of the field that was selected:
                        'unique field for pre2K table is drawing name:
                        '' for 2k data, unique value is value in Uniquefield if there is one
                        If Not DInfo.DataAdapter Is Nothing Then
                            DInfo.DataAdapter.Update(Me.mDataView.Table)

                            ' For pre-2000 tables, the drawing name is read from the new row
                            ' before the table is cleared, because the clear detaches that row.
                            ' The table is then refilled from the adapter, and the saved row is
                            ' found again by drawing name to read its unique-field value.
                            If DInfo.IsPre2000 Then
                                DrawingName = DBMS_Data.GetDrawingNameFromThisRow(NewRow, Nothing)

                                Me.mDataView.Table.Rows.Clear()
                                DInfo.DataAdapter.Fill(Me.mDataView.Table)
                                If DInfo.UniqueField <> "" Then
                                    Dim SortField As String
                                    Dim index As Integer
                                    ' The view's Sort string is kept and assigned back after the
                                    ' lookup, so the refill search ends with the view sorted as
                                    ' before.
                                    SortField = Me.mDataView.Sort

                                    index = DBMS_Data.GetDataViewIndexForThisFile(DrawingName, Me.mDataView)

                                    UniqueFieldValue = Me.mDataView.Item(index).Item(DInfo.UniqueField)

                                    Me.mDataView.Sort = SortField

                                End If
                            Else
                                ' Other tables keep their rows in memory, so the unique value is
                                ' read straight from the new row after accepting the changes.
                                Me.mDataView.Table.AcceptChanges()
                                If DInfo.UniqueField <> "" Then
                                    UniqueFieldValue = NewRow.Item(DInfo.UniqueField)
                                End If
                            End If
                            ' Moves to the saved record by scanning the view for its unique value,
                            ' using late-bound equality. If unique field "ID" is 42 at view index
                            ' 7, the position becomes 7. Without a unique field, the position is
                            ' left where the binding manager put it.
                            If Not UniqueFieldValue Is Nothing Then
                                ''scan through for this value
                                For i = 0 To Me.mDataView.Count - 1
                                    If Me.mDataView.Item(i).Item(DInfo.UniqueField) = UniqueFieldValue Then
                                        Me.mBmb.Position = i
                                        Exit For
                                    End If

                                Next
                            End If
                        Else
                            'data wasn't saved, no data adapter.  bail out
                            Me.mDataView.Table.RejectChanges()

                        End If

                    Catch ex As Exception
                        Me.mBmb.EndCurrentEdit()
                        mDataView.Table.RejectChanges()
                        HandleError(True, ex, "", "mbtnSave_Click")

                    End Try

            End Select

            mEditMode = EDIT_MODE.None
            Me.EditEnabled = False
            Me.ChangeButtonStatus()
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.SaveChanges")
        End Try


    End Sub

    Private Sub mbtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AddRecord()

    End Sub

    ''' <summary>
    ''' Asks for confirmation here, since DeleteCurrentRecord itself does not.
    ''' </summary>
    Private Sub mbtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Are you sure you wish to delete this record?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Records") = MsgBoxResult.Yes Then
            Me.DeleteCurrentRecord()
        End If

    End Sub

    Private Sub mbtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.EditCurrentRecord()
    End Sub
    ''' <summary>
    ''' Nothing has been written to the row while editing, so quitting only resets the mode, forgets
    ''' the captured row and shows the display panel again.
    ''' </summary>
    Private Sub mbtnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.mEditMode = EDIT_MODE.None
        Me.CurrentEditRow = Nothing
        Me.EditEnabled = False
        Me.ChangeButtonStatus()

    End Sub
    Private Sub mbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.SaveChanges()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Older save routine: its Add branch creates the row with DataView.AddNew and writes each edit
    ''' item's text straight into it, its Edit branch does nothing, and afterwards
    ''' DBMS_Main.dGridAll is refreshed.
    ''' </summary>
    Private Sub mbtnSave_Click_old(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer        'loop control variable
        Select Case Me.mEditMode
            Case EDIT_MODE.Edit

            Case EDIT_MODE.Add

                Try
                    Dim newrowview As DataRowView
                    newrowview = Me.mDataView.AddNew

                    For i = 0 To Me.mEditDataObjList.Length - 1

                        If Me.mEditDataObjList(i).Item.Text <> "" Then
                            If Me.mEditDataObjList(i).FieldInfo.ValueIsOK(CStr(Me.mEditDataObjList(i).Item.Text), True) Then
                                newrowview.Item(Me.mEditDataObjList(i).FieldInfo.Name) = Me.mEditDataObjList(i).Item.Text
                            Else
                                'data wasn't saved, not correct type.  bail out
                                Me.mBmb.EndCurrentEdit()
                                Me.mDataView.Table.RejectChanges()

                                Return

                            End If
                        End If
                    Next

                    Me.mBmb.EndCurrentEdit()

                    Dim DA As OleDb.OleDbDataAdapter = DirectCast(Me.mDataView.Table.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO).DataAdapter
                    If Not DA Is Nothing Then
                        DA.Update(Me.mDataView.Table)
                        Me.mDataView.Table.AcceptChanges()

                    Else
                        'data wasn't saved, no data adapter.  bail out
                        Me.mDataView.Table.RejectChanges()

                    End If

                Catch exc As Exception
                    Me.mBmb.EndCurrentEdit()
                    mDataView.Table.RejectChanges()
                    HandleError(True, exc, "", "mbtnSave_Click")

                End Try

        End Select

        mEditMode = EDIT_MODE.None
        Me.EditEnabled = False
        Me.ChangeButtonStatus()

        DBMS_Main.dGridAll.Refresh()
    End Sub

    Private Sub mpnlDisplayContainer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Moves the active panel up by the scroll value, so a value of 30 sets Top to -30 and shows
    ''' the content from 30 pixels down.
    ''' </summary>
    Private Sub mScrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)

        If Me.mEditEnabled Then
            Me.mpnlEditData.Top = -e.NewValue

        Else
            Me.mpnlDisplay.Top = -e.NewValue

        End If

    End Sub
    ''' <summary>
    ''' Re-raises the binding manager's move as this class's PositionChanged, with the class as
    ''' sender.
    ''' </summary>
    Private Sub mBmb_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        RaiseEvent PositionChanged(Me)
    End Sub
    Private Sub mParent_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Resize()
    End Sub

    ''' <summary>
    ''' A right-click on the label of the sorted column asks for a value and jumps to the first
    ''' record, in view order, whose value starts with it, ignoring case. Entering "ab" matches
    ''' "Abc" but not "xab". Right-clicks on other labels do nothing.
    ''' </summary>
    Private Sub FieldLabel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim i As Integer
        Dim LabelTag As String = CStr(DirectCast(sender, Windows.Forms.Label).Tag)
        Dim FoundVal As Boolean = False

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If LabelTag = Me.mSortField Then
                Dim Val1 As String
                Val1 = InputBox("Please enter a value to jump to:", gVars.AppTitle)
                If Val1 <> "" Then
                    Val1 = LCase(Val1)

                    For i = 0 To mDataView.Count - 1
                        Dim Val2 As String
                        Val2 = LCase(mDataView.Item(i).Item(LabelTag).ToString)
                        ' Only values at least as long as the typed text can match its prefix.
                        If Val2.Length >= Val1.Length Then
                            If Left(Val2, Val1.Length) = Val1 Then
                                Me.mBmb.Position = i
                                FoundVal = True
                                Exit For
                            End If
                        End If
                    Next
                    If Not FoundVal Then
                        MsgboxA("No match found!")
                    End If

                End If


            End If

        End If
    End Sub

    ''' <summary>
    ''' Sorts the view by the double-clicked column and keeps the same record selected. The record's
    ''' unique-field value is taken before sorting and searched for afterwards. Only acts in None
    ''' mode, and the final SortField assignment recolours the labels and raises PositionChanged.
    ''' </summary>
    Private Sub FieldLabel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim LabelTag As String = CStr(DirectCast(sender, Windows.Forms.Label).Tag)
        Dim i As Integer
        Dim UniqueFieldValue As Object = Nothing

        If Me.mEditMode = EDIT_MODE.None Then

            With DirectCast(Me.mDataView.Table.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO)

                If .UniqueField <> "" And Me.mDataView.Count > 0 Then
                    UniqueFieldValue = Me.mDataView.Item(Me.mBmb.Position).Item(.UniqueField)
                End If

                ''sort by the double clicked field
                Me.mDataView.Sort = "[" & LabelTag & "]"
                ''change the position to the unique index (if there is one)

                If Not UniqueFieldValue Is Nothing Then
                    Try
                        For i = 0 To Me.mDataView.Count - 1
                            If Me.mDataView.Item(i).Item(.UniqueField) = UniqueFieldValue Then
                                Me.mBmb.Position = i
                                Exit For
                            End If

                        Next
                    Catch
                    End Try
                End If

            End With

            Me.SortField = LabelTag
        End If
    End Sub

#Region " Private Functions "

    ''' <summary>
    ''' Builds the control tree once. The parent holds the fill-docked main container and the bottom
    ''' button strip. The main container holds the display container and the right-docked scroll
    ''' panel with its bar. The display container holds the display panel and the hidden edit panel.
    ''' Buttons get their Top here and their Left in Resize.
    ''' </summary>
    Private Sub Initialize()
        ''create all components
        Me.HasBeenInitialized = True


        Try

            '''create button panel

            Me.mpnlButtons = New DevComponents.DotNetBar.PanelEx()

            With Me.mpnlButtons
                .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
                .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                .Dock = DockStyle.Bottom

                .AutoScroll = False
                .Height = 26

            End With

            ''add buttons:
            Me.mbtnAdd = New DevComponents.DotNetBar.ButtonX()
            With Me.mbtnAdd
                .Size = New Size(20, 20)
                .Image = frmMain.Ilist_Buttons.Images(118)
                ' The other four buttons copy this Top, 4, so the row sits at one height inside
                ' the 26-pixel strip.
                .Location = New Point(1, 4)
                .Tooltip = "Add New Record"

            End With

            AddHandler Me.mbtnAdd.Click, AddressOf Me.mbtnAdd_Click

            Me.mpnlButtons.Controls.Add(Me.mbtnAdd)

            Me.mbtnDelete = New DevComponents.DotNetBar.ButtonX()
            With Me.mbtnDelete
                .Size = New Size(20, 20)
                .Top = Me.mbtnAdd.Top
                .Image = frmMain.Ilist_Buttons.Images(119)
                .Tooltip = "Delete this Record"

            End With
            AddHandler Me.mbtnDelete.Click, AddressOf Me.mbtnDelete_Click
            Me.mpnlButtons.Controls.Add(Me.mbtnDelete)

            Me.mbtnEdit = New DevComponents.DotNetBar.ButtonX()
            With Me.mbtnEdit
                .Size = New Size(20, 20)
                .Top = Me.mbtnAdd.Top
                .Image = frmMain.Ilist_Buttons.Images(120)
                .Tooltip = "Edit this Record"

            End With

            AddHandler Me.mbtnEdit.Click, AddressOf Me.mbtnEdit_Click
            Me.mpnlButtons.Controls.Add(Me.mbtnEdit)

            Me.mbtnQuit = New DevComponents.DotNetBar.ButtonX()
            With Me.mbtnQuit
                .Size = New Size(20, 20)
                .Top = Me.mbtnAdd.Top
                .Image = frmMain.Ilist_Buttons.Images(121)
                .Tooltip = "Quit Edit without Save"

            End With

            AddHandler Me.mbtnQuit.Click, AddressOf Me.mbtnQuit_Click
            Me.mpnlButtons.Controls.Add(Me.mbtnQuit)


            Me.mbtnSave = New DevComponents.DotNetBar.ButtonX()
            With Me.mbtnSave
                .Size = New Size(20, 20)
                .Top = Me.mbtnAdd.Top
                .Image = frmMain.Ilist_Buttons.Images(122)
                .Tooltip = "Save Changes"

            End With

            AddHandler Me.mbtnSave.Click, AddressOf Me.mbtnSave_Click
            Me.mpnlButtons.Controls.Add(Me.mbtnSave)


            ''create main container panel
            Me.mpnlMainContainer = New System.Windows.Forms.Panel()
            With Me.mpnlMainContainer
                .Dock = DockStyle.Fill
                .AutoScroll = False
            End With
            With Me.mParent
                ''add main panel before adding scroll bar,
                '' saves having to resize for nothing
                .Controls.Add(Me.mpnlMainContainer)
                .Controls.Add(Me.mpnlButtons)

            End With


            'Add scroll bar
            Me.mScrollBar = New VScrollBar()
            With Me.mScrollBar
                .Dock = DockStyle.Fill
                .Width = 10
                .Visible = True

            End With

            Me.mpnlScroll = New Panel()
            With Me.mpnlScroll
                .Width = Me.mScrollBar.Width
                .Dock = DockStyle.Right
            End With

            'display panel
            Me.mpnlDisplayContainer = New DevComponents.DotNetBar.PanelEx()
            With Me.mpnlDisplayContainer
                .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
                .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                .Dock = DockStyle.Fill
                .AutoScroll = False
            End With
            Me.mpnlDisplay = New DevComponents.DotNetBar.PanelEx()
            With Me.mpnlDisplay
                .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
                .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                .AutoScroll = False
            End With
            Me.mpnlDisplayContainer.Controls.Add(Me.mpnlDisplay)
            'add controls to panels
            Me.mpnlScroll.Controls.Add(Me.mScrollBar)
            Me.mpnlMainContainer.Controls.Add(Me.mpnlDisplayContainer)
            Me.mpnlMainContainer.Controls.Add(Me.mpnlScroll)

            ' A Font assigned before the first DataView is kept; otherwise the display panel's
            ' font is used.
            If mFont Is Nothing Then mFont = Me.mpnlDisplay.Font

            Me.mpnlEditData = New DevComponents.DotNetBar.PanelEx()
            With Me.mpnlEditData
                .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
                .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                .AutoScroll = False
                .Visible = False
            End With
            Me.mpnlDisplayContainer.Controls.Add(Me.mpnlEditData)
            AddHandler mScrollBar.Scroll, AddressOf Me.mScrollBar_Scroll


        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.Initialize")
        End Try

    End Sub


    ''' <summary>
    ''' Finds each box's column through its first binding and applies the format only to columns
    ''' whose field info marks them as dates.
    ''' </summary>
    Private Sub ChangeDateFormat()
        Try
            If Me.mTextBoxList.Length > 0 Then
                For i As Integer = 0 To Me.mTextBoxList.Length - 1
                    Dim fld As String = Me.mTextBoxList(i).DataBindings(0).BindingMemberInfo.BindingField
                    If DirectCast(Me.mDataView.Table.Columns.Item(fld).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO).GenericDataType = DBMS_DataClass.GEN_DATA_TYPE.DT_DATE Then
                        Me.mTextBoxList(i).DataBindings(0).FormatString = Me.mDateFormat
                    End If
                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.ChangeDateFormat")
        End Try
    End Sub
    ''' <summary>
    ''' Tears down the previous labels, with their handlers, and the previous text boxes, with their
    ''' Text bindings. It then adds one label and one bound box per displayed column in column
    ''' order, and rebinds mBmb. With no displayed column, indexing the empty list raises an error
    ''' that HandleError reports, and the layout step is skipped.
    ''' </summary>
    Private Sub CreateDisplayControls()

        '''don't create in a single call, as it screws up the bindings
        Try

            ''destroy all old display controls
            Try
                If Me.mLabelList.Length > 0 Then
                    For i As Integer = 0 To Me.mLabelList.Length - 1
                        RemoveHandler Me.mLabelList(i).DoubleClick, AddressOf Me.FieldLabel_DoubleClick
                        RemoveHandler Me.mLabelList(i).MouseUp, AddressOf Me.FieldLabel_MouseUp
                        Me.mpnlDisplay.Controls.Remove(Me.mLabelList(i))
                        Me.mLabelList(i).Dispose()
                    Next

                End If
                If Me.mTextBoxList.Length > 0 Then
                    For i As Integer = 0 To Me.mTextBoxList.Length - 1
                        If Not Me.mTextBoxList(i).DataBindings.Item("Text") Is Nothing Then
                            Me.mTextBoxList(i).DataBindings.Remove(Me.mTextBoxList(i).DataBindings.Item("Text"))
                        End If
                        Me.mpnlDisplay.Controls.Remove(Me.mTextBoxList(i))
                        Me.mTextBoxList(i).Dispose()
                    Next


                End If
            Catch
            End Try

            Me.mLabelList = New Label() {}
            Me.mTextBoxList = New DevComponents.DotNetBar.Controls.TextBoxX() {}
            Dim Col As DataColumn
            Dim FieldInfo As DBMS_DataClass.DATA_FIELD_INFO
            For Each Col In Me.mDataView.Table.Columns
                FieldInfo = DirectCast(Col.ExtendedProperties.Item("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                If FieldInfo.UseInMainDisplay Then
                    ' UBound of the empty array is -1, so the first ReDim gives index 0 and each
                    ' later one grows the array by one element.
                    ReDim Preserve Me.mLabelList(UBound(Me.mLabelList) + 1)
                    Me.mLabelList(UBound(Me.mLabelList)) = New Label()
                    Me.mpnlDisplay.Controls.Add(Me.mLabelList(UBound(Me.mLabelList)))
                    With Me.mLabelList(UBound(Me.mLabelList))
                        .Font = Me.mFont
                        ' The column name in the Tag is what the sort, jump and double-click logic
                        ' compare against.
                        .Tag = Col.ColumnName
                        .Text = FieldInfo.DisplayName
                        If LCase(Me.mSortField) = LCase(Col.ColumnName) Then
                            .ForeColor = Me.mSortedFieldColor
                        End If
                    End With 'on label item
                    AddHandler Me.mLabelList(UBound(Me.mLabelList)).DoubleClick, AddressOf Me.FieldLabel_DoubleClick
                    AddHandler Me.mLabelList(UBound(Me.mLabelList)).MouseUp, AddressOf Me.FieldLabel_MouseUp

                    ReDim Preserve Me.mTextBoxList(UBound(Me.mTextBoxList) + 1)
                    Me.mTextBoxList(UBound(Me.mTextBoxList)) = New DevComponents.DotNetBar.Controls.TextBoxX()
                    Me.mpnlDisplay.Controls.Add(Me.mTextBoxList(UBound(Me.mTextBoxList)))

                    With Me.mTextBoxList(UBound(Me.mTextBoxList))
                        ' The field info in the Tag is what LockUnlockTextBoxes reads back.
                        .Tag = FieldInfo
                        .Multiline = True
                        .WordWrap = True
                        .BackColor = Drawing.Color.White
                        .Font = Me.mFont
                        ''for date connections,  format it
                        If FieldInfo.GenericDataType = DBMS_DataClass.GEN_DATA_TYPE.DT_DATE Then
                            ' Date columns are bound with formatting enabled so FormatString
                            ' applies; ChangeDateFormat later changes the same binding.
                            Dim Bind As New Binding("Text", Me.mDataView, Col.ColumnName, True)
                            Bind.FormatString = Me.mDateFormat
                            .DataBindings.Add(Bind)
                        Else
                            .DataBindings.Add("Text", Me.mDataView, Col.ColumnName)
                        End If

                        ' Display boxes are read-only unless the field is writable and editing is
                        ' on at the time they are built.
                        If FieldInfo.IsReadOnly Or Not Me.mEditEnabled Then
                            .ReadOnly = True
                        Else
                            .ReadOnly = False

                        End If

                    End With


                End If

            Next

            If Not Me.mBmb Is Nothing Then
                RemoveHandler Me.mBmb.PositionChanged, AddressOf Me.mBmb_PositionChanged
            End If
            ' The manager comes from the first box's BindingContext for this view, and the other
            ' boxes bound to the same view move with it.
            Me.mBmb = Me.mTextBoxList(0).BindingContext.Item(Me.mDataView)
            AddHandler Me.mBmb.PositionChanged, AddressOf Me.mBmb_PositionChanged

            ''call resize to set textboxes/labels sizes
            Me.Resize()
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.CreateDisplayControls")

        End Try
    End Sub
    ''' <summary>
    ''' Loads the table's lookup data once, clears the previous edit objects, and builds one edit
    ''' object per displayed column in the same order as the display lists. Each object gets a
    ''' lookup combo when the field has one, otherwise a multiline text box. The lists are then
    ''' marked current and laid out.
    ''' </summary>
    Private Sub CreateEditControls()

        Try
            If Not DirectCast(Me.mDataView.Table.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO).LookupsHaveBeenSet Then
                DBMS_Data.GetLookUpInfo(Me.mDataView.Table)
            End If

            Dim Col As DataColumn
            Dim FieldInfo As DBMS_DataClass.DATA_FIELD_INFO

            Dim cntr As Integer
            Dim i As Integer


            Try
                If Me.mEditDataObjList.Length > 0 Then

                    For i = 0 To Me.mEditDataObjList.Length - 1
                        ' Only the labels are disposed; an item may be the field's own lookup
                        ' combo, which later builds reuse.
                        Me.mpnlEditData.Controls.Remove(Me.mEditDataObjList(i).Item)
                        Me.mpnlEditData.Controls.Remove(Me.mEditDataObjList(i).FieldLabel)
                        Me.mEditDataObjList(i).FieldLabel.Dispose()

                    Next
                End If
            Catch
            End Try
            Me.mEditDataObjList = New FIELD_OBJECT() {}
            cntr = -1
            For Each Col In Me.mDataView.Table.Columns
                FieldInfo = DirectCast(Col.ExtendedProperties.Item("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                If FieldInfo.UseInMainDisplay Then
                    cntr = 1 + UBound(Me.mEditDataObjList)
                    ReDim Preserve Me.mEditDataObjList(cntr)
                    Me.mEditDataObjList(cntr) = New FIELD_OBJECT()

                    Me.mpnlEditData.Controls.Add(Me.mEditDataObjList(cntr).FieldLabel)
                    With Me.mEditDataObjList(cntr).FieldLabel
                        .Tag = Col.ColumnName
                        .Text = FieldInfo.DisplayName
                        If LCase(Me.mSortField) = LCase(Col.ColumnName) Then
                            .ForeColor = Me.mSortedFieldColor
                        End If
                    End With
                    If FieldInfo.HasLookUps And Not FieldInfo.LookUpCombo Is Nothing Then
                        ' A drop-down-list combo accepts only listed values, so it gets the fixed
                        ' type whose FieldText setter selects or adds an entry instead of writing
                        ' Text.
                        If FieldInfo.LookUpCombo.DropDownStyle = ComboBoxStyle.DropDownList Then
                            Me.mEditDataObjList(cntr).ObjectType = EditObjType.ComboFixed
                        Else
                            Me.mEditDataObjList(cntr).ObjectType = EditObjType.Combo

                        End If
                        Me.mEditDataObjList(cntr).Item = New ComboBox()
                        ' The item ends up being the field's own lookup combo, so that combo
                        ' control is placed on this panel by ResizeEditPanel.
                        Me.mEditDataObjList(cntr).Item = FieldInfo.LookUpCombo

                    Else

                        Dim MyTextBox As New DevComponents.DotNetBar.Controls.TextBoxX()

                        With MyTextBox
                            ''set as wrap textboxes
                            .Multiline = True
                            .WordWrap = True
                            If FieldInfo.GenericDataType = DBMS_DataClass.GEN_DATA_TYPE.DT_TEXT Then
                                If FieldInfo.MaxLength > 0 Then
                                    ' Text fields with a positive MaxLength limit typing to that
                                    ' length; other fields are unlimited here.
                                    .MaxLength = FieldInfo.MaxLength
                                End If

                            End If
                            If FieldInfo.IsReadOnly Then
                                .ReadOnly = True
                            Else
                                .ReadOnly = False
                            End If
                        End With
                        Me.mpnlEditData.Controls.Add(MyTextBox)
                        Me.mEditDataObjList(cntr).ObjectType = EditObjType.TextBox
                        Me.mEditDataObjList(cntr).Item = MyTextBox

                    End If
                    ' Font is set after Item because the Font setter also writes to Item.
                    Me.mEditDataObjList(cntr).Font = Me.mFont
                    Me.mEditDataObjList(cntr).FieldInfo = FieldInfo
                End If

            Next
            Me.mEditControlsAreCurrent = True
            Me.ResizeEditPanel()


        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.CreateEditControls")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as Resize, applied to the edit objects: only text-box items get a computed
    ''' height, while combos keep their own. Labels beside combos are nudged 3 pixels down, and each
    ''' item is re-parented to the edit panel. The loop is guarded by the display list's length,
    ''' since the two lists are built in step.
    ''' </summary>
    Private Sub ResizeEditPanel()
        If Not Me.mEditControlsAreCurrent Then Return
        If Not Me.mpnlDisplayContainer.Visible Then Return
        Try
            With Me.mpnlEditData
                .Width = Me.mpnlDisplayContainer.Width
            End With

            Dim LabelWidth As Integer
            Dim LabelHeight As Integer
            Dim LabelSizeF As SizeF = GetFieldLabelSize()        ''determine label sizes
            LabelWidth = CInt(Int(LabelSizeF.Width))
            LabelHeight = CInt(Int(LabelSizeF.Height))

            Dim DefaultHeight As Integer = LabelHeight     'default height of a single line of text
            Dim Width As Integer            'used for width for textboxes
            'textbox vertical level
            Dim i As Integer                ''loop control variable
            Dim LeftBorder As Integer = 2   'left border position
            Dim hLabelToText As Integer     ''distance between labels and textboxes
            Dim TextBoxToFit As Boolean = False
            Dim mScrollRequired As Boolean = False
            Dim Y As Integer = 0

            '==find the maximum font width of all the labels
            hLabelToText = LeftBorder + LabelWidth + 5
            '==
            Dim counter As Integer = 1


            If Me.mTextBoxList.Length > 0 Then

                ''Problem adjusting to get textboxes to correct height after
                'single resize.  Implement loop, at most 10 times to try
                ''to get it correct
                Do
                    ''adjust textbox heights and get total height
                    Y = 5 'starting location
                    For i = 0 To Me.mEditDataObjList.Length - 1
                        If Me.mEditDataObjList(i).ObjectType = EditObjType.TextBox Then
                            ' Text, Width and Height are reached late-bound through Item, which is
                            ' typed Object.
                            Me.mEditDataObjList(i).Item.Height = Me.GetTextBoxHeight(CStr(Me.mEditDataObjList(i).Item.Text), CInt(Me.mEditDataObjList(i).Item.Width), DefaultHeight)
                        End If
                        Y = Y + Me.mEditDataObjList(i).Item.Height + 5
                    Next i
                    Dim HeightDiff As Integer = Y - Me.mpnlDisplayContainer.Height ''value < 0 means too small
                    If HeightDiff > 0 Then mScrollRequired = True

                    'determine whether anything has to change:
                    If (mScrollRequired = Me.mpnlScroll.Visible) Then TextBoxToFit = True
                    If mScrollRequired Then
                        Me.mpnlScroll.Visible = True
                        With Me.mScrollBar
                            .Maximum = HeightDiff + 50
                            .SmallChange = CInt((HeightDiff + 50) * 0.05)
                            .LargeChange = CInt((HeightDiff + 50) * 0.2)
                        End With

                    Else
                        Me.mpnlScroll.Visible = False
                        ' With no scroll bar to reach them, the fields go back to the top.
                        Me.mScrollBar.Value = 0
                        Me.mpnlEditData.Top = 0

                    End If
                    Application.DoEvents()

                    counter = counter + 1
                Loop Until counter > 10 OrElse TextBoxToFit

                ''now resize the container panels
                With Me.mpnlEditData
                    .Width = Me.mpnlDisplayContainer.Width
                    .Height = Y  'set maximum size of the main container panel
                End With

                'set left of textbox objects
                Width = Me.mpnlEditData.Width - hLabelToText - 5 '' 5 is buffer
                'reset y location
                Y = 5

                For i = 0 To Me.mEditDataObjList.Length - 1
                    With Me.mEditDataObjList(i).FieldLabel
                        .Left = LeftBorder
                        .Width = LabelWidth + 1   'add 1 just for title space
                        .TextAlign = ContentAlignment.TopRight
                        If Me.mEditDataObjList(i).ObjectType = EditObjType.TextBox Then
                            .Top = Y
                        Else
                            .Top = Y + 3 'tweak top by 3
                        End If
                        .Height = LabelHeight
                    End With 'on label item

                    With Me.mEditDataObjList(i).Item
                        'items are only textbox or combo
                        .Left = hLabelToText
                        .Top = Y
                        .Width = Width
                        .BackColor = Color.White
                        ' Assigning Parent puts a lookup combo, which is built elsewhere, inside
                        ' the edit panel.
                        .Parent = Me.mpnlEditData

                        Y = Y + Me.mEditDataObjList(i).Item.Height + 5

                    End With 'on edit item

                Next
            End If


        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.ResizeEditPanel")
        End Try


    End Sub
    Private Sub FillEditFieldsFromRecord()

        ' Copies field by field using the shared index, and does nothing when either list is empty
        ' or their lengths differ.
        If Me.mTextBoxList.Length > 0 And Me.mEditDataObjList.Length = Me.mTextBoxList.Length Then
            For i As Integer = 0 To Me.mTextBoxList.Length - 1
                Me.mEditDataObjList(i).FieldText = Me.EditTextFromRecord(i)
            Next
        End If

    End Sub
    ''' <summary>
    ''' The text edit field i starts with: the shown text, except for a date, whose shown text has
    ''' DateFormat's two-digit year and would be saved in another century; it takes the row's full
    ''' date.
    ''' </summary>
    Private Function EditTextFromRecord(ByVal i As Integer) As String
        If Me.mEditDataObjList(i).FieldInfo.GenericDataType = DBMS_DataClass.GEN_DATA_TYPE.DT_DATE AndAlso Me.mTextBoxList(i).Text <> "" Then
            ' An empty shown text is skipped, so a DBNull value is never passed to CStr, which
            ' would raise for it.
            Return CStr(Me.CurrentRow(Me.mEditDataObjList(i).FieldInfo.Name))
        End If
        Return Me.mTextBoxList(i).Text
    End Function
    ''' <summary>
    ''' Each field gets its default value; for fixed combos, a default missing from the list is
    ''' added to it.
    ''' </summary>
    Private Sub ClearEditFields()
        Try

            If Me.mEditDataObjList.Length > 0 Then
                For i As Integer = 0 To Me.mEditDataObjList.Length - 1
                    Me.mEditDataObjList(i).FieldText = Me.mEditDataObjList(i).FieldInfo.DefaultValue
                Next

            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.ClearEditFields")
        End Try
    End Sub


    ''' <summary>
    ''' Disables all five buttons first, then enables by mode. In None mode Add is always enabled,
    ''' and Edit and Delete only when there are records; in Edit or Add mode, Quit and Save are
    ''' enabled. Nothing is enabled when data buttons are turned off or the table is not editable.
    ''' </summary>
    Private Sub ChangeButtonStatus()
        Try

            mbtnAdd.Enabled = False
            mbtnEdit.Enabled = False
            mbtnDelete.Enabled = False
            mbtnQuit.Enabled = False
            mbtnSave.Enabled = False

            If Not Me.mEnableDataButtons Then Return
            'if editing isn't allowed for this table, then don't allow buttons:
            If Not DirectCast(Me.mDataView.Table.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO).Editable Then
                Return

            End If

            Select Case Me.mEditMode
                Case EDIT_MODE.None
                    mbtnAdd.Enabled = True

                    If Me.mBmb.Count > 0 Then
                        mbtnEdit.Enabled = True
                        mbtnDelete.Enabled = True
                    End If


                Case EDIT_MODE.Edit
                    mbtnQuit.Enabled = True
                    mbtnSave.Enabled = True
                Case EDIT_MODE.Add
                    mbtnQuit.Enabled = True
                    mbtnSave.Enabled = True


            End Select

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.ChangeButtonStatus")

        End Try
    End Sub

    ''' <summary>
    ''' Only the display controls are changed; edit controls take mFont when they are next rebuilt.
    ''' </summary>
    Private Sub ChangeFont()
        Try
            If Me.mLabelList.Length > 0 Then
                For i As Integer = 0 To Me.mLabelList.Length - 1
                    Me.mLabelList(i).Font = Me.mFont
                Next

            End If
            If Me.mTextBoxList.Length > 0 Then
                For i As Integer = 0 To Me.mTextBoxList.Length - 1
                    Me.mTextBoxList(i).Font = Me.mFont
                Next


            End If

            ''resize to get rid of scroll bar:
            Me.Resize()

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.ChangeFont")

        End Try

    End Sub


    ''' <summary>
    ''' Sets each display box's read-only state from its field info alone, ignoring whether editing
    ''' is on.
    ''' </summary>
    Private Sub LockUnlockTextBoxes()
        Try
            If Me.mTextBoxList.Length > 0 Then
                For i As Integer = 0 To Me.mTextBoxList.Length - 1
                    With DirectCast(Me.mTextBoxList(i).Tag, DBMS_DataClass.DATA_FIELD_INFO)
                        Me.mTextBoxList(i).ReadOnly = .IsReadOnly
                    End With

                Next
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.LockUnlockTextBoxes")

        End Try
    End Sub


    ''' <summary>
    ''' Measures every column name, not the display names, with mFont. The widest width, rounded to
    ''' a whole pixel, is returned together with the height of the last name measured. For "ID" at
    ''' 15.3 and "Description" at 72.8 the width becomes 73. With no columns the result is an empty
    ''' size.
    ''' </summary>
    Private Function GetFieldLabelSize() As SizeF
        Dim MyGraphics As Drawing.Graphics

        Dim DataCol As DataColumn
        MyGraphics = Me.mpnlDisplay.CreateGraphics
        Dim MaxLabelWidth As Integer = 0

        For Each DataCol In Me.mDataView.Table.Columns
            GetFieldLabelSize = MyGraphics.MeasureString(DataCol.ColumnName, Me.mFont)
            If GetFieldLabelSize.Width > MaxLabelWidth Then MaxLabelWidth = CInt(GetFieldLabelSize.Width)
        Next
        GetFieldLabelSize.Width = MaxLabelWidth

    End Function

    ''' <summary>
    ''' Returns the height for the textbox which contains value string.  The TextHeight is the default
    ''' height:
    ''' </summary>
    ''' <param name="ValueString">Value of box to be evaluated</param>
    ''' <param name="ControlWidth">Current width of the textbox</param>
    ''' <param name="TextHeight">Height of one line of text</param>
    ''' <returns>Suggested Height</returns>
    ''' <remarks></remarks>
    Private Function GetTextBoxHeight(ByVal ValueString As String, ByVal ControlWidth As Integer, ByVal TextHeight As Integer) As Integer
        Try
            ' Before Initialize there is nothing to measure with, so the one-line height is
            ' returned.
            If Me.mpnlDisplay Is Nothing Then
                Return TextHeight + 3
            End If
            Dim MyGraphics As Drawing.Graphics
            MyGraphics = Me.mpnlDisplay.CreateGraphics
            Dim MySizeF, BoundSize As SizeF
            BoundSize = New SizeF
            BoundSize.Width = ControlWidth
            BoundSize.Height = 500
            Dim MyStringFmt As New StringFormat()
            Dim iCharsFitted As Integer
            Dim iLinesFilled As Integer
            Dim MinHeight As Integer = TextHeight + 3
            Dim MaxHeight As Integer = (mMaxNumLines * TextHeight) + 5
            MySizeF = MyGraphics.MeasureString(ValueString, Me.mFont, BoundSize, StringFormat.GenericDefault, iCharsFitted, iLinesFilled)
            If MySizeF.Height < MinHeight Then Return CInt(MinHeight)
            If MySizeF.Height > MaxHeight Then Return CInt(MaxHeight)
            Return CInt(Int(MySizeF.Height) + Int(iLinesFilled * 2))

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.GetTextBoxHeight")
            Return TextHeight + 3


        End Try


    End Function

    ''' <summary>
    ''' Collects the characters between brackets in the view's Sort string, spaces included, and
    ''' returns them. "[Part No] DESC" gives "Part No"; an unbracketed "Name" gives an empty string;
    ''' several bracketed fields are joined, so "[A], [B]" gives "AB".
    ''' </summary>
    Private Function GetSortFieldFromDataView() As String
        Try
            Dim tmpStr1 As String
            Dim BrackCounter As Boolean = False
            Dim OnePart As String = ""
            Dim TotalPart As String = ""
            If Me.mDataView.Sort <> "" Then
                For i As Integer = 0 To Me.mDataView.Sort.Length - 1
                    tmpStr1 = Me.mDataView.Sort.Substring(i, 1)
                    If tmpStr1 = "[" Then
                        BrackCounter = True  'left bracket adjust
                    ElseIf tmpStr1 = "]" Then
                        BrackCounter = False
                    ElseIf tmpStr1 = " " Then
                        If BrackCounter Then
                            OnePart = OnePart & tmpStr1
                        End If

                    Else
                        If BrackCounter Then
                            OnePart = OnePart & tmpStr1

                        Else
                            TotalPart = TotalPart & tmpStr1

                        End If

                    End If
                Next
            End If
            Return OnePart


        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_DataPanelClass.LockUnlockTextBoxes")
            Return ""


        End Try

    End Function


#End Region

    'When class is destroyed, this destroys all objects referenced by this class
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub


    ''' <summary>
    ''' When disposing is True, removes and disposes the display labels and text boxes; when it is
    ''' False, nothing is released.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Try
            DebugOutput("in DBMS_DataPanelClass.Dispose")
            If disposing Then

                If Me.mLabelList.Length > 0 Then
                    For i As Integer = 0 To Me.mLabelList.Length - 1

                        Me.mpnlDisplay.Controls.Remove(Me.mLabelList(i))


                        Me.mLabelList(i).Dispose()

                    Next
                End If
                If Me.mTextBoxList.Length > 0 Then
                    For i As Integer = 0 To Me.mTextBoxList.Length - 1
                        Me.mpnlDisplay.Controls.Remove(Me.mTextBoxList(i))
                        Me.mTextBoxList(i).Dispose()

                    Next

                End If
            End If

        Catch ex As Exception
            HandleError(True, ex, "", "FastLookWindowCollection.Dispose")
        End Try

    End Sub

#Region " Private Types/classes/enums "

    ' This private info basically enables and disables
    Private Enum EDIT_MODE As Byte
        ''' <summary>
        ''' None is the zero value, so mEditMode starts in None without being assigned.
        ''' </summary>
        None
        Edit
        Add
    End Enum

    ''type of object to create
    Private Enum EditObjType As Byte
        ''' <summary>
        ''' Starts at 1, so a new FIELD_OBJECT's ObjectType is 0 and matches no member until
        ''' CreateEditControls sets it.
        ''' </summary>
        TextBox = 1
        Combo
        ComboFixed
    End Enum

    ''holds info for single editable object
    Private Class FIELD_OBJECT
        Implements IDisposable
        Private mFont As Drawing.Font
        Public FieldInfo As DBMS_DataClass.DATA_FIELD_INFO
        Public ObjectType As EditObjType
        Public FieldLabel As Label = New Label
        Public Item As Object 'Textbox or combo

        Public Property Font() As Drawing.Font
            Get
                Return mFont
            End Get
            Set(ByVal value As Drawing.Font)
                Me.mFont = value
                ' Item must already be set, because the font is written to both the label and the
                ' item.
                Me.FieldLabel.Font = Me.mFont
                Me.Item.Font = Me.mFont

            End Set
        End Property


        ''' <summary>
        ''' Reading returns the item's Text for every item type; writing depends on the item type.
        ''' </summary>
        Public Property FieldText() As String
            Get
                ''Return the selected Item
                Return CStr(Me.Item.Text)

            End Get
            Set(ByVal Value As String)
                Select Case Me.ObjectType
                    Case EditObjType.TextBox, EditObjType.Combo
                        Me.Item.Text = Value
                    ' A fixed combo cannot take arbitrary text, so the value is matched against
                    ' its items ignoring case and that entry is selected. With items "Steel" and
                    ' "Brass", "BRASS" selects index 1, while "Iron" adds and selects "iron". An
                    ' empty value clears the selection.
                    Case EditObjType.ComboFixed
                        Dim i As Integer
                        Dim CurrentBox As Windows.Forms.ComboBox
                        CurrentBox = DirectCast(Me.Item, Windows.Forms.ComboBox)
                        Value = LCase(Value)
                        CurrentBox.SelectedIndex = -1
                        If Value <> "" Then
                            For i = 0 To CurrentBox.Items.Count - 1
                                If LCase(CurrentBox.Items(i)) = Value Then
                                    CurrentBox.SelectedIndex = i
                                    Exit For

                                End If

                            Next
                            'if not found, add to combo:
                            If CurrentBox.SelectedIndex = -1 Then
                                CurrentBox.SelectedIndex = CurrentBox.Items.Add(Value)
                            End If 'if selecteditem
                        End If 'if value <> ""
                End Select 'objecttype


            End Set
        End Property



        Public Sub Dispose() Implements IDisposable.Dispose

            ' Item may be the field's shared lookup combo, which is disposed along with this
            ' object.
            If Not Me.Item Is Nothing Then Me.Item.dispose()
            If Not Me.FieldLabel Is Nothing Then Me.FieldLabel.Dispose()
        End Sub
    End Class


#End Region


    ''' <summary>
    ''' Splits a DataView sort string into its field and direction. "[Part No] desc" gives SortField
    ''' "Part No" and SortDirection "DESC". Characters outside brackets lose their spaces and are
    ''' upper-cased. An empty string leaves both fields Nothing.
    ''' </summary>
    Public Class SortChangedArgs
        Public SortField As String
        Public SortDirection As String

        Public Sub New(ByVal SortString As String)
            'extract direction and field
            If SortString = "" Then Exit Sub
            Dim tmpStr1 As String
            Dim BrackCounter As Boolean = False
            Dim OnePart As String = ""
            Dim TotalPart As String = ""
            For i As Integer = 0 To SortString.Length - 1
                tmpStr1 = SortString.Substring(i, 1)
                If tmpStr1 = "[" Then
                    BrackCounter = True  'left bracket adjust
                ElseIf tmpStr1 = "]" Then
                    BrackCounter = False
                ElseIf tmpStr1 = " " Then
                    If BrackCounter Then
                        OnePart = OnePart & tmpStr1
                    End If

                Else
                    If BrackCounter Then
                        OnePart = OnePart & tmpStr1

                    Else
                        TotalPart = TotalPart & tmpStr1

                    End If

                End If
            Next
            Me.SortField = OnePart
            Me.SortDirection = UCase(TotalPart)

        End Sub

        ''' <summary>
        ''' Rebuilds the bracketed form, so "Part No" and "DESC" give "[Part No] DESC"; an empty
        ''' direction leaves a trailing space.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "[" & Me.SortField & "] " & UCase(Me.SortDirection)

        End Function

    End Class

End Class
