' Stand-in for the DevComponents DotNetBar UI library: its stand-alone controls (ButtonX, CheckBoxX,
' TextBoxX, ComboBoxEx, PanelEx, GroupPanel, ExpandablePanel, ItemPanel), each built on the Windows
' Forms control it stands for, so that the control's own events reach the forms.

Namespace DevComponents.DotNetBar

    ''' <summary>A push button; with SubItems it drops down a menu of them.</summary>
    Public Class ButtonX
        Inherits Button
        Private ReadOnly mSubItems As SubItemsCollection
        Public Property AutoExpandOnClick As Boolean
        ''' <summary>
        ''' ColorTable, HotTrackingStyle and Style are only held here, and the painting below never
        ''' reads them. In DotNetBar they choose the button's colours and look.
        ''' </summary>
        Public Property ColorTable As eButtonColor
        Public Property HotTrackingStyle As eHotTrackingStyle
        Public Property Style As eDotNetBarStyle
        Public Property Checked As Boolean
        Private mColorScheme As New ColorScheme
        Private mTip As ToolTip

        Public Sub New()
            mSubItems = New SubItemsCollection(Nothing)
        End Sub

        ''' <summary>The scheme's bar background becomes the button's back colour.</summary>
        Public Property ColorScheme As ColorScheme
            Get
                Return mColorScheme
            End Get
            Set(ByVal value As ColorScheme)
                mColorScheme = value
                If value IsNot Nothing AndAlso Not value.BarBackground.IsEmpty Then BackColor = value.BarBackground
            End Set
        End Property

        Public Property Tooltip As String
            Get
                Return If(mTip Is Nothing, "", mTip.GetToolTip(Me))
            End Get
            Set(ByVal value As String)
                If mTip Is Nothing Then mTip = New ToolTip()
                mTip.SetToolTip(Me, value)
            End Set
        End Property

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return mSubItems
            End Get
        End Property

        Private mDown As Boolean

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            mDown = (e.Button = MouseButtons.Left)
            MyBase.OnMouseDown(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            mDown = False
            MyBase.OnMouseUp(e)
            Invalidate()
        End Sub

        ''' <summary>The button paints its own caption, which Mono leaves out on low buttons.</summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim r As Rectangle = ClientRectangle
            ControlPaint.DrawButton(g, r, If(Not Enabled, ButtonState.Inactive, If(mDown OrElse Checked, ButtonState.Pushed, ButtonState.Normal)))
            If BackColor.A = 255 AndAlso BackColor <> SystemColors.Control Then
                Using b As New SolidBrush(BackColor) : g.FillRectangle(b, Rectangle.Inflate(r, -2, -2)) : End Using
            End If
            Dim textRect As Rectangle = Rectangle.Inflate(r, -3, 0)
            If Image IsNot Nothing Then
                Dim iy As Integer = (Height - Image.Height) \ 2
                If Text = "" Then
                    g.DrawImage(Image, (Width - Image.Width) \ 2, iy, Image.Width, Image.Height)
                Else
                    g.DrawImage(Image, 4, iy, Image.Width, Image.Height)
                    textRect = New Rectangle(Image.Width + 6, 0, Width - Image.Width - 9, Height)
                End If
            End If
            Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoClipping
            If mSubItems.Count > 0 Then textRect.Width -= 10
            TextRenderer.DrawText(g, Text, Font, textRect, If(Enabled, ForeColor, SystemColors.GrayText), flags)
            If mSubItems.Count > 0 Then
                Dim x As Integer = Width - 11, y As Integer = Height \ 2 - 1
                g.FillPolygon(If(Enabled, SystemBrushes.ControlText, SystemBrushes.GrayText), {New Point(x, y), New Point(x + 6, y), New Point(x + 3, y + 3)})
            End If
            If Focused AndAlso ShowFocusCues Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(r, -3, -3))
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If mSubItems.Count > 0 AndAlso AutoExpandOnClick Then
                Dim menu As New ContextMenuStrip()
                ItemViews.Fill(menu.Items, mSubItems, True)
                menu.Show(Me, New Point(0, Height))
            End If
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>A check box that can also act as a radio button (CheckBoxStyle).</summary>
    Public Class CheckBoxX
        Inherits CheckBox
        Private mStyle As eCheckBoxStyle
        ''' <summary>
        ''' BackgroundStyle is read only for the back colour of a radio-style box. A box of CheckBox
        ''' style paints as a plain Windows Forms check box and ignores it, unlike DotNetBar, where
        ''' the style paints the control's background in either mode.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property CheckValue As Object

        Public Property CheckBoxStyle As eCheckBoxStyle
            Get
                Return mStyle
            End Get
            Set(ByVal value As eCheckBoxStyle)
                mStyle = value
                AutoCheck = (value = eCheckBoxStyle.CheckBox)
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If mStyle = eCheckBoxStyle.RadioButton Then Checked = True
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
            ' A radio-style box unchecks the other radio-style boxes of its container.
            If mStyle = eCheckBoxStyle.RadioButton AndAlso Checked AndAlso Parent IsNot Nothing Then
                For Each c As Control In Parent.Controls
                    Dim other As CheckBoxX = TryCast(c, CheckBoxX)
                    If other IsNot Nothing AndAlso other IsNot Me AndAlso other.CheckBoxStyle = eCheckBoxStyle.RadioButton Then other.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If mStyle <> eCheckBoxStyle.RadioButton Then
                MyBase.OnPaint(e)
                Return
            End If
            If BackgroundStyle.BackColor.A = 255 Then e.Graphics.Clear(BackgroundStyle.BackColor)
            Dim y As Integer = (Height - 13) \ 2
            ControlPaint.DrawRadioButton(e.Graphics, 0, y, 13, 13, If(Checked, ButtonState.Checked, ButtonState.Normal) Or If(Enabled, ButtonState.Normal, ButtonState.Inactive))
            TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(16, 0, Width - 16, Height), If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub
    End Class

    ''' <summary>A text box with a style border (only held).</summary>
    Public Class TextBoxX
        Inherits TextBox
        ''' <summary>
        ''' Border is only held and never painted, unlike DotNetBar, where it draws the text box's
        ''' border.
        ''' </summary>
        Public ReadOnly Property Border As New ElementStyle
        ''' <summary>
        ''' Repaints only the client area through Invalidate, whereas DotNetBar's method refreshes
        ''' the non-client border.
        ''' </summary>
        Public Sub InvalidateNonClient()
            Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' A combo box. Owner-drawn, it draws its items itself: a ComboItem's image and text, or any
    ''' other item's text.
    ''' </summary>
    Public Class ComboBoxEx
        Inherits ComboBox

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 OrElse e.Index >= Items.Count Then Return
            Dim item As Object = Items(e.Index)
            Dim x As Integer = e.Bounds.Left + 1
            Dim ci As DevComponents.Editors.ComboItem = TryCast(item, DevComponents.Editors.ComboItem)
            If ci IsNot Nothing AndAlso ci.Image IsNot Nothing Then
                Dim h As Integer = Math.Min(ci.Image.Height, e.Bounds.Height)
                e.Graphics.DrawImage(ci.Image, x, e.Bounds.Top + (e.Bounds.Height - h) \ 2, ci.Image.Width, h)
                x += ci.Image.Width + 3
            End If
            Dim fore As Color = If((e.State And DrawItemState.Selected) <> 0, SystemColors.HighlightText, ForeColor)
            TextRenderer.DrawText(e.Graphics, GetItemText(item), Font, New Rectangle(x, e.Bounds.Top, e.Bounds.Right - x, e.Bounds.Height), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.NoPrefix)
            e.DrawFocusRectangle()
        End Sub
    End Class

    ''' <summary>A panel with a title line (Text) and a style background.</summary>
    Public Class GroupPanel
        Inherits StyledPanel
        Public ReadOnly Property Style As New ElementStyle
        Public Property DrawTitleBox As Boolean = True

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim inner As Rectangle = StylePainter.PaintElementStyle(e.Graphics, ClientRectangle, Style, BackColor)
            If Text <> "" Then
                Dim h As Integer = Font.Height + 2
                Dim r As New Rectangle(inner.Left + 3, inner.Top, inner.Width - 6, h)
                If DrawTitleBox Then ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid)
                StylePainter.DrawElementText(e.Graphics, r, New ElementStyle With {.TextColor = Style.TextColor, .TextColorSchemePart = Style.TextColorSchemePart}, Text, Font, ForeColor)
            End If
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar

    ''' <summary>The base of GroupPanel and PanelEx: a panel that paints its style and repaints when resized or its Text changes.</summary>
    Public MustInherit Class StyledPanel
        Inherits Panel
        ''' <summary>
        ''' CanvasColor and ColorSchemeStyle are only held and no painting here reads them, unlike
        ''' DotNetBar, where they feed the panel's colours.
        ''' </summary>
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle

        Protected Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
    End Class

    ''' <summary>A panel painted from its Style that shows its Text.</summary>
    Public Class PanelEx
        Inherits StyledPanel
        Public ReadOnly Property Style As New ItemStyle
        Public ReadOnly Property ColorScheme As New ColorScheme

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            StylePainter.PaintItemStyle(e.Graphics, ClientRectangle, Style, BackColor, Text, Font, ForeColor)
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>
    ''' These args carry no Cancel flag, so a handler of ExpandedChanging cannot stop the change as
    ''' it can in DotNetBar.
    ''' </summary>
    Public Class ExpandedChangeEventArgs
        Inherits EventArgs
        Public ReadOnly NewExpandedValue As Boolean
        Public Sub New(ByVal newValue As Boolean)
            NewExpandedValue = newValue
        End Sub
    End Class

    Public Delegate Sub ExpandChangeEventHandler(ByVal sender As Object, ByVal e As ExpandedChangeEventArgs)

    ''' <summary>A panel with a title bar that collapses it to the title and expands it back.</summary>
    Public Class ExpandablePanel
        Inherits PanelEx
        Private ReadOnly mTitle As PanelEx
        Private mExpanded As Boolean = True
        Private mExpandedBounds As Rectangle
        Public ReadOnly Property TitleStyle As ItemStyle
        Public Property CollapseDirection As eCollapseDirection = eCollapseDirection.BottomToTop
        Public Property ExpandOnTitleClick As Boolean
        Public Event ExpandedChanging As ExpandChangeEventHandler
        Public Event ExpandedChanged As ExpandChangeEventHandler

        Public Sub New()
            mTitle = New PanelEx With {.Dock = DockStyle.Top, .Height = 26}
            TitleStyle = mTitle.Style
            Controls.Add(mTitle)
            AddHandler mTitle.Click, AddressOf Title_Click
            AddHandler mTitle.Paint, AddressOf Title_Paint
        End Sub

        Public ReadOnly Property TitlePanel As PanelEx
            Get
                Return mTitle
            End Get
        End Property

        Public Property TitleText As String
            Get
                Return mTitle.Text
            End Get
            Set(ByVal value As String)
                mTitle.Text = value
            End Set
        End Property

        Public Property TitleHeight As Integer
            Get
                Return mTitle.Height
            End Get
            Set(ByVal value As Integer)
                mTitle.Height = value
            End Set
        End Property

        ''' <summary>The bounds the panel takes when expanded.</summary>
        Public Property ExpandedBounds As Rectangle
            Get
                Return If(mExpanded, Bounds, mExpandedBounds)
            End Get
            Set(ByVal value As Rectangle)
                mExpandedBounds = value
                If mExpanded Then Bounds = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return mExpanded
            End Get
            Set(ByVal value As Boolean)
                If value = mExpanded Then Return
                Dim e As New ExpandedChangeEventArgs(value)
                RaiseEvent ExpandedChanging(Me, e)
                If value Then
                    mExpanded = True
                    If mExpandedBounds.Width > 0 OrElse mExpandedBounds.Height > 0 Then Size = mExpandedBounds.Size
                Else
                    mExpandedBounds = Bounds
                    mExpanded = False
                    If CollapseDirection = eCollapseDirection.LeftToRight AndAlso Dock <> DockStyle.Top AndAlso Dock <> DockStyle.Bottom Then
                        Width = TitleHeight
                    Else
                        Height = TitleHeight
                    End If
                End If
                mTitle.Invalidate()
                RaiseEvent ExpandedChanged(Me, e)
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' The title docks first, so other docked controls fill the space below it.
            If e.Control IsNot mTitle Then mTitle.SendToBack()
        End Sub

        Private Sub Title_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim p As Point = mTitle.PointToClient(Cursor.Position)
            If ExpandOnTitleClick OrElse p.X >= mTitle.Width - mTitle.Height Then Expanded = Not Expanded
        End Sub

        Private Sub Title_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            ' The expand button: a chevron at the right end of the title.
            Dim s As Integer = Math.Min(8, mTitle.Height \ 2)
            Dim cx As Integer = mTitle.Width - mTitle.Height \ 2, cy As Integer = mTitle.Height \ 2
            Dim d As Integer = If(mExpanded, -1, 1) * s \ 2
            Using p As New Pen(mTitle.Style.ForeColor.Resolve(ForeColor), 2)
                e.Graphics.DrawLines(p, {New Point(cx - s \ 2, cy - d \ 2), New Point(cx, cy + d \ 2), New Point(cx + s \ 2, cy - d \ 2)})
            End Using
        End Sub
    End Class

    ''' <summary>A panel that lists its items (buttons) as a strip, across or down.</summary>
    Public Class ItemPanel
        Inherits Panel
        Private ReadOnly mStrip As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden, .CanOverflow = False, .RenderMode = ToolStripRenderMode.System}
        Private ReadOnly mItems As SubItemsCollection
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        ''' <summary>
        ''' HorizontalItemAlignment is only held, and the strip's layout never reads it, unlike
        ''' DotNetBar, where it aligns the items.
        ''' </summary>
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment
        Public Property ItemSpacing As Integer
        Public Property LicenseKey As String

        Public Sub New()
            mItems = New SubItemsCollection(Nothing)
            mItems.Changed = AddressOf RecalcLayout
            Controls.Add(mStrip)
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return mItems
            End Get
        End Property

        Public Property LayoutOrientation As eOrientation
            Get
                Return If(mStrip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow, eOrientation.Vertical, eOrientation.Horizontal)
            End Get
            Set(ByVal value As eOrientation)
                mStrip.LayoutStyle = If(value = eOrientation.Vertical, ToolStripLayoutStyle.VerticalStackWithOverflow, ToolStripLayoutStyle.HorizontalStackWithOverflow)
            End Set
        End Property

        Private Sub RecalcLayout()
            mStrip.BackColor = If(BackgroundStyle.BackColor.IsEmpty, BackColor, BackgroundStyle.BackColor)
            mStrip.Font = Font
            ItemViews.Fill(mStrip.Items, mItems, False)
            For Each v As ToolStripItem In mStrip.Items
                v.Margin = New Padding(0, ItemSpacing \ 2, 0, ItemSpacing - ItemSpacing \ 2)
                If LayoutOrientation = eOrientation.Vertical Then v.AutoSize = False : v.Width = mStrip.Width - 4 : v.Height = Math.Max(v.GetPreferredSize(Size.Empty).Height, 24)
            Next
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If mItems IsNot Nothing AndAlso mItems.Count > 0 Then RecalcLayout()
        End Sub
    End Class

End Namespace
