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
        Assert.Equal(Color.Yellow.ToArgb(), f.bmpx.GetPixel(40, 45).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), f.bmpx.GetPixel(150, 150).ToArgb())
        Assert.Equal(Color.Blue, f.PictureBox2.BackColor)
        f.Close()
    End Sub
End Class
