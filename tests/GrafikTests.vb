''' <summary>
''' Checks that Rotate returns a bitmap the size of the rotated bounding box and that Snapshot fills
''' the box with a bitmap of screen size.
''' </summary>
Public Class GrafikTests
    <Fact>
    Public Sub RotateGivesTheBoundingBoxAndMapsPixelsBack()
        Dim source As New Bitmap(100, 50)
        source.SetPixel(54, 39, Color.Red)
        Dim target = Rotate(source, 30)
        ' At 30 degrees, 100 cos 30 + 50 sin 30 = 111.6 and 100 sin 30 + 50 cos 30 = 93.3, rounded
        ' up to 112 by 94.
        Assert.Equal(New Size(112, 94), target.Size)
        ' Target (56 + 10, 47 + 10) maps back to source (50 + 8.66 - 5, 25 + 5 + 8.66), rounded up: (54, 39).
        Assert.Equal(Color.Red.ToArgb(), target.GetPixel(66, 57).ToArgb())
        Assert.Equal(source.GetPixel(0, 0).ToArgb(), target.GetPixel(65, 57).ToArgb())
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
