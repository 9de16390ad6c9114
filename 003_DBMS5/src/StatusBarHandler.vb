' Drives a DotNetBar status bar with a text panel, an optional coordinates panel and two 12-pixel
' colour indicators. The constructor adds the four label items in that order and builds an image
' list of blank, green and red squares for the indicators to index into. Callers set the indicator
' flag properties and then call Refresh, which turns those flags into tooltips and images; setting
' the flags alone changes nothing on screen. ResizeAll works out the panel widths from the bar
' width and runs again whenever coordinate display is switched.
Imports System.Drawing

Imports DevComponents.DotNetBar

Public Class StatusBarHandler

  Private mForm As Form
  Private mStatusBar As Bar
  Private mCoordsOn, mRedlineIndicatorOn, mLinkIndicatorOn As Boolean
  Private mStatusPanel, mCoordsPanel, mRedIndicator, mLinkIndicator As LabelItem
  Private mVisible As Boolean
  Private iList As ImageList

  ' Pass in the StatusBar on the Form
  Public Sub New(ByVal StatusBar As DevComponents.DotNetBar.Bar)
    Try
      mStatusBar = StatusBar
      mForm = mStatusBar.Parent

      mStatusPanel = New LabelItem
      mStatusBar.Items.Add(mStatusPanel)

      mCoordsPanel = New LabelItem
      ' BeginGroup starts a new group on the bar, separating the coordinates from the status text.
      mCoordsPanel.BeginGroup = True
      mCoordsPanel.PaddingLeft = 3
      mStatusBar.Items.Add(mCoordsPanel)

      ' Index 0 is a white square, which the transparent colour hides, 1 is green and 2 is red;
      ' Refresh and GetRedLinkIndicator both rely on this order.
      iList = New ImageList
      iList.TransparentColor = Color.White
      iList.ImageSize = New Size(12, 12)
      Dim emptyBMP As New Bitmap(12, 12, Imaging.PixelFormat.Format24bppRgb)
      Dim gra As Graphics = Graphics.FromImage(emptyBMP)
      gra.Clear(Color.White)
      gra.Dispose()
      iList.Images.Add(emptyBMP)
      Dim greenBMP As New Bitmap(12, 12, Imaging.PixelFormat.Format24bppRgb)
      Dim gra1 As Graphics = Graphics.FromImage(greenBMP)
      gra1.Clear(Color.Green)
      gra1.Dispose()
      iList.Images.Add(greenBMP)
      Dim redBMP As New Bitmap(12, 12, Imaging.PixelFormat.Format24bppRgb)
      Dim gra2 As Graphics = Graphics.FromImage(redBMP)
      gra2.Clear(Color.Red)
      gra2.Dispose()
      iList.Images.Add(redBMP)

      mStatusBar.Images = iList

      mRedIndicator = New LabelItem
      With mRedIndicator
        .Size = New System.Drawing.Size(12, 12)
        .ImageIndex = 0
      End With
      mRedIndicator.BeginGroup = True
      mStatusBar.Items.Add(mRedIndicator)

      mLinkIndicator = New LabelItem
      With mLinkIndicator
        .Size = New Size(12, 12)
        .ImageIndex = 0
      End With
      mStatusBar.Items.Add(mLinkIndicator)

      mStatusBar.PaddingBottom = 3
      mStatusBar.PaddingTop = 3
      mStatusBar.PaddingLeft = 3

      ' Coordinates start off, so this first pass hides the coordinates panel and gives the status
      ' panel the bar width less 50.
      ResizeAll()
    Catch ex As Exception
      HandleError(True, ex, "", "StatusBarHandler.New")
    End Try
  End Sub

  Public Property Visible() As Boolean
    Get
      Visible = mVisible
    End Get
    Set(ByVal Value As Boolean)
      mVisible = Value
      mStatusBar.Visible = mVisible
    End Set
  End Property

  Public Property Status() As String
    Get
      Status = mStatusPanel.Text
    End Get
    Set(ByVal Value As String)
      mStatusPanel.Text = Value
    End Set
  End Property

  Public WriteOnly Property Coords() As String
    Set(ByVal Value As String)
      ' While coordinates are off, the text is dropped rather than stored, so callers must set it
      ' again after turning display on.
      If mCoordsOn Then
        mCoordsPanel.Text = Value
      End If
    End Set
  End Property

  Public WriteOnly Property RedlineIndicatorOn() As Boolean
    Set(ByVal Value As Boolean)
      ' This only stores the flag; the red image and its tooltip change at the next Refresh.
      mRedlineIndicatorOn = Value
    End Set
  End Property

  Public WriteOnly Property LinkIndicatorOn() As Boolean
    Set(ByVal Value As Boolean)
      ' This only stores the flag; the green image and its tooltip appear at the next Refresh.
      mLinkIndicatorOn = Value
    End Set
  End Property

  Public Property DisplayCoordinates() As Boolean
    Get
      DisplayCoordinates = mCoordsOn
    End Get
    Set(ByVal Value As Boolean)
      ' Resizing runs only on a real change, so setting the same value repeatedly triggers no
      ' layout pass.
      If mCoordsOn <> Value Then
        mCoordsOn = Value
        ResizeAll()
      End If
    End Set
  End Property

  Public Sub Refresh()
    ' WhichStep holds the last stage reached, so the error report names where a failure happened.
    Dim WhichStep As String = ""
    Try
      If mRedlineIndicatorOn Then
        WhichStep = "setting mRedIndicator.Tooltip"
        mRedIndicator.Tooltip = "Redline file is displayed."
      Else
        mRedIndicator.Tooltip = ""
      End If
      If mLinkIndicatorOn Then
        WhichStep = "setting mLinkIndicator.Tooltip"
        mLinkIndicator.Tooltip = "Link file is displayed."
      Else
        mLinkIndicator.Tooltip = ""
      End If

      WhichStep = "before mRedIndicator.Image"
      ' Layout is suspended around both image changes so the bar lays out once, and each
      ' ImageIndex is assigned only when it differs from the current one.
      mStatusBar.SuspendLayout()
      If mRedlineIndicatorOn Then
        If mRedIndicator.ImageIndex <> 2 Then
          mRedIndicator.ImageIndex = 2
        End If
      Else
        If mRedIndicator.ImageIndex <> 0 Then
          mRedIndicator.ImageIndex = 0
        End If
      End If

      WhichStep = "before mLinkIndicator.Image"
      If mLinkIndicatorOn Then
        If mLinkIndicator.ImageIndex <> 1 Then
          mLinkIndicator.ImageIndex = 1
        End If
      Else
        If mLinkIndicator.ImageIndex <> 0 Then
          mLinkIndicator.ImageIndex = 0
        End If
      End If
      mStatusBar.ResumeLayout()
      ' DoEvents lets the bar repaint at once, even when the caller keeps the UI thread busy.
      Application.DoEvents()
    Catch ex As Exception
      HandleError(True, ex, "", "StatusBarHandler.Refresh: " & WhichStep)
    End Try
  End Sub

  Public Sub ResizeAll()
    Try
      If mCoordsOn Then
        ' For example, a bar 800 wide gives coordinates 160 and status 800 - 160 - 50 = 590; with
        ' coordinates off, the status panel gets 750.
        mCoordsPanel.Width = 160
        mStatusPanel.Width = mStatusBar.Width - mCoordsPanel.Width - 50
        mCoordsPanel.Visible = True
      Else
        mCoordsPanel.Visible = False
        mStatusPanel.Width = mStatusBar.Width - 50
      End If
      ' RecalcLayout applies the new widths and visibility to the bar.
      mStatusBar.RecalcLayout()
    Catch ex As Exception
      HandleError(True, ex, "", "StatusBarHandler.ResizeAll")
    End Try
  End Sub

  ''' <summary>
  ''' Maps an indicator kind and state to a bitmap: kind 0 (redline) gives red when on, and kind 1
  ''' (link) gives green when on. Off, negative or any other kind returns the blank image.
  ''' </summary>
  Private Function GetRedLinkIndicator(ByVal RedOrLink As Integer, ByVal IsOn As Boolean) As Bitmap
    Select Case RedOrLink
      Case Is < 0
        Return iList.Images(0)
      Case 0
        If IsOn Then
          Return iList.Images(2)
        Else
          Return iList.Images(0)
        End If
      Case 1
        If IsOn Then
          Return iList.Images(1)
        Else
          Return iList.Images(0)
        End If
      Case Else
        Return iList.Images(0)
    End Select
  End Function
End Class
