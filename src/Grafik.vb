' Rotate builds a new bitmap holding the source turned by a number of degrees, sized to fit the
' rotated rectangle. Snapshot copies a screen-sized area from a picture box's parent window into a
' new bitmap and shows it in that picture box. Both call into cerun501: Rotate calls it before and
' after its pixel loops, and Snapshot uses it for the BitBlt copy.
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Module Grafik
    Public Function Rotate(ByVal ImageSource As Bitmap, ByVal angle As Integer) As Bitmap
        cerun501.mouse(11)
        Dim angleInRad As Double

        angleInRad = -angle * Math.PI / 180

        Dim cosRad As Double = Math.Cos(angleInRad)
        Dim sinRad As Double = Math.Sin(angleInRad)

        ' These are the bounding box of the rotated rectangle: a 100 x 100 image at 45 degrees
        ' gives Ceiling(100*0.7071 + 100*0.7071) = 142 on each side.
        Dim width As Double = Math.Ceiling(ImageSource.Width * Math.Abs(cosRad) + ImageSource.Height * Math.Abs(sinRad))
        Dim height As Double = Math.Ceiling(ImageSource.Width * Math.Abs(sinRad) + ImageSource.Height * Math.Abs(cosRad))

        Dim ImageTarget As Bitmap = New Bitmap(CInt(width), CInt(height))

        Dim targetCentreX As Integer = ImageTarget.Width / 2
        Dim targetCentreY As Integer = ImageTarget.Height / 2

        Dim sourceCentreX As Integer = ImageSource.Width / 2
        Dim sourceCentreY As Integer = ImageSource.Height / 2

        For y As Integer = 0 To ImageTarget.Height - 1
            For x As Integer = 0 To ImageTarget.Width - 1
                ' Every target pixel first gets the source's top-left color, which remains
                ' wherever no source pixel maps.
                ImageTarget.SetPixel(x, y, ImageSource.GetPixel(0, 0))
            Next

        Next

        For y As Integer = 0 To ImageTarget.Height - 1

            For x As Integer = 0 To ImageTarget.Width - 1

                ' Each target pixel is turned back around both centres to find its source pixel,
                ' so the result has no holes; positions that fall outside the source are skipped
                ' and keep the fill color.
                Dim sourceX As Integer = Math.Ceiling(cosRad * (x - targetCentreX) + sinRad * (y - targetCentreY) + sourceCentreX)
                Dim sourceY As Integer = Math.Ceiling(-sinRad * (x - targetCentreX) + cosRad * (y - targetCentreY) + sourceCentreY)

                If (sourceX >= 0 AndAlso sourceX < ImageSource.Width) AndAlso (sourceY >= 0 AndAlso sourceY < ImageSource.Height) Then
                    Dim sourceColor As Color = ImageSource.GetPixel(sourceX, sourceY)
                    ImageTarget.SetPixel(x, y, sourceColor)
                End If
            Next
        Next
        cerun501.mouse(0)
        Return ImageTarget
    End Function

    Public Sub Snapshot(ByVal fileName As String, ByVal picturebox As Windows.Forms.PictureBox)

        Dim g As Graphics = picturebox.Parent.CreateGraphics()
        Dim hdc As Object = g.GetHdc
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        Dim bitmap As Bitmap = New Bitmap(bounds.Width, bounds.Height)
        Dim destGraphics As Graphics = Graphics.FromImage(bitmap)
        Dim destHDC As Object = destGraphics.GetHdc

        ' A source y of -48 starts the copy 48 pixels above the parent's drawing origin.
        cerun501.BitBlt(destHDC, 0, 0, bounds.Width, bounds.Height, hdc, 0, -48, SRCCOPY)
        ' Releasing the device contexts completes the copy into the bitmap.
        destGraphics.ReleaseHdc(destHDC)
        g.ReleaseHdc(hdc)
        destGraphics.Dispose()
        g.Dispose()
        picturebox.Image = bitmap
    End Sub

End Module
