Module carica_lt

    ''' <summary>
    ''' Builds seventy Label controls on MainForm and stores each one in LabelSlots at indexes 1
    ''' through 70. It hides them all, then wires MouseDown and MouseUp handlers on labels 1 to 60.
    ''' Every call makes a brand-new set: a second call would overwrite the LabelSlots entries,
    ''' while the labels from the earlier call stay in MainForm.Controls with their handlers still
    ''' attached.
    ''' </summary>
    Public Sub carica_70label()


        ' Each label starts with WinForms defaults: Location (0, 0), default size and empty text,
        ' until other code places and fills it. The local name lb1 is kept so AddHandler further
        ' down can reach the same object that LabelSlots(1) holds.
        Dim lb1 As New Label()
        ' Adding the label to MainForm.Controls makes the form its parent. The Left and Top values
        ' read by the handlers are therefore measured in the form's client area, and the label is
        ' disposed together with the form.
        MainForm.Controls.Add(lb1)
        ' LabelSlots is indexed from 1 here, so its upper bound must be at least 70 or the later
        ' assignment to slot 70 throws IndexOutOfRangeException. Slot 0, if the array has one, is
        ' never written by this routine.
        LabelSlots(1) = lb1

        ' The same three steps repeat for every label: create, parent to MainForm, store. The slot
        ' index always equals the number in the variable name, so lb2 goes into LabelSlots(2).
        Dim lb2 As New Label()
        MainForm.Controls.Add(lb2)
        LabelSlots(2) = lb2

        Dim lb3 As New Label()
        MainForm.Controls.Add(lb3)
        LabelSlots(3) = lb3

        Dim lb4 As New Label()
        MainForm.Controls.Add(lb4)
        LabelSlots(4) = lb4

        Dim lb5 As New Label()
        MainForm.Controls.Add(lb5)
        LabelSlots(5) = lb5


        ' The index used here is also the literal that puls_l6_mousedown and puls_l6_mouseup pass
        ' to memorizza, so slot 6 and recorded label number 6 refer to the same control.
        Dim lb6 As New Label()
        MainForm.Controls.Add(lb6)
        LabelSlots(6) = lb6

        Dim lb7 As New Label()
        MainForm.Controls.Add(lb7)
        LabelSlots(7) = lb7

        Dim lb8 As New Label()
        MainForm.Controls.Add(lb8)
        LabelSlots(8) = lb8

        Dim lb9 As New Label()
        MainForm.Controls.Add(lb9)
        LabelSlots(9) = lb9

        Dim lb10 As New Label()
        MainForm.Controls.Add(lb10)
        LabelSlots(10) = lb10

        ' Blank lines between blocks carry no meaning; the slots still fill strictly in order, so
        ' by this point slots 1 to 10 are set and 11 is next.
        Dim lb11 As New Label()
        MainForm.Controls.Add(lb11)
        LabelSlots(11) = lb11
        Dim lb12 As New Label()
        MainForm.Controls.Add(lb12)
        LabelSlots(12) = lb12
        Dim lb13 As New Label()
        MainForm.Controls.Add(lb13)
        LabelSlots(13) = lb13

        Dim lb14 As New Label()
        MainForm.Controls.Add(lb14)
        LabelSlots(14) = lb14


        Dim lb15 As New Label()
        MainForm.Controls.Add(lb15)
        LabelSlots(15) = lb15

        Dim lb16 As New Label()
        MainForm.Controls.Add(lb16)
        LabelSlots(16) = lb16

        Dim lb17 As New Label()
        MainForm.Controls.Add(lb17)
        LabelSlots(17) = lb17

        Dim lb18 As New Label()
        MainForm.Controls.Add(lb18)
        LabelSlots(18) = lb18
        Dim lb19 As New Label()
        MainForm.Controls.Add(lb19)
        LabelSlots(19) = lb19
        Dim lb20 As New Label()
        MainForm.Controls.Add(lb20)
        LabelSlots(20) = lb20

        Dim lb21 As New Label()
        MainForm.Controls.Add(lb21)
        LabelSlots(21) = lb21

        Dim lb22 As New Label()
        MainForm.Controls.Add(lb22)
        LabelSlots(22) = lb22

        Dim lb23 As New Label()
        MainForm.Controls.Add(lb23)
        LabelSlots(23) = lb23
        Dim lb24 As New Label()
        MainForm.Controls.Add(lb24)
        LabelSlots(24) = lb24
        Dim lb25 As New Label()
        MainForm.Controls.Add(lb25)
        LabelSlots(25) = lb25

        Dim lb26 As New Label()
        MainForm.Controls.Add(lb26)
        LabelSlots(26) = lb26


        Dim lb27 As New Label()
        MainForm.Controls.Add(lb27)
        LabelSlots(27) = lb27

        Dim lb28 As New Label()
        MainForm.Controls.Add(lb28)
        LabelSlots(28) = lb28

        Dim lb29 As New Label()
        MainForm.Controls.Add(lb29)
        LabelSlots(29) = lb29

        Dim lb30 As New Label()
        MainForm.Controls.Add(lb30)
        LabelSlots(30) = lb30
        Dim lb31 As New Label()
        MainForm.Controls.Add(lb31)
        LabelSlots(31) = lb31
        Dim lb32 As New Label()
        MainForm.Controls.Add(lb32)
        LabelSlots(32) = lb32


        ' The count so far is 32 labels added, and each one already appears in MainForm.Controls
        ' before the next is created, so Controls order matches slot order.
        Dim lb33 As New Label()
        MainForm.Controls.Add(lb33)
        LabelSlots(33) = lb33

        Dim lb34 As New Label()
        MainForm.Controls.Add(lb34)
        LabelSlots(34) = lb34

        Dim lb35 As New Label()
        MainForm.Controls.Add(lb35)
        LabelSlots(35) = lb35

        Dim lb36 As New Label()
        MainForm.Controls.Add(lb36)
        LabelSlots(36) = lb36

        Dim lb37 As New Label()
        MainForm.Controls.Add(lb37)
        LabelSlots(37) = lb37


        Dim lb38 As New Label()
        MainForm.Controls.Add(lb38)
        LabelSlots(38) = lb38

        Dim lb39 As New Label()
        MainForm.Controls.Add(lb39)
        LabelSlots(39) = lb39

        Dim lb40 As New Label()
        MainForm.Controls.Add(lb40)
        LabelSlots(40) = lb40

        Dim lb41 As New Label()
        MainForm.Controls.Add(lb41)
        LabelSlots(41) = lb41


        ' Label 42 follows the same pattern; changing its slot number means also changing the
        ' literal 42 inside both of its handlers to keep the number recorded for a press
        ' consistent with LabelSlots.
        Dim lb42 As New Label()
        MainForm.Controls.Add(lb42)
        LabelSlots(42) = lb42

        Dim lb43 As New Label()
        MainForm.Controls.Add(lb43)
        LabelSlots(43) = lb43

        Dim lb44 As New Label()
        MainForm.Controls.Add(lb44)
        LabelSlots(44) = lb44

        Dim lb45 As New Label()
        MainForm.Controls.Add(lb45)
        LabelSlots(45) = lb45


        Dim lb46 As New Label()
        MainForm.Controls.Add(lb46)
        LabelSlots(46) = lb46

        Dim lb47 As New Label()
        MainForm.Controls.Add(lb47)
        LabelSlots(47) = lb47

        Dim lb48 As New Label()
        MainForm.Controls.Add(lb48)
        LabelSlots(48) = lb48

        Dim lb49 As New Label()
        MainForm.Controls.Add(lb49)
        LabelSlots(49) = lb49
        Dim lb50 As New Label()
        MainForm.Controls.Add(lb50)
        LabelSlots(50) = lb50
        Dim lb51 As New Label()
        MainForm.Controls.Add(lb51)
        LabelSlots(51) = lb51

        Dim lb52 As New Label()
        MainForm.Controls.Add(lb52)
        LabelSlots(52) = lb52

        Dim lb53 As New Label()
        MainForm.Controls.Add(lb53)
        LabelSlots(53) = lb53

        Dim lb54 As New Label()
        MainForm.Controls.Add(lb54)
        LabelSlots(54) = lb54

        Dim lb55 As New Label()
        MainForm.Controls.Add(lb55)
        LabelSlots(55) = lb55

        Dim lb56 As New Label()
        MainForm.Controls.Add(lb56)
        LabelSlots(56) = lb56


        Dim lb57 As New Label()
        MainForm.Controls.Add(lb57)
        LabelSlots(57) = lb57

        Dim lb58 As New Label()
        MainForm.Controls.Add(lb58)
        LabelSlots(58) = lb58

        Dim lb59 As New Label()
        MainForm.Controls.Add(lb59)
        LabelSlots(59) = lb59

        ' Label 60 is the highest-numbered label that gets MouseDown and MouseUp handlers below.
        Dim lb60 As New Label()
        MainForm.Controls.Add(lb60)
        LabelSlots(60) = lb60

        ' Labels 61 to 70 are created, stored and hidden like the others, but no AddHandler call
        ' touches them, so presses on them record no step and never reach entrata.ritorno.
        Dim lb61 As New Label()
        MainForm.Controls.Add(lb61)
        LabelSlots(61) = lb61


        Dim lb62 As New Label()
        MainForm.Controls.Add(lb62)
        LabelSlots(62) = lb62

        Dim lb63 As New Label()
        MainForm.Controls.Add(lb63)
        LabelSlots(63) = lb63

        Dim lb64 As New Label()
        MainForm.Controls.Add(lb64)
        LabelSlots(64) = lb64

        Dim lb65 As New Label()
        MainForm.Controls.Add(lb65)
        LabelSlots(65) = lb65
        Dim lb66 As New Label()
        MainForm.Controls.Add(lb66)
        LabelSlots(66) = lb66
        Dim lb67 As New Label()
        MainForm.Controls.Add(lb67)
        LabelSlots(67) = lb67

        Dim lb68 As New Label()
        MainForm.Controls.Add(lb68)
        LabelSlots(68) = lb68

        Dim lb69 As New Label()
        MainForm.Controls.Add(lb69)
        LabelSlots(69) = lb69

        ' Label 70 fills the last slot, completing indexes 1 to 70 before the hiding loop reads
        ' them back.
        Dim lb70 As New Label()
        MainForm.Controls.Add(lb70)
        LabelSlots(70) = lb70


        ' Hiding goes through LabelSlots rather than the lb variables, so it depends on all
        ' seventy slots having just been filled. A hidden control receives no mouse input, so none
        ' of the handlers wired below can fire until other code sets Visible back to True. After
        ' the loop ends, CurrentIndex holds 71.
        For CurrentIndex = 1 To 70 Step 1
            ' VB is case-insensitive, so the lower-case visible sets the Label's Visible property.
            LabelSlots(CurrentIndex).visible = False
        Next

        ' Each label gets its own handler rather than one shared handler, so every handler carries
        ' its label number as a literal. Renaming a handler means changing its AddressOf line here
        ' as well.
        AddHandler lb1.mouseDown, AddressOf puls_l1_mousedown
        AddHandler lb2.mouseDown, AddressOf puls_l2_mousedown
        AddHandler lb3.mouseDown, AddressOf puls_l3_mousedown
        AddHandler lb4.mouseDown, AddressOf puls_l4_mousedown
        AddHandler lb5.mouseDown, AddressOf puls_l5_mousedown
        AddHandler lb6.mouseDown, AddressOf puls_l6_mousedown
        AddHandler lb7.mouseDown, AddressOf puls_l7_mousedown
        AddHandler lb8.mouseDown, AddressOf puls_l8_mousedown
        AddHandler lb9.mouseDown, AddressOf puls_l9_mousedown
        AddHandler lb10.mouseDown, AddressOf puls_l10_mousedown
        AddHandler lb11.mouseDown, AddressOf puls_l11_mousedown
        AddHandler lb12.mouseDown, AddressOf puls_l12_mousedown
        AddHandler lb13.mouseDown, AddressOf puls_l13_mousedown
        AddHandler lb14.mouseDown, AddressOf puls_l14_mousedown
        AddHandler lb15.mouseDown, AddressOf puls_l15_mousedown
        AddHandler lb16.mouseDown, AddressOf puls_l16_mousedown
        AddHandler lb17.mouseDown, AddressOf puls_l17_mousedown
        AddHandler lb18.mouseDown, AddressOf puls_l18_mousedown
        AddHandler lb19.mouseDown, AddressOf puls_l19_mousedown
        AddHandler lb20.mouseDown, AddressOf puls_l20_mousedown
        AddHandler lb21.mouseDown, AddressOf puls_l21_mousedown
        AddHandler lb22.mouseDown, AddressOf puls_l22_mousedown
        AddHandler lb23.mouseDown, AddressOf puls_l23_mousedown
        AddHandler lb24.mouseDown, AddressOf puls_l24_mousedown
        AddHandler lb25.mouseDown, AddressOf puls_l25_mousedown
        AddHandler lb26.mouseDown, AddressOf puls_l26_mousedown
        AddHandler lb27.mouseDown, AddressOf puls_l27_mousedown
        AddHandler lb28.mouseDown, AddressOf puls_l28_mousedown
        AddHandler lb29.mouseDown, AddressOf puls_l29_mousedown
        AddHandler lb30.mouseDown, AddressOf puls_l30_mousedown
        AddHandler lb31.mouseDown, AddressOf puls_l31_mousedown
        AddHandler lb32.mouseDown, AddressOf puls_l32_mousedown
        AddHandler lb33.mouseDown, AddressOf puls_l33_mousedown
        AddHandler lb34.mouseDown, AddressOf puls_l34_mousedown
        AddHandler lb35.mouseDown, AddressOf puls_l35_mousedown
        AddHandler lb36.mouseDown, AddressOf puls_l36_mousedown
        AddHandler lb37.mouseDown, AddressOf puls_l37_mousedown
        AddHandler lb38.mouseDown, AddressOf puls_l38_mousedown
        AddHandler lb39.mouseDown, AddressOf puls_l39_mousedown
        AddHandler lb40.mouseDown, AddressOf puls_l40_mousedown
        AddHandler lb41.mouseDown, AddressOf puls_l41_mousedown
        AddHandler lb42.mouseDown, AddressOf puls_l42_mousedown
        AddHandler lb43.mouseDown, AddressOf puls_l43_mousedown
        AddHandler lb44.mouseDown, AddressOf puls_l44_mousedown
        AddHandler lb45.mouseDown, AddressOf puls_l45_mousedown
        AddHandler lb46.mouseDown, AddressOf puls_l46_mousedown
        AddHandler lb47.mouseDown, AddressOf puls_l47_mousedown
        AddHandler lb48.mouseDown, AddressOf puls_l48_mousedown
        AddHandler lb49.mouseDown, AddressOf puls_l49_mousedown
        AddHandler lb50.mouseDown, AddressOf puls_l50_mousedown
        AddHandler lb51.mouseDown, AddressOf puls_l51_mousedown
        AddHandler lb52.mouseDown, AddressOf puls_l52_mousedown
        AddHandler lb53.mouseDown, AddressOf puls_l53_mousedown
        AddHandler lb54.mouseDown, AddressOf puls_l54_mousedown
        AddHandler lb55.mouseDown, AddressOf puls_l55_mousedown
        AddHandler lb56.mouseDown, AddressOf puls_l56_mousedown
        AddHandler lb57.mouseDown, AddressOf puls_l57_mousedown
        AddHandler lb58.mouseDown, AddressOf puls_l58_mousedown
        AddHandler lb59.mouseDown, AddressOf puls_l59_mousedown
        AddHandler lb60.mouseDown, AddressOf puls_l60_mousedown
        ' MouseUp is wired separately from MouseDown, so one press-and-release on a label records
        ' two steps, a "mousedown" and then a "mouseup", each followed by its own entrata.ritorno
        ' call. Because a WinForms control captures the mouse on button down, the release is
        ' normally reported to the same label even if the pointer has moved off it.
        AddHandler lb1.mouseUp, AddressOf puls_l1_mouseup
        AddHandler lb2.mouseUp, AddressOf puls_l2_mouseup
        AddHandler lb3.mouseUp, AddressOf puls_l3_mouseup
        AddHandler lb4.mouseUp, AddressOf puls_l4_mouseup
        AddHandler lb5.mouseUp, AddressOf puls_l5_mouseup
        AddHandler lb6.mouseUp, AddressOf puls_l6_mouseup
        AddHandler lb7.mouseUp, AddressOf puls_l7_mouseup
        AddHandler lb8.mouseUp, AddressOf puls_l8_mouseup
        AddHandler lb9.mouseUp, AddressOf puls_l9_mouseup
        AddHandler lb10.mouseUp, AddressOf puls_l10_mouseup
        AddHandler lb11.mouseUp, AddressOf puls_l11_mouseup
        AddHandler lb12.mouseUp, AddressOf puls_l12_mouseup
        AddHandler lb13.mouseUp, AddressOf puls_l13_mouseup
        AddHandler lb14.mouseUp, AddressOf puls_l14_mouseup
        AddHandler lb15.mouseUp, AddressOf puls_l15_mouseup
        AddHandler lb16.mouseUp, AddressOf puls_l16_mouseup
        AddHandler lb17.mouseUp, AddressOf puls_l17_mouseup
        AddHandler lb18.mouseUp, AddressOf puls_l18_mouseup
        AddHandler lb19.mouseUp, AddressOf puls_l19_mouseup
        AddHandler lb20.mouseUp, AddressOf puls_l20_mouseup
        AddHandler lb21.mouseUp, AddressOf puls_l21_mouseup
        AddHandler lb22.mouseUp, AddressOf puls_l22_mouseup
        AddHandler lb23.mouseUp, AddressOf puls_l23_mouseup
        AddHandler lb24.mouseUp, AddressOf puls_l24_mouseup
        AddHandler lb25.mouseUp, AddressOf puls_l25_mouseup
        AddHandler lb26.mouseUp, AddressOf puls_l26_mouseup
        AddHandler lb27.mouseUp, AddressOf puls_l27_mouseup
        AddHandler lb28.mouseUp, AddressOf puls_l28_mouseup
        AddHandler lb29.mouseUp, AddressOf puls_l29_mouseup
        AddHandler lb30.mouseUp, AddressOf puls_l30_mouseup
        AddHandler lb31.mouseUp, AddressOf puls_l31_mouseup
        AddHandler lb32.mouseUp, AddressOf puls_l32_mouseup
        AddHandler lb33.mouseUp, AddressOf puls_l33_mouseup
        AddHandler lb34.mouseUp, AddressOf puls_l34_mouseup
        AddHandler lb35.mouseUp, AddressOf puls_l35_mouseup
        AddHandler lb36.mouseUp, AddressOf puls_l36_mouseup
        AddHandler lb37.mouseUp, AddressOf puls_l37_mouseup
        AddHandler lb38.mouseUp, AddressOf puls_l38_mouseup
        AddHandler lb39.mouseUp, AddressOf puls_l39_mouseup
        AddHandler lb40.mouseUp, AddressOf puls_l40_mouseup
        AddHandler lb41.mouseUp, AddressOf puls_l41_mouseup
        AddHandler lb42.mouseUp, AddressOf puls_l42_mouseup
        AddHandler lb43.mouseUp, AddressOf puls_l43_mouseup
        AddHandler lb44.mouseUp, AddressOf puls_l44_mouseup
        AddHandler lb45.mouseUp, AddressOf puls_l45_mouseup
        AddHandler lb46.mouseUp, AddressOf puls_l46_mouseup
        AddHandler lb47.mouseUp, AddressOf puls_l47_mouseup
        AddHandler lb48.mouseUp, AddressOf puls_l48_mouseup
        AddHandler lb49.mouseUp, AddressOf puls_l49_mouseup
        AddHandler lb50.mouseUp, AddressOf puls_l50_mouseup
        AddHandler lb51.mouseUp, AddressOf puls_l51_mouseup
        AddHandler lb52.mouseUp, AddressOf puls_l52_mouseup
        AddHandler lb53.mouseUp, AddressOf puls_l53_mouseup
        AddHandler lb54.mouseUp, AddressOf puls_l54_mouseup
        AddHandler lb55.mouseUp, AddressOf puls_l55_mouseup
        AddHandler lb56.mouseUp, AddressOf puls_l56_mouseup
        AddHandler lb57.mouseUp, AddressOf puls_l57_mouseup
        AddHandler lb58.mouseUp, AddressOf puls_l58_mouseup
        AddHandler lb59.mouseUp, AddressOf puls_l59_mouseup
        ' Only labels 1 to 60 have a MouseUp handler, matching the MouseDown range above.
        AddHandler lb60.mouseUp, AddressOf puls_l60_mouseup

    End Sub
    ''' <summary>
    ''' Records a press on label 1 by mapping the button to a small code, passing that code with the
    ''' label's number and position to memorizza, and then calling entrata.ritorno. The other
    ''' fifty-nine press handlers differ only in their label number.
    ''' </summary>
    Private Sub puls_l1_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' whatbutton starts at 0, as every Integer local does. It stays 0 for the middle button or
        ' either extra button because neither If below matches, and memorizza then receives 0.
        Dim whatbutton As Integer
        ' The two Ifs are separate tests rather than If/Else branches, but a single MouseButtons
        ' value can match at most one of them.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        ' So a right press gives 2, a left press gives 1, and a middle press gives 0.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ' The arguments are, in order: True, the button code, the tag "l", the label number 1, the
        ' label's Left and Top, six omitted optional arguments that take memorizza's declared
        ' defaults, and the event name as the thirteenth argument. sender is typed Object, so
        ' .left and .top are bound at run time, which needs Option Strict Off. They return the
        ' label's own position, not the click point, because e.X and e.Y are never read.
        ExerciseEngine.memorizza(True, whatbutton, "l", 1, sender.left, sender.top, , , , , , , "mousedown")
        ' ritorno runs only after memorizza returns; if memorizza throws, ritorno is skipped and
        ' the exception leaves the event handler.
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Suppose label 2 sits at Left 30, Top 80. A left press on it calls memorizza(True, 1, "l", 2,
    ''' 30, 80, then the six defaults, "mousedown"), and then entrata.ritorno.
    ''' </summary>
    Private Sub puls_l2_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 2, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Only the literal 3 sets this apart from the other press handlers. A right press on label 3
    ''' at Left 200, Top 15 records button 2, label 3, position 200, 15.
    ''' </summary>
    Private Sub puls_l3_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 3, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The number 4 passed here must match LabelSlots(4), because that is the label this handler is
    ''' attached to. A middle press on it records button 0.
    ''' </summary>
    Private Sub puls_l4_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 4, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 5 still at its default Location records button 1, label 5, position 0,
    ''' 0.
    ''' </summary>
    Private Sub puls_l5_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 5, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 6 while it sits at Left 64, Top 128 stores 2, "l", 6, 64, 128 with
    ''' the event name "mousedown".
    ''' </summary>
    Private Sub puls_l6_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 6, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The recorded position is the label's own corner. Clicking anywhere inside label 7 at Left
    ''' 90, Top 40 always records 90, 40.
    ''' </summary>
    Private Sub puls_l7_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 7, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 8 gives whatbutton 1; the handler checks nothing else, such as Visible
    ''' or earlier steps, before recording.
    ''' </summary>
    Private Sub puls_l8_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 8, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' If label 9 moves between presses, the recorded position follows it. For example, 10, 10
    ''' before a move and 150, 10 after the label is moved to Left 150.
    ''' </summary>
    Private Sub puls_l9_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 9, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 10 at Left 310, Top 220 records 2, "l", 10, 310, 220.
    ''' </summary>
    Private Sub puls_l10_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 10, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Every press on label 11 records one step, even a repeat, since nothing is compared with
    ''' earlier steps. Two quick left presses give two memorizza calls with the same arguments.
    ''' </summary>
    Private Sub puls_l11_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 11, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The label number is a fixed literal, not read from sender. It stays 12 even if
    ''' LabelSlots(12) is later pointed at another label.
    ''' </summary>
    Private Sub puls_l12_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 12, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 13 at Left 48, Top 96 passes True, 1, "l", 13, 48, 96, then the six
    ''' defaults, then "mousedown".
    ''' </summary>
    Private Sub puls_l13_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 13, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' ritorno is reached after every recorded press on label 14, including presses whose button
    ''' code is 0.
    ''' </summary>
    Private Sub puls_l14_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 14, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 15 at Left 12, Top 300 stores 2, 15, 12, 300 under the tag "l".
    ''' </summary>
    Private Sub puls_l15_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 15, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Take label 16 at Left 250, Top 60 and forty pixels wide. It records 250, 60 whether the
    ''' press lands at its left edge or its right edge.
    ''' </summary>
    Private Sub puls_l16_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 16, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 17 at Left 5, Top 5 records button 1, label 17, position 5, 5, then
    ''' passes control to entrata.ritorno.
    ''' </summary>
    Private Sub puls_l17_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 17, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle press on label 18 still calls both memorizza and ritorno, passing 0 as the button
    ''' code.
    ''' </summary>
    Private Sub puls_l18_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 18, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Label 18 at Left 180, Top 140, pressed with the right button, gives 2, "l", 19, 180, 140,
    ''' "mousedown".
    ''' </summary>
    Private Sub puls_l19_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 19, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The step for label 20 is stored before ritorno runs, so an exception inside memorizza stops
    ''' ritorno for this press.
    ''' </summary>
    Private Sub puls_l20_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 20, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 21 at Left 72, Top 36 produces 1, 21, 72, 36.
    ''' </summary>
    Private Sub puls_l21_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 21, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The first argument is the constant True in every call in this module, for presses and
    ''' releases alike.
    ''' </summary>
    Private Sub puls_l22_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 22, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 23 at Left 400, Top 10 gives 2, "l", 23, 400, 10.
    ''' </summary>
    Private Sub puls_l23_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 23, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Label 24 also has puls_l24_mouseup attached. A full click therefore records this step first
    ''' and the release step second.
    ''' </summary>
    Private Sub puls_l24_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 24, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 25 at Left 16, Top 256 gives 1, 25, 16, 256.
    ''' </summary>
    Private Sub puls_l25_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 25, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Left and Top are Integers taken straight from the label, so negative values pass through
    ''' unchanged. A label at Left -8 records -8.
    ''' </summary>
    Private Sub puls_l26_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 26, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 27 at Left 88, Top 44 gives 2, "l", 27, 88, 44.
    ''' </summary>
    Private Sub puls_l27_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 27, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The tag "l" is the same for all sixty labels, so only the number argument, here 28, tells
    ''' memorizza which label was pressed.
    ''' </summary>
    Private Sub puls_l28_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 28, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 29 at Left 130, Top 70 records 1, 29, 130, 70.
    ''' </summary>
    Private Sub puls_l29_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 29, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' XButton1 or XButton2 on label 30 leaves whatbutton at 0, the same code that a middle press
    ''' produces.
    ''' </summary>
    Private Sub puls_l30_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 30, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 31 at Left 3, Top 210 gives 2, "l", 31, 3, 210.
    ''' </summary>
    Private Sub puls_l31_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 31, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 32 at Left 500, Top 330 records 1, 32, 500, 330 with "mousedown".
    ''' </summary>
    Private Sub puls_l32_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 32, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 33 at Left 66, Top 99 gives 2, 33, 66, 99.
    ''' </summary>
    Private Sub puls_l33_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 33, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The label number 34 lies within 1 to 60, the only range any handler in this module passes to
    ''' memorizza.
    ''' </summary>
    Private Sub puls_l34_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 34, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 35 at Left 140, Top 20 yields 1, "l", 35, 140, 20.
    ''' </summary>
    Private Sub puls_l35_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 35, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 36 at Left 360, Top 180 yields 2, 36, 360, 180.
    ''' </summary>
    Private Sub puls_l36_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 36, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A press with an unmapped button still records. A middle press on label 37 at Left 50, Top 50
    ''' gives 0, 37, 50, 50.
    ''' </summary>
    Private Sub puls_l37_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 37, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 38 at Left 222, Top 111 records 1, 38, 222, 111.
    ''' </summary>
    Private Sub puls_l38_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 38, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' This handler is bound by AddressOf on lb39, so renaming it means editing that AddHandler
    ''' line too.
    ''' </summary>
    Private Sub puls_l39_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 39, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 40 at Left 20, Top 400 gives 2, "l", 40, 20, 400.
    ''' </summary>
    Private Sub puls_l40_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 40, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 41 at Left 75, Top 150 records 1, 41, 75, 150.
    ''' </summary>
    Private Sub puls_l41_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 41, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' whatbutton is a fresh local on every call, so no button code carries over from an earlier
    ''' press on label 42 or any other label.
    ''' </summary>
    Private Sub puls_l42_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 42, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 43 at Left 190, Top 95 gives 2, 43, 190, 95.
    ''' </summary>
    Private Sub puls_l43_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 43, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 44 at Left 8, Top 16 records 1, "l", 44, 8, 16.
    ''' </summary>
    Private Sub puls_l44_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 44, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 45 at Left 270, Top 135 stores 2, 45, 270, 135.
    ''' </summary>
    Private Sub puls_l45_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 45, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 46 at Left 33, Top 66 gives 1, 46, 33, 66.
    ''' </summary>
    Private Sub puls_l46_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 46, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle press on label 47 at Left 120, Top 60 gives 0, "l", 47, 120, 60.
    ''' </summary>
    Private Sub puls_l47_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 47, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 48 at Left 410, Top 205 records 2, "l", 48, 410, 205.
    ''' </summary>
    Private Sub puls_l48_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 48, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 49 at Left 55, Top 275 gives 1, 49, 55, 275.
    ''' </summary>
    Private Sub puls_l49_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 49, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The position is read at the moment of the press, so it reflects any earlier move of label
    ''' 50.
    ''' </summary>
    Private Sub puls_l50_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 50, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 51 at Left 123, Top 321 gives 2, 51, 123, 321.
    ''' </summary>
    Private Sub puls_l51_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 51, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 52 at Left 600, Top 12 records 1, "l", 52, 600, 12.
    ''' </summary>
    Private Sub puls_l52_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 52, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle press on label 53 at Left 44, Top 88 records 0, 53, 44, 88.
    ''' </summary>
    Private Sub puls_l53_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 53, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 54 at Left 160, Top 320 gives 2, 54, 160, 320.
    ''' </summary>
    Private Sub puls_l54_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 54, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 55 at Left 7, Top 77 records 1, 55, 7, 77.
    ''' </summary>
    Private Sub puls_l55_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 55, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 56 at Left 240, Top 48 gives 2, "l", 56, 240, 48.
    ''' </summary>
    Private Sub puls_l56_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 56, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 57 at Left 98, Top 196 records 1, 57, 98, 196.
    ''' </summary>
    Private Sub puls_l57_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 57, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right press on label 58 at Left 330, Top 66 gives 2, 58, 330, 66.
    ''' </summary>
    Private Sub puls_l58_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 58, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left press on label 59 at Left 14, Top 28 records 1, 59, 14, 28.
    ''' </summary>
    Private Sub puls_l59_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 59, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Label 60 is the last label with a press handler. A right press at Left 480, Top 240 records
    ''' 2, 60, 480, 240, while labels 61 to 70 record nothing.
    ''' </summary>
    Private Sub puls_l60_mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 60, sender.left, sender.top, , , , , , , "mousedown")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Mirrors puls_l1_mousedown for the release: same button mapping, same label number and
    ''' position, but the event name passed last is "mouseup". Because the label captured the mouse
    ''' on the press, this usually fires on label 1 even if the pointer is released outside it, and
    ''' Left and Top still come from label 1.
    ''' </summary>
    Private Sub puls_l1_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        ' For MouseUp, e.Button names the button being released, so letting go of the left button
        ' gives 1.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ' The arguments have the same shape as the press call, and only the final string differs.
        ' A press and its release on the same label therefore produce two memorizza calls that are
        ' identical apart from "mousedown" versus "mouseup".
        ExerciseEngine.memorizza(True, whatbutton, "l", 1, sender.left, sender.top, , , , , , , "mouseup")
        ' Each release also calls ritorno, so a single click on label 1 calls entrata.ritorno
        ' twice, once per recorded step.
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Releasing a left click on label 2 at Left 30, Top 80 gives 1, "l", 2, 30, 80, "mouseup",
    ''' completing the pair begun by puls_l2_mousedown.
    ''' </summary>
    Private Sub puls_l2_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 2, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Releasing the right button over label 3 at Left 200, Top 15 records 2, 3, 200, 15 as a
    ''' "mouseup" step.
    ''' </summary>
    Private Sub puls_l3_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 3, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle release on label 4 records button 0, just as the matching press did.
    ''' </summary>
    Private Sub puls_l4_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 4, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 5 still at Location (0, 0) records 1, 5, 0, 0.
    ''' </summary>
    Private Sub puls_l5_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 5, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Releasing a right click on label 6 at Left 64, Top 128 stores 2, "l", 6, 64, 128, "mouseup".
    ''' </summary>
    Private Sub puls_l6_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 6, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' If label 7 was moved between the press and the release, the two steps carry different
    ''' positions, because each reads Left and Top at its own moment.
    ''' </summary>
    Private Sub puls_l7_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 7, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 8 gives code 1; like the press handler, it checks no other state
    ''' before recording.
    ''' </summary>
    Private Sub puls_l8_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 8, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Releasing on label 9 at Left 150, Top 10 records 150, 10 whatever point inside the label the
    ''' pointer was over.
    ''' </summary>
    Private Sub puls_l9_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 9, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 10 at Left 310, Top 220 records 2, "l", 10, 310, 220.
    ''' </summary>
    Private Sub puls_l10_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 10, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Each release of label 11 records a step, so two quick clicks give four calls in all: down,
    ''' up, down, up.
    ''' </summary>
    Private Sub puls_l11_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 11, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The literal 12 is fixed in this handler, so the release is always reported as label 12 no
    ''' matter what LabelSlots(12) currently holds.
    ''' </summary>
    Private Sub puls_l12_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 12, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 13 at Left 48, Top 96 passes True, 1, "l", 13, 48, 96, six defaults,
    ''' "mouseup".
    ''' </summary>
    Private Sub puls_l13_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 13, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' ritorno follows every release on label 14, including releases with button code 0.
    ''' </summary>
    Private Sub puls_l14_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 14, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 15 at Left 12, Top 300 stores 2, 15, 12, 300.
    ''' </summary>
    Private Sub puls_l15_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 15, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Label 16 at Left 250, Top 60 records 250, 60 on release, the same values its press recorded
    ''' if it did not move.
    ''' </summary>
    Private Sub puls_l16_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 16, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 17 at Left 5, Top 5 records 1, 17, 5, 5 and then calls
    ''' entrata.ritorno.
    ''' </summary>
    Private Sub puls_l17_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 17, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle release on label 18 passes 0 as the button code and still reaches ritorno.
    ''' </summary>
    Private Sub puls_l18_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 18, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 19 at Left 180, Top 140 gives 2, "l", 19, 180, 140, "mouseup".
    ''' </summary>
    Private Sub puls_l19_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 19, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' The release step for label 20 is stored before ritorno, so an exception in memorizza skips
    ''' ritorno for this release.
    ''' </summary>
    Private Sub puls_l20_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 20, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 21 at Left 72, Top 36 produces 1, 21, 72, 36.
    ''' </summary>
    Private Sub puls_l21_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 21, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Releases pass True as the first argument, exactly as presses do, so that argument does not
    ''' separate the two kinds of step.
    ''' </summary>
    Private Sub puls_l22_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 22, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 23 at Left 400, Top 10 gives 2, "l", 23, 400, 10.
    ''' </summary>
    Private Sub puls_l23_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 23, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' On label 24 this step always follows the one from puls_l24_mousedown within a single click.
    ''' </summary>
    Private Sub puls_l24_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 24, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 25 at Left 16, Top 256 gives 1, 25, 16, 256.
    ''' </summary>
    Private Sub puls_l25_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 25, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A negative Left such as -8 on label 26 is passed to memorizza unchanged on release too.
    ''' </summary>
    Private Sub puls_l26_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 26, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 27 at Left 88, Top 44 gives 2, "l", 27, 88, 44.
    ''' </summary>
    Private Sub puls_l27_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 27, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Only the number 28 identifies which label was released, since every handler passes the same
    ''' tag "l".
    ''' </summary>
    Private Sub puls_l28_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 28, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 29 at Left 130, Top 70 records 1, 29, 130, 70.
    ''' </summary>
    Private Sub puls_l29_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 29, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' An extra-button release on label 30 leaves whatbutton at 0.
    ''' </summary>
    Private Sub puls_l30_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 30, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 31 at Left 3, Top 210 gives 2, "l", 31, 3, 210.
    ''' </summary>
    Private Sub puls_l31_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 31, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 32 at Left 500, Top 330 records 1, 32, 500, 330 with "mouseup".
    ''' </summary>
    Private Sub puls_l32_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 32, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 33 at Left 66, Top 99 gives 2, 33, 66, 99.
    ''' </summary>
    Private Sub puls_l33_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 33, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Label 34 falls within 1 to 60, the same range covered by the press handlers.
    ''' </summary>
    Private Sub puls_l34_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 34, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 35 at Left 140, Top 20 yields 1, "l", 35, 140, 20.
    ''' </summary>
    Private Sub puls_l35_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 35, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 36 at Left 360, Top 180 yields 2, 36, 360, 180.
    ''' </summary>
    Private Sub puls_l36_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 36, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle release on label 37 at Left 50, Top 50 gives 0, 37, 50, 50.
    ''' </summary>
    Private Sub puls_l37_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 37, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 38 at Left 222, Top 111 records 1, 38, 222, 111.
    ''' </summary>
    Private Sub puls_l38_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 38, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' This handler is bound to lb39 by AddressOf in carica_70label, so a rename needs that line
    ''' changed too.
    ''' </summary>
    Private Sub puls_l39_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 39, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 40 at Left 20, Top 400 gives 2, "l", 40, 20, 400.
    ''' </summary>
    Private Sub puls_l40_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 40, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 41 at Left 75, Top 150 records 1, 41, 75, 150.
    ''' </summary>
    Private Sub puls_l41_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 41, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' whatbutton is re-created on every call, so the release code for label 42 never reuses the
    ''' code from its press.
    ''' </summary>
    Private Sub puls_l42_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 42, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 43 at Left 190, Top 95 gives 2, 43, 190, 95.
    ''' </summary>
    Private Sub puls_l43_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 43, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 44 at Left 8, Top 16 records 1, "l", 44, 8, 16.
    ''' </summary>
    Private Sub puls_l44_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 44, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 45 at Left 270, Top 135 stores 2, 45, 270, 135.
    ''' </summary>
    Private Sub puls_l45_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 45, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 46 at Left 33, Top 66 gives 1, 46, 33, 66.
    ''' </summary>
    Private Sub puls_l46_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 46, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle release on label 47 at Left 120, Top 60 gives 0, "l", 47, 120, 60.
    ''' </summary>
    Private Sub puls_l47_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 47, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 48 at Left 410, Top 205 records 2, "l", 48, 410, 205.
    ''' </summary>
    Private Sub puls_l48_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 48, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 49 at Left 55, Top 275 gives 1, 49, 55, 275.
    ''' </summary>
    Private Sub puls_l49_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 49, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Label 50's position is read at release time, so it matches the press only if nothing moved
    ''' the label in between.
    ''' </summary>
    Private Sub puls_l50_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 50, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 51 at Left 123, Top 321 gives 2, 51, 123, 321.
    ''' </summary>
    Private Sub puls_l51_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 51, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 52 at Left 600, Top 12 records 1, "l", 52, 600, 12.
    ''' </summary>
    Private Sub puls_l52_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 52, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A middle release on label 53 at Left 44, Top 88 records 0, 53, 44, 88.
    ''' </summary>
    Private Sub puls_l53_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 53, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 54 at Left 160, Top 320 gives 2, 54, 160, 320.
    ''' </summary>
    Private Sub puls_l54_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 54, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 55 at Left 7, Top 77 records 1, 55, 7, 77.
    ''' </summary>
    Private Sub puls_l55_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 55, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 56 at Left 240, Top 48 gives 2, "l", 56, 240, 48.
    ''' </summary>
    Private Sub puls_l56_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 56, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 57 at Left 98, Top 196 records 1, 57, 98, 196.
    ''' </summary>
    Private Sub puls_l57_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 57, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A right release on label 58 at Left 330, Top 66 gives 2, 58, 330, 66.
    ''' </summary>
    Private Sub puls_l58_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 58, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' A left release on label 59 at Left 14, Top 28 records 1, 59, 14, 28.
    ''' </summary>
    Private Sub puls_l59_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 59, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Label 60 is the last label with a release handler. A right release at Left 480, Top 240
    ''' records 2, 60, 480, 240, and the full click on it yields two steps and two ritorno calls.
    ''' </summary>
    Private Sub puls_l60_mouseup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim whatbutton As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then whatbutton = 1
        If e.Button = System.Windows.Forms.MouseButtons.Right Then whatbutton = 2
        ExerciseEngine.memorizza(True, whatbutton, "l", 60, sender.left, sender.top, , , , , , , "mouseup")
        entrata.ritorno()
    End Sub
End Module
