' Builds an options page of DotNetBar controls inside a parent panel, loads it from the shared gDB
' settings object, and writes edits back to gDB. Changes are then pushed to the search panel, the
' single-record panel, the main form's tabs and every data grid tab. Construction runs
' CreateOptionsPanel and then mGetSettings, and GetSettings repeats that pair. SetSettings applies
' the edits and compares each control with gDB so that only changed areas are refreshed. The font
' dialog writes to gDB at once, so the font cached at load is what lets mSetSettings detect a font
' change.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Public Class DBMS_OptionsClass

 Private mpnlOptions As Panel
 Private mpnlParent As Panel
 Private mOptionsButton As ButtonItem
 Friend mchkPromptToAdd As CheckBoxX
 Friend mchkViewAutomatic As CheckBoxX
 Friend mchkDisplayRefinedSearch As CheckBoxX
 Friend chkDisplaySingleRecordPanel As CheckBoxX
 Friend chkAutoSizeCellHeight As CheckBoxX
 Friend chkAutoSizeHeaderHeight As CheckBoxX

 Private mcboDateFormat As ComboBoxEx

 Private mtxtMaxDispLines As TextBoxX
 Private mtxtFontName As TextBoxX
 Private mtxtFontSize As TextBoxX
 Private mtxtRowHeight As TextBoxX

 Private WithEvents lblDisplayFont As Label
 Private mlblRowHeight As Label

 ''' <summary>
 ''' Field font name and size as they were in gDB when the settings were loaded.
 ''' lblDisplayFont_Click edits gDB directly, so any difference from these values means the user
 ''' picked a new font.
 ''' </summary>
 Private mFieldFontName As String
 Private mFieldFontSize As Single

 ''' <summary>
 ''' Stores the parent panel and the options button, builds the controls and then fills them. The
 ''' controls must exist before mGetSettings writes to them.
 ''' </summary>
 Sub New(ByVal ParentPanel As Panel, ByVal OptionButton As ButtonItem)
  Try
   mpnlParent = ParentPanel
   mOptionsButton = OptionButton

   CreateOptionsPanel()
   mGetSettings()
   mOptionsButton.Visible = True
  Catch ex As Exception
   HandleError(True, ex, "", "DBMS_OptionsClass.New")
  End Try
 End Sub

 ''' <summary>
 ''' Builds a new options panel and reloads it from gDB. Each call adds another panel to the
 ''' parent's Controls.
 ''' </summary>
 Public Sub GetSettings()
  CreateOptionsPanel()
  mGetSettings()
 End Sub

 Public Sub SetSettings()
  mSetSettings()
 End Sub

 ''' <summary>
 ''' Lays out every control top-down, using Y as the running vertical position in the options panel.
 ''' Inside the two group panels, X is reused as the vertical offset.
 ''' </summary>
 Private Sub CreateOptionsPanel()
  Dim Font As New System.Drawing.Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point)

  Try
   mpnlOptions = New Panel
   With mpnlOptions
    .BackColor = mpnlParent.BackColor
    .AutoScroll = True
    .Dock = DockStyle.Fill
    .Visible = True
   End With

   mpnlParent.Controls.Add(mpnlOptions)

   ' X is the left margin for top-level controls, and Y starts 50 pixels down. Check boxes are
   ' spaced 25 apart, and each new section adds 35.
   Dim X As Integer = 42
   Dim Y As Integer = 50

   mchkPromptToAdd = New CheckBoxX
   With mchkPromptToAdd
    .Left = X
    .Top = Y
    .Width = 300
    .Height = 20
    .Name = "mchkPromptToAdd"
    .Text = "Prompt to Add New Image"
   End With
   mpnlOptions.Controls.Add(mchkPromptToAdd)

   Y += 25

   mchkViewAutomatic = New CheckBoxX
   With mchkViewAutomatic
    .Left = X
    .Top = Y
    .Width = 300
    .Height = 20
    .Text = "View Automatic on Change of Record"
   End With
   mpnlOptions.Controls.Add(mchkViewAutomatic)

   Y += 25

   mchkDisplayRefinedSearch = New CheckBoxX
   With mchkDisplayRefinedSearch
    .Left = X
    .Top = Y
    .Width = 300
    .Height = 20
    .Text = "Display Refined Search"
   End With
   mpnlOptions.Controls.Add(mchkDisplayRefinedSearch)

   ' Date label and combo
   Y += 35

   Dim lbl As New Label
   lbl.Left = X
   lbl.Top = Y
   lbl.AutoSize = True
   lbl.Text = "Date Format:"
   lbl.BackColor = Color.Transparent
   mpnlOptions.Controls.Add(lbl)

   Y += 17

   ' Each entry is a .NET custom date pattern, and the chosen text is stored as-is in
   ' gDB.DateFormat. DropDownList limits the choice to these entries.
   mcboDateFormat = New ComboBoxEx
   With mcboDateFormat
    .Left = X
    .Top = Y
    .Width = 150
    .Height = 20
    .DrawMode = DrawMode.OwnerDrawFixed
    .DropDownStyle = ComboBoxStyle.DropDownList
    .Items.Add("M/d/yy")
    .Items.Add("M/d/yyyy")
    .Items.Add("M/dd/yy")
    .Items.Add("M/dd/yyyy")
    .Items.Add("MM/d/yy")
    .Items.Add("MM/d/yyyy")
    .Items.Add("MM/dd/yy")
    .Items.Add("MM/dd/yyyy")
    .Items.Add("MMM d yy")
    .Items.Add("MMM d yyyy")
    .Items.Add("MMM dd yy")
    .Items.Add("MMM dd yyyy")
    .Items.Add("MMMM dd yyyy")
    .Items.Add("MMMM d yyyy")
    .Items.Add("MMMM dd yy")
    .Items.Add("MMMM dd yyyy")
    .Items.Add("d/M/yy")
    .Items.Add("d/M/yyyy")
    .Items.Add("dd/MM/yy")
    .Items.Add("dd/MM/yyyy")
    .Items.Add("d MMM yy")
    .Items.Add("d MMM yyyy")
    .Items.Add("dd MMM yy")
    .Items.Add("dd MMM yyyy")
    .Items.Add("d MMMM yy")
    .Items.Add("d MMMM yyyy")
    .Items.Add("dd MMMM yy")
    .Items.Add("dd MMMM yyyy")
   End With
   mpnlOptions.Controls.Add(mcboDateFormat)

   ' Single Record Options
   Y += 35
   ' From here, X restarts at 10 as the vertical offset inside a group panel. Left (24) is the
   ' horizontal offset within the group.
   X = 10
   Dim Left As Integer = 24

   Dim GP As New GroupPanel
   With GP
    .BackColor = Color.Transparent
    .CanvasColor = Color.Transparent
    .ColorSchemeStyle = 4
    .DrawTitleBox = False
    .Location = New Point(42, Y)
    .Size = New Size(392, 125)
    With .Style
     .BackColor = Color.Transparent
     .BackColor2 = Color.Transparent
     .BackColorGradientAngle = 90
     .BorderBottom = eStyleBorderType.Solid
     .BorderBottomWidth = 1
     .BorderColorSchemePart = eColorSchemePart.PanelBorder
     .BorderLeft = eStyleBorderType.Solid
     .BorderLeftWidth = 1
     .BorderRight = eStyleBorderType.Solid
     .BorderRightWidth = 1
     .BorderTop = eStyleBorderType.Solid
     .BorderTopWidth = 1
     .CornerDiameter = 4
     .CornerType = eCornerType.Rounded
     .TextColorSchemePart = eColorSchemePart.PanelText
     .TextLineAlignment = eStyleTextAlignment.Near
    End With
    .Text = "Single Record Panel"
   End With

   chkDisplaySingleRecordPanel = New CheckBoxX
   With chkDisplaySingleRecordPanel
    .Left = Left
    .Top = X
    .Width = 200
    .Height = 20
    .Text = "Display Single Record Panel"
   End With
   GP.Controls.Add(chkDisplaySingleRecordPanel)

   X += 30

   lbl = New Label
   lbl.Left = Left
   lbl.Top = X
   lbl.AutoSize = True
   lbl.Text = "Maximum Display Lines for Fields:"
   lbl.BackColor = Color.Transparent
   GP.Controls.Add(lbl)

   mtxtMaxDispLines = New TextBoxX
   With mtxtMaxDispLines
    ' Placed 178 pixels right of the label start and 3 pixels higher so the box lines up with the
    ' label text.
    .Left = Left + 178
    .Top = X - 3
    .Width = 20
    .Height = 20
    .Border.Class = "TextBoxBorder"
   End With
   GP.Controls.Add(mtxtMaxDispLines)

   X += 30

   lblDisplayFont = New Label
   With lblDisplayFont
    .Left = Left
    .Top = X
    .AutoSize = True
    .Text = "Set Display Font for Fields"
    .BackColor = Color.Transparent
    .Font = New Font(.Font, FontStyle.Underline)
    .ForeColor = Color.Blue
   End With
   GP.Controls.Add(lblDisplayFont)
   ' The underlined blue label acts as a link that opens the font dialog.
   AddHandler lblDisplayFont.Click, AddressOf lblDisplayFont_Click

   mpnlOptions.Controls.Add(GP)

   ' Places the second group below the first with a 35-pixel gap, for example 187 + 125 + 35 =
   ' 347.
   Y = Y + GP.Height + 35
   X = 10

   GP = New GroupPanel
   With GP
    .BackColor = Color.Transparent
    .CanvasColor = Color.Transparent
    .ColorSchemeStyle = 4
    .DrawTitleBox = False
    .Location = New Point(42, Y)
    .Size = New Size(392, 125)
    With .Style
     .BackColor = Color.Transparent
     .BackColor2 = Color.Transparent
     .BackColorGradientAngle = 90
     .BorderBottom = eStyleBorderType.Solid
     .BorderBottomWidth = 1
     .BorderColorSchemePart = eColorSchemePart.PanelBorder
     .BorderLeft = eStyleBorderType.Solid
     .BorderLeftWidth = 1
     .BorderRight = eStyleBorderType.Solid
     .BorderRightWidth = 1
     .BorderTop = eStyleBorderType.Solid
     .BorderTopWidth = 1
     .CornerDiameter = 4
     .CornerType = eCornerType.Rounded
     .TextColorSchemePart = eColorSchemePart.PanelText
     .TextLineAlignment = eStyleTextAlignment.Near
    End With
    .Text = "Tabular Display Options"
   End With

   chkAutoSizeCellHeight = New CheckBoxX
   With chkAutoSizeCellHeight
    .Left = Left
    .Top = X
    .Width = 200
    .Height = 20
    .Text = "Auto-Size Row Height"
   End With
   ' Attached before mGetSettings sets Checked, so loading a true value already disables the row
   ' height entry.
   AddHandler chkAutoSizeCellHeight.CheckedChanged, AddressOf chkAutoSizeCellHeight_CheckedChanged
   GP.Controls.Add(chkAutoSizeCellHeight)

   X += 26

   chkAutoSizeHeaderHeight = New CheckBoxX
   With chkAutoSizeHeaderHeight
    .Left = Left
    .Top = X
    .Width = 200
    .Height = 20
    .Text = "Auto-Size Header Height"
   End With
   GP.Controls.Add(chkAutoSizeHeaderHeight)

   X += 30

   mlblRowHeight = New Label
   With mlblRowHeight
    .Left = Left
    .Top = X
    .AutoSize = True
    .Text = "Row Height (pixels):"
    .BackColor = Color.Transparent
   End With
   GP.Controls.Add(mlblRowHeight)

   mtxtRowHeight = New TextBoxX
   With mtxtRowHeight
    .Left = Left + 105
    .Top = X - 3
    .Width = 20
    .Height = 20
    .Border.Class = "TextBoxBorder"
   End With
   GP.Controls.Add(mtxtRowHeight)

   X += 30

   mpnlOptions.Controls.Add(GP)

   Y += GP.Height
   ' Sizes the parent to the bottom of the second group plus a 100-pixel margin. Traced from Y =
   ' 50: 100, 135, 152, 187, 347, then 472, which gives a height of 572.
   mpnlParent.Height = Y + 100

   mOptionsButton.Visible = True
  Catch ex As Exception
   HandleError(True, ex, "", "DBMS_OptionsClass.New")
  End Try
 End Sub

 ''' <summary>
 ''' Copies each gDB setting into its control. The font is only cached here, because it has no
 ''' control of its own.
 ''' </summary>
 Private Sub mGetSettings()
  With gDB
   mchkPromptToAdd.Checked = .PromptForAdd
   mchkViewAutomatic.Checked = .AutoView
   mFieldFontName = .FieldFontName
   mFieldFontSize = .FieldFontSize
   mtxtRowHeight.Text = .TabularRowHeight.ToString
   chkAutoSizeHeaderHeight.Checked = .AutoSizeHeaderHeight
   chkAutoSizeCellHeight.Checked = .AutoSizeRowHeight
   chkDisplaySingleRecordPanel.Checked = .DisplaySingleRecordPanel
   mchkDisplayRefinedSearch.Checked = .DisplayRefinedSearch

   ' Every item is compared, so if gDB.DateFormat matches more than one entry, the last match
   ' stays selected. When nothing matches, the combo keeps no selection.
   For I As Integer = 0 To mcboDateFormat.Items.Count - 1
    If mcboDateFormat.Items(I) = .DateFormat Then
     mcboDateFormat.SelectedIndex = I
    End If
   Next

   mtxtMaxDispLines.Text = .MaxDisplayLines.ToString
  End With
  mOptionsButton.Visible = True
 End Sub

 ''' <summary>
 ''' Writes the control values back to gDB. bFontChanged and bTabChanged collect whether views must
 ''' refresh, so the grids are updated in one pass at the end.
 ''' </summary>
 Private Sub mSetSettings()
  Dim bFontChanged As Boolean = False
  Dim bTabChanged As Boolean = False

  With gDB
   .PromptForAdd = mchkPromptToAdd.Checked
   .AutoView = mchkViewAutomatic.Checked
   ' These comparisons are against the values cached at load, not against the controls, because
   ' the font dialog has already written the new font into gDB.
   If .FieldFontName <> mFieldFontName Then bFontChanged = True
   If .FieldFontSize <> mFieldFontSize Then bFontChanged = True
  End With

  ' Set fonts
  If bFontChanged Then
   ' The new font is built from gDB and given only to panels that currently exist.
   Dim tFont As New System.Drawing.Font(gDB.FieldFontName, gDB.FieldFontSize)
   If SearchPanelObj IsNot Nothing Then SearchPanelObj.Font = tFont
   If SingleRecordObj IsNot Nothing Then SingleRecordObj.Font = tFont
  End If

  ' Changing the refined-search option makes the search panel rebuild its controls, not just
  ' toggle a flag.
  If gDB.DisplayRefinedSearch <> mchkDisplayRefinedSearch.Checked Then
   gDB.DisplayRefinedSearch = mchkDisplayRefinedSearch.Checked
   If SearchPanelObj IsNot Nothing Then
    SearchPanelObj.DisplayRefinedSearch = gDB.DisplayRefinedSearch
    SearchPanelObj.RecreateControls()
   End If
  End If

  ' Cells & Headers
  If gDB.DateFormat <> mcboDateFormat.Items(mcboDateFormat.SelectedIndex) Then
   gDB.DateFormat = mcboDateFormat.Items(mcboDateFormat.SelectedIndex)
   If SingleRecordObj IsNot Nothing Then SingleRecordObj.DateFormat = gDB.DateFormat
   bTabChanged = True
  End If

  ' Val reads the leading number and returns 0 for non-numeric text, so bad input and anything
  ' under 12 pixels are ignored. Int truncates, so "18.7" is stored as 18.
  If Val(mtxtRowHeight.Text) <> gDB.TabularRowHeight AndAlso Val(mtxtRowHeight.Text) >= 12 Then
   gDB.TabularRowHeight = Int(Val(mtxtRowHeight.Text))
   bTabChanged = True
  End If

  If gDB.AutoSizeHeaderHeight <> chkAutoSizeHeaderHeight.Checked Then
   gDB.AutoSizeHeaderHeight = chkAutoSizeHeaderHeight.Checked
   bTabChanged = True
  End If

  If gDB.AutoSizeRowHeight <> chkAutoSizeCellHeight.Checked Then
   gDB.AutoSizeRowHeight = chkAutoSizeCellHeight.Checked
   bTabChanged = True
  End If

  ' SingleView
  If gDB.DisplaySingleRecordPanel <> chkDisplaySingleRecordPanel.Checked Then
   gDB.DisplaySingleRecordPanel = chkDisplaySingleRecordPanel.Checked

   frmMain.tbSingleView.Visible = gDB.DisplaySingleRecordPanel
   If gDB.DisplaySingleRecordPanel = False AndAlso frmMain.TabControl1.SelectedTab Is frmMain.tbSingleView Then
    frmMain.TabControl1.SelectedTab = frmMain.tbSearch
   End If
  End If

  ' IsNumeric guards the CInt conversion. CInt rounds half to even, so "2.5" becomes 2 and "3.5"
  ' becomes 4. The single-record panel is resized to the new line limit.
  If IsNumeric(mtxtMaxDispLines.Text) AndAlso gDB.MaxDisplayLines <> CInt(mtxtMaxDispLines.Text) Then
   gDB.MaxDisplayLines = CInt(mtxtMaxDispLines.Text)
   If SingleRecordObj IsNot Nothing Then SingleRecordObj.Resize()
  End If

  ' Each tab in tcData carries its DataGridClass in Tag. All four tabular settings are pushed to
  ' every grid, even if only one of them changed.
  If bTabChanged Then
   For Each T As DevComponents.DotNetBar.TabItem In frmMain.tcData.Tabs
    Dim D As DataGridClass = T.Tag
    D.DateFormat = gDB.DateFormat
    D.AutoSizeCells = gDB.AutoSizeRowHeight
    D.AutoSizeHeaders = gDB.AutoSizeHeaderHeight
    D.RowHeight = gDB.TabularRowHeight
   Next
  End If
 End Sub

 ''' <summary>
 ''' Opens the font dialog seeded with the current gDB font, with styles turned off. On OK the name
 ''' and size go straight into gDB, and Val parses the size text. Views pick up the new font only
 ''' when SetSettings runs.
 ''' </summary>
 Private Sub lblDisplayFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
  Dim FSF As New FontSelectionForm

  FSF.lblFont.Text = gDB.FieldFontName
  FSF.lblSize.Text = gDB.FieldFontSize.ToString
  FSF.StylesEnabled = False

  If FSF.ShowDialog = Windows.Forms.DialogResult.OK Then
   gDB.FieldFontName = FSF.lblFont.Text
   gDB.FieldFontSize = Val(FSF.lblSize.Text)
  End If
 End Sub

 ''' <summary>
 ''' With automatic row height on, a fixed row height has no use, so its label and text box are
 ''' disabled. mSetSettings still reads the box either way.
 ''' </summary>
 Private Sub chkAutoSizeCellHeight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
  If chkAutoSizeCellHeight.Checked Then
   mlblRowHeight.Enabled = False
   mtxtRowHeight.Enabled = False
  Else
   mlblRowHeight.Enabled = True
   mtxtRowHeight.Enabled = True
  End If
 End Sub
End Class
