''' <summary>
''' The program's demo flag: the program runs as the demo.
''' </summary>
Module shareware
    Public Share As Boolean = True
End Module
