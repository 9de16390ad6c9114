' Stand-in for the DevComponents DotNetBar UI library: DotNetBarManager, Bar, DockSite and the
' document dock. A bar shows its items through a Windows Forms MenuStrip, StatusStrip or ToolStrip,
' or, docked as a document bar, its DockContainerItems as tab pages. The manager finds items by
' name, raises the item events and writes/reads the bars' items as XML (Save/LoadDefinition).
Imports System.ComponentModel
Imports System.Xml

Namespace DevComponents.DotNetBar

    Public Class EndUserCustomizeEventArgs
        Inherits EventArgs
    End Class

    Public Class DockTabChangeEventArgs
        Inherits EventArgs
        Public ReadOnly NewTab As DockContainerItem
        Public Sub New(ByVal newTab As DockContainerItem)
            Me.NewTab = newTab
        End Sub
    End Class

    Public Class DockTabClosingEventArgs
        Inherits EventArgs
        Public ReadOnly DockContainerItem As DockContainerItem
        Public Property RemoveDockTab As Boolean
        Public Sub New(ByVal item As DockContainerItem)
            DockContainerItem = item
        End Sub
    End Class

    Public Delegate Sub DockTabChangeEventHandler(ByVal sender As Object, ByVal e As DockTabChangeEventArgs)
    Public Delegate Sub DockTabClosingEventHandler(ByVal sender As Object, ByVal e As DockTabClosingEventArgs)
    Public Delegate Sub EndUserCustomizeEventHandler(ByVal sender As Object, ByVal e As EndUserCustomizeEventArgs)

    ''' <summary>Holds the form's bars' items, finds them by name, dispatches shortcuts and raises the item events.</summary>
    Public Class DotNetBarManager
        Inherits Component
        Private mParentForm As Form
        Private ReadOnly mItems As Items
        Private ReadOnly mSites(8) As DockSite
        Public ReadOnly Property AutoDispatchShortcuts As New List(Of eShortcut)
        Public Property DefinitionName As String = ""
        ''' <summary>
        ''' EnableFullSizeDock, LicenseKey and Style are only stored in this stub. Bars are drawn
        ''' with the standard Windows Forms strips whatever Style says, unlike DotNetBar, where
        ''' Style changes how bars and menus look.
        ''' </summary>
        Public Property EnableFullSizeDock As Boolean
        Public Property Images As ImageList
        Public Property LicenseKey As String
        Public Property Style As eDotNetBarStyle

        Public Event ItemClick As EventHandler
        Public Event ItemTextChanged As EventHandler
        Public Event TextBoxItemTextChanged As EventHandler
        Public Event LostFocus As EventHandler
        Public Event PopupShowing As EventHandler
        Public Event ExpandedChange As EventHandler
        Public Event ItemAdded As EventHandler
        ''' <summary>
        ''' Nothing in this stub raises CustomizeStartItemDrag, EndUserCustomize or BarTearOff,
        ''' because it has no end-user customization and no tearing off of bars, unlike DotNetBar,
        ''' which raises them when the user does these things.
        ''' </summary>
        Public Event CustomizeStartItemDrag As EventHandler
        Public Event EndUserCustomize As EndUserCustomizeEventHandler
        Public Event BarTearOff As EventHandler

        Public Sub New()
            mItems = New Items(Me)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property Items As Items
            Get
                Return mItems
            End Get
        End Property

        Public Property ParentForm As Form
            Get
                Return mParentForm
            End Get
            Set(ByVal value As Form)
                If mParentForm IsNot Nothing Then RemoveHandler mParentForm.KeyDown, AddressOf Form_KeyDown
                mParentForm = value
                If value IsNot Nothing Then
                    value.KeyPreview = True
                    AddHandler value.KeyDown, AddressOf Form_KeyDown
                End If
            End Set
        End Property

        Private Function Site(ByVal i As Integer, ByVal v As DockSite) As DockSite
            mSites(i) = v
            If v IsNot Nothing Then v.Manager = Me
            Return v
        End Function

        Public Property LeftDockSite As DockSite
            Get
                Return mSites(0)
            End Get
            Set(ByVal value As DockSite)
                Site(0, value)
            End Set
        End Property
        Public Property RightDockSite As DockSite
            Get
                Return mSites(1)
            End Get
            Set(ByVal value As DockSite)
                Site(1, value)
            End Set
        End Property
        Public Property TopDockSite As DockSite
            Get
                Return mSites(2)
            End Get
            Set(ByVal value As DockSite)
                Site(2, value)
            End Set
        End Property
        Public Property BottomDockSite As DockSite
            Get
                Return mSites(3)
            End Get
            Set(ByVal value As DockSite)
                Site(3, value)
            End Set
        End Property
        Public Property FillDockSite As DockSite
            Get
                Return mSites(4)
            End Get
            Set(ByVal value As DockSite)
                Site(4, value)
            End Set
        End Property
        Public Property ToolbarLeftDockSite As DockSite
            Get
                Return mSites(5)
            End Get
            Set(ByVal value As DockSite)
                Site(5, value)
            End Set
        End Property
        Public Property ToolbarRightDockSite As DockSite
            Get
                Return mSites(6)
            End Get
            Set(ByVal value As DockSite)
                Site(6, value)
            End Set
        End Property
        Public Property ToolbarTopDockSite As DockSite
            Get
                Return mSites(7)
            End Get
            Set(ByVal value As DockSite)
                Site(7, value)
            End Set
        End Property
        Public Property ToolbarBottomDockSite As DockSite
            Get
                Return mSites(8)
            End Get
            Set(ByVal value As DockSite)
                Site(8, value)
            End Set
        End Property

        ''' <summary>The bars in the manager's dock sites.</summary>
        Public ReadOnly Property Bars As Bars
            Get
                Dim list As New Bars()
                For Each s As DockSite In mSites
                    If s IsNot Nothing Then CollectBars(s, list)
                Next
                Return list
            End Get
        End Property

        Private Shared Sub CollectBars(ByVal c As Control, ByVal list As Bars)
            For Each child As Control In c.Controls
                If TypeOf child Is Bar Then
                    list.Add(CType(child, Bar))
                Else
                    CollectBars(child, list)
                End If
            Next
        End Sub

        ''' <summary>Every item of the manager and of its bars, sub items included.</summary>
        Friend Function AllItems() As List(Of BaseItem)
            Dim all As New List(Of BaseItem)
            For Each b As Bar In Bars
                AddAll(b.Items, all)
            Next
            AddAll(mItems, all)
            Return all
        End Function

        Private Shared Sub AddAll(ByVal items As SubItemsCollection, ByVal all As List(Of BaseItem))
            For Each i As BaseItem In items
                all.Add(i)
                AddAll(i.SubItems, all)
            Next
        End Sub

        ''' <summary>The first item of that name on the bars or in Items; Nothing if there is none.</summary>
        Public Function GetItem(ByVal ItemName As String) As BaseItem
            For Each i As BaseItem In AllItems()
                If i.Name = ItemName Then Return i
            Next
            Return Nothing
        End Function

        ''' <summary>All items of that name.</summary>
        Public Function GetItems(ByVal ItemName As String) As ArrayList
            Dim found As New ArrayList()
            For Each i As BaseItem In AllItems()
                If i.Name = ItemName AndAlso Not found.Contains(i) Then found.Add(i)
            Next
            Return found
        End Function

        Public Function GetItemBar(ByVal item As BaseItem) As Bar
            Return item.ContainerBar
        End Function

        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyData = Keys.None Then Return
            Dim item As BaseItem = Nothing
            For Each i As BaseItem In AllItems()
                Dim b As ButtonItem = TryCast(i, ButtonItem)
                If b IsNot Nothing AndAlso b.Enabled AndAlso b.Shortcuts.Contains(CType(e.KeyData, eShortcut)) Then item = b : Exit For
            Next
            If item Is Nothing Then Return
            ' Editing keys stay with a focused text box or combo box.
            If AutoDispatchShortcuts.Contains(CType(e.KeyData, eShortcut)) Then
                Dim c As Control = mParentForm.ActiveControl
                Do While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing
                    c = CType(c, ContainerControl).ActiveControl
                Loop
                If TypeOf c Is TextBoxBase OrElse TypeOf c Is ComboBox Then Return
            End If
            e.Handled = True
            e.SuppressKeyPress = True
            item.RaiseClick()
        End Sub

        Friend Sub OnItemClick(ByVal item As BaseItem)
            RaiseEvent ItemClick(item, EventArgs.Empty)
        End Sub
        Friend Sub OnItemLostFocus(ByVal item As BaseItem)
            RaiseEvent LostFocus(item, EventArgs.Empty)
        End Sub
        Friend Sub OnItemTextChanged(ByVal item As BaseItem)
            RaiseEvent ItemTextChanged(item, EventArgs.Empty)
        End Sub
        Friend Sub OnTextBoxItemTextChanged(ByVal item As BaseItem)
            RaiseEvent TextBoxItemTextChanged(item, EventArgs.Empty)
        End Sub
        Friend Sub OnPopupShowing(ByVal item As BaseItem)
            RaiseEvent PopupShowing(item, EventArgs.Empty)
        End Sub
        Friend Sub OnExpandedChange(ByVal item As BaseItem)
            RaiseEvent ExpandedChange(item, EventArgs.Empty)
        End Sub
        Friend Sub OnItemAdded(ByVal item As BaseItem)
            RaiseEvent ItemAdded(item, EventArgs.Empty)
        End Sub

#Region "Definition file"
        Private Const DefinitionRoot As String = "BarDefinition"

        ''' <summary>Writes the manager's items and each bar's items to an XML file.</summary>
        Public Sub SaveDefinition(ByVal FileName As String)
            Dim doc As New XmlDocument()
            Dim root As XmlElement = doc.CreateElement(DefinitionRoot)
            doc.AppendChild(root)
            WriteItems(root.AppendChild(doc.CreateElement("Items")), mItems)
            For Each b As Bar In Bars
                If b.DockSide = eDockSide.Document Then Continue For
                Dim be As XmlElement = doc.CreateElement("Bar")
                be.SetAttribute("Name", b.Name)
                be.SetAttribute("Visible", b.Visible.ToString())
                root.AppendChild(be)
                WriteItems(be, b.Items)
            Next
            doc.Save(FileName)
        End Sub

        ''' <summary>Replaces the manager's items and the named bars' items by those in the file.</summary>
        Public Sub LoadDefinition(ByVal FileName As String)
            Dim doc As New XmlDocument()
            doc.Load(FileName)
            Dim root As XmlElement = doc.DocumentElement
            If root.Name <> DefinitionRoot Then Throw New FormatException(FileName & " is not a bar definition file.")
            Dim bars As Bars = Me.Bars
            For Each e As XmlElement In root.ChildNodes
                If e.Name = "Items" Then
                    Dim loaded As List(Of BaseItem) = ReadItems(e, mItems)
                    mItems.Clear()
                    For Each i As BaseItem In loaded
                        mItems.Add(i)
                    Next
                ElseIf e.Name = "Bar" Then
                    Dim b As Bar = bars(e.GetAttribute("Name"))
                    If b Is Nothing Then Continue For
                    b.Items.Clear()
                    b.Items.AddRange(ReadItems(e, Nothing).ToArray())
                    b.Visible = Boolean.Parse(e.GetAttribute("Visible"))
                End If
            Next
        End Sub

        Private Shared Sub WriteItems(ByVal parent As XmlNode, ByVal items As SubItemsCollection)
            For Each i As BaseItem In items
                Dim e As XmlElement = parent.OwnerDocument.CreateElement("Item")
                e.SetAttribute("Type", i.GetType().Name)
                For Each p As String In ItemProperties(i)
                    Dim v As Object = CallByName(i, p, CallType.Get)
                    e.SetAttribute(p, Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                Next
                Dim b As ButtonItem = TryCast(i, ButtonItem)
                If b IsNot Nothing Then e.SetAttribute("Shortcuts", String.Join(",", b.Shortcuts.Select(Function(s) s.ToString()).ToArray()))
                parent.AppendChild(e)
                WriteItems(e, i.SubItems)
            Next
        End Sub

        Private Shared Function ReadItems(ByVal parent As XmlElement, ByVal existing As SubItemsCollection) As List(Of BaseItem)
            Dim list As New List(Of BaseItem)
            For Each e As XmlElement In parent.ChildNodes
                Dim t As Type = GetType(BaseItem).Assembly.GetType("DevComponents.DotNetBar." & e.GetAttribute("Type"))
                If t Is Nothing Then Continue For
                Dim i As BaseItem = CType(Activator.CreateInstance(t), BaseItem)
                For Each p As String In ItemProperties(i)
                    If Not e.HasAttribute(p) Then Continue For
                    Dim pt As Type = t.GetProperty(p).PropertyType
                    Dim s As String = e.GetAttribute(p)
                    Dim v As Object = If(pt.IsEnum, [Enum].Parse(pt, s), Convert.ChangeType(s, pt, Globalization.CultureInfo.InvariantCulture))
                    CallByName(i, p, CallType.Let, v)
                Next
                Dim b As ButtonItem = TryCast(i, ButtonItem)
                If b IsNot Nothing AndAlso e.GetAttribute("Shortcuts") <> "" Then
                    For Each s As String In e.GetAttribute("Shortcuts").Split(","c)
                        b.Shortcuts.Add(CType([Enum].Parse(GetType(eShortcut), s), eShortcut))
                    Next
                End If
                i.SubItems.AddRange(ReadItems(e, Nothing).ToArray())
                list.Add(i)
            Next
            Return list
        End Function

        ''' <summary>The properties kept in a definition file for an item.</summary>
        Private Shared Function ItemProperties(ByVal i As BaseItem) As String()
            Dim common() As String = {"Name", "GlobalName", "GlobalItem", "Text", "Tooltip", "Category", "Description", "BeginGroup", "Visible", "Enabled", "ItemAlignment"}
            If TypeOf i Is ButtonItem Then Return common.Concat({"ImageIndex", "Checked", "OptionGroup", "ImagePosition", "FontBold"}).ToArray()
            If TypeOf i Is ComboBoxItem Then Return common.Concat({"ComboWidth", "DropDownWidth", "DropDownHeight", "DropDownStyle"}).ToArray()
            If TypeOf i Is TextBoxItem Then Return common.Concat({"TextBoxWidth"}).ToArray()
            If TypeOf i Is LabelItem Then Return common.Concat({"Width", "ImageIndex", "PaddingLeft"}).ToArray()
            If TypeOf i Is MdiWindowListItem Then Return common.Concat({"ShowWindowIcons"}).ToArray()
            Return common
        End Function
