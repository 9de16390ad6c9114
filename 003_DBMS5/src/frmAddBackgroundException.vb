''' <summary>
''' Dialog for picking a background colour from a combo list of three fixed colours, one custom RGB
''' entry and a "More..." entry that opens a colour picker. The caller presets CurrentColor and
''' CurrentColorIndex. Load fills the list, Activated selects the entry that matches the preset, and
''' each selection change copies the chosen entry's colour and index back into those fields. Picking
''' "More..." runs the picker and files its colour under index 99, reusing or appending a single
''' custom entry. OK and Cancel only set DialogResult and hide the form, so the instance and its
''' properties remain after it closes. BG_COLOR_ITEM supplies the list entries and their display
''' text.
''' </summary>
Public Class frmAddBackgroundException
    Dim mCurColor As Color
    ''' <summary>
    ''' 0 to 2 name the fixed colours and 99 the custom colour; the selection handler never stores
    ''' 100, which is only the "More..." command entry.
    ''' </summary>
    Dim mCurColorIndex As Integer
    Dim InActivate As Boolean

    Public Property CurrentColor() As Color
        Get
            Return mCurColor
        End Get
        Set(ByVal Value As Color)
            mCurColor = Value
        End Set
    End Property

    Public Property CurrentColorIndex() As Integer
        Get
            Return mCurColorIndex
        End Get
        Set(ByVal Value As Integer)
            mCurColorIndex = Value
        End Set
    End Property

    Private Sub frmAddBackgroundException_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Me.BackColor = FormBackgroundColor
        ' Clearing first keeps the list at exactly these four entries, with the fixed colours at
        ' positions 0 to 2; Activated depends on that order.
        cboBackgroundColor.Items.Clear()
        Dim colorItem As New BG_COLOR_ITEM
        colorItem.ColorIndex = 0
        colorItem.Color = GetBGColorFromFLBGIndex(0)
        cboBackgroundColor.Items.Add(colorItem)

        colorItem = New BG_COLOR_ITEM
        colorItem.ColorIndex = 1
        colorItem.Color = GetBGColorFromFLBGIndex(1)
        cboBackgroundColor.Items.Add(colorItem)

        colorItem = New BG_COLOR_ITEM
        colorItem.ColorIndex = 2
        colorItem.Color = GetBGColorFromFLBGIndex(2)
        cboBackgroundColor.Items.Add(colorItem)

        ' Entry 100 carries no colour; choosing it opens the picker rather than selecting a
        ' colour.
        colorItem = New BG_COLOR_ITEM
        colorItem.ColorIndex = 100
        cboBackgroundColor.Items.Add(colorItem)

    End Sub

    Private Sub SetColorFromDialog()
        Dim CLR As ColorDialog = New ColorDialog
        Dim s As String = New String(Microsoft.VisualBasic.ChrW(0), 12)
        Dim i, idx As Integer
        Dim BG_COLOR_ITEM As BG_COLOR_ITEM = Nothing
        Try
            If (CLR.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ' Rebuilding from R, G and B alone makes the stored colour fully opaque, whatever
                ' alpha the picker returned.
                mCurColor = Color.FromArgb(CLR.Color.R, CLR.Color.G, CLR.Color.B)
                mCurColorIndex = 99
                'see if the custom color is in the list...
                Dim bFound As Boolean = False
                ' Both this method and Activated reuse an existing 99 entry, so the list holds at
                ' most one custom colour.
                For i = 0 To cboBackgroundColor.Items.Count - 1
                    BG_COLOR_ITEM = cboBackgroundColor.Items(i)
                    If BG_COLOR_ITEM.ColorIndex = 99 Then
                        bFound = True
                        Exit For
                    End If
                Next i

                ' When no 99 entry is found, BG_COLOR_ITEM still points at the last item scanned,
                ' so a new object is needed rather than a changed one.
                If bFound = True Then
                    BG_COLOR_ITEM.Color = mCurColor    'change the custom color to this new one
                Else
                    'is not in the list...add it
                    BG_COLOR_ITEM = New BG_COLOR_ITEM
                    BG_COLOR_ITEM.Color = mCurColor
                    BG_COLOR_ITEM.ColorIndex = 99
                    cboBackgroundColor.Items.Add(BG_COLOR_ITEM)    'add custom color to the end of the list...
                End If
            End If
            'select the color from our list here
            For i = 0 To cboBackgroundColor.Items.Count - 1
                ' If the picker was cancelled, mCurColorIndex keeps its old value and this loop
                ' moves the selection off "More..." back to the earlier entry; for example, White
                ' (1) is reselected.
                BG_COLOR_ITEM = cboBackgroundColor.Items(i)
                If (BG_COLOR_ITEM.ColorIndex = mCurColorIndex) Then
                    ' Assigning the entry that is already selected would not redraw its changed
                    ' RGB text. Resetting to -1 first forces a real change, and the handler
                    ' ignores the -1 pass.
                    If (cboBackgroundColor.SelectedItem Is BG_COLOR_ITEM) Then
                        cboBackgroundColor.SelectedIndex = -1 'reset it
                    End If
                    ' This assignment fires SelectedValueChanged again, which copies the same
                    ' index and colour back, so the fields stay consistent.
                    cboBackgroundColor.SelectedItem = BG_COLOR_ITEM
                    Exit For
                End If
            Next i
        Catch ex As Exception
            HandleError(True, ex, "", "frmAddBackgroundException.SetColorFromDialog")
        End Try
    End Sub

    Private Sub frmAddBackgroundException_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        InActivate = True
        Try
            ' Indexes 0 to 2 double as list positions because Load adds them in that order.
            If (mCurColorIndex < 3 And mCurColorIndex > -1) Then
                cboBackgroundColor.SelectedIndex = mCurColorIndex
            ElseIf mCurColorIndex = 99 Then
                'CUSTOM COLOR
                Dim bgItem As BG_COLOR_ITEM = Nothing
                For Each existingItem As BG_COLOR_ITEM In cboBackgroundColor.Items
                    If existingItem.ColorIndex = 99 Then
                        bgItem = existingItem
                        Exit For
                    End If
                Next
                ' The custom entry is created here if the picker was never used, so a preset index
                ' of 99 still shows its colour.
                If bgItem Is Nothing Then
                    bgItem = New BG_COLOR_ITEM
                    bgItem.ColorIndex = 99
                    cboBackgroundColor.Items.Add(bgItem)
                End If
                bgItem.Color = mCurColor
                cboBackgroundColor.SelectedItem = bgItem
                ' The entry's text depends on its colour, so the control is redrawn after the
                ' colour changes.
                cboBackgroundColor.Refresh()
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "frmAddBackgroundException_Activated")
        End Try
        InActivate = False
    End Sub


    Private Sub cboBackgroundColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBackgroundColor.SelectedIndexChanged
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hiding instead of closing keeps the form and its chosen colour available to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub cboBackgroundColor_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBackgroundColor.SelectedValueChanged
        Try
            ' A -1 arrives when SetColorFromDialog clears the selection. With nothing selected
            ' there is no item to read.
            If cboBackgroundColor.SelectedIndex = -1 Then Exit Sub
            Dim colorItem As BG_COLOR_ITEM = cboBackgroundColor.SelectedItem
            Select Case colorItem.ColorIndex
                ' "More..." is never stored as the current index; the picker decides the result
                ' instead.
                Case 100
                    SetColorFromDialog()
                Case Else
                    mCurColorIndex = colorItem.ColorIndex
                    mCurColor = colorItem.Color
            End Select
        Catch ex As Exception
            HandleError(True, ex, "", "cboBackgroundColor_SelectedValueChanged")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
