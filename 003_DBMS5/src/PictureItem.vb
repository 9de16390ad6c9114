Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
''' <summary>
''' Not a control itself: the owner adds Panel to its container and places it through Location.
''' </summary>
Public Class PictureItem

   Private mPictureBox As PictureBox
   Private mFileLabel As Label
   Private mPanel As Panel 'contains the picturebox and the filename label that will be populated
   Private mFileName As String
   Private mVisible As Boolean
   Private mSelected As Boolean
   Private mOutOfDate As Boolean ' flag to indicate whether image file is newer than the cached file
   Private mFileTypeSupported As Boolean ' flag to indicate whether file type is supported
   Private mListIndex As Integer ' indicates the position within the list
   Private mBitmapSize As Size

   Public Event DoubleClick(ByVal sender As Object)
   Public Event Click(ByVal sender As Object, ByVal VirtualKey As Integer)
   Public Event RightClick(ByVal sender As Object)
   Public Event MouseEnter(ByVal sender As Object)
   Public Event MouseLeave(ByVal sender As Object)

   'API declarations for determining which keys are pressed during a mouse click
   Const VK_SHIFT As Integer = &H10
   Const VK_CONTROL As Integer = &H11
   Const VK_MENU As Integer = &H12   'this is the Alt key
   ''' <summary>
   ''' Passed as VirtualKey in Click for a right click with neither Shift nor Ctrl down; it is not
   ''' one of the key codes above.
   ''' </summary>
   Const VK_RIGHT_CLICK As Integer = 9999

   Private Declare Function GetKeyState Lib "user32.dll" (ByVal nVirtKey As Integer) As Short


   Public Sub New(ByVal BitmapWidth As Integer, ByVal BitmapHeight As Integer)

      'define the panel to contain the picturebox and the filename label
      mPanel = New Panel

      'define a filename label
      mFileLabel = New Label

      'define a picturebox control to contain the bitmap
      mPictureBox = New PictureBox

      'add the controls to the panel
      mPanel.Controls.Add(mFileLabel)
      mPanel.Controls.Add(mPictureBox)

      'set the bitmap size
      mBitmapSize.Width = BitmapWidth
      mBitmapSize.Height = BitmapHeight

      'set the picturebox height and width to be equal to the bitmapsize
      mPictureBox.Location = New Point(4, 4)
      mPictureBox.Size = New Size(BitmapWidth, BitmapHeight)

      'set the filename label location, width and height
      mFileLabel.Location = New Point(2, mPictureBox.Top + mPictureBox.Height + 5)
      mFileLabel.Size = New Size(BitmapWidth, 15)
      mFileLabel.TextAlign = ContentAlignment.MiddleCenter

      'set the panel size so that it wraps around the picturebox and label
      mPanel.Size = New Size(BitmapWidth + 12, mFileLabel.Top + mFileLabel.Height + 7)

      'add event handlers
      AddHandler mPictureBox.DoubleClick, AddressOf mPictureBox_DoubleClick
      AddHandler mPictureBox.MouseEnter, AddressOf mPictureBox_MouseEnter
      AddHandler mPictureBox.MouseLeave, AddressOf mPictureBox_MouseLeave
      ' Click is raised from MouseDown for every button, so the key state and right button are
      ' read on the press.
      AddHandler mPictureBox.MouseDown, AddressOf mPictureBox_MouseDown

   End Sub

   Public Property ListIndex() As Integer
      Get
         ListIndex = mListIndex
      End Get
      Set(ByVal Value As Integer)
         mListIndex = Value
      End Set
   End Property
   Public Property BitmapSize() As Size
      Get
         BitmapSize = mBitmapSize
      End Get
      Set(ByVal Value As Size)
         ' Relayout only on a real change; the label width follows the bitmap width.
         If mBitmapSize.Equals(Value) = False Then
            'update the size
            mBitmapSize = Value

            'reset the relevant variables for the new size
            mPictureBox.Location = New Point(4, 4)
            mPictureBox.Size = New Size(mBitmapSize.Width, mBitmapSize.Height)
            mFileLabel.Location = New Point(2, mPictureBox.Top + mPictureBox.Height + 5)
            mFileLabel.Size = New Size(mBitmapSize.Width, 15)
            mPanel.Size = New Size(mBitmapSize.Width + 12, mFileLabel.Top + mFileLabel.Height + 7)

            'set the filename again so that it will be truncated appropriately
            FileName = mFileName
         End If

      End Set
   End Property

   Public WriteOnly Property Image() As Image
      Set(ByVal value As Image)
         mPictureBox.Image = value
      End Set
   End Property

   Public Property FileName() As String
      Get
         FileName = mFileName
      End Get
      Set(ByVal Value As String)
         'set the filename
         mFileName = Value

         'now for the label, which will show the file name truncated to fit the label, plus ellipsis
         'Add Ellipsis (...) if the name is longer than the width of the label

         Dim desiredWidth As Integer

         ' Only the name part is shown; the full path stays in mFileName.
         Dim FileNameOnly As String = System.IO.Path.GetFileName(mFileName)

         desiredWidth = TextMeasurer.MeasureString(FileNameOnly, mFileLabel.Font).Width

         ' Names that fit are shown whole, without ellipsis.
         If desiredWidth > mFileLabel.Width Then
            Dim averageWidthPerChar As Single
            averageWidthPerChar = CSng(desiredWidth / FileNameOnly.Length)
            ' Cut the name so that its average-width characters fit the label, then drop one more
            ' to leave room for the ellipsis. E.g. 20 chars measuring 200 px in a 100 px label: 10
            ' px per char, so 20 - 100/10 - 1 = 9 chars plus "...".
            Dim newLength As Integer = CInt(FileNameOnly.Length - (desiredWidth - mFileLabel.Width) / averageWidthPerChar - 1)

            mFileLabel.Text = FileNameOnly.Substring(0, newLength) & "..."
         Else
            mFileLabel.Text = FileNameOnly
         End If
      End Set
   End Property

   ''' <summary>
   ''' Takes a string that CBool must accept, e.g. "True" or "False"; if it throws, the error is
   ''' handled here and neither mVisible nor the panel changes.
   ''' </summary>
   Public Property Visible() As String
      Get
         Visible = CStr(mVisible)
      End Get
      Set(ByVal Value As String)
         Try
            mVisible = CBool(Value)
            mPanel.Visible = mVisible
         Catch ex As Exception
            HandleError(True, ex, "", "FLBitmapClass.DisplayBitmaps")
         End Try
      End Set
   End Property

   Public ReadOnly Property PictureBox() As PictureBox
      Get
         PictureBox = mPictureBox
      End Get
   End Property

   Public ReadOnly Property Panel() As Panel
      Get
         Panel = mPanel
      End Get
   End Property

   Public WriteOnly Property Location() As Point
      Set(ByVal Value As Point)
         mPanel.Location = Value
      End Set
   End Property

   Public WriteOnly Property ContextMenu() As ContextMenu
      Set(ByVal Value As ContextMenu)
         mPictureBox.ContextMenu = Value
      End Set
   End Property

   Public ReadOnly Property Height() As Integer
      Get
         Height = mPanel.Height
      End Get
   End Property
   Public ReadOnly Property Width() As Integer
      Get
         Width = mPanel.Width
      End Get
   End Property
   Public Property Selected() As Boolean
      Get
         Selected = mSelected
      End Get
      Set(ByVal Value As Boolean)
         mSelected = Value

         If mSelected = True Then
            mPanel.BorderStyle = BorderStyle.Fixed3D
            mPanel.BackColor = Color.Yellow
         Else
            mPanel.BorderStyle = BorderStyle.None
            mPanel.BackColor = Color.Transparent
         End If
      End Set
   End Property

   Public Property OutOfDate() As Boolean
      Get
         OutOfDate = mOutOfDate
      End Get
      Set(ByVal Value As Boolean)
         mOutOfDate = Value

         ' Red text marks an image file newer than its cached copy.
         If mOutOfDate = True Then
            mFileLabel.ForeColor = Color.Red
         Else
            mFileLabel.ForeColor = Color.Black
         End If
      End Set
   End Property

   Public Property FileTypeSupported() As Boolean
      Get
         FileTypeSupported = mFileTypeSupported
      End Get
      Set(ByVal Value As Boolean)
         mFileTypeSupported = Value
      End Set
   End Property

   ''' <summary>
   ''' The children go first, the panel that holds them last.
   ''' </summary>
   Public Sub Dispose()
      mFileLabel.Dispose()
      mPictureBox.Dispose()
      mPanel.Dispose()
   End Sub

   Private Sub mPictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
      'this routine allows us to determine whether the mouse was clicked with the ctrl or shift key down, we can thus implement ctrl and shift multi-select

      Dim lKeyDownState As Integer

      'get the state of the shift key - note that .NET return the state in the most significant bit, we therefore need to mask away the least significant bit
      'If the return is non-zero then we know the key is down
      'Instead of masking we can test whether the value is < 0, (if the (8000)hex bit is set then the value will be negative [.NET uses the sign to indicate the bit state])
      lKeyDownState = GetKeyState(VK_SHIFT)

      ' GetKeyState returns a Short whose high bit is set while the key is down, so a down key
      ' reads as negative. Shift is tested before Ctrl and Ctrl before the right button, so
      ' Shift+right-click reports Shift.
      If GetKeyState(VK_SHIFT) < 0 Then
         RaiseEvent Click(Me, VK_SHIFT)
      ElseIf GetKeyState(VK_CONTROL) < 0 Then
         RaiseEvent Click(Me, VK_CONTROL)
      ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
         RaiseEvent Click(Me, VK_RIGHT_CLICK)
      Else
         ' Zero means no modifier and not the right button.
         RaiseEvent Click(Me, 0)
      End If

   End Sub

   Private Sub mPictureBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
      RaiseEvent DoubleClick(Me)
   End Sub

   Private Sub mPictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)

   End Sub

   Private Sub mPictureBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
      RaiseEvent MouseEnter(Me)
   End Sub
   Private Sub mPictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
      RaiseEvent MouseLeave(Me)
   End Sub

End Class
