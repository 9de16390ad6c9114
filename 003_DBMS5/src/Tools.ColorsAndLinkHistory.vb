' Makes 14x12 colour swatch bitmaps from "R,G,B" strings, asking DBMS_Main.FLAPI for the string
' when none is given. Also handles a link-history list box: a double-click sends command 797 with
' the item's position counted from the end, and mouse hover, move and leave drive one shared
' tooltip that shows each item's FullPath. ThisTool and ToolProp set toolbar item state by item
' name. ComboItem pairs display text with a stored value.
Imports System.Runtime.InteropServices
Imports System.Text

Module Tools
    ''' <summary>
    ''' The L_ values equal the matching R_ values plus 1000, for example R_Box 6 and L_Box 1006.
    ''' </summary>
    Private Enum DM
        R_Leader = 3
        R_Line = 5
        R_Box = 6
        R_Circle = 7
        R_Arc_CSE = 8
        R_Pline = 9
        R_Cloud = 11
        R_Note = 13
        R_Sketch = 25
        R_Sticky = 27
        R_InsertSymbol = 30
        R_Arc_3P = 31
        R_Arc_SER = 32

        L_Box = 1006
        L_Circle = 1007
        L_Pline = 1009
        L_Cloud = 1011
        L_InsertSymbol = 1030

    End Enum
    ''' <summary>
    ''' One tooltip is shared by all link-history handlers; it stays Nothing until InitializeToolTip
    ''' runs.
    ''' </summary>
    Private mToolTip As ToolTip
    ''' <summary>
    ''' -1 means no item is under the pointer; otherwise it holds the item whose tip is already set,
    ''' so MouseMove can skip redundant updates.
    ''' </summary>
    Private mLastListIndex As Integer = -1

    ''' <summary>
    ''' The caller owns the returned bitmap and must dispose it; a negative ColorNum returns Nothing
    ''' after freeing the graphics and bitmap.
    ''' </summary>
    Public Function GetColorBitmap(ByVal ColorNum As Integer, ByVal RGBstr As String) As Bitmap
        Dim ColorBmp As New Bitmap(14, 12, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(ColorBmp)
        'Return a null bitmap if color number is -1
        If ColorNum < 0 Then
            g.Dispose()
            ColorBmp.Dispose()
            Return Nothing
        End If
        'If no string was passed in, get the color info
        If RGBstr = "" Then
            Dim Name As New StringBuilder(RGBstr, 20)
            Dim Info As New StringBuilder(50)
            DBMS_Main.FLAPI.GetColorInfo(ColorNum, Name, Info)
            RGBstr = Name.ToString
        End If
        'Convert the RGB string to a System.Drawing.color
        Dim CurColor As Color = GetColorFromRGBString(RGBstr)
        'Clear the graphic to the background color
        g.Clear(CurColor)
        'and Draw a box around it
        Using BorderPen As New Pen(Color.Black)
            ' Subtracting 1 keeps the right and bottom edges inside the bitmap: width 13 draws
            ' pixels 0 through 13 of the 14.
            g.DrawRectangle(BorderPen, 0, 0, ColorBmp.Width - 1, ColorBmp.Height - 1)
        End Using
        g.Dispose()
        Return (ColorBmp)
    End Function

    ''' <summary>
    ''' Requires exactly three comma-separated parts (UBound 2): "255,128,0" gives R255 G128 B0,
    ''' while "12,34" returns the default Color. Non-numeric parts make CInt throw, and values
    ''' outside 0-255 make FromArgb throw.
    ''' </summary>
    Public Function GetColorFromRGBString(ByVal RGBstr As String) As Color
        Dim CurColor As Color
        'Convert the RGB string to a System.Drawing.color
        Dim s() As String = RGBstr.Split(CChar(","))
        If UBound(s) = 2 Then
            Dim R As Integer = CInt(s(0))
            Dim g As Integer = CInt(s(1))
            Dim B As Integer = CInt(s(2))
            CurColor = Color.FromArgb(R, g, B)
            Return CurColor
        End If
        Return Nothing
    End Function

    '**********************************************************
    ' name:         LinkHistory_Clicked
    ' what:         Sends the FILinkHistory command to FL.
    ' when:         double-clicking on a list box of link 
    '               history item
    '***********************************************************
    Public Sub LinkHistory_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lb As ListBox = CType(sender, ListBox)
        If lb.SelectedIndex < 0 Then Exit Sub
        Dim TheItem As String = lb.Items.Item(lb.SelectedIndex).ToString
        If TheItem = "" Then Exit Sub
        ' The index is counted from the bottom: with 5 items, selecting row 0 sends 4 and row 4
        ' sends 0.
        Dim TheLink As Integer = lb.Items.Count - 1 - lb.SelectedIndex
        DBMS_Main.FLAPI.SendFLCommand(gChannel, 797, TheLink)
    End Sub
    Private Sub LinkHistory_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            mToolTip.Active = True
        Catch ex As Exception
            HandleError(True, ex, "", "Tools.LinkHistory_MouseHover")
            Exit Sub
        End Try
    End Sub

    Private Sub LinkHistory_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim lb As ListBox = CType(sender, ListBox)
            ' Reads the live cursor position converted to client coordinates rather than the
            ' event's own location.
            Dim pt As Point = lb.PointToClient(Control.MousePosition)
            Dim ItemIndex As Integer
            'If the point is on a list item
            ItemIndex = lb.IndexFromPoint(pt)
            If ItemIndex > -1 Then
                'dont do it again if it's already set
                If ItemIndex = mLastListIndex Then Exit Sub
                ' Each item must be a List_Item; any other type throws, and the Catch reports it
                ' through HandleError.
                Dim TheItem As List_Item = CType(lb.Items.Item(ItemIndex), List_Item)
                mToolTip.SetToolTip(lb, TheItem.FullPath)
                mLastListIndex = ItemIndex
            Else
                ' Clearing the text and resetting the index means re-entering the same item sets
                ' its tip again.
                mToolTip.SetToolTip(lb, "")
                mLastListIndex = -1
            End If
        Catch ex As Exception
            HandleError(True, ex, "", "GroupsClass.lstGroupFiles_MouseMove")
            Exit Sub
        End Try

    End Sub
    Private Sub LinkHistory_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        mToolTip.Active = False
    End Sub
    ''' <summary>
    ''' Zero delays show the tip at once, it pops after 2000 ms, and it starts inactive until
    ''' MouseHover turns it on.
    ''' </summary>
    Private Sub InitializeToolTip()
        mToolTip = New ToolTip
        mToolTip.ShowAlways = True
        mToolTip.ReshowDelay = 0
        mToolTip.InitialDelay = 0
        mToolTip.AutoPopDelay = 2000
        mToolTip.Active = False

    End Sub