#End Region

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ParentForm = Nothing
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A list of bars.</summary>
    Public Class Bars
        Inherits NamedCollection(Of Bar)

        Friend Sub New()
            MyBase.New(Function(b) b.Name)
        End Sub

        ''' <summary>Takes the bar off its dock site.</summary>
        Public Overrides Sub Remove(ByVal b As Bar)
            MyBase.Remove(b)
            If b.Parent IsNot Nothing Then b.Parent.Controls.Remove(b)
        End Sub
    End Class

    ''' <summary>A tool bar, menu bar, status bar or document tab bar.</summary>
    Public Class Bar
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly mItems As SubItemsCollection
        Private mStrip As ToolStrip
        Private mTabs As System.Windows.Forms.TabControl
        Private mClose As Button
        Private mBarType As eBarType
        Private mMenuBar As Boolean
        Private mDockSide As eDockSide
        Private mImages As ImageList
        Private mSelected As DockContainerItem
        ''' <summary>
        ''' Of the properties from here down to PaddingTop, this stub reads only DockLine, Stretch
        ''' and the three Padding values. AcceptDropItems, the Can flags, GrabHandleStyle,
        ''' DockOffset, TabNavigation and the rest are only stored. In DotNetBar they limit how the
        ''' user may drop items on the bar, dock, undock, hide or reorder it.
        ''' </summary>
        Public Property AcceptDropItems As Boolean = True
        Public Property CanCustomize As Boolean = True
        Public Property CanDockLeft As Boolean = True
        Public Property CanDockRight As Boolean = True
        Public Property CanDockTab As Boolean = True
        Public Property CanDockTop As Boolean = True
        Public Property CanHide As Boolean
        Public Property CanReorderTabs As Boolean = True
        Public Property CanUndock As Boolean = True
        Public Property DockLine As Integer
        Public Property DockOffset As Integer
        Public Property GrabHandleStyle As eGrabHandleStyle
        Public Property HideFloatingInactive As Boolean = True
        Public Property SaveLayoutChanges As Boolean = True
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle
        Public Property TabNavigation As Boolean
        Public Property WrapItemsFloat As Boolean
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingTop As Integer
        Public Event ItemClick As EventHandler
        Public Event DockTabClosing As DockTabClosingEventHandler
        Public Event DockTabChange As DockTabChangeEventHandler

        Public Sub New()
            mItems = New SubItemsCollection(Nothing)
            mItems.Changed = AddressOf RecalcLayout
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return mItems
            End Get
        End Property

        ''' <summary>The manager whose dock site holds the bar.</summary>
        Friend ReadOnly Property Manager As DotNetBarManager
            Get
                Dim c As Control = Parent
                Do While c IsNot Nothing
                    If TypeOf c Is DockSite Then Return CType(c, DockSite).Manager
                    c = c.Parent
                Loop
                Return Nothing
            End Get
        End Property

        Public Property Images As ImageList
            Get
                Return mImages
            End Get
            Set(ByVal value As ImageList)
                mImages = value
                RecalcLayout()
            End Set
        End Property

        Public Property BarType As eBarType
            Get
                Return mBarType
            End Get
            Set(ByVal value As eBarType)
                mBarType = value
                RecalcLayout()
            End Set
        End Property

        Public Property MenuBar As Boolean
            Get
                Return mMenuBar OrElse mBarType = eBarType.MenuBar
            End Get
            Set(ByVal value As Boolean)
                mMenuBar = value
                RecalcLayout()
            End Set
        End Property

        Public Property DockSide As eDockSide
            Get
                Return mDockSide
            End Get
            Set(ByVal value As eDockSide)
                mDockSide = value
                RecalcLayout()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            RecalcLayout()
        End Sub

        ''' <summary>Rebuilds what the bar shows from its items.</summary>
        Public Sub RecalcLayout()
            For Each i As BaseItem In mItems
                i.mOwner = Me
            Next
            If mDockSide = eDockSide.Document Then
                LayoutTabs()
                Return
            End If
            Dim want As Type = If(MenuBar, GetType(MenuStrip), If(mBarType = eBarType.StatusBar, GetType(StatusStrip), GetType(ToolStrip)))
            If mStrip Is Nothing OrElse mStrip.GetType() IsNot want Then
                If mStrip IsNot Nothing Then Controls.Remove(mStrip)
                mStrip = CType(Activator.CreateInstance(want), ToolStrip)
                ' A tool bar's strip takes the size of its items and the bar follows it.
                If want Is GetType(ToolStrip) Then mStrip.AutoSize = True Else mStrip.Dock = DockStyle.Fill
                mStrip.GripStyle = If(MenuBar OrElse mBarType = eBarType.StatusBar, ToolStripGripStyle.Hidden, ToolStripGripStyle.Visible)
                mStrip.CanOverflow = True
                AddHandler mStrip.Layout, Sub() FitToStrip()
                Controls.Add(mStrip)
            End If
            mStrip.Font = Font
            mStrip.Padding = New Padding(PaddingLeft, PaddingTop, 0, PaddingBottom)
            ' A menu bar shows its buttons as menus.
            ItemViews.Fill(mStrip.Items, mItems, TypeOf mStrip Is MenuStrip)
            FitToStrip()
        End Sub

        ''' <summary>A docked tool bar takes the size its items need.</summary>
        Friend Sub FitToStrip()
            If mStrip Is Nothing OrElse mStrip.Dock = DockStyle.Fill Then Return
            If Stretch Then mStrip.Width = Width
            If Stretch OrElse Dock <> DockStyle.None Then Return
            ' Mono's preferred strip size leaves out the item margins, so the width is summed here.
            Dim w As Integer = mStrip.Padding.Horizontal + mStrip.GripRectangle.Width + mStrip.GripMargin.Horizontal + 4
            Dim h As Integer = 25
            For Each v As ToolStripItem In mStrip.Items
                Dim i As BaseItem = TryCast(v.Tag, BaseItem)
                If i IsNot Nothing AndAlso Not i.Visible Then Continue For
                Dim ps As Size = v.GetPreferredSize(Size.Empty)
                w += ps.Width + v.Margin.Horizontal
                h = Math.Max(h, ps.Height + v.Margin.Vertical + mStrip.Padding.Vertical)
            Next
            mStrip.AutoSize = False
            mStrip.Size = New Size(w, h)
            Dim s As New Size(w, h)
            If s = Size Then Return
            Size = s
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Public Sub RecalcSize()
            RecalcLayout()
        End Sub

        Friend Sub OnItemClick(ByVal item As BaseItem)
            RaiseEvent ItemClick(item, EventArgs.Empty)
        End Sub

#Region "Document tabs"
        ''' <summary>The tab strip of a document bar.</summary>
        Public ReadOnly Property DockTabControl As Control
            Get
                EnsureTabs()
                Return mTabs
            End Get
        End Property

        Private Sub EnsureTabs()
            If mTabs IsNot Nothing Then Return
            mTabs = New System.Windows.Forms.TabControl With {.Dock = DockStyle.Fill}
            mClose = New Button With {.Text = "x", .Size = New Size(18, 18), .FlatStyle = FlatStyle.Flat, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
            mClose.Location = New Point(Width - 20, 1)
            AddHandler mClose.Click, Sub()
                                         If mSelected IsNot Nothing Then CloseDockTab(mSelected)
                                     End Sub
            AddHandler mTabs.SelectedIndexChanged, AddressOf Tabs_SelectedIndexChanged
            If mStrip IsNot Nothing Then Controls.Remove(mStrip)
            Controls.Add(mClose)
            Controls.Add(mTabs)
        End Sub

        Private Sub LayoutTabs()
            EnsureTabs()
            RemoveHandler mTabs.SelectedIndexChanged, AddressOf Tabs_SelectedIndexChanged
            Try
                Dim pages As New List(Of TabPage)
                For Each i As BaseItem In mItems
                    Dim d As DockContainerItem = TryCast(i, DockContainerItem)
                    If d Is Nothing Then Continue For
                    Dim page As TabPage = Nothing
                    For Each p As TabPage In mTabs.TabPages
                        If p.Tag Is d Then page = p
                    Next
                    If page Is Nothing Then page = New TabPage() With {.Tag = d}
                    page.Text = d.Text
                    If d.Control IsNot Nothing AndAlso d.Control.Parent IsNot page Then
                        d.Control.Dock = DockStyle.Fill
                        page.Controls.Add(d.Control)
                    End If
                    pages.Add(page)
                Next
                For Each p As TabPage In mTabs.TabPages.Cast(Of TabPage).ToArray()
                    If Not pages.Contains(p) Then
                        p.Controls.Clear()
                        mTabs.TabPages.Remove(p)
                    End If
                Next
                For n As Integer = 0 To pages.Count - 1
                    If Not mTabs.TabPages.Contains(pages(n)) Then mTabs.TabPages.Insert(n, pages(n))
                Next
                If mSelected IsNot Nothing AndAlso mItems.Contains(mSelected) Then
                    mTabs.SelectedIndex = mItems.IndexOf(mSelected)
                Else
                    mSelected = Nothing
                End If
            Finally
                AddHandler mTabs.SelectedIndexChanged, AddressOf Tabs_SelectedIndexChanged
            End Try
            If mSelected Is Nothing AndAlso mTabs.SelectedIndex >= 0 Then Tabs_SelectedIndexChanged(mTabs, EventArgs.Empty)
        End Sub

        Private Sub Tabs_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim old As DockContainerItem = mSelected
            mSelected = If(mTabs.SelectedTab Is Nothing, Nothing, TryCast(mTabs.SelectedTab.Tag, DockContainerItem))
            If mSelected IsNot old AndAlso mSelected IsNot Nothing Then RaiseEvent DockTabChange(Me, New DockTabChangeEventArgs(mSelected))
        End Sub

        ''' <summary>The index in Items of the selected document tab.</summary>
        Public Property SelectedDockTab As Integer
            Get
                Return If(mSelected Is Nothing, -1, mItems.IndexOf(mSelected))
            End Get
            Set(ByVal value As Integer)
                LayoutTabs()
                If value >= 0 AndAlso value < mTabs.TabPages.Count Then mTabs.SelectedIndex = value
            End Set
        End Property

        ''' <summary>Closes a document tab; DockTabClosing may keep it.</summary>
        Public Sub CloseDockTab(ByVal item As DockContainerItem)
            Dim e As New DockTabClosingEventArgs(item) With {.RemoveDockTab = True}
            RaiseEvent DockTabClosing(Me, e)
            If Not e.RemoveDockTab Then Return
            mItems.Remove(item)
        End Sub
#End Region
    End Class

    ''' <summary>The layout of a document dock site (only held).</summary>
    Public Class DocumentDockContainer
    End Class

    ''' <summary>Docks bars into a document dock site.</summary>
    Public Class DocumentDockUIManager
        Private ReadOnly mSite As DockSite
        Friend Sub New(ByVal site As DockSite)
            mSite = site
        End Sub
        Public Sub Dock(ByVal bar As Bar)
            bar.DockSide = eDockSide.Document
            bar.Dock = DockStyle.Fill
            mSite.Controls.Add(bar)
        End Sub
    End Class

    ''' <summary>An edge or the middle of the form where bars are docked; tool bars are laid out in rows by DockLine.</summary>
    Public Class DockSite
        Inherits Panel
        Friend Manager As DotNetBarManager
        Private mInLayout As Boolean
        Public Property DocumentDockContainer As DocumentDockContainer

        Public Function GetDocumentUIManager() As DocumentDockUIManager
            Return New DocumentDockUIManager(Me)
        End Function

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            AddHandler e.Control.VisibleChanged, AddressOf Child_Changed
        End Sub

        Private Sub Child_Changed(ByVal sender As Object, ByVal e As EventArgs)
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If mInLayout OrElse (Dock <> DockStyle.Top AndAlso Dock <> DockStyle.Bottom) Then Return
            mInLayout = True
            Try
                Dim bars As List(Of Bar) = Controls.OfType(Of Bar)().Where(Function(b) b.Visible AndAlso b.Dock = DockStyle.None).OrderBy(Function(b) b.DockLine).ThenBy(Function(b) b.Left).ToList()
                Dim y As Integer = 0, x As Integer = 0, rowH As Integer = 0, line As Integer = Integer.MinValue
                For Each b As Bar In bars
                    b.FitToStrip()
                    If b.DockLine <> line OrElse (x > 0 AndAlso x + b.Width > Width) Then
                        y += rowH : x = 0 : rowH = 0 : line = b.DockLine
                    End If
                    If b.Stretch Then b.Width = Width - x
                    b.Location = New Point(x, y)
                    x += b.Width
                    rowH = Math.Max(rowH, b.Height)
                Next
                Height = y + rowH
            Finally
                mInLayout = False
            End Try
        End Sub
    End Class

    Public NotInheritable Class BarUtilities
        Private Sub New()
        End Sub
        ''' <summary>A new bar set up to hold document tabs.</summary>
        Public Shared Function CreateDocumentBar() As Bar
            Return New Bar() With {.DockSide = eDockSide.Document}
        End Function
    End Class

End Namespace
