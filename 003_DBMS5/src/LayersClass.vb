' Builds a layer panel inside a tab panel. It holds a sorted, owner-drawn list of the current
' drawing's layers, with a colour swatch and visibility tick on each row, plus buttons to turn
' layers on or off, recolour, select or unselect all and apply, and a layer-configuration combo
' with save and modify buttons. Refresh reads layer names, visibility and colour through FLAPI
' into Layer_Item objects held by the list. List edits change only those objects until
' ApplyChanges writes every item back. The InRefresh flag stops the combo's change handler from
' pushing a configuration while Refresh repopulates it, and Enabled combined with
' HasLayerConfigPermission decides which controls are usable.
Option Explicit On

Imports System.Text
Imports DBMS_Main
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls

Public Class LayersClass

    ''' <summary>
    ''' Host for every control created here; its Height drives the layout in Resize, and its
    ''' SizeChanged event is wired with AddHandler in the constructor.
    ''' </summary>
    Private WithEvents mParent As TabControlPanel

    ''' <summary>
    ''' Holds Layer_Item objects; because Sorted is True, rows are ordered by Layer_Item.ToString,
    ''' which is the layer name.
    ''' </summary>
    Private mLayerList As ListBox
    ''' <summary>
    ''' Swatch bitmaps added by ImageIndexForThisColor, one per distinct colour number, indexed
    ''' through the ImageItem table.
    ''' </summary>
    Private mImageList As ImageList

    Private btnTurnOn As ButtonX
    Private btnTurnOff As ButtonX
    Private btnColor As ButtonX
    Private btnApply As ButtonX

    Private btnSelectAll As ButtonX
    Private btnDeSelectAll As ButtonX

    Private btnSaveAs As ButtonX

    Private btnDefaultLayerConfig As ButtonX
    Private cboLayerConfig As ComboBoxEx

    Private lblLayerConfig As Label

    Private mCheckImage As Bitmap
    ''' <summary>
    ''' Starts True so that the constructor's Me.Enabled = False really runs the setter body, which
    ''' returns early when the value is unchanged.
    ''' </summary>
    Private mEnabled As Boolean = True 'This is for the whole class
    ''' <summary>
    ''' File name of the last loaded drawing; Refresh reloads only when gVars.CurrentFile differs
    ''' from it or a reload is forced.
    ''' </summary>
    Private mCurDrawing As String
    ''' <summary>
    ''' True while Refresh and RefreshConfigList rebuild the combo, so
    ''' cboLayerConfig_SelectedIndexChanged ignores index changes made by code.
    ''' </summary>
    Private InRefresh As Boolean

    ''' <summary>
    ''' Combined with mEnabled to decide whether the four layer-configuration controls are usable.
    ''' </summary>
    Private mHasLayerConfigPermission As Boolean = True

    ''' <summary>
    ''' Creates every control, adds them to the parent, wires the handlers, lays them out, then
    ''' disables the panel until Refresh finds data.
    ''' </summary>
    Public Sub New(Parent As TabControlPanel)
        Try
            mParent = Parent
            mImageList = New ImageList

            mLayerList = New ListBox()
            With mLayerList
                .Dock = DockStyle.Top
                ' Temporary height only; Resize, called at the end of the constructor, replaces it
                ' with parent height minus 115.
                .Height = mParent.Height * 0.8
                .Sorted = True
                .SelectionMode = SelectionMode.MultiExtended
                ' Owner drawing hands each row to mlayerlist_DrawItem, which paints the swatch,
                ' tick image and name in fixed columns.
                .DrawMode = DrawMode.OwnerDrawVariable
                .ItemHeight = 18
                Dim f As New Drawing.Font(.Font.FontFamily, 10)
                .Font = f
            End With
            mParent.Controls.Add(mLayerList)

            btnTurnOn = New ButtonX
            btnTurnOff = New ButtonX
            btnColor = New ButtonX
            btnApply = New ButtonX
            btnSelectAll = New ButtonX
            btnDeSelectAll = New ButtonX
            btnApply = New ButtonX
            btnSaveAs = New ButtonX
            btnDefaultLayerConfig = New ButtonX
            cboLayerConfig = New ComboBoxEx
            lblLayerConfig = New Label

            With btnTurnOn
                .Image = frmMain.Ilist_Buttons.Images(108)
                .Size = New Size(20, 20)
                .Tooltip = "Turn On selected layers."
                .Visible = True
            End With

            With btnTurnOff
                .Image = frmMain.Ilist_Buttons.Images(107)
                .Size = New Size(20, 20)
                .Tooltip = "Turn Off selected layers."
                .Visible = True
            End With

            With btnColor
                .Image = frmMain.Ilist_Buttons.Images(106)
                .Size = New Size(20, 20)
                .Tooltip = "Change color of selected layers."
                .Visible = True
            End With

            ' One 8-point font shared by the two text buttons so their fixed widths of 52 and 64
            ' hold the captions.
            Dim blv As New Drawing.Font(btnSelectAll.Font.FontFamily, 8)
            With btnSelectAll
                .Font = blv
                .Size = New Size(52, 20)
                .Text = "Select All"
                .Tooltip = "Select all layers."
                .Visible = True
            End With

            With btnDeSelectAll
                .Font = blv
                .Size = New Size(64, 20)
                .Text = "Unselect All"
                .Tooltip = "Unselect all layers."
                .Visible = True
            End With

            With btnSaveAs
                .Image = frmMain.Ilist_Buttons.Images(22)
                .Size = New Size(20, 20)
                .Tooltip = "Save selected layers as a Layer Configuration."
                .Visible = True
            End With

            With btnDefaultLayerConfig
                .Image = frmMain.Ilist_Buttons.Images(17)
                .Size = New Size(20, 20)
                .Tooltip = "Modify Layer Configurations."
                .Visible = True
                ' The product is converted to Boolean, so any nonzero result enables the button
                ' and zero disables it; the same rule applies to the label and combo below.
                .Enabled = -1 * flPerm.LayerConfigOK
            End With

            With lblLayerConfig
                .Text = "Layer Config:"
                .BackColor = Color.Transparent
                .Enabled = -1 * flPerm.LayerConfigOK
            End With

            With cboLayerConfig
                .Height = 20
                .DrawMode = DrawMode.OwnerDrawFixed
                .DropDownStyle = ComboBoxStyle.DropDownList
                .Visible = True
                .Enabled = -1 * flPerm.LayerConfigOK
            End With

            With btnApply
                .Size = New Size(60, 20)
                .Text = "Apply"
                .Tooltip = "Apply layer changes."
                .Visible = True
            End With


            AddHandler btnTurnOn.Click, AddressOf btnTurnOn_Click
            AddHandler btnTurnOff.Click, AddressOf btnTurnOff_Click
            AddHandler btnColor.Click, AddressOf btnColor_Click
            AddHandler btnApply.Click, AddressOf btnApply_Click

            AddHandler btnSelectAll.Click, AddressOf btnSelectAll_Click
            AddHandler btnDeSelectAll.Click, AddressOf btnDeSelectAll_Click

            AddHandler mParent.SizeChanged, AddressOf mParent_SizeChanged
            AddHandler mLayerList.DrawItem, AddressOf mlayerlist_DrawItem
            AddHandler mLayerList.DoubleClick, AddressOf mlayerlist_DoubleClick
            AddHandler mLayerList.MouseUp, AddressOf mlayerlist_MouseUp

            AddHandler btnSaveAs.Click, AddressOf btnSaveAs_Click
            AddHandler btnDefaultLayerConfig.Click, AddressOf btnDefaultLayerConfig_Click

            AddHandler cboLayerConfig.SelectedIndexChanged, AddressOf cboLayerConfig_SelectedIndexChanged

            mParent.Controls.Add(btnTurnOn)
            mParent.Controls.Add(btnTurnOff)
            mParent.Controls.Add(btnColor)
            mParent.Controls.Add(btnApply)

            mParent.Controls.Add(btnSelectAll)
            mParent.Controls.Add(btnDeSelectAll)

            mParent.Controls.Add(btnSaveAs)
            mParent.Controls.Add(cboLayerConfig)
            mParent.Controls.Add(lblLayerConfig)
            mParent.Controls.Add(btnDefaultLayerConfig)

            ' Slot 0 of ImageItem is a placeholder; both lookup functions start at index 1, and
            ' UBound stays valid before any colour is cached.
            ReDim ImageItem(0)

            ' Positions everything once before first display; later layouts come from
            ' mParent_SizeChanged.
            Resize()

            ' Since mEnabled starts True, this passes the setter's early-return check and disables
            ' every control.
            Me.Enabled = False

        Catch ex As Exception
            HandleError(True, ex, "LayersClass.New", "")
        End Try
    End Sub

#Region " Permissions   "

    ''' <summary>
    ''' Setting this reapplies the configuration controls' enabled state immediately, through
    ''' ResetPermissions.
    ''' </summary>
    Public Property HasLayerConfigPermission As Boolean
        Get
            Return mHasLayerConfigPermission
        End Get
        Set(value As Boolean)
            mHasLayerConfigPermission = value
            ResetPermissions()
        End Set
    End Property


    ''' <summary>
    ''' CInt(True) is -1, so each product is -1 (True) only when the panel is enabled and permission
    ''' is held. For example, mEnabled True with no permission gives -1 * 0 = 0, which disables the
    ''' control.
    ''' </summary>
    Private Sub ResetPermissions()

        Dim iPerm As Integer = 0

        If mHasLayerConfigPermission Then iPerm = 1
        btnSaveAs.Enabled = CInt(mEnabled) * iPerm
        cboLayerConfig.Enabled = CInt(mEnabled) * iPerm
        lblLayerConfig.Enabled = CInt(mEnabled) * iPerm
        btnDefaultLayerConfig.Enabled = CInt(mEnabled) * iPerm

    End Sub

