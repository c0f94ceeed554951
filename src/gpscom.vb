' Reads NMEA sentences from a GPS receiver on a serial port and turns them into shared values,
' keeps the program's settings in a text file, and starts a map application and a map web page for
' the current position. gpsstart must run first: it opens gps1 and sets kk, which getdata needs to
' convert dotted numbers under the current culture. Results go into public module fields such as
' data, datb and timex for other code to read, and lesen and speichern must keep the same line
' order.
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Ports
Imports System.Text

Module gpscom

    Public gps1 As SerialPort = New SerialPort
    Public l As String = vbCrLf
    Public gx As String
    Public km, km2 As Double
    Public data(24) As String
    Public datb(24) As String
    Public daty(2) As Object
    Public datz(2) As Object
    Public prog = "GPS Headup Display"
    Public timex As Date
    Public lat, lon As Double
    Public kmx1, kmx2 As Double

    Class ThreadWork
        ''' <summary>
        ''' Blocks on the port until a line arrives or the 5000 ms ReadTimeout passes, storing the
        ''' line in gx.
        ''' </summary>
        Public Shared Sub getgps()
            ' Daten Abrufen
            gx = gps1.ReadLine()
        End Sub

    End Class

    Public Sub gpsstart(ByVal port)
        On Error Resume Next
        gps1.PortName = port
        gps1.ReadTimeout = 5000
        gps1.BaudRate = 57600
        gps1.DataBits = 8
        gps1.Parity = Parity.None
        gps1.Handshake = Handshake.None
        gps1.StopBits = StopBits.One
        gps1.Open()
        kk = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
    End Sub

    Public kk As String
    Public Sub getdata()
        On Error Resume Next
        Dim xx As String
        ' Reads ten lines per call, and each read can wait up to the timeout; errors from reading
        ' or parsing are skipped and the loop goes on.
        For i = 1 To 10
            xx = gps1.ReadLine
            cerun501.l8.Text = xx.Length
            ' RMC fields used: 1 time hhmmss, 3 and 4 latitude and hemisphere, 5 and 6 longitude
            ' and hemisphere, 7 speed, 9 date ddmmyy; the converted values are written back into
            ' data.
            If InStr(xx, "RMC") > 0 Then
                data = xx.Split(",")
                daty = data(3).Split(".")
                ' An empty latitude field means the receiver has no fix, so nothing is converted.
                If daty(0) <> "" Then
                    ' Turns ddmm.mmmm into decimal degrees, with any number of decimal places of
                    ' minutes: "4807.038" gives 48 + 7.038/60 = 48.1173; south is negative.
                    data(3) = FormatNumber(IIf(data(4) = "S", -1, 1) * (Mid(daty(0), 1, 2) + ((Mid(daty(0), 3, 2) + daty(1) / 10 ^ Len(daty(1))) / 60)), 8)
                    datz = data(5).Split(".")
                    ' Longitude has three degree digits (dddmm.mmmm); west is negative.
                    data(5) = FormatNumber(IIf(data(6) = "W", -1, 1) * (Mid(datz(0), 1, 3) + ((Mid(datz(0), 4, 2) + datz(1) / 10 ^ Len(datz(1))) / 60)), 8)
                    ' The dot is swapped for the culture's separator before CDbl, so the number
                    ' parses under a culture that uses a comma.
                    data(7) = CDbl(Replace(data(7), ".", kk))
                    data(1) = Mid(data(1), 1, 2) & ":" & Mid(data(1), 3, 2) & ":" & Mid(data(1), 5, 2)
                    ' DateSerial takes year, month and day, so the date "230394" gives
                    ' DateSerial(94, 3, 23).
                    data(9) = DateSerial(CInt(Mid(data(9), 5, 2)), CInt(Mid(data(9), 3, 2)), CInt(Mid(data(9), 1, 2)))
                    ' RMC time is UTC; it is joined with the date and converted to local time.
                    timex = TimeZone.CurrentTimeZone.ToLocalTime(CDate(data(9) & " " & data(1)))
                    daty(0) = ""
                End If
            End If
            If InStr(xx, "GGA") > 0 Then
                datb = xx.Split(",")
                ' GGA field 9 is the antenna altitude, rounded here to one decimal.
                datb(9) = FormatNumber(Replace(datb(9), ".", kk), 1)
            End If
        Next
    End Sub

    Public checkport As Boolean
    Public comport As String
    Public absender As String
    Public smstomail As String
    Public comindex As Integer
    Public httpkey As String
    Public maxcount, start, ende As Object
    Public hhh As Integer
    Public oldnumber As String
    Public r1, r2, c1 As Boolean
    Public ty1, ty2 As Boolean
    Public lat0, lon0, lat1, lon1, lat3, lon3 As Double
    Public lat2, lon2 As Double
    Public edit, sx, cx As Boolean
    Public picold As Image
    Public lx As Boolean
    Public pid, ansicht, ll As Integer

    Public Sub lesen()
        On Error Resume Next
        Dim daten As StreamReader
        Pfad = apath()
        ' Lines are read in the fixed order speichern writes them; with On Error Resume Next, a
        ' missing file or a line that will not convert leaves the affected fields unchanged.
        daten = New StreamReader(Pfad & "settings.txt", System.Text.Encoding.Default)
        absender = daten.ReadLine
        comport = daten.ReadLine
        smstomail = daten.ReadLine
        checkport = daten.ReadLine
        httpkey = daten.ReadLine
        land = daten.ReadLine
        m6 = daten.ReadLine
        km = daten.ReadLine
        f6 = daten.ReadLine
        kmx1 = daten.ReadLine
        kmx2 = daten.ReadLine
        comindex = daten.ReadLine
        hhh = daten.ReadLine
        maxa = daten.ReadLine
        mph = daten.ReadLine
        setscreen = daten.ReadLine
        daten.Close()
    End Sub

    Public Sub speichern()
        On Error Resume Next
        Dim Daten As StreamWriter
        Pfad = apath()
        Daten = File.CreateText(Pfad & "settings.txt")
        Daten.WriteLine(absender)
        Daten.WriteLine(comport)
        Daten.WriteLine(smstomail)
        Daten.WriteLine(checkport)
        Daten.WriteLine(httpkey)
        Daten.WriteLine(land)
        Daten.WriteLine(m6)
        Daten.WriteLine(km)
        Daten.WriteLine(f6)
        Daten.WriteLine(kmx1)
        Daten.WriteLine(kmx2)
        Daten.WriteLine(comindex)
        Daten.WriteLine(hhh)
        Daten.WriteLine(maxa)
        Daten.WriteLine(mph)
        Daten.WriteLine(setscreen)
        Daten.Flush()
        Daten.Close()
    End Sub

    Public Sub googlemaps(ByVal webbrowser As System.Windows.Forms.WebBrowser)
        On Error Resume Next
        Dim installDir As Object
        Dim regKey As RegistryKey
        'Google Maps
        regKey = Registry.LocalMachine.OpenSubKey("Software\Apps\Google Maps", False)
        installDir = regKey.GetValue("InstallDir")
        regKey.Close()
        installDir = "\Program Files\GoogleMaps"
        If System.IO.Directory.Exists(installDir) = False Then
            installDir = "\programme\googleMaps"
        End If
        Dim pfad1x
        pfad1x = installDir & "\googlemaps.exe"
        If System.IO.File.Exists(pfad1x) Then
            Shellx(pfad1x, "")
        Else
            ' Sprache 0 gives the German message and download page; any other value opens the
            ' international page, and the English message appears only for 1.
            If Sprache = 0 Then
                MsgBox("Google Maps nicht gefunden. Sie können jetzt Goggle Maps herunterladen...")
                openInternet("http://www.google.de/gmm")
            Else
                If Sprache = 1 Then
                    MsgBox("Google Maps not found. You can download Google Maps now...")
                End If
                openInternet("http://www.google.com/gmm")
            End If
        End If

        ' A position with either coordinate exactly zero is treated as no position.
        If lat <> 0 And lon <> 0 Then
            If Sprache = 1 Then
                prog = "GPS Speedometer"
            End If
            ' CStr uses the current culture, so a comma decimal becomes a dot for the URL: 48,1173
            ' becomes 48.1173.
            latx = Replace(CStr(lat), ",", ".")
            lonx = Replace(CStr(lon), ",", ".")
            Dim uri As New Uri("http://www.mapviewer.example/asp/mapppc.aspx?lat=" & latx & "&lon=" & lonx & "&pr=" & prog)
            webbrowser.Navigate(uri)
        End If
    End Sub

End Module
