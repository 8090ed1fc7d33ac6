''' <summary>
''' Builds a bank of forty hidden text boxes on MainForm for the "t7" table and turns every
''' keystroke typed into one of them into a call to ExerciseEngine.memorizza. carica_textbox7 must
''' run first: it creates the boxes, stores them in Table7Cells at indices 1 to 40, hides them, and
''' attaches one KeyPress handler to each box. Each handler passes the table tag "t7", its own fixed
''' cell number and the typed character's code to memorizza. It then blanks the character so the
''' box's text stays unchanged, and finally calls ritorno. Table7Cells and SharedIndex are shared
''' with the rest of the program, which decides when the boxes become visible.
''' </summary>
Module carica_t7_t
    
    ''' <summary>
    ''' Fills Table7Cells slots 1 to 40 in order and never writes slot 0, so code that walks the
    ''' array should start at 1. Nothing guards against a second call: it would add another forty
    ''' boxes to MainForm and overwrite every slot, while the earlier boxes stay on the form, still
    ''' hooked to the same handlers. No Location, Size or Text is set, so every box keeps the
    ''' TextBox defaults and sits at the same spot until other code lays them out.
    ''' </summary>
    Public Sub carica_textbox7()
        ' Each box is held in a named local as well as in the array because the AddHandler block
        ' at the end of the method refers to the locals, not to Table7Cells.
        Dim puls1_t7 As New TextBox
        ' Adding the box to MainForm.Controls makes the form its parent, so the form, not this
        ' module, shows it, lays it out and disposes of it.
        MainForm.Controls.Add(puls1_t7)
        ' The array index is the cell number, and it has to match the literal number that the
        ' handler wired to this same box passes on, here 1 for puls1_t7.
        Table7Cells(1) = puls1_t7

        Dim puls2_t7 As New TextBox
        MainForm.Controls.Add(puls2_t7)
        Table7Cells(2) = puls2_t7

        Dim puls3_t7 As New TextBox
        MainForm.Controls.Add(puls3_t7)
        Table7Cells(3) = puls3_t7

        Dim puls4_t7 As New TextBox
        MainForm.Controls.Add(puls4_t7)
        Table7Cells(4) = puls4_t7

        Dim puls5_t7 As New TextBox
        MainForm.Controls.Add(puls5_t7)
        Table7Cells(5) = puls5_t7

        Dim puls6_t7 As New TextBox
        MainForm.Controls.Add(puls6_t7)
        Table7Cells(6) = puls6_t7

        Dim puls7_t7 As New TextBox
        MainForm.Controls.Add(puls7_t7)
        Table7Cells(7) = puls7_t7

        Dim puls8_t7 As New TextBox
        MainForm.Controls.Add(puls8_t7)
        Table7Cells(8) = puls8_t7

        Dim puls9_t7 As New TextBox
        MainForm.Controls.Add(puls9_t7)
        Table7Cells(9) = puls9_t7

        ' Every cell follows the same three steps. Adding or removing a cell means changing all of
        ' these together: the Dim, the Controls.Add, the Table7Cells slot, the loop bound of 40
        ' below, the AddHandler line and the handler's literal number.
        Dim puls10_t7 As New TextBox
        MainForm.Controls.Add(puls10_t7)
        Table7Cells(10) = puls10_t7

        Dim puls11_t7 As New TextBox
        MainForm.Controls.Add(puls11_t7)
        Table7Cells(11) = puls11_t7

        Dim puls12_t7 As New TextBox
        MainForm.Controls.Add(puls12_t7)
        Table7Cells(12) = puls12_t7

        Dim puls13_t7 As New TextBox
        MainForm.Controls.Add(puls13_t7)
        Table7Cells(13) = puls13_t7

        Dim puls14_t7 As New TextBox
        MainForm.Controls.Add(puls14_t7)
        Table7Cells(14) = puls14_t7

        Dim puls15_t7 As New TextBox
        MainForm.Controls.Add(puls15_t7)
        Table7Cells(15) = puls15_t7

        Dim puls16_t7 As New TextBox
        MainForm.Controls.Add(puls16_t7)
        Table7Cells(16) = puls16_t7

        Dim puls17_t7 As New TextBox
        MainForm.Controls.Add(puls17_t7)
        Table7Cells(17) = puls17_t7

        Dim puls18_t7 As New TextBox
        MainForm.Controls.Add(puls18_t7)
        Table7Cells(18) = puls18_t7

        Dim puls19_t7 As New TextBox
        MainForm.Controls.Add(puls19_t7)
        Table7Cells(19) = puls19_t7

        Dim puls20_t7 As New TextBox
        MainForm.Controls.Add(puls20_t7)
        Table7Cells(20) = puls20_t7

        Dim puls21_t7 As New TextBox
        MainForm.Controls.Add(puls21_t7)
        Table7Cells(21) = puls21_t7

        Dim puls22_t7 As New TextBox
        MainForm.Controls.Add(puls22_t7)
        Table7Cells(22) = puls22_t7

        Dim puls23_t7 As New TextBox
        MainForm.Controls.Add(puls23_t7)
        Table7Cells(23) = puls23_t7

        Dim puls24_t7 As New TextBox
        MainForm.Controls.Add(puls24_t7)
        Table7Cells(24) = puls24_t7

        Dim puls25_t7 As New TextBox
        MainForm.Controls.Add(puls25_t7)
        Table7Cells(25) = puls25_t7

        Dim puls26_t7 As New TextBox
        MainForm.Controls.Add(puls26_t7)
        Table7Cells(26) = puls26_t7

        Dim puls27_t7 As New TextBox
        MainForm.Controls.Add(puls27_t7)
        Table7Cells(27) = puls27_t7

        Dim puls28_t7 As New TextBox
        MainForm.Controls.Add(puls28_t7)
        Table7Cells(28) = puls28_t7

        Dim puls29_t7 As New TextBox
        MainForm.Controls.Add(puls29_t7)
        Table7Cells(29) = puls29_t7

        Dim puls30_t7 As New TextBox
        MainForm.Controls.Add(puls30_t7)
        Table7Cells(30) = puls30_t7

        Dim puls31_t7 As New TextBox
        MainForm.Controls.Add(puls31_t7)
        Table7Cells(31) = puls31_t7

        Dim puls32_t7 As New TextBox
        MainForm.Controls.Add(puls32_t7)
        Table7Cells(32) = puls32_t7

        Dim puls33_t7 As New TextBox
        MainForm.Controls.Add(puls33_t7)
        Table7Cells(33) = puls33_t7

        Dim puls34_t7 As New TextBox
        MainForm.Controls.Add(puls34_t7)
        Table7Cells(34) = puls34_t7

        Dim puls35_t7 As New TextBox
        MainForm.Controls.Add(puls35_t7)
        Table7Cells(35) = puls35_t7

        Dim puls36_t7 As New TextBox
        MainForm.Controls.Add(puls36_t7)
        Table7Cells(36) = puls36_t7

        Dim puls37_t7 As New TextBox
        MainForm.Controls.Add(puls37_t7)
        Table7Cells(37) = puls37_t7

        Dim puls38_t7 As New TextBox
        MainForm.Controls.Add(puls38_t7)
        Table7Cells(38) = puls38_t7

        Dim puls39_t7 As New TextBox
        MainForm.Controls.Add(puls39_t7)
        Table7Cells(39) = puls39_t7

        ' This is the fortieth and last box, and both the hiding loop below and the last handler
        ' assume that 40 is the highest slot.
        Dim puls40_t7 As New TextBox
        MainForm.Controls.Add(puls40_t7)
        Table7Cells(40) = puls40_t7

        ' SharedIndex is not declared in this method, so the loop changes a variable that other
        ' code can see. When the loop ends normally it holds 41, one past the last slot, not 40.
        For SharedIndex = 1 To 40
            ' Hiding runs only after all forty boxes are stored, so every slot from 1 to 40 is
            ' filled when the loop reads it. A hidden box cannot take keyboard focus, so none of
            ' the handlers below fires until other code sets Visible back to True.
            Table7Cells(SharedIndex).visible = False
        Next

        ' Handlers are attached through the locals, with one separate method per box, so the cell
        ' number reaches memorizza from which method runs rather than from sender. Replacing a
        ' Table7Cells entry later would not rewire these handlers, and the old box would keep
        ' reporting its original number.
        AddHandler puls1_t7.KeyPress, AddressOf puls1_t7_KeyPress
        AddHandler puls2_t7.KeyPress, AddressOf puls2_t7_KeyPress
        AddHandler puls3_t7.KeyPress, AddressOf puls3_t7_KeyPress
        AddHandler puls4_t7.KeyPress, AddressOf puls4_t7_KeyPress
        AddHandler puls5_t7.KeyPress, AddressOf puls5_t7_KeyPress
        AddHandler puls6_t7.KeyPress, AddressOf puls6_t7_KeyPress
        AddHandler puls7_t7.KeyPress, AddressOf puls7_t7_KeyPress
        AddHandler puls8_t7.KeyPress, AddressOf puls8_t7_KeyPress
        AddHandler puls9_t7.KeyPress, AddressOf puls9_t7_KeyPress
        AddHandler puls10_t7.KeyPress, AddressOf puls10_t7_KeyPress
        AddHandler puls11_t7.KeyPress, AddressOf puls11_t7_KeyPress
        AddHandler puls12_t7.KeyPress, AddressOf puls12_t7_KeyPress
        AddHandler puls13_t7.KeyPress, AddressOf puls13_t7_KeyPress
        AddHandler puls14_t7.KeyPress, AddressOf puls14_t7_KeyPress
        AddHandler puls15_t7.KeyPress, AddressOf puls15_t7_KeyPress
        AddHandler puls16_t7.KeyPress, AddressOf puls16_t7_KeyPress
        AddHandler puls17_t7.KeyPress, AddressOf puls17_t7_KeyPress
        AddHandler puls18_t7.KeyPress, AddressOf puls18_t7_KeyPress
        AddHandler puls19_t7.KeyPress, AddressOf puls19_t7_KeyPress
        AddHandler puls20_t7.KeyPress, AddressOf puls20_t7_KeyPress
        AddHandler puls21_t7.KeyPress, AddressOf puls21_t7_KeyPress
        AddHandler puls22_t7.KeyPress, AddressOf puls22_t7_KeyPress
        AddHandler puls23_t7.KeyPress, AddressOf puls23_t7_KeyPress
        AddHandler puls24_t7.KeyPress, AddressOf puls24_t7_KeyPress
        AddHandler puls25_t7.KeyPress, AddressOf puls25_t7_KeyPress
        AddHandler puls26_t7.KeyPress, AddressOf puls26_t7_KeyPress
        AddHandler puls27_t7.KeyPress, AddressOf puls27_t7_KeyPress
        AddHandler puls28_t7.KeyPress, AddressOf puls28_t7_KeyPress
        AddHandler puls29_t7.KeyPress, AddressOf puls29_t7_KeyPress
        AddHandler puls30_t7.KeyPress, AddressOf puls30_t7_KeyPress
        AddHandler puls31_t7.KeyPress, AddressOf puls31_t7_KeyPress
        AddHandler puls32_t7.KeyPress, AddressOf puls32_t7_KeyPress
        AddHandler puls33_t7.KeyPress, AddressOf puls33_t7_KeyPress
        AddHandler puls34_t7.KeyPress, AddressOf puls34_t7_KeyPress
        AddHandler puls35_t7.KeyPress, AddressOf puls35_t7_KeyPress
        AddHandler puls36_t7.KeyPress, AddressOf puls36_t7_KeyPress
        AddHandler puls37_t7.KeyPress, AddressOf puls37_t7_KeyPress
        AddHandler puls38_t7.KeyPress, AddressOf puls38_t7_KeyPress
        AddHandler puls39_t7.KeyPress, AddressOf puls39_t7_KeyPress
        ' This is the last wiring line, and the module contains no RemoveHandler, so these
        ' subscriptions last as long as the boxes do.
        AddHandler puls40_t7.KeyPress, AddressOf puls40_t7_KeyPress
    End Sub

    ''' <summary>
    ''' Raised by puls1_t7 for each character key typed into it. The handler does not read sender
    ''' and the value 1 is written into the code, so it always reports cell 1 whatever control
    ''' raised the event.
    ''' </summary>
    Private Sub puls1_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Records the key before anything else is done. It passes True first, the table tag "t7",
        ' cell number 1, the action name "keypress" and the character's UTF-16 code from AscW,
        ' with Nothing in every other position. Typing "A" passes 65, Enter passes 13 and
        ' Backspace passes 8. The order against the next line matters: if KeyChar were cleared
        ' first, memorizza would receive 0 for every key.
        ExerciseEngine.memorizza(True, Nothing, "t7", 1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        ' Replacing KeyChar with the null character keeps the typed character out of the box, so
        ' typing never changes its text. The keystroke survives only as the value already handed
        ' to memorizza.
        e.KeyChar = Chr(0)
        ' ritorno runs after the key has been both recorded and suppressed, once per keypress. It
        ' takes no arguments, so it receives neither the cell number nor the character from here.
        ritorno()
    End Sub

    ''' <summary>
    ''' Identical to the cell 1 handler except for the literal 2, and the same holds for every
    ''' handler down to cell 40, each differing only in its number.
    ''' </summary>
    Private Sub puls2_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' The cell number goes in as the fourth argument. A mistyped literal here would log
        ' keystrokes from puls2_t7 under another cell without any error at compile time or run
        ' time.
        ExerciseEngine.memorizza(True, Nothing, "t7", 2, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub

    Private Sub puls3_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 3, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls4_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 4, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls5_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 5, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls6_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 6, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls7_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 7, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls8_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 8, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls9_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 9, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    ''' <summary>
    ''' Handlers for two-digit cells follow the same scheme, so cell 10 passes 10, and a "7" typed
    ''' into it reaches memorizza as 55.
    ''' </summary>
    Private Sub puls10_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 10, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls11_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 11, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls12_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 12, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls13_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 13, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls14_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 14, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls15_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 15, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls16_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 16, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls17_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 17, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls18_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 18, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls19_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 19, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    ''' <summary>
    ''' None of these handlers checks Visible or Enabled, so they rely on the form letting only
    ''' shown, focusable boxes raise KeyPress.
    ''' </summary>
    Private Sub puls20_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 20, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls21_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 21, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls22_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 22, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls23_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 23, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls24_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 24, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls25_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 25, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls26_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 26, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls27_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 27, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls28_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 28, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls29_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 29, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    ''' <summary>
    ''' memorizza and ritorno are called directly inside the event, so the keypress is not finished,
    ''' and the box does not handle the next character, until both have returned.
    ''' </summary>
    Private Sub puls30_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 30, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls31_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 31, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls32_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 32, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls33_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 33, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls34_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 34, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls35_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 35, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls36_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 36, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls37_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 37, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls38_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 38, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    Private Sub puls39_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ExerciseEngine.memorizza(True, Nothing, "t7", 39, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ritorno()
    End Sub
    ''' <summary>
    ''' This is the last handler, for cell 40, which matches the highest slot filled by
    ''' carica_textbox7 and the upper bound of its hiding loop.
    ''' </summary>
    Private Sub puls40_t7_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Nothing here catches an exception from memorizza. If one escapes, the two lines that
        ' follow do not run for that key.
        ExerciseEngine.memorizza(True, Nothing, "t7", 40, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, AscW(e.KeyChar), Nothing, Nothing)
        e.KeyChar = Chr(0)
        ' ritorno is the final step of every handler, so anything it does sees the key for cell 40
        ' already recorded and the character already blanked.
        ritorno()
    End Sub
End Module
