' Builds the link-history drop-down list, sets up the redline entity toolbar, fills a font combo
' with the installed font families, and sets the by-layer color swatch from the current redline
' layer. ToolDropDown reads history entries from FLAPI on gChannel with a GetFirst/GetNext pair.
' It puts them in a ListBox hosted by the button's ControlContainerItem and sizes the box to fit
' the widest file name. InitializeRedlineEntityToolBar calls FillFontStyleWithBaseFonts for the
' font style combo. SetByLayerColor asks FLAPI for the layer's color and draws the matching
' swatch. Each public routine that catches errors passes them to HandleError with its label.
Option Strict Off
Option Explicit On

Imports DevComponents.DotNetBar
Imports System.IO
Imports System.Text

Partial Module Tools

    ''' <summary>
    ''' Rebuilds the list each time the button opens, so it shows the current history; other button
    ''' names fall through the Select and do nothing.
    ''' </summary>
    Public Sub ToolDropDown(ByVal b As ButtonItem)
        Dim count, i As Integer
        Dim tempStr, str1, NameStr As String
        Dim sb As StringBuilder
        Dim nameLB As ListBox
        Dim li As List_Item
        Dim msg As String
        Dim ccItem As ControlContainerItem
        Try
            ' Skipped while tools are being updated, so a programmatic refresh does not rebuild
            ' the list.
            If IsUpdatingTools Then Exit Sub
            DebugOutput("in ToolDropDown")

            NameStr = b.Name
            Select Case NameStr
                Case "ID_L_Prev_History"
                    sb = New StringBuilder(256)
                    msg = ""
                    ' Expects the button's first subitem to be an ItemContainer whose first
                    ' subitem hosts the list; any other layout makes the cast throw into the
                    ' Catch.
                    ccItem = CType(b.SubItems(0), ItemContainer).SubItems(0)
                    If mToolTip Is Nothing Then
                        InitializeToolTip()
                    End If
                    ' Handlers are attached only when the ListBox is created; on reuse they are
                    ' already wired, so no handler runs twice per event.
                    If ccItem.Control Is Nothing Then
                        nameLB = New ListBox

                        ccItem.Control = nameLB

                        AddHandler nameLB.SelectedIndexChanged, AddressOf LinkHistory_Clicked
                        AddHandler nameLB.MouseHover, AddressOf LinkHistory_MouseHover
                        AddHandler nameLB.MouseLeave, AddressOf LinkHistory_MouseLeave
                        AddHandler nameLB.MouseMove, AddressOf LinkHistory_MouseMove

                    Else
                        nameLB = ccItem.Control

                    End If
                    nameLB.Items.Clear()
                    If TextMeasurer Is Nothing Then
                        TextMeasurer = New MeasureTextClass

                    End If
                    Dim newWidth As Integer
                    Dim maxWidth As Integer

                    ' Insert history
                    nameLB.Size = New Size(300, 70)
                    nameLB.BorderStyle = BorderStyle.None
                    nameLB.HorizontalScrollbar = True

                    tempStr = New String(Chr(0), 256)
                    ' The 256 passed here matches the StringBuilder capacity; a count of 1 or more
                    ' means an entry was returned, and the loop stops once GetNext returns less
                    ' than 1.
                    count = DBMS_Main.FLAPI.LinkHistoryGetFirst(gChannel, sb, 256)

                    Do While count >= 1
                        tempStr = sb.ToString

                        ' Empty entries are skipped and do not affect the width.
                        If tempStr <> "" Then
                            li = New List_Item(tempStr)

                            nameLB.Items.Add(li)

                            ' Only the file name is measured, not the full path; for
                            ' "C:\dwg\a.dwg" the width of "a.dwg" is used, and the horizontal
                            ' scrollbar covers longer text.
                            str1 = Path.GetFileName(tempStr)

                            newWidth = TextMeasurer.MeasureString(str1, nameLB.Font).Width
                            ' maxWidth starts at 0, so the widest name measured so far wins.
                            If newWidth > maxWidth Then
                                maxWidth = newWidth
                            End If

                        End If

                        tempStr = New String(Chr(0), 256)

                        count = DBMS_Main.FLAPI.LinkHistoryGetNext(gChannel, sb, 256)

                    Loop

                    ' With no entries the list keeps its 300 by 70 size.
                    If nameLB.Items.Count > 0 Then
                        nameLB.IntegralHeight = True
                        ' The 10 adds margin; for example, 3 items with an ItemHeight of 13 give
                        ' 10 + 39 = 49 pixels.
                        nameLB.Height = 10 + (nameLB.Items.Count * nameLB.ItemHeight)
                        nameLB.Width = maxWidth + 5
                    End If

            End Select

        Catch ex As Exception
            HandleError(True, ex, "", "ToolDropDown")

        End Try

    End Sub

    ''' <summary>
    ''' Only writes a debug trace; no tool state is changed here.
    ''' </summary>
    Public Sub DisableToolsBeforeViewing()
        DebugOutput("in DisableToolsBeforeViewing")

    End Sub

    Public Sub InitializeRedlineEntityToolBar()
        Dim ComboBox1 As ComboBoxItem
        Dim ComboBox2 As ComboBoxItem
        Dim TextBox1 As TextBoxItem
        Dim TextBox2 As TextBoxItem
        Dim ComboWidth As Integer
        Try
            DebugOutput("in DisableToolsBeforeViewing")
            ' Option Strict Off lets GetItem's result be assigned to a typed item without an
            ' explicit cast.
            ComboBox1 = frmMain.DotNetBarManager1.GetItem("ID_RE_FontStyle")

            ComboBox1.Visible = False       ' makes the toolitem invisible
            ComboBox1.DropDownHeight = 0        ' When set to 0 the dropdown sets itself the height necessary to show all items, otherwise a fixed height is used.
            ComboBox1.DropDownWidth = 150
            ComboBox1.ComboWidth = 90
            ComboBox1.Tag = 0            ' Set initialize

            FillFontStyleWithBaseFonts(ComboBox1)

            ComboBox2 = frmMain.DotNetBarManager1.GetItem("ID_RE_LineStyle")
            ComboBox2.DropDownHeight = 0
            ComboBox2.ComboWidth = 90

            TextBox1 = frmMain.DotNetBarManager1.GetItem("ID_RE_TextHeight")
            TextBox1.Visible = False
            TextBox1.TextBoxWidth = 50

            TextBox2 = frmMain.RedEntity.Items("ID_RE_Scale")
            TextBox2 = frmMain.DotNetBarManager1.GetItem("ID_RE_Scale")
            TextBox2.TextBoxWidth = 50

            ' ComboBox2 is reused; each block configures the item just fetched by its ID.
            ComboBox2 = frmMain.DotNetBarManager1.GetItem("ID_RE_Rotation")
            ComboBox2.Items.Clear()
            ' Rotation choices in degrees, stored as text.
            ComboBox2.Items.Add("0")
            ComboBox2.Items.Add("90")
            ComboBox2.Items.Add("180")
            ComboBox2.Items.Add("270")
            ComboBox2.DropDownHeight = 0
            ComboBox2.ComboWidth = 55
            ComboBox2.Visible = False

            ComboBox2 = frmMain.DotNetBarManager1.GetItem("ID_RE_LineWidth")
            ComboBox2.DropDownHeight = 0
            ComboBox2.ComboWidth = 55
            ComboBox2.DropDownWidth = 80

            ComboBox2 = frmMain.DotNetBarManager1.GetItem("ID_RE_Color")
            ComboBox2.DropDownHeight = 0
            ComboBox2.ComboWidth = 93

            ComboBox2 = frmMain.DotNetBarManager1.GetItem("ID_RE_Layer")
            ComboBox2.DropDownHeight = 0
            ComboWidth = 100
            ComboBox2.ComboWidth = ComboWidth

            ComboBox2 = frmMain.DotNetBarManager1.GetItem("ID_RE_FillType")
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("No Fill")
            ComboBox2.Items.Add("Solid Fill")
            ComboBox2.Items.Add("Highlight Fill")
            ComboBox2.DropDownHeight = 0
            ComboBox2.ComboWidth = 90

            ' Stops items from being dropped onto the redline entity bar.
            frmMain.RedEntity.AcceptDropItems = False

        Catch ex As Exception
            HandleError(True, ex, "", "InitializeRedlineEntityToolBar")

        End Try

    End Sub

    ''' <summary>
    ''' The sorted ListBox works only as a sorter, so the combo gets the family names in
    ''' alphabetical order.
    ''' </summary>
    Public Sub FillFontStyleWithBaseFonts(ByVal Ctool As ComboBoxItem)
        Dim Fonts As ListBox
        Fonts = New ListBox
        Fonts.Sorted = True

        Dim SuiteFont As FontFamily
        For Each SuiteFont In System.Drawing.FontFamily.Families
            Fonts.Items.Add(SuiteFont.Name)
        Next SuiteFont

        Dim i As Integer
        Dim cbItem As DevComponents.Editors.ComboItem
        Ctool.Items.Clear()
        For i = 0 To Fonts.Items.Count - 1
            cbItem = New DevComponents.Editors.ComboItem
            cbItem.Text = Fonts.Items(i)
            ' The color combo marks its by-layer item with Tag -1 instead.
            cbItem.Tag = 1                      ' Set this to indicate a base font

            Ctool.Items.Add(cbItem)
        Next

    End Sub

    ''' <summary>
    ''' A Nothing Ctool falls back to the "ID_RE_Color" item, and a Nothing layer name is read from
    ''' FLAPI as the current redline layer.
    ''' </summary>
    Public Sub SetByLayerColor(ByVal Ctool As ComboBoxItem, Optional ByVal CurLayerName As String = Nothing)
        Dim cbItem As DevComponents.Editors.ComboItem
        Dim value As Integer
        Dim valueSB As StringBuilder
        Dim ColorName As StringBuilder

        Try
            If Ctool Is Nothing Then
                Ctool = frmMain.DotNetBarManager1.GetItem("ID_RE_Color")

            End If

            If CurLayerName Is Nothing Then
                Dim LayerSB As New StringBuilder(200)
                DBMS_Main.FLAPI.GetRedLayerSettings(gChannel, "", 0, LayerSB)
                CurLayerName = LayerSB.ToString

            End If

            valueSB = New StringBuilder(200)
            For Each cbItem In Ctool.Items
                ' Only the first item tagged -1 is handled; every branch below exits the loop.
                If CInt(cbItem.Tag) = -1 Then
                    ' An empty layer name clears the swatch.
                    If CurLayerName = "" Then
                        cbItem.Image = Nothing
                        Exit For
                    End If
                    ' Setting index 2 returns the layer color as text; Val reads the leading
                    ' number, so "3.7" becomes 3 after Int, and text that is not numeric becomes
                    ' 0.
                    DBMS_Main.FLAPI.GetRedLayerSettings(gChannel, CurLayerName, 2, valueSB)
                    value = Int(Val(valueSB.ToString))

                    ' Values 0 to 8 are drawn from the palette with no name; for example, 5
                    ' becomes GetColorBitmap(5, "").
                    If value >= 0 And value < 9 Then ' Color palette values.
                        cbItem.Image = GetColorBitmap(value, "")

                        Exit For

                    ElseIf value > 8 And value < 256 Then ' RGBColor values.
                        ColorName = New StringBuilder(20)
                        ' Clears valueSB so GetColorInfo can write into it as its third argument.
                        valueSB.Length = 0

                        DBMS_Main.FLAPI.GetColorInfo(value, ColorName, valueSB)
                        cbItem.Image = GetColorBitmap(value, ColorName.ToString)

                        Exit For

                    Else ' Color value not set.
                        ' Values below 0 or above 255 leave the current image unchanged.
                        Exit For

                    End If

                End If
            Next

        Catch ex As Exception
            HandleError(True, ex, "", "RefreshRedlineEntityToolBar")

        End Try

    End Sub


End Module
