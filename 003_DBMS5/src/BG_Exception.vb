''' <summary>
''' Pairs a file extension with a background colour and an index naming which preset that colour
''' matches. The string constructor parses an "r,g,b" text and classifies the colour against the
''' Black, White and InventorGray presets, falling back to Custom. The other constructor takes all
''' three values as given. ColorString gives a display label from the index, and RGBString gives
''' text in the same "r,g,b" form the string constructor reads.
''' </summary>
Public Class BG_Exception
    Private mColor As Color
    Private mColorIndex As Integer
    Private mExtension As String
    Sub New(ByVal Extension As String, ByVal RGBStr As String)
        Dim ArrRGB() As String
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        mExtension = Extension
        ' Zero is also the value of ColorName.Black, so an empty or malformed RGB text ends up
        ' with index Black and the colour black, which agree.
        mColorIndex = 0
        If RGBStr <> "" Then
            ArrRGB = RGBStr.Split(",")
            ' Exactly three parts are required: "237,237,214" gives UBound 2 and index
            ' InventorGray, "10,20,30" gives Custom (99), and "10,20" falls to black.
            If UBound(ArrRGB) = 2 Then
                r = CInt(ArrRGB(0))
                g = CInt(ArrRGB(1))
                b = CInt(ArrRGB(2))
                mColor = Color.FromArgb(r, g, b)
                ' Both sides come from Color.FromArgb, so Equals compares matching values; a named
                ' colour such as Color.Black would not equal FromArgb(0,0,0).
                If mColor.Equals(ColorFromName(ColorName.Black)) Then
                    mColorIndex = ColorName.Black
                ElseIf mColor.Equals(ColorFromName(ColorName.White)) Then
                    mColorIndex = ColorName.White
                ElseIf mColor.Equals(ColorFromName(ColorName.InventorGray)) Then
                    mColorIndex = ColorName.InventorGray
                Else
                    mColorIndex = ColorName.Custom
                End If

            Else
                mColor = Color.Black
            End If

        Else
            mColor = Color.Black
        End If

    End Sub

    Sub New(ByVal Extension As String, ByVal ColorIndex As Integer, ByVal BGColor As Color)
        mExtension = Extension
        mColorIndex = ColorIndex
        mColor = BGColor
    End Sub

    Property Color() As Color
        Get
            Return mColor
        End Get
        Set(ByVal value As Color)
            mColor = value
        End Set
    End Property
    Property ColorIndex() As Integer
        Get
            Return mColorIndex
        End Get
        Set(ByVal value As Integer)
            mColorIndex = value
        End Set
    End Property
    Property Extension() As String
        Get
            Return mExtension
        End Get
        Set(ByVal value As String)
            mExtension = value
        End Set
    End Property
    ReadOnly Property ColorString() As String
        Get
            Dim str As String
            Select Case mColorIndex
                Case ColorName.Black
                    str = "Black"
                Case ColorName.White
                    str = "White"
                Case ColorName.InventorGray
                    str = "Inventor Gray"
                Case ColorName.Custom
                    str = "Custom RGB(" & mColor.R.ToString & "," & mColor.G.ToString & "," & mColor.B.ToString & ")"
                ' An index outside the enum yields an empty label.
                Case Else
                    str = ""
            End Select
            Return str
        End Get
    End Property
    ReadOnly Property RGBString() As String
        Get
            ' A default (Nothing) Color is empty and would otherwise print its zero components
            ' anyway; this returns the same text explicitly.
            If mColor.IsEmpty Then
                Return "0,0,0"
            Else
                Return mColor.R.ToString & "," & mColor.G.ToString & "," & mColor.B.ToString
            End If
        End Get
    End Property
    Private Function ColorFromName(ByVal FLBGIndex As ColorName) As Color
        Select Case FLBGIndex
            Case ColorName.Black
                Return Color.FromArgb(0, 0, 0)
            Case ColorName.White
                Return Color.FromArgb(255, 255, 255)
            Case ColorName.InventorGray
                Return Color.FromArgb(237, 237, 214)
            Case Else
                ' Nothing here is the default, empty Color, which equals no FromArgb result.
                Return Nothing
        End Select
    End Function

#Region "Enumerations"
    Private Enum ColorName
        Black
        White
        InventorGray
        Custom = 99
    End Enum
#End Region
End Class
