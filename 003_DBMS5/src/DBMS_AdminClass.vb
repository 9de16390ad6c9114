' Builds and drives an admin panel that lists each column of a DataTable as a grid row, where the
' user edits display name, display and search flags, and opens editors for lookups, DWG and IDW
' attribute maps and refined search. The constructor builds the whole control tree once and wires
' the grid and footer events; setting DataTable then fills the grid through LayoutGrid. Edits
' write straight into the DATA_FIELD_INFO held in each DataColumn's ExtendedProperties and set
' DataHasChanged, which enables Apply until RefreshAllFieldControls runs. Attribute mapping hides
' this panel and shows AttributeObj, and its FinishedEdit event shows the panel again.
Imports System.Drawing.Drawing2D
Public Class DBMS_AdminClass

    ''' <summary>
    ''' Root panel of the tree built in New; every other panel and the grid hang below it, so hiding
    ''' it or moving it to another parent carries the whole view.
    ''' </summary>
    Private mpnlContainer As DevComponents.DotNetBar.PanelEx
    Private mpnlHeaderScroll As DevComponents.DotNetBar.PanelEx
    Private mpnlHeader As DevComponents.DotNetBar.PanelEx
    Private mpnlHeaderSpaceTop As DevComponents.DotNetBar.PanelEx
    Private mpnlHeaderSpaceBottom As DevComponents.DotNetBar.PanelEx
    Private mpnlFooter As DevComponents.DotNetBar.PanelEx
    Private mtxtHeader As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Held as Object and used late-bound, so any value assigned here must expose a Controls
    ''' collection or the Add and Remove calls fail at run time.
    ''' </summary>
    Private mParent As Object
    Private mDataGrid As DataGridView
    Private mBackgroundColor As System.Drawing.Color
    Private mHeaderBackColor As System.Drawing.Color
    Private mGridLineColor As System.Drawing.Color
    Private mDatatable As DataTable
    ''' <summary>
    ''' True once any grid edit has been written into the field info and not yet applied; read and
    ''' written through DataHasChanged so the Apply button follows it.
    ''' </summary>
    Private mDataHasChanged As Boolean = False
    ''' <summary>
    ''' Makes sure the FinishedEdit handler is attached to AttributeObj only once, however many
    ''' tables are assigned later.
    ''' </summary>
    Private mAttributeHandlerWasSet As Boolean
    Private mbtnApply As DevComponents.DotNetBar.ButtonX

    Public Sub New(ByVal Parent As Object, ByVal BackgroundColor As System.Drawing.Color)

        mParent = Parent
        mBackgroundColor = BackgroundColor
        ' Fixed colours for column headers and grid lines, while the cell background comes from
        ' the caller.
        mHeaderBackColor = Color.FromArgb(142, 179, 231)
        mGridLineColor = Color.FromArgb(172, 202, 240)
        mpnlContainer = New DevComponents.DotNetBar.PanelEx
        With mpnlContainer
            .Name = "mpnlContainer"
            .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
            .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
            .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
            .Dock = System.Windows.Forms.DockStyle.Fill
            .AutoScroll = False
        End With
        ' Docked Fill inside the caller's container, so the panel always takes the parent's full
        ' client area.
        mParent.Controls.Add(mpnlContainer)


        ' Short scrolling strip: it is 60 pixels high with AutoScroll on, and the 200-pixel help
        ' panel placed inside it scrolls instead of pushing the grid down.
        mpnlHeaderScroll = New DevComponents.DotNetBar.PanelEx
        With mpnlHeaderScroll
            .Name = "mpnlHeaderScroll"
            .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
            .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
            .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
            .Height = 60
            .Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
            .Dock = System.Windows.Forms.DockStyle.Top
            .Text = "bozo"
            .AutoScroll = True
        End With

        mpnlHeader = New DevComponents.DotNetBar.PanelEx
        With mpnlHeader
            .Name = "mpnlHeader"
            .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
            .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
            .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
            ' Taller than its scrolling host on purpose so the word-wrapped help text has room and
            ' the host shows a scroll bar.
            .Height = 200
            .Dock = System.Windows.Forms.DockStyle.Top
            .AutoScroll = False
            With .Style

                .ForeColor.Color = System.Drawing.Color.Black
                .WordWrap = True
                .Alignment = StringAlignment.Near
                .LineAlignment = StringAlignment.Near
            End With
            .Text = "As an Admin, you are able to change table structure, as well as, create lookups for fields and map attributes of the drawings to fields in the database for data entry.  Click in the individual cells for establishing lookups, mapping to attributes or changing the field properties for that field."
        End With
        mpnlHeaderScroll.Controls.Add(mpnlHeader)
        ' The two spacer panels only add 5 and 10 pixels of gap above and below the help strip.
        mpnlHeaderSpaceTop = New DevComponents.DotNetBar.PanelEx
        With mpnlHeaderSpaceTop
            .Name = "mpnlHeaderSpaceTop"
            .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
            .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
            .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
            .Dock = System.Windows.Forms.DockStyle.Top
            .Height = 5
            .AutoScroll = False
        End With
        mpnlHeaderSpaceBottom = New DevComponents.DotNetBar.PanelEx
        With mpnlHeaderSpaceBottom
            .Name = "mpnlHeaderSpaceBottom"
            .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
            .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
            .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
            .Dock = System.Windows.Forms.DockStyle.Top
            .Height = 10
            .AutoScroll = False
        End With

        mDataGrid = New DataGridView

        With mDataGrid
            .Dock = DockStyle.Fill
            .Name = "DbGrid1"
            .RowHeadersVisible = False
            ' Rows come only from LayoutGrid, one per DataColumn, so the user cannot add or delete
            ' them here.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersHeight = 35
            .RowTemplate.Height = 20
            .RowTemplate.MinimumHeight = 10
            .BackgroundColor = mBackgroundColor
            ' Header visual styles must be off, or the header BackColor set on the next line is
            ' ignored.
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = mHeaderBackColor
            .GridColor = mGridLineColor

            'Field Name
            Dim FieldNameColumn As New DataGridViewTextBoxColumn
            FieldNameColumn.HeaderText = "Field Name"
            FieldNameColumn.Name = "FieldName"
            ' Selection colours match the normal colours so that a selected field name does not
            ' look highlighted.
            FieldNameColumn.DefaultCellStyle.BackColor = mBackgroundColor
            FieldNameColumn.DefaultCellStyle.ForeColor = Color.Black
            FieldNameColumn.DefaultCellStyle.SelectionBackColor = mBackgroundColor
            FieldNameColumn.DefaultCellStyle.SelectionForeColor = Color.Black
            FieldNameColumn.MinimumWidth = 100
            FieldNameColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            ' Frozen and read-only so the name stays in view during horizontal scrolling; its
            ' value in cell 0 is the key every other handler uses to find the matching DataColumn.
            FieldNameColumn.Frozen = True
            FieldNameColumn.ReadOnly = True
            .Columns.Add(FieldNameColumn)

            'DisplayName
            .Columns.Add("DisplayName", "Display As")

            'In Display
            Dim InDisplayColumn As New DataGridViewCheckBoxColumn
            With InDisplayColumn
                .HeaderText = "In Display"
                .Name = "InDisplay"
                .HeaderCell.Style.WrapMode = DataGridViewTriState.True
                .Width = 50
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(InDisplayColumn)

            'In Search
            InDisplayColumn = New DataGridViewCheckBoxColumn
            With InDisplayColumn
                .HeaderText = "In Search"
                .Name = "InSearch"
                .Width = 50
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(InDisplayColumn)

            'Lookups
            Dim LookupColumn As New DataGridViewButtonColumn
            With LookupColumn
                .HeaderText = "Has Lookup"
                .Name = "HasLookup"
                .Text = ""
                ' The button shows no text of its own: the cell value is a Boolean flag that
                ' CellPainting turns into an image.
                .UseColumnTextForButtonValue = False
                .Width = 50
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

            .Columns.Add(LookupColumn)

            'DWG Mapping
            LookupColumn = New DataGridViewButtonColumn
            With LookupColumn
                .HeaderText = "DWG Map"
                .Name = "DWGMap"
                .Text = ""
                .UseColumnTextForButtonValue = False
                .Width = 50
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(LookupColumn)

            'IDW Mapping
            LookupColumn = New DataGridViewButtonColumn
            With LookupColumn
                .HeaderText = "IDW Map"
                .Name = "IDWMap"
                .Text = ""
                .UseColumnTextForButtonValue = False
                .Width = 50
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(LookupColumn)

            'Refine
            Dim RefineColumn As New DataGridViewTextBoxColumn
            RefineColumn.HeaderText = "Refine Search"
            RefineColumn.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            RefineColumn.HeaderCell.Style.WrapMode = DataGridViewTriState.True
            RefineColumn.Name = "Refine"
            ' Read-only because the number is changed only through SetRefinedSearchFields, opened
            ' by clicking this column.
            RefineColumn.ReadOnly = True
            RefineColumn.Width = 50
            RefineColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Add(RefineColumn)

        End With
        mpnlFooter = New DevComponents.DotNetBar.PanelEx
        With mpnlFooter
            .Name = "mpnlFooter"
            .Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
            .Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
            .ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
            .Dock = System.Windows.Forms.DockStyle.Bottom
            ' The extra 25 pixels make room for the permissions link placed at Top 65 under the
            ' same condition further down.
            If gDB.IsAdmin = 1 And gVars.IsNetwork And FLData.NetworkCountType = Globals.CountControlType.frmNetCount Then
                .Height = 85
            Else
                .Height = 60

            End If
            .AutoScroll = False
        End With
        AddHandler mpnlFooter.SizeChanged, AddressOf mpnlFooter_SizeChanged

        ' Docked controls are laid out from the last added to the first, so the footer takes the
        ' bottom, then the top spacer, the help strip and the lower spacer stack downward, and the
        ' grid, added first, fills whatever is left.
        mpnlContainer.Controls.Add(mDataGrid)
        mpnlContainer.Controls.Add(mpnlHeaderSpaceBottom)
        mpnlContainer.Controls.Add(mpnlHeaderScroll)
        mpnlContainer.Controls.Add(mpnlHeaderSpaceTop)
        mpnlContainer.Controls.Add(mpnlFooter)

        ' These five handlers carry all the grid behaviour: commit on edit, write back on value
        ' change, open editors on click, and custom drawing.
        AddHandler mDataGrid.CellValueChanged, AddressOf mDataGrid_CellValueChanged
        AddHandler mDataGrid.CurrentCellDirtyStateChanged, AddressOf mDataGrid_CurrentCellDirtyStateChanged
        AddHandler mDataGrid.CellClick, AddressOf mDataGrid_CellClick
        AddHandler mDataGrid.CellFormatting, AddressOf mDataGrid_CellFormatting
        AddHandler mDataGrid.CellPainting, AddressOf mDataGrid_CellPainting

        mbtnApply = New DevComponents.DotNetBar.ButtonX
        With mbtnApply
            .Top = 5
            .Left = 20
            .Width = 70
            .Height = 22
            .Text = "Apply"
            ' Starts disabled and is enabled only through the DataHasChanged setter.
            .Enabled = False
        End With
        mpnlFooter.Controls.Add(mbtnApply)
        AddHandler mbtnApply.Click, AddressOf mbtnApply_Click

        Dim lblViewMap As New Label

        With lblViewMap
            .Left = 10
            .Top = 40
            .AutoSize = True
            .Font = New Font(.Font, FontStyle.Underline)
            .ForeColor = Color.Blue
            .Text = "Set the View Path for this Table"
            .Cursor = Cursors.Hand
        End With
        mpnlFooter.Controls.Add(lblViewMap)
        AddHandler lblViewMap.Click, AddressOf lblViewMap_Click

        ' Same condition as the footer height test above; when it holds, a second link opens
        ' SetPermissions.
        If gDB.IsAdmin = 1 And gVars.IsNetwork And FLData.NetworkCountType = Globals.CountControlType.frmNetCount Then

            lblViewMap = New Label

            With lblViewMap
                .Left = 10
                .Top = 65
                .AutoSize = True
                .Font = New Font(.Font, FontStyle.Underline)
                .ForeColor = Color.Blue
                .Text = "Set Permissions for this Table"
                .Cursor = Cursors.Hand
            End With
            mpnlFooter.Controls.Add(lblViewMap)
            AddHandler lblViewMap.Click, AddressOf lblSetPermissions_Click

        End If
        ' The attribute editor gets the same parent as this panel, so it can be shown in the same
        ' place while this panel is hidden.
        If Not AttributeObj Is Nothing Then
            AttributeObj.Parent = mParent

        End If
    End Sub
    ''' <summary>
    ''' Shows or hides the whole panel through its root container.
    ''' </summary>
    Public Property Visible() As Boolean
        Get
            Return mpnlContainer.Visible
        End Get
        Set(ByVal value As Boolean)
            mpnlContainer.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the flag also sets the Apply button's Enabled state, so code only needs to set this
    ''' property to keep the two in step.
    ''' </summary>
    Public Property DataHasChanged() As Boolean
        Get
            Return mDataHasChanged
        End Get
        Set(ByVal value As Boolean)
            mDataHasChanged = value
            mbtnApply.Enabled = mDataHasChanged
        End Set
    End Property
    Public Property DataTable() As DataTable
        Get
            Return mDatatable
        End Get
        Set(ByVal value As DataTable)

            ' Nothing and the table already shown are both ignored, so assigning the same table
            ' again neither rebuilds the grid nor resets the attribute editor.
            Dim Datatable As DataTable = DirectCast(value, DataTable)
            If Datatable Is Nothing Then Exit Property
            If mDatatable Is Datatable Then Exit Property
            mDatatable = Datatable

            If Not AttributeObj Is Nothing Then
                ' Attaches the handler on the first table only; later tables reuse it, so
                ' AttributeObj_FinishedEdit runs once per edit and not once per table assigned.
                If Not mAttributeHandlerWasSet Then
                    AddHandler AttributeObj.FinishedEdit, AddressOf AttributeObj_FinishedEdit
                    mAttributeHandlerWasSet = True
                End If
                AttributeObj.DataTable = Datatable
                ' The attribute editor is handed the new table and hidden, so the grid for that
                ' table is what shows next.
                AttributeObj.Visible = False
            End If
            ' LayoutGrid needs mDatatable to be set already, which the lines above ensure.
            LayoutGrid()
        End Set
    End Property
    Public Property Parent() As Object
        Get
            Return mParent
        End Get
        Set(ByVal value As Object)
            ' Nothing detaches the panel from its current parent, but only if it is still inside
            ' it; any other value adds the panel to that container, which moves it out of any
            ' earlier one, and shows it.
            If value Is Nothing Then
                'Detach the panel
                If mParent Is Nothing Then Exit Property
                If mpnlContainer.Parent Is mParent Then
                    mParent.Controls.Remove(mpnlContainer)
                End If
            Else
                'Attach the panel
                value.Controls.Add(mpnlContainer)
                mpnlContainer.Visible = True
            End If
            mParent = value
            ' The attribute editor follows the panel to its new parent, or is also given Nothing
            ' when the panel is detached.
            If Not AttributeObj Is Nothing Then
                AttributeObj.Parent = mParent

            End If
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds every row from the current table's field info, dropping any unsaved grid state.
    ''' </summary>
    Public Sub Refresh()
        LayoutGrid()
    End Sub
    ''' <summary>
    ''' Rebuilds the rows only when the attribute editor reports changed data, so a new map shows up
    ''' in the DWG and IDW cells; errors and cancels leave the grid as it was.
    ''' </summary>
    Private Sub AttributeObj_FinishedEdit(ByVal sender As System.Object, ByVal e As DBMS_AttributeClass.AttributeEditEventArgs)

        Select Case e.ActionTaken
            Case DBMS_AttributeClass.Edit_Result.DataChanged
                Refresh()
            Case DBMS_AttributeClass.Edit_Result.Errored
                'Do Nothing
            Case DBMS_AttributeClass.Edit_Result.UserCanceled
                'Do Nothing
        End Select
        ' Undoes the hiding done in mDataGrid_CellClick, whatever the editor's result was.
        Visible = True

    End Sub
    ''' <summary>
    ''' Edits already sit in the field info; this pushes them to the field controls and then clears
    ''' the flag, which disables the button again.
    ''' </summary>
    Private Sub mbtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshAllFieldControls()
        DataHasChanged = False
    End Sub
    Private Sub lblViewMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Works on the global CurTable and not on mDatatable.
        EditViewMap(CurTable)

    End Sub
    Private Sub lblSetPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetPermissions()

    End Sub
    Private Sub mpnlFooter_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Center the APPLY button
        If Not mbtnApply Is Nothing Then
            ' Keeps the button centred as the footer resizes, for example a 300-pixel footer and
            ' 70-pixel button give Left = 115.
            mbtnApply.Left = (mpnlFooter.Width - mbtnApply.Width) / 2

        End If

    End Sub
    Private Sub mDataGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim NoDWGCurFile As Boolean = False
        Dim rIndex As Integer

        ' Despite the name, rIndex holds the clicked column's index, and every case below compares
        ' against a column index.
        rIndex = e.ColumnIndex
        ' Header clicks arrive with RowIndex -1 and are ignored, except on the Refine header,
        ' which also opens the refined search editor.
        If e.RowIndex < 0 AndAlso rIndex <> mDataGrid.Columns("Refine").Index Then Exit Sub

        Select Case rIndex
            Case mDataGrid.Columns("HasLookup").Index
                ' Cell 0 holds the field name, so the lookup editor is told which column of
                ' mDatatable to work on.
                ChangeLookups(mDatatable, mDataGrid.Rows(e.RowIndex).Cells(0).Value)
            Case mDataGrid.Columns("DWGMap").Index
                ' A warning is needed when no file is current or when FLAPI.GetFLStatus on channel
                ' 98 does not return 1.
                If Not gVars.CurrentFile = "" Then
                    If FLAPI.GetFLStatus(gChannel, 98) <> 1 Then
                        NoDWGCurFile = True
                    End If
                Else
                    NoDWGCurFile = True
                End If
                ' Answering No leaves everything as it was; Yes carries on to the map editor with
                ' manual entry.
                If NoDWGCurFile Then
                    If MsgBox("You must view a representative AutoCAD file in order to" & Chr(10) & _
                        "be able to select blocks and attributes to map!" & Chr(10) & Chr(13) & Chr(10) & _
                        "If you proceed, you will have manually" & Chr(10) & _
                        "enter the block names and attribute tags." & Chr(10) & Chr(13) & Chr(10) & _
                        "Are you sure you wish to proceed?", _
                        MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Mapping Attributes") = MsgBoxResult.No Then Exit Sub
                End If
                ' Swaps views: this panel is hidden and the attribute editor shown until its
                ' FinishedEdit event brings this panel back.
                AttributeObj.EditAttributeMap(DBMS_AttributeClass.FILE_TYPE.DWG, mDataGrid.Rows(e.RowIndex).Cells(0).Value)
                Visible = False
                AttributeObj.Visible = True
            Case mDataGrid.Columns("IDWMap").Index
                ' Same test as the DWG case, except the status value expected here is 28.
                If Not gVars.CurrentFile = "" Then
                    If FLAPI.GetFLStatus(gChannel, 98) <> 28 Then
                        NoDWGCurFile = True
                    End If
                Else
                    NoDWGCurFile = True
                End If
                If NoDWGCurFile Then
                    If MsgBox("You must view a representative Inventor IDW file in order to" & Chr(10) & _
                        "be able to select blocks and attributes to map!" & Chr(10) & Chr(13) & Chr(10) & _
                        "If you proceed, you will have manually" & Chr(10) & _
                        "enter the File Properties to use." & Chr(10) & Chr(13) & Chr(10) & _
                        "Are you sure you wish to proceed?", _
                        MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Mapping IDW File Properties") = MsgBoxResult.No Then Exit Sub
                End If
                AttributeObj.EditAttributeMap(DBMS_AttributeClass.FILE_TYPE.IDW, mDataGrid.Rows(e.RowIndex).Cells(0).Value)
                Visible = False
                AttributeObj.Visible = True
            ' Reached from both body cells and the header of this column, and always works on the
            ' whole table, not one field.
            Case mDataGrid.Columns("Refine").Index
                SetRefinedSearchFields(mDatatable)
        End Select

    End Sub

    Private Sub mDataGrid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

    End Sub
    ''' <summary>
    ''' Draws the three button columns as centred images chosen by their Boolean value, and the
    ''' Refine column as centred text; other columns keep default painting.
    ''' </summary>
    Private Sub mDataGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Dim Img As Image
        Dim ImgLeft As Integer

        ' Header cells (row -1) are left to the grid's own drawing.
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        ' Centres a 20-pixel span in the cell: a 50-pixel column gives (50 - 20) / 2 = 15 pixels
        ' from the left edge.
        ImgLeft = (e.CellBounds.Width - 20) / 2
        Select Case e.ColumnIndex
            Case mDataGrid.Columns("HasLookup").Index
                ' Background and border are painted first, and e.Handled then stops the grid from
                ' painting over the image with its default button.
                e.Paint(e.CellBounds, DataGridViewPaintParts.Background)
                e.Paint(e.CellBounds, DataGridViewPaintParts.Border)
                ' The cell value is the flag taken from field info in LayoutGrid, and it picks one
                ' of two images from frmMain's button image list.
                If CBool(e.Value) Then
                    Img = frmMain.Ilist_Buttons.Images(128)
                Else
                    Img = frmMain.Ilist_Buttons.Images(127)
                End If
                e.Graphics.DrawImage(Img, e.CellBounds.Left + ImgLeft, e.CellBounds.Top + 1)
                e.Handled = True
            Case mDataGrid.Columns("DWGMap").Index
                e.Paint(e.CellBounds, DataGridViewPaintParts.Background)
                e.Paint(e.CellBounds, DataGridViewPaintParts.Border)
                If CBool(e.Value) Then
                    Img = frmMain.Ilist_Buttons.Images(126)
                Else
                    Img = frmMain.Ilist_Buttons.Images(125)
                End If
                e.Graphics.DrawImage(Img, e.CellBounds.Left + ImgLeft, e.CellBounds.Top + 1)
                e.Handled = True
            Case mDataGrid.Columns("IDWMap").Index
                e.Paint(e.CellBounds, DataGridViewPaintParts.Background)
                e.Paint(e.CellBounds, DataGridViewPaintParts.Border)
                If CBool(e.Value) Then
                    Img = frmMain.Ilist_Buttons.Images(126)
                Else
                    Img = frmMain.Ilist_Buttons.Images(125)
                End If
                e.Graphics.DrawImage(Img, e.CellBounds.Left + ImgLeft, e.CellBounds.Top + 1)
                e.Handled = True
            Case mDataGrid.Columns("Refine").Index
                e.Paint(e.CellBounds, DataGridViewPaintParts.Background)
                e.Paint(e.CellBounds, DataGridViewPaintParts.Border)
                ' Zero leaves the cell blank; any other number is measured and centred, for
                ' example a value of 2 is drawn as "2" in the middle of the cell.
                If CInt(e.Value) <> 0 Then

                    Dim strLen As SizeF = e.Graphics.MeasureString(CStr(e.Value), mDataGrid.Font, e.CellBounds.Width)
                    ImgLeft = (e.CellBounds.Width - strLen.Width) / 2
                    e.Graphics.DrawString(CStr(e.Value), mDataGrid.Font, Brushes.Black, e.CellBounds.Left + ImgLeft, e.CellBounds.Top + 1)
                End If

                e.Handled = True


            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Commits edits on the editable columns as soon as the cell turns dirty, so CellValueChanged
    ''' fires and the change reaches the field info without waiting for the user to leave the cell.
    ''' </summary>
    Private Sub mDataGrid_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FieldName As String
        Dim FullFieldName As String
        Dim ColY As Integer
        Dim rX As Integer
        ' Runs only while the current cell holds an uncommitted edit; the event also fires when
        ' the cell turns clean again.
        If mDataGrid.IsCurrentCellDirty Then
            rX = mDataGrid.CurrentCell.RowIndex
            ColY = mDataGrid.CurrentCell.ColumnIndex
            FieldName = CStr(mDataGrid.Columns(ColY).Name)
            FullFieldName = CStr(mDataGrid.Rows(rX).Cells(0).Value)
            Select Case FieldName
                Case "DisplayName"
                    ' The lookup columns are not listed here because their buttons open editors
                    ' and never make a cell dirty.
                    mDataGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)

                Case "InDisplay"
                    mDataGrid.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)

                Case "InSearch"
                    mDataGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End Select


        End If

    End Sub
    ''' <summary>
    ''' Writes each grid edit back into the DATA_FIELD_INFO of the DataColumn whose name is in cell
    ''' 0; the lookup only succeeds when FieldInfo.Name matches the DataColumn's name.
    ''' </summary>
    Private Sub mDataGrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim FieldName As String
        Dim FullFieldName As String
        Dim ColY As Integer
        Dim rX As Integer

        ColY = e.ColumnIndex

        rX = e.RowIndex
        FieldName = CStr(mDataGrid.Columns(ColY).Name)
        FullFieldName = CStr(mDataGrid.Rows(rX).Cells(0).Value)
        Select Case FieldName
            Case "DisplayName"
                ' The field info is changed in place on the column's ExtendedProperties, so
                ' nothing reaches storage until Apply runs RefreshAllFieldControls.
                CType(mDatatable.Columns(FullFieldName).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO).DisplayName = CStr(mDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                DataHasChanged = True

            Case "InDisplay"
                CType(mDatatable.Columns(FullFieldName).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO).UseInMainDisplay = CBool(mDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                DataHasChanged = True

            Case "InSearch"
                ' A field with a Refine number above zero must stay searchable, so unticking In
                ' Search is refused.
                If mDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = False _
                    And mDataGrid.Rows(e.RowIndex).Cells(mDataGrid.Columns("Refine").Index).Value > 0 Then
                    MsgboxA("You cannot remove a filed from Search if it is used in Refined Search!")
                    ' Setting the value back to True raises this handler again, and that call
                    ' passes the check and records UseInQuery as True.
                    mDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = True
                    mDataGrid.Refresh()
                    Exit Sub
                End If

                CType(mDatatable.Columns(FullFieldName).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO).UseInQuery = CBool(mDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                DataHasChanged = True

            Case Else
        End Select


    End Sub
    ''' <summary>
    ''' Fills one row per DataColumn, reading every value from the field info stored on that column.
    ''' </summary>
    Private Sub LayoutGrid()
        Dim DatTable As DataTable
        Dim DatInfo As DBMS_DataClass.DATA_TABLE_INFO
        Dim FieldInfo As DBMS_DataClass.DATA_FIELD_INFO

        ' Clearing first means repeated calls from the DataTable setter, Refresh and FinishedEdit
        ' never leave duplicate rows.
        mDataGrid.Rows.Clear()

        DatTable = mDatatable
        DatInfo = CType(DatTable.ExtendedProperties("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO)

        ' Lookup and attribute data are loaded only while the table info says they have not been
        ' set yet, so later rebuilds skip those calls.
        If DatInfo.LookupsHaveBeenSet = False Then
            GetLookUpInfo(DatTable)
        End If
        If DatInfo.AttrMapHasBeenSet = False Then
            GetAttributeInfo(DatTable)
        End If
        For Each Col As DataColumn In DatTable.Columns
            FieldInfo = CType(Col.ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
            ' The eight values must stay in the same order as the eight columns added in New, or
            ' flags land in the wrong cells and the handlers that find columns by name read wrong
            ' data.
            mDataGrid.Rows.Add(New Object() {FieldInfo.Name, FieldInfo.DisplayName, FieldInfo.UseInMainDisplay, FieldInfo.UseInQuery, FieldInfo.HasLookUps, FieldInfo.HasDWGMap, FieldInfo.HasIDWMap, FieldInfo.RefinedSearchIndex})
        Next
    End Sub


End Class
