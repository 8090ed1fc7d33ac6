''' <summary>
''' Builds the ninety hidden cells of Line2Cells on MainForm. Their mouse events go to
''' ExerciseEngine.memorizza with the tag "l2" and the cell's slot number, each followed by
''' entrata.ritorno.
''' </summary>
Module carica_l2_t
    ''' <summary>
    ''' Set by CellaL2.Drag while a button is held on a cell, cleared by the next press or release.
    ''' </summary>
    Private trascina As Boolean

    ''' <summary>
    ''' A Label with the Drag method that prep_fraz calls, late bound, on the cell just pressed:
    ''' from then until the release, moves report "dragover" on the cell under the pointer.
    ''' </summary>
    Public Class CellaL2
        Inherits Label
        Public Sub Drag()
            trascina = True
        End Sub
    End Class

    ''' <summary>
    ''' Line2Cells must allow index 90; slot 0 is never written. A second call adds ninety more
    ''' cells and overwrites every slot, while the earlier ones stay on the form with their handlers.
    ''' </summary>
    Sub carica_30label2()
        For slot As Integer = 1 To 90
            Dim cella As New CellaL2
            MainForm.Controls.Add(cella)
            Line2Cells(slot) = cella
            cella.Visible = False
            AddHandler cella.MouseDown, AddressOf l2_mousedown
            AddHandler cella.MouseMove, AddressOf l2_mousemove
            AddHandler cella.MouseUp, AddressOf l2_mouseup
            AddHandler cella.MouseDoubleClick, Sub(s, e) riporta(s, e.Button, "dblclick")
        Next
    End Sub

    ''' <summary>
    ''' Button code 1 left, 2 right, 0 otherwise; the index is the cell's slot, and x, y are the
    ''' cell's own Left and Top, not the pointer's, as in the sibling loaders.
    ''' </summary>
    Private Sub riporta(cella As Control, b As MouseButtons, evento As String)
        Dim bottone As Integer
        If b = MouseButtons.Left Then bottone = 1
        If b = MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l2", Array.IndexOf(Line2Cells, cella), cella.Left, cella.Top, , , , , , , evento)
        entrata.ritorno()
    End Sub

    Private Sub l2_mousedown(sender As Object, e As MouseEventArgs)
        trascina = False
        riporta(sender, e.Button, "mousedown")
    End Sub

    Private Sub l2_mouseup(sender As Object, e As MouseEventArgs)
        trascina = False
        riporta(sender, e.Button, "mouseup")
    End Sub

    Private Sub l2_mousemove(sender As Object, e As MouseEventArgs)
        If Not trascina Then
            riporta(sender, e.Button, "mousemove")
        Else
            ' The pressed cell keeps the mouse capture, so the cell under the pointer is found on
            ' the form; slot 0 is Nothing, so a miss gives 0 and nothing is reported.
            Dim sotto As Control = MainForm.GetChildAtPoint(MainForm.PointToClient(Control.MousePosition), GetChildAtPointSkip.Invisible)
            If Array.IndexOf(Line2Cells, sotto) > 0 Then riporta(sotto, e.Button, "dragover")
        End If
    End Sub
End Module
