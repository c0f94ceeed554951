''' <summary>
''' Exercises the shared module helpers through what they visibly do: path and text helpers,
''' About.ini, language taken from the environment, the single message-box form, the demo notice,
''' process starts, window and cursor helpers and screen queries. Tests that change shareware.Share
''' or LANG restore them in Finally, because the other tests read the same globals.
''' </summary>
Public Class CerunTests
    <Fact>
    Public Sub PathAndTextHelpers()
        Assert.Equal(IO.Path.GetDirectoryName(GetType(Form5).Assembly.Location) & "\", apath())
        ' datei12 keeps only the file name and lowercases it, so "\Temp\Daten.TXT" gives
        ' "daten.txt".
        Assert.Equal("daten.txt", datei12("\Temp\Daten.TXT"))
        ' lenX pads a single digit to two characters, while two digits and the empty string pass
        ' unchanged.
        Assert.Equal("07", lenX("7"))
        Assert.Equal("12", lenX("12"))
        Assert.Equal("", lenX(""))
    End Sub

    <Fact>
    Public Sub ProgramInfoNamesDemoOrFull()
        app = "Headup" : ver = "1.0" : exe = "Headup.dll"
        ' The expected second line joins ver, " Time: " and the creation date of apath() & exe, so
        ' exe must name a file next to the test assembly.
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

    <Fact>
    Public Sub LanguageFromTheSystem()
        Dim lang = Environment.GetEnvironmentVariable("LANG")
        ' LC_ALL is cleared so that LANG alone decides the language Form5 sees.
        Environment.SetEnvironmentVariable("LC_ALL", Nothing)
        Try
            Environment.SetEnvironmentVariable("LANG", "de_DE.UTF-8")
            Dim f As New Form5
            f.Show()
            ' Form5 sets Sprache and Sprache2 while it is shown: German gives 0 and 7, and "C"
            ' below gives 1 and 9.
            Assert.Equal({0, 7, &H407}, {Sprache, Sprache2, Sprache3})
            Assert.Equal({"Farbe...", "Aktuelle Farbe:", "Abbrechen"}, {f.Text, f.Label1.Text, f.MenuItem1.Text})
            f.Close()
            Environment.SetEnvironmentVariable("LANG", "C")
            f = New Form5
            f.Show()
            Assert.Equal({1, 9, &H409}, {Sprache, Sprache2, Sprache3})
            Assert.Equal({"Color...", "Actual Color:", "Cancel"}, {f.Text, f.Label1.Text, f.MenuItem1.Text})
            f.Close()
        Finally
            Environment.SetEnvironmentVariable("LANG", lang)
        End Try
    End Sub

    <Fact>
    Public Sub MessageBoxShowsAndOkHidesIt()
        ' MsgBoxB shows mb without blocking, so the caption and text can be read straight after
        ' the call.
        Assert.Equal(3, MsgBoxB("Text", MB_ICONEXCLAMATION, "Titel"))
        Assert.True(mb.Visible)
        Assert.Equal({"Titel", "Text"}, {mb.Text, mb.Label1.Text})
        mb.MenuItem1.PerformClick()
        Assert.Equal(1, mbOK)
        Assert.False(mb.Visible)
        ' The second call must reuse the hidden instance instead of building a new form.
        Dim first = mb
        MsgBoxB("Zweiter", MB_ICONHAND, "Noch einmal")
        Assert.Same(first, mb)
        Assert.Equal({"Noch einmal", "Zweiter"}, {mb.Text, mb.Label1.Text})
        mb.MenuItem1.PerformClick()
    End Sub

    <Fact>
    Public Sub DemoNoticeOnlyWhileShare()
        ' While Share is True, msgShare opens exactly one modal dialog, captioned "Demo...". When
        ' Share is False it opens none.
        Assert.Equal({"Demo..."}, ClosingDialogs(AddressOf msgShare))
        shareware.Share = False
        Try
            Assert.Empty(ClosingDialogs(AddressOf msgShare))
        Finally
            shareware.Share = True
        End Try
    End Sub

    <Fact>
    Public Sub ProgramsStartThroughTheSystem()
        ' Only Shellx has a checked result; the remaining calls pass if they do not throw.
        Assert.Equal(1, Shellx("ctlpnl.exe", "cplmain.cpl,3,0"))
        ControlPanel(3, 0)
        openInternet("http://localhost/")
        wwwTorvirel()
        mailTorvirel()
        Programminfo()
    End Sub

    <Fact>
    Public Sub WindowOrderCursorAndBeep()
        Dim f As New Form With {.Text = "Headup"}
        vorne(f)
        hinten(f)
        most(f)
        noOff()
        msgBeep(MB_ICONASTERISK)
        mouse(11)
        Assert.Equal(Cursors.WaitCursor, Cursor.Current)
        mouse(0)
        Assert.Equal(Cursors.Default, Cursor.Current)
    End Sub

    <Fact>
    Public Sub ScreenAndSystemQueries()
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("ControlPanel\Sip")
        Try
            ' vga() reads MenuBarHeight under ControlPanel\Sip: 30 gives True and 26 gives False.
            key.SetValue("MenuBarHeight", 30)
            Assert.True(vga())
            key.SetValue("MenuBarHeight", 26)
            Assert.False(vga())
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("ControlPanel")
        End Try
        ' The test command runs Xvfb at 640 x 480.
        Assert.Equal({False, False, True, True}, {q320(), s320(), v480(), quer()})
        Dim os = Environment.OSVersion.Version
        ' Below major version 5 the result is 2003; otherwise it is 2006 when the minor version is
        ' at least 2, and 2005 when it is lower.
        Assert.Equal(If(os.Major >= 5, If(os.Minor >= 2, 2006, 2005), 2003), VersionOS())
    End Sub
End Class
