' Holds the shared settings and helper routines for a Windows CE program. They cover native
' Coredll calls for beeps, process launch, window Z-order, mouse input and system time, and checks
' of screen size, orientation, OS version and user language. readSprache sets Sprache, which
' msgShare and the web helpers read to choose German or English text. apath fills the shared Pfad
' that other modules use to build file paths. ControlPanel, Programminfo and openInternet all
' start programs through Shellx, and many helpers run under On Error Resume Next, so a failing
' step is skipped instead of raising.
Imports system.runtime.interopservices
Imports GPS.GPS
Imports System.Threading


Module cerun501

#Region "Einstellungen"
    ''' <summary>
    ''' These are declared without types, so they are Object and late-bound; Sprache ends up 0 or 1
    ''' after readSprache, Sprache2 and Sprache3 keep the raw language values, and app, exe and ver
    ''' feed the about text written by Programminfo.
    ''' </summary>
    Public app, exe, ver, Sprache, Sprache2, Sprache3, Power, vx, latx, lonx, m6, f6
    Public Pfad As String
    ''' <summary>
    ''' Created once when the module is first used and shared by every caller of the module.
    ''' </summary>
    Public gps As New GPS.GPS
    Public allcall As Boolean
    Public rx1 As Boolean
    Public rx2 As Boolean
    Public son As Boolean
    Public ant As Boolean
    Public unr As Boolean
    Public kh As Boolean
    Public r1 As Boolean
    Public r2 As Boolean
    Public r3 As Boolean
    Public r4 As Boolean
    Public r5 As Boolean
    Public oldscreen As Int32
    Public setscreen As Int32
    Public mx As Int32
    Public weck As Boolean
    Public l_klick As Boolean
    Public l_max As Boolean
    Public ampm As Boolean
    Public mph As Boolean
    Public land As Object
    Public wd As Object
    Public maxa As Int32
    Public tx1 As System.Windows.Forms.Timer
    Public tx2 As System.Windows.Forms.Timer
    Public l8 As Label

#End Region

#Region " Mouse "
    Public Const MOUSEEVENTF_MOVE As Integer = 1        ' mouse move 
    Public Const MOUSEEVENTF_LEFTDOWN As Integer = 2 ' left button down 
#End Region

#Region "dtmf"
    Public Declare Function DTMFDial Lib "telvotra" (ByVal nummer As Int32) As Int32

#End Region

