' Stand-in for the device's GPS library: an empty class, since no line calls a member of it.
Namespace Global.GPS
    Public Class GPS
    End Class
End Namespace
