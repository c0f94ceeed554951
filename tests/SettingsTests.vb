''' <summary>
''' Checks that speichern writes settings.txt as 16 lines that lesen reads back into the same
''' globals, and that lesen keeps the current values when the file is missing.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub SettingsRoundTrip()
        comport = "COM4:" : checkport = True : km = 12.5 : comindex = 3 : mph = True : setscreen = 2 : land = "DE"
        speichern()
        Dim lines = IO.File.ReadAllLines(apath() & "settings.txt")
        Assert.Equal(16, lines.Length)
        ' Index 1 holds comport, 7 km, 11 comindex and 15 setscreen.
        Assert.Equal({"COM4:", "12.5", "3", "2"}, {lines(1), lines(7), lines(11), lines(15)})
        ' Blanking every value first shows that lesen really restores them.
        comport = "" : checkport = False : km = 0 : comindex = 0 : mph = False : setscreen = 0 : land = ""
        lesen()
        Assert.Equal("COM4:", comport)
        Assert.True(checkport)
        Assert.Equal(12.5, km)
        Assert.Equal(3, comindex)
        Assert.True(mph)
        Assert.Equal(2, setscreen)
        Assert.Equal("DE", land)
    End Sub

    <Fact>
    Public Sub MissingSettingsFileKeepsTheValues()
        IO.File.Delete(apath() & "settings.txt")
        comport = "COM7:"
        km = 3.5
        lesen()
        Assert.Equal("COM7:", comport)
        Assert.Equal(3.5, km)
    End Sub
End Class
