''' <summary>
''' Builds the hidden cells of l3_t as direct children of MainForm (the "f" handlers of MainForm
''' find disabled cells by their index in MainForm.Controls). Their mouse events go to
''' ExerciseEngine.memorizza with the tag "l3" and the cell's slot number, each followed by
''' entrata.ritorno.
''' </summary>
Module carica_l3_t
    ''' <summary>
    ''' Fills every slot from 1 to UBound(l3_t); the callers use up to 600, and prep_la places new
    ''' cells after the visible ones. Slot 0 is never written.
    ''' </summary>
    Sub carica_label3()
        For slot As Integer = 1 To UBound(l3_t)
            Dim cella As New Label
            MainForm.Controls.Add(cella)
            l3_t(slot) = cella
            cella.Visible = False
            AddHandler cella.MouseDown, Sub(s, e) riporta(s, e.Button, "mousedown")
            AddHandler cella.MouseMove, AddressOf l3_mousemove
            AddHandler cella.MouseDoubleClick, Sub(s, e) riporta(s, e.Button, "dblclick")
        Next
    End Sub

    ''' <summary>
    ''' Button code 1 left, 2 right, 0 otherwise; the index is the cell's slot, and x, y are the
    ''' cell's own Left and Top, as in the sibling loaders.
    ''' </summary>
    Private Sub riporta(cella As Label, b As MouseButtons, evento As String)
        Dim bottone As Integer
        If b = MouseButtons.Left Then bottone = 1
        If b = MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l3", Array.IndexOf(l3_t, cella), cella.Left, cella.Top, , , , , , , evento)
        entrata.ritorno()
    End Sub

    ''' <summary>
    ''' Moving with a button held drags over the cells: the pressed cell keeps the mouse capture,
    ''' so the cell under the pointer is found on the form and reported as "dragover".
    ''' </summary>
    Private Sub l3_mousemove(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.None Then Exit Sub
        Dim sotto = TryCast(MainForm.GetChildAtPoint(MainForm.PointToClient(Control.MousePosition), GetChildAtPointSkip.Invisible), Label)
        ' Slot 0 is Nothing, so a miss gives 0 and nothing is reported.
        If Array.IndexOf(l3_t, sotto) > 0 Then riporta(sotto, e.Button, "dragover")
    End Sub
End Module
