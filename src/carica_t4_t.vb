Module carica_t4_t
    ''' <summary>
    ''' Builds boxes 1 to 40 in three passes. First it creates each box, adds it to the form and
    ''' stores it in slot n of TextSlotGroup4. Then it hides all forty, and last it attaches one
    ''' KeyPress handler per box. TextSlotGroup4 must already be allocated with an upper bound of at
    ''' least 40, or storing slot 40 fails; slot 0, if the array has one, is never touched here. A
    ''' second call adds forty more boxes and overwrites the forty slots, while the first forty stay
    ''' on the form with their handlers still attached.
    ''' </summary>
    Public Sub carica_textbox4()
        ' Nothing here sets position, size or text, so every box keeps the TextBox defaults and
        ' all forty share the same default location until other code arranges them.
        Dim puls1_t4 As New TextBox
        ' Adding the box to MainForm.Controls makes the form its parent, so the box is laid out,
        ' shown and disposed together with the form.
        MainForm.Controls.Add(puls1_t4)
        ' The slot number matches the number in the variable name and the literal its handler
        ' passes to memorizza, so TextSlotGroup4(1) is the box whose keystrokes reach memorizza
        ' with the number 1.
        TextSlotGroup4(1) = puls1_t4
        Dim puls2_t4 As New TextBox
        MainForm.Controls.Add(puls2_t4)
        TextSlotGroup4(2) = puls2_t4
        Dim puls3_t4 As New TextBox
        MainForm.Controls.Add(puls3_t4)
        TextSlotGroup4(3) = puls3_t4
        Dim puls4_t4 As New TextBox
        MainForm.Controls.Add(puls4_t4)
        TextSlotGroup4(4) = puls4_t4
        Dim puls5_t4 As New TextBox
        MainForm.Controls.Add(puls5_t4)
        TextSlotGroup4(5) = puls5_t4
        Dim puls6_t4 As New TextBox
        MainForm.Controls.Add(puls6_t4)
        TextSlotGroup4(6) = puls6_t4
        Dim puls7_t4 As New TextBox
        MainForm.Controls.Add(puls7_t4)
        TextSlotGroup4(7) = puls7_t4
        Dim puls8_t4 As New TextBox
        MainForm.Controls.Add(puls8_t4)
        TextSlotGroup4(8) = puls8_t4
        Dim puls9_t4 As New TextBox
        MainForm.Controls.Add(puls9_t4)
        TextSlotGroup4(9) = puls9_t4
        Dim puls10_t4 As New TextBox
        MainForm.Controls.Add(puls10_t4)
        TextSlotGroup4(10) = puls10_t4
        Dim puls11_t4 As New TextBox
        MainForm.Controls.Add(puls11_t4)
        TextSlotGroup4(11) = puls11_t4
        Dim puls12_t4 As New TextBox
        MainForm.Controls.Add(puls12_t4)
        TextSlotGroup4(12) = puls12_t4
        Dim puls13_t4 As New TextBox
        MainForm.Controls.Add(puls13_t4)
        TextSlotGroup4(13) = puls13_t4
        Dim puls14_t4 As New TextBox
        MainForm.Controls.Add(puls14_t4)
        TextSlotGroup4(14) = puls14_t4
        ' The blocks differ only in their number; each box gets its own local so that the
        ' AddHandler lines below can wire it by name.
        Dim puls15_t4 As New TextBox
        MainForm.Controls.Add(puls15_t4)
        TextSlotGroup4(15) = puls15_t4
        Dim puls16_t4 As New TextBox
        MainForm.Controls.Add(puls16_t4)
        TextSlotGroup4(16) = puls16_t4
        Dim puls17_t4 As New TextBox
        MainForm.Controls.Add(puls17_t4)
        TextSlotGroup4(17) = puls17_t4
        Dim puls18_t4 As New TextBox
        MainForm.Controls.Add(puls18_t4)
        TextSlotGroup4(18) = puls18_t4
        Dim puls19_t4 As New TextBox
        MainForm.Controls.Add(puls19_t4)
        TextSlotGroup4(19) = puls19_t4
        Dim puls20_t4 As New TextBox
        MainForm.Controls.Add(puls20_t4)
        TextSlotGroup4(20) = puls20_t4
        Dim puls21_t4 As New TextBox
        MainForm.Controls.Add(puls21_t4)
        TextSlotGroup4(21) = puls21_t4
        Dim puls22_t4 As New TextBox
        MainForm.Controls.Add(puls22_t4)
        TextSlotGroup4(22) = puls22_t4
        Dim puls23_t4 As New TextBox
        MainForm.Controls.Add(puls23_t4)
        TextSlotGroup4(23) = puls23_t4
        Dim puls24_t4 As New TextBox
        MainForm.Controls.Add(puls24_t4)
        TextSlotGroup4(24) = puls24_t4
        Dim puls25_t4 As New TextBox
        MainForm.Controls.Add(puls25_t4)
        TextSlotGroup4(25) = puls25_t4
        Dim puls26_t4 As New TextBox
        MainForm.Controls.Add(puls26_t4)
        TextSlotGroup4(26) = puls26_t4
        Dim puls27_t4 As New TextBox
        MainForm.Controls.Add(puls27_t4)
        TextSlotGroup4(27) = puls27_t4
        Dim puls28_t4 As New TextBox
        MainForm.Controls.Add(puls28_t4)
        TextSlotGroup4(28) = puls28_t4
        Dim puls29_t4 As New TextBox
        MainForm.Controls.Add(puls29_t4)
        TextSlotGroup4(29) = puls29_t4
        Dim puls30_t4 As New TextBox
        MainForm.Controls.Add(puls30_t4)
        TextSlotGroup4(30) = puls30_t4
        Dim puls31_t4 As New TextBox
        MainForm.Controls.Add(puls31_t4)
        TextSlotGroup4(31) = puls31_t4
        Dim puls32_t4 As New TextBox
        MainForm.Controls.Add(puls32_t4)
        TextSlotGroup4(32) = puls32_t4
        Dim puls33_t4 As New TextBox
        MainForm.Controls.Add(puls33_t4)
        TextSlotGroup4(33) = puls33_t4
        Dim puls34_t4 As New TextBox
        MainForm.Controls.Add(puls34_t4)
        TextSlotGroup4(34) = puls34_t4
        Dim puls35_t4 As New TextBox
        MainForm.Controls.Add(puls35_t4)
        TextSlotGroup4(35) = puls35_t4
        Dim puls36_t4 As New TextBox
        MainForm.Controls.Add(puls36_t4)
        TextSlotGroup4(36) = puls36_t4
        Dim puls37_t4 As New TextBox
        MainForm.Controls.Add(puls37_t4)
        TextSlotGroup4(37) = puls37_t4
        Dim puls38_t4 As New TextBox
        MainForm.Controls.Add(puls38_t4)
        TextSlotGroup4(38) = puls38_t4
        Dim puls39_t4 As New TextBox
        MainForm.Controls.Add(puls39_t4)
        TextSlotGroup4(39) = puls39_t4
        Dim puls40_t4 As New TextBox
        MainForm.Controls.Add(puls40_t4)
        ' Slot 40 is the highest index written, and it sets both the minimum array size and the
        ' last value the hiding loop below must reach.
        TextSlotGroup4(40) = puls40_t4
        'rendo invisibili le textbox
        CurrentIndex = 1
        ' Do ... Loop Until tests after the body, so starting from 1 the body runs for 1 to 40 and
        ' stops once the increment reaches 41. CurrentIndex is not declared in this method, so the
        ' loop overwrites its shared value and leaves it at 41 for any later reader.
        Do
            ' A hidden control cannot take focus, so none of the KeyPress handlers wired below can
            ' fire until other code makes a box visible and focuses it.
            TextSlotGroup4(CurrentIndex).visible = False
            CurrentIndex += 1
        Loop Until CurrentIndex > 40
        ' The handlers are wired through the locals rather than the array, but each local and its
        ' slot hold the same box, so the effect is the same.
        AddHandler puls1_t4.KeyPress, AddressOf puls1_t4_KeyPress
        AddHandler puls2_t4.KeyPress, AddressOf puls2_t4_KeyPress
        AddHandler puls3_t4.KeyPress, AddressOf puls3_t4_KeyPress
        AddHandler puls4_t4.KeyPress, AddressOf puls4_t4_KeyPress
        AddHandler puls5_t4.KeyPress, AddressOf puls5_t4_KeyPress
        AddHandler puls6_t4.KeyPress, AddressOf puls6_t4_KeyPress
        AddHandler puls7_t4.KeyPress, AddressOf puls7_t4_KeyPress
        AddHandler puls8_t4.KeyPress, AddressOf puls8_t4_KeyPress
        AddHandler puls9_t4.KeyPress, AddressOf puls9_t4_KeyPress
        AddHandler puls10_t4.KeyPress, AddressOf puls10_t4_KeyPress
        AddHandler puls11_t4.KeyPress, AddressOf puls11_t4_KeyPress
        AddHandler puls12_t4.KeyPress, AddressOf puls12_t4_KeyPress
        AddHandler puls13_t4.KeyPress, AddressOf puls13_t4_KeyPress
        AddHandler puls14_t4.KeyPress, AddressOf puls14_t4_KeyPress
        AddHandler puls15_t4.KeyPress, AddressOf puls15_t4_KeyPress
        AddHandler puls16_t4.KeyPress, AddressOf puls16_t4_KeyPress
        AddHandler puls17_t4.KeyPress, AddressOf puls17_t4_KeyPress
        AddHandler puls18_t4.KeyPress, AddressOf puls18_t4_KeyPress
        AddHandler puls19_t4.KeyPress, AddressOf puls19_t4_KeyPress
        AddHandler puls20_t4.KeyPress, AddressOf puls20_t4_KeyPress
        AddHandler puls21_t4.KeyPress, AddressOf puls21_t4_KeyPress
        AddHandler puls22_t4.KeyPress, AddressOf puls22_t4_KeyPress
        AddHandler puls23_t4.KeyPress, AddressOf puls23_t4_KeyPress
        AddHandler puls24_t4.KeyPress, AddressOf puls24_t4_KeyPress
        AddHandler puls25_t4.KeyPress, AddressOf puls25_t4_KeyPress
        AddHandler puls26_t4.KeyPress, AddressOf puls26_t4_KeyPress
        AddHandler puls27_t4.KeyPress, AddressOf puls27_t4_KeyPress
        AddHandler puls28_t4.KeyPress, AddressOf puls28_t4_KeyPress
        AddHandler puls29_t4.KeyPress, AddressOf puls29_t4_KeyPress
        AddHandler puls30_t4.KeyPress, AddressOf puls30_t4_KeyPress
        AddHandler puls31_t4.KeyPress, AddressOf puls31_t4_KeyPress
        AddHandler puls32_t4.KeyPress, AddressOf puls32_t4_KeyPress
        AddHandler puls33_t4.KeyPress, AddressOf puls33_t4_KeyPress
        AddHandler puls34_t4.KeyPress, AddressOf puls34_t4_KeyPress
        AddHandler puls35_t4.KeyPress, AddressOf puls35_t4_KeyPress
        AddHandler puls36_t4.KeyPress, AddressOf puls36_t4_KeyPress
        AddHandler puls37_t4.KeyPress, AddressOf puls37_t4_KeyPress
        AddHandler puls38_t4.KeyPress, AddressOf puls38_t4_KeyPress
        AddHandler puls39_t4.KeyPress, AddressOf puls39_t4_KeyPress
        ' After this line each box has exactly one KeyPress handler from this method. The puls
        ' locals go out of scope, and the boxes stay reachable through TextSlotGroup4 and
        ' MainForm.Controls.
        AddHandler puls40_t4.KeyPress, AddressOf puls40_t4_KeyPress
    End Sub
    ''' <summary>
    ''' The handler ignores sender and identifies its box only by the literal 1 passed to memorizza;
    ''' the other thirty-nine handlers differ from this one only in that literal.
    ''' </summary>
    Private Sub puls1_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' AscW(e.KeyChar) turns the typed character into its UTF-16 code as an Integer, so 7 sends
        ' 55, Enter sends 13 and Backspace sends 8. Of the nineteen arguments, only True, "t4",
        ' the box number, "keypress" and this code are set; the other fourteen are Nothing.
        memorizza(True, Nothing, "t4", 1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        ' This line must stay after memorizza has read e.KeyChar; swapping the two lines would
        ' send 0 instead of the typed code. Because ChrW(0) replaces the character, the Text of
        ' the box stays as it was, whatever key is pressed.
        e.KeyChar = ChrW(0)
        ' ritorno runs inside the KeyPress event on the UI thread, so the TextBox finishes
        ' handling this key only after ritorno returns.
        ritorno()
    End Sub
    ''' <summary>
    ''' From here to box 40, each handler repeats the same three steps with its own number, so a
    ''' change to one step must be copied into all forty to keep the boxes alike.
    ''' </summary>
    Private Sub puls2_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 2, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls3_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 3, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls4_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 4, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls5_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 5, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    ''' <summary>
    ''' Box 6 sends 6 whatever key arrives, so the number tells which box was typed in, and the code
    ''' tells which key it was.
    ''' </summary>
    Private Sub puls6_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 6, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls7_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 7, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls8_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 8, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls9_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 9, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls10_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' A press of lowercase a in box 10 reaches memorizza as box number 10 with code 97.
        memorizza(True, Nothing, "t4", 10, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls11_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 11, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls12_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 12, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls13_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 13, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls14_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Pressing the space bar in box 14 sends 14 and 32, so a space reaches memorizza as an
        ' ordinary character code.
        memorizza(True, Nothing, "t4", 14, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls15_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 15, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls16_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 16, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls17_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 17, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls18_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 18, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls19_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 19, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls20_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Escape also raises KeyPress, so pressing it in box 20 sends 20 with code 27.
        memorizza(True, Nothing, "t4", 20, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls21_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 21, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls22_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 22, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls23_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 23, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls24_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 24, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls25_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Only KeyPress is wired, so keys that produce no character, such as the arrows or
        ' function keys, never reach memorizza from box 25 or any other box.
        memorizza(True, Nothing, "t4", 25, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls26_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 26, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls27_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 27, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls28_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 28, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls29_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 29, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls30_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' The number 30 sent here indexes this same box in TextSlotGroup4, which is how a slot
        ' number leads back to the control.
        memorizza(True, Nothing, "t4", 30, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls31_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 31, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls32_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 32, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls33_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 33, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls34_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 34, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls35_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' A digit typed in box 35 arrives as its character code, not as its value: 0 sends 48 and
        ' 9 sends 57, so the digit is the code minus 48.
        memorizza(True, Nothing, "t4", 35, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls36_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 36, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls37_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 37, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls38_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        memorizza(True, Nothing, "t4", 38, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls39_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Case is kept in the code, so uppercase A in box 39 sends 65 while lowercase a sends 97.
        memorizza(True, Nothing, "t4", 39, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
    Private Sub puls40_t4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Box 40 is the last one. A forty-first box would need its own creation block, its own
        ' handler and AddHandler line, a higher Until bound in the hiding loop and room for slot
        ' 41 in TextSlotGroup4.
        memorizza(True, Nothing, "t4", 40, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        ' The character is cleared before ritorno is called, so while ritorno runs the event
        ' already carries ChrW(0).
        e.KeyChar = ChrW(0)
        ritorno()
    End Sub
End Module
