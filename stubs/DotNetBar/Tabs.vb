' Stand-in for the DevComponents DotNetBar UI library: its tab control (TabControl, TabStrip,
' TabItem, TabControlPanel). The strip paints the tabs and selects one on a click; the control
' shows the selected tab's panel and raises the tab events.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Class TabStripTabChangedEventArgs
        Inherits EventArgs
        Public ReadOnly NewTab As TabItem
        Public Sub New(ByVal newTab As TabItem)
            Me.NewTab = newTab
        End Sub
    End Class

    Public Class TabStripTabChangingEventArgs
        Inherits TabStripTabChangedEventArgs
        Public ReadOnly OldTab As TabItem
        Public Property Cancel As Boolean
        Public Sub New(ByVal oldTab As TabItem, ByVal newTab As TabItem)
            MyBase.New(newTab)
            Me.OldTab = oldTab
        End Sub
    End Class

    Public Class TabStripActionEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub TabStripTabChangingEventHandler(ByVal sender As Object, ByVal e As TabStripTabChangingEventArgs)
    Public Delegate Sub TabStripTabChangedEventHandler(ByVal sender As Object, ByVal e As TabStripTabChangedEventArgs)
    Public Delegate Sub TabStripActionEventHandler(ByVal sender As Object, ByVal e As TabStripActionEventArgs)

    ''' <summary>One tab; its AttachedControl is shown while it is selected.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class TabItem
        Inherits Component
        Friend mStrip As TabStrip
        Private mText As String = ""
        Private mVisible As Boolean = True
        Private mImageIndex As Integer = -1
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property AttachedControl As Control
        Public Property CloseButtonVisible As Boolean = True
        Friend Bounds As Rectangle
        Public Event MouseUp As MouseEventHandler
        Public Event MouseEnter As EventHandler
        Public Event MouseLeave As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property IsSelected As Boolean
            Get
                Return mStrip IsNot Nothing AndAlso mStrip.Owner.SelectedTab Is Me
            End Get
        End Property

        Public ReadOnly Property Parent As TabStrip
            Get
                Return mStrip
            End Get
        End Property

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = If(value, "")
                If mStrip IsNot Nothing Then mStrip.Invalidate()
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return mImageIndex
            End Get
            Set(ByVal value As Integer)
                mImageIndex = value
                If mStrip IsNot Nothing Then mStrip.Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                If mStrip IsNot Nothing Then mStrip.Owner.OnTabVisibleChanged(Me)
            End Set
        End Property

        Friend Sub OnMouseUp(ByVal e As MouseEventArgs)
            RaiseEvent MouseUp(Me, e)
        End Sub
        Friend Sub OnMouseEnter()
            RaiseEvent MouseEnter(Me, EventArgs.Empty)
        End Sub
        Friend Sub OnMouseLeave()
            RaiseEvent MouseLeave(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The tabs of a TabControl.</summary>
    Public Class TabsCollection
        Inherits NamedCollection(Of TabItem)
        Private ReadOnly mOwner As TabControl

        Friend Sub New(ByVal owner As TabControl)
            MyBase.New(Function(t) t.Name)
            mOwner = owner
        End Sub

        Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
            mOwner.OnTabAdded(CType(value, TabItem))
        End Sub

        Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
            mOwner.OnTabRemoved(CType(value, TabItem))
        End Sub
    End Class

    ''' <summary>The strip that paints a TabControl's tabs.</summary>
    Public Class TabStrip
        Inherits Control
        Friend ReadOnly Owner As TabControl
        Private mHot As TabItem

        Friend Sub New(ByVal owner As TabControl)
            Me.Owner = owner
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public Property SelectedTab As TabItem
            Get
                Return Owner.SelectedTab
            End Get
            Set(ByVal value As TabItem)
                Owner.SelectedTab = value
            End Set
        End Property

        Private ReadOnly Property Vertical As Boolean
            Get
                Return Owner.TabAlignment = eTabStripAlignment.Left
            End Get
        End Property

        ''' <summary>How thick the strip is across its tabs.</summary>
        Friend Function Thickness() As Integer
            Dim t As Integer = Font.Height + 8
            If Owner.FixedTabSize.Height > 0 Then t = Owner.FixedTabSize.Height + 4
            If Owner.ImageList IsNot Nothing Then t = Math.Max(t, Owner.ImageList.ImageSize.Height + 8)
            Return t
        End Function

        Private Function CloseShown(ByVal t As TabItem) As Boolean
            Return Owner.CloseButtonOnTabsVisible AndAlso t.CloseButtonVisible
        End Function

        ''' <summary>
        ''' Only FixedTabSize.Height is used in this stub, and only by Thickness. Its Width never
        ''' sets a tab's length, which always comes from the text, image and close box. In DotNetBar
        ''' a non-zero Width fixes the tab width.
        ''' </summary>
        Private Sub LayoutTabs(ByVal g As Graphics)
            Dim pos As Integer = 2
            For Each t As TabItem In Owner.Tabs
                If Not t.Visible Then t.Bounds = Rectangle.Empty : Continue For
                Dim f As Font = If(t Is Owner.SelectedTab AndAlso Owner.SelectedTabFont IsNot Nothing, Owner.SelectedTabFont, Font)
                Dim len As Integer = TextRenderer.MeasureText(g, t.Text.Replace("&", ""), f).Width + 10
                If Owner.ImageList IsNot Nothing AndAlso t.ImageIndex >= 0 Then len += Owner.ImageList.ImageSize.Width + 2
                If CloseShown(t) Then len += 14
                t.Bounds = If(Vertical, New Rectangle(0, pos, Width - 2, len), New Rectangle(pos, 0, len, Height - 1))
                pos += len + 1
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(Owner.BackColor)
            LayoutTabs(g)
            For Each t As TabItem In Owner.Tabs
                If t.Bounds.IsEmpty Then Continue For
                Dim sel As Boolean = t Is Owner.SelectedTab
                Dim r As Rectangle = t.Bounds
                Using b As New SolidBrush(If(sel, SystemColors.Window, If(t Is mHot, SystemColors.ControlLightLight, SystemColors.Control)))
                    g.FillRectangle(b, r)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, r)
                Dim f As Font = If(sel AndAlso Owner.SelectedTabFont IsNot Nothing, Owner.SelectedTabFont, Font)
                Dim content As Rectangle = r
                If Owner.ImageList IsNot Nothing AndAlso t.ImageIndex >= 0 AndAlso t.ImageIndex < Owner.ImageList.Images.Count Then
                    Dim img As Image = Owner.ImageList.Images(t.ImageIndex)
                    If Vertical Then
                        g.DrawImage(img, r.Left + (r.Width - img.Width) \ 2, r.Top + 3, img.Width, img.Height)
                        content = New Rectangle(r.Left, r.Top + img.Height + 5, r.Width, r.Height - img.Height - 5)
                    Else
                        g.DrawImage(img, r.Left + 3, r.Top + (r.Height - img.Height) \ 2, img.Width, img.Height)
                        content = New Rectangle(r.Left + img.Width + 5, r.Top, r.Width - img.Width - 5, r.Height)
                    End If
                End If
                If CloseShown(t) Then
                    Dim cr As Rectangle = CloseBox(t)
                    g.DrawLine(SystemPens.ControlDarkDark, cr.Left, cr.Top, cr.Right, cr.Bottom)
                    g.DrawLine(SystemPens.ControlDarkDark, cr.Left, cr.Bottom, cr.Right, cr.Top)
                    If Not Vertical Then content.Width -= 14
                End If
                Using sf As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show}
                    If Vertical Then
                        ' Text down a vertical tab: drawn turned a quarter round its centre.
                        Dim st As Drawing2D.GraphicsState = g.Save()
                        g.TranslateTransform(content.Left + content.Width / 2.0F, content.Top + content.Height / 2.0F)
                        g.RotateTransform(90)
                        g.DrawString(t.Text, f, SystemBrushes.ControlText, New RectangleF(-content.Height / 2.0F, -content.Width / 2.0F, content.Height, content.Width), sf)
                        g.Restore(st)
                    Else
                        g.DrawString(t.Text, f, SystemBrushes.ControlText, content, sf)
                    End If
                End Using
            Next
        End Sub

        Private Function CloseBox(ByVal t As TabItem) As Rectangle
            Return New Rectangle(t.Bounds.Right - 12, t.Bounds.Top + (t.Bounds.Height - 7) \ 2, 7, 7)
        End Function

        Private Function TabAt(ByVal p As Point) As TabItem
            For Each t As TabItem In Owner.Tabs
                If t.Bounds.Contains(p) Then Return t
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim t As TabItem = TabAt(e.Location)
            If t Is Nothing Then Return
            If e.Button = MouseButtons.Left AndAlso CloseShown(t) AndAlso Rectangle.Inflate(CloseBox(t), 3, 3).Contains(e.Location) Then
                Owner.SelectedTab = t
                If Owner.SelectedTab Is t Then Owner.CloseTab(t)
                Return
            End If
            Owner.SelectedTab = t
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim t As TabItem = TabAt(e.Location)
            If t IsNot Nothing Then t.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim t As TabItem = TabAt(e.Location)
            If t IsNot mHot Then
                If mHot IsNot Nothing Then mHot.OnMouseLeave()
                mHot = t
                If t IsNot Nothing Then t.OnMouseEnter()
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If mHot IsNot Nothing Then mHot.OnMouseLeave() : mHot = Nothing : Invalidate()
        End Sub
    End Class

    ''' <summary>A tab strip with a panel (TabControlPanel) for each tab.</summary>
    Public Class TabControl
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly mTabs As TabsCollection
        Private ReadOnly mStrip As TabStrip
        Private mSelected As TabItem
        Private mPendingIndex As Integer = -1
        Private mInit As Boolean
        Private mAlignment As eTabStripAlignment = eTabStripAlignment.Top
        Private mImageList As ImageList
        Private mFixedTabSize As Size
        ''' <summary>
        ''' In this stub Animate, CanReorderTabs and TabLayoutType are only stored, and no code
        ''' reads them. Tabs never animate, can't be dragged into a new order, and are always laid
        ''' out one after another in a single row. In DotNetBar these properties drive tab
        ''' animation, drag reordering and the choice of layout.
        ''' </summary>
        Public Property Animate As Boolean
        Public Property CanReorderTabs As Boolean
        Public Property CloseButtonOnTabsVisible As Boolean
        Public Property SelectedTabFont As Font
        Public Property TabLayoutType As eTabLayoutType
        Public Event SelectedTabChanging As TabStripTabChangingEventHandler
        Public Event SelectedTabChanged As TabStripTabChangedEventHandler
        Public Event TabItemClose As TabStripActionEventHandler
        Public Event TabRemoved As EventHandler

        Public Sub New()
            mTabs = New TabsCollection(Me)
            mStrip = New TabStrip(Me)
            Controls.Add(mStrip)
            PlaceStrip()
        End Sub

        Public ReadOnly Property Tabs As TabsCollection
            Get
                Return mTabs
            End Get
        End Property

        Public ReadOnly Property TabStrip As TabStrip
            Get
                Return mStrip
            End Get
        End Property

        Public Property TabAlignment As eTabStripAlignment
            Get
                Return mAlignment
            End Get
            Set(ByVal value As eTabStripAlignment)
                mAlignment = value
                PlaceStrip()
            End Set
        End Property

        Public Property ImageList As ImageList
            Get
                Return mImageList
            End Get
            Set(ByVal value As ImageList)
                mImageList = value
                PlaceStrip()
            End Set
        End Property

        Public Property FixedTabSize As Size
            Get
                Return mFixedTabSize
            End Get
            Set(ByVal value As Size)
                mFixedTabSize = value
                PlaceStrip()
            End Set
        End Property

        Private Sub PlaceStrip()
            If mStrip Is Nothing Then Return
            mStrip.Dock = CType(Choose(mAlignment + 1, DockStyle.Top, DockStyle.Bottom, DockStyle.Left), DockStyle)
            If mAlignment >= eTabStripAlignment.Left Then mStrip.Width = mStrip.Thickness() Else mStrip.Height = mStrip.Thickness()
            mStrip.Invalidate()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            PlaceStrip()
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' The strip docks before the panels, so a filling panel takes the space beside it.
            If e.Control IsNot mStrip Then
                mStrip.SendToBack()
                e.Control.Visible = (mSelected IsNot Nothing AndAlso mSelected.AttachedControl Is e.Control)
            End If
        End Sub

        Public Property SelectedTab As TabItem
            Get
                Return mSelected
            End Get
            Set(ByVal value As TabItem)
                If value Is mSelected OrElse (value IsNot Nothing AndAlso Not mTabs.Contains(value)) Then Return
                Dim old As TabItem = mSelected
                If Not mInit Then
                    Dim e As New TabStripTabChangingEventArgs(old, value)
                    RaiseEvent SelectedTabChanging(Me, e)
                    If e.Cancel OrElse mSelected IsNot old Then Return
                End If
                mSelected = value
                ShowSelected()
                If Not mInit Then RaiseEvent SelectedTabChanged(Me, New TabStripTabChangedEventArgs(value))
            End Set
        End Property

        Public ReadOnly Property SelectedPanel As TabControlPanel
            Get
                Return If(mSelected Is Nothing, Nothing, TryCast(mSelected.AttachedControl, TabControlPanel))
            End Get
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return If(mSelected Is Nothing, -1, mTabs.IndexOf(mSelected))
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < mTabs.Count Then SelectedTab = mTabs(value) Else mPendingIndex = value
            End Set
        End Property

        Private Sub ShowSelected()
            For Each t As TabItem In mTabs
                If t.AttachedControl IsNot Nothing AndAlso t IsNot mSelected Then t.AttachedControl.Visible = False
            Next
            If mSelected IsNot Nothing AndAlso mSelected.AttachedControl IsNot Nothing Then
                mSelected.AttachedControl.Visible = True
                mSelected.AttachedControl.BringToFront()
            End If
            mStrip.Invalidate()
        End Sub

        Friend Sub OnTabAdded(ByVal t As TabItem)
            t.mStrip = mStrip
            If mSelected Is Nothing AndAlso (mPendingIndex < 0 OrElse mTabs.IndexOf(t) = mPendingIndex) AndAlso t.Visible Then
                mPendingIndex = -1
                Dim wasInit As Boolean = mInit
                mInit = True
                SelectedTab = t
                mInit = wasInit
            End If
            ShowSelected()
        End Sub

        Friend Sub OnTabRemoved(ByVal t As TabItem)
            t.mStrip = Nothing
            If t.AttachedControl IsNot Nothing AndAlso t.AttachedControl.Parent Is Me Then Controls.Remove(t.AttachedControl)
            If t Is mSelected Then
                mSelected = Nothing
                Dim nextTab As TabItem = mTabs.Cast(Of TabItem).FirstOrDefault(Function(x) x.Visible)
                If nextTab IsNot Nothing Then SelectedTab = nextTab Else ShowSelected()
            End If
            mStrip.Invalidate()
            RaiseEvent TabRemoved(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnTabVisibleChanged(ByVal t As TabItem)
            If Not t.Visible AndAlso t Is mSelected Then
                Dim nextTab As TabItem = mTabs.Cast(Of TabItem).FirstOrDefault(Function(x) x.Visible)
                If nextTab IsNot Nothing Then SelectedTab = nextTab
            End If
            mStrip.Invalidate()
        End Sub

        ''' <summary>The close button of a tab: TabItemClose may keep the tab.</summary>
        Friend Sub CloseTab(ByVal t As TabItem)
            Dim e As New TabStripActionEventArgs()
            RaiseEvent TabItemClose(Me, e)
            If mTabs.Contains(t) Then mTabs.Remove(t)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit = False
            If mPendingIndex >= 0 AndAlso mPendingIndex < mTabs.Count Then
                mInit = True
                SelectedTab = mTabs(mPendingIndex)
                mInit = False
            End If
            mPendingIndex = -1
            ShowSelected()
        End Sub
    End Class

    ''' <summary>The panel a tab shows, painted from its Style.</summary>
    Public Class TabControlPanel
        Inherits Panel
        Private mTabItem As TabItem
        Public ReadOnly Property Style As New ItemStyle

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property TabItem As TabItem
            Get
                Return mTabItem
            End Get
            Set(ByVal value As TabItem)
                mTabItem = value
                If value IsNot Nothing Then value.AttachedControl = Me
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            StylePainter.PaintItemStyle(e.Graphics, ClientRectangle, Style, BackColor, "", Font, ForeColor)
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
