' Shows a thumbnail preview of the current file in a small owned window that opens when
' CurrentFile is set and is created again after it closes. PreviewThisFile builds the form, the
' picture box and the context menu only when no form exists. On each call it fetches a thumbnail
' handle and passes it to SizeBitmap. SizeBitmap turns the handle into mOriginalBitmap, scales a
' copy to fit the box, or draws "No Preview" when there is no image. Form_Closing saves the window
' bounds under "PreviewPos" for the next creation and clears mPrevForm.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic

Public Class PreviewClass
    Private mCurFile As String
    Private mBMPHandle As Integer
    Private mBitmap As Bitmap
    Private mContextMenu As ContextMenu
    Private WithEvents mPictBox As PictureBox
    Private WithEvents mPrevForm As DummyForm
    Private mOriginalBitmap As Bitmap
    Private mIsRealBitmap As Boolean

    ''' <summary>
    ''' Form_Closing runs during this call, so the bounds are saved and mPrevForm is cleared
    ''' afterwards.
    ''' </summary>
    Public Sub Close()
        If Not mPrevForm Is Nothing Then
            mPrevForm.Close()
        End If
    End Sub
    '
    Public Property CurrentFile() As String
        Get
            Return mCurFile
        End Get
        Set(ByVal Value As String)
            mCurFile = Value
            ' Each assignment reloads the preview, even when the same path is assigned again.
            PreviewThisFile()
        End Set
    End Property
    '
    Public ReadOnly Property IsVisible() As Boolean
        Get
            ' This is False after a close, because Form_Closing sets mPrevForm to Nothing.
            If Not mPrevForm Is Nothing AndAlso mPrevForm.Visible Then
                Return True
            End If
            Return False
        End Get
    End Property
    '
    Private Sub PreviewThisFile()
        Try
            ' Controls, handlers and the menu are built only with a new form, so repeated previews
            ' reuse them.
            If mPrevForm Is Nothing Then
                'Create mPrevForm 
                mPrevForm = New DummyForm
                AddHandler mPrevForm.Closing, AddressOf Form_Closing
                mPrevForm.ShowInTaskbar = False
                mPrevForm.Tag = "Preview"
                mPrevForm.Text = "Preview"
                mPrevForm.MinimizeBox = False
                mPrevForm.MaximizeBox = False
                mPrevForm.Owner = frmMain
                ' Manual start position makes the form honour the Location set below.
                mPrevForm.StartPosition = Windows.Forms.FormStartPosition.Manual
                'Figure out where to put
                Dim XPos, Ypos, Width, Height As Integer
                Dim f As String
                Dim Stuff() As String
                Dim Pt As Point

                ' The default bounds put a 200x180 window at the top of the main form, just right
                ' of the expanded navigation panel width, in screen coordinates.
                Pt = frmMain.PointToScreen(New Point(NavPnlStatus.ExpandedWidth, 0))
                f = Pt.X & "," & Pt.Y & ",200,180"
                f = FLUser.ReadString("PreviewPos", f)
                Stuff = f.Split(","c)
                ' A stored value that does not split into four parts is ignored, so the form keeps
                ' its default size and placement.
                If Stuff.Length = 4 Then
                    XPos = CInt(Val(Stuff(0)))
                    Ypos = CInt(Val(Stuff(1)))
                    Width = CInt(Val(Stuff(2)))
                    Height = CInt(Val(Stuff(3)))
                    ' Clamping keeps the origin non-negative and the size at least 20x20, so
                    ' "-10,50,5,300" becomes 0,50,20,300.
                    If XPos < 0 Then XPos = 0
                    If Ypos < 0 Then Ypos = 0
                    If Width < 20 Then Width = 20
                    If Height < 20 Then Height = 20
                    With mPrevForm 'ensure it appears on screen
                        .Location = New Point(XPos, Ypos)
                        .Size = New Size(Width, Height)
                    End With
                End If
                'Create a PictureBox
                mPictBox = New PictureBox
                mPictBox.Dock = System.Windows.Forms.DockStyle.Fill
                mPictBox.BackColor = System.Drawing.Color.Black
                mPrevForm.Controls.Add(mPictBox)
                AddHandler mPictBox.DoubleClick, AddressOf mPictBox_DoubleClick
                AddHandler mPictBox.MouseDown, AddressOf mPictBox_MouseDown
                AddHandler mPictBox.Resize, AddressOf mPictBox_Resize
                'Create a new Contect Menu
                CreateContextMenu()
            End If
            ' This is cleared before fetching, so a file without a thumbnail shows "No Preview"
            ' instead of the previous image.
            mIsRealBitmap = False
            ' now get the image
            mBMPHandle = CInt(DBMS_Main.FLAPI.GetDwgThumbNail(mCurFile, ""))
            ' False tells SizeBitmap to decode the newly fetched handle; resize events pass True
            ' and reuse mOriginalBitmap.
            SizeBitmap(False)
            'Finnaly show the form
            mPrevForm.Show()
            mPrevForm.BringToFront()
        Catch ex As Exception
            HandleError(True, ex, "", "PreviewClass.PreviewThisFile")
        End Try
    End Sub
    '
    Private Sub CreateContextMenu()
        mContextMenu = New ContextMenu
        mContextMenu.MenuItems.Add("View", New System.EventHandler(AddressOf ViewMenu_Click))
        mContextMenu.MenuItems.Add("Close", New System.EventHandler(AddressOf CloseMenu_Click))
    End Sub
    '
    Private Sub ViewMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ViewFile(mCurFile, VT.Decide, NEW_WINDOW.NW_Decide, "")
    End Sub
    '
    Private Sub CloseMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closing the form raises Form_Closing, which saves its bounds.
        mPrevForm.Close()
    End Sub
    '
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim sin As String
        sin = mPrevForm.Location.X & "," & mPrevForm.Location.Y & "," & mPrevForm.Size.Width & "," & mPrevForm.Size.Height
        FLUser.WriteString("PreviewPos", sin)
        ' The closed form is disposed, so the next preview creates a new one.
        mPrevForm = Nothing
    End Sub
    '
    Private Sub mPictBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            ' The cursor's screen position is converted to form client coordinates so the menu
            ' opens at the pointer.
            mContextMenu.Show(mPrevForm, mPrevForm.PointToClient(Cursor.Position))
        End If
    End Sub
    '
    Private Sub mPictBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ViewFile(mCurFile, VT.Decide, NEW_WINDOW.NW_Decide, "")
    End Sub
    '
    Private Sub mPictBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        SizeBitmap(True)
    End Sub
    '
    Private Sub SizeBitmap(ByVal Resize As Boolean)
        Dim oldBitmap As Bitmap = mBitmap
        Dim oldOriginal As Bitmap = mOriginalBitmap
        ' only do this if resize is false
        If Not Resize AndAlso mBMPHandle <> 0 Then  ' make a real bitmap
            ' FromHbitmap copies the GDI bitmap, so the handle is deleted straight after to
            ' release it.
            mOriginalBitmap = Bitmap.FromHbitmap(New System.IntPtr(mBMPHandle))
            DBMS_Main.FLAPI.DeleteObject(CType(mBMPHandle, System.IntPtr))
            If Not mOriginalBitmap Is Nothing Then
                mIsRealBitmap = True
            End If
        End If
        If mIsRealBitmap Then
            'check the size
            If mOriginalBitmap.Width > mPictBox.Width Or mOriginalBitmap.Height > mPictBox.Height Then
                ' Fits the axis that overflows by the larger ratio. E.g. a 400x300 image in a 200x180 box
                ' is 2 times too wide and 1.67 times too tall, so it is scaled to 200x150.
                If CLng(mOriginalBitmap.Width) * mPictBox.Height > CLng(mOriginalBitmap.Height) * mPictBox.Width Then
                    Dim newBitmap As New Bitmap(mPictBox.Width, CInt(mPictBox.Width * (mOriginalBitmap.Height / mOriginalBitmap.Width)))
                    Dim newGraphics As Graphics = Graphics.FromImage(newBitmap)
                    newGraphics.DrawImage(mOriginalBitmap, 0, 0, newBitmap.Width, newBitmap.Height)
                    newGraphics.Dispose()
                    mBitmap = newBitmap
                Else
                    ' Height-limited case: a 300x400 image in a 200x180 box gives 300*180 <
                    ' 400*200, so it becomes 135x180.
                    Dim newBitmap As New Bitmap(CInt(mPictBox.Height * (mOriginalBitmap.Width / mOriginalBitmap.Height)), mPictBox.Height)
                    Dim newGraphics As Graphics = Graphics.FromImage(newBitmap)
                    newGraphics.DrawImage(mOriginalBitmap, 0, 0, newBitmap.Width, newBitmap.Height)
                    newGraphics.Dispose()
                    mBitmap = newBitmap
                End If
            Else
                ' Images that already fit are shown unscaled, and mBitmap then shares the same
                ' object as mOriginalBitmap.
                mBitmap = mOriginalBitmap
            End If
        Else
            'now create a bitmap
            mBitmap = New Bitmap(Math.Max(1, mPictBox.Width), Math.Max(1, mPictBox.Height))
            Dim newGraphics As Graphics = Graphics.FromImage(mBitmap)
            newGraphics.Clear(Color.Black)
            Dim XPos, YPos As Integer
            Dim newFont As New Font("Arial", 12, FontStyle.Bold)
            Dim TextSize As SizeF
            TextSize = newGraphics.MeasureString("No Preview", newFont)
            ' This centres the text, and the position goes negative when the box is narrower than
            ' the text.
            XPos = CInt((mPictBox.Width - TextSize.Width) / 2)
            YPos = CInt((mPictBox.Height - newFont.Height) / 2)
            newGraphics.DrawString("No Preview", newFont, Brushes.White, XPos, YPos)
            newFont.Dispose()
            newGraphics.Dispose()
        End If
        mPictBox.Image = mBitmap
        ' The previous display bitmap is disposed only when nothing still refers to it, so a
        ' shared original is not freed while in use.
        If Not oldBitmap Is Nothing AndAlso Not oldBitmap Is mBitmap AndAlso Not oldBitmap Is mOriginalBitmap Then oldBitmap.Dispose()
        ' The previous original is disposed only when a new thumbnail replaced it; on resize or
        ' "No Preview" it is kept for later scaling.
        If Not oldOriginal Is Nothing AndAlso Not oldOriginal Is mOriginalBitmap Then oldOriginal.Dispose()
    End Sub
End Class
