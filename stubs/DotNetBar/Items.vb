' Stand-in for the DevComponents DotNetBar UI library: its item system (BaseItem, ButtonItem,
' ComboBoxItem, TextBoxItem, LabelItem, ItemContainer, ControlContainerItem, MdiWindowListItem,
' DockContainerItem and their collections). Items are shown through Windows Forms tool strip items
' made by ItemViews; a click on one raises the item's events and its manager's.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>A list of items, bars or tabs, looked up by index or by Name.</summary>
    Public MustInherit Class NamedCollection(Of T As Class)
        Inherits CollectionBase
        Private ReadOnly mName As Func(Of T, String)

        Protected Sub New(ByVal name As Func(Of T, String))
            mName = name
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Return CType(List(index), T)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each x As T In List
                    If mName(x) = name Then Return x
                Next
                Return Nothing
            End Get
        End Property

        Public Function Add(ByVal x As T) As Integer
            Return List.Add(x)
        End Function

        Public Overridable Sub Remove(ByVal x As T)
            If List.Contains(x) Then List.Remove(x)
        End Sub

        Public Function Contains(ByVal x As T) As Boolean
            Return List.Contains(x)
        End Function

        Public Function IndexOf(ByVal x As T) As Integer
            Return List.IndexOf(x)
        End Function
    End Class

    ''' <summary>An ordered list of items.</summary>
    Public Class SubItemsCollection
        Inherits NamedCollection(Of BaseItem)
        Friend ReadOnly Owner As BaseItem
        Friend Changed As Action
        Private mBatch As Boolean

        Public Sub New(ByVal owner As BaseItem)
            MyBase.New(Function(i) i.Name)
            Me.Owner = owner
        End Sub

        Public Sub AddRange(ByVal items() As BaseItem)
            mBatch = True
            Try
                For Each i As BaseItem In items
                    List.Add(i)
                Next
            Finally
                mBatch = False
            End Try
            OnChanged()
        End Sub

        Public Overloads Sub Remove(ByVal index As Integer)
            List.RemoveAt(index)
        End Sub

        Protected Overridable Sub Attach(ByVal item As BaseItem)
            If Owner IsNot Nothing Then item.mParent = Owner
        End Sub

        Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
            If Not TypeOf Me Is Items Then CType(value, BaseItem).mContainer = Me
            Attach(CType(value, BaseItem))
            If Not mBatch Then OnChanged()
        End Sub

        Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
            Dim i As BaseItem = CType(value, BaseItem)
            If i.mParent Is Owner Then i.mParent = Nothing
            OnChanged()
        End Sub

        Protected Overrides Sub OnClearComplete()
            OnChanged()
        End Sub

        Protected Overridable Sub OnChanged()
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    ''' <summary>The manager's own item collection; its items keep no parent.</summary>
    Public Class Items
        Inherits SubItemsCollection
        Private ReadOnly mManager As DotNetBarManager

        Friend Sub New(ByVal manager As DotNetBarManager)
            MyBase.New(Nothing)
            mManager = manager
        End Sub

        Protected Overrides Sub Attach(ByVal item As BaseItem)
            If item.mOwner Is Nothing Then item.mOwner = mManager
            mManager.OnItemAdded(item)
        End Sub
    End Class

    ''' <summary>The base of every item: name, text, state, sub items and its shown views.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class BaseItem
        Inherits Component
        Friend mParent As BaseItem
        Friend mOwner As Object
        Friend mContainer As SubItemsCollection
        Friend ReadOnly Views As New List(Of ToolStripItem)
        Private Shared sInGlobal As Boolean
        Private mSubItems As SubItemsCollection
        Private mText As String = ""
        Private mTooltip As String = ""
        Private mVisible As Boolean = True
        Private mEnabled As Boolean = True
        Public Property Name As String = ""
        Public Property GlobalName As String = ""
        Public Property GlobalItem As Boolean = True
        Public Property Category As String = ""
        Public Property Description As String = ""
        Public Property BeginGroup As Boolean
        Public Property Tag As Object
        Public Property ItemAlignment As eItemAlignment
        Public Event Click As EventHandler

        Public Sub New()
            mSubItems = New SubItemsCollection(Me)
        End Sub

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return mSubItems
            End Get
        End Property

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = If(value, "")
                RefreshViews()
                ForGlobal(Sub(i) i.Text = value)
            End Set
        End Property

        Public Property Tooltip As String
            Get
                Return mTooltip
            End Get
            Set(ByVal value As String)
                mTooltip = If(value, "")
                RefreshViews()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                RefreshViews()
                ForGlobal(Sub(i) i.Visible = value)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                RefreshViews()
                ForGlobal(Sub(i) i.Enabled = value)
            End Set
        End Property

        ''' <summary>The bar the item is on.</summary>
        Public ReadOnly Property ContainerControl As Object
            Get
                Return ContainerBar
            End Get
        End Property

        ''' <summary>Where the item is shown, in its bar's coordinates.</summary>
        Public ReadOnly Property DisplayRectangle As Rectangle
            Get
                For Each v As ToolStripItem In Views
                    If v.Owner IsNot Nothing AndAlso Not TypeOf v Is ToolStripSeparator Then Return v.Bounds
                Next
                Return Rectangle.Empty
            End Get
        End Property

        ''' <summary>A new item of the same type with the same properties and copies of the sub items.</summary>
        Public Overridable Function Copy() As BaseItem
            Dim c As BaseItem = CType(Activator.CreateInstance(Me.GetType()), BaseItem)
            CopyToItem(c)
            For Each s As BaseItem In SubItems
                c.SubItems.Add(s.Copy())
            Next
            Return c
        End Function

        Protected Overridable Sub CopyToItem(ByVal c As BaseItem)
            c.Name = Name : c.GlobalName = GlobalName : c.GlobalItem = GlobalItem : c.Category = Category
            c.Description = Description : c.BeginGroup = BeginGroup : c.Tag = Tag : c.ItemAlignment = ItemAlignment
            c.mText = mText : c.mTooltip = mTooltip : c.mVisible = mVisible : c.mEnabled = mEnabled
        End Sub

        ''' <summary>The manager the item belongs to, found through its parents and its bar.</summary>
        Friend ReadOnly Property Manager As DotNetBarManager
            Get
                Dim i As BaseItem = Me
                Do
                    If TypeOf i.mOwner Is DotNetBarManager Then Return CType(i.mOwner, DotNetBarManager)
                    If TypeOf i.mOwner Is Bar Then Return CType(i.mOwner, Bar).Manager
                    If i.mParent Is Nothing Then Return Nothing
                    i = i.mParent
                Loop
            End Get
        End Property

        Friend ReadOnly Property ContainerBar As Bar
            Get
                Dim i As BaseItem = Me
                Do While i IsNot Nothing
                    If TypeOf i.mOwner Is Bar Then Return CType(i.mOwner, Bar)
                    i = i.mParent
                Loop
                Return Nothing
            End Get
        End Property

        ''' <summary>The image at that index of the bar's image list, else of the manager's; Nothing if there is none.</summary>
        Friend Function ImageAt(ByVal index As Integer) As Image
            Dim b As Bar = ContainerBar, m As DotNetBarManager = Manager
            Dim il As ImageList = If(b IsNot Nothing AndAlso b.Images IsNot Nothing, b.Images, If(m Is Nothing, Nothing, m.Images))
            Return If(il IsNot Nothing AndAlso index >= 0 AndAlso index < il.Images.Count, il.Images(index), Nothing)
        End Function

        ''' <summary>Gives the same value to the other global items of the same GlobalName.</summary>
        Protected Sub ForGlobal(ByVal setter As Action(Of BaseItem))
            If sInGlobal OrElse Not GlobalItem OrElse GlobalName = "" Then Return
            Dim m As DotNetBarManager = Manager
            If m Is Nothing Then Return
            sInGlobal = True
            Try
                For Each i As BaseItem In m.AllItems()
                    If i IsNot Me AndAlso i.GlobalItem AndAlso i.GlobalName = GlobalName AndAlso i.GetType() Is Me.GetType() Then setter(i)
                Next
            Finally
                sInGlobal = False
            End Try
        End Sub

        Friend Sub RefreshViews()
            Views.RemoveAll(Function(v) v.IsDisposed)
            For Each v As ToolStripItem In Views.ToArray()
                If TypeOf v Is ToolStripSeparator Then
                    v.Visible = mVisible
                Else
                    UpdateView(v)
                End If
            Next
        End Sub

        ''' <summary>Makes the tool strip item that shows this item.</summary>
        Friend Overridable Function CreateView(ByVal inMenu As Boolean) As ToolStripItem
            Return New ToolStripLabel()
        End Function

        Friend Overridable Sub UpdateView(ByVal v As ToolStripItem)
            ' A host's Text is its control's text, which the control keeps itself.
            If Not TypeOf v Is ToolStripControlHost Then v.Text = mText
            v.ToolTipText = mTooltip
            v.Enabled = mEnabled
            v.Visible = mVisible
        End Sub

        ''' <summary>Adds this item's views to a strip; containers add their sub items instead.</summary>
        Friend Overridable Sub AddViews(ByVal target As List(Of ToolStripItem), ByVal inMenu As Boolean)
            Dim v As ToolStripItem = CreateView(inMenu)
            v.Tag = Me
            Views.Add(v)
            UpdateView(v)
            target.Add(v)
        End Sub

        Friend Overridable Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
            Dim b As Bar = ContainerBar
            If b IsNot Nothing Then b.OnItemClick(Me)
            Dim m As DotNetBarManager = Manager
            If m IsNot Nothing Then m.OnItemClick(Me)
        End Sub
    End Class

    ''' <summary>A button or menu command; with sub items it drops down a menu.</summary>
    Public Class ButtonItem
        Inherits BaseItem
        Private mChecked As Boolean
        Private mImageIndex As Integer = -1
        Public ReadOnly Property Shortcuts As New List(Of eShortcut)
        Public Property OptionGroup As String = ""
        ''' <summary>
        ''' ImagePaddingHorizontal is only held, and CopyToItem does not copy it. UpdateView never
        ''' pads the image with it, unlike DotNetBar, where it sets the space around the button's
        ''' image.
        ''' </summary>
        Public Property ImagePaddingHorizontal As Integer
        Public Property ImagePosition As eImagePosition
        Public Property FontBold As Boolean
        Public Property ForeColor As Color = Color.Empty
        ''' <summary>True while the drop-down arrow part of the button is being used.</summary>
        Public Property IsMouseOverExpand As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal sItemName As String)
            Name = sItemName
        End Sub

        Public Sub New(ByVal sItemName As String, ByVal ItemText As String)
            Name = sItemName
            Text = ItemText
        End Sub

        Public Property Checked As Boolean
            Get
                Return mChecked
            End Get
            Set(ByVal value As Boolean)
                mChecked = value
                RefreshViews()
                ForGlobal(Sub(i) CType(i, ButtonItem).Checked = value)
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return mImageIndex
            End Get
            Set(ByVal value As Integer)
                mImageIndex = value
                RefreshViews()
                ForGlobal(Sub(i) CType(i, ButtonItem).ImageIndex = value)
            End Set
        End Property

        Protected Overrides Sub CopyToItem(ByVal c As BaseItem)
            MyBase.CopyToItem(c)
            Dim b As ButtonItem = CType(c, ButtonItem)
            b.mChecked = mChecked : b.mImageIndex = mImageIndex : b.OptionGroup = OptionGroup
            b.ImagePosition = ImagePosition : b.FontBold = FontBold : b.ForeColor = ForeColor : b.Shortcuts.AddRange(Shortcuts)
        End Sub

        Friend Overrides Function CreateView(ByVal inMenu As Boolean) As ToolStripItem
            Dim v As ToolStripItem
            If inMenu Then
                v = New ToolStripMenuItem()
            ElseIf SubItems.Count > 0 Then
                Dim sb As New ToolStripSplitButton()
                AddHandler sb.ButtonClick, Sub() RaiseClick()
                v = sb
            Else
                v = New ToolStripButton()
            End If
            Dim dd As ToolStripDropDownItem = TryCast(v, ToolStripDropDownItem)
            If dd IsNot Nothing Then
                If SubItems.Count > 0 Then dd.DropDownItems.Add(New ToolStripMenuItem(" ")) ' filled on opening
                AddHandler dd.DropDownOpening, AddressOf View_DropDownOpening
                If TypeOf v Is ToolStripMenuItem Then AddHandler v.Click, AddressOf View_Click
            Else
                AddHandler v.Click, AddressOf View_Click
            End If
            Return v
        End Function

        Private Sub View_Click(ByVal sender As Object, ByVal e As EventArgs)
            If TypeOf sender Is ToolStripMenuItem AndAlso SubItems.Count > 0 Then Return
            RaiseClick()
        End Sub

        Private Sub View_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
            Dim m As DotNetBarManager = Manager
            IsMouseOverExpand = TypeOf sender Is ToolStripSplitButton
            Try
                If m IsNot Nothing Then m.OnPopupShowing(Me) : m.OnExpandedChange(Me)
            Finally
                IsMouseOverExpand = False
            End Try
            ItemViews.Fill(CType(sender, ToolStripDropDownItem).DropDownItems, SubItems, True)
        End Sub

        Friend Overrides Sub RaiseClick()
            If OptionGroup <> "" Then
                If mContainer IsNot Nothing Then
                    For Each o As BaseItem In mContainer
                        Dim b As ButtonItem = TryCast(o, ButtonItem)
                        If b IsNot Nothing AndAlso b IsNot Me AndAlso b.OptionGroup = OptionGroup Then b.Checked = False
                    Next
                End If
                Checked = True
            End If
            MyBase.RaiseClick()
        End Sub

        Friend Overrides Sub UpdateView(ByVal v As ToolStripItem)
            MyBase.UpdateView(v)
            Dim img As Image = ImageAt(mImageIndex)
            v.Image = img
            If FontBold AndAlso Not v.Font.Bold Then v.Font = New Font(v.Font, FontStyle.Bold)
            If Not ForeColor.IsEmpty Then v.ForeColor = ForeColor
            If TypeOf v Is ToolStripMenuItem Then
                Dim mi As ToolStripMenuItem = CType(v, ToolStripMenuItem)
                mi.Checked = mChecked
                If Shortcuts.Count > 0 Then mi.ShortcutKeyDisplayString = TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(Shortcuts(0), Keys))
            Else
                v.DisplayStyle = If(img Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.Image)
                If TypeOf v Is ToolStripButton Then CType(v, ToolStripButton).Checked = mChecked
                v.TextImageRelation = If(ImagePosition = eImagePosition.Right, TextImageRelation.TextBeforeImage, TextImageRelation.ImageBeforeText)
            End If
        End Sub
    End Class

    ''' <summary>A drop-down list on a bar, shown by a ComboBoxEx.</summary>
    Public Class ComboBoxItem
        Inherits BaseItem
        Private ReadOnly mCombo As New DevComponents.DotNetBar.Controls.ComboBoxEx With {.DropDownStyle = ComboBoxStyle.DropDownList, .DrawMode = DrawMode.OwnerDrawFixed, .Width = 100}
        ''' <summary>
        ''' DropDownHeight is only held and copied, and it never reaches the combo box, whose list
        ''' height DotNetBar sets from it.
        ''' </summary>
        Public Property DropDownHeight As Integer
        Private mComboWidth As Integer = 100

        Public Sub New()
            AddHandler mCombo.SelectionChangeCommitted, Sub() RaiseClick()
            AddHandler mCombo.TextChanged, Sub()
                                               Dim m As DotNetBarManager = Manager
                                               If m IsNot Nothing Then m.OnItemTextChanged(Me)
                                           End Sub
            AddHandler mCombo.LostFocus, Sub()
                                             Dim m As DotNetBarManager = Manager
                                             If m IsNot Nothing Then m.OnItemLostFocus(Me)
                                         End Sub
        End Sub

        Public ReadOnly Property ComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return mCombo
            End Get
        End Property

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return mCombo.Items
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return mCombo.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                mCombo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return mCombo.SelectedItem
            End Get
            Set(ByVal value As Object)
                mCombo.SelectedItem = value
            End Set
        End Property

        Public Property ComboWidth As Integer
            Get
                Return mComboWidth
            End Get
            Set(ByVal value As Integer)
                mComboWidth = value
                RefreshViews()
            End Set
        End Property

        Public Property DropDownWidth As Integer
            Get
                Return mCombo.DropDownWidth
            End Get
            Set(ByVal value As Integer)
                If value > 0 Then mCombo.DropDownWidth = value
            End Set
        End Property

        Public Property DropDownStyle As ComboBoxStyle
            Get
                Return mCombo.DropDownStyle
            End Get
            Set(ByVal value As ComboBoxStyle)
                mCombo.DropDownStyle = value
            End Set
        End Property

        Protected Overrides Sub CopyToItem(ByVal c As BaseItem)
            MyBase.CopyToItem(c)
            Dim b As ComboBoxItem = CType(c, ComboBoxItem)
            b.DropDownStyle = DropDownStyle : b.ComboWidth = ComboWidth : b.DropDownHeight = DropDownHeight
            For Each o As Object In Items
                b.Items.Add(o)
            Next
        End Sub

        Friend Overrides Function CreateView(ByVal inMenu As Boolean) As ToolStripItem
            Return ItemViews.HostOf(mCombo)
        End Function

        Friend Overrides Sub UpdateView(ByVal v As ToolStripItem)
            MyBase.UpdateView(v)
            v.Width = mComboWidth
        End Sub
    End Class

    ''' <summary>A text box on a bar.</summary>
    Public Class TextBoxItem
        Inherits BaseItem
        Private ReadOnly mTextBox As New TextBox With {.Width = 60}
        Private mTextBoxWidth As Integer = 60

        Public Sub New()
            AddHandler mTextBox.TextChanged, Sub()
                                                 Dim m As DotNetBarManager = Manager
                                                 If m IsNot Nothing Then m.OnTextBoxItemTextChanged(Me)
                                             End Sub
            AddHandler mTextBox.LostFocus, Sub()
                                               Dim m As DotNetBarManager = Manager
                                               If m IsNot Nothing Then m.OnItemLostFocus(Me)
                                           End Sub
        End Sub

        Public ReadOnly Property TextBox As TextBox
            Get
                Return mTextBox
            End Get
        End Property

        Public Property ControlText As String
            Get
                Return mTextBox.Text
            End Get
            Set(ByVal value As String)
                mTextBox.Text = value
            End Set
        End Property

        Public Property TextBoxWidth As Integer
            Get
                Return mTextBoxWidth
            End Get
            Set(ByVal value As Integer)
                mTextBoxWidth = value
                RefreshViews()
            End Set
        End Property

        Protected Overrides Sub CopyToItem(ByVal c As BaseItem)
            MyBase.CopyToItem(c)
            CType(c, TextBoxItem).TextBoxWidth = TextBoxWidth
        End Sub

        Friend Overrides Function CreateView(ByVal inMenu As Boolean) As ToolStripItem
            Return ItemViews.HostOf(mTextBox)
        End Function

        Friend Overrides Sub UpdateView(ByVal v As ToolStripItem)
            MyBase.UpdateView(v)
            v.Size = New Size(mTextBoxWidth, mTextBox.Height)
        End Sub
    End Class

    ''' <summary>A text or image label on a bar.</summary>
    Public Class LabelItem
        Inherits BaseItem
        Private mWidth As Integer
        Private mImageIndex As Integer = -1
        Public Property PaddingLeft As Integer
        Public Property Size As Size

        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = value
                RefreshViews()
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return mImageIndex
            End Get
            Set(ByVal value As Integer)
                mImageIndex = value
                RefreshViews()
            End Set
        End Property

        Friend Overrides Function CreateView(ByVal inMenu As Boolean) As ToolStripItem
            Dim b As Bar = ContainerBar
            If b IsNot Nothing AndAlso b.BarType = eBarType.StatusBar Then Return New ToolStripStatusLabel() With {.TextAlign = ContentAlignment.MiddleLeft}
            Return New ToolStripLabel()
        End Function

        Friend Overrides Sub UpdateView(ByVal v As ToolStripItem)
            MyBase.UpdateView(v)
            v.Image = ImageAt(mImageIndex)
            v.Padding = New Padding(PaddingLeft, 0, 0, 0)
            If mWidth > 0 Then
                v.AutoSize = False
                v.Size = New Size(mWidth, v.Height)
            ElseIf Size.Width > 0 Then
                v.AutoSize = False
                v.Size = Size
            End If
        End Sub
    End Class

    ''' <summary>Groups sub items; they are shown in its place.</summary>
    Public Class ItemContainer
        Inherits BaseItem
        ''' <summary>
        ''' The sub items are flattened into the enclosing strip in the container's place, unlike
        ''' DotNetBar's ItemContainer, which arranges them in a box of its own.
        ''' </summary>
        Friend Overrides Sub AddViews(ByVal target As List(Of ToolStripItem), ByVal inMenu As Boolean)
            ItemViews.Append(target, SubItems, inMenu)
        End Sub
    End Class

    ''' <summary>Shows any control as an item.</summary>
    Public Class ControlContainerItem
        Inherits BaseItem
        Private mControl As Control

        Public Property Control As Control
            Get
                Return mControl
            End Get
            Set(ByVal value As Control)
                mControl = value
            End Set
        End Property

        Friend Overrides Function CreateView(ByVal inMenu As Boolean) As ToolStripItem
            If mControl Is Nothing Then Return New ToolStripLabel()
            Return ItemViews.HostOf(mControl)
        End Function

        Friend Overrides Sub UpdateView(ByVal v As ToolStripItem)
            v.Enabled = Enabled
            v.Visible = Visible
        End Sub
    End Class

    ''' <summary>In a menu, lists the MDI child windows of the form; a click activates one.</summary>
    Public Class MdiWindowListItem
        Inherits BaseItem
        Public Property ShowWindowIcons As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal sName As String)
            Name = sName
        End Sub

        Friend Overrides Sub AddViews(ByVal target As List(Of ToolStripItem), ByVal inMenu As Boolean)
            Dim m As DotNetBarManager = Manager
            Dim f As Form = If(m Is Nothing, Nothing, m.ParentForm)
            If f Is Nothing OrElse Not Visible Then Return
            Dim first As Boolean = True
            For Each child As Form In f.MdiChildren
                If Not child.Visible Then Continue For
                If first AndAlso BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator())
                first = False
                Dim mi As New ToolStripMenuItem(child.Text) With {.Checked = (child Is f.ActiveMdiChild)}
                If ShowWindowIcons AndAlso child.Icon IsNot Nothing Then mi.Image = child.Icon.ToBitmap()
                Dim c As Form = child
                AddHandler mi.Click, Sub() c.Activate()
                target.Add(mi)
            Next
        End Sub
    End Class

    ''' <summary>A document tab of a document bar, showing its Control.</summary>
    Public Class DockContainerItem
        Inherits BaseItem
        Private mControl As Control

        Public Sub New()
        End Sub

        Public Sub New(ByVal sName As String, ByVal ItemText As String)
            Name = sName
            Text = ItemText
        End Sub

        Public Property Control As Control
            Get
                Return mControl
            End Get
            Set(ByVal value As Control)
                mControl = value
                Dim b As Bar = ContainerBar
                If b IsNot Nothing Then b.RecalcLayout()
            End Set
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return If(mControl Is Nothing, 0, mControl.Width)
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                Dim b As Bar = ContainerBar
                Return b IsNot Nothing AndAlso b.SelectedDockTab = b.Items.IndexOf(Me)
            End Get
            Set(ByVal value As Boolean)
                Dim b As Bar = ContainerBar
                If value AndAlso b IsNot Nothing Then b.SelectedDockTab = b.Items.IndexOf(Me)
            End Set
        End Property
    End Class

    ''' <summary>A host that keeps the size it is given (Mono's strip layout asks the control otherwise).</summary>
    Friend Class FixedHost
        Inherits ToolStripControlHost
        Public Sub New(ByVal c As Control)
            MyBase.New(c)
            ' The form's auto-scaling resizes the control; the host follows it.
            AddHandler c.SizeChanged, Sub()
                                          If Not AutoSize AndAlso c.Size <> Size Then
                                              Size = c.Size
                                              If Owner IsNot Nothing Then Owner.PerformLayout()
                                          End If
                                      End Sub
        End Sub
        Public Overrides Function GetPreferredSize(ByVal constrainingSize As Size) As Size
            Return If(AutoSize, MyBase.GetPreferredSize(constrainingSize), Size)
        End Function
    End Class

    ''' <summary>Builds tool strip items for item collections.</summary>
    Friend Module ItemViews
        Private ReadOnly sHosts As New Runtime.CompilerServices.ConditionalWeakTable(Of Control, ToolStripControlHost)

        ''' <summary>The one host of a control; a host disposes its control, so none is made twice.</summary>
        Public Function HostOf(ByVal c As Control) As ToolStripControlHost
            Dim h As ToolStripControlHost = Nothing
            If Not sHosts.TryGetValue(c, h) Then
                h = New FixedHost(c) With {.AutoSize = False, .Size = c.Size}
                ' Under Mono a finalized host disposes its control even when it was let go.
                GC.SuppressFinalize(h)
                sHosts.Add(c, h)
            End If
            Return h
        End Function
        ''' <summary>Replaces the content of a strip by the views of the items.</summary>
        Public Sub Fill(ByVal target As ToolStripItemCollection, ByVal items As SubItemsCollection, ByVal inMenu As Boolean)
            Detach(target)
            Dim views As New List(Of ToolStripItem)
            Append(views, items, inMenu)
            ' Views kept from before stay in place: Mono draws a re-added combo box host blank.
            For Each v As ToolStripItem In target.Cast(Of ToolStripItem).ToArray()
                If Not views.Contains(v) Then target.Remove(v)
            Next
            For n As Integer = 0 To views.Count - 1
                Dim v As ToolStripItem = views(n)
                If n < target.Count AndAlso target(n) Is v Then Continue For
                If target.Contains(v) Then target.Remove(v)
                If v.Owner IsNot Nothing AndAlso v.Owner.Items.Contains(v) Then v.Owner.Items.Remove(v)
                target.Insert(n, v)
            Next
        End Sub

        Public Sub Append(ByVal target As List(Of ToolStripItem), ByVal items As SubItemsCollection, ByVal inMenu As Boolean)
            For Each i As BaseItem In items
                If i.BeginGroup AndAlso target.Count > 0 AndAlso Not TypeOf i Is MdiWindowListItem Then
                    Dim sep As New ToolStripSeparator() With {.Tag = i, .Visible = i.Visible}
                    i.Views.Add(sep)
                    target.Add(sep)
                End If
                i.AddViews(target, inMenu)
            Next
        End Sub

        Private Sub Detach(ByVal target As ToolStripItemCollection)
            For Each v As ToolStripItem In target
                Dim i As BaseItem = TryCast(v.Tag, BaseItem)
                If i IsNot Nothing Then i.Views.Remove(v)
                Dim dd As ToolStripDropDownItem = TryCast(v, ToolStripDropDownItem)
                If dd IsNot Nothing Then Detach(dd.DropDownItems)
            Next
        End Sub
    End Module

End Namespace
