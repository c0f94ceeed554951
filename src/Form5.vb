''' <summary>
''' Color picker: the shown image is copied into bmpx, and moving or releasing the pointer over
''' PictureBox1 shows that pixel's color in PictureBox2. MenuItem2 stores the shown color in colorx
''' and color1, calls speicherncolor and closes, while MenuItem1 closes without storing anything.
''' </summary>
Public Class Form5
    Public bmpx As Bitmap

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Close()
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The swap happens before the copy below, so in this case sampling reads PictureBox3's
        ' image.
        If (vga() = True) And (q320() = False) Then PictureBox1.Image = PictureBox3.Image
        bmpx = New Bitmap(PictureBox1.Image)
        initsprache()
        PictureBox2.BackColor = colorz
    End Sub
    Public Sub initsprache()
        Call readSprache()
        ' With Sprache 0 the designer texts stay; any other value sets the English captions.
        If Sprache = 0 Then
            Exit Sub
        End If
        Me.Text = "Color..."
        Label1.Text = "Actual Color:"
        MenuItem1.Text = "Cancel"
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' A point outside the bitmap, such as a drag past its edge, makes GetPixel fail; the error
        ' is skipped and the last color stays shown.
        On Error Resume Next
        PictureBox2.BackColor = bmpx.GetPixel(e.X, e.Y)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        colorx = PictureBox2.BackColor
        color1 = colorx
        speicherncolor()
        Close()
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        On Error Resume Next
        PictureBox2.BackColor = bmpx.GetPixel(e.X, e.Y)
    End Sub
End Class
