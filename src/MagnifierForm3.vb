Public Class MagnifierForm3
    ''' <summary>
    ''' Wired through Handles, so this needs the WithEvents field PictureBox90 to keep its name.
    ''' </summary>
    Private Sub PictureBox90_Click(sender As Object, e As EventArgs) Handles PictureBox90.Click
    End Sub
End Class
