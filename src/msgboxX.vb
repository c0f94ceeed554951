Public Class msgboxX

    ''' <summary>
    ''' Each time the form is shown it takes the caption, text and beep from msgbox_bas.
    ''' </summary>
    Private Sub msgboxX_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub
        Me.Text = mbTitel
        Label1.Text = mbText
        msgBeep(mbIcon)
    End Sub

    ''' <summary>
    ''' OK hides the form, so the one instance mb is shown again by the next MsgBoxB.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mbOK = 1
        Hide()
    End Sub
End Class