#End Region

#Region " Tool Methods  "

    ''' <summary>
    ''' Whole-panel switch: the layer controls follow the value directly, and the configuration
    ''' controls also require mHasLayerConfigPermission, using the same arithmetic as
    ''' ResetPermissions.
    ''' </summary>
    Public Property Enabled As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            ' Skipping an unchanged value avoids repeating every Enabled assignment on each
            ' Refresh.
            If value = mEnabled Then Return
            mEnabled = value

            btnTurnOn.Enabled = mEnabled
            btnTurnOff.Enabled = mEnabled
            btnColor.Enabled = mEnabled
            btnApply.Enabled = mEnabled

            btnSelectAll.Enabled = mEnabled
            btnDeSelectAll.Enabled = mEnabled

            mLayerList.Enabled = mEnabled
            Dim iPerm As Integer = 0

            If mHasLayerConfigPermission Then iPerm = 1
            btnSaveAs.Enabled = CInt(mEnabled) * iPerm
            cboLayerConfig.Enabled = CInt(mEnabled) * iPerm
            lblLayerConfig.Enabled = CInt(mEnabled) * iPerm
            btnDefaultLayerConfig.Enabled = CInt(mEnabled) * iPerm
        End Set
    End Property

    ''' <summary>
    ''' Reloads the layer list from the current drawing. When the file is unchanged and ForceRefresh
    ''' is False, the list and combo are left as they are.
    ''' </summary>
    Public Sub Refresh(Optional ForceRefresh As Boolean = False)
        Try
            InRefresh = True
            If mCurDrawing = gVars.CurrentFile And Not ForceRefresh Then
                InRefresh = False
                Return
            End If

            mCurDrawing = gVars.CurrentFile
            ' The list is emptied before the status check, so when that check fails the panel
            ' shows no layers from an earlier drawing.
            mLayerList.Items.Clear()

            ' A zero result from status query 21 disables the panel and stops before any layer is
            ' read.
            If FLAPI.GetFLStatus(gChannel, 21) = 0 Then
                Me.Enabled = False
                Return
            End If

            Me.Enabled = True

            ' One buffer is reused for every name; its Length is reset before each
            ' GetNextLayerName call so each name is read into an empty buffer.
            Dim sbLayer As New StringBuilder(256)
            Dim iRet As Integer = FLAPI.GetFirstLayerName(gChannel, sbLayer)

            ' Iteration continues while the call returns 1 or more; empty names are skipped rather
            ' than ending the loop.
            Do While iRet >= 1
                If sbLayer.ToString <> "" Then
                    Dim li As New Layer_Item(sbLayer.ToString)
                    ' Attribute 1 gives visibility, where only a result of exactly 1 ticks the
                    ' row. Attribute 2 gives the colour number.
                    If FLAPI.GetLayerAttributes(gChannel, sbLayer.ToString, 1) = 1 Then
                        li.Checked = True
                    Else
                        li.Checked = False
                    End If
                    Dim Color As Integer = FLAPI.GetLayerAttributes(gChannel, sbLayer.ToString, 2)
                    ' A negative colour result leaves the item's colour at its default of 0.
                    If Color >= 0 Then li.Color = Color
                    mLayerList.Items.Add(li)
                End If
                sbLayer.Length = 0
                iRet = FLAPI.GetNextLayerName(gChannel, sbLayer)
            Loop

            ' Runs while InRefresh is still True, so selecting the active configuration in the
            ' combo does not trigger a reload of the file.
            RefreshConfigList()
            InRefresh = False

        Catch ex As Exception
            HandleError(True, ex, "LayersClass.Refresh", "")
            ' Reset here as well, so a failed load does not leave the combo handler suppressed.
            InRefresh = False
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the combo as "None" followed by every configuration name FLAPI lists, then selects
    ''' the entry matching the name read from configuration 45, or "None" when there is no name or
    ''' no match.
    ''' </summary>
    Private Sub RefreshConfigList()
        Try

            Dim sbLayer As New StringBuilder(200)
            Dim iRet As Integer = FLAPI.GetFirstLayerConfigName(gChannel, sbLayer)

            cboLayerConfig.Items.Clear()
            ' Index 0 is reserved: cboLayerConfig_SelectedIndexChanged maps it to an empty
            ' configuration name.
            cboLayerConfig.Items.Add("None")

            Do While iRet >= 1
                Dim s As String = sbLayer.ToString
                If s <> "" Then cboLayerConfig.Items.Add(s)
                sbLayer.Length = 0
                iRet = FLAPI.GetNextLayerConfigName(gChannel, sbLayer)
            Loop

            sbLayer.Length = 0
            Dim iRes As Integer
            ' Reuses the emptied buffer to receive the name of the configuration currently in use.
            FLAPI.GetFLConfig(gChannel, 45, iRes, sbLayer)
            cboLayerConfig.SelectedIndex = 0
            If sbLayer.ToString <> "" Then
                Dim s As String = sbLayer.ToString
                For i1 As Integer = 0 To cboLayerConfig.Items.Count - 1
                    ' The first entry equal to that name wins and the loop stops.
                    If cboLayerConfig.Items(i1) = s Then
                        cboLayerConfig.SelectedIndex = i1
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            HandleError(True, ex, "LayersClass.RefreshConfigList", "")
        End Try
    End Sub

    ''' <summary>
    ''' Lays controls out top to bottom: the list, a row of five buttons below it, the centred Apply
    ''' button, the label, and then the combo with two icon buttons to its right.
    ''' </summary>
    Public Sub Resize() 'For Tab 1 => Layers tab
        Try
            mLayerList.Height = mParent.Height - 115

            '' Second Row:
            Dim Top As Integer = mLayerList.Top + mLayerList.Height + 7

            ' Skipping two unit distance between the layerlist and these buttons:
            Dim iLeftPos As Integer

            Dim iDist As Integer = 3

            ' (Total Width - gaps@right&left - selectall - deselectall btns width)/size => No of gaps - (size of the 3 btns + 3 gaps)/the 3 btns
            iLeftPos = Int((mLayerList.Width - (iDist * 5) - (btnTurnOn.Width * 3) - btnSelectAll.Width - btnDeSelectAll.Width) / 2)

            ' Keeps the row on screen when the list is narrower than the buttons.
            If iLeftPos < 1 Then iLeftPos = 1

            With btnSelectAll
                .Top = Top
                .Left = iLeftPos
            End With
            iLeftPos = iLeftPos + btnSelectAll.Width + iDist
            With btnDeSelectAll
                .Top = Top
                .Left = iLeftPos
            End With
            ' The doubled gap separates the two text buttons from the three icon buttons.
            iLeftPos = iLeftPos + btnDeSelectAll.Width + iDist + iDist

            With btnTurnOn
                .Top = Top
                .Left = iLeftPos
            End With
            iLeftPos = iLeftPos + btnTurnOn.Width + iDist
            With btnTurnOff
                .Top = Top
                .Left = iLeftPos
            End With
            iLeftPos = iLeftPos + btnTurnOff.Width + iDist
            With btnColor
                .Top = Top
                .Left = iLeftPos
            End With

            ' Aligns Apply Button top center:
            With btnApply
                .Top = btnColor.Top + btnColor.Height + 8
                ' Centred in the parent's width, not the list's.
                .Left = Int((mParent.Width - .Width) / 2)
            End With

            iLeftPos = 10

            ' Label has no Dock, just aligns properly with Top:
            With lblLayerConfig
                .Left = iLeftPos
                .Top = btnApply.Top + btnApply.Height + 10
                .AutoSize = True
            End With

            ' ComboBox sits below the label and extends across the width of the parent
            With cboLayerConfig
                .Left = iLeftPos
                .Top = lblLayerConfig.Top + lblLayerConfig.Height + 1
                ' Leaves room for two icon buttons and the same margin on the right. With a parent
                ' width of 250: 250 - 20 - 40 - 6 = 184. Save As then sits at 197, the modify
                ' button at 220, and the last button ends at 240, a margin of 10 matching the
                ' left.
                .Width = mParent.Width - (.Left * 2) - (btnSaveAs.Width * 2) - (iDist * 2)
            End With

            ' Places the 2 buttons to the right of the combo box in its row:
            With btnSaveAs
                .Left = cboLayerConfig.Left + cboLayerConfig.Width + iDist
                .Top = cboLayerConfig.Top
            End With
            With btnDefaultLayerConfig
                .Left = btnSaveAs.Left + btnSaveAs.Width + iDist
                .Top = cboLayerConfig.Top
            End With

        Catch ex As Exception
            HandleError(True, ex, "LayersClass.Resize", "")
        End Try
    End Sub

