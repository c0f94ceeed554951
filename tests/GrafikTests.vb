Public Class GrafikTests
    <Fact>
    Public Sub RotateGivesTheBoundingBoxAndMapsPixelsBack()
        Dim source As New Bitmap(100, 50)
        source.SetPixel(80, 10, Color.Red)
        Dim target = Rotate(source, 30)
        Assert.Equal(New Size(112, 94), target.Size)
        ' Target pixel (x, y) takes the source pixel that the inverse rotation gives.
        Dim rad = -30 * Math.PI / 180
        Dim found = 0
        For y = 0 To 93
            For x = 0 To 111
                Dim sx = CInt(Math.Ceiling(Math.Cos(rad) * (x - 56) + Math.Sin(rad) * (y - 47) + 50))
                Dim sy = CInt(Math.Ceiling(-Math.Sin(rad) * (x - 56) + Math.Cos(rad) * (y - 47) + 25))
                If sx = 80 And sy = 10 Then
                    Assert.Equal(Color.Red.ToArgb(), target.GetPixel(x, y).ToArgb())
                    found += 1
                End If
            Next
        Next
        Assert.True(found > 0)
    End Sub

    <Fact>
    Public Sub SnapshotGivesAScreenSizedBitmap()
        Dim f As New Form
        Dim box As New PictureBox
        f.Controls.Add(box)
        f.Show()
        Snapshot("snap", box)
        Assert.Equal(Screen.PrimaryScreen.Bounds.Size, box.Image.Size)
        f.Close()
    End Sub
End Class
