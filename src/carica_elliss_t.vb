Module carica_elliss_t
    ''' <summary>
    ''' Fills slots 1 to 10 of elliss_t, so the array must allow index 10; slot 0 is never touched.
    ''' </summary>
    Public Sub carica_10elliss()
        elliss_t(1) = New PictureBox
        ' Without this Add the box belongs to no window and is never drawn.
        MainForm.Controls.Add(elliss_t(1))

        elliss_t(2) = New PictureBox
        MainForm.Controls.Add(elliss_t(2))

        elliss_t(3) = New PictureBox
        MainForm.Controls.Add(elliss_t(3))

        elliss_t(4) = New PictureBox
        MainForm.Controls.Add(elliss_t(4))

        elliss_t(5) = New PictureBox
        MainForm.Controls.Add(elliss_t(5))

        elliss_t(6) = New PictureBox
        MainForm.Controls.Add(elliss_t(6))

        elliss_t(7) = New PictureBox
        MainForm.Controls.Add(elliss_t(7))

        elliss_t(8) = New PictureBox
        MainForm.Controls.Add(elliss_t(8))

        elliss_t(9) = New PictureBox
        MainForm.Controls.Add(elliss_t(9))

        elliss_t(10) = New PictureBox
        MainForm.Controls.Add(elliss_t(10))


        ' All ten start hidden, so each stays invisible until other code sets it visible.
        For CurrentIndex = 1 To 10
            elliss_t(CurrentIndex).visible = False
        Next

    End Sub
End Module