#Region "msgbeep"
    Public Declare Function MessageBeep Lib "Coredll" (ByVal wType As Integer) As Integer
    Public Const MB_ICONHAND = &H10
    Public Const MB_ICONQUESTION = &H20
    Public Const MB_ICONEXCLAMATION = &H30
    Public Const MB_ICONASTERISK = &H40
    ''' <summary>
    ''' Only the four constants above are forwarded to MessageBeep as they are, so a caller must
    ''' pass one of MB_ICONHAND, MB_ICONQUESTION, MB_ICONEXCLAMATION or MB_ICONASTERISK to get a
    ''' matching sound.
    ''' </summary>
    Public Sub msgBeep(ByVal MB As Integer)
        Dim x1
        If MB = MB_ICONHAND Then x1 = MB_ICONHAND
        If MB = MB_ICONQUESTION Then x1 = MB_ICONQUESTION
        If MB = MB_ICONEXCLAMATION Then x1 = MB_ICONEXCLAMATION
        If MB = MB_ICONASTERISK Then x1 = MB_ICONASTERISK
        MessageBeep(x1)
    End Sub
#End Region

#Region "Systemzeit"
    ''' <summary>
    ''' SYSTEMTIME is passed ByRef so the native call reads the structure in place; the Win32
    ''' function treats the fields as UTC, not local time.
    ''' </summary>
    Public Declare Function SetSystemTime Lib "Coredll" (ByRef lpSystemTime As SYSTEMTIME) As Int32
#End Region

#Region "gibt dateinamen zurück"
    ''' <summary>
    ''' Returns the lowercased text after the last backslash: for "\Temp\A.TXT" backslashes sit at
    ''' positions 1 and 6, the later match overwrites the earlier, giving "a.txt". The scan stops at
    ''' Len-1, so a backslash in the final position never matches, and with no backslash at all the
    ''' result stays unset.
    ''' </summary>
    Public Function datei12(ByVal dateipfad)
        On Error Resume Next
        Dim dateinamex
        For i As Object = 1 To Len(dateipfad) - 1
            If Mid(dateipfad, i, 1) = "\" Then dateinamex = LCase(Mid(dateipfad, i + 1, Len(dateipfad)))
        Next
        ' A name consisting of one space is reported as an empty string.
        If dateinamex = " " Then dateinamex = ""
        datei12 = dateinamex
    End Function
#End Region

#Region "läßt zahl mit 0 beginnen"
    ''' <summary>
    ''' Pads only one-character input: "7" becomes "07", while "12" or an empty string pass through
    ''' unchanged.
    ''' </summary>
    Function lenX(ByVal x As String)
        Dim x1
        If Len(x) = 1 Then
            x1 = "0" & x
        Else
            x1 = x
        End If
        lenX = x1
    End Function
#End Region

#Region "Meldung vor DemoVersion"
    Public Sub msgShare()
        ' The message is shown only while shareware.Share is nonzero.
        If shareware.Share = 0 Then Exit Sub
        Dim m
        If Sprache = 0 Then
            m = "Dies ist eine Demoversion, es sind nicht alle Funktionen verfügbar. Es werden nur 3 Datensätze angezeigt. "
        End If
        If Sprache = 1 Then
            m = "This is a Demo version. Not all functions are available. It show only 3 records."
        End If
        MsgBox(m, MsgBoxStyle.Information, "Demo...")
    End Sub
#End Region

#Region "Versionscheck"
    ''' <summary>
    ''' Reads MenuBarHeight under CurrentUser ControlPanel\Sip and returns True when it exceeds 26,
    ''' so a value of 26 or less gives False; a missing key or value raises no error because errors
    ''' are skipped.
    ''' </summary>
    Public Function vga()
        On Error Resume Next
        Dim x As Object
        Dim regkey As Microsoft.Win32.RegistryKey
        Dim sipsize As Object
        regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("ControlPanel\Sip")
        sipsize = regkey.GetValue("MenuBarHeight")
        regkey.Close()
        If sipsize > 26 Then x = True
        If sipsize <= 26 Then x = False
        vga = x
    End Function

    ''' <summary>
    ''' True only when the primary screen bounds are exactly 320 by 320; 320x240 or 240x320 give
    ''' False.
    ''' </summary>
    Public Function q320()
        Dim b As Object
        Dim X1 As Object = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim y1 As Object = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        b = False
        If X1 = 320 And y1 = 320 Then b = True
        q320 = b
    End Function

    Public Function s320()
        Dim b As Object
        Dim X1 As Object = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim y1 As Object = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        b = False
        If X1 = 320 And y1 = 320 Then b = True
        s320 = b
    End Function

    ''' <summary>
    ''' True when both screen dimensions are at least 480, so 480x640 and 640x480 both qualify while
    ''' 240x320 does not.
    ''' </summary>
    Public Function v480()
        Dim b As Object
        Dim X1 As Object = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim y1 As Object = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        b = False
        If X1 >= 480 And y1 >= 480 Then b = True
        v480 = b
    End Function

#End Region

#Region "Prüfen ob quer"
    ''' <summary>
    ''' Uses the ratio of working-area width to height: 320x240 gives about 1.33 and returns True,
    ''' while a square or taller area returns False.
    ''' </summary>
    Public Function quer()
        Dim w, h
        w = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
        h = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        'Exclude the Taskbar

        Dim x
        Dim b = w / h
        If b < 1 Then x = False
        If b = 1 Then x = False
        If b > 1 Then x = True
        quer = x
    End Function


#End Region

#Region "Controlpannel"
    ''' <summary>
    ''' Starts ctlpnl.exe with "cplmain.cpl," followed by both options, so options 3 and 0 produce
    ''' the command line "cplmain.cpl,3,0".
    ''' </summary>
    Public Sub ControlPanel(ByVal Option1, ByVal Option2)
        Shellx("ctlpnl.exe", "cplmain.cpl," & Option1 & "," & Option2)
    End Sub

