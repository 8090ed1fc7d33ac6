' Creates ten text boxes on MainForm, stores them in slots 1 to 10 of the shared t8_t array, hides
' them, and wires each one to its own KeyPress handler. Each handler reports the key to
' ExerciseEngine.memorizza under the tag "t8" with its hard-coded slot number and "keypress". It
' then blanks the key and calls ritorno.
Imports MathExercises.entrata

Module carica_t8_t
    ''' <summary>
    ''' Each box is parented to MainForm before it is stored, and no Location is set, so all ten sit
    ''' at the form's default origin until other code moves them. t8_t needs an upper bound of at
    ''' least 10, or slot 10 throws IndexOutOfRangeException; slot 0 is untouched.
    ''' </summary>
    Public Sub carica_textbox8()
        Dim puls1_t8 As New TextBox
        MainForm.Controls.Add(puls1_t8)
        t8_t(1) = puls1_t8
        Dim puls2_t8 As New TextBox
        MainForm.Controls.Add(puls2_t8)
        t8_t(2) = puls2_t8
        Dim puls3_t8 As New TextBox
        MainForm.Controls.Add(puls3_t8)
        t8_t(3) = puls3_t8
        Dim puls4_t8 As New TextBox
        MainForm.Controls.Add(puls4_t8)
        t8_t(4) = puls4_t8
        Dim puls5_t8 As New TextBox
        MainForm.Controls.Add(puls5_t8)
        t8_t(5) = puls5_t8
        Dim puls6_t8 As New TextBox
        MainForm.Controls.Add(puls6_t8)
        t8_t(6) = puls6_t8
        Dim puls7_t8 As New TextBox
        MainForm.Controls.Add(puls7_t8)
        t8_t(7) = puls7_t8
        Dim puls8_t8 As New TextBox
        MainForm.Controls.Add(puls8_t8)
        t8_t(8) = puls8_t8
        Dim puls9_t8 As New TextBox
        MainForm.Controls.Add(puls9_t8)
        t8_t(9) = puls9_t8
        Dim puls10_t8 As New TextBox
        MainForm.Controls.Add(puls10_t8)
        t8_t(10) = puls10_t8

        ' SharedIndex is a shared variable, not a local, so this loop leaves it at 11 for whatever
        ' code reads it next.
        SharedIndex = 1
        Do While SharedIndex <= 10
            t8_t(SharedIndex).visible = False
            SharedIndex = SharedIndex + 1
        Loop
        AddHandler puls1_t8.KeyPress, AddressOf puls1_t8_KeyPress
        AddHandler puls2_t8.KeyPress, AddressOf puls2_t8_KeyPress
        AddHandler puls3_t8.KeyPress, AddressOf puls3_t8_KeyPress
        AddHandler puls4_t8.KeyPress, AddressOf puls4_t8_KeyPress
        AddHandler puls5_t8.KeyPress, AddressOf puls5_t8_KeyPress
        AddHandler puls6_t8.KeyPress, AddressOf puls6_t8_KeyPress
        AddHandler puls7_t8.KeyPress, AddressOf puls7_t8_KeyPress
        AddHandler puls8_t8.KeyPress, AddressOf puls8_t8_KeyPress
        AddHandler puls9_t8.KeyPress, AddressOf puls9_t8_KeyPress
        AddHandler puls10_t8.KeyPress, AddressOf puls10_t8_KeyPress

    End Sub
    Private Sub puls1_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ' AscW gives the UTF-16 code of the key, e.g. "A" gives 65 and "7" gives 55. It must be
        ' read before the next line overwrites e.KeyChar, or the recorded code would be 0.
        ExerciseEngine.memorizza(True, , "t8", 1, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        ' An empty string converts to Chr(0), so the box receives a null character instead of the
        ' typed one.
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls2_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 2, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls3_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 3, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls4_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 4, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls5_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 5, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls6_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 6, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls7_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 7, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls8_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 8, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls9_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t8", 9, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls10_t8_keypress(sender As Object, e As KeyPressEventArgs)
        ' The literal 10 must match t8_t(10) above, since sender is never read and this number
        ' alone links the box to what memorizza records.
        ExerciseEngine.memorizza(True, , "t8", 10, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub

End Module
