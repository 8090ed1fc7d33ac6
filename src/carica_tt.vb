' Creates thirty text boxes on MainForm, keeps them in slots 1 to 30 of the shared ResultTable
' array, hides them, and gives each its own KeyPress handler. A handler reports the key to
' ExerciseEngine.memorizza under the tag "t" with its hard-coded slot number and "keypress". It
' then replaces the character with a null one and calls ritorno. Typed keys are therefore not
' inserted by the boxes themselves and only flow out to memorizza. The scheme matches the "t8"
' boxes but uses a different tag and a separate array, so the two groups are told apart by tag and
' number alone.
Imports MathExercises.entrata
Module carica_tt
    ''' <summary>
    ''' Each box is parented to MainForm before it is stored, and no Location, Size or TabIndex is
    ''' set here, so all thirty share the default position until other code lays them out.
    ''' ResultTable must have an upper bound of at least 30. With a smaller array the assignment at
    ''' the first missing slot throws IndexOutOfRangeException after the earlier boxes have already
    ''' been added to the form.
    ''' </summary>
    Public Sub carica_30textbox()
        Dim puls1_t As New TextBox
        MainForm.Controls.Add(puls1_t)
        ' Slot numbers start at 1, matching the number each handler passes to memorizza; element 0
        ' of ResultTable is never assigned here.
        ResultTable(1) = puls1_t
        Dim puls2_t As New TextBox
        MainForm.Controls.Add(puls2_t)
        ResultTable(2) = puls2_t
        Dim puls3_t As New TextBox
        MainForm.Controls.Add(puls3_t)
        ResultTable(3) = puls3_t
        Dim puls4_t As New TextBox
        MainForm.Controls.Add(puls4_t)
        ResultTable(4) = puls4_t
        Dim puls5_t As New TextBox
        MainForm.Controls.Add(puls5_t)
        ResultTable(5) = puls5_t
        Dim puls6_t As New TextBox
        MainForm.Controls.Add(puls6_t)
        ResultTable(6) = puls6_t
        Dim puls7_t As New TextBox
        MainForm.Controls.Add(puls7_t)
        ResultTable(7) = puls7_t
        Dim puls8_t As New TextBox
        MainForm.Controls.Add(puls8_t)
        ResultTable(8) = puls8_t
        Dim puls9_t As New TextBox
        MainForm.Controls.Add(puls9_t)
        ResultTable(9) = puls9_t
        Dim puls10_t As New TextBox
        MainForm.Controls.Add(puls10_t)
        ResultTable(10) = puls10_t
        Dim puls11_t As New TextBox
        MainForm.Controls.Add(puls11_t)
        ResultTable(11) = puls11_t
        Dim puls12_t As New TextBox
        MainForm.Controls.Add(puls12_t)
        ResultTable(12) = puls12_t
        Dim puls13_t As New TextBox
        MainForm.Controls.Add(puls13_t)
        ResultTable(13) = puls13_t
        Dim puls14_t As New TextBox
        MainForm.Controls.Add(puls14_t)
        ResultTable(14) = puls14_t
        Dim puls15_t As New TextBox
        MainForm.Controls.Add(puls15_t)
        ' The local name, array slot and handler number all carry the same value, 15 here;
        ' changing one without the others makes a key in one box get recorded as another.
        ResultTable(15) = puls15_t
        Dim puls16_t As New TextBox
        MainForm.Controls.Add(puls16_t)
        ResultTable(16) = puls16_t
        Dim puls17_t As New TextBox
        MainForm.Controls.Add(puls17_t)
        ResultTable(17) = puls17_t
        Dim puls18_t As New TextBox
        MainForm.Controls.Add(puls18_t)
        ResultTable(18) = puls18_t
        Dim puls19_t As New TextBox
        MainForm.Controls.Add(puls19_t)
        ResultTable(19) = puls19_t
        Dim puls20_t As New TextBox
        MainForm.Controls.Add(puls20_t)
        ResultTable(20) = puls20_t
        Dim puls21_t As New TextBox
        MainForm.Controls.Add(puls21_t)
        ResultTable(21) = puls21_t
        Dim puls22_t As New TextBox
        MainForm.Controls.Add(puls22_t)
        ResultTable(22) = puls22_t
        Dim puls23_t As New TextBox
        MainForm.Controls.Add(puls23_t)
        ResultTable(23) = puls23_t
        Dim puls24_t As New TextBox
        MainForm.Controls.Add(puls24_t)
        ResultTable(24) = puls24_t
        Dim puls25_t As New TextBox
        MainForm.Controls.Add(puls25_t)
        ResultTable(25) = puls25_t
        Dim puls26_t As New TextBox
        MainForm.Controls.Add(puls26_t)
        ResultTable(26) = puls26_t
        Dim puls27_t As New TextBox
        MainForm.Controls.Add(puls27_t)
        ResultTable(27) = puls27_t
        Dim puls28_t As New TextBox
        MainForm.Controls.Add(puls28_t)
        ResultTable(28) = puls28_t
        Dim puls29_t As New TextBox
        MainForm.Controls.Add(puls29_t)
        ResultTable(29) = puls29_t
        Dim puls30_t As New TextBox
        MainForm.Controls.Add(puls30_t)
        ResultTable(30) = puls30_t

        ' The counter is the shared SharedIndex, not a local, so after the loop it holds 31 and
        ' any earlier value is lost. The boxes start hidden; lowercase visible still reaches
        ' Visible because Visual Basic ignores case in names.
        SharedIndex = 1
        Do While SharedIndex <= 30
            ResultTable(SharedIndex).visible = False
            SharedIndex = SharedIndex + 1
        Loop
        ' AddHandler names use ..._KeyPress while the subs are declared ..._keypress; Visual Basic
        ' identifiers are case-insensitive, so each pair binds.
        AddHandler puls1_t.KeyPress, AddressOf puls1_t_KeyPress
        AddHandler puls2_t.KeyPress, AddressOf puls2_t_KeyPress
        AddHandler puls3_t.KeyPress, AddressOf puls3_t_KeyPress
        AddHandler puls4_t.KeyPress, AddressOf puls4_t_KeyPress
        AddHandler puls5_t.KeyPress, AddressOf puls5_t_KeyPress
        AddHandler puls6_t.KeyPress, AddressOf puls6_t_KeyPress
        AddHandler puls7_t.KeyPress, AddressOf puls7_t_KeyPress
        AddHandler puls8_t.KeyPress, AddressOf puls8_t_KeyPress
        AddHandler puls9_t.KeyPress, AddressOf puls9_t_KeyPress
        AddHandler puls10_t.KeyPress, AddressOf puls10_t_KeyPress
        AddHandler puls11_t.KeyPress, AddressOf puls11_t_KeyPress
        AddHandler puls12_t.KeyPress, AddressOf puls12_t_KeyPress
        AddHandler puls13_t.KeyPress, AddressOf puls13_t_KeyPress
        AddHandler puls14_t.KeyPress, AddressOf puls14_t_KeyPress
        AddHandler puls15_t.KeyPress, AddressOf puls15_t_KeyPress
        AddHandler puls16_t.KeyPress, AddressOf puls16_t_KeyPress
        AddHandler puls17_t.KeyPress, AddressOf puls17_t_KeyPress
        AddHandler puls18_t.KeyPress, AddressOf puls18_t_KeyPress
        AddHandler puls19_t.KeyPress, AddressOf puls19_t_KeyPress
        AddHandler puls20_t.KeyPress, AddressOf puls20_t_KeyPress
        AddHandler puls21_t.KeyPress, AddressOf puls21_t_KeyPress
        AddHandler puls22_t.KeyPress, AddressOf puls22_t_KeyPress
        AddHandler puls23_t.KeyPress, AddressOf puls23_t_KeyPress
        AddHandler puls24_t.KeyPress, AddressOf puls24_t_KeyPress
        AddHandler puls25_t.KeyPress, AddressOf puls25_t_KeyPress
        AddHandler puls26_t.KeyPress, AddressOf puls26_t_KeyPress
        AddHandler puls27_t.KeyPress, AddressOf puls27_t_KeyPress
        AddHandler puls28_t.KeyPress, AddressOf puls28_t_KeyPress
        AddHandler puls29_t.KeyPress, AddressOf puls29_t_KeyPress
        AddHandler puls30_t.KeyPress, AddressOf puls30_t_KeyPress


    End Sub
    ''' <summary>
    ''' Shared shape of all thirty handlers: sender is never read, so the slot number written in the
    ''' call is what identifies the box. Attaching the same handler to a box twice would record each
    ''' press twice, because every registration runs this sub once per key.
    ''' </summary>
    Private Sub puls1_t_keypress(sender As Object, e As KeyPressEventArgs)
        ' memorizza is called positionally with most optional arguments omitted: True first, the
        ' tag "t" third, the slot 1 fourth, "keypress" thirteenth and the character code
        ' seventeenth. AscW gives the UTF-16 code, e.g. backspace gives 8 and "-" gives 45. It is
        ' read here, before e.KeyChar is cleared, or every press would be recorded as 0.
        ExerciseEngine.memorizza(True, , "t", 1, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        ' Assigning an empty string converts to the null character Chr(0), so the box receives
        ' that in place of the real key and the typed character does not appear in it by itself.
        e.KeyChar = ""
        ' ritorno runs last, after the key has been both recorded and replaced, so it sees
        ' memorizza's effects for this press.
        ritorno()
    End Sub
    Private Sub puls2_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 2, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls3_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 3, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls4_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 4, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls5_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 5, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls6_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 6, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls7_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 7, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls8_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 8, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls9_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 9, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls10_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 10, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    ''' <summary>
    ''' From slot 11 onward nothing changes: a key typed in ResultTable(11) is recorded as "t", 11,
    ''' so two-digit slots need no special handling in the call.
    ''' </summary>
    Private Sub puls11_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 11, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls12_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 12, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls13_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 13, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls14_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 14, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls15_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 15, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls16_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 16, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls17_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 17, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls18_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 18, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls19_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 19, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    ''' <summary>
    ''' Worked case for slot 20: pressing "3" in ResultTable(20) calls memorizza with "t", 20,
    ''' "keypress" and 51, and the box keeps its previous text.
    ''' </summary>
    Private Sub puls20_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 20, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls21_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 21, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls22_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 22, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls23_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 23, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls24_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 24, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    ''' <summary>
    ''' Pressing Enter in slot 25 records code 13 like any other key; no key is filtered before
    ''' memorizza, so control keys and digits alike reach it.
    ''' </summary>
    Private Sub puls25_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 25, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls26_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 26, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls27_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 27, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls28_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 28, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    Private Sub puls29_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 29, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
    ''' <summary>
    ''' Slot 30 is the last handler. Adding more boxes needs a larger ResultTable, a new
    ''' add-and-store step in carica_30textbox, a wider bound in the hiding loop, and a matching
    ''' handler with its own slot number.
    ''' </summary>
    Private Sub puls30_t_keypress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, , "t", 30, , , , , , , , , "keypress", , , , AscW(e.KeyChar))
        e.KeyChar = ""
        ritorno()
    End Sub
End Module