End Module
'*************************** ComboItem ***********************************
' when: to add objects to a combo box.
' purpose: store value(s) to be retrieved later for any purpose.
' why: VB's combo box lets you add strings only.
' Relationships: add to combo using Combobox.Items.add(New Combo("item",val))
' where table rows: id | display string | datastr | dataval
Public Class ThisTool
    Private mToolMgr As DevComponents.DotNetBar.DotNetBarManager
    Private mToolProp As ToolProp

    Public Sub New(ByVal ToolMgr As DevComponents.DotNetBar.DotNetBarManager)
        mToolMgr = ToolMgr
        mToolProp = New ToolProp(ToolMgr)
    End Sub
    ''' <summary>
    ''' Every lookup reuses the single ToolProp and only changes its name, so a ToolProp kept from
    ''' an earlier lookup now acts on the latest name, e.g. t("A") followed by t("B").
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal ToolName As String) As ToolProp
        Get
            mToolProp.ToolName = ToolName
            Return mToolProp
        End Get
    End Property

End Class
''' <summary>
''' Each setter applies to every item GetItems returns for mToolName, so ToolName must be set first.
''' The item, Button, ComboItem and TextItem fields are scratch variables reused by the loops.
''' </summary>
Public Class ToolProp
    Private mToolMgr As DevComponents.DotNetBar.DotNetBarManager
    Private item As DevComponents.DotNetBar.BaseItem
    Private Button As DevComponents.DotNetBar.ButtonItem
    Private ComboItem As DevComponents.DotNetBar.ComboBoxItem
    Private TextItem As DevComponents.DotNetBar.TextBoxItem
    Private mToolName As String

    Public Sub New(ByVal ToolMgr As DevComponents.DotNetBar.DotNetBarManager)
        mToolMgr = ToolMgr
    End Sub
    Public WriteOnly Property ToolName() As String
        Set(ByVal value As String)
            mToolName = value
        End Set
    End Property
    Public WriteOnly Property Checked() As Boolean
        Set(ByVal value As Boolean)
            For Each item In mToolMgr.GetItems(mToolName)
                If Not item Is Nothing Then
                    ' The exact type name is compared, so subclasses of ButtonItem are not
                    ' matched; Checked changes only ButtonItems.
                    If item.GetType.ToString = "DevComponents.DotNetBar.ButtonItem" Then
                        Button = CType(item, DevComponents.DotNetBar.ButtonItem)
                        Button.Checked = value
                    End If
                End If
            Next
        End Set
    End Property
    Public WriteOnly Property Enabled() As Boolean
        Set(ByVal value As Boolean)
            For Each item In mToolMgr.GetItems(mToolName)
                If Not item Is Nothing Then
                    If item.GetType.ToString = "DevComponents.DotNetBar.ButtonItem" Then
                        Button = CType(item, DevComponents.DotNetBar.ButtonItem)
                        Button.Enabled = value
                    ElseIf item.GetType.ToString = "DevComponents.DotNetBar.TextBoxItem" Then
                        TextItem = CType(item, DevComponents.DotNetBar.TextBoxItem)
                        ' For text items, the inner TextBox is enabled rather than the item
                        ' itself.
                        TextItem.TextBox.Enabled = value
                    ElseIf item.GetType.ToString = "DevComponents.DotNetBar.ComboBoxItem" Then
                        ComboItem = CType(item, DevComponents.DotNetBar.ComboBoxItem)
                        ComboItem.Enabled = value
                    End If
                End If
            Next
        End Set

    End Property
    Public WriteOnly Property Visible() As Boolean
        Set(ByVal value As Boolean)
            For Each item In mToolMgr.GetItems(mToolName)
                If Not item Is Nothing Then
                    ' No type check is made here: every non-null item is cast to ButtonItem, and a
                    ' non-button item throws InvalidCastException. The Text setter below works the
                    ' same way.
                    Button = CType(item, DevComponents.DotNetBar.ButtonItem)
                    Button.Visible = value
                End If
            Next
        End Set
    End Property
    Public WriteOnly Property Text() As String
        Set(ByVal value As String)
            For Each item In mToolMgr.GetItems(mToolName)
                If Not item Is Nothing Then
                    Button = CType(item, DevComponents.DotNetBar.ButtonItem)
                    Button.Text = value
                End If
            Next
        End Set
    End Property
End Class

''' <summary>
''' Each constructor sets only one of DataStr and DataVal, so the other stays at Nothing or 0 unless
''' set through its property.
''' </summary>
Public Class ComboItem
    Private mDisplay As String
    Private mDataStr As String
    Private mDataVal As Single

    Public Sub New(ByVal Display As String, ByVal DataVal As Single)
        mDisplay = Display
        mDataVal = DataVal
    End Sub
    Public Sub New(ByVal Display As String, ByVal DataStr As String)
        mDisplay = Display
        mDataStr = DataStr
    End Sub
    Public Property DataStr() As String
        Get
            Return mDataStr
        End Get
        Set(ByVal Value As String)
            mDataStr = Value
        End Set
    End Property

    Public Property DataVal() As Single
        Get
            Return mDataVal
        End Get
        Set(ByVal Value As Single)
            mDataVal = Value
        End Set
    End Property
    ''' <summary>
    ''' List and combo controls show ToString, so only the display text appears.
    ''' </summary>
    Public Overrides Function toString() As String
        Return mDisplay
    End Function
End Class