End Class

Public Class BG_COLOR_ITEM
    Dim mColor As Color
    Dim mColorIndex As Integer

    Public Property Color() As Color
        Get
            Return mColor
        End Get
        Set(ByVal Value As Color)
            mColor = Value
        End Set
    End Property

    Public Property ColorIndex() As Integer
        Get
            Return mColorIndex
        End Get
        Set(ByVal Value As Integer)
            mColorIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' This supplies the combo box text. Index 99 shows the colour's components, so red 255, green
    ''' 128 and blue 0 give "Custom RGB(255,128,0)". Unknown indexes show as empty.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sRet As String
        Select Case mColorIndex
            Case 0
                sRet = "Black"
            Case 1
                sRet = "White"
            Case 2
                sRet = "Inventor Gray"
            Case 99
                sRet = "Custom RGB(" + mColor.R.ToString + "," + mColor.G.ToString + "," + mColor.B.ToString + ")"
            Case 100
                sRet = "More..."
            Case Else
                sRet = ""
        End Select
        Return sRet
    End Function
End Class

''' <summary>
''' The ColorIndex values of BG_COLOR_ITEM, as its ToString and GetBGColorFromFLBGIndex read them.
''' UNSET marks an entry that holds the current colour only; the options dialog ignores its
''' selection as the -1 of initialisation.
''' </summary>
Public Enum BG_COLOR_PALETTE
    BG_COLOR_UNSET = -1
    BG_COLOR_BLACK = 0
    BG_COLOR_WHITE = 1
    BG_COLOR_GRAY = 2
    BG_COLOR_CUSTOM = 100
End Enum
