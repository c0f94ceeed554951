''' <summary>
''' Checks that speicherncolor writes color1 then color2 to color.ini as six red, green and blue
''' lines, and that lesencolor reads them back into both colours and all six fields.
''' </summary>
Public Class FarbenTests
    <Fact>
    Public Sub ColourFileRoundTrip()
        color1 = Color.FromArgb(10, 20, 30)
        color2 = Color.FromArgb(200, 100, 50)
        speicherncolor()
        Assert.Equal({"10", "20", "30", "200", "100", "50"}, IO.File.ReadAllLines(apath() & "color.ini"))
        color1 = Color.Empty
        color2 = Color.Empty
        ' Zeroing cR and dB shows that the fields are reloaded, not left over.
        cR = 0 : dB = 0
        lesencolor()
        Assert.Equal(Color.FromArgb(10, 20, 30), color1)
        Assert.Equal(Color.FromArgb(200, 100, 50), color2)
        Assert.Equal({10L, 20L, 30L, 200L, 100L, 50L}, {cR, cG, cB, dR, dG, dB})
    End Sub

    <Fact>
    Public Sub EmptyColourIsSavedAsBlack()
        color1 = Color.FromArgb(10, 20, 30)
        color2 = Color.Empty
        speicherncolor()
        Assert.Equal({"0", "0", "0"}, IO.File.ReadAllLines(apath() & "color.ini").Skip(3))
        Assert.Equal(Color.Black.ToArgb(), color2.ToArgb())
    End Sub
End Class
