''' <summary>
''' Builds the ten hidden boxes of TextSlotGroup5. Each key typed in them goes to ExerciseEngine
''' with the tag "t5" and the box's slot number; the character itself is not inserted, the
''' exercise writes the right ones.
''' </summary>
Module carica_t5_t
    ''' <summary>
    ''' Each call adds ten new boxes to MainForm and overwrites TextSlotGroup5(1) to (10). Index 0 is
    ''' never set here.
    ''' </summary>
    Public Sub carica_textbox5()
        For slot As Integer = 1 To 10
            Dim casella As New TextBox
            MainForm.Controls.Add(casella)
            TextSlotGroup5(slot) = casella
            casella.Visible = False
            AddHandler casella.KeyPress, AddressOf t5_keypress
        Next
    End Sub

    Private Sub t5_keypress(sender As Object, e As KeyPressEventArgs)
        ' The last argument is the UTF-16 code of the typed key, read before KeyChar is cleared.
        ExerciseEngine.memorizza(True, , "t5", Array.IndexOf(TextSlotGroup5, sender), , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        entrata.ritorno()
    End Sub
End Module
