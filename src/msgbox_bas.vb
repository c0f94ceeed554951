' MsgBoxB passes title, icon and text to the shared form mb through module fields, sets mbOK to 3,
' shows mb and returns mbOK.
Imports Microsoft.VisualBasic

Module msgbox_bas

    Public mbTitel As String
    Public mbText As String
    Public mbIcon As Integer
    Public mbOK As Integer
    Public mb As msgboxX = New msgboxX

    Public Function MsgBoxB(ByVal Text As String, ByVal Icon As Integer, ByVal Titel As String) As Integer
        mbTitel = Titel
        mbIcon = Icon
        mbText = Text
        mbOK = 3
        mb.Show()
        Return mbOK
    End Function


End Module
