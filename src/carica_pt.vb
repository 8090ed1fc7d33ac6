''' <summary>
''' Builds the 170 hidden picture boxes of pt on MainForm. Their mouse events go to
''' ExerciseEngine.memorizza with the tag "im" and the box's slot number, each followed by
''' entrata.ritorno.
''' </summary>
Module carica_pt
    ''' <summary>
    ''' pt must allow index 170; slot 0 is never written. A second call adds a new set and
    ''' overwrites every slot, while the earlier boxes stay on the form with their handlers.
    ''' </summary>
    Public Sub carica_50picturebox()
        For slot As Integer = 1 To 170
            Dim im As New PictureBox
            MainForm.Controls.Add(im)
            pt(slot) = im
            im.Visible = False
            AddHandler im.MouseDown, Sub(s, e) riporta(s, e.Button, "mousedown")
            AddHandler im.MouseMove, Sub(s, e) riporta(s, e.Button, "mousemove")
            AddHandler im.MouseUp, Sub(s, e) riporta(s, e.Button, "mouseup")
        Next
    End Sub

    ''' <summary>
    ''' Button code 1 left, 2 right, 0 otherwise; the index is the box's slot, and x, y are the
    ''' box's own Left and Top, as in the sibling loaders.
    ''' </summary>
    Private Sub riporta(im As Control, b As MouseButtons, evento As String)
        Dim bottone As Integer
        If b = MouseButtons.Left Then bottone = 1
        If b = MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "im", Array.IndexOf(pt, im), im.Left, im.Top, , , , , , , evento)
        entrata.ritorno()
    End Sub
End Module
