' Lets the user map each column of a data table to block attributes in DWG drawings or to file
' properties in IDW files, and fills a data row from a file using those maps. The maps are rows of
' an Attr_Map table in a lookup file beside the table's data file; GetAttributeInfo reads the rows
' for the current table into each column's field info and sets the table-level map flags.
' FillRowWithAttributeData then walks those per-column maps, either through DBMS_Main.FLAPI
' block-insert calls on a private data channel or through the iprops.dll exports, and joins the
' values it finds. EditAttributeMap builds an editing panel on the parent once, loads it from
' Attr_Map rows, and the handlers change those rows in memory until Save pushes them through the
' table's data adapter or Cancel rejects them. GetAttributeInfo has to run before any editing or
' filling, and the public members enforce this through mNeedToGetNewData.
Option Explicit On
Imports DevComponents.DotNetBar

Public Class DBMS_AttributeClass
    ''' <summary>
    ''' The table whose columns receive mapped values. Its TableName is the key for Attr_Map rows,
    ''' its ExtendedProperties must hold a "TableInfo" entry, and each column's ExtendedProperties
    ''' must hold a "FieldInfo" entry, because the casts below read them without checks.
    ''' </summary>
    Private mDataTable As DataTable
    ''' <summary>
    ''' True until GetAttributeInfo reaches its end. HasDWGMap, HasIDWMap, FillRowWithAttributeData
    ''' and EditAttributeMap test it and load the maps first. If no lookup file can be created,
    ''' GetAttributeInfo exits early and the flag stays True, so each later call tries the load
    ''' again.
    ''' </summary>
    Private mNeedToGetNewData As Boolean
    ''' <summary>
    ''' Attr_Map table opened from the lookup file by GetAttributeInfo. It can hold rows for many
    ''' tables, so every query filters on Table_Name, and the editors also filter on Field_Name and
    ''' FileType. The handlers add, change and delete its rows in memory, and only mbtnOK_Click
    ''' writes them back.
    ''' </summary>
    Private mAttrTable As DataTable
    Private mTableInfo As DBMS_DataClass.DATA_TABLE_INFO
    ''' <summary>
    ''' Channel used only to load files for DWG filling. GetDataChannel opens it on first use and it
    ''' is then reused; 0 means none is open yet. The pickers use gChannel instead, the channel
    ''' whose entities and selection the user sees.
    ''' </summary>
    Private mDataChannel As Integer
    ''' <summary>
    ''' The three map flags are set by GetAttributeInfo when the table has any Attr_Map row of DWG
    ''' or IDW type; FillRowWithAttributeData returns False early while the general flag is False.
    ''' </summary>
    Private mTableHasAttributeMap As Boolean = False
    Private mTableHasDWGAttributeMap As Boolean = False
    Private mTableHasIDWAttributeMap As Boolean = False
    ''' <summary>
    ''' Block list of the editor. Its items are ROW_ITEM wrappers around DWG Attr_Map rows, and its
    ''' Tag holds the field name being edited in both modes, which is copied into Field_Name
    ''' whenever a new row is created.
    ''' </summary>
    Private mlstBlocks As ListBox
    ''' <summary>
    ''' Attribute or property names of the row being edited. In IDW mode its Tag holds that field's
    ''' single IDW Attr_Map row, or Nothing until the first property is added.
    ''' </summary>
    Private mlstAttributes As ListBox
    ''' <summary>
    ''' Guards CreateControls so the panel tree is built only once per instance; the panel is then
    ''' reused for every later edit.
    ''' </summary>
    Private mControlsHaveBeenCreated As Boolean = False
    Private mControlsHaveBeenFilled As Boolean = False
    Private mParent As Object
    Private mpnlContainer As PanelEx
    Private mpnlFooter As PanelEx
    Private mpnlControls As PanelEx
    Private mpnlHeaderScroll As PanelEx
    Private mpnlHeader As PanelEx
    Private mpnlHeaderSpaceTop As PanelEx
    Private mpnlHeaderSpaceBottom As PanelEx
    Private mbtnOK As ButtonX
    Private mbtnCancel As ButtonX
    Private mbtnAddBlock As ButtonX
    Private mbtnRemoveBlock As ButtonX
    Private mbtnAddAttr As ButtonX
    Private mbtnRemoveAttr As ButtonX
    Private mgrpBlocks As DevComponents.DotNetBar.Controls.GroupPanel
    Private mgrpAttributes As DevComponents.DotNetBar.Controls.GroupPanel
    Private mgrpSeparator As DevComponents.DotNetBar.Controls.GroupPanel
    Private mEditFieldName As String
    ''' <summary>
    ''' Requested visibility for the time before the panel exists; CreateControls applies it to the
    ''' new container panel.
    ''' </summary>
    Private mVisible As Boolean = True
    ''' <summary>
    ''' Path of the lookup file whose Attr_Map table holds the maps, derived from the data file's
    ''' path in the constructor and the DataTable setter.
    ''' </summary>
    Private mLookUpFile As String
    Private mCreatedNewLookupFile As Boolean = False
    Private mrdoSpace As DevComponents.DotNetBar.Controls.CheckBoxX
    Private mrdoASCII As DevComponents.DotNetBar.Controls.CheckBoxX
    Private mlblSeparator As Label
    Private mtxtSeparator As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' Set when the block dialog closes with a request to pick a block in the viewer;
    ''' DataHasBeenSelected consumes it when the pick arrives.
    ''' </summary>
    Private mWaitingForUserSelection As Boolean = False
    ''' <summary>
    ''' Mode of the current edit, set by EditAttributeMap. The handlers use it to decide whether
    ''' they work on the selected block's row or on the IDW row held in mlstAttributes.Tag.
    ''' </summary>
    Private mMapType As FILE_TYPE
    'Variables to hold inventor property info
    Private mIpropsDLLHandle As Integer
    ''' <summary>
    ''' Exports of iprops.dll. The callers pass 256-character buffers filled with Chr(0) for the DLL
    ''' to write into, treat a LoadInventorProperties result of 0 as failure, and read a field only
    ''' when a Get call returns 1.
    ''' </summary>
    Private Declare Function LoadInventorProperties Lib "iprops.dll" (ByVal FileName As String) As Integer
    Private Declare Function GetFirstField Lib "iprops.dll" (ByVal FieldName As String, ByVal Value As String) As Integer
    Private Declare Function GetNextField Lib "iprops.dll" (ByVal FieldName As String, ByVal Value As String) As Integer
    Private Declare Function GetFieldValue Lib "iprops.dll" (ByVal FieldName As String, ByVal Value As String) As Integer
    'Public properties/methods
    Public Sub New(ByVal Parent As Object, ByVal ThisTable As DataTable)

        ' Both TableInfo and the lookup path come straight from the table, so the table must
        ' already carry its "TableInfo" extended property. The maps themselves are loaded later,
        ' on first use.
        MyBase.New()
        mDataTable = ThisTable
        mParent = Parent
        mNeedToGetNewData = True
        mControlsHaveBeenCreated = False
        mControlsHaveBeenFilled = False
        mTableInfo = CType(mDataTable.ExtendedProperties("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO)
        ' The lookup file sits next to the data file under the same base name, so a data file
        ' named parts.dat gives parts.lkp5 in the same folder.
        mLookUpFile = System.IO.Path.GetDirectoryName(mTableInfo.DataFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(mTableInfo.DataFile) & ".lkp5"

    End Sub
    Public Property DataTable() As DataTable
        Get
            DataTable = mDataTable
        End Get
        Set(ByVal value As DataTable)
            ' Reassigning the same table does nothing. A different table forces a fresh map load
            ' on next use and a refill of the controls, and the lookup path is recomputed from the
            ' new table's data file.
            If Not value Is mDataTable Then
                mNeedToGetNewData = True
                mDataTable = value
                mControlsHaveBeenFilled = False
                mTableInfo = CType(mDataTable.ExtendedProperties("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO)
                mLookUpFile = System.IO.Path.GetDirectoryName(mTableInfo.DataFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(mTableInfo.DataFile) & ".lkp5"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Called from outside when the viewer reports a selection. It acts only while
    ''' mWaitingForUserSelection is True, which mbtnAddBlock_Click sets when the block dialog closes
    ''' with a request to pick a block from the viewing window. A picked insert is then added as a
    ''' new DWG block row exactly as the Add button would add it.
    ''' </summary>
    Public WriteOnly Property DataHasBeenSelected() As Boolean
        Set(ByVal value As Boolean)
            Try
                'If the user has just selected an insert and expects data from that insert,
                'get the data from that insert and give it to them!
                If value = True AndAlso mWaitingForUserSelection = True Then
                    Dim textSB As System.Text.StringBuilder
                    textSB = New System.Text.StringBuilder(100)
                    Dim BlockName As String
                    Dim entityType As Integer
                    Dim RowIndex As Integer
                    Dim testRow As DataRow
                    Dim testRow_Item As ROW_ITEM = Nothing
                    'Make sure the FLAPI is flagging us properly.  If it isn't, something is wrong,
                    'and maybe we shouldn't continue...
                    DBMS_Main.FLAPI.GetEntityInfoByTag(gChannel, 0, textSB)
                    ' Only an entity reported as INSERT ends the wait. Any other pick leaves
                    ' mWaitingForUserSelection True, so the user can pick again and the next call
                    ' is still accepted.
                    If UCase(textSB.ToString) = "INSERT" Then
                        mWaitingForUserSelection = False
                        'Turn off block selecting(So we can click on stuff again!)
                        DBMS_Main.FLAPI.SendFLCommand(gChannel, 404, 0)
                        ' The StringBuilder is reused, so its length is cleared to keep the
                        ' earlier text out of the next result.
                        textSB.Length = 0
                        entityType = DBMS_Main.FLAPI.GetEntityInfoByTag(gChannel, 2, textSB)
                        ' Only a return of 1 is taken as a readable block name. On any other
                        ' result a message is shown and, since the waiting flag was already
                        ' cleared, no further pick is accepted for this request.
                        If entityType = 1 Then
                            BlockName = textSB.ToString
                            ' The new row gets the same defaults as in mbtnAddBlock_Click: this
                            ' table, the edited field from mlstBlocks.Tag, DWG type and a space
                            ' separator written as Chr(32).
                            testRow = mAttrTable.NewRow
                            testRow("Table_Name") = mDataTable.TableName
                            testRow("Field_Name") = mlstBlocks.Tag.ToString
                            testRow("Block_Name") = BlockName
                            testRow("FileType") = "DWG"
                            testRow.Item("Separator") = "Chr(32)"
                            mAttrTable.Rows.Add(testRow)
                            testRow_Item = New ROW_ITEM(testRow)
                            mlstBlocks.Items.Add(testRow_Item)
                            'find the index
                            For RowIndex = 0 To mlstBlocks.Items.Count - 1
                                ' ROW_ITEM instances are compared by reference to find the one
                                ' just added. Setting SelectedIndex fires
                                ' mlstBlocks_SelectedIndexChanged, which loads the new row's still
                                ' empty attribute list into the editor.
                                If CType(mlstBlocks.Items.Item(RowIndex), ROW_ITEM) Is testRow_Item Then
                                    mlstBlocks.SelectedIndex = RowIndex
                                End If
                            Next
                        Else
                            MsgboxA("Unable to read Block Name!")
                        End If
                    End If
                End If
            Catch ex As Exception
                HandleError(True, ex, "", "DBMS_AttributeClass.DataHasBeenSelected.set")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Loads the maps on first use, so the result reflects the Attr_Map rows for this table at the
    ''' time of loading.
    ''' </summary>
    Public ReadOnly Property HasDWGMap() As Boolean
        Get
            If mNeedToGetNewData Then GetAttributeInfo()
            Return mTableHasDWGAttributeMap
        End Get
    End Property
    Public ReadOnly Property HasIDWMap() As Boolean
        Get
            If mNeedToGetNewData Then GetAttributeInfo()
            Return mTableHasIDWAttributeMap
        End Get
    End Property
    Public Property Parent() As Object
        Get
            Parent = mParent
        End Get
        Set(ByVal value As Object)
            ' Passing Nothing detaches the panel, but only when it is still a child of the current
            ' parent. Any other value gets the panel added to its Controls; mParent is late bound,
            ' so any object with a Controls collection is accepted.
            If value Is Nothing Then
                If mParent IsNot Nothing Then
                    If mpnlContainer.Parent Is mParent Then
                        mParent.Controls.Remove(mpnlContainer)
                    End If
                End If
            Else
                value.Controls.Add(mpnlContainer)
            End If
            mParent = value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            ' Before CreateControls has run, the value lives in mVisible; afterwards the container
            ' panel is the source of truth.
            If Not mpnlContainer Is Nothing Then
                Visible = mpnlContainer.Visible
            Else
                Visible = mVisible
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not mpnlContainer Is Nothing Then
                ' A hidden panel gets no layout for its current size, so Resize runs before it is
                ' shown. EditAttributeMap relies on this to place the attribute group for the
                ' current mode.
                If value = True And mpnlContainer.Visible = False Then
                    Call Resize()
                End If
                mpnlContainer.Visible = value
            Else
                mVisible = value
            End If
        End Set
    End Property
    Public Property WaitingForUserSelection() As Boolean
        Get
            Return mWaitingForUserSelection
        End Get
        Set(ByVal value As Boolean)
            mWaitingForUserSelection = value
        End Set
    End Property
    Public Event CreatedNewLookupFile(ByVal sender As Object, ByVal Thistable As DataTable)
    ''' <summary>
    ''' Returns False when no map has been loaded for the table, when the file does not exist, or
    ''' when the table has no map of the requested type. A FileType other than DWG or IDW matches no
    ''' case and also returns False. Columns without a value in the file keep what the row already
    ''' had.
    ''' </summary>
    Public Function FillRowWithAttributeData(ByVal FileName As String, ByVal FileType As FILE_TYPE, ByVal ThisRow As DataRow) As Boolean
        Try
            Dim result As Boolean
            If mNeedToGetNewData Then
                GetAttributeInfo()
            End If
            If mTableHasAttributeMap = False Then
                Return False
            End If
            If System.IO.File.Exists(FileName) = False Then
                Return False
            End If
            Select Case FileType
                Case FILE_TYPE.DWG
                    If mTableHasDWGAttributeMap = True Then
                        result = FillRowWithDWGAttributes(FileName, ThisRow)
                        Return result
                    Else
                        Return False
                    End If
                Case FILE_TYPE.IDW
                    If mTableHasIDWAttributeMap = True Then
                        Return FillRowWithIDWAttributes(FileName, ThisRow)
                    Else
                        Return False
                    End If
            End Select
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FillRowWithAttributeData")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The order matters. GetAttributeInfo must run before the fill methods query mAttrTable,
    ''' CreateControls must run before any control is touched, and mMapType is set before filling
    ''' because FilllAttributeControls and the separator handlers read it.
    ''' </summary>
    Public Function EditAttributeMap(ByVal MapType As FILE_TYPE, ByVal FieldName As String) As Boolean
        Try
            mEditFieldName = FieldName
            If mNeedToGetNewData Then
                GetAttributeInfo()
            End If
            If mControlsHaveBeenCreated = False Then
                Call CreateControls()
            End If
            mMapType = MapType
            If mMapType = FILE_TYPE.DWG Then
                mgrpBlocks.Visible = True
                ' The header text lives on a 200-pixel-tall panel inside a 60-pixel-tall scrolling
                ' panel, so long text like this can be scrolled.
                mpnlHeader.Text = "Once you have added a block and associated attributes, you need to press the Save button before adding any more. If you are editing the attributes of a block in the list, you must press the Save button before selecting another block, or your changes will be lost."
                Call FillControlsWithDWGData(FieldName)
            ElseIf MapType = FILE_TYPE.IDW Then
                mgrpBlocks.Visible = False
                mpnlHeader.Text = "Please select the File Property, or Properties, you wish to map to the " & FieldName & " field.  When you are finished, please select the Save button in order to save your changes."
                Call FillControlsWithIDWData(FieldName)
            End If
            ' Going through the Visible property, not the panel, runs Resize when the panel was
            ' hidden, which moves the attribute group to the top when the block group is hidden in
            ' IDW mode.
            Visible = True
            Return True
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.EditAttributeMap")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Passed with FinishedEdit so the listener knows which field was edited and whether Attr_Map
    ''' was saved.
    ''' </summary>
    Public Structure AttributeEditEventArgs
        Public FieldName As String
        Public ActionTaken As Edit_Result
    End Structure
    Public Enum Edit_Result
        Errored
        DataChanged
        UserCanceled
    End Enum
    Public Event FinishedEdit(ByVal sender As Object, ByVal e As AttributeEditEventArgs)
    'Private stuff
    Private Sub mpnlContainer_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Resize()
    End Sub
    ''' <summary>
    ''' The panel is hidden first so it disappears even if saving throws. The write goes through the
    ''' DataAdapter held in mAttrTable's own "TableInfo" property; when there is none, nothing is
    ''' written and no FinishedEdit event is raised.
    ''' </summary>
    Private Sub mbtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Visible = False
        Try
            Dim tableInfo As DBMS_DataClass.DATA_TABLE_INFO
            tableInfo = CType(mAttrTable.ExtendedProperties("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO)
            If tableInfo.DataAdapter IsNot Nothing Then
                Dim changedRows As DataTable
                ' GetChanges returns Nothing when no row was added, changed or deleted, which is
                ' reported to the listener as UserCanceled rather than DataChanged.
                changedRows = mAttrTable.GetChanges
                Dim args As AttributeEditEventArgs
                args = New AttributeEditEventArgs
                args.FieldName = mEditFieldName
                If changedRows IsNot Nothing Then
                    ' Update writes all pending rows of mAttrTable, not only those for the edited
                    ' field, and AcceptChanges then makes the saved state the new baseline for
                    ' later Cancel clicks.
                    tableInfo.DataAdapter.Update(mAttrTable)
                    mAttrTable.AcceptChanges()
                    args.ActionTaken = Edit_Result.DataChanged
                Else
                    args.ActionTaken = Edit_Result.UserCanceled
                End If
                RaiseEvent FinishedEdit(Me, args)
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.mbtnOK_Click")
        End Try
    End Sub
    Private Sub mbtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Visible = False
            'Reject any changes made to the attribute table...
            mAttrTable.RejectChanges()
            Dim args As AttributeEditEventArgs
            args = New AttributeEditEventArgs
            args.FieldName = mEditFieldName
            args.ActionTaken = Edit_Result.UserCanceled
            RaiseEvent FinishedEdit(Me, args)
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.mbtnCancel_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Shared by both radio buttons. It writes the separator of the row being edited: the selected
    ''' block's row in DWG mode, or the row held in mlstAttributes.Tag in IDW mode. Nothing is
    ''' written when no such row exists.
    ''' </summary>
    Private Sub mrdoSpace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim thisRow As DataRow = Nothing
        Try
            Select Case mMapType
                Case FILE_TYPE.DWG
                    If mlstBlocks.SelectedIndex > -1 Then
                        thisRow = CType(mlstBlocks.SelectedItem, ROW_ITEM).Row
                    End If
                Case FILE_TYPE.IDW
                    If mlstAttributes.Tag IsNot Nothing Then
                        thisRow = CType(mlstAttributes.Tag, DataRow)
                    End If
            End Select
            If thisRow IsNot Nothing Then
                If mrdoSpace.Checked Then
                    thisRow.Item("Separator") = "Chr(32)"
                    mtxtSeparator.Enabled = False
                Else
                    ' The encoding stores every separator as text in the form Chr(n). An empty box
                    ' gives Chr(32), "9" gives Chr(9), text already starting with chr( is kept as
                    ' typed, and a single character such as "," gives Chr(44) through Asc.
                    If mtxtSeparator.Text = "" Then
                        thisRow.Item("Separator") = "Chr(32)"
                    ElseIf IsNumeric(mtxtSeparator.Text) = True Then
                        thisRow.Item("Separator") = "Chr(" & mtxtSeparator.Text & ")"
                    Else
                        If LCase(Left(mtxtSeparator.Text, 4)) = "chr(" Then
                            thisRow.Item("Separator") = mtxtSeparator.Text
                        Else
                            ' Any other text, such as two letters, leaves the stored separator as
                            ' it was while the text box stays enabled for further typing.
                            If Len(mtxtSeparator.Text) = 1 Then
                                thisRow.Item("Separator") = "Chr(" & Asc(mtxtSeparator.Text) & ")"
                            End If
                        End If
                    End If
                    mtxtSeparator.Enabled = True
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.mrdoSpace_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same encoding as mrdoSpace_CheckedChanged while the user types, but only while
    ''' the ASCII option is checked, so typing with Space selected changes nothing.
    ''' </summary>
    Private Sub mtxtSeparator_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim thisRow As DataRow = Nothing
        Try
            Select Case mMapType
                Case FILE_TYPE.DWG
                    If mlstBlocks.SelectedIndex > -1 Then
                        thisRow = CType(mlstBlocks.SelectedItem, ROW_ITEM).Row
                    End If
                Case FILE_TYPE.IDW
                    If mlstAttributes.Tag IsNot Nothing Then
                        thisRow = CType(mlstAttributes.Tag, DataRow)
                    End If
            End Select
            If thisRow IsNot Nothing AndAlso mrdoASCII.Checked = True Then
                If mtxtSeparator.Text = "" Then
                    thisRow.Item("Separator") = "Chr(32)"
                ElseIf IsNumeric(mtxtSeparator.Text) = True Then
                    thisRow.Item("Separator") = "Chr(" & mtxtSeparator.Text & ")"
                Else
                    If LCase(Left(mtxtSeparator.Text, 4)) = "chr(" Then
                        thisRow.Item("Separator") = mtxtSeparator.Text
                    Else
                        If Len(mtxtSeparator.Text) = 1 Then
                            thisRow.Item("Separator") = "Chr(" & Asc(mtxtSeparator.Text) & ")"
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.mtxtSeparator_TextChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Lists the names of the block inserts found on gChannel in a dialog. On OK with a name, it
    ''' adds a new DWG Attr_Map row for the edited field. The same block can be added more than
    ''' once, since nothing checks the list for duplicates.
    ''' </summary>
    Private Sub mbtnAddBlock_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim fBlockForm As DBMS_BlockSelectForm
            fBlockForm = New DBMS_BlockSelectForm
            fBlockForm.Text = "Select a block"
            fBlockForm.cboBlocks.Items.Clear()
            fBlockForm.cboBlocks.Text = ""
            ' LoadBlockInsertData must run before GetFirstBlockInsert; a count of zero or less
            ' switches the dialog to a no-blocks message and hides the pick link.
            If DBMS_Main.FLAPI.LoadBlockInsertData(gChannel) > 0 Then
                Dim blockNameSB As System.Text.StringBuilder
                blockNameSB = New System.Text.StringBuilder(100)
                Dim entryType As Integer
                entryType = DBMS_Main.FLAPI.GetFirstBlockInsert(gChannel, blockNameSB)
                ' The enumeration ends at the first result below 1. The StringBuilder is cleared
                ' before each GetNextBlockInsert so the names do not run together.
                Do Until entryType < 1
                    fBlockForm.cboBlocks.Items.Add(blockNameSB.ToString)
                    blockNameSB.Length = 0
                    entryType = DBMS_Main.FLAPI.GetNextBlockInsert(gChannel, blockNameSB)
                Loop
                fBlockForm.lblHeader.Text = "Please select a block, who's attributes you wish to map to this field:"
                With fBlockForm.lblLink
                    .Text = "Pick a block from viewing window"
                    .Width = 200
                    .Visible = True
                End With
            Else
                fBlockForm.lblHeader.Text = "No blocks were found in this drawing.  You may wish to cancel this operation and view a different drawing."
                fBlockForm.lblLink.Visible = False
            End If
            'Set the topmost property of the admin dialog prior to showing
            'the blockform so the user can see the block select form.
            If mParent.Name = "AdminDialog" Then mParent.TopMost = False
            ' The flag is cleared before the dialog so that it ends up True only when this dialog
            ' closes with a pending viewer pick, which DataHasBeenSelected then consumes.
            mWaitingForUserSelection = False
            If fBlockForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If fBlockForm.cboBlocks.Text <> "" Then
                    Dim NewRow As DataRow
                    NewRow = mAttrTable.NewRow
                    NewRow("Table_Name") = mDataTable.TableName
                    NewRow("Field_Name") = mlstBlocks.Tag.ToString
                    NewRow("Block_Name") = fBlockForm.cboBlocks.Text
                    NewRow("FileType") = "DWG"
                    NewRow.Item("Separator") = "Chr(32)"
                    mAttrTable.Rows.Add(NewRow)
                    Dim rowItem As ROW_ITEM
                    rowItem = New ROW_ITEM(NewRow)
                    mlstBlocks.Items.Add(rowItem)
                    ' Selecting the new item fires mlstBlocks_SelectedIndexChanged, which enables
                    ' the attribute group and loads the row's empty attribute list.
                    mlstBlocks.SelectedItem = rowItem
                End If
            Else
                ' A non-OK close normally cancels, but when the dialog reports it is waiting for a
                ' viewer pick, that request is handed on to this object.
                If fBlockForm.WaitingForUserSelection = True Then
                    mWaitingForUserSelection = True
                End If
            End If
            fBlockForm.Close()
            If mParent.Name = "AdminDialog" Then mParent.TopMost = True
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.mbtnAddBlock_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected block from the list and from Attr_Map. Afterwards the first remaining
    ''' block is selected, or the selection is cleared, and either change reloads or empties the
    ''' attribute group through mlstBlocks_SelectedIndexChanged.
    ''' </summary>
    Private Sub mbtnRemoveBlock_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If mlstBlocks.SelectedIndex > -1 Then
                Dim dataRow As DataRow
                dataRow = CType(mlstBlocks.SelectedItem, ROW_ITEM).Row
                mlstBlocks.Items.Remove(mlstBlocks.SelectedItem)
                ' A row added in this session is removed outright since it was never saved; a
                ' saved row is only marked Deleted, so Save deletes it in the database and Cancel
                ' brings it back.
                If dataRow.RowState = DataRowState.Added Then
                    mAttrTable.Rows.Remove(dataRow)
                Else
                    dataRow.Delete()
                End If
                If mlstBlocks.Items.Count > 0 Then
                    mlstBlocks.SelectedIndex = 0
                Else
                    mlstBlocks.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.mbtnRemoveBlock_Click")
        End Try
    End Sub
    ''' <summary>
    ''' DWG mode needs a selected block, since AddNewBlockAttribute reads mlstBlocks.SelectedIndex;
    ''' the Add button is enabled only once FilllAttributeControls has loaded a selected block.
    ''' </summary>
    Private Sub mbtnAddAttr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case mMapType
            Case FILE_TYPE.DWG
                'Set the topmost property of the admin dialog prior to showing
                'the blockform so the user can see the block select form.
                If mParent.Name = "AdminDialog" Then mParent.TopMost = False
                Call AddNewBlockAttribute()
                If mParent.Name = "AdminDialog" Then mParent.TopMost = True
            Case FILE_TYPE.IDW
                'Set the topmost property of the admin dialog prior to showing
                'the blockform so the user can see the block select form.
                If mParent.Name = "AdminDialog" Then mParent.TopMost = False
                Call AddNewIDWFileProperty()
                If mParent.Name = "AdminDialog" Then mParent.TopMost = True
        End Select
    End Sub
    Private Sub mbtnRemoveAttr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim thisRow As DataRow
            Dim attrString As String
            ' Nothing happens without a selection. The item leaves the list before the tags are
            ' rebuilt, so the new string contains only the remaining names.
            If mlstAttributes.SelectedIndex > -1 Then
                mlstAttributes.Items.Remove(mlstAttributes.SelectedItem)
                ' The remaining attributes are rejoined with ";" in list order, e.g. "TAG1;TAG2",
                ' and written to the selected block's row, or in IDW mode to mlstAttributes.Tag.
                If mMapType = FILE_TYPE.IDW Then
                    thisRow = CType(mlstAttributes.Tag, DataRow)
                Else
                    thisRow = CType(mlstBlocks.SelectedItem, ROW_ITEM).Row
                End If
                If Not thisRow Is Nothing Then
                    attrString = ""
                    For Each attr As String In mlstAttributes.Items
                        If attr <> "" Then
                            If attrString = "" Then
                                attrString = attr
                            Else
                                attrString = attrString & ";" & attr
                            End If
                        End If
                    Next
                    thisRow("Attribute_Tags") = attrString
                    ' The separator only goes between joined values, so its group is enabled only
                    ' when two or more names remain; for example, a list of one name disables it.
                    If mlstAttributes.Items.Count < 2 Then
                        mgrpSeparator.Enabled = False
                    Else
                        mgrpSeparator.Enabled = True
                    End If
                Else
                    ' In IDW mode this also runs when no IDW row exists yet in mlstAttributes.Tag;
                    ' the message then names mlstBlocks even though the IDW row was missing.
                    HandleError(True, Nothing, "mlstBlocks.SelectedItem was not a row!", "DBMS_AttributeClass.mbtnRemoveAttr_Click")
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.mbtnRemoveAttr_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Loading a selected block's row enables editing of its attributes; with no selection the
    ''' attribute list is emptied and both the attribute group and the block Remove button are
    ''' disabled.
    ''' </summary>
    Private Sub mlstBlocks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mlstBlocks.SelectedItems.Count > 0 Then
            mbtnRemoveBlock.Enabled = True
            Dim dataRow As ROW_ITEM
            dataRow = CType(mlstBlocks.SelectedItems(0), ROW_ITEM)
            Call FilllAttributeControls(dataRow.Row)
        Else
            mlstAttributes.Items.Clear()
            mgrpAttributes.Enabled = False
            mbtnRemoveBlock.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Remove is enabled only with a selected name, and the separator group follows the same rule
    ''' of two or more names used elsewhere.
    ''' </summary>
    Private Sub mlstAttributes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mlstAttributes.SelectedItems.Count > 0 Then
            mbtnRemoveAttr.Enabled = True
        Else
            mbtnRemoveAttr.Enabled = False
        End If
        If mlstAttributes.Items.Count < 2 Then
            mgrpSeparator.Enabled = False
        Else
            mgrpSeparator.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The list box is created with BorderStyle None, so this draws a one-pixel border just outside
    ''' the list's bounds on the group panel.
    ''' </summary>
    Private Sub mgrpBlocks_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim tmpRect As System.Drawing.Rectangle
        tmpRect.X = mlstBlocks.Left - 1
        tmpRect.Y = mlstBlocks.Top - 1
        tmpRect.Width = mlstBlocks.Width + 1
        tmpRect.Height = mlstBlocks.Height + 1
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, tmpRect)
    End Sub
    Private Sub mgrpAttributes_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim tmpRect As System.Drawing.Rectangle
        tmpRect.X = mlstAttributes.Left - 1
        tmpRect.Y = mlstAttributes.Top - 1
        tmpRect.Width = mlstAttributes.Width + 1
        tmpRect.Height = mlstAttributes.Height + 1
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, tmpRect)
    End Sub
    ''' <summary>
    ''' Lets the user pick a property name read from the current file and adds it to the edited
    ''' field's IDW map. Each field has one IDW Attr_Map row, created on the first addition, with an
    ''' empty Block_Name, and its tags and separator are rewritten from the controls on each
    ''' addition.
    ''' </summary>
    Private Sub AddNewIDWFileProperty()
        Dim fBlockForm As New DBMS_BlockSelectForm
        Try
            fBlockForm.cboBlocks.Items.Clear()
            fBlockForm.cboBlocks.Text = ""
            fBlockForm.Text = "Select a File Property"
            FillThisListWithIDWProperties(fBlockForm.cboBlocks)
            If fBlockForm.cboBlocks.Items.Count > 0 Then
                fBlockForm.lblHeader.Text = "Please select a file Property who's value you wish to map to this field:"
            Else
                fBlockForm.lblHeader.Text = "No properties were found for this file.  You may wish to cancel this operation and view a different drawing."
            End If
            fBlockForm.lblLink.Visible = False
            If fBlockForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If fBlockForm.cboBlocks.Text <> "" Then
                    mlstAttributes.Items.Add(fBlockForm.cboBlocks.Text)
                    Dim drow As DataRow
                    ' An existing row comes from FillControlsWithIDWData or from an earlier
                    ' addition; otherwise the new row is cached in mlstAttributes.Tag so later
                    ' additions and the separator handlers update the same row.
                    If mlstAttributes.Tag IsNot Nothing Then
                        drow = CType(mlstAttributes.Tag, DataRow)
                    Else
                        drow = mAttrTable.NewRow
                        drow.Item("Table_Name") = mDataTable.TableName
                        drow.Item("Field_Name") = mlstBlocks.Tag.ToString
                        drow.Item("Block_Name") = ""
                        drow.Item("FileType") = "IDW"
                        mAttrTable.Rows.Add(drow)
                        mlstAttributes.Tag = drow
                    End If
                    ' The separator is encoded the same way as in mrdoSpace_CheckedChanged, with
                    ' an empty ASCII box stored as Chr(32).
                    If mrdoSpace.Checked = True Then
                        drow.Item("Separator") = "Chr(32)"
                    Else
                        If mtxtSeparator.Text = "" Then
                            drow.Item("Separator") = "Chr(32)"
                        ElseIf IsNumeric(mtxtSeparator.Text) = True Then
                            drow.Item("Separator") = "Chr(" & mtxtSeparator.Text & ")"
                        Else
                            If LCase(Left(mtxtSeparator.Text, 4)) = "chr(" Then
                                drow.Item("Separator") = mtxtSeparator.Text
                            Else
                                If Len(mtxtSeparator.Text) = 1 Then
                                    drow.Item("Separator") = "Chr(" & Asc(mtxtSeparator.Text) & ")"
                                End If
                            End If
                        End If
                    End If
                    ' Tags are rebuilt from the whole list in list order, joined with ";" and
                    ' skipping blank entries; with "TITLE" already listed and "REV" added, the
                    ' result is "TITLE;REV".
                    Dim attrString As String = ""
                    For Each attr As String In mlstAttributes.Items
                        If attr <> "" Then
                            If attrString = "" Then
                                attrString = attr
                            Else
                                attrString = attrString & ";" & attr
                            End If
                        End If
                    Next
                    drow.Item("Attribute_Tags") = attrString
                End If
                If mlstAttributes.Items.Count < 2 Then
                    mgrpSeparator.Enabled = False
                Else
                    mgrpSeparator.Enabled = True
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.AddNewIDWFileProperty")
        End Try
    End Sub
    ''' <summary>
    ''' Lists the attribute names of the selected block as found on gChannel, adds the chosen name
    ''' to the list, and rewrites the block row's Attribute_Tags and Separator from the controls.
    ''' </summary>
    Private Sub AddNewBlockAttribute()
        Dim fBlockForm As New DBMS_BlockSelectForm
        Try
            fBlockForm.cboBlocks.Items.Clear()
            fBlockForm.cboBlocks.Text = ""
            fBlockForm.Text = "Select a Block Attribute"
            Dim blockName As String
            ' Needs a selected block; with SelectedIndex at -1 the indexer throws and the Catch
            ' below reports it.
            blockName = CType(mlstBlocks.Items.Item(mlstBlocks.SelectedIndex), ROW_ITEM).BlockName
            FillThisListWithBlockAttr(fBlockForm.cboBlocks, blockName)
            If fBlockForm.cboBlocks.Items.Count > 0 Then
                fBlockForm.lblHeader.Text = "Please select an attribute, who's value you wish to map to this field:"
            Else
                fBlockForm.lblHeader.Text = "No attributes were found for this block.  You may wish to cancel this operation and view a different drawing."
            End If
            fBlockForm.lblLink.Visible = False
            If fBlockForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If fBlockForm.cboBlocks.Text <> "" Then
                    mlstAttributes.Items.Add(fBlockForm.cboBlocks.Text)
                    Dim drow As DataRow
                    drow = CType(mlstBlocks.SelectedItem, ROW_ITEM).Row
                    ' The separator is encoded as in the other paths, except that an empty ASCII
                    ' box stores an empty string here instead of Chr(32); GetAttributeInfo then
                    ' reads it back as an empty separator, so the values are joined with nothing
                    ' between them.
                    If mrdoSpace.Checked = True Then
                        drow.Item("Separator") = "Chr(32)"
                    Else
                        If mtxtSeparator.Text = "" Then
                            drow.Item("Separator") = ""
                        ElseIf IsNumeric(mtxtSeparator.Text) = True Then
                            drow.Item("Separator") = "Chr(" & mtxtSeparator.Text & ")"
                        Else
                            If LCase(Left(mtxtSeparator.Text, 4)) = "chr(" Then
                                drow.Item("Separator") = mtxtSeparator.Text
                            Else
                                If Len(mtxtSeparator.Text) = 1 Then
                                    drow.Item("Separator") = "Chr(" & Asc(mtxtSeparator.Text) & ")"
                                End If
                            End If
                        End If
                    End If
                    Dim attrString As String = ""
                    For Each attr As String In mlstAttributes.Items
                        If attr <> "" Then
                            If attrString = "" Then
                                attrString = attr
                            Else
                                attrString = attrString & ";" & attr
                            End If
                        End If
                    Next
                    drow.Item("Attribute_Tags") = attrString
                    ' The separator group is enabled once two or more names are listed, since only
                    ' then are values joined.
                    If mlstAttributes.Items.Count < 2 Then
                        mgrpSeparator.Enabled = False
                    Else
                        mgrpSeparator.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.AddNewBlockAttribute")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the whole editor once and docks it into mParent: header text, the block and attribute
    ''' groups with their lists and buttons, the separator options inside the attribute group, and
    ''' the Save and Cancel footer. Positions given here are only starting values, since Resize
    ''' places most controls again on every size change.
    ''' </summary>
    Private Sub CreateControls()
        Try
            mpnlContainer = New PanelEx
            With mpnlContainer
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Fill
                .AutoScroll = False
                .Visible = mVisible
            End With
            ' The container is added to the parent before its children exist; with Dock set to
            ' Fill it takes the parent's client area and raises SizeChanged, which is wired next.
            mParent.Controls.Add(mpnlContainer)
            AddHandler mpnlContainer.SizeChanged, AddressOf mpnlContainer_Resize

            'Header scroll pnl
            mpnlHeaderScroll = New PanelEx
            With mpnlHeaderScroll
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Height = 60
                .Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
                .Dock = DockStyle.Top
                .Text = "bozo"
                ' The scroll panel is only 60 pixels tall while the header panel inside it is 200,
                ' so long header text stays readable by scrolling.
                .AutoScroll = True
            End With
            'Header pnl
            mpnlHeader = New PanelEx
            With mpnlHeader
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Height = 200
                .Dock = DockStyle.Top
                .AutoScroll = False
                .Style.ForeColor.Color = System.Drawing.Color.Black
                .Style.WordWrap = True
                .Style.Alignment = StringAlignment.Near
                .Style.LineAlignment = StringAlignment.Near
            End With
            mpnlHeaderScroll.Controls.Add(mpnlHeader)
            'header spacer 1
            mpnlHeaderSpaceTop = New PanelEx
            With mpnlHeaderSpaceTop
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Top
                .Height = 5
                .AutoScroll = False
            End With
            'header spacer 2
            mpnlHeaderSpaceBottom = New PanelEx
            With mpnlHeaderSpaceBottom
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Top
                .Height = 10
                .AutoScroll = False
            End With
            'Controls pnl
            mpnlControls = New PanelEx
            With mpnlControls
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Fill
                .AutoScroll = True
            End With

            'blocks group
            mgrpBlocks = New DevComponents.DotNetBar.Controls.GroupPanel()
            With mgrpBlocks
                .BackColor = Color.Transparent
                .CanvasColor = Color.Transparent
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .DrawTitleBox = False
                .Location = New System.Drawing.Point(10, 10)
                .Size = New System.Drawing.Size(250, 125)
                .Style.BackColor = Color.Transparent
                .Style.BackColor2 = Color.Transparent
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
                .Style.TextColorSchemePart = eColorSchemePart.PanelText
                .Style.TextLineAlignment = eStyleTextAlignment.Near
                .Text = "Blocks"
            End With
            mpnlControls.Controls.Add(mgrpBlocks)
            AddHandler mgrpBlocks.Paint, AddressOf mgrpBlocks_Paint
            'blocks list
            mlstBlocks = New ListBox
            With mlstBlocks
                .Height = 50
                .Width = 100
                .BorderStyle = BorderStyle.None
            End With
            AddHandler mlstBlocks.SelectedIndexChanged, AddressOf mlstBlocks_SelectedIndexChanged
            mgrpBlocks.Controls.Add(mlstBlocks)
            'add block button
            mbtnAddBlock = New ButtonX
            With mbtnAddBlock
                .Text = "Add"
                .Height = 20
                .Width = 60
            End With
            AddHandler mbtnAddBlock.Click, AddressOf mbtnAddBlock_Click
            mgrpBlocks.Controls.Add(mbtnAddBlock)
            'remove block button
            mbtnRemoveBlock = New ButtonX
            With mbtnRemoveBlock
                .Text = "Remove"
                .Left = 100
                .Height = 20
                .Width = 60
            End With
            AddHandler mbtnRemoveBlock.Click, AddressOf mbtnRemoveBlock_Click
            mgrpBlocks.Controls.Add(mbtnRemoveBlock)

            'attributes group
            mgrpAttributes = New DevComponents.DotNetBar.Controls.GroupPanel()
            With mgrpAttributes
                .BackColor = Color.Transparent
                .CanvasColor = Color.Transparent
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .DrawTitleBox = False
                .Location = New System.Drawing.Point(10, 200)
                .Size = New System.Drawing.Size(250, 125)
                .Style.BackColor = Color.Transparent
                .Style.BackColor2 = Color.Transparent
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
                .Style.TextColorSchemePart = eColorSchemePart.PanelText
                .Style.TextLineAlignment = eStyleTextAlignment.Near
                .Text = "Attributes"
            End With
            mpnlControls.Controls.Add(mgrpAttributes)
            AddHandler mgrpAttributes.Paint, AddressOf mgrpAttributes_Paint
            'attributes list
            mlstAttributes = New ListBox
            With mlstAttributes
                .Height = 50
                .Width = 100
                .BorderStyle = BorderStyle.None
            End With
            AddHandler mlstAttributes.SelectedIndexChanged, AddressOf mlstAttributes_SelectedIndexChanged
            mgrpAttributes.Controls.Add(mlstAttributes)
            'add attributes button
            mbtnAddAttr = New ButtonX
            With mbtnAddAttr
                .Text = "Add"
                .Height = 20
                .Width = 60
            End With
            AddHandler mbtnAddAttr.Click, AddressOf mbtnAddAttr_Click
            mgrpAttributes.Controls.Add(mbtnAddAttr)
            'remove attributes button
            mbtnRemoveAttr = New ButtonX
            With mbtnRemoveAttr
                .Text = "Remove"
                .Left = 100
                .Height = 20
                .Width = 60
            End With
            AddHandler mbtnRemoveAttr.Click, AddressOf mbtnRemoveAttr_Click
            mgrpAttributes.Controls.Add(mbtnRemoveAttr)

            'spereator group
            mgrpSeparator = New DevComponents.DotNetBar.Controls.GroupPanel()
            With mgrpSeparator
                .BackColor = Color.Transparent
                .CanvasColor = Color.Transparent
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .DrawTitleBox = False
                ' The separator group sits inside the attribute group; Resize moves it to the
                ' bottom of that group and centres it.
                .Location = New System.Drawing.Point(10, 100)
                .Size = New System.Drawing.Size(235, 45)
                .Style.BackColor = Color.Transparent
                .Style.BackColor2 = Color.Transparent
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
                .Style.TextColorSchemePart = eColorSchemePart.PanelText
                .Style.TextLineAlignment = eStyleTextAlignment.Near
                .Text = "Separator"
            End With
            mgrpAttributes.Controls.Add(mgrpSeparator)
            'radio button for mrdoSpace
            mrdoSpace = New DevComponents.DotNetBar.Controls.CheckBoxX
            With mrdoSpace
                .Left = 10
                .Width = 60
                .Height = 20
                .Top = 1
                .BackColor = Color.Transparent
                .CheckBoxStyle = eCheckBoxStyle.RadioButton
                .Text = "Space"
                ' Space is checked from the start, so a new map uses a space separator until the
                ' user picks ASCII.
                .Checked = True
            End With
            mgrpSeparator.Controls.Add(mrdoSpace)
            AddHandler mrdoSpace.CheckedChanged, AddressOf mrdoSpace_CheckedChanged

            'radio button for mrdoASCII
            mrdoASCII = New DevComponents.DotNetBar.Controls.CheckBoxX
            With mrdoASCII
                .Left = mrdoSpace.Left + mrdoSpace.Width + 15
                .Top = mrdoSpace.Top
                .Width = 80
                .Height = mrdoSpace.Height
                .BackColor = Color.Transparent
                .CheckBoxStyle = eCheckBoxStyle.RadioButton
                .Text = "Ascii Char:"
            End With
            mgrpSeparator.Controls.Add(mrdoASCII)
            ' Both radio buttons share one handler, so switching either way rewrites the current
            ' row's separator from the controls.
            AddHandler mrdoASCII.CheckedChanged, AddressOf mrdoSpace_CheckedChanged

            'text box for separator
            mtxtSeparator = New DevComponents.DotNetBar.Controls.TextBoxX
            With mtxtSeparator
                .Left = mrdoASCII.Left + mrdoASCII.Width + 4
                .Top = mrdoSpace.Top + 2
                .Width = 35
                .Height = mrdoSpace.Height - 2
                .Text = ""
            End With
            mgrpSeparator.Controls.Add(mtxtSeparator)
            AddHandler mtxtSeparator.TextChanged, AddressOf mtxtSeparator_TextChanged

            'footer pnl
            mpnlFooter = New PanelEx
            With mpnlFooter
                .Style.BackColor1.ColorSchemePart = eColorSchemePart.BarBackground
                .Style.BackColor2.ColorSchemePart = eColorSchemePart.BarBackground2
                .ColorSchemeStyle = eDotNetBarStyle.Office2007
                .Dock = DockStyle.Bottom
                .Height = 35
                .AutoScroll = False
            End With
            'OK button
            mbtnOK = New ButtonX
            With mbtnOK
                .Top = 6
                .Text = "Save"
                .Height = 22
                .Width = 90
            End With
            AddHandler mbtnOK.Click, AddressOf mbtnOK_Click
            mpnlFooter.Controls.Add(mbtnOK)
            'Cancel Button
            mbtnCancel = New ButtonX
            With mbtnCancel
                .Top = 6
                .Text = "Cancel"
                .Height = 22
                .Width = 90
            End With
            AddHandler mbtnCancel.Click, AddressOf mbtnCancel_Click
            mpnlFooter.Controls.Add(mbtnCancel)

            'Finally, add everything to mpnlContainer!
            mpnlContainer.Controls.Add(mpnlControls)
            mpnlContainer.Controls.Add(mpnlHeaderSpaceBottom)
            mpnlContainer.Controls.Add(mpnlHeaderScroll)
            mpnlContainer.Controls.Add(mpnlHeaderSpaceTop)
            mpnlContainer.Controls.Add(mpnlFooter)

            'That's it!
            mControlsHaveBeenCreated = True

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.CreateControls")
        End Try
    End Sub
    ''' <summary>
    ''' Loads one Attr_Map row into the attribute editor: the names from Attribute_Tags, the
    ''' separator options and the group title. Setting the separator controls fires their handlers,
    ''' which write the encoded separator back to the row being edited, so callers must make that
    ''' row current first, as the block selection and mlstAttributes.Tag do.
    ''' </summary>
    Private Sub FilllAttributeControls(ByVal thisRow As DataRow)
        mgrpAttributes.Enabled = True
        mbtnAddAttr.Enabled = True
        Try
            mlstAttributes.Items.Clear()
            If Not thisRow Is Nothing Then
                Dim attrTag As String
                Dim separatorString As String = ""
                If thisRow("Attribute_Tags") IsNot DBNull.Value AndAlso thisRow("Attribute_Tags") <> "" Then
                    ' Attribute_Tags is split on ";" with empty pieces kept, so "TAG1;TAG2" gives
                    ' two items and "TAG1;;TAG2" also lists an empty one.
                    For Each attrTag In CStr(thisRow("Attribute_Tags")).Split(New Char() {CChar(";")})
                        mlstAttributes.Items.Add(attrTag)
                    Next
                End If
                If thisRow("Separator") IsNot DBNull.Value Then
                    separatorString = CStr(thisRow("Separator"))
                End If
                ' A stored chr(32), in any letter case, and an empty or null separator both show
                ' as Space; any other stored text, such as Chr(44), is shown as typed in the ASCII
                ' box.
                If separatorString <> "" Then
                    If LCase(separatorString) = "chr(32)" Then
                        mtxtSeparator.Enabled = False
                        mtxtSeparator.Text = ""
                        mrdoSpace.Checked = True
                    Else
                        mtxtSeparator.Enabled = True
                        mtxtSeparator.Text = separatorString
                        mrdoASCII.Checked = True
                    End If
                Else
                    mtxtSeparator.Enabled = False
                    mtxtSeparator.Text = ""
                    mrdoSpace.Checked = True
                End If
                If thisRow("Field_Name") IsNot DBNull.Value Then
                    If mMapType = FILE_TYPE.DWG Then
                        ' The title is set only when Field_Name is not null, and the mode picks
                        ' between the attribute and the file-property wording.
                        mgrpAttributes.Text = "Attributes mapped to """ & thisRow("Field_Name") & """ field"
                    ElseIf mMapType = FILE_TYPE.IDW Then
                        mgrpAttributes.Text = "File Properties mapped to """ & thisRow("Field_Name") & """ field"
                    End If
                End If
            Else
                mtxtSeparator.Enabled = False
                mtxtSeparator.Text = ""
                mrdoSpace.Checked = True
            End If
            ' The same two-name rule for the separator group as in the add and remove handlers.
            If mlstAttributes.Items.Count < 2 Then
                mgrpSeparator.Enabled = False
            Else
                mgrpSeparator.Enabled = True
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FilllAttributeControls")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the editor for DWG mode and lists one ROW_ITEM for each DWG Attr_Map row of this
    ''' table and field. No block is selected afterwards, so the attribute group stays disabled
    ''' until the user picks one.
    ''' </summary>
    Private Sub FillControlsWithDWGData(ByVal FieldName As String)
        Try
            'Clear out the form's controls...
            mlstBlocks.Items.Clear()
            mgrpBlocks.Enabled = True
            mgrpAttributes.Enabled = False
            mbtnRemoveBlock.Enabled = False
            mbtnAddAttr.Enabled = False
            mbtnRemoveAttr.Enabled = False
            mlstAttributes.Items.Clear()
            mgrpSeparator.Enabled = False

            mlstBlocks.Tag = FieldName
            Dim drow As DataRow
            Dim filterString As String
            ' Single quotes are doubled for the DataTable.Select filter syntax, so a field named
            ' Part's becomes 'Part''s' and still matches.
            filterString = "[Table_Name] = '" & mDataTable.TableName.Replace("'", "''") & "' And [Field_Name] = '" & _
                FieldName.Replace("'", "''") & "' And [FileType] = 'DWG'"
            Dim searchRows As DataRow()
            searchRows = mAttrTable.Select(filterString)
            If searchRows.Length > 0 Then
                For Each drow In searchRows
                    mlstBlocks.Items.Add(New ROW_ITEM(drow))
                Next
            End If
            mgrpBlocks.Text = "Blocks mapped to """ & FieldName & """ field"
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FillControlsWithDWGData")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the editor for IDW mode, where the block group is disabled and the attribute group
    ''' holds the field's file properties. The IDW row, if any, is put in mlstAttributes.Tag before
    ''' FilllAttributeControls runs so the separator handlers fired during loading write to that
    ''' row.
    ''' </summary>
    Private Sub FillControlsWithIDWData(ByVal FieldName As String)
        Try
            'Clear out the form's controls...
            mlstBlocks.Items.Clear()
            mgrpAttributes.Enabled = True
            mgrpBlocks.Enabled = False
            mbtnAddAttr.Enabled = True
            mbtnRemoveAttr.Enabled = False
            mlstAttributes.Items.Clear()
            ' The cached row from an earlier edit is cleared, so a field without an IDW row gets a
            ' new one on its first addition.
            mlstAttributes.Tag = Nothing
            mgrpSeparator.Enabled = False

            mlstBlocks.Tag = FieldName
            Dim drow As DataRow
            Dim filterString As String
            filterString = "[Table_Name] = '" & mDataTable.TableName.Replace("'", "''") & "' And [Field_Name] = '" & _
                FieldName.Replace("'", "''") & "' And [FileType] = 'IDW'"
            Dim searchRows As DataRow()
            searchRows = mAttrTable.Select(filterString)
            If searchRows.Length > 0 Then
                ' Only the first matching row is used, in line with AddNewIDWFileProperty, which
                ' keeps one IDW row per field.
                drow = searchRows(0)
                mlstAttributes.Tag = drow
                Call FilllAttributeControls(drow)
            End If
            mgrpAttributes.Text = "File Properties mapped to """ & FieldName & """ field"
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FillControlsWithIDWData")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the current values of every column's IDW-mapped properties from FileName and writes
    ''' the joined text into ThisRow. It returns False when the DLL cannot be loaded, when the
    ''' file's properties cannot be loaded, or on an exception.
    ''' </summary>
    Private Function FillRowWithIDWAttributes(ByVal FileName As String, ByVal ThisRow As DataRow) As Boolean
        ' The handle is an Integer, so Nothing means 0. The DLL is loaded once from the
        ' FastLookFolder and the handle is kept for later calls; failing to load shows a message
        ' and returns the default False.
        If mIpropsDLLHandle = Nothing Then
            mIpropsDLLHandle = CInt(DBMS_Main.FLAPI.LoadLibrary(DBMS_Main.gDB.FastLookFolder & "\iprops.dll"))
            If mIpropsDLLHandle = Nothing Then
                MsgBox("Cannot find the IPROPS.DLL!  Inventor properties cannot be imported!")
                Exit Function
            End If
        End If
        Try
            If LoadInventorProperties(FileName) = 0 Then Return False
            Dim dataColumn As DataColumn
            Dim tmpString As String
            Dim newString As String
            Dim attrTag As String
            Dim fieldInfo As DBMS_DataClass.DATA_FIELD_INFO
            For Each dataColumn In mDataTable.Columns
                newString = ""
                'Get the FieldInfo object
                fieldInfo = CType(dataColumn.ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                'It is possible that the field doesn't have data, and so doesn't have any attrMaps.  Check first.
                If fieldInfo.AttrMapInfo.Length > 0 Then
                    Dim fieldMap As DATA_ATTR_MAP
                    For Each fieldMap In fieldInfo.AttrMapInfo
                        If fieldMap.FileType = FILE_TYPE.IDW Then
                            For Each attrTag In fieldMap.AttributeTags
                                ' The DLL writes the value into this buffer, so a fresh buffer of
                                ' 256 Chr(0) characters is built for each tag, and ConvertString
                                ' turns the result into the text that is compared and joined.
                                tmpString = StrDup(256, CChar(Chr(0)))
                                If GetFieldValue(attrTag, tmpString) = 1 Then
                                    tmpString = ConvertString(tmpString)
                                    If tmpString <> "" Then
                                        If newString = "" Then
                                            newString = tmpString.Trim
                                        Else
                                            ' Non-empty values are trimmed and joined with the
                                            ' map's decoded separator; tags "TITLE;REV" with
                                            ' values "Pump " and "B" and separator "-" give
                                            ' "Pump-B".
                                            newString = newString & fieldMap.Separator & tmpString.Trim
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
                ' The column is written only when some value was found, so columns without a match
                ' keep what the row already held.
                If newString <> "" Then
                    ThisRow.Item(dataColumn.ColumnName) = newString
                End If
            Next
            Return True
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FillRowWithIDWAttributes")
        End Try
    End Function
    ''' <summary>
    ''' Loads FileName into the private data channel and walks every block insert in it. For each
    ''' insert, each column's DWG maps naming that block, compared without letter case, supply
    ''' attribute values read by tag, which are trimmed and joined with the map's separator.
    ''' </summary>
    Private Function FillRowWithDWGAttributes(ByVal FileName As String, ByVal ThisRow As DataRow) As Boolean
        Try
            ' The channel is opened on first use and then reused for every later file; 0 means
            ' none is open, and a failure to open one reports an error and returns False.
            If mDataChannel = Nothing Then
                mDataChannel = GetDataChannel()
                If mDataChannel = Nothing Then
                    HandleError(True, Nothing, "Could not get a data channel!", "FillRowWithDWGAttributes")
                    Return False
                End If
            End If
            ' Anything other than 1 from the load, or fewer than 1 block insert found, ends the
            ' fill with an error message and False.
            If DBMS_Main.FLAPI.LoadFileForData(mDataChannel, FileName) <> 1 Then
                HandleError(True, Nothing, "Could not load file in data channel, '" & FileName & "'", "FillRowWithDWGAttributes")
                Return False
            End If
            If DBMS_Main.FLAPI.LoadBlockInsertData(mDataChannel) < 1 Then
                HandleError(True, Nothing, "No blocks were found in '" & FileName & "'", "FillRowWithDWGAttributes")
                Return False
            End If
            Dim InsertType As Integer
            Dim TextSB As New System.Text.StringBuilder(256)
            Dim newString As String
            Dim attrTag As String
            Dim tmpString As String
            Dim dataColumn As DataColumn
            Dim InsertName As String
            InsertType = DBMS_Main.FLAPI.GetFirstBlockInsert(mDataChannel, TextSB)
            Dim relevantMap As DATA_ATTR_MAP

            ' This enumeration ends only when GetNextBlockInsert returns 0.
            Do Until InsertType = 0
                InsertName = TextSB.ToString
                'Loop thru each field and see if we have any attributes corresponding to the current blockname
                For Each dataColumn In mDataTable.Columns
                    ' The joined text restarts for each insert, so when several inserts of a
                    ' mapped block carry values, the column ends with the text of the last such
                    ' insert.
                    newString = ""
                    'Get the FieldInfo object
                    Dim tmpFieldInfo As DBMS_DataClass.DATA_FIELD_INFO
                    tmpFieldInfo = CType(dataColumn.ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                    'It is possible that the field doesn't have data, and so doesn't have any attrMaps.  Check first.
                    If tmpFieldInfo.AttrMapInfo.Length > 0 Then
                        For Each relevantMap In tmpFieldInfo.AttrMapInfo
                            If relevantMap.FileType = FILE_TYPE.DWG AndAlso LCase(relevantMap.BlockName) = LCase(InsertName) Then
                                ' The attributes of the current insert are loaded before reading
                                ' any tag, once for each matching map.
                                DBMS_Main.FLAPI.LoadBlockInsertAttributes(mDataChannel)
                                For Each attrTag In relevantMap.AttributeTags
                                    'Zero out the StringBuilder's length
                                    TextSB.Length = 0
                                    'Make sure we got something.
                                    If DBMS_Main.FLAPI.GetEntityDataByTag(mDataChannel, attrTag, TextSB) = 1 Then
                                        tmpString = TextSB.ToString
                                        If tmpString <> "" Then
                                            If newString = "" Then
                                                newString = tmpString.Trim
                                            Else
                                                newString = newString & relevantMap.Separator & tmpString.Trim
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                    ' As in the IDW fill, only columns where this insert yielded text are written;
                    ' other columns keep their earlier values.
                    If newString <> "" Then
                        ThisRow.Item(dataColumn.ColumnName) = newString
                    End If
                Next
                'Whew!  That was a pain... Get the next block and do it again!
                TextSB.Length = 0
                InsertType = DBMS_Main.FLAPI.GetNextBlockInsert(mDataChannel, TextSB)
            Loop
            Return True
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FillRowWithDWGAttributes")
        End Try
    End Function
    ''' <summary>
    ''' Fills ThisCombo with the attribute names of the first insert on gChannel whose name matches
    ''' BlockToFind without letter case, skipping empty names. When no insert matches, the combo
    ''' stays empty.
    ''' </summary>
    Private Sub FillThisListWithBlockAttr(ByVal ThisCombo As ComboBox, ByVal BlockToFind As String)
        Try
            Dim blockCount As Integer
            blockCount = DBMS_Main.FLAPI.LoadBlockInsertData(gChannel)
            Dim textSB As New System.Text.StringBuilder(100)
            Dim foundBlock As Boolean = False
            If blockCount > 0 Then
                Dim entryType As Integer = DBMS_Main.FLAPI.GetFirstBlockInsert(gChannel, textSB)
                ' The loop reads the next insert only on a mismatch, and the Exit Do below ends it
                ' after the first match whether or not that insert had attributes.
                Do While entryType >= 1
                    If LCase(textSB.ToString) = LCase(BlockToFind) Then
                        ' LoadBlockInsertAttributes loads the matching insert's attributes before
                        ' GetFirstEntityData and GetNextEntityData walk them; both builders are
                        ' cleared before each next call.
                        entryType = DBMS_Main.FLAPI.LoadBlockInsertAttributes(gChannel)
                        If entryType > 0 Then
                            Dim name As New System.Text.StringBuilder(100)
                            Dim val As New System.Text.StringBuilder(200)
                            entryType = DBMS_Main.FLAPI.GetFirstEntityData(gChannel, name, val)
                            Do While entryType > 0
                                If name.ToString <> "" Then
                                    ThisCombo.Items.Add(name.ToString)
                                End If
                                name.Length = 0
                                val.Length = 0
                                entryType = DBMS_Main.FLAPI.GetNextEntityData(gChannel, name, val)
                            Loop
                        End If
                        Exit Do
                    Else
                        textSB.Length = 0
                        entryType = DBMS_Main.FLAPI.GetNextBlockInsert(gChannel, textSB)
                    End If
                Loop
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FillThisListWithBlockAttr")
        End Try
    End Sub
    ''' <summary>
    ''' Fills thisCombo with the property names read from gVars.CurrentFile through iprops.dll. With
    ''' no DLL, no current file, or a failed property load, the combo is left empty and the dialog
    ''' shows its no-properties message.
    ''' </summary>
    Private Sub FillThisListWithIDWProperties(ByVal thisCombo As ComboBox)
        Try
            If mIpropsDLLHandle = Nothing Then
                mIpropsDLLHandle = CInt(DBMS_Main.FLAPI.LoadLibrary(DBMS_Main.gDB.FastLookFolder & "\iprops.dll"))
            End If
            If mIpropsDLLHandle = Nothing Then
                HandleError(True, Nothing, "Cannot find the IPROPS.DLL!  Inventor properties cannot be listed!", "DBMS_AttributeClass.FillThisListWithIDWProperties")
                Exit Sub
            End If
            ' With no current file there is nothing to read, so the method returns before touching
            ' the DLL's property load.
            If gVars.CurrentFile Is Nothing Or gVars.CurrentFile = "" Then Exit Sub
            Dim Result As Integer
            Result = LoadInventorProperties(gVars.CurrentFile)
            If Result <> 0 Then
                Dim FieldName As String
                Dim Value As String
                FieldName = StrDup(256, Chr(0))
                Value = StrDup(256, Chr(0))

                Result = GetFirstField(FieldName, Value)
                ' Fields are read until a Get call returns something other than 1, and both
                ' buffers are rebuilt with 256 Chr(0) characters before each call because the DLL
                ' writes into them.
                Do Until Result <> 1
                    Dim test As String = ConvertString(FieldName)
                    If test <> "" Then
                        thisCombo.Items.Add(test)
                    End If
                    FieldName = StrDup(256, Chr(0))
                    Value = StrDup(256, Chr(0))
                    Result = GetNextField(FieldName, Value)
                Loop
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.FillThisListWithIDWProperties")
        End Try
    End Sub
    ''' <summary>
    ''' Clears every column's map data, then reads this table's Attr_Map rows from the lookup file
    ''' into DATA_ATTR_MAP entries on each column's field info. It creates the lookup file when
    ''' missing, sets the table-level map flags, and marks the data as loaded at the end.
    ''' </summary>
    Public Sub GetAttributeInfo()
        Try
            Dim dColumn As DataColumn
            Dim FieldInfo As DBMS_DataClass.DATA_FIELD_INFO
            For Each dColumn In mDataTable.Columns
                FieldInfo = CType(dColumn.ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                ' Every column starts with no maps and an empty array, so UBound below gives -1
                ' and the first map lands at index 0.
                FieldInfo.HasDWGMap = False
                FieldInfo.HasIDWMap = False
                FieldInfo.AttrMapInfo = New DATA_ATTR_MAP() {}
            Next
            'Make sure the table actually has a lookup file...
            If System.IO.File.Exists(mLookUpFile) = False Then
                'No?  Create one, then!
                DBMS_Data.CreateNewLookupFile(mDataTable)
                ' When creation also fails, the table is marked as having its map set, but
                ' mNeedToGetNewData stays True, so the next call retries.
                If System.IO.File.Exists(mLookUpFile) = False Then
                    'We were unable to create a lookup file!
                    mTableInfo.AttrMapHasBeenSet = True
                    Exit Sub
                End If
            End If
            Dim DBObject As New DBMS_DataClass.Database
            If DBObject.OpenDatabase(mLookUpFile) = True Then
                ' Any nonzero IsAdmin gives True, since -1 times a nonzero value is nonzero, and
                ' zero gives False; the result is passed as OpenTable's write-lock argument.
                Dim UseWriteLock As Boolean = CBool(-1 * DBMS_Main.gDB.IsAdmin)
                mAttrTable = DBObject.OpenTable("Attr_Map", UseWriteLock, False)
                Dim dRow As DataRow
                Dim FilterString As String
                FilterString = "[Table_Name] = '" & mDataTable.TableName.Replace("'", "''") & "'"
                Dim searchRows As DataRow()
                searchRows = mAttrTable.Select(FilterString)
                If searchRows.Length > 0 Then
                    Dim tmpString As String
                    Dim tmpField As String
                    Dim numAttrMaps As Integer
                    Dim fileString As String
                    Dim blockName As String
                    Dim SeparatorString As String
                    ' Rows with a null Field_Name or FileType are skipped. Each usable row becomes
                    ' one map entry on the column named in Field_Name, so a field can have several
                    ' DWG maps, one per block row.
                    For Each dRow In searchRows
                        If dRow.Item("Field_Name") IsNot DBNull.Value Then
                            Try
                                tmpField = CStr(dRow.Item("Field_Name"))
                                FieldInfo = CType(mDataTable.Columns(tmpField).ExtendedProperties("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
                                If dRow.Item("FileType") IsNot DBNull.Value Then
                                    tmpString = UCase(dRow.Item("FileType"))
                                    fileString = ""
                                    blockName = ""
                                    If tmpString = "DWG" Then
                                        If dRow.Item("Block_Name") IsNot DBNull.Value Then
                                            blockName = CStr(dRow.Item("Block_Name"))
                                        End If
                                        If dRow.Item("Attribute_Tags") IsNot DBNull.Value Then
                                            fileString = CStr(dRow.Item("Attribute_Tags"))
                                        End If
                                        If blockName <> "" And fileString <> "" Then
                                            ' The array grows by one on each map; with two entries
                                            ' already present, UBound is 1, numAttrMaps is 2 and
                                            ' the ReDim makes room for index 2.
                                            numAttrMaps = CInt(UBound(FieldInfo.AttrMapInfo) + 1)
                                            'Incriment the attrMapInfo array
                                            ReDim Preserve FieldInfo.AttrMapInfo(numAttrMaps)
                                            FieldInfo.AttrMapInfo(numAttrMaps) = New DATA_ATTR_MAP
                                            FieldInfo.AttrMapInfo(numAttrMaps).FileType = FILE_TYPE.DWG
                                            FieldInfo.AttrMapInfo(numAttrMaps).BlockName = blockName
                                            FieldInfo.AttrMapInfo(numAttrMaps).AttributeTags = fileString.Split(CChar(";"))
                                            If dRow.Item("Separator") IsNot DBNull.Value Then
                                                SeparatorString = CStr(dRow.Item("Separator"))
                                                ' Stored separators are decoded to the character
                                                ' itself: "44" and "Chr(44)" both give a comma, and
                                                ' any other text is used as is. An empty string ends
                                                ' up as an empty separator and a null one leaves the
                                                ' separator unset.
                                                If IsNumeric(SeparatorString) = True Then
                                                    FieldInfo.AttrMapInfo(numAttrMaps).Separator = CStr(Chr(CByte(SeparatorString)))
                                                ElseIf Left(LCase(SeparatorString), 4) = "chr(" Then
                                                    Dim test As Byte
                                                    ' Val reads leading digits and stops at the closing
                                                    ' parenthesis, so "Chr(44)" gives Substring "44)"
                                                    ' and then 44. A code above 255 makes CByte throw,
                                                    ' which the inner Catch swallows after the entry has
                                                    ' already been added.
                                                    test = CByte(Val(SeparatorString.Substring(4)))
                                                    FieldInfo.AttrMapInfo(numAttrMaps).Separator = CStr(Chr(test))
                                                Else
                                                    FieldInfo.AttrMapInfo(numAttrMaps).Separator = CStr(dRow.Item("Separator"))
                                                End If
                                            End If
                                        End If
                                        ' The field and table are flagged for every DWG row with a
                                        ' FileType, even when a missing block name or tag list
                                        ' meant no entry was added.
                                        FieldInfo.HasDWGMap = True
                                        mTableHasAttributeMap = True
                                        mTableHasDWGAttributeMap = True
                                    ElseIf tmpString = "IDW" Then
                                        If dRow.Item("Attribute_Tags") IsNot DBNull.Value Then
                                            fileString = CStr(dRow.Item("Attribute_Tags"))
                                        End If
                                        If fileString <> "" Then
                                            numAttrMaps = CInt(UBound(FieldInfo.AttrMapInfo) + 1)
                                            'Incriment the attrMapInfo array
                                            ReDim Preserve FieldInfo.AttrMapInfo(numAttrMaps)
                                            FieldInfo.AttrMapInfo(numAttrMaps) = New DATA_ATTR_MAP
                                            FieldInfo.AttrMapInfo(numAttrMaps).FileType = FILE_TYPE.IDW
                                            FieldInfo.AttrMapInfo(numAttrMaps).AttributeTags = fileString.Split(CChar(";"))
                                            If dRow.Item("Separator") IsNot DBNull.Value Then
                                                ' The editor stores IDW separators in the same Chr(n)
                                                ' form as DWG ones, so they are decoded the same way.
                                                SeparatorString = CStr(dRow.Item("Separator"))
                                                If IsNumeric(SeparatorString) = True Then
                                                    FieldInfo.AttrMapInfo(numAttrMaps).Separator = CStr(Chr(CByte(SeparatorString)))
                                                ElseIf Left(LCase(SeparatorString), 4) = "chr(" Then
                                                    ' Same decoding as for DWG rows, done in a single
                                                    ' expression: "Chr(9)" gives Val 9 and the tab
                                                    ' character.
                                                    FieldInfo.AttrMapInfo(numAttrMaps).Separator = CStr(Chr(CByte(Val(SeparatorString.Substring(4)))))
                                                Else
                                                    FieldInfo.AttrMapInfo(numAttrMaps).Separator = SeparatorString
                                                End If
                                            End If
                                        End If
                                        FieldInfo.HasIDWMap = True
                                        mTableHasAttributeMap = True
                                        mTableHasIDWAttributeMap = True
                                    End If
                                End If
                            Catch ex As Exception
                                'Who cares?  Just go on.  An exception here probably means the lookup file doesn't have
                                'a row for a field(the field has been removed)
                            End Try
                        End If
                    Next
                End If
            End If
            ' Reached when the lookup file opened, and also when OpenDatabase returned False, so a
            ' file that cannot be opened still counts as loaded with no maps.
            mNeedToGetNewData = False
            mTableInfo.AttrMapHasBeenSet = True
        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.GetAttributeInfo")
        End Try
    End Sub
    ''' <summary>
    ''' Tries channel numbers from 9999 through 10099, 101 in all, and returns the first that
    ''' OpenDataChannel opens with a result of 1, or 0 when none opens.
    ''' </summary>
    Private Function GetDataChannel() As Integer
        Dim ThisChannel As Integer
        ThisChannel = 9999
        Do
            If DBMS_Main.FLAPI.OpenDataChannel(ThisChannel) = 1 Then
                Return ThisChannel
            End If
            ThisChannel += 1
        Loop Until ThisChannel > 10099
        Return 0
    End Function
    ''' <summary>
    ''' Lays out the editor for the current panel size and runs on each SizeChanged of the container
    ''' and before the panel is shown. Most controls get their positions from earlier ones, so the
    ''' steps must keep this order.
    ''' </summary>
    Private Sub Resize()
        Dim newLeft As Integer
        Dim defaultSpacing As Integer = 20
        Try
            'Lots of stuff to make pretty here!
            'Start with the bottom buttons on the footer pnl
            newLeft = CInt(((mpnlContainer.Width - mbtnOK.Width - mbtnCancel.Width - defaultSpacing) / 2))
            If newLeft < 0 Then newLeft = 3
            mbtnOK.Left = newLeft
            mbtnCancel.Left = mbtnOK.Left + mbtnOK.Width + defaultSpacing

            'Now for the groups on the control pnl
            Dim newWidth As Integer
            Dim leftPad As Integer = 10
            ' Both groups use the controls panel width less 10 on each side and 15 more; a
            ' 300-pixel panel gives 300 - 20 - 15 = 265.
            newWidth = mpnlControls.Width - leftPad * 2 - 15

            'First, mgrpBlocks
            With mgrpBlocks
                .Location = New System.Drawing.Point(leftPad, 7)
                .Size = New System.Drawing.Size(newWidth, 125)
            End With
            'Now mgrpAttributes
            With mgrpAttributes
                ' In DWG mode the attribute group sits 18 pixels below the block group, at 7 + 125
                ' + 18 = 150; in IDW mode the block group is hidden and the attribute group moves
                ' up to 7.
                If mgrpBlocks.Visible = True Then
                    .Location = New System.Drawing.Point(leftPad, mgrpBlocks.Top + mgrpBlocks.Height + 18)
                Else
                    .Location = New System.Drawing.Point(leftPad, 7)
                End If
                .Size = New System.Drawing.Size(newWidth, 180)
            End With

            'Now do the controls inside the controls! Celebrate!
            'start with blocks
            With mbtnAddBlock
                ' The Add and Remove pair is centred in the group width; with newWidth 265, (265 -
                ' 120 - 20) / 2 = 62.5 and CInt rounds half to even, so the left is 62.
                .Left = CInt((newWidth - (.Width * 2) - defaultSpacing) / 2)
                .Top = mgrpBlocks.ClientRectangle.Height - .Height - 6
            End With
            With mbtnRemoveBlock
                .Left = mbtnAddBlock.Left + mbtnAddBlock.Width + defaultSpacing
                .Top = mbtnAddBlock.Top
            End With
            With mlstBlocks
                .Top = 8
                .Left = 8
                .Width = mgrpBlocks.ClientRectangle.Width - 16
                ' The height works out to the button's top minus 16, so the list ends 8 pixels
                ' above the buttons; a 100-pixel client area puts the button at 74 and gives the
                ' list 58.
                .Height = mgrpBlocks.ClientRectangle.Height - .Top - (mgrpBlocks.ClientRectangle.Height - mbtnAddBlock.Top) - 8
            End With

            'then attributes
            With mgrpSeparator
                ' The separator group keeps its width and is centred near the bottom of the
                ' attribute group; the attribute buttons and list are then placed above it.
                .Left = CInt((mgrpAttributes.ClientRectangle.Width - mgrpSeparator.Width) / 2)
                .Top = mgrpAttributes.ClientRectangle.Height - mgrpSeparator.Height - 6
            End With

            With mbtnAddAttr
                .Left = CInt((newWidth - (.Width * 2) - defaultSpacing) / 2)
                .Top = mgrpSeparator.Top - .Height - 8
            End With
            With mbtnRemoveAttr
                .Left = mbtnAddAttr.Left + mbtnAddAttr.Width + defaultSpacing
                .Top = mbtnAddAttr.Top
            End With
            With mlstAttributes
                .Top = 8
                .Left = 8
                .Width = mgrpAttributes.ClientRectangle.Width - 16
                .Height = mgrpAttributes.ClientRectangle.Height - .Top - (mgrpAttributes.ClientRectangle.Height - mbtnAddAttr.Top) - 8
            End With

        Catch ex As Exception
            HandleError(True, ex, "", "DBMS_AttributeClass.Resize")
        End Try
    End Sub
    ''' <summary>
    ''' Wraps an Attr_Map row for the block list so the ListBox shows the block name, read through
    ''' ToString, while the handlers still reach the row itself.
    ''' </summary>
    Public Class ROW_ITEM
        Private mRow As DataRow
        Public Sub New(ByVal Row As DataRow)
            mRow = Row
        End Sub
        Public Property Row() As DataRow
            Get
                Return mRow
            End Get
            Set(ByVal value As DataRow)
                mRow = value
            End Set
        End Property
        Public ReadOnly Property BlockName() As String
            Get
                If mRow.Item("Block_Name") IsNot DBNull.Value Then
                    Return CType(mRow.Item("Block_Name"), String)
                Else
                    Return ""
                End If
            End Get
        End Property
        ''' <summary>
        ''' Supplies the display text of the list; a null Block_Name shows as an empty line.
        ''' </summary>
        Public Overrides Function ToString() As String
            If mRow.Item("Block_Name") IsNot DBNull.Value Then
                Return CType(mRow.Item("Block_Name"), String)
            Else
                Return ""
            End If
        End Function
    End Class
    ''' <summary>
    ''' One map for a column, built by GetAttributeInfo: the file type, the block name for DWG maps,
    ''' the tag or property names split from Attribute_Tags, and the decoded separator used when
    ''' joining their values.
    ''' </summary>
    Public Class DATA_ATTR_MAP
        Public FileType As FILE_TYPE
        Public BlockName As String
        Public AttributeTags As String()
        Public Separator As String
    End Class
    Public Enum FILE_TYPE
        DWG = 1
        IDW = 28
    End Enum
End Class
