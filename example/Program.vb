''' <summary>
''' Plays the program's part: reads the settings, shows what the receiver sends, opens the colour dialog.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        lesen()
        lesencolor()
        gpsstart(If(args.Length > 0, args(0), comport))
        getdata()
        Console.WriteLine("Latitude:  " & data(3))
        Console.WriteLine("Longitude: " & data(5))
        Console.WriteLine("Speed:     " & data(7))
        Console.WriteLine("Time:      " & data(1) & " UTC, " & timex & " local")
        Console.WriteLine("Date:      " & data(9))
        Console.WriteLine("Altitude:  " & datb(9))
        Dim dialog As New Form5
        dialog.ShowDialog()
        Console.WriteLine("Colour:    " & color1.ToString())
        speichern()
    End Sub
End Module
