''' <summary>
''' Drives Form5 as a user would. It opens on a 152 by 152 palette with a preview box. A pointer
''' move previews the colour under it and a release picks it. OK, MenuItem2, stores and saves the
''' pick, while Cancel, MenuItem1, hides the form and leaves the colour and the file as they were.
''' </summary>
Public Class Form5Tests
    Private Function OpenDialog() As Form5
        Dim f As New Form5
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub OpensWithThePalette()
        colorz = Color.Blue
        Dim f = OpenDialog()
        Assert.Equal(New Size(152, 152), f.bmpx.Size)
        ' In bmpx, point (40, 45) is yellow and the corner (150, 150) is black; the pointer tests
        ' below rely on both.
        Assert.Equal(Color.Yellow.ToArgb(), f.bmpx.GetPixel(40, 45).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), f.bmpx.GetPixel(150, 150).ToArgb())
        Assert.Equal(Color.Blue, f.PictureBox2.BackColor)
        f.Close()
    End Sub

    <Fact>
    Public Sub PointerAndOkSaveTheColour()
        Dim f = OpenDialog()
        Pointer(f.PictureBox1, "MouseMove", 5, 150)
        Assert.Equal(Color.White.ToArgb(), f.PictureBox2.BackColor.ToArgb())
        Pointer(f.PictureBox1, "MouseUp", 40, 45)
        f.MenuItem2.PerformClick()
        Assert.Equal(Color.Yellow.ToArgb(), colorx.ToArgb())
        Assert.Equal(Color.Yellow.ToArgb(), color1.ToArgb())
        Assert.Equal({"255", "255", "0"}, IO.File.ReadAllLines(apath() & "color.ini").Take(3))
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub CancelChangesNothing()
        color1 = Color.FromArgb(1, 2, 3)
        speicherncolor()
        Dim f = OpenDialog()
        Pointer(f.PictureBox1, "MouseUp", 40, 45)
        f.MenuItem1.PerformClick()
        Assert.Equal(Color.FromArgb(1, 2, 3), color1)
        Assert.Equal({"1", "2", "3"}, IO.File.ReadAllLines(apath() & "color.ini").Take(3))
        Assert.False(f.Visible)
    End Sub
End Class