#End Region

#Region "sleep"
    Public Sub Sleep(ByVal zeit)
        ' zeit is taken as milliseconds and blocks the calling thread, including the UI thread if
        ' called from a form.
        System.Threading.Thread.Sleep(zeit)
    End Sub
#End Region

#Region "sprache"
    Public Sub readSprache()
        On Error Resume Next
        ' Masking the LANGID with &HFF keeps its primary language part; German (7) maps to Sprache
        ' 0, every other language to 1.
        Dim x = GetUserDefaultLangID() And &HFF
        If x = 7 Then
            Sprache = 0
        Else
            Sprache = 1
        End If
        Sprache2 = GetUserDefaultLangID() And &HFF
        Sprache3 = GetUserDefaultLangID()

    End Sub
#End Region

#Region "Programmpfad"
    Public Function apath()
        ' The directory comes from the assembly CodeBase converted through Uri.LocalPath, which
        ' turns the file URI into a plain device path.
        Dim CodeExePath As String = System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath)
        Dim absoluteExePath As String
        ' A trailing backslash is ensured so callers can append file names such as "color.ini" or
        ' "About.ini" directly.
        If (Mid(CodeExePath, Len(CodeExePath)) <> "\") Then
            absoluteExePath = CodeExePath & "\"
        Else
            absoluteExePath = CodeExePath

        End If
        ' Also stores the result in the shared Pfad, so calling apath refreshes that global as a
        ' side effect.
        Pfad = absoluteExePath
        apath = absoluteExePath
    End Function

#End Region

#Region "shellx"
    Public Declare Function CreateProcess Lib "Coredll.dll" Alias "CreateProcessW" (ByVal lpApplicationName As String, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Int32, ByVal lpThreadAttributes As Int32, ByVal bInheritHandles As Int32, ByVal dwCreationFlags As Int32, ByVal lpEnvironment As Int32, ByVal lpCurrentDirectory As Int32, ByVal lpStartupInfo As Int32, ByVal lpProcessInformation As Int32) As Int32
    Public Function Shellx(ByVal Dateiname As String, ByVal optionx As String)
        On Error Resume Next
        ' All optional pointers are zero, so the process gets default attributes, no startup
        ' information and no returned process handles; the result is CreateProcess's
        ' nonzero-on-success value.
        Shellx = CreateProcess(Dateiname, optionx, 0, 0, 0, 0, 0, 0, 0, 0)
    End Function
#End Region

#Region "screen-dblClick"
    Declare Sub Mouse_Event Lib "coredll.dll" Alias "mouse_event" (ByVal dwFlags As Int32, ByVal dx As Int32, ByVal dy As Int32, ByVal dwData As Int32, ByVal dwExtraInfo As Int32)
    Public Sub noOff()
        'Move Test
        Mouse_Event(MOUSEEVENTF_MOVE, 0, 0, 0, 0)
    End Sub
#End Region

#Region "mouseCursor"
    Public Sub mouse(ByVal strState)
        On Error Resume Next
        ' State 11 shows the wait cursor; any other value restores the default cursor.
        If strState = 11 Then Cursor.Current = Cursors.WaitCursor
        If strState <> 11 Then Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "prüfung schreib und Lesezugriff"
    Declare Function shellY Lib "shelly.dll" (ByVal lptstr As String) As Int32   '-->1 im erstzugriff    '-->0 beim 2.zugriff)
#End Region

#Region " Programminfo "
    ''' <summary>
    ''' Writes About.ini into the program directory before starting about.exe from the same
    ''' directory.
    ''' </summary>
    Public Sub Programminfo()
        On Error Resume Next

        Dim Path As String = apath()
        Dim objWriter As System.IO.StreamWriter
        Dim benutzer As String
        Dim version As String

        benutzer = app
        ' exe must hold the program's file name relative to the program directory; the creation
        ' date of that file is appended in short date form.
        version = ver & " Time: " & FormatDateTime(System.IO.File.GetCreationTime(Path & exe), DateFormat.ShortDate)

        If shareware.Share = True Then benutzer = app & " [Demo]"
        If shareware.Share = False Then benutzer = app & " [Full]"
        ' The file gets three lines: the app name tagged [Demo] or [Full], the version line, and
        ' an empty line.
        objWriter = System.IO.File.CreateText(Path & "About.ini")
        objWriter.WriteLine(benutzer)
        objWriter.WriteLine(version)
        objWriter.WriteLine()
        objWriter.Flush()
        objWriter.Close()
        Shellx(Path & "about.exe", "")
    End Sub