#End Region

#Region " General (MD_Drawing)    "

    ''' <summary>
    ''' Pairs a colour number with the position of its swatch in mImageList.
    ''' </summary>
    Private Structure Image_Item
        Public ColorNumber As Integer
        Public ImageListIndex As Integer
    End Structure

    Private ImageItem() As Image_Item


    ''' <summary>
    ''' Returns the cached image index for a colour number, or builds and caches a swatch. Numbers 0
    ''' to 8 are drawn by GetColorBitmap without an RGB string. Numbers 9 to 255 use RGBstr, which
    ''' is fetched from GetColorInfo when the caller passes none. On error it returns 0.
    ''' </summary>
    Private Function ImageIndexForThisColor(ColorNo As Integer, Optional RGBstr As String = "") As Integer

        Try

            Dim i1 As Integer = UBound(ImageItem)
            For c As Integer = 1 To i1
                If ImageItem(c).ColorNumber = ColorNo Then
                    Return ImageItem(c).ImageListIndex
                End If
            Next

            ' Reaches here means ColorNo is given for First Time
            Dim imgNew As Image = Nothing
            If ColorNo >= 0 And ColorNo < 9 Then
                imgNew = GetColorBitmap(ColorNo, "")

            ElseIf ColorNo > 8 And ColorNo < 256 Then
                If RGBstr = "" Then
                    Dim s As New StringBuilder(100)
                    Dim s1 As New StringBuilder(50)
                    FLAPI.GetColorInfo(ColorNo, s, s1)
                    RGBstr = s.ToString
                End If
                imgNew = GetColorBitmap(ColorNo, RGBstr)

            End If

            mImageList.Images.Add(imgNew)
            ' Grows the table by one and stores the new image's index, which is always the last
            ' position in mImageList.
            ReDim Preserve ImageItem(UBound(ImageItem) + 1)
            ImageItem(UBound(ImageItem)).ColorNumber = ColorNo
            ImageItem(UBound(ImageItem)).ImageListIndex = mImageList.Images.Count - 1
            Return ImageItem(UBound(ImageItem)).ImageListIndex

        Catch ex As Exception
            HandleError(True, ex, "LayersClass.ImageIndexForThisColor", "")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reverse lookup from image index to colour number; it returns 0 both for colour 0 and when no
    ''' entry matches.
    ''' </summary>
    Private Function ColorNoForThisImageIndex(ItemIndex As Integer) As Integer
        For c As Integer = 1 To UBound(ImageItem)
            If ImageItem(c).ImageListIndex = ItemIndex Then
                Return ImageItem(c).ColorNumber
            End If
        Next
        Return 0
    End Function


    ''' <summary>
    ''' A negative colour returns the default Color structure. Otherwise the RGB text in
    ''' GetColorInfo's first buffer is converted by GetColorFromRGBString.
    ''' </summary>
    Private Function GetColorForThisFLColor(FLColor As Integer) As Color
        If FLColor < 0 Then
            Return Nothing
        Else
            Dim s As New StringBuilder(20)
            Dim s1 As New StringBuilder(50)
            FLAPI.GetColorInfo(FLColor, s, s1)
            Return GetColorFromRGBString(s.ToString)
        End If
    End Function

