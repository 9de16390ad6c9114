' Implements a font-picker dialog. On load it fills a size list and an alphabetically sorted list
' of installed font families, then selects the entries that match SelectedFont. Picking a family
' rebuilds the style list from the styles that family supports. Changing the style or size builds
' a sample font, stores it in SelectedFont and applies it to the example text box. The InLoad flag
' holds back the style and size rebuilds until loading ends. OK and Cancel only set DialogResult
' and hide the form, so the same instance can be read and shown again.
Option Explicit On
Public Class FontSelectionForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private mStylesEnabled As Boolean = True
    ''' <summary>
    ''' Stays True until Load finishes, so the style and size handlers skip ResizeExample while the
    ''' lists are filled and preselected.
    ''' </summary>
    Private InLoad As Boolean = True

    ''' <summary>
    ''' Pairs a display name with FontStyle bits held as Int32; ToString returns Name, so the style
    ''' list box shows the name.
    ''' </summary>
    Private Structure StyleItem

        Public Name As String
        Public Style As Int32

        Public Sub New(ByVal ThisName As String, ByVal ThisStyle As Int32)
            Name = ThisName
            Style = ThisStyle
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Structure

    Private mSelectedFont As System.Drawing.Font

    Public Property SelectedFont() As System.Drawing.Font
        Get
            Return mSelectedFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            mSelectedFont = Value
        End Set
    End Property

    ''' <summary>
    ''' Load reads this once to grey out the style controls. When it is False, ResizeExample leaves
    ''' the style at its default of zero, which is FontStyle.Regular.
    ''' </summary>
    Public Property StylesEnabled() As Boolean
        Get
            Return mStylesEnabled
        End Get
        Set(ByVal Value As Boolean)
            mStylesEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting lstFont.SelectedIndex fires lstFont_SelectedIndexChanged, which rebuilds lstStyle,
    ''' so the style lookup must come after the font lookup. FindString matches by prefix. A name it
    ''' cannot find leaves the family and size selections unchanged.
    ''' </summary>
    Private Sub SetToSelectedFont()
        If mSelectedFont Is Nothing Then
            ' With no font given, the fifth entry of the alphabetically sorted family list becomes
            ' the default.
            lstFont.SelectedIndex = 4
            Exit Sub
        End If

        Dim Index As Int32 = lstFont.FindString(mSelectedFont.FontFamily.Name)
        If Index >= 0 Then lstFont.SelectedIndex = Index

        If mSelectedFont.Bold Then
            If mSelectedFont.Italic Then
                ' Styles are listed in the order Regular, Italic, Bold, Bold Italic.
                ' FindString("Bold") therefore reaches the plain Bold entry before Bold Italic.
                lstStyle.SelectedIndex = lstStyle.FindString("Bold Italic")
            Else : lstStyle.SelectedIndex = lstStyle.FindString("Bold")
            End If
        ElseIf mSelectedFont.Italic Then
            lstStyle.SelectedIndex = lstStyle.FindString("Italic")
        Else : lstStyle.SelectedIndex = lstStyle.FindString("Regular")
        End If

        ' Size 10 gives "10" and matches the item 10, while 10.5 gives "10.5" and matches nothing,
        ' so the size selection is left as it was.
        Index = lstSize.FindString(mSelectedFont.Size.ToString)
        If Index >= 0 Then lstSize.SelectedIndex = Index
    End Sub

    ''' <summary>
    ''' Runs each time the hidden form is shown again, bringing the lists back in line with whatever
    ''' SelectedFont the caller set in between.
    ''' </summary>
    Private Sub FontSelectionForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        SetToSelectedFont()
    End Sub

    Private Sub FontSelectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Font As System.Drawing.FontFamily
        Dim I As Int32

        Me.BackColor = FormBackgroundColor
        Me.Icon = frmMain.Icon

        Try : lstSize.Items.Clear()
            lstSize.Items.Add(8)
            lstSize.Items.Add(9)
            lstSize.Items.Add(10)
            lstSize.Items.Add(11)
            ' Adds 12, 14, 16, 18 and 20, so the list reads 8, 9, 10, 11, 12, 14, 16, 18, 20, and
            ' index 2 below selects 10.
            For I = 12 To 20 Step 2
                lstSize.Items.Add(I)
            Next

            lstSize.SelectedIndex = 2

            ' Sorted is set before filling, so the default index 4 in SetToSelectedFont counts
            ' into alphabetical order.
            lstFont.Sorted = True
            lstFont.Items.Clear()
            For Each Font In System.Drawing.FontFamily.Families
                lstFont.Items.Add(Font.Name)
            Next

            If Not mStylesEnabled Then
                lstStyle.Enabled = False
                lblStyle.Enabled = False
                Label2.Enabled = False
            Else
                SetToSelectedFont()
            End If

            InLoad = False

        Catch e1 As Exception
            HandleError(True, e1, , "FontSelectionForm_Load")
        End Try
    End Sub

    Private Sub FontSelectionForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Each rectangle starts one pixel left of and above its control, drawing a border just
        ' outside it.
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, lstFont.Left - 1, lstFont.Top - 1, lstFont.Width + 1, lstFont.Height + 1)
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, lstStyle.Left - 1, lstStyle.Top - 1, lstStyle.Width + 1, lstStyle.Height + 1)
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, lstSize.Left - 1, lstSize.Top - 1, lstSize.Width + 1, lstSize.Height + 1)
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, lblFont.Left - 1, lblFont.Top - 1, lblFont.Width + 1, lblFont.Height + 1)
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, lblStyle.Left - 1, lblStyle.Top - 1, lblStyle.Width + 1, lblStyle.Height + 1)
        e.Graphics.DrawRectangle(System.Drawing.Pens.CornflowerBlue, lblSize.Left - 1, lblSize.Top - 1, lblSize.Width + 1, lblSize.Height + 1)
    End Sub

    Private Sub lstFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFont.SelectedIndexChanged
        Dim NewFont As System.Drawing.FontFamily = Nothing

        ' The label keeps the family name that ResizeExample reads later. The FontFamily built
        ' here only probes the available styles and is disposed in Finally.
        Try : lblFont.Text = CStr(lstFont.Items(lstFont.SelectedIndex))
            NewFont = New System.Drawing.FontFamily(lblFont.Text)

            ' Without styles, the sample is rebuilt here in Regular. With styles, setting index 0
            ' below fires the style handler, which rebuilds it.
            If Not mStylesEnabled Then
                lblStyle.Text = "Regular"
                ResizeExample()
            Else
                lblStyle.Text = ""

                lstStyle.Items.Clear()

                If NewFont.IsStyleAvailable(FontStyle.Regular) Then
                    lstStyle.Items.Add(New StyleItem("Regular", FontStyle.Regular))
                End If

                If NewFont.IsStyleAvailable(FontStyle.Italic) Then
                    lstStyle.Items.Add(New StyleItem("Italic", FontStyle.Italic))
                End If

                ' Bold Italic is offered only when both Bold and Italic exist. A family with only
                ' those two gets Italic, Bold, Bold Italic, and index 0 is Italic.
                If NewFont.IsStyleAvailable(FontStyle.Bold) Then
                    lstStyle.Items.Add(New StyleItem("Bold", FontStyle.Bold))

                    If NewFont.IsStyleAvailable(FontStyle.Italic) Then
                        ' Or combines the flags: Bold (1) Or Italic (2) gives 3.
                        lstStyle.Items.Add(New StyleItem("Bold Italic", FontStyle.Bold Or FontStyle.Italic))
                    End If
                End If

                lstStyle.SelectedIndex = 0
            End If

        Catch e1 As Exception
            HandleError(True, e1, , "lstFont_SelectedIndexChanged")
        Finally
            If NewFont IsNot Nothing Then NewFont.Dispose()
        End Try
    End Sub

    Private Sub lstStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstStyle.SelectedIndexChanged
        lblStyle.Text = CType(lstStyle.SelectedItem, StyleItem).Name

        If Not InLoad Then
            ResizeExample()
        End If
    End Sub

    Private Sub lstSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSize.SelectedIndexChanged
        ' The label holds the text that ResizeExample turns into a Single with CSng.
        lblSize.Text = CStr(lstSize.Items(lstSize.SelectedIndex))
        If Not InLoad Then
            ResizeExample()
        End If
    End Sub

    ''' <summary>
    ''' Builds the font from the family and size labels and from the selected StyleItem.
    ''' mSelectedFont is replaced on every change, not only when OK is pressed.
    ''' </summary>
    Private Sub ResizeExample()
        Dim NewStyle As FontStyle
        Dim NewFont As System.Drawing.FontFamily
        Dim NewSize As Single

        Try
            If mStylesEnabled Then NewStyle = CType(CType(lstStyle.SelectedItem, StyleItem).Style, FontStyle)
            NewFont = New System.Drawing.FontFamily(lblFont.Text)
            NewSize = CSng(lblSize.Text)
            mSelectedFont = New Font(NewFont, NewSize, NewStyle)
            txtExample.Font = mSelectedFont

        Catch e1 As Exception
            HandleError(True, e1, , "ResizeExample")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Hide keeps the instance alive, so SelectedFont stays readable and Activated re-syncs the
        ' lists on the next showing.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

End Class
