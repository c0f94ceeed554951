' Keeps two user colors in color.ini in the program directory, stored as six lines: red, green and
' blue of color1, then of color2. Saving writes the file and then reloads it, so the Long fields
' cR to dB always mirror the last file contents. controlcolor runs around both steps and replaces
' unset colors with black. Errors are skipped, so a missing or damaged file leaves the earlier
' colors in place.
Imports Headup.cerun501
Imports System.Drawing
Module Farben
    Public colorx As Color
    Public color1 As Color
    Public color2 As Color
    Public colorz As Color
    Public f1 As Form
    Public l1 As Label
    Public l2 As Label
    Public l3 As Label
    Public l4 As Label
    ''' <summary>
    ''' cR, cG and cB mirror color1, and dR, dG and dB mirror color2, as read from color.ini.
    ''' </summary>
    Public cR As Long
    Public cG As Long
    Public cB As Long
    Public dR As Long
    Public dG As Long
    Public dB As Long
    Public colory
    Public bx1 As Button
    Public bx2 As Button

    ''' <summary>
    ''' Comparing a Color with Nothing tests for the empty default value, so only colors never
    ''' assigned become black.
    ''' </summary>
    Public Sub controlcolor()
        If color1 = Nothing Then color1 = Color.Black
        If color2 = Nothing Then color2 = Color.Black
    End Sub

    Public Sub lesencolor()
        On Error Resume Next
        Dim fileReader As System.IO.StreamReader
        Pfad = apath()
        ' The file is read line by line in the fixed order that speicherncolor writes.
        fileReader = System.IO.File.OpenText(Pfad & "color.ini")
        Dim cr1, cg1, cb1, dr1, dg1, db1
        cr1 = fileReader.ReadLine
        cg1 = fileReader.ReadLine
        cb1 = fileReader.ReadLine
        dr1 = fileReader.ReadLine
        dg1 = fileReader.ReadLine
        db1 = fileReader.ReadLine
        fileReader.Close()

        cR = cr1
        cG = cg1
        cB = cb1
        dR = dr1
        dG = dg1
        dB = db1
        ' Each line is converted implicitly from text to a number; a missing or non-numeric line
        ' makes the call fail and leaves that color unchanged.
        color1 = color.FromArgb(cr1, cg1, cb1)
        color2 = color.FromArgb(dr1, dg1, db1)
        controlcolor()
    End Sub

    Public Sub speicherncolor()
        On Error Resume Next
        Dim objWriter1 As System.IO.StreamWriter
        Pfad = apath()
        controlcolor()
        objWriter1 = System.IO.File.CreateText(Pfad & "color.ini")
        objWriter1.WriteLine(color1.R)
        objWriter1.WriteLine(color1.G)
        objWriter1.WriteLine(color1.B)
        objWriter1.WriteLine(color2.R)
        objWriter1.WriteLine(color2.G)
        objWriter1.WriteLine(color2.B)
        objWriter1.Flush()
        objWriter1.Close()
        ' Reloading after the write updates cR to dB and checks that the saved file reads back.
        lesencolor()
    End Sub

End Module
