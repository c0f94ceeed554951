''' <summary>
''' Feeds NMEA sentences through the receiver script's port and checks how getdata fills data, datb
''' and timex. It also checks how googlemaps treats a position and that a missing port leaves gps1
''' closed.
''' </summary>
Public Class GpsTests
    <Fact>
    Public Sub ReceiverSentencesBecomeValues()
        Dim p = StartReceiver("$GPRMC,123519,A,4807.0380,N,01131.0000,E,022.4,084.4,230394,003.1,W*6A" & vbLf &
                              "$GPGGA,123519,4807.0380,N,01131.0000,E,1,08,0.9,545.4,M,46.9,M,,*47" & vbLf)
        Try
            Assert.True(gps1.IsOpen)
            getdata()
            ' Degrees plus minutes over 60: 4807.0380 gives 48 + 7.038 / 60 = 48.1173, and
            ' 01131.0000 gives 11 + 31 / 60.
            Assert.Equal(48.1173, CDbl(data(3)), 6)
            Assert.Equal(11.51666667, CDbl(data(5)), 8)
            Assert.Equal(22.4, CDbl(data(7)))
            ' The hhmmss field 123519 becomes "12:35:19", and timex is that time read as UTC and
            ' turned into local time.
            Assert.Equal("12:35:19", data(1))
            Assert.Equal(#3/23/1994#, CDate(data(9)))
            Assert.Equal(New DateTime(1994, 3, 23, 12, 35, 19, DateTimeKind.Utc).ToLocalTime(), timex)
            Assert.Equal(545.4, CDbl(datb(9)))
            ThreadWork.getgps()
            Assert.StartsWith("$GP", gx)
        Finally
            StopReceiver(p)
        End Try
    End Sub

    <Fact>
    Public Sub SouthAndWestAreNegativeWhateverTheMinuteDecimals()
        Dim p = StartReceiver("$GPRMC,123519,A,2254.40800,S,04310.419,W,022.4,084.4,230394,003.1,W*6A" & vbLf)
        Try
            getdata()
            ' S and W make the value negative: 2254.40800 gives -(22 + 54.408 / 60) = -22.9068,
            ' whatever the number of minute decimals.
            Assert.Equal(-22.9068, CDbl(data(3)), 8)
            Assert.Equal(-43.17365, CDbl(data(5)), 8)
        Finally
            StopReceiver(p)
        End Try
    End Sub

    <Fact>
    Public Sub RmcWithoutFixStaysRaw()
        Dim p = StartReceiver("$GPRMC,081836,V,,,,,,,130998,,*1F" & vbLf & "$GPRMC,081836,V,,,,,,,130998,,*1F" & vbLf)
        Try
            getdata()
            Assert.Equal("081836", data(1))
            ' With status V and no position, the time and date stay as raw text and the latitude
            ' stays empty.
            Assert.Equal("", data(3))
            Assert.Equal("130998", data(9))
        Finally
            StopReceiver(p)
        End Try
    End Sub

    <Fact>
    Public Sub MissingPortLeavesTheReceiverClosed()
        gpsstart("/dev/no-such-port")
        Assert.False(gps1.IsOpen)
        getdata()
    End Sub

    <Fact>
    Public Sub MapSaysWhenGoogleMapsIsMissingAndNeedsAPosition()
        Sprache = 1
        latx = Nothing
        lat = 0
        lon = 11.5
        Assert.Single(ClosingDialogs(Sub() googlemaps(New WebBrowser)))
        ' With lat 0 a dialog still opens but latx is not set; with a position, latx and lonx take
        ' its text.
        Assert.Null(latx)
        lat = 48.1173
        Assert.Single(ClosingDialogs(Sub() googlemaps(New WebBrowser)))
        Assert.Equal("48.1173", latx)
        Assert.Equal("11.5", lonx)
        Assert.Equal("GPS Speedometer", prog)
    End Sub
End Class
