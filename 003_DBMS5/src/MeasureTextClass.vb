' Measures the pixel size of rendered text in one of two ways: with GDI+ on a small off-screen
' bitmap, or by letting a hidden auto-sizing Label size itself. The bitmap, Graphics and Label are
' created once and reused by every call.
Imports System.Drawing.Drawing2D


Public Class MeasureTextClass
    Private mBitmap As Bitmap
    Private mlabel As Label
    Private gr As Graphics
    Public Sub New()
        mBitmap = New Bitmap(20, 100)
        gr = Graphics.FromImage(mBitmap)
        mlabel = New Label
        mlabel.AutoSize = True
    End Sub


    Public Function MeasureString(ByVal ThisString As String, ByVal ThisFont As Font) As Size
        Dim s As SizeF
        If ThisString = "" Then
            Return New Size(0, 0)
        Else
            s = gr.MeasureString(ThisString, ThisFont)
            ' Each dimension is rounded half up, so a width of 12.4 becomes 12 and a width of 12.5
            ' becomes 13.
            Return New Size(CInt(Int(s.Width + 0.5)), CInt(Int(s.Height + 0.5)))
        End If
    End Function


    Public Function MeasureString(ByVal ThisString As String, ByVal Thislabel As Label) As Size
        mlabel.Font = Thislabel.Font
        mlabel.Text = ThisString
        Return New Size(mlabel.Width, mlabel.Height)
    End Function

End Class
