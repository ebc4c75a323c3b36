Imports System.Drawing
Imports System.Windows.Forms

''' <summary>Makes mouse cursors (zoom, pan …) from images.</summary>
Partial Public Class cZenleLixCursor

    ''' <summary>
    ''' A cursor showing image; where a mask is given, its black pixels hide the image. With
    ''' scaleToScreen the image follows the screen's scale (fFormBaseZero.ImageScalingInteger).
    ''' hotSpot is not applied here: an icon-made cursor clicks at its centre.
    ''' </summary>
    Public Function CreateCursor(ByVal image As Bitmap, ByVal mask As Bitmap, ByVal hotSpot As Point, ByVal scaleToScreen As Boolean) As Cursor
        If image Is Nothing Then Throw New cException(cException.eType.ArgumentNullException)
        Dim size = If(scaleToScreen, New Size(image.Width * fFormBaseZero.ImageScalingInteger \ 16, image.Height * fFormBaseZero.ImageScalingInteger \ 16), image.Size)
        Using bmp As New Bitmap(size.Width, size.Height)
            Using g = Graphics.FromImage(bmp)
                g.DrawImage(image, New Rectangle(Point.Empty, size))
            End Using
            If mask IsNot Nothing Then
                For x As Integer = 0 To Math.Min(size.Width, mask.Width) - 1
                    For y As Integer = 0 To Math.Min(size.Height, mask.Height) - 1
                        If mask.GetPixel(x, y).GetBrightness() < 0.5F Then bmp.SetPixel(x, y, Color.Transparent)
                    Next
                Next
            End If
            Try
                Return New Cursor(bmp.GetHicon())
            Catch ex As Exception
                ' no icon support on this system: the standard cross
                Return Cursors.Cross
            End Try
        End Using
    End Function
End Class
