Public Class CerunTests
    <Fact>
    Public Sub PathAndTextHelpers()
        Assert.Equal(IO.Path.GetDirectoryName(GetType(Form5).Assembly.Location) & "\", apath())
        Assert.Equal("daten.txt", datei12("\Temp\Daten.TXT"))
        Assert.Equal("07", lenX("7"))
        Assert.Equal("12", lenX("12"))
        Assert.Equal("", lenX(""))
    End Sub

    <Fact>
    Public Sub ProgramInfoNamesDemoOrFull()
        app = "Headup" : ver = "1.0" : exe = "Headup.dll"
        Dim version = "1.0 Time: " & FormatDateTime(IO.File.GetCreationTime(apath() & exe), DateFormat.ShortDate)
        Programminfo()
        Assert.Equal({"Headup [Demo]", version}, IO.File.ReadAllLines(apath() & "About.ini").Take(2))
        shareware.Share = False
        Try
            Programminfo()
            Assert.Equal("Headup [Full]", IO.File.ReadAllLines(apath() & "About.ini")(0))
        Finally
            shareware.Share = True
        End Try
    End Sub
End Class