#End Region

#Region " Layer List Events "

    ''' <summary>
    ''' Per-row state edited by the list's buttons and clicks; nothing here reaches FLAPI until
    ''' ApplyChanges runs.
    ''' </summary>
    Private Class Layer_Item
        Private mLayerName As String
        Private mColor As Integer
        Private mChecked As Boolean

        Public Sub New(LayerName As String)
            mLayerName = LayerName
        End Sub

        Public Property Color As Integer
            Get
                Return mColor
            End Get
            Set(value As Integer)
                mColor = value
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return mChecked
            End Get
            Set(value As Boolean)
                mChecked = value
            End Set
        End Property

        Public Property LayerName As String
            Get
                Return mLayerName
            End Get
            Set(value As String)
                mLayerName = value
            End Set
        End Property

        ''' <summary>
        ''' Supplies both the sort key of the sorted ListBox and the text drawn by
        ''' mlayerlist_DrawItem.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return mLayerName
        End Function
    End Class

    ''' <summary>
    ''' Paints fixed columns: the swatch from x 3 to 15, the tick image at x 17 and the name at x
    ''' 35. mlayerlist_MouseUp and mlayerlist_DoubleClick hit-test against these same x ranges.
    ''' </summary>
    Private Sub mlayerlist_DrawItem(sender As Object, e As DrawItemEventArgs)
        ' An index of -1 arrives when there is nothing to draw, for example with an empty list.
        If e.Index < 0 Then Exit Sub
        Try
            e.DrawBackground()

            Dim fnt = e.Font
            Using textBrush As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(mLayerList.Items(e.Index).ToString, fnt, textBrush, e.Bounds.X + 35, e.Bounds.Y + 2)
            End Using

            ' Vertically centres the 12-pixel swatch: with an 18-pixel row, (18 - 12) / 2 = 3, so
            ' the swatch spans y+3 to y+15.
            Dim H1 As Integer = (e.Bounds.Height - 12) / 2
            ' The colour is resolved through GetColorInfo on every paint; the mImageList cache is
            ' not used here.
            Dim Color As System.Drawing.Color = GetColorForThisFLColor(DirectCast(mLayerList.Items(e.Index), Layer_Item).Color)
            Using fillBrush As New SolidBrush(Color)
                e.Graphics.FillRectangle(fillBrush, 3, e.Bounds.Y + H1, 12, 12)
            End Using
            Using borderPen As New Pen(Drawing.Color.Black)
                e.Graphics.DrawRectangle(borderPen, 3, e.Bounds.Y + H1, 12, 12)
            End Using

            Dim l As Integer = 17 'Horizontal Alignment
            Dim t As Integer = e.Bounds.Y
            If DirectCast(mLayerList.Items(e.Index), Layer_Item).Checked Then
                ' The tick image is drawn at the row's top edge rather than centred.
                e.Graphics.DrawImage(frmMain.Ilist_Buttons.Images(109), l, t) ' Check Box Ticked
            Else
                e.Graphics.DrawImage(frmMain.Ilist_Buttons.Images(110), l, t) ' Check Box Unticked
            End If

            e.DrawFocusRectangle()

        Catch ex As Exception
            HandleError(True, ex, "LayersClass.mlayerlist_DrawItem", "")
        End Try
    End Sub

#End Region

#Region " LayerConifgs  "

    ''' <summary>
    ''' Acts only on user changes. "None" sets configuration 45 to an empty name, any other entry
    ''' sets that name, and then the current file is viewed again so the configuration takes effect.
    ''' </summary>
    Private Sub cboLayerConfig_SelectedIndexChanged(sender As Object, e As EventArgs)
        If Not InRefresh AndAlso cboLayerConfig.SelectedIndex > -1 Then
            If cboLayerConfig.SelectedIndex = 0 Then
                FLAPI.SetFLConfig(gChannel, 45, 1, "")
            Else
                FLAPI.SetFLConfig(gChannel, 45, 1, cboLayerConfig.Items(cboLayerConfig.SelectedIndex))
            End If
            ViewFile(gVars.CurrentFile, CType(0, VT), NEW_WINDOW.NW_None, "")
        End If
    End Sub

#End Region

#Region " Select Layer Events "


    ''' <summary>
    ''' Toggles the tick of the single selected row when the double-click lands outside the tick
    ''' column.
    ''' </summary>
    Private Sub mlayerlist_DoubleClick(sender As Object, e As EventArgs)
        DebugOutput("mlayerlist_DoubleClick")
        If mLayerList.SelectedItems.Count <> 1 Then Exit Sub
        ' In the tick column the first click of the gesture has already toggled the row.
        Dim p As Point = mLayerList.PointToClient(Control.MousePosition)
        ' The cursor position is read from Control.MousePosition because EventArgs carries no
        ' coordinates.
        If p.X > 16 And p.X < 33 Then Exit Sub
        If DirectCast(mLayerList.SelectedItem, Layer_Item).Checked Then
            DirectCast(mLayerList.SelectedItem, Layer_Item).Checked = False
        Else
            DirectCast(mLayerList.SelectedItem, Layer_Item).Checked = True
        End If

        mLayerList.Invalidate(mLayerList.GetItemRectangle(mLayerList.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Handles single left clicks on one selected row: the tick column toggles visibility, and the
    ''' swatch column opens the colour palette.
    ''' </summary>
    Private Sub mlayerlist_MouseUp(sender As Object, e As MouseEventArgs)
        ' The second click of a double-click is ignored here; mlayerlist_DoubleClick handles it.
        If e.Clicks > 1 Then Return

        DebugOutput("mlayerlist_MouseUp")

        Try

            If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

            If mLayerList.SelectedItems.Count <> 1 Then Exit Sub

            If e.X > 16 And e.X < 33 Then
                Dim i As Integer = mLayerList.SelectedIndex
                Dim litem As Layer_Item = DirectCast(mLayerList.SelectedItem, Layer_Item)
                ' The item was captured before the row is unselected, so the toggle still applies
                ' to it.
                mLayerList.SetSelected(i, False)
                If litem.Checked Then
                    litem.Checked = False
                Else
                    litem.Checked = True
                End If
                mLayerList.Invalidate(mLayerList.GetItemRectangle(i))
            End If

            ' This range does not overlap the tick column, so one click never both toggles the
            ' tick and opens the palette.
            If e.X > 3 And e.X < 16 Then
                Dim x As Integer
                Dim y As Integer
                Dim Color As Integer
                Dim sb As New StringBuilder(256)
                Dim sb2 As New StringBuilder(256)

                Dim i As Integer = mLayerList.SelectedIndex
                ' A 16-by-16 rectangle at the click point, in screen coordinates, together with
                ' gVars.ColorPaletteSize gives the palette's top-left position.
                Dim Point As Point = GetStartPointForDisplayingAForm(mLayerList.RectangleToScreen(New Rectangle(e.X, e.Y, 16, 16)), gVars.ColorPaletteSize)
                x = Point.X
                y = Point.Y
                Color = DirectCast(mLayerList.SelectedItems(0), Layer_Item).Color

                FLAPI.GetColorPaletteIndex(mParent.Handle.ToInt32, x, y, Color, sb2, sb)

                ' The value left in Color after the palette call is stored on the row, which is
                ' then repainted.
                DirectCast(mLayerList.SelectedItems(0), Layer_Item).Color = Color
                mLayerList.Invalidate(mLayerList.GetItemRectangle(i))

            End If

        Catch ex As Exception
            HandleError(True, ex, "LayersClass.mlayerlist_MouseUp", "")
        End Try
    End Sub

    Private Sub mParent_SizeChanged(sender As Object, e As EventArgs)
        Resize()
    End Sub

#End Region

#Region " Creating New Layer Config  "

    ''' <summary>
    ''' Writes the current ticks and colours first, without the redraw step, so the saved
    ''' configuration matches the list, then asks for a name. An empty reply, which is also what a
    ''' cancelled InputBox returns, aborts the save.
    ''' </summary>
    Private Sub btnSaveAs_Click(sender As Object, e As EventArgs)
        ApplyChanges(False)
        Dim LayerConfig As String = InputBox("Please provide a name for this Layer Configuration:", "Save Layer Configuration")
        If LayerConfig = "" Then Exit Sub

        Dim foundAlready As Boolean = False ' This is needed 2 avoid the duplicate entry

        For i1 As Integer = 0 To cboLayerConfig.Items.Count - 1
            ' Compared in lower case against every entry, including "None", so "none" or an
            ' existing name in different case is rejected.
            If LCase(LayerConfig) = LCase(cboLayerConfig.Items(i1)) Then
                foundAlready = True
                Exit For
            End If
        Next

        If Not foundAlready Then
            ' The name is added to the combo only when FLAPI reports success with 1; the current
            ' selection is left unchanged.
            If FLAPI.SaveCurrentLayerConfig(gChannel, LayerConfig) = 1 Then
                cboLayerConfig.Items.Add(LayerConfig)
            End If
        Else
            MsgboxA("This name already exists!")
        End If

        FLAPI.SendFLCommand(gChannel, 103, 0) ' Closes the listview
        mLayerList.Focus()
    End Sub

    ''' <summary>
    ''' Forwards command 143 to FLAPI; nothing in the list or combo changes here.
    ''' </summary>
    Private Sub btnDefaultLayerConfig_Click(sender As Object, e As EventArgs)
        FLAPI.SendFLCommand(gChannel, 143, 0)
    End Sub

#End Region

#Region " Buttons Clicksl"

    ''' <summary>
    ''' Only marks the selected rows; the layers change when Apply or Save As calls ApplyChanges.
    ''' </summary>
    Private Sub btnTurnOn_Click(sender As Object, e As EventArgs)
        For i1 As Integer = 0 To mLayerList.SelectedItems.Count - 1
            DirectCast(mLayerList.SelectedItems(i1), Layer_Item).Checked = True
        Next
        mLayerList.Refresh()
        mLayerList.Focus()
    End Sub

    Private Sub btnTurnOff_Click(sender As Object, e As EventArgs)
        For i1 As Integer = 0 To mLayerList.SelectedItems.Count - 1
            DirectCast(mLayerList.SelectedItems(i1), Layer_Item).Checked = False
        Next
        mLayerList.Refresh()
        mLayerList.Focus()
    End Sub

    ''' <summary>
    ''' Opens the palette next to the button, seeded with the first selected row's colour. Only when
    ''' the call returns 1 is the chosen colour copied to every selected row.
    ''' </summary>
    Private Sub btnColor_Click(sender As Object, e As EventArgs)
        If mLayerList.SelectedItems.Count = 0 Then Exit Sub
        Dim x As Integer
        Dim y As Integer
        Dim Color As Integer
        Dim sb As New StringBuilder(256)
        Dim sb2 As New StringBuilder(256)
        Dim Point As Point = GetStartPointForDisplayingAForm(mParent.RectangleToScreen(btnColor.Bounds), gVars.ColorPaletteSize)
        x = Point.X
        y = Point.Y
        Color = DirectCast(mLayerList.SelectedItems(0), Layer_Item).Color
        If FLAPI.GetColorPaletteIndex(mParent.Handle.ToInt32, x, y, Color, sb2, sb) = 1 Then
            For i1 As Integer = 0 To mLayerList.SelectedItems.Count - 1
                DirectCast(mLayerList.SelectedItems(i1), Layer_Item).Color = Color
            Next
        End If
        mLayerList.Refresh()
        mLayerList.Focus()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs)
        ApplyChanges(True)
    End Sub

    ''' <summary>
    ''' Works because the list allows multiple selection; with an empty list the loop does nothing.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs)
        Dim i1 As Integer
        For i1 = 0 To mLayerList.Items.Count - 1
            mLayerList.SetSelected(i1, True)
        Next
        mLayerList.Focus()
    End Sub

    Private Sub btnDeSelectAll_Click(sender As Object, e As EventArgs)
        Dim i1 As Integer
        For i1 = 0 To mLayerList.Items.Count - 1
            mLayerList.SetSelected(i1, False)
        Next
        mLayerList.Focus()
    End Sub

    ''' <summary>
    ''' Sends every row's visibility (1 when ticked, else 0) and colour to FLAPI, not just the
    ''' selected rows. Only when RedrawNow is True does it also send command 103 and refocus the
    ''' list; btnSaveAs_Click passes False and sends 103 itself after saving.
    ''' </summary>
    Private Sub ApplyChanges(RedrawNow As Boolean)
        Dim iVis As Integer
        Dim lItem As Layer_Item
        Dim EndI As Integer
        Dim i1 As Integer
        For i1 = 0 To mLayerList.Items.Count - 1
            lItem = DirectCast(mLayerList.Items(i1), Layer_Item)
            iVis = 0
            If lItem.Checked Then iVis = 1
            EndI = lItem.Color
            FLAPI.SetLayerAttributes(gChannel, lItem.LayerName, iVis, EndI)
        Next

        If RedrawNow Then
            FLAPI.SendFLCommand(gChannel, 103, 0) ' Closes the listview
            mLayerList.Focus()
        End If
    End Sub


#End Region

End Class
