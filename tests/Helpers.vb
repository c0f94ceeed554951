''' <summary>
''' What the tests do as a user or a device would: move the pointer.
''' </summary>
Module Helpers
    ''' <summary>
    ''' Raises a pointer event (MouseMove, MouseUp) on the control at x, y.
    ''' </summary>
    Sub Pointer(ByVal c As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("On" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub
End Module
