' Stand-in for the DevComponents DotNetBar UI library: the style objects of its panels and controls
' (ItemStyle, ElementStyle, ColorScheme), kept as plain values and painted by StylePainter.
Namespace DevComponents.DotNetBar

    ''' <summary>A colour given directly or by a part of the colour scheme.</summary>
    Public Class ColorEx
        Public Property Color As Color = Color.Empty
        Public Property ColorSchemePart As eColorSchemePart = eColorSchemePart.None
        ''' <summary>The colour to paint with: the direct colour, else the scheme part's system colour.</summary>
        Public Function Resolve(ByVal fallback As Color) As Color
            If Not Color.IsEmpty Then Return Color
            Return StylePainter.SchemeColor(ColorSchemePart, fallback)
        End Function
    End Class

    ''' <summary>The style of PanelEx, ExpandablePanel titles and tab panels.</summary>
    Public Class ItemStyle
        Public Property BackColor1 As New ColorEx
        Public Property BackColor2 As New ColorEx
        Public Property BorderColor As New ColorEx
        Public Property ForeColor As New ColorEx
        Public Property Alignment As StringAlignment = StringAlignment.Near
        Public Property LineAlignment As StringAlignment = StringAlignment.Center
        Public Property Border As eBorderType = eBorderType.None
        Public Property BorderWidth As Integer = 1
        Public Property BorderSide As eBorderSide = eBorderSide.All
        Public Property GradientAngle As Integer = 90
        ''' <summary>
        ''' The corner type and diameter are held but never read by StylePainter, so panels paint
        ''' with square corners here, whereas DotNetBar rounds them by these values.
        ''' </summary>
        Public Property CornerType As eCornerType
        Public Property CornerDiameter As Integer
        Public Property WordWrap As Boolean
    End Class

    ''' <summary>The style of GroupPanel, CheckBoxX and ItemPanel backgrounds.</summary>
    Public Class ElementStyle
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColorSchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property BackColor2SchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property BackColorGradientAngle As Integer = 90
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTopWidth As Integer = 1
        Public Property BorderBottomWidth As Integer = 1
        Public Property BorderLeftWidth As Integer = 1
        Public Property BorderRightWidth As Integer = 1
        Public Property BorderColor As Color = Color.Empty
        Public Property BorderColorSchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property CornerType As eCornerType
        Public Property CornerDiameter As Integer
        Public Property TextAlignment As eStyleTextAlignment = eStyleTextAlignment.Near
        Public Property TextLineAlignment As eStyleTextAlignment = eStyleTextAlignment.Center
        Public Property TextColor As Color = Color.Empty
        Public Property TextColorSchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property PaddingTop As Integer
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property [Class] As String = ""
    End Class

    ''' <summary>Colours of bars and items; only held.</summary>
    Public Class ColorScheme
        Public Property ItemDesignTimeBorder As Color
        Public Property BarBackground As Color = Color.Empty
        Public Property BarBackground2 As Color = Color.Empty
        Public Property ItemCheckedBorder As Color = Color.Empty
    End Class

    ''' <summary>Paints the two style kinds onto a control.</summary>
    Friend Module StylePainter

        ''' <summary>
        ''' Scheme parts map to fixed system colours here, and any other part gives the fallback;
        ''' DotNetBar takes them from the active colour scheme instead.
        ''' </summary>
        Public Function SchemeColor(ByVal part As eColorSchemePart, ByVal fallback As Color) As Color
            Select Case part
                Case eColorSchemePart.BarBackground, eColorSchemePart.PanelBackground : Return SystemColors.Control
                Case eColorSchemePart.BarBackground2, eColorSchemePart.PanelBackground2 : Return SystemColors.ControlLight
                Case eColorSchemePart.BarDockedBorder, eColorSchemePart.PanelBorder : Return SystemColors.ControlDark
                Case eColorSchemePart.BarDockedText, eColorSchemePart.ItemText, eColorSchemePart.PanelText : Return SystemColors.ControlText
                Case Else : Return fallback
            End Select
        End Function

        Private Sub FillBack(ByVal g As Graphics, ByVal r As Rectangle, ByVal c1 As Color, ByVal c2 As Color, ByVal angle As Integer)
            If r.Width <= 0 OrElse r.Height <= 0 OrElse c1.IsEmpty Then Return
            If c2.IsEmpty OrElse c2 = c1 Then
                Using b As New SolidBrush(c1) : g.FillRectangle(b, r) : End Using
            Else
                Using b As New Drawing2D.LinearGradientBrush(r, c1, c2, angle) : g.FillRectangle(b, r) : End Using
            End If
        End Sub

        Private Sub DrawSides(ByVal g As Graphics, ByVal r As Rectangle, ByVal c As Color, ByVal l As Integer, ByVal t As Integer, ByVal rt As Integer, ByVal b As Integer)
            Using br As New SolidBrush(c)
                If l > 0 Then g.FillRectangle(br, r.Left, r.Top, l, r.Height)
                If t > 0 Then g.FillRectangle(br, r.Left, r.Top, r.Width, t)
                If rt > 0 Then g.FillRectangle(br, r.Right - rt, r.Top, rt, r.Height)
                If b > 0 Then g.FillRectangle(br, r.Left, r.Bottom - b, r.Width, b)
            End Using
        End Sub

        Public Sub PaintItemStyle(ByVal g As Graphics, ByVal r As Rectangle, ByVal s As ItemStyle, ByVal back As Color, ByVal text As String, ByVal font As Font, ByVal fore As Color)
            Dim c1 As Color = s.BackColor1.Resolve(back)
            FillBack(g, r, c1, s.BackColor2.Resolve(c1), s.GradientAngle)
            ' Any border kind other than None is painted as a flat solid band of BorderWidth on
            ' the chosen sides, whereas DotNetBar draws kinds such as etched, raised and sunken
            ' differently.
            If s.Border <> eBorderType.None Then
                Dim w As Integer = Math.Max(1, s.BorderWidth)
                Dim sd As eBorderSide = s.BorderSide
                DrawSides(g, r, s.BorderColor.Resolve(SystemColors.ControlDark), If((sd And eBorderSide.Left) <> 0, w, 0), If((sd And eBorderSide.Top) <> 0, w, 0), If((sd And eBorderSide.Right) <> 0, w, 0), If((sd And eBorderSide.Bottom) <> 0, w, 0))
            End If
            If Not String.IsNullOrEmpty(text) Then
                Using sf As New StringFormat(), br As New SolidBrush(s.ForeColor.Resolve(fore))
                    sf.Alignment = s.Alignment
                    sf.LineAlignment = s.LineAlignment
                    If Not s.WordWrap Then sf.FormatFlags = StringFormatFlags.NoWrap
                    sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    r.Inflate(-2, -1)
                    g.DrawString(text, font, br, r, sf)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Every alignment other than Center becomes Near here, whereas DotNetBar places Far text
        ''' at the far edge.
        ''' </summary>
        Private Function ToAlign(ByVal a As eStyleTextAlignment) As StringAlignment
            Return If(a = eStyleTextAlignment.Center, StringAlignment.Center, StringAlignment.Near)
        End Function

        Public Function BackOf(ByVal s As ElementStyle, ByVal fallback As Color) As Color
            Return If(s.BackColor.IsEmpty, SchemeColor(s.BackColorSchemePart, fallback), s.BackColor)
        End Function

        ''' <summary>Paints background and border; returns the area inside the border.</summary>
        Public Function PaintElementStyle(ByVal g As Graphics, ByVal r As Rectangle, ByVal s As ElementStyle, ByVal back As Color) As Rectangle
            Dim c1 As Color = BackOf(s, back)
            Dim c2 As Color = If(s.BackColor2.IsEmpty, SchemeColor(s.BackColor2SchemePart, c1), s.BackColor2)
            FillBack(g, r, c1, c2, s.BackColorGradientAngle)
            Dim l As Integer = If(s.BorderLeft = eStyleBorderType.None, 0, s.BorderLeftWidth)
            Dim t As Integer = If(s.BorderTop = eStyleBorderType.None, 0, s.BorderTopWidth)
            Dim rt As Integer = If(s.BorderRight = eStyleBorderType.None, 0, s.BorderRightWidth)
            Dim b As Integer = If(s.BorderBottom = eStyleBorderType.None, 0, s.BorderBottomWidth)
            Dim bc As Color = If(s.BorderColor.IsEmpty, SchemeColor(s.BorderColorSchemePart, SystemColors.ControlDark), s.BorderColor)
            DrawSides(g, r, bc, l, t, rt, b)
            Return Rectangle.FromLTRB(r.Left + l + s.PaddingLeft, r.Top + t + s.PaddingTop, r.Right - rt - s.PaddingRight, r.Bottom - b - s.PaddingBottom)
        End Function

        Public Sub DrawElementText(ByVal g As Graphics, ByVal r As Rectangle, ByVal s As ElementStyle, ByVal text As String, ByVal font As Font, ByVal fore As Color)
            If String.IsNullOrEmpty(text) Then Return
            Using sf As New StringFormat(), br As New SolidBrush(If(s.TextColor.IsEmpty, SchemeColor(s.TextColorSchemePart, fore), s.TextColor))
                sf.Alignment = ToAlign(s.TextAlignment)
                sf.LineAlignment = ToAlign(s.TextLineAlignment)
                g.DrawString(text, font, br, r, sf)
            End Using
        End Sub
    End Module

End Namespace
