' Produces a quick printed or previewed report from a DataView: the user picks which columns to
' show, how wide they are, and the filter, sort, font, header and footer, and these settings can
' be saved to and reloaded from an INI-style .fqr file. Setting DataView builds a fresh
' QuickReportDocument for that view's table, so it must be set before QuickReport, OpenReport or
' GetFilter, which all read mReport and mDataTable. QuickReport fills the form's field lists
' through ResetReportForm. On OK, RunReportFromForm copies the form into the document, builds the
' rows to print in GetReportData, and hands them to RunCurReport. During printing, the
' PrintDocument machinery calls OnBeginPrint once and then OnPrintPage for each page, and the
' record position is carried from page to page. OpenReport and SaveQuickReport read and write the
' same keys under the "ReportStats" section.
Imports System.Text
Imports System.IO
Imports System.Drawing.Printing
Imports PictureDBLibrary

''' <summary>
''' Holds one report definition (mReport) for the table behind mDataView, and one report form that
''' is created once and then reused.
''' </summary>
Public Class DBMS_ReportClass
	Private mDataTable As DataTable
	Private mReport As QuickReportDocument
	''' <summary>
	''' The view handed in through DataView, whose table and row filter seed the report.
	''' </summary>
	Private mDataView As DataView
	''' <summary>
	''' Created on the first QuickReport call and reused on later calls, so the list contents are
	''' rebuilt each time by ResetReportForm.
	''' </summary>
	Private mReportForm As DBMS_ImportExportForm
	Private mNameWidth As Integer
	''' <summary>
	''' The rows that are actually printed: either mDataView itself or a new filtered view over
	''' mDataTable, built in GetReportData; Nothing when the filter was rejected.
	''' </summary>
	Private mReportDataView As DataView
	Private mPrintDialog As PrintDialog
	Private mSetupDialog As PageSetupDialog
	''' <summary>
	''' The print, page-setup and preview dialogs are each created on first use and then reused.
	''' </summary>
	Private mPrintPreview As PrintPreviewDialog

	Public Sub New(ByVal SearchObj As DBMS_SavedQueryClass)

	End Sub

	''' <summary>
	''' Draws the rows as a grid of columns, page by page. mRecordIndex keeps the position between
	''' OnPrintPage calls, and OnBeginPrint resets it, so the same document can be previewed and
	''' then printed.
	''' </summary>
	Public Class QuickReportDocument
		Inherits PrintDocument

		Public DatabaseFile As String
		Public TableName As String
		Public SortBy As String
		Public FileName As String

		''' <summary>
		''' ANSI user-name call: the caller passes a buffer and its size in nSize, and the name is
		''' written into that buffer.
		''' </summary>
		Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

		Private mFont As Font
		Private mUserName As String = ""
		Private mRecordIndex As Integer
		''' <summary>
		''' Average character width for mFont on the print device, measured once per print job; 0
		''' means not yet measured.
		''' </summary>
		Private mPixelsPerChar As Integer
		Private mPageNumber As Integer
		''' <summary>
		''' Column width in device units for each entry in mFields; -1 means it will be worked out
		''' from ColumnWidth on the next page drawn.
		''' </summary>
		Private mTabs() As Integer
		''' <summary>
		''' Starts as an empty array, so Length is 0 and loops over the fields do nothing until
		''' fields are set.
		''' </summary>
		Private mFields() As Field_Info = New Field_Info() {}

		Private mFilter As String
		Private mFooter As String
		Private mHeader As String
		Private mDataView As DataView

		Public Property DataView() As DataView
			Get
				Return mDataView
			End Get
			Set(ByVal Value As DataView)
				mDataView = Value
			End Set
		End Property

		Public Property Filter() As String
			Get
				Return mFilter
			End Get
			Set(ByVal Value As String)
				mFilter = Value
			End Set
		End Property
		''' <summary>
		''' Replacing the font keeps the current size when the name changes, and keeps the family
		''' when the size changes, so mFont must already exist (the constructor creates it).
		''' </summary>
		Public Property FontName() As String
			Get
				Return mFont.Name
			End Get
			Set(ByVal Value As String)
				mFont = New Font(Value, mFont.Size)
			End Set
		End Property

		Public Property FontSize() As Single
			Get
				Return mFont.Size
			End Get
			Set(ByVal Value As Single)
				mFont = New Font(mFont.FontFamily, Value)
			End Set
		End Property

		Public Property Footer() As String
			Get
				Return mFooter
			End Get
			Set(ByVal Value As String)
				mFooter = Value
			End Set
		End Property

		Public Property Header() As String
			Get
				Return mHeader
			End Get
			Set(ByVal Value As String)
				mHeader = Value
			End Set
		End Property

		Public Property Landscape() As Boolean
			Get
				Return Me.DefaultPageSettings.Landscape
			End Get
			Set(ByVal Value As Boolean)
				Me.DefaultPageSettings.Landscape = Value
			End Set
		End Property

		''' <summary>
		''' Page margins are stored in hundredths of an inch; these properties work in inches, so
		''' setting 0.5 stores 50 and reading it back gives 50 / 100 = 0.5.
		''' </summary>
		Public Property Margin_Top() As Single
			Get
				Return Me.DefaultPageSettings.Margins.Top / 100.0#
			End Get
			Set(ByVal Value As Single)
				Me.DefaultPageSettings.Margins.Top = Value * 100.0F
			End Set
		End Property
		Public Property Margin_Left() As Single
			Get
				Return Me.DefaultPageSettings.Margins.Left / 100.0#
			End Get
			Set(ByVal Value As Single)
				Me.DefaultPageSettings.Margins.Left = Value * 100.0F
			End Set
		End Property

		Public Property Margin_Right() As Single
			Get
				Return Me.DefaultPageSettings.Margins.Right / 100.0#
			End Get
			Set(ByVal Value As Single)
				Me.DefaultPageSettings.Margins.Right = Value * 100.0F
			End Set
		End Property

		Public Property Margin_Bottom() As Single
			Get
				Return Me.DefaultPageSettings.Margins.Bottom / 100.0#
			End Get
			Set(ByVal Value As Single)
				Me.DefaultPageSettings.Margins.Bottom = Value * 100.0F
			End Set
		End Property

		Public Property PrinterName() As String
			Get
				Return Me.PrinterSettings.PrinterName
			End Get
			Set(ByVal Value As String)
				Dim PName As Object

				' A name is applied only when it exactly matches an installed printer, so an empty
				' or unknown name leaves the current printer in place.
				For Each PName In PrinterSettings.InstalledPrinters
					If CStr(PName) = Value Then
						Me.PrinterSettings.PrinterName = Value
						Exit For
					End If
				Next
			End Set
		End Property

		Public Property Fields() As Field_Info()
			Get
				Return mFields
			End Get
			Set(ByVal Value As Field_Info())
				mFields = Value
			End Set
		End Property

		''' <summary>
		''' Default settings: Arial 10, no header, landscape, and a footer such as "- 3 -" on page
		''' 3.
		''' </summary>
		Public Sub New()
			mFont = New Font("Arial", 10)
			Header = ""
			Footer = "- [PageNumber] -"
			DatabaseFile = ""
			TableName = ""
			Filter = ""
			SortBy = ""
			Landscape = True
			FileName = ""
		End Sub

		Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)

			MyBase.OnBeginPrint(e)

			' With no fields, this makes an empty array, and the loop below does nothing.
			ReDim mTabs(mFields.Length - 1)

			'Initialize Variables
			Try
				Dim I As Integer
				For I = 0 To mFields.Length - 1
					mTabs(I) = -1
				Next I

				' Clearing these lets a second run of the same document, such as printing after a
				' preview, start again at record 0 and page 1 and remeasure the font.
				mPixelsPerChar = 0
				mRecordIndex = 0
				mPageNumber = 0
			Catch ex As Exception
				HandleError(True, ex, , "QuickReportDocument.OnBeginPrint")
			End Try
		End Sub

		Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
			MyBase.OnPrintPage(e)
			Dim g As Graphics = e.Graphics

			Dim x As Single = e.MarginBounds.Left
			Dim y As Single = e.MarginBounds.Top
			Dim LineHeight As Single = mFont.GetHeight(g)
			Dim I, J, NumPrintedLines As Integer
			Dim LinesPageCanHold As Integer
			Dim Value As String

			Dim SF As New StringFormat
			Dim L_Align As New StringFormat

			Try
				L_Align.Alignment = StringAlignment.Center
				L_Align.Trimming = StringTrimming.Character
				SF.Trimming = StringTrimming.Character

				Dim StampStr, HeaderStr As String

				'Determine Pixels per character
				SF.Alignment = StringAlignment.Near
				StampStr = ""
				HeaderStr = ""

				' The 52 letters are measured together and their width averaged: for example, a
				' measured width of 364 gives 7 units per character.
				If mPixelsPerChar = 0 Then
					Dim TestSize As SizeF = g.MeasureString("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", mFont, _
																					e.MarginBounds.Width)
					mPixelsPerChar = CInt(TestSize.Width / 52)
				End If

				' The page number is raised before the footer is expanded below, so [PageNumber]
				' shows the page now being drawn.
				mPageNumber += 1

				'Determine Number of lines that Page can Hold
				LinesPageCanHold = CInt(e.MarginBounds.Height / LineHeight)

				' Counts lines used on this page in LineHeight units; the page capacity, for
				' example a 750-unit margin height with 16-unit lines, is CInt(46.875) = 47.
				NumPrintedLines = 0

				Dim ThisRec As RectangleF

				' The header appears only on the first page, centered in a box two lines tall, and
				' uses up two line slots.
				If mHeader <> "" And mPageNumber = 1 Then
					'Use SF that we have already defined
					HeaderStr = GetHeaderFooterString(mHeader)
					ThisRec.X = x
					ThisRec.Y = y
					ThisRec.Width = e.MarginBounds.Width
					ThisRec.Height = LineHeight * 2
					g.DrawString(HeaderStr, mFont, Brushes.Black, ThisRec, L_Align)
					NumPrintedLines = NumPrintedLines + 2
				End If

				SF.Alignment = StringAlignment.Near
				' The footer is drawn on every page at the last line inside the margin, so two
				' line slots are held back for it.
				If mFooter <> "" Then
					StampStr = GetHeaderFooterString(mFooter)
					'Leave two lines available for the stamp
					LinesPageCanHold = LinesPageCanHold - 2
				End If

				'Set up rectangle
				ThisRec.X = x
				' Column captions start below the header (if there is one); the captions use
				' DisplayName and the rows use Name.
				ThisRec.Y = y + (LineHeight * NumPrintedLines)
				ThisRec.Width = 80
				ThisRec.Height = LineHeight

				Dim ThisValue As String


				' Columns are laid out left to right: a 20-character field at 7 units per
				' character gets 20 * 7 + 2 = 142. Because mTabs stays set for the rest of the
				' job, every page uses the same column positions.
				For I = 0 To mFields.Length - 1
					'Set field widths - they may be changed in the object afterwards
					If mTabs(I) = -1 Then mTabs(I) = (mFields(I).ColumnWidth * mPixelsPerChar) + 2

					' Once a column starts at or past the right margin, it and all the columns
					' after it are dropped, and a column that only overhangs the margin is cut to
					' fit.
					ThisRec.Width = mTabs(I)
					'Check if we've run out of room
					If ThisRec.X >= e.MarginBounds.Right Then Exit For

					'Check width
					If ThisRec.X + ThisRec.Width > e.MarginBounds.Right Then
						ThisRec.Width = e.MarginBounds.Right - ThisRec.X
					End If


					g.DrawString(mFields(I).DisplayName, mFont, Brushes.Black, ThisRec, SF)

					ThisRec.X = ThisRec.X + mTabs(I)
				Next I

				' The caption row takes two line slots, one for the captions and one as a gap
				' before the data.
				NumPrintedLines = NumPrintedLines + 2

				'Draw Text
				Do While NumPrintedLines < LinesPageCanHold And mRecordIndex < mDataView.Count
					'Set up rectangle
					ThisRec.X = x
					' Rows are printed until the page is full or the view runs out; mRecordIndex
					' is not reset here, so the next page carries on where this one stopped.
					ThisRec.Y = y + (LineHeight * NumPrintedLines)

					For J = 0 To mFields.Length - 1
						ThisRec.Width = mTabs(J)
						'Check if we've run out of room
						If ThisRec.X >= e.MarginBounds.Right Then Exit For

						'Check width
						If ThisRec.X + ThisRec.Width > e.MarginBounds.Right Then
							ThisRec.Width = e.MarginBounds.Right - ThisRec.X
						End If

						ThisValue = ""
						' DBNull values print as blank cells; other values are turned into text
						' implicitly before drawing.
						If mDataView.Item(mRecordIndex).Item(mFields(J).Name) IsNot System.DBNull.Value Then ThisValue = mDataView.Item(mRecordIndex).Item(mFields(J).Name)
						If ThisValue <> "" Then g.DrawString(ThisValue, mFont, Brushes.Black, ThisRec, SF)
						ThisRec.X = ThisRec.X + mTabs(J)
					Next J
					'Up our Index
					NumPrintedLines = NumPrintedLines + 1
					mRecordIndex += 1
				Loop

				' StampStr is empty when there is no footer, so no footer line is drawn.
				If StampStr <> "" Then
					SF.Alignment = StringAlignment.Center
					ThisRec.X = x
					ThisRec.Y = e.MarginBounds.Bottom - LineHeight
					ThisRec.Width = e.MarginBounds.Width
					ThisRec.Height = LineHeight
					g.DrawString(StampStr, mFont, Brushes.Black, ThisRec, SF)
				End If

				' Telling the printing machinery whether to call OnPrintPage again depends only on
				' whether any rows are left.
				If mRecordIndex < mDataView.Count Then
					e.HasMorePages = True
				Else
					e.HasMorePages = False
				End If

			Catch ex As Exception
				' Any error ends the job, so OnPrintPage is not called again.
				e.HasMorePages = False
				HandleError(True, ex, , "QuickReportDocument.OnPrintPage")
			End Try
		End Sub

		''' <summary>
		''' Copies plain characters as they are and replaces each bracketed code through
		''' GetOutputForThisCode: "Page [PageNumber] [x]" on page 2 gives "Page 2 [x]", because
		''' unknown codes are kept unchanged.
		''' </summary>
		Private Function GetHeaderFooterString(ByVal CodedString As String) As String

			Dim ThisChar As String
			Dim TmpCodeStr As String
			Dim TmpChar As String
			Dim TmpStr As String = ""

			If CodedString = "" Then Return ""

			Try

				Dim I As Integer

				I = 0
				Do While I <= CodedString.Length - 1
					ThisChar = CodedString.Substring(I, 1)
					' Reads up to the matching "]" and keeps the brackets, because
					' GetOutputForThisCode compares whole tokens such as "[date]".
					If ThisChar = "[" Then
						TmpCodeStr = "["

						Do
							I += 1
							If I > CodedString.Length - 1 Then Exit Do
							TmpChar = CodedString.Substring(I, 1)
							TmpCodeStr += TmpChar
						Loop Until TmpChar = "]"

						If I <= CodedString.Length - 1 Then
							TmpCodeStr = GetOutputForThisCode(TmpCodeStr)
							I += 1
						End If
						TmpStr += TmpCodeStr
					Else
						TmpStr += ThisChar
						I += 1
					End If
				Loop

				Return TmpStr
			Catch ex As Exception
				HandleError(True, ex, , "QuickReportDocument.CreateStampString")
				Return ""
			End Try

		End Function

		Private Function GetOutputForThisCode(ByVal ThisStr As String) As String

			Dim TmpStr As String = LCase(ThisStr)

			' The comparison is on the lower-cased token, so "[PageNumber]" and "[pagenumber]"
			' both match.
			Select Case TmpStr
				Case "[date]"
					Return Format(Today.Date, gDB.DateFormat)
				Case "[time]"
					Return Now.ToShortTimeString
				Case "[flusername]"
					Return gVars.UserName
				Case "[winusername]"
					Return GetCurUserName()
				Case "[pagenumber]"
					Return mPageNumber.ToString
				Case "[filter]"
					Return mFilter
			End Select

			' Unrecognised codes come back with their original case and brackets.
			Return ThisStr

		End Function

		''' <summary>
		''' The name is fetched once and then cached in mUserName.
		''' </summary>
		Private Function GetCurUserName() As String
			If mUserName = "" Then
				Dim lBuffer As String
				Dim lSize As Integer
				' The zero-filled 100-character buffer means the name ends at the first null; if
				' the call writes nothing, the result is "" and the lookup is tried again on the
				' next call.
				lBuffer = New String(ChrW(0), 100)
				lSize = 100
				GetUserName(lBuffer, lSize)

				mUserName = lBuffer.Substring(0, lBuffer.IndexOf(ChrW(0)))
			End If

			Return mUserName

		End Function
	End Class

	''' <summary>
	''' One report column: Name is the DataTable column, DisplayName is the caption text, and
	''' ColumnWidth is the width in characters.
	''' </summary>
	Public Class Field_Info
		Public Name As String
		Public DisplayName As String
		Public ColumnWidth As Integer

		Public Sub New()

		End Sub

		''' <summary>
		''' List boxes show this text for each item, so the field lists on the forms display the
		''' column name.
		''' </summary>
		Public Overrides Function ToString() As String
			Return Name
		End Function
	End Class

	Public Property DataView() As DataView
		Get
			Return mDataView
		End Get
		Set(ByVal Value As DataView)
			Try
				'Check to see if it is the same table - and exit if it is
				If mDataView Is Value Then Exit Try

				' Passing the view already held returns early and keeps the current report
				' settings; a different view rebuilds the report from scratch, which drops its
				' field list.
				mDataView = Value

				' Setting Nothing stores Nothing but keeps the previous report and table.
				If mDataView IsNot Nothing Then
					mReport = New QuickReportDocument
					mDataTable = mDataView.Table

					mReport.TableName = mDataTable.TableName
					mReport.SortBy = mDataView.Sort
					' The header starts as the table name, plus " Where " and the view's filter
					' when there is one, for example "Orders Where Qty > 5".
					mReport.Header = mDataTable.TableName
					mReport.Filter = mDataView.RowFilter
					If mReport.Filter <> "" Then
						mReport.Header = mReport.Header & " Where " & mReport.Filter
					End If
					' The database path comes from the table's "TableInfo" extended property;
					' OpenReport later checks report files against this path.
					mReport.DatabaseFile = CType(mDataTable.ExtendedProperties.Item("TableInfo"), DBMS_DataClass.DATA_TABLE_INFO).DataFile
				End If
			Catch ex As Exception
				HandleError(True, ex, , "DBMS_ReportClass.DataView")
			End Try
		End Set
	End Property

	Public Sub QuickReport()
		' Does nothing unless a search panel exists.
		If SearchPanelObj Is Nothing Then Exit Sub

		Try
			If mReportForm Is Nothing Then
				mReportForm = New DBMS_ImportExportForm
				mReportForm.ReportObject = Me
				mReportForm.Tag = "Report"
				mReportForm.Text = "Quick Report"
				Dim ThisStr As String = "Open a report, or make your settings below, to run a quick report of your data. "
				ThisStr += "Drag fields into the Selected Fields list, in the order you wish them to appear in the report."
				mReportForm.lblHeader.Text = ThisStr
			End If

			'Set up the report form with the proper settings
			ResetReportForm()

			' OK always prints (with no preview); cancelling leaves the form's selections in
			' mReportForm for the next call.
			If mReportForm.ShowDialog(frmMain) = DialogResult.OK Then
				RunReportFromForm(False)
			End If

			Exit Sub
		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.QuickReport")
			Exit Sub
		End Try

	End Sub

	''' <summary>
	''' Rebuilds both lists: every column goes into lstALL with a default width of 20 characters for
	''' text or 15 otherwise, then each report field is moved to lstSelected. The report's own
	''' Field_Info objects sit in lstSelected, so width edits change them directly.
	''' </summary>
	Private Sub ResetReportForm()
		'Get the FieldInfo from the tables
		mReportForm.lstALL.Items.Clear()
		mReportForm.lstSelected.Items.Clear()

		Try
			Dim ThisFldInfo As DBMS_DataClass.DATA_FIELD_INFO
			Dim Q_FldInfo As Field_Info
			Dim C As DataColumn

			For Each C In mDataTable.Columns
				ThisFldInfo = CType(C.ExtendedProperties.Item("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
				Q_FldInfo = New Field_Info
				Q_FldInfo.Name = ThisFldInfo.Name
				Q_FldInfo.DisplayName = ThisFldInfo.DisplayName
				If ThisFldInfo.GenericDataType = DBMS_DataClass.GEN_DATA_TYPE.DT_TEXT Then
					Q_FldInfo.ColumnWidth = 20
				Else
					Q_FldInfo.ColumnWidth = 15
				End If
				mReportForm.lstALL.Items.Add(Q_FldInfo)
			Next

			'Add the Items in the report to the form
			Dim QF As Field_Info
			For Each QF In mReport.Fields
				mReportForm.lstSelected.Items.Add(QF)
				Dim Item As Field_Info
				For Each Item In mReportForm.lstALL.Items
					If Item.Name = QF.Name Then
						mReportForm.lstALL.Items.Remove(Item)
						' Leaving the loop straight after Remove stops the loop from reading the
						' changed list again.
						Exit For
					End If
				Next
			Next

			mReportForm.CheckButtons()

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.ResetReportForm")
		End Try
	End Sub

	Public Sub GetFilter()

		Dim query_form As New DBMS_ListForm
		Dim SqlStr, Str, WhereStr As String
		Dim SortStr As String
		Dim ThisFldInfo As DBMS_DataClass.DATA_FIELD_INFO


		Try
			'Set up the form
			query_form.Text = "Query for Report"
			query_form.lblHeader.Text = "Select the query you wish to use for this report:"
			' "New Query" is always the first entry, ahead of the saved query names.
			Dim names() As String = SearchPanelObj.SavedSearchObject.GetSavedQueryNames()

			query_form.ListBox1.Items.Add("New Query")
			For Each Str In names
				query_form.ListBox1.Items.Add(Str)
			Next

			If query_form.ShowDialog(frmMain) = DialogResult.OK Then
				'Get the Query Name
				Str = query_form.ListBox1.SelectedItem.ToString

				'Get filter for New Query
				If Str = "New Query" Then
					Dim FormulaForm As New DBMS_FilterForm
					' The formula editor opens with the current filter and lists the table's field
					' info; OK replaces only the filter, and the sort stays as it was.
					FormulaForm.txtFormula.Text = mReport.Filter

					FormulaForm.lstFields.Items.Clear()
					Dim C As DataColumn
					For Each C In mDataTable.Columns
						ThisFldInfo = CType(C.ExtendedProperties.Item("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)
						FormulaForm.lstFields.Items.Add(ThisFldInfo)
					Next

					If FormulaForm.ShowDialog(frmMain) = DialogResult.OK Then
						mReport.Filter = FormulaForm.txtFormula.Text
						Exit Sub
					Else
						Exit Sub
					End If
				End If

				'Get Filter and SortBy from existing query
				'Get the SQL for this SavedQuery out of the database
				SqlStr = SearchPanelObj.SavedSearchObject.GetSQLForThisQueryName(Str)

				WhereStr = ""
				SortStr = ""
				' When the SQL has no "Where", the filter is left alone, but SortBy is still set
				' to the empty SortStr, which clears the sort.
				If GetWhereClauseAndSortFromSQL(SqlStr, WhereStr, SortStr) Then
					mReport.Filter = WhereStr
					'Add Brackets if needed
					If SortStr <> "" Then
						SortStr = "[" & SortStr & "]"
					End If
				End If
				mReport.SortBy = SortStr
			End If

			Exit Sub
		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.GetFilter")
		End Try

	End Sub

	''' <summary>
	''' Splits saved SQL into a filter and a sort. For "SELECT * FROM T Where A=1 Order By [Name]",
	''' "Where" is found at position 17, and 17 + 5 = 22, used as a zero-based index, skips the word
	''' and the space after it. "Order By" is found at 27, giving Substring(22, 4) = "A=1 " and a
	''' trimmed filter of "A=1". It returns True only when a Where is found.
	''' </summary>
	Public Function GetWhereClauseAndSortFromSQL(ByVal SqlStr As String, ByRef WhereClause As String, ByRef SortBy As String) As Boolean
		Try
			DebugOutput("in GetWhereClauseAndSortFromSQL")

			WhereClause = ""
			SortBy = ""

			' Empty SQL, or SQL with no "Where", falls through to Exit_Proc and returns False,
			' with both outputs set to "".
			If SqlStr = "" Then GoTo Exit_Proc

			'Take Out the StartingWhereClause - it will always be WHERE
			Dim SubStrLoc As Integer

			SubStrLoc = InStr(1, SqlStr, "Where")

			If SubStrLoc = 0 Then GoTo Exit_Proc
			SubStrLoc = SubStrLoc + 5

			Dim OrderLoc As Integer
			OrderLoc = InStr(SubStrLoc, SqlStr, "Order By")
			If OrderLoc <> 0 Then
				'Take out the Order By
				WhereClause = Trim(SqlStr.Substring(SubStrLoc, OrderLoc - SubStrLoc - 1))
				' 27 + 7 = 34 is the zero-based index just after "By", so the rest, " [Name]",
				' trims to "[Name]" and loses its brackets, giving "Name"; GetFilter adds the
				' brackets back.
				OrderLoc = OrderLoc + 7

				SortBy = Trim(SqlStr.Substring(OrderLoc))
				If SortBy.StartsWith("[") Then
					SortBy = SortBy.Substring(1)
				End If
				If SortBy.EndsWith("]") Then
					SortBy = SortBy.Substring(0, SortBy.Length - 1)
				End If
			Else
				' Without an Order By, the rest of the text after "Where " is taken untrimmed as
				' the filter.
				WhereClause = SqlStr.Substring(SubStrLoc)
			End If

			Return True

Exit_Proc:
			DebugOutput("WhereClause = " & WhereClause & ", SortBy = " & SortBy)
			Exit Function

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.GetWhereClauseAndSortFromSQL")
			Return False
		End Try
	End Function

	''' <summary>
	''' Edits the widths of the fields now in lstSelected. Each text box's Tag is the same
	''' Field_Info object that is in the list, so OK writes the new widths straight into those
	''' objects.
	''' </summary>
	Public Sub SetColumnWidths()

		Dim WidthForm As New FieldForm
		Dim NumFields As Integer
		Dim F_Info As Field_Info

		Try
			'Set up text boxes for each field name
			For Each F_Info In mReportForm.lstSelected.Items
				WidthForm.AddField(F_Info)
			Next F_Info

			Dim Q_Field As Integer

			If WidthForm.ShowDialog(mReportForm) = Windows.Forms.DialogResult.OK Then
				' txtData is zero-based, so UBound gives the last index, and the loop covers every
				' field that was added.
				NumFields = UBound(WidthForm.txtData)
				'Set values back into fields
				For Q_Field = 0 To NumFields
					F_Info = CType(WidthForm.txtData(Q_Field).Tag, Field_Info)
					F_Info.ColumnWidth = CInt(WidthForm.txtData(Q_Field).Text)
				Next
			End If

			Exit Sub
		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.SetColumnWidths")
			Exit Sub
		End Try
	End Sub

	Public Sub OpenReportDialog()
		Dim open_dlg As OpenFileDialog = New OpenFileDialog

		Try
			' The dialog opens in the current database's folder (or the application folder), but
			' the folder of the last report file takes priority.
			If CurDb IsNot Nothing Then
				open_dlg.InitialDirectory = Path.GetDirectoryName(CurDb.DataFile)
			Else
				open_dlg.InitialDirectory = gVars.AppPath
			End If

			If mReport.FileName <> "" Then
				open_dlg.InitialDirectory = Path.GetDirectoryName(mReport.FileName)
			End If
			open_dlg.Filter = "FLDB Report (.fqr)|*.fqr"
			open_dlg.FilterIndex = 1
			open_dlg.Title = "Open Quick Report"
			open_dlg.CheckFileExists = True

			If open_dlg.ShowDialog(frmMain) = DialogResult.OK Then
				' The chosen name is rebuilt with the .fqr extension before it is opened.
				Dim StrNoExt As String = Path.GetFileNameWithoutExtension(open_dlg.FileName)
				Dim ExportFile As String = Path.GetDirectoryName(open_dlg.FileName) & "\" & StrNoExt & ".fqr"

				OpenReport(ExportFile)
			End If

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.OpenReportDialog")
		End Try


	End Sub

	Public Sub SaveReportDialog()
		Dim SaveDlg As SaveFileDialog = New SaveFileDialog

		Try
			If CurDb IsNot Nothing Then
				SaveDlg.InitialDirectory = Path.GetDirectoryName(CurDb.DataFile)
			Else
				SaveDlg.InitialDirectory = gVars.AppPath
			End If

			SaveDlg.Filter = "FLDB Report (.fqr)|*.fqr"
			SaveDlg.FilterIndex = 1
			SaveDlg.FileName = mReport.FileName
			SaveDlg.Title = "Save Quick Report"
			SaveDlg.OverwritePrompt = True

			If SaveDlg.ShowDialog(frmMain) = DialogResult.OK Then
				Dim StrNoExt As String = Path.GetFileNameWithoutExtension(SaveDlg.FileName)

				' A blank name or the "*" wildcard is ignored and nothing is saved.
				If StrNoExt <> "" And StrNoExt <> "*" Then
					Dim ReportName As String

					' Deleting the old file matters when a report gets shorter: for example, a
					' FieldName5 key left from an older six-field report would otherwise stay in
					' the file.
					ReportName = Path.GetDirectoryName(SaveDlg.FileName) & "\" & StrNoExt & ".fqr"

					'On overwrite, delete the existing file - WritePrivateProfileString will only 
					'over write lines that conflict with an existing file
					If File.Exists(ReportName) Then File.Delete(ReportName)

					SaveQuickReport(ReportName)
				End If

			End If

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.SaveReportDialog")
		End Try
	End Sub

	''' <summary>
	''' Loads a saved report into a new QuickReportDocument. It refuses files made for a different
	''' database or table, keeps only fields that still exist in the table, and finishes by
	''' refreshing the form. Each text value is read into a 256-character buffer.
	''' </summary>
	Public Sub OpenReport(ByVal ReportFile As String)

		Dim TmpStr As String
		Dim i As Integer
		Dim iRetVal As Integer
		Dim Section As String
		Dim KeyName As String

		Const Def_Int As Integer = 0
		Const Def_Str As String = ""

		If Not IO.File.Exists(ReportFile) Then Exit Sub

		Dim FLDB_Temp As New System.Text.StringBuilder(256)

		TmpStr = ""
		i = 0
		Dim Names(-1) As String
		Dim Width(-1) As Integer

		Try
			Section = "ReportStats"
			KeyName = "Database"
			TmpStr = Def_Str
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			Dim DatabaseName As String = FLDB_Temp.ToString()
			' The database path and table name are compared without regard to case, and either
			' mismatch stops the load before the current report is replaced.
			If LCase(DatabaseName) <> LCase(mReport.DatabaseFile) Then
				iRetVal = MsgBox("This report was created for a different Database file!" & vbNewLine & _
					"Terminating Open!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question)
				Exit Sub
			End If

			KeyName = "Table"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			Dim TableName As String = FLDB_Temp.ToString()
			If LCase(TableName) <> LCase(mDataTable.TableName) Then
				iRetVal = MsgBox("This report was created for a different Table!" & vbNewLine & _
					"Terminating Open!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question)
				Exit Sub
			End If

			'Set up report
			mReport = New QuickReportDocument
			mReport.DatabaseFile = DatabaseName
			mReport.TableName = TableName
			mReport.FileName = ReportFile

			' A missing FieldQty key reads as 0, which gives a report with no fields.
			KeyName = "FieldQty"
			Dim FieldQty As Integer
			'Get the number of Field Names stored
			FieldQty = FLAPI.GetPrivateProfileInt(Section, KeyName, Def_Int, ReportFile)

			'Get Field Names
			For i = 0 To FieldQty - 1
				KeyName = "FieldName" & i
				TmpStr = Def_Str
				FLDB_Temp.Length = 0
				iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
				ReDim Preserve Names(UBound(Names) + 1)
				Names(UBound(Names)) = FLDB_Temp.ToString()
			Next

			'Get Field Width
			For i = 0 To FieldQty - 1
				KeyName = "ColumnWidth" & i
				TmpStr = Def_Str

				iRetVal = FLAPI.GetPrivateProfileInt(Section, KeyName, Def_Int, ReportFile)
				ReDim Preserve Width(UBound(Width) + 1)
				Width(UBound(Width)) = iRetVal
			Next

			'Add Names and Presence values into reports
			With mDataTable
				For i = 0 To UBound(Names)
					' A field is kept only if it has a name, a width above 0, and a matching
					' column (compared without regard to case). The table's own spelling of the
					' name and its DisplayName are used, and the saved order is kept.
					If Names(i) <> "" And (Width(i)) > 0 Then
						Dim C As DataColumn
						For Each C In mDataTable.Columns
							If LCase(C.ColumnName) = LCase(Names(i)) Then
								ReDim Preserve mReport.Fields(UBound(mReport.Fields) + 1)
								mReport.Fields(UBound(mReport.Fields)) = New Field_Info
								mReport.Fields(UBound(mReport.Fields)).Name = C.ColumnName
								mReport.Fields(UBound(mReport.Fields)).ColumnWidth = Width(i)
								mReport.Fields(UBound(mReport.Fields)).DisplayName = (CType(C.ExtendedProperties.Item("FieldInfo"), DBMS_DataClass.DATA_FIELD_INFO)).DisplayName
								Exit For
							End If
						Next
					End If
				Next
			End With

			KeyName = "Where"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			'Get and set Filter
			mReport.Filter = FLDB_Temp.ToString
			' A saved filter is passed through ConvertFromOldSQL before it is used.
			If mReport.Filter <> "" Then
				mReport.Filter = ConvertFromOldSQL(mReport.Filter)
			End If

			KeyName = "Order"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			'Get and set SortBy
			mReport.SortBy = FLDB_Temp.ToString

			'Get and set Landscape
			KeyName = "Landscape"
			' When the key is missing it defaults to 1, so landscape; any value other than 1 gives
			' portrait.
			Dim L_Flag As Integer = 1
			iRetVal = FLAPI.GetPrivateProfileInt(Section, KeyName, L_Flag, ReportFile)
			If iRetVal = 1 Then
				mReport.Landscape = True
			Else
				mReport.Landscape = False
			End If

			'Get Font
			Const DefaultFont As String = "Arial"

			KeyName = "Font"
			TmpStr = DefaultFont
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			mReport.FontName = FLDB_Temp.ToString

			FLDB_Temp.Length = 0
			KeyName = "FontSize"
			' TmpStr still holds "Arial" as the default here, so a missing FontSize key returns
			' "Arial", which fails IsNumeric and leaves the size at 10.
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			If FLDB_Temp.ToString() <> "" Then
				If IsNumeric(FLDB_Temp.ToString()) Then
					mReport.FontSize = CSng(Val(FLDB_Temp.ToString()))
				End If
			End If

			'Get and set Printer
			KeyName = "Printer"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			' An empty or unknown saved printer leaves the default printer selected (see
			' PrinterName).
			mReport.PrinterName = FLDB_Temp.ToString

			'Get and set Margins
			KeyName = "Margin_Left"
			' Margins are applied only when present, and Val always reads "." as the decimal
			' point, which matches how SaveQuickReport writes them.
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			If FLDB_Temp.ToString() <> "" Then
				mReport.Margin_Left = CSng(Val(FLDB_Temp.ToString()))
			End If

			KeyName = "Margin_Right"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			If FLDB_Temp.ToString <> "" Then
				mReport.Margin_Right = CSng(Val(FLDB_Temp.ToString()))
			End If

			KeyName = "Margin_Top"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			If FLDB_Temp.ToString <> "" Then
				mReport.Margin_Top = CSng(Val(FLDB_Temp.ToString()))
			End If

			KeyName = "Margin_Bottom"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			If FLDB_Temp.ToString <> "" Then
				mReport.Margin_Bottom = CSng(Val(FLDB_Temp.ToString()))
			End If

			'Get and set Footer & Header
			KeyName = "Header"
			TmpStr = Def_Str
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			mReport.Header = FLDB_Temp.ToString
			KeyName = "Footer"
			TmpStr = "- [PageNumber] -"
			FLDB_Temp.Length = 0
			iRetVal = FLAPI.GetPrivateProfileString(Section, KeyName, TmpStr, FLDB_Temp, 256, ReportFile)
			' A blank saved footer is ignored, so the document keeps the constructor's "-
			' [PageNumber] -" footer.
			If FLDB_Temp.ToString <> "" Then mReport.Footer = FLDB_Temp.ToString

			SetFormToCurrentReport()

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.OpenReport")
		End Try
	End Sub

	Private Sub SetFormToCurrentReport()

		'Show the Columns and Fields in the report
		ResetReportForm()

		' The sort is shown on the sort button's caption; SetCurrentReportFromForm reads it back,
		' for example "Sort on: [Name]" becomes "[Name]" after the 9-character prefix.
		If mReport.SortBy = "" Then
			mReportForm.btnSort.Text = "Set Sort Order"
		Else
			mReportForm.btnSort.Text = "Sort on: " & mReport.SortBy
		End If
	End Sub

	Private Sub SetCurrentReportFromForm()
		' The field list is rebuilt in the order shown in lstSelected and holds the same
		' Field_Info objects, not copies.
		mReport.Fields = New Field_Info() {}
		Dim Item As Field_Info
		' The sort the form shows ("Sort on: " & field, see SetFormToCurrentReport) goes to the report.
		If mReportForm.btnSort.Text.StartsWith("Sort on: ") Then mReport.SortBy = mReportForm.btnSort.Text.Substring(9)

		Try
			For Each Item In mReportForm.lstSelected.Items
				ReDim Preserve mReport.Fields(UBound(mReport.Fields) + 1)
				mReport.Fields(UBound(mReport.Fields)) = Item
			Next
		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.SetCurrentReportFromForm")
		End Try

	End Sub

	Private Sub SaveQuickReport(ByVal ReportFile As String)

		Dim i As Integer
		Dim retVal As Long
		Dim Section As String
		Dim KeyName As String
		Dim KeyValue As String

		'Save ALL Fields in the QuickReport Document
		Dim Name() As String = New String() {}
		Dim Width() As Integer = New Integer() {}

		Try
			' The form's current choices are copied in first, so the file matches what the user
			' sees.
			SetCurrentReportFromForm()

			'Write the report file
			If IO.File.Exists(ReportFile) Then IO.File.Delete(ReportFile)

			'The section title is what identifies where in the file the data goes and that
			'the data is part or related to all of the other data with the same section title.
			Section = "ReportStats"
			KeyName = "Database"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.DatabaseFile, ReportFile)
			KeyName = "Table"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.TableName, ReportFile)

			' Landscape is written as "1" or "0", which is what OpenReport checks for.
			KeyName = "Landscape"
			If mReport.Landscape Then
				retVal = FLAPI.WritePrivateProfileString(Section, KeyName, "1", ReportFile)
			Else
				retVal = FLAPI.WritePrivateProfileString(Section, KeyName, "0", ReportFile)
			End If

			'Write out Field Info
			For i = 0 To mReport.Fields.Length - 1
				' The FieldNameN and ColumnWidthN keys share the index N, and OpenReport reads
				' them back in pairs using FieldQty.
				KeyName = "FieldName" & i
				retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Fields(i).Name, ReportFile)
				KeyName = "ColumnWidth" & i
				retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Fields(i).ColumnWidth.ToString, ReportFile)
			Next

			KeyName = "FieldQty"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, CStr(mReport.Fields.Length), ReportFile)

			'Write out Where and Order By
			KeyName = "Where"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Filter, ReportFile)

			KeyName = "Order"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.SortBy, ReportFile)

			'Set Font
			' Sizes and margins are written with a decimal point, the form OpenReport's Val reads.
			KeyName = "Font"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.FontName, ReportFile)
			KeyName = "FontSize"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.FontSize.ToString(Globalization.CultureInfo.InvariantCulture), ReportFile)

			'Set and save Margins
			KeyName = "Printer"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.PrinterName, ReportFile)
			KeyName = "Margin_Left"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Margin_Left.ToString(Globalization.CultureInfo.InvariantCulture), ReportFile)
			KeyName = "Margin_Right"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Margin_Right.ToString(Globalization.CultureInfo.InvariantCulture), ReportFile)
			KeyName = "Margin_Top"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Margin_Top.ToString(Globalization.CultureInfo.InvariantCulture), ReportFile)
			KeyName = "Margin_Bottom"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Margin_Bottom.ToString(Globalization.CultureInfo.InvariantCulture), ReportFile)
			KeyName = "Footer"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Footer, ReportFile)
			KeyName = "Header"
			retVal = FLAPI.WritePrivateProfileString(Section, KeyName, mReport.Header, ReportFile)

			Exit Sub

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.SaveQuickReport")
			Exit Sub
		End Try
	End Sub

	Public Sub RunReport(ByVal ReportFile As String, ByVal Preview As Boolean)
	End Sub

	Public Sub RunReport(ByVal ThisDataView As DataView, ByVal Preview As Boolean)

	End Sub

	''' <summary>
	''' The order matters: the form's fields and sort must be in mReport before GetReportData
	''' applies SortBy, and RunCurReport needs the view built there.
	''' </summary>
	Public Sub RunReportFromForm(ByVal Preview As Boolean)
		SetCurrentReportFromForm()

		GetReportData()

		RunCurReport(Preview)
		Exit Sub

	End Sub

	Private Sub RunCurReport(ByVal Preview As Boolean)
		Try
			' Nothing is previewed or printed for a rejected filter or an empty result.
			If mReportDataView Is Nothing Then Exit Sub
			If mReportDataView.Count = 0 Then
				MsgboxA("There were no records mathching this search!")
				Exit Sub
			End If

			'Send the Data to the Report
			mReport.DataView = mReportDataView

			' Preview shows the document directly; printing goes ahead only if the print dialog
			' returns OK.
			If Preview Then

				If mPrintPreview Is Nothing Then mPrintPreview = New PrintPreviewDialog
				mPrintPreview.Document = mReport
				mPrintPreview.ShowDialog()
			Else
				If mPrintDialog Is Nothing Then mPrintDialog = New PrintDialog
				mPrintDialog.Document = mReport

				If mPrintDialog.ShowDialog() = DialogResult.OK Then
					mReport.Print()
				End If
			End If

			Exit Sub
		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.RunCurReport")
		End Try
	End Sub

	''' <summary>
	''' When the report filter is empty or matches mDataView's filter, the shared view is used
	''' again, keeping its own row filter, and SortBy is applied to that same view object. Any other
	''' filter gets a new view over the whole table.
	''' </summary>
	Private Sub GetReportData()
		Try
			'Get the Data for the Report
			If mReport.Filter = "" Or mReport.Filter = mDataView.RowFilter Then
				mReportDataView = mDataView
				mReportDataView.Sort = mReport.SortBy
			Else
				Try
					mReportDataView = New DataView(mDataTable)
					mReportDataView.Sort = mReport.SortBy
					' The sort is set before the filter; an invalid filter expression or sort
					' throws here and is reported below.
					mReportDataView.RowFilter = mReport.Filter

				Catch ex As Exception
					MsgboxA("Bad search parameters: " & ex.Message)
					HandleError(False, ex, , "GetReportData")
					' The view would still hold the whole table, so nothing is reported.
					mReportDataView = Nothing
				End Try
			End If

			Exit Sub
		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.GetReportData")
		End Try
	End Sub

	Public Sub SetPageProperties()

		Try
			'Run the options form in order to change the report settings
			If mReport Is Nothing Then Exit Try

			'Create Setup dialog
			If mSetupDialog Is Nothing Then mSetupDialog = New PageSetupDialog

			' The dialog edits the document's DefaultPageSettings, so the Landscape and Margin_
			' properties read back the user's choices.
			mSetupDialog.Document = mReport
			mSetupDialog.ShowDialog()

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.SetPageProperties")
		End Try

	End Sub

	Public Sub SetFont()
		Try
			Dim FontForm As New FontSelectionForm

			' Styles are turned off because only the family and size are kept: SizeInPoints sets
			' FontSize, and FontName takes the family name.
			FontForm.StylesEnabled = False
			FontForm.StartPosition = FormStartPosition.CenterParent
			FontForm.SelectedFont = New Font(mReport.FontName, mReport.FontSize)

			If FontForm.ShowDialog(mReportForm) = DialogResult.OK Then
				mReport.FontName = FontForm.SelectedFont.FontFamily.Name
				mReport.FontSize = FontForm.SelectedFont.SizeInPoints
			End If

			Exit Sub
		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.SetFont")
		End Try

	End Sub

	Public Sub SetHeaderFooter()
		Try
			Dim HeaderFooterForm As New DBMS_ReportProperties

			' Header and footer text can contain codes such as [Date], [Time] and [PageNumber],
			' which GetHeaderFooterString expands each time a page is printed.
			HeaderFooterForm.txtHeader.Text = mReport.Header
			HeaderFooterForm.txtFooter.Text = mReport.Footer

			If HeaderFooterForm.ShowDialog(mReportForm) = DialogResult.OK Then
				'Get and set from form
				mReport.Header = HeaderFooterForm.txtHeader.Text
				mReport.Footer = HeaderFooterForm.txtFooter.Text
			End If

		Catch ex As Exception
			HandleError(True, ex, , "DBMS_ReportClass.SetHeaderFooter")
		End Try

	End Sub

	''' <summary>
	''' Dialog with one label and text box per field inside a scrolling panel; the layout is
	''' recomputed when the form is shown or resized.
	''' </summary>
	Private Class FieldForm
		Inherits Form

		Private mNameWidth As Integer

		''' <summary>
		''' lblNames and txtData are parallel arrays: index i of each belongs to the same field, and
		''' each text box's Tag is that field's Field_Info.
		''' </summary>
		Friend lblNames() As Label
		Friend txtData() As TextBox

		Friend WithEvents pnlButtons As Panel
		Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
		Friend WithEvents btnClose As DevComponents.DotNetBar.ButtonX
		Friend WithEvents pnlData As Panel

		Private components As System.ComponentModel.IContainer

		Public Sub New()
			MyBase.New()
			InitializeComponent()
		End Sub

		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If components IsNot Nothing Then
					components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

		<System.Diagnostics.DebuggerStepThrough()> _
		Private Sub InitializeComponent()
			Me.pnlButtons = New System.Windows.Forms.Panel
			Me.btnClose = New DevComponents.DotNetBar.ButtonX
			Me.btnOK = New DevComponents.DotNetBar.ButtonX
			Me.pnlData = New System.Windows.Forms.Panel
			Me.pnlButtons.SuspendLayout()
			Me.SuspendLayout()
			'
			'pnlButtons
			'
			Me.pnlButtons.BorderStyle = System.Windows.Forms.BorderStyle.None
			Me.pnlButtons.Controls.Add(Me.btnClose)
			Me.pnlButtons.Controls.Add(Me.btnOK)
			Me.pnlButtons.Location = New System.Drawing.Point(0, 256)
			Me.pnlButtons.Name = "pnlButtons"
			Me.pnlButtons.Size = New System.Drawing.Size(352, 32)
			Me.pnlButtons.TabIndex = 0
			'
			'btnClose
			'
			Me.btnClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
			Me.btnClose.Location = New System.Drawing.Point(168, 5)
			Me.btnClose.Name = "btnClose"
			Me.btnClose.Size = New System.Drawing.Size(94, 22)
			Me.btnClose.TabIndex = 1
			Me.btnClose.Text = "Close"
			'
			'btnOK
			'
			Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
			Me.btnOK.Location = New System.Drawing.Point(66, 5)
			Me.btnOK.Name = "btnOK"
			Me.btnOK.Size = New System.Drawing.Size(94, 22)
			Me.btnOK.TabIndex = 0
			Me.btnOK.Text = "OK"
			'
			'pnlData
			'
			Me.pnlData.AutoScroll = True
			Me.pnlData.Location = New System.Drawing.Point(72, 56)
			Me.pnlData.Name = "pnlData"
			Me.pnlData.Size = New System.Drawing.Size(216, 104)
			Me.pnlData.TabIndex = 1
			'
			'FieldForm
			'
			Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
			Me.ClientSize = New System.Drawing.Size(230, 250)
			Me.Controls.Add(Me.pnlData)
			Me.Controls.Add(Me.pnlButtons)
			Me.MaximizeBox = False
			Me.MinimizeBox = False
			Me.Name = "FieldForm"
			Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
			Me.Text = "Set Column Widths"
			Me.pnlButtons.ResumeLayout(False)
			Me.ResumeLayout(False)

		End Sub

		Public Sub AddField(ByVal fldInfo As Field_Info)
			Try
				' The arrays start as Nothing; the first call makes them empty so that UBound + 1
				' gives index 0.
				If lblNames Is Nothing Then
					ReDim lblNames(-1)
					ReDim txtData(-1)
				End If

				ReDim Preserve lblNames(UBound(lblNames) + 1)
				lblNames(UBound(lblNames)) = New Label
				pnlData.Controls.Add(lblNames(UBound(lblNames)))
				lblNames(UBound(lblNames)).Text = fldInfo.Name
				lblNames(UBound(lblNames)).TextAlign = System.Drawing.ContentAlignment.MiddleRight

				ReDim Preserve txtData(UBound(txtData) + 1)
				txtData(UBound(txtData)) = New TextBox
				pnlData.Controls.Add(txtData(UBound(txtData)))
				With txtData(UBound(txtData))
					.Text = fldInfo.ColumnWidth.ToString
					.BackColor = Color.White
					' Tag holds the field itself, so SetColumnWidths can write the edited width
					' back to it.
					.Tag = fldInfo
				End With
			Catch ex As Exception
				HandleError(True, ex, , "FieldForm.AddField")
			End Try
		End Sub



		''' <summary>
		''' SizeTheData only runs when the form is visible, so the rows are first laid out here,
		''' once the form is showing.
		''' </summary>
		Private Sub FieldForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
			ResizeMe()
		End Sub

		Private Sub FieldForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			Icon = frmMain.Icon
			BackColor = FormBackgroundColor
		End Sub

		Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
			'Check fields for 1 <= X <= 255
			Dim I As Integer
			For I = 0 To UBound(txtData)
				If Val(txtData(I).Text) < 1 Or Val(txtData(I).Text) > 255 Then
					MsgBox("Column widths must be between 1 and 255!", MsgBoxStyle.Exclamation, "Entry Error")
					Exit Sub
				End If
			Next

			' The form is hidden rather than closed, and txtData stays available for
			' SetColumnWidths to read after ShowDialog returns.
			Me.DialogResult = DialogResult.OK
			Me.Hide()
		End Sub

		Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
			Me.DialogResult = DialogResult.Cancel
			Me.Close()
		End Sub

		Private Sub FieldForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
			Try
				'Resize lblNames and TextBoxes and Buttons
				ResizeMe()

				'Set Data Width
				Dim MdWidth As Integer = CInt(Me.ClientSize.Width / 2)

				If lblNames Is Nothing Then Exit Sub

				'Get size of the largest label Name
				Dim TmpSize As SizeF = GetFieldLabelSize(pnlData, pnlData.Font)
				mNameWidth = CInt(TmpSize.Width)

				'Set Button Panel
				With pnlButtons
					.Height = 30
					.Left = 0
					.Top = Me.ClientSize.Height - .Height
					.Width = Me.ClientSize.Width
				End With

				'Set Buttons
				With btnOK
					.Width = 90
					.Height = 22
					' The buttons are centered on the midpoint: with a client width of 230,
					' MdWidth is 115, so OK sits at 20 and Close at 120, both (30 - 22) / 2 = 4
					' from the top of the panel.
					.Top = CInt(Int(pnlButtons.Height - .Height) / 2)
					.Left = MdWidth - .Width - 5
				End With

				With btnClose
					.Width = btnOK.Width
					.Height = btnOK.Height
					.Top = btnOK.Top
					.Left = MdWidth + 5
				End With

				With pnlData
					.Left = 0
					.Top = 0
					.Height = pnlButtons.Top
					.Width = Me.ClientSize.Width
				End With

				If Me.Visible Then SizeTheData()
			Catch ex As Exception
				HandleError(True, ex, , "FieldForm.FieldForm_Resize")
			End Try
		End Sub

		Private Sub ResizeMe()
			'Resize lblNames and TextBoxes and Buttons
			If lblNames Is Nothing Then Exit Sub

			'Set Data Width
			Try
				' Same layout as the Resize handler: the button bar along the bottom, and the data
				' panel filling the rest.
				Dim MdWidth As Integer = CInt(Me.ClientSize.Width / 2)

				'Get size of the largest label Name
				Dim TmpSize As SizeF = GetFieldLabelSize(pnlData, pnlData.Font)
				mNameWidth = CInt(TmpSize.Width)

				'Set Button Panel
				With pnlButtons
					.Height = 30
					.Left = 0
					.Top = Me.ClientSize.Height - .Height
					.Width = Me.ClientSize.Width
				End With

				'Set Buttons
				With btnOK
					.Width = 90
					.Height = 22
					.Top = CInt(Int(pnlButtons.Height - .Height) / 2)
					.Left = MdWidth - .Width - 5
				End With

				With btnClose
					.Width = btnOK.Width
					.Height = btnOK.Height
					.Top = btnOK.Top
					.Left = MdWidth + 5
				End With

				With pnlData
					.Left = 0
					.Top = 0
					.Height = pnlButtons.Top
					.Width = Me.ClientSize.Width
				End With

				If Me.Visible Then SizeTheData()

			Catch ex As Exception
				HandleError(True, ex, , "FieldForm.ResizeMe")
			End Try
		End Sub

		Private Sub SizeTheData()
			Try
				'Set Location of labels
				Dim LabelTop, NameLeft, TextTop, TextLeft, TextHeight, TextWidth As Integer

				' Each row is a label and a text box, with rows 28 units apart starting at 20. A
				' name width of 60 puts the boxes at left 70 and, on a 230-wide form, makes them
				' 230 - 70 - 20 = 140 wide.
				LabelTop = 5
				NameLeft = LabelTop + mNameWidth + 5
				TextWidth = Me.ClientSize.Width - NameLeft - 20
				TextTop = 20
				TextHeight = 22

				Dim I As Integer
				For I = 0 To UBound(txtData)
					With lblNames(I)
						.Left = LabelTop
						.Top = TextTop - 2
						.Width = mNameWidth
						.Height = TextHeight
					End With

					With txtData(I)
						.Left = NameLeft
						.Top = TextTop
						.Width = TextWidth
						.Height = TextHeight
					End With
					TextTop = TextTop + TextHeight + 6
				Next

				' Lets the moved controls repaint before control returns to the caller.
				Application.DoEvents()

			Catch ex As Exception
				HandleError(True, ex, , "FieldForm.SizeTheData")
			End Try
		End Sub

		''' <summary>
		''' Returns the width of the widest label text plus 3; the height is whatever the last label
		''' measured.
		''' </summary>
		Private Function GetFieldLabelSize(ByVal ParentObject As Object, ByVal DisplayFont As Font) As SizeF
			Dim CurG As Graphics
			Dim TmpSize As SizeF
			Dim I, MaxWidth As Integer

			CurG = ParentObject.CreateGraphics
			For I = 0 To UBound(lblNames)
				TmpSize = CurG.MeasureString(lblNames(I).Text, DisplayFont)

				If TmpSize.Width > MaxWidth Then MaxWidth = CInt(TmpSize.Width)
			Next

			'Add some Extra to the width so we don't run over

			TmpSize.Width = MaxWidth + 3

			Return TmpSize
		End Function
	End Class

End Class
