Module carica_p2_t
    ''' <summary>
    ''' Same pattern as the FirstPanelSlots pool, for p2_t(1) to p2_t(10). Each call adds ten more
    ''' controls to MainForm, and earlier ones stay in its Controls collection.
    ''' </summary>
    Public Sub carica_10picturebox2()
        Dim vast_1 As New PictureBox : MainForm.Controls.Add(vast_1) : p2_t(1) = vast_1
        Dim vast_2 As New PictureBox : MainForm.Controls.Add(vast_2) : p2_t(2) = vast_2
        Dim vast_3 As New PictureBox : MainForm.Controls.Add(vast_3) : p2_t(3) = vast_3
        Dim vast_4 As New PictureBox : MainForm.Controls.Add(vast_4) : p2_t(4) = vast_4
        Dim vast_5 As New PictureBox : MainForm.Controls.Add(vast_5) : p2_t(5) = vast_5
        Dim vast_6 As New PictureBox : MainForm.Controls.Add(vast_6) : p2_t(6) = vast_6
        Dim vast_7 As New PictureBox : MainForm.Controls.Add(vast_7) : p2_t(7) = vast_7
        Dim vast_8 As New PictureBox : MainForm.Controls.Add(vast_8) : p2_t(8) = vast_8
        Dim vast_9 As New PictureBox : MainForm.Controls.Add(vast_9) : p2_t(9) = vast_9
        Dim vast_10 As New PictureBox : MainForm.Controls.Add(vast_10) : p2_t(10) = vast_10

        ' The boxes are visible from Add until this loop runs, and SharedIndex ends at 11.
        For SharedIndex = 1 To 10
            p2_t(SharedIndex).visible = False
        Next

    End Sub
End Module
