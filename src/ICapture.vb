''' <summary>
''' Screen captures. Form1 paints one under its skin, so the borderless menu seems to sit over the
''' desktop.
''' </summary>
Public Class ICapture
    ''' <summary>
    ''' Returns a bitmap of the given rectangle of the screen, in screen coordinates.
    ''' </summary>
    Public Shared Function ScreenRectangle(ByVal rect As Rectangle) As Bitmap
        Dim capture As New Bitmap(rect.Width, rect.Height)
        Using g As Graphics = Graphics.FromImage(capture)
            g.CopyFromScreen(rect.Location, Point.Empty, rect.Size)
        End Using
        Return capture
    End Function
End Class
