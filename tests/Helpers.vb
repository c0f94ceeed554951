''' <summary>
''' What the tests do as a user or a device would: close dialogs, move the pointer, run the receiver.
''' </summary>
Module Helpers
    ''' <summary>
    ''' Runs action while a timer closes each modal dialog it opens; returns the dialogs' captions.
    ''' </summary>
    Function ClosingDialogs(ByVal action As Action) As List(Of String)
        Dim closed As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                       closed.Add(f.Text)
                                       f.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return closed
    End Function

    ''' <summary>
    ''' Raises a pointer event (MouseMove, MouseUp) on the control at x, y.
    ''' </summary>
    Sub Pointer(ByVal c As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("On" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Starts stubs/gps-receiver on these sentences and opens gps1 on its port with gpsstart.
    ''' </summary>
    Function StartReceiver(ByVal sentences As String) As Process
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, sentences.Replace(vbLf, vbCrLf))
        Dim port = file & ".pty"
        Dim script = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/gps-receiver")
        Dim p = Process.Start(New ProcessStartInfo(script, port & " " & file) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Do Until IO.File.Exists(port) OrElse p.HasExited
            Threading.Thread.Sleep(50)
        Loop
        gpsstart(port)
        Return p
    End Function

    Sub StopReceiver(ByVal p As Process)
        gps1.Close()
        p.Kill()
    End Sub
End Module
