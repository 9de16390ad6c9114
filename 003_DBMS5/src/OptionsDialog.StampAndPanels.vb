' Edits the options dialog's print stamps, path and file pickers, background colour, option pages
' and pick-box preview. GetPrintStampInfo reads up to six stamp strings through DBMS_Main.FLAPI
' and hands each to ParseStampString. ParseStampString turns caret codes into readable bracket
' tags and font and transparency settings on the matching cboStampPosition item. CreateStampString
' goes the other way and rebuilds the caret string for one position, using GetOutputCodeForThis to
' map tags to codes. The other helpers run dialogs, switch which mDisplayPanels entry is visible,
' and redraw pnlPickBox.
Imports DBMS5.CustomAPIs_VB
Imports System.Text
Imports System.IO
Imports PictureDBLibrary
Imports Microsoft.VisualBasic.strings

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the stamp list from configuration item 66 for locations 1 to 6, one location per stamp
    ''' entry. Each location is read in two calls: GetFLConfigNull returns the needed length, then
    ''' GetFLConfig fills a buffer of that size.
    ''' </summary>
    Private Sub GetPrintStampInfo()
        Dim Location As Integer
        Dim BufferLength As Integer
        Dim Buffer As StringBuilder

        For Location = 1 To 6
            BufferLength = DBMS_Main.FLAPI.GetFLConfigNull(gChannel, 66, Location, 0)
            ' A length of zero or less means no stamp is stored there, so the list entry is left
            ' as it is.
            If BufferLength > 0 Then
                ' The extra character leaves room for a terminator on top of the reported text
                ' length.
                Buffer = New StringBuilder(BufferLength + 1)
                DBMS_Main.FLAPI.GetFLConfig(gChannel, 66, Location, Buffer)
                ParseStampString(Location, Buffer.ToString)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds the caret-coded stamp string for one position, the inverse of ParseStampString. Text
    ''' goes in first, then font codes, then the ^B transparency code. For example, "[Date]" on a
    ''' transparent stamp with no font gives "^D^B0".
    ''' </summary>
    Private Function CreateStampString(ByVal Location As Integer) As String
        Dim ListPos As Integer
        Dim WorkingText As String
        Dim StampStr As String
        Dim ThisChr As String
        Dim EndOfHeader As String
        Dim ThisFlag As String
        Dim ThisStamp As PRINT_STAMP
        Dim OutputCodeStr As String
        Dim newBlockStart As Integer
        Dim ThisChrIndex As Integer

        ' Location is 1-based and the combo items are 0-based, so location 1 is item 0.
        ListPos = Location - 1
        StampStr = ""
        ThisStamp = Me.cboStampPosition.Items(ListPos)

        ' A blank stamp gives an empty string, with no font or ^B codes added.
        If ThisStamp.Text = "" Then
            CreateStampString = ""
            Exit Function
        End If

        Try
            WorkingText = ThisStamp.Text
            ThisChrIndex = 0
            While ThisChrIndex < WorkingText.Length
                ThisChr = WorkingText.Substring(ThisChrIndex, 1)
                Select Case ThisChr
                    Case "["
                        ' Collects everything after "[" up to the next "]", or to the end of the
                        ' text if no "]" follows.
                        EndOfHeader = ""
                        newBlockStart = ThisChrIndex + 1
                        While newBlockStart <= WorkingText.Length - 1
                            ThisFlag = WorkingText.Substring(newBlockStart, 1)
                            If ThisFlag = "]" Then Exit While
                            EndOfHeader += ThisFlag
                            newBlockStart += 1
                        End While
                        'Increment the index past the current block to avoid processing the end brace
                        newBlockStart += 1

                        ' The tag is matched case-insensitively. If it is a known tag, the whole
                        ' bracketed block is replaced by its code and the index jumps past "]".
                        ' Otherwise only "[" is copied and the following characters go through the
                        ' loop one at a time, so "[abc]" stays as typed.
                        OutputCodeStr = GetOutputCodeForThis(EndOfHeader)
                        If OutputCodeStr <> "" Then
                            'The string between the brackets is an output code so let the code replace the brackets and the string contained therein
                            StampStr += OutputCodeStr
                            'Skip the text block to avoid processing it piecemeal
                            ThisChrIndex = newBlockStart
                        Else
                            StampStr += ThisChr
                            ThisChrIndex += 1
                        End If
                    ' A lone CR, or a CR followed by LF, becomes a single ^R. For example, "A" CR
                    ' LF "B" becomes "A^RB".
                    Case vbCr
                        'FastLook stamps can use the ^R to create a new line
                        'If char is carriage return, swap it with ^R...
                        StampStr += "^R"
                        'So that if items are separated by vbCrLf we don't end up with two ^Rs... 
                        'check to see if the next char is LF and disgard it if it is
                        ThisChrIndex += 1
                        If ThisChrIndex < WorkingText.Length AndAlso WorkingText.Substring(ThisChrIndex, 1) = ControlChars.Lf Then ThisChrIndex += 1
                    Case Else
                        'Otherwise just append the char to the return string
                        StampStr += ThisChr
                        ThisChrIndex += 1
                End Select
            End While

            ' Font codes are written only when both a font name and a Font object exist. Size is
            ' written in points and style as the numeric FontStyle value, so Arial 10 pt bold
            ' gives "^FArial^P10^S1". ParseStampString reads these back with Val.
            If ThisStamp.FontName <> "" AndAlso Not ThisStamp.MyFont Is Nothing Then
                StampStr &= "^F" & ThisStamp.MyFont.Name
                StampStr &= "^P" & ThisStamp.MyFont.SizeInPoints.ToString
                StampStr &= "^S" & CStr(ThisStamp.MyFont.Style)
            End If

            ' ^B0 marks the stamp as transparent and ^B1 as opaque, matching how ParseStampString
            ' reads the digit.
            If ThisStamp.Transparent Then
                StampStr = StampStr & "^B0"
            Else
                StampStr = StampStr & "^B1"
            End If

            Return StampStr
        Catch ex As Exception
            ' Any exception is reported, and the stamp is treated as empty.
            HandleError(True, ex, "", "CreateStampString")
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Maps a bracket tag to its caret code without regard to case, so "Date" and "DATE" both give
    ''' ^D. An empty result tells CreateStampString to keep the text as literal characters.
    ''' </summary>
    Private Function GetOutputCodeForThis(ByVal ThisStr As String) As String
        Dim TestStr As String

        'Return an empty string if ThisStr isn't recognized as a code
        TestStr = LCase(ThisStr)

        Select Case TestStr
            Case "date"
                GetOutputCodeForThis = "^D"
            Case "time"
                GetOutputCodeForThis = "^T"
            Case "path"
                GetOutputCodeForThis = "^NP"
            Case "filename"
                GetOutputCodeForThis = "^NF"
            Case "flusername"
                GetOutputCodeForThis = "^UF"
            Case "winusername"
                GetOutputCodeForThis = "^UW"
            Case "return"
                GetOutputCodeForThis = "^R"
            Case Else
                GetOutputCodeForThis = ""
        End Select

    End Function

    ''' <summary>
    ''' Decodes a caret-coded stamp string into the text, font and transparency fields of the stamp
    ''' for one location. Plain characters are appended to Text. A caret takes the next character as
    ''' a subtype, and each subtype consumes its own argument.
    ''' </summary>
    Private Sub ParseStampString(ByVal Location As Integer, ByVal StampStr As String)
        Dim LoopIndex As Integer
        Dim ThisStamp As PRINT_STAMP
        Dim ThisChr As String
        Dim FontStyleStr As String
        Dim FontSizeStr As String
        Dim ListPos As Integer

        ' Same 1-based to 0-based mapping as CreateStampString, so location 6 is item 5.
        ListPos = Location - 1
        If StampStr = "" Then
            Exit Sub
        End If

        Try
            'Convert the FastLook printstamp string into something we can use
            ThisStamp = Me.cboStampPosition.Items(ListPos)

            LoopIndex = 0
            While LoopIndex < StampStr.Length
                '^ code indicates control string, otherwise should be text
                ThisChr = StampStr.Substring(LoopIndex, 1)
                If ThisChr = "^" Then
                    LoopIndex += 1
                    'The next char should be the subtype...
                    ThisChr = StampStr.Substring(LoopIndex, 1)
                    'Check the subtype...
                    Select Case ThisChr
                        ' ^F, ^W, ^S and ^P each read their argument up to the next caret or the
                        ' end of the string. For example, "^FArial^P10" gives a FontName of
                        ' "Arial" and a FontSize of 10.
                        Case "F", "f"
                            LoopIndex += 1
                            'Save all the text after this until the next ^
                            While LoopIndex <= StampStr.Length - 1
                                ThisChr = StampStr.Substring(LoopIndex, 1)
                                If ThisChr = "^" Then Exit While
                                ThisStamp.FontName += ThisChr
                                LoopIndex += 1
                            End While
                        ' ^W holds the style as words, and is checked further down for "bold" and
                        ' "italic".
                        Case "W", "w"
                            LoopIndex += 1
                            'Save all the text after this until the next ^
                            While LoopIndex <= StampStr.Length - 1
                                ThisChr = StampStr.Substring(LoopIndex, 1)
                                If ThisChr = "^" Then Exit While
                                ThisStamp.OldFontStyle += ThisChr
                                LoopIndex += 1
                            End While
                        Case "S", "s"
                            FontStyleStr = ""
                            LoopIndex += 1
                            'Save all the numbers after this until the next ^
                            While LoopIndex <= StampStr.Length - 1
                                ThisChr = StampStr.Substring(LoopIndex, 1)
                                If ThisChr = "^" Then Exit While
                                FontStyleStr += ThisChr
                                LoopIndex += 1
                            End While
                            ' Val reads the leading number and returns 0 for text that is not
                            ' numeric.
                            ThisStamp.FontStyle = Val(FontStyleStr)
                        Case "P", "p"
                            FontSizeStr = ""
                            LoopIndex += 1
                            'Save all the numbers after this until the next ^
                            While LoopIndex <= StampStr.Length - 1
                                ThisChr = StampStr.Substring(LoopIndex, 1)
                                If ThisChr = "^" Then Exit While
                                FontSizeStr += ThisChr
                                LoopIndex += 1
                            End While
                            ThisStamp.FontSize = Val(FontSizeStr)
                        ' Only the digit 1 gives an opaque stamp; any other character after ^B
                        ' makes it transparent.
                        Case "B", "b"
                            LoopIndex += 1
                            If StampStr.Substring(LoopIndex, 1) = "1" Then '^B1 means the stamp is NOT transparent
                                ThisStamp.Transparent = False
                            Else
                                ThisStamp.Transparent = True
                            End If
                            LoopIndex += 1
                        ' ^D, ^T and ^R turn back into the bracket tags that GetOutputCodeForThis
                        ' maps to them, so round trips keep the same tags.
                        Case "D", "d"
                            ThisStamp.Text &= "[Date]"
                            LoopIndex += 1
                        Case "T", "t"
                            ThisStamp.Text &= "[Time]"
                            LoopIndex += 1
                        Case "R", "r"
                            ThisStamp.Text &= "[Return]"
                            LoopIndex += 1
                        ' ^N and ^U read one more letter to pick a tag: ^NP is [Path], ^NF is
                        ' [Filename], ^UF is [FLUserName] and ^UW is [WinUserName]. Any other
                        ' letter adds nothing but is still consumed.
                        Case "N", "n"
                            LoopIndex += 1
                            If LoopIndex > StampStr.Length Then Exit While
                            ThisChr = StampStr.Substring(LoopIndex, 1)
                            Select Case ThisChr
                                Case "P", "p"
                                    ThisStamp.Text &= "[Path]"
                                Case "F", "f"
                                    ThisStamp.Text &= "[Filename]"
                            End Select
                            LoopIndex += 1
                        Case "U", "u"
                            LoopIndex += 1
                            If LoopIndex > StampStr.Length - 1 Then Exit While
                            ThisChr = StampStr.Substring(LoopIndex, 1)
                            Select Case ThisChr
                                Case "F", "f"
                                    ThisStamp.Text &= "[FLUserName]"
                                Case "W", "w"
                                    ThisStamp.Text &= "[WinUserName]"
                            End Select
                            LoopIndex += 1
                        ' The text of a ^O block is skipped up to the next caret and never reaches
                        ' Text.
                        Case "O", "o"
                            'This is a show/hide block not currently supported
                            LoopIndex += 1
                            While LoopIndex <= StampStr.Length - 1
                                ThisChr = StampStr.Substring(LoopIndex, 1)
                                If ThisChr = "^" Then Exit While
                                LoopIndex += 1
                            End While

                    End Select
                Else
                    'If we get here, then the current char is a regular char, so
                    'just append it to the stamp text for the current stamp item
                    ThisStamp.Text &= ThisChr
                    LoopIndex += 1
                End If
            End While

            ' A Font is built only when ^F gave a name. Style words from ^W take priority over the
            ' numeric ^S value. For example, "Bold Italic" gives Bold plus Italic, which is 3.
            If ThisStamp.FontName <> "" Then
                Dim fStyle As FontStyle = Nothing
                If ThisStamp.OldFontStyle <> "" Then
                    If InStr(ThisStamp.OldFontStyle, "bold", CompareMethod.Text) <> 0 Then
                        fStyle = FontStyle.Bold
                    End If
                    If InStr(ThisStamp.OldFontStyle, "italic", CompareMethod.Text) <> 0 Then
                        fStyle = fStyle + FontStyle.Italic
                    End If
                Else
                    fStyle = ThisStamp.FontStyle
                End If
                ThisStamp.MyFont = New Font(ThisStamp.FontName, ThisStamp.FontSize, fStyle)
            End If
        Catch ex As Exception
            ' Errors are reported, and any fields already decoded stay on the stamp.
            HandleError(True, ex, "", "ParseStampString")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True without checking when path verification is unchecked. Otherwise folders must
    ''' exist and files must exist. A folder path starting with "." is accepted as is, and any
    ''' exception gives False.
    ''' </summary>
    Private Function VerifyPath(ByVal thisPath As String, ByVal PathType As Path_Type) As Boolean
        Try
            If Not Me.chkVerifyPaths.Checked Then
                Return True
            End If
            If PathType = Path_Type.PathOnly Then
                If thisPath.StartsWith(".") Then Return True
                Return Directory.Exists(thisPath)
            Else
                Return File.Exists(thisPath)
            End If
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows a folder browser with a prompt chosen by WhatFor; an unknown key keeps the default
    ''' prompt. The chosen path is upper-cased and given a trailing backslash, so "c:\fonts" becomes
    ''' "C:\FONTS\". Cancel or an error returns CurPath unchanged.
    ''' </summary>
    Private Function GetPathFor(ByVal WhatFor As String, ByVal CurPath As String) As String
        Dim fbd As New System.Windows.Forms.FolderBrowserDialog
        Dim rtnPath As String

        Try
            Select Case WhatFor
                Case "CadFontPath"
                    fbd.Description = "Select the path to your CAD fonts:"
                Case "RedFilePath"
                    fbd.Description = "Select the path for storing your Redline files:"
                Case "RedOptionsPath"
                    fbd.Description = "Select the path for storing your Redline Options file:"
                Case "LinkFilePath"
                    fbd.Description = "Select the path for storing your Link files:"
                Case "LayerConfigFolder"
                    fbd.Description = "Select the path for your Layer Configration file:"
            End Select
            ' Starts the browser at the current folder only if that folder still exists.
            If CurPath <> "" AndAlso Directory.Exists(CurPath) Then fbd.SelectedPath = CurPath
            If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
                rtnPath = UCase(fbd.SelectedPath)
                If Not rtnPath.EndsWith("\") Then rtnPath &= "\"
                Return rtnPath
            Else
                Return CurPath
            End If
        Catch
            Return CurPath
        End Try


    End Function

    ''' <summary>
    ''' Shows an open-file dialog for a .red symbol file and returns the chosen name in upper case.
    ''' Unlike GetPathFor, cancel or an error returns an empty string rather than CurPath, so
    ''' callers must treat "" as no choice.
    ''' </summary>
    Private Function GetFileFor(ByVal WhatFor As String, ByVal CurPath As String) As String
        Dim ofd As New System.Windows.Forms.OpenFileDialog
        Dim Filter As String = ""

        Try
            Select Case WhatFor
                Case "RedSymbolPath"
                    ofd.Title = "Select the Symbol file you wish to use for Redlining:"
                    Filter = "Redline File (*.red)|*.red"
                Case "LinkSymbolPath"
                    ofd.Title = "Select the Symbol file you wish to use for Linking:"
                    Filter = "Redline File (*.red)|*.red"
            End Select

            ' InitialDirectory is set only when CurPath is an existing folder, so a full file path
            ' does not set it.
            If CurPath <> "" AndAlso Directory.Exists(CurPath) Then ofd.InitialDirectory = CurPath
            ofd.Filter = Filter
            ofd.FilterIndex = 0
            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return UCase(ofd.FileName)
            Else
                Return ""
            End If
        Catch
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Lets the user pick a background colour, starting from the colour in configuration item 64.
    ''' The result goes into gVars.BGColor and is kept in the combo as the entry whose ColorIndex is
    ''' 99. The entry is created the first time and updated after that. The combo is then pointed at
    ''' the entry for the current colour.
    ''' </summary>
    Private Sub SetColorFromDialog()
        Dim cd As New System.Windows.Forms.ColorDialog
        Dim ThisColDef As StringBuilder
        Dim rtnCode As Integer
        Dim colItem As BG_COLOR_ITEM = Nothing
        Dim FoundIt As Boolean
        Dim LoopIndex As Integer

        Try
            ' The buffer starts with a capacity of 12 characters for the RGB string that
            ' ColorFromRGBString parses.
            ThisColDef = New StringBuilder(12)
            DBMS_Main.FLAPI.GetFLConfig(gChannel, 64, 0, ThisColDef)

            cd.Color = ColorFromRGBString(ThisColDef.ToString)
            If cd.ShowDialog = Windows.Forms.DialogResult.OK Then
                gVars.BGColor = cd.Color
                FoundIt = False
                For LoopIndex = 0 To Me.cboBackgroundColor.Items.Count - 1
                    colItem = Me.cboBackgroundColor.Items(LoopIndex)
                    If colItem.ColorIndex = 99 Then
                        FoundIt = True
                        Exit For
                    End If
                Next
                ' colItem still holds the matching entry because the loop exits on a match.
                If FoundIt Then
                    colItem.Color = gVars.BGColor
                Else
                    colItem = New BG_COLOR_ITEM()
                    colItem.Color = gVars.BGColor
                    colItem.ColorIndex = 99
                    Me.cboBackgroundColor.Items.Add(colItem)
                End If
            End If

            ' This also runs after Cancel, so the combo is resynced to gVars.BGColor in both
            ' cases. The first entry with an equal colour is chosen.
            For LoopIndex = 0 To Me.cboBackgroundColor.Items.Count - 1
                colItem = Me.cboBackgroundColor.Items(LoopIndex)
                If colItem.Color.Equals(gVars.BGColor) Then
                    ' If the entry is already selected, the selection is cleared first so that
                    ' setting it again counts as a change.
                    If Me.cboBackgroundColor.SelectedItem Is colItem Then
                        Me.cboBackgroundColor.SelectedIndex = -1
                    End If
                    Me.cboBackgroundColor.SelectedItem = colItem
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' for unknown error
            HandleError(True, ex, "", "SetColorFromDialog")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the options page linked to the clicked button and hides the others. mSwitchingPage
    ''' stays True during the switch, and is cleared on both the normal and the error path. The
    ''' shown panel's name is saved in gVars.LastOptionPanel.
    ''' </summary>
    Private Sub ChangeOptionsPanel(ByVal thisButton As DevComponents.DotNetBar.ButtonItem)
        Dim showPanel As Panel = Nothing
        Dim LoopIndex As Integer

        Try
            mSwitchingPage = True
            thisButton.Checked = True

            ' Each button name picks a header text and a panel. A name not listed leaves showPanel
            ' as Nothing, so the next line throws and the error goes to HandleError.
            Select Case thisButton.Name
                Case "btnOpt1"
                    Me.lblHeader.Text = "Set the Appearance Options..."
                    showPanel = Me.pnlAppearance
                Case "btnOpt2"
                    Me.lblHeader.Text = "Set the options for Displaying Files..."
                    showPanel = Me.pnlViewConfig
                Case "btnOpt3"
                    Me.lblHeader.Text = "Set the defaults for sending Mail..."
                    showPanel = Me.pnlMail
                Case "btnOpt4"
                    Me.lblHeader.Text = "Set the General Options..."
                    showPanel = Me.pnlGeneral
                Case "btnOpt5"
                    Me.lblHeader.Text = "Set the Accuracy Options..."
                    showPanel = Me.pnlAccuracy
                Case "btnOpt6"
                    Me.lblHeader.Text = "Set the Redline and Linking Options..."
                    showPanel = Me.pnlRedLink
                Case "btnOpt7"
                    Me.lblHeader.Text = "Set the Printing Options..."
                    showPanel = Me.pnlPrinting
                Case "btnOpt8"
                    Me.lblHeader.Text = "Set the Data Options..."
                    showPanel = Me.pnlData
                Case "btnOpt9"
                    Me.lblHeader.Text = "Set the Data Options..."
                    showPanel = Me.pnlDBMS
            End Select

            gVars.LastOptionPanel = showPanel.Name

            ' mDisplayPanels is read from index 1 up. The visible panel is given the width of
            ' entry 1, and pnlHeader is moved inside it so the header appears on whichever page is
            ' shown.
            For LoopIndex = 1 To UBound(mDisplayPanels, 1)
                If mDisplayPanels(LoopIndex).Name = showPanel.Name Then
                    ' AutoScroll is turned off while the panel is resized and shown, then turned
                    ' back on so the container measures scrolling from the new layout.
                    Me.pnlContainer.AutoScroll = False
                    mDisplayPanels(LoopIndex).Width = mDisplayPanels(1).Width
                    Me.pnlHeader.Parent = mDisplayPanels(LoopIndex)
                    mDisplayPanels(LoopIndex).Visible = True
                    Me.pnlContainer.AutoScroll = True
                Else
                    mDisplayPanels(LoopIndex).Visible = False
                End If
            Next
            mSwitchingPage = False
        Catch ex As Exception
            HandleError(True, ex, "", "ChangeOptionsPanel")
            mSwitchingPage = False
        End Try

    End Sub

    Private Sub DrawPickBox(ByVal PickBoxSize As Integer)
        Dim SelLeft As Integer
        Dim SelRight As Integer
        Dim SelTop As Integer
        Dim SelBottom As Integer
        Dim LineLength As Integer
        Dim LineFromLeft As Integer
        Dim LineFromRight As Integer
        Dim LineFromTop As Integer
        Dim LineFromBottom As Integer
        Dim MidWidth As Integer
        Dim MidHeight As Integer
        Dim PBImage As Bitmap
        Dim G As Graphics
        Dim GPen As Pen

        Try
            ' The division gives a Double that is rounded when stored as an Integer, so an odd
            ' width such as 101 gives 50, using banker's rounding.
            MidWidth = pnlPickBox.Width / 2
            MidHeight = pnlPickBox.Height / 2

            SelLeft = MidWidth - PickBoxSize
            SelRight = MidWidth + PickBoxSize
            SelTop = MidHeight - PickBoxSize
            SelBottom = MidHeight + PickBoxSize

            PBImage = New Bitmap(pnlPickBox.Width, pnlPickBox.Height)
            G = Graphics.FromImage(PBImage)
            GPen = New Pen(Color.White)

            G.Clear(Color.Black)
            G.DrawRectangle(GPen, New Rectangle(SelLeft, SelTop, PickBoxSize * 2, PickBoxSize * 2))
            ' Lines get shorter as the box grows and are cut to zero length once PickBoxSize
            ' reaches 15.
            LineLength = 15 - PickBoxSize
            If LineLength < 0 Then LineLength = 0

            LineFromLeft = SelLeft - LineLength
            LineFromRight = SelRight + LineLength
            LineFromTop = SelTop - LineLength
            LineFromBottom = SelBottom + LineLength

            G.DrawLine(GPen, LineFromLeft, MidHeight, SelLeft, MidHeight)
            G.DrawLine(GPen, LineFromRight, MidHeight, SelRight, MidHeight)

            G.DrawLine(GPen, MidWidth, LineFromTop, MidWidth, SelTop)
            G.DrawLine(GPen, MidWidth, LineFromBottom, MidWidth, SelBottom)

            G.Dispose()
            GPen.Dispose()
            ' The old image is disposed only after the new one is assigned, so the panel never
            ' refers to a disposed bitmap.
            Dim OldImage As Image = pnlPickBox.BackgroundImage
            pnlPickBox.BackgroundImage = PBImage
            If OldImage IsNot Nothing Then OldImage.Dispose()
        Catch ex As Exception
            HandleError(True, ex, "", "DrawPickBox")
        End Try

    End Sub

End Class
