''' <summary>
''' What the tests do as a user or a device would: close dialogs, move the pointer.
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
End Module
