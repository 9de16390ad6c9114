' Hosts one drawing window opened through FLAPI inside a WinForms panel or form, tracks its
' channel and handle, and converts rectangles from the window's drawing coordinates to pixel
' rectangles. Either public OpenFastLookWindow overload records the host and passes its handle to
' a private routine that tries channel numbers until FLAPI accepts one. On failure that routine
' returns 0 and leaves a code in WindowOpenError. UpdateExtents caches the visible drawing extents
' and an adjusted pixel size of the host panel, and FLRectToPixelRect reads only that cache, so
' UpdateExtents must run first and again whenever the view or panel changes. IsUsed, IsCompare and
' IsClosing are only stored here for callers.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports DBMS_Main

Public Class FastLookWindow

  ''' <summary>
  ''' Corners of the visible drawing area as last read by UpdateExtents; FLRectToPixelRect measures
  ''' every input rectangle from X1 and Y1 of this frame.
  ''' </summary>
  Private Structure EXTENTS_STRUCT
    Dim X1 As Double
    Dim Y1 As Double
    Dim X2 As Double
    Dim Y2 As Double
  End Structure

  Private mParentHandle As Integer
  Private mChannel As Integer
  Private mParentForm As Form
  Private mFLHandle As Integer
  Private mParentPanel As Panel
  Private mIsUsed As Boolean

  Private mParentTab As DevComponents.DotNetBar.DockContainerItem

  ''' <summary>
  ''' Stays 0 until an open fails, then holds the status code below 32 from FLAPI, or 99 when an
  ''' exception was caught.
  ''' </summary>
  Private mWindowOpenError As Integer
  Private mIsClosing As Boolean = False
  Private mIsCompare As Boolean = False
  Private mCurWindowExtents As EXTENTS_STRUCT
  ''' <summary>
  ''' Pixel size of the drawing area, derived from the parent panel in UpdateExtents after
  ''' subtracting room for the status line, toolbar and scroll control.
  ''' </summary>
  Private mFLWindowHeight As Integer
  Private mFLWindowWidth As Integer

  Public ReadOnly Property ParentHandle As Integer
    Get
      ParentHandle = mParentHandle
    End Get
  End Property
  Public Property IsCompare As Boolean
    Get
      IsCompare = mIsCompare
    End Get
    Set(ByVal Value As Boolean)
      mIsCompare = Value
    End Set
  End Property
  Public Property IsClosing As Boolean
    Get
      IsClosing = mIsClosing
    End Get
    Set(ByVal Value As Boolean)
      mIsClosing = Value
    End Set
  End Property
  Public ReadOnly Property WindowOpenError As Integer
    Get
      WindowOpenError = mWindowOpenError
    End Get
  End Property
  Public ReadOnly Property Channel As Integer
    Get
      Channel = mChannel
    End Get
  End Property
  Public ReadOnly Property FLWindowHandle As Integer
    Get
      ' Asks FLAPI for the parent of the stored drawing-window handle rather than returning that
      ' handle itself.
      FLWindowHandle = FLAPI.GetParent(CType(mFLHandle, IntPtr)).ToInt32
    End Get
  End Property
  Public Property ParentForm As Form
    Get
      ParentForm = mParentForm
    End Get
    Set(ByVal Value As Form)
      mParentForm = Value
    End Set
  End Property
  Public Property ParentPanel As Panel
    Get
      ParentPanel = mParentPanel
    End Get
    Set(ByVal Value As Panel)
      mParentPanel = Value
    End Set
  End Property
  Public Property ParentTab As DevComponents.DotNetBar.DockContainerItem
    Get
      ParentTab = mParentTab
    End Get
    Set(ByVal value As DevComponents.DotNetBar.DockContainerItem)
      mParentTab = value
    End Set
  End Property
  Public Property IsUsed As Boolean
    Get
      IsUsed = mIsUsed
    End Get
    Set(ByVal Value As Boolean)
      mIsUsed = Value
    End Set
  End Property
  Public Function OpenFastLookWindow(ByVal ThisPanel As Panel, ByVal X As Integer, ByVal Y As Integer, _
                                     ByVal W As Integer, ByVal H As Integer) As Integer

    Try

      ' Clears any form from an earlier open, so ParentForm is Nothing for a panel-hosted window.
      mParentForm = Nothing
      mParentPanel = ThisPanel
      mParentHandle = ThisPanel.Handle.ToInt32
      OpenFastLookWindow = mOpenFastLookWindow(mParentHandle, X, Y, W, H)

    Catch ex As Exception
      Call HandleError(True, ex, "", "FastLookWindowCollection.OpenFastLookWindow")
      mWindowOpenError = 99
      OpenFastLookWindow = 0
    End Try

  End Function
  Public Function OpenFastLookWindow(ByVal ThisForm As Form, ByVal X As Integer, ByVal Y As Integer, _
                                     ByVal W As Integer, ByVal H As Integer) As Integer

    Try

      mParentForm = ThisForm
      mParentHandle = ThisForm.Handle.ToInt32
      OpenFastLookWindow = mOpenFastLookWindow(mParentHandle, X, Y, W, H)

    Catch ex As Exception
      Call HandleError(True, ex, "", "FastLookWindowCollection.OpenFastLookWindow")
      mWindowOpenError = 99
      OpenFastLookWindow = 0
    End Try

  End Function
  Private Function mOpenFastLookWindow(ByVal hWind As Integer, ByVal X As Integer, ByVal Y As Integer, _
                                       ByVal W As Integer, ByVal H As Integer) As Integer

    Try

      ' See if a channel is available
      Dim ReturnStatus As Integer
      ' Channel 1 is tried first; a status of 2 means that channel is taken and starts the search
      ' below.
      Dim NewChannel As Integer = 1
      ReturnStatus = FLAPI.OpenDwgWindow(CType(hWind, IntPtr), NewChannel, _
                                         X, Y, W, H).ToInt32
      ' If 2 is returned from the above call, the specified channel is already used.
      ' No 32 bit return value ever has 2 in the LS word (now long word)

      ' Try the next channels
      If ReturnStatus = 2 Then
        ' Tries channels 2 through 101, one per pass, stopping at the first status above 32; a
        ' status other than 2 inside the loop does not end the search.
        Dim Ctr = 1
        Do
          NewChannel = NewChannel + 1
          ReturnStatus = FLAPI.OpenDwgWindow(CType(hWind, IntPtr), NewChannel, _
                                             X, Y, W, H).ToInt32
          If ReturnStatus > 32 Then Exit Do
          Ctr = Ctr + 1
        Loop Until Ctr > 100
      End If

      ' Window not opened, store error and exit
      If ReturnStatus < 32 Then
        mWindowOpenError = ReturnStatus
        Return 0
      End If

      ' A status above 32 is the new window's handle, kept for FLWindowHandle.
      mFLHandle = ReturnStatus
      mChannel = NewChannel

      Return NewChannel

    Catch ex As Exception
      Call HandleError(True, ex, "", "FastLookWindowCollection.mOpenFastLookWindow")
      mWindowOpenError = 99
      Return 0
    End Try

  End Function
  Public Sub UpdateExtents()

    ' Temporary variables
    Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double

    Dim HasStatusLine As Integer
    Dim HasScrollControl As Integer
    Dim HasToolbar As Integer

    ' Get the current extents
    FLAPI.GetWindowCoords(Channel, X1, Y1, X2, Y2)
    mCurWindowExtents.X1 = X1 : mCurWindowExtents.Y1 = Y1
    mCurWindowExtents.X2 = X2 : mCurWindowExtents.Y2 = Y2

    ' Get panel variables
    HasStatusLine = FLAPI.GetFLStatus(Channel, 3)
    HasScrollControl = FLAPI.GetFLStatus(Channel, 101)
    HasToolbar = FLAPI.GetFLStatus(Channel, 35)
    ' Reads the parent panel's size, so ParentPanel must be set before calling, as only the panel
    ' overload of OpenFastLookWindow does.
    mFLWindowHeight = mParentPanel.Height : mFLWindowWidth = mParentPanel.Width

    ' Fix for FLWindow size to display properly
    If HasStatusLine <> 0 Then
      mFLWindowHeight = mParentPanel.Height - 16
      mFLWindowWidth = mParentPanel.Width - 16
    End If
    If HasToolbar <> 0 Then mFLWindowWidth -= 8
    If HasScrollControl <> 0 Then mFLWindowHeight = mParentPanel.Height - 16

  End Sub
  Public Function FLRectToPixelRect(ByVal X1 As Double, ByVal Y1 As Double, _
                                    ByVal X2 As Double, ByVal Y2 As Double) As Rectangle

    ' Temporary variables
    Dim FLHeight As Double      ' Height in FL coords of viewable area
    Dim FLWidth As Double       ' Width in FL coords of viewable area
    Dim PixelsPerFLUnit As Double     ' Temporary float variable
    Dim OutputRect As Rectangle       ' Resulting pixel rectangle

    ' Clear the pixel rect
    OutputRect.X = 0 : OutputRect.Y = 0
    OutputRect.Width = 0 : OutputRect.Height = 0

    ' Convert the Y coords to Windows coords, make sure rect valid
    If Y2 > Y1 Then
      ' If Y2 greater Y1 FL y values are inverted
      FLHeight = mCurWindowExtents.Y2 - mCurWindowExtents.Y1
      PixelsPerFLUnit = mFLWindowHeight / FLHeight  ' Pixels/FL units
      ' Example: extents Y1 = 0 and Y2 = 50 with height 284 give 5.68 pixels per unit; input Y1 =
      ' 10 and Y2 = 20 yield Y = CInt(56.8) = 57 and Height = Int(56.8) = 56, since CInt rounds
      ' while Int truncates.
      OutputRect.Y = CInt((Y1 - mCurWindowExtents.Y1) * PixelsPerFLUnit)
      OutputRect.Height = CInt(Int((Y2 - Y1) * PixelsPerFLUnit))
    Else
      ' If Y1 greater Y2 FL y values are correct
      FLHeight = mCurWindowExtents.Y1 - mCurWindowExtents.Y2
      PixelsPerFLUnit = mFLWindowHeight / FLHeight  ' Pixels/FL units
      ' Offset is measured downward from the top extent Y1, so larger Y values land nearer the top
      ' of the pixel rectangle.
      OutputRect.Y = CInt((mCurWindowExtents.Y1 - Y1) * PixelsPerFLUnit)
      OutputRect.Height = CInt(Int((Y1 - Y2) * PixelsPerFLUnit))
    End If

    ' Convert the X coords to Windows coords, make sure rect valid
    If X2 > X1 Then
      ' Equal X extents make the scale infinite, and the CInt conversions then throw
      ' OverflowException, which this function does not catch.
      FLWidth = mCurWindowExtents.X2 - mCurWindowExtents.X1
      PixelsPerFLUnit = mFLWindowWidth / FLWidth
      ' Example: extents 0 to 100 with width 376 give 3.76 pixels per unit; input X1 = 10 and X2 =
      ' 20 yield X = 38 and Width = 37.
      OutputRect.X = CInt((X1 - mCurWindowExtents.X1) * PixelsPerFLUnit)
      OutputRect.Width = CInt(Int((X2 - X1) * PixelsPerFLUnit))
    Else
      FLWidth = mCurWindowExtents.X1 - mCurWindowExtents.X2
      PixelsPerFLUnit = mFLWindowWidth / FLWidth  ' Pixels/FL units
      OutputRect.X = CInt((mCurWindowExtents.X1 - X1) * PixelsPerFLUnit)
      OutputRect.Width = CInt(Int((X1 - X2) * PixelsPerFLUnit))
    End If

    FLRectToPixelRect = OutputRect

  End Function

End Class
