''' <summary>
''' Creates ten picture boxes, puts each on MainForm, and keeps a reference to each in
''' FirstPanelSlots, then hides all of them.
''' </summary>
Module carica_p1_t
    ''' <summary>
    ''' Fills FirstPanelSlots(1) to FirstPanelSlots(10) with new picture boxes on MainForm. ut_n and
    ''' FirstPanelSlots(n) refer to the same control.
    ''' </summary>
    Public Sub carica_10picturebox1()
        ' Index 0 of FirstPanelSlots is not touched here. A second call overwrites entries 1 to
        ' 10, while the earlier boxes stay on MainForm.
        Dim ut_1 As New PictureBox : MainForm.Controls.Add(ut_1) : FirstPanelSlots(1) = ut_1
        Dim ut_2 As New PictureBox : MainForm.Controls.Add(ut_2) : FirstPanelSlots(2) = ut_2
        Dim ut_3 As New PictureBox : MainForm.Controls.Add(ut_3) : FirstPanelSlots(3) = ut_3
        Dim ut_4 As New PictureBox : MainForm.Controls.Add(ut_4) : FirstPanelSlots(4) = ut_4
        Dim ut_5 As New PictureBox : MainForm.Controls.Add(ut_5) : FirstPanelSlots(5) = ut_5
        Dim ut_6 As New PictureBox : MainForm.Controls.Add(ut_6) : FirstPanelSlots(6) = ut_6
        Dim ut_7 As New PictureBox : MainForm.Controls.Add(ut_7) : FirstPanelSlots(7) = ut_7
        Dim ut_8 As New PictureBox : MainForm.Controls.Add(ut_8) : FirstPanelSlots(8) = ut_8
        Dim ut_9 As New PictureBox : MainForm.Controls.Add(ut_9) : FirstPanelSlots(9) = ut_9
        Dim ut_10 As New PictureBox : MainForm.Controls.Add(ut_10) : FirstPanelSlots(10) = ut_10

        For SharedIndex = 1 To 10
            ' VB ignores case, so the lowercase visible sets Visible. Each box stays on the form
            ' but is not drawn until another call shows it.
            FirstPanelSlots(SharedIndex).visible = False
        Next

    End Sub
End Module