#End Region

#Region "Internet"
    ''' <summary>
    ''' Sprache 0 selects the first page and any other value the English page; the app name is
    ''' appended as the query string.
    ''' </summary>
    Public Sub mailTorvirel()
        If Sprache = 0 Then
            openInternet("http://www.vendor.example/asp/emailppc.aspx?" & app)
        Else
            openInternet("http://www.vendor.example/asp/en/emailppc.aspx?" & app)
        End If
    End Sub
    Public Sub wwwTorvirel()
        If Sprache = 0 Then
            openInternet("http://www.vendor.example")
        Else
            openInternet("http://www.vendor.example/asp/en")
        End If
    End Sub

    Public Sub openInternet(ByVal URL As String)
        ' The URL becomes the command line of iexplore.exe, so it must not need further quoting.
        Shellx("iexplore.exe", URL)
    End Sub
#End Region

#Region " Position Ebenen "
    Declare Function FindWindow Lib "Coredll" Alias "FindWindowW" (ByVal lpClassName As String, ByVal lpWindowName As String) As Int32
    ''' <summary>
    ''' Locates the native window by the class "#NETCF_AGL_BASE_" and the form's current caption,
    ''' then makes it topmost; errors are skipped, so a failed lookup simply has no effect.
    ''' </summary>
    Public Sub vorne(ByVal Form As Control)
        On Error Resume Next
        Dim lclass As String = "#NETCF_AGL_BASE_"
        Dim x1 = Form.Text
        Dim a = FindWindow(lclass, x1)
        Form.Text = x1
        ' Flags keeps the current size and position.
        SetWindowPos(a, HWND_TOPMOST, 0, 0, 0, 0, Flags)
    End Sub
    ''' <summary>
    ''' Same caption lookup as vorne, but removes the topmost state so the window rejoins the normal
    ''' Z-order.
    ''' </summary>
    Public Sub hinten(ByVal Form As Form)
        On Error Resume Next
        Dim lclass As String = "#NETCF_AGL_BASE_"
        Dim x1 = Form.Text
        Dim a = FindWindow(lclass, x1)
        Form.Text = x1
        SetWindowPos(a, HWND_NOTOPMOST, 0, 0, 0, 0, Flags)
    End Sub
    ''' <summary>
    ''' Same caption lookup as vorne, moving the window to the top of the non-topmost windows.
    ''' </summary>
    Public Sub most(ByVal Form As Form)
        On Error Resume Next
        Dim lclass As String = "#NETCF_AGL_BASE_"
        Dim x1 = Form.Text
        Dim a = FindWindow(lclass, x1)
        Form.Text = x1
        ' HWND_MOST places the window at the top of the normal Z-order.
        SetWindowPos(a, HWND_MOST, 0, 0, 0, 0, Flags)
    End Sub

    Public Const SWP_NOSIZE = 1 'Ignorieren der cx- und cy-Parameter; der Fenstergrößenbedingt durch die hWndInsertAfter und Flag Parameter geändert.
    Public Const SWP_NOMOVE = 2 'Hält die aktuelle Position konstant (ignoriert die X - und Y-Parameter). 
    ''' <summary>
    ''' Only the Z-order changes.
    ''' </summary>
    Public Const Flags = SWP_NOMOVE Or SWP_NOSIZE
    ''' <summary>
    ''' -1 and -2 are the standard Win32 handles for inserting a window at the top of or below the
    ''' topmost group.
    ''' </summary>
    Public Const HWND_TOPMOST = -1 'Setzen Die windows am oberen realz auf. 
    Public Const HWND_MOST = 0
    Public Const HWND_NOTOPMOST = -2 'Setzen Die windows am unteren rand auf 
    Declare Function SetWindowPos Lib "Coredll" (ByVal hwnd As Int32, ByVal hWndInsertAfter As Int32, ByVal x As Int32, ByVal Y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As Int32
#End Region

#Region "version os"
    ''' <summary>
    ''' Checks run in order and later matches overwrite earlier ones: 5.2 passes every check and
    ''' ends as 2006, 4.20 ends as 2004, 3.0 gives 2002, and a version matching no check stays 0.
    ''' </summary>
    Function VersionOS() As Int32
        Dim major
        Dim minor As Object

        major = System.Environment.OSVersion.Version.Major
        minor = System.Environment.OSVersion.Version.Minor

        Dim x As Int32 = 0

        '3.0
        If major = 3 And minor = 0 Then x = 2002

        '4.0
        If major >= 4 And minor >= 0 Then x = 2003

        '4.20
        If major >= 4 And minor >= 20 Then x = 2004

        '5.0
        If major >= 5 And minor >= 0 Then x = 2005

        '5.2
        If major >= 5 And minor >= 2 Then x = 2006

        VersionOS = x

    End Function


#End Region

#Region "bitblt-print"
    Public Declare Function BitBlt Lib "coredll.dll" (ByVal hdc As IntPtr, ByVal nXDest As Int32, ByVal nYDest As Int32, ByVal nWidth As Integer, ByVal nHeight As Int32, ByVal hdcSrc As IntPtr, ByVal nXSrc As Int32, ByVal nYSrc As Int32, ByVal dwRop As Int32) As Boolean

    ''' <summary>
    ''' &amp;H80000000 does not fit a positive Int32, so Int32.MinValue supplies the same bit
    ''' pattern for CreateFile's access mask.
    ''' </summary>
    Public Const GENERIC_READ As Int32 = (Int32.MinValue) ' &H80000000
    ''' <summary>
    ''' Used as the raster operation for BitBlt, copying source pixels unchanged onto the
    ''' destination.
    ''' </summary>
    Public Const SRCCOPY As Integer = &HCC0020L 'gibt die Quell-Bitmap auf den Zielpunkt
#End Region

#Region "Programmstar"
    Public Declare Function GetUserDefaultLangID Lib "Coredll" () As Int32
#End Region

#Region "Struktur Zeit "
    ''' <summary>
    ''' The field order and Int16 widths mirror the Win32 SYSTEMTIME layout; reordering or widening
    ''' a field would make SetSystemTime read the wrong values.
    ''' </summary>
    Public Structure SYSTEMTIME
        Dim wYear As Int16
        Dim wMonth As Int16
        Dim wDayOfWeek As Int16
        Dim wDay As Int16
        Dim wHour As Int16
        Dim wMinute As Int16
        Dim wSecond As Int16
        Dim wMilliseconds As Int16
    End Structure
#End Region

#Region "GPS api - Adapted from WindowSDK"
    '''Provides access to file Or device I/O functions such as the Win32 CloseHandle function
    Public Declare Function CloseHandle Lib "CoreDll.dll" (ByVal hEvent As Int32) As Boolean

    '''Creates Or opens a file, file stream, Or On most versions Of Windows CE all directories.
    Public Declare Function CreateFile Lib "Coredll" Alias "CreateFileW" (ByVal lpFileName As String, ByVal dwDesiredAccess As Int32, ByVal dwShareMode As Int32, ByVal lpSecurityAttributes As Int32, ByVal dwCreationDisposition As Int32, ByVal dwFlagsAndAttributes As Int32, ByVal hTemplateFile As Int32) As Int32

    '''Sends a control code directly to a specified device driver, causing the corresponding device to perform the corresponding operation.
    Public Declare Function DeviceIoControl Lib "coredll" (ByVal hDevice As Int32, ByVal dwIoControlCode As Int32, ByRef lpInBuffer As Int32, ByVal nInBufferSize As Int32, ByRef lpOutBuffer As Int32, _
    ByVal nOutBufferSize As Int32, ByRef lpBytesReturned As Int32, ByVal lpOverlapped As Int32) As Int32
#End Region

End Module
