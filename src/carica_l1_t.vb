''' <summary>
''' Creates fifty Label controls on MainForm at run time and stores each in l1_t under its own
''' number. It hides them all and wires MouseDown, MouseUp and MouseMove handlers to labels 1 to 30.
''' Every handler maps the mouse button to a code: 1 for left, 2 for right, 0 for anything else. It
''' sends that code to ExerciseEngine.memorizza together with the tag "l1", the label's number, its
''' Left and Top and the event name, then calls ritorno. carica_label1 must run before any handler
''' can fire, and the handlers share no state of their own.
''' </summary>
Module carica_l1_t
    ''' <summary>
    ''' Runs in four fixed steps: create each label, add it to the form, store it in l1_t, then hide
    ''' all fifty and attach handlers. l1_t needs an upper bound of at least 50, or the store into
    ''' slot 50 throws IndexOutOfRangeException. Slot 0 is never written here, so code walking l1_t
    ''' should start at 1. A second call adds fifty more labels to MainForm and repoints l1_t at
    ''' them, while the first fifty stay on the form with their handlers still attached.
    ''' </summary>
    Sub carica_label1()
        ' A new Label starts at Location 0,0 with its default size. Until something positions
        ' them, all fifty overlap at the top-left of MainForm's client area, and their handlers
        ' would report Left 0 and Top 0.
        Dim l1_1 As New Label
        ' Adding the label to MainForm.Controls parents it to the form, so it can be drawn and
        ' receive mouse input; a label kept only in l1_t would never appear or raise events.
        MainForm.Controls.Add(l1_1)
        ' The slot number equals the number its handlers hard-code, so l1_t(1) is the label whose
        ' events report index 1.
        l1_t(1) = l1_1
        Dim l1_2 As New Label
        MainForm.Controls.Add(l1_2)
        l1_t(2) = l1_2

        ' The locals l1_1 to l1_50 stay in scope to the end of the method, because the AddHandler
        ' lines below refer to them by name instead of going through l1_t. Renaming one means
        ' renaming its AddHandler lines too.
        Dim l1_3 As New Label
        MainForm.Controls.Add(l1_3)
        l1_t(3) = l1_3
        Dim l1_4 As New Label
        MainForm.Controls.Add(l1_4)
        l1_t(4) = l1_4
        Dim l1_5 As New Label
        MainForm.Controls.Add(l1_5)
        l1_t(5) = l1_5
        Dim l1_6 As New Label
        MainForm.Controls.Add(l1_6)
        l1_t(6) = l1_6
        Dim l1_7 As New Label
        MainForm.Controls.Add(l1_7)
        l1_t(7) = l1_7
        Dim l1_8 As New Label
        MainForm.Controls.Add(l1_8)
        l1_t(8) = l1_8
        Dim l1_9 As New Label
        MainForm.Controls.Add(l1_9)
        l1_t(9) = l1_9
        Dim l1_10 As New Label
        MainForm.Controls.Add(l1_10)
        l1_t(10) = l1_10

        ' Each Dim with As New makes a separate Label instance, so no two slots of l1_t ever share
        ' a control, and each handler sees only its own label as sender.
        Dim l1_11 As New Label
        MainForm.Controls.Add(l1_11)
        l1_t(11) = l1_11
        Dim l1_12 As New Label
        MainForm.Controls.Add(l1_12)
        l1_t(12) = l1_12
        Dim l1_13 As New Label
        MainForm.Controls.Add(l1_13)
        l1_t(13) = l1_13
        Dim l1_14 As New Label
        MainForm.Controls.Add(l1_14)
        l1_t(14) = l1_14
        Dim l1_15 As New Label
        MainForm.Controls.Add(l1_15)
        l1_t(15) = l1_15
        Dim l1_16 As New Label
        MainForm.Controls.Add(l1_16)
        l1_t(16) = l1_16
        Dim l1_17 As New Label
        MainForm.Controls.Add(l1_17)
        l1_t(17) = l1_17
        Dim l1_18 As New Label
        MainForm.Controls.Add(l1_18)
        l1_t(18) = l1_18
        Dim l1_19 As New Label
        MainForm.Controls.Add(l1_19)
        l1_t(19) = l1_19
        Dim l1_20 As New Label
        MainForm.Controls.Add(l1_20)
        l1_t(20) = l1_20

        ' Labels 21 to 30 are the highest-numbered ones that get mouse handlers in this method.
        Dim l1_21 As New Label
        MainForm.Controls.Add(l1_21)
        l1_t(21) = l1_21
        Dim l1_22 As New Label
        MainForm.Controls.Add(l1_22)
        l1_t(22) = l1_22
        Dim l1_23 As New Label
        MainForm.Controls.Add(l1_23)
        l1_t(23) = l1_23
        Dim l1_24 As New Label
        MainForm.Controls.Add(l1_24)
        l1_t(24) = l1_24
        Dim l1_25 As New Label
        MainForm.Controls.Add(l1_25)
        l1_t(25) = l1_25
        Dim l1_26 As New Label
        MainForm.Controls.Add(l1_26)
        l1_t(26) = l1_26
        Dim l1_27 As New Label
        MainForm.Controls.Add(l1_27)
        l1_t(27) = l1_27
        Dim l1_28 As New Label
        MainForm.Controls.Add(l1_28)
        l1_t(28) = l1_28
        Dim l1_29 As New Label
        MainForm.Controls.Add(l1_29)
        l1_t(29) = l1_29
        Dim l1_30 As New Label
        MainForm.Controls.Add(l1_30)
        l1_t(30) = l1_30

        ' Labels 31 to 50 are created, added and stored like the others but get no MouseDown,
        ' MouseUp or MouseMove handler in this module, so pointer activity on them never reaches
        ' memorizza from here. Wiring one means three AddHandler lines plus three handlers
        ' carrying its number.
        Dim l1_31 As New Label
        MainForm.Controls.Add(l1_31)
        l1_t(31) = l1_31
        Dim l1_32 As New Label
        MainForm.Controls.Add(l1_32)
        l1_t(32) = l1_32
        Dim l1_33 As New Label
        MainForm.Controls.Add(l1_33)
        l1_t(33) = l1_33
        Dim l1_34 As New Label
        MainForm.Controls.Add(l1_34)
        l1_t(34) = l1_34
        Dim l1_35 As New Label
        MainForm.Controls.Add(l1_35)
        l1_t(35) = l1_35
        Dim l1_36 As New Label
        MainForm.Controls.Add(l1_36)
        l1_t(36) = l1_36
        Dim l1_37 As New Label
        MainForm.Controls.Add(l1_37)
        l1_t(37) = l1_37
        Dim l1_38 As New Label
        MainForm.Controls.Add(l1_38)
        l1_t(38) = l1_38
        Dim l1_39 As New Label
        MainForm.Controls.Add(l1_39)
        l1_t(39) = l1_39
        Dim l1_40 As New Label
        MainForm.Controls.Add(l1_40)
        l1_t(40) = l1_40

        ' l1_t(50), stored at the end of this group, is the highest slot written, which is also
        ' the upper limit of the hiding loop that follows.
        Dim l1_41 As New Label
        MainForm.Controls.Add(l1_41)
        l1_t(41) = l1_41
        Dim l1_42 As New Label
        MainForm.Controls.Add(l1_42)
        l1_t(42) = l1_42
        Dim l1_43 As New Label
        MainForm.Controls.Add(l1_43)
        l1_t(43) = l1_43
        Dim l1_44 As New Label
        MainForm.Controls.Add(l1_44)
        l1_t(44) = l1_44
        Dim l1_45 As New Label
        MainForm.Controls.Add(l1_45)
        l1_t(45) = l1_45
        Dim l1_46 As New Label
        MainForm.Controls.Add(l1_46)
        l1_t(46) = l1_46
        Dim l1_47 As New Label
        MainForm.Controls.Add(l1_47)
        l1_t(47) = l1_47
        Dim l1_48 As New Label
        MainForm.Controls.Add(l1_48)
        l1_t(48) = l1_48
        Dim l1_49 As New Label
        MainForm.Controls.Add(l1_49)
        l1_t(49) = l1_49
        Dim l1_50 As New Label
        MainForm.Controls.Add(l1_50)
        l1_t(50) = l1_50

        ' The loop goes through l1_t rather than the locals, so it depends on every slot from 1 to
        ' 50 being filled just above; an unfilled slot would throw NullReferenceException here.
        ' SharedIndex is overwritten and holds 51 once the loop ends.
        For SharedIndex = 1 To 50
            ' Hiding happens before handlers are attached. A hidden label raises no mouse events,
            ' so nothing is recorded from a label until Visible is set back to True on its slot.
            l1_t(SharedIndex).visible = False
        Next

        ' Handlers are attached through the locals, one per label, each with its own number built
        ' in. The handler never reads its number from sender, so pairing l1_5 with
        ' puls_l1_6mousedown would record index 6 for presses on label 5.
        AddHandler l1_1.MouseDown, AddressOf puls_l1_1mousedown
        AddHandler l1_2.MouseDown, AddressOf puls_l1_2mousedown
        AddHandler l1_3.MouseDown, AddressOf puls_l1_3mousedown
        AddHandler l1_4.MouseDown, AddressOf puls_l1_4mousedown
        AddHandler l1_5.MouseDown, AddressOf puls_l1_5mousedown
        AddHandler l1_6.MouseDown, AddressOf puls_l1_6mousedown
        AddHandler l1_7.MouseDown, AddressOf puls_l1_7mousedown
        AddHandler l1_8.MouseDown, AddressOf puls_l1_8mousedown
        AddHandler l1_9.MouseDown, AddressOf puls_l1_9mousedown
        AddHandler l1_10.MouseDown, AddressOf puls_l1_10mousedown

        ' AddHandler adds rather than replaces, so attaching the same handler to a label twice
        ' would make it run twice per event and record every press twice.
        AddHandler l1_11.MouseDown, AddressOf puls_l1_11mousedown
        AddHandler l1_12.MouseDown, AddressOf puls_l1_12mousedown
        AddHandler l1_13.MouseDown, AddressOf puls_l1_13mousedown
        AddHandler l1_14.MouseDown, AddressOf puls_l1_14mousedown
        AddHandler l1_15.MouseDown, AddressOf puls_l1_15mousedown
        AddHandler l1_16.MouseDown, AddressOf puls_l1_16mousedown
        AddHandler l1_17.MouseDown, AddressOf puls_l1_17mousedown
        AddHandler l1_18.MouseDown, AddressOf puls_l1_18mousedown
        AddHandler l1_19.MouseDown, AddressOf puls_l1_19mousedown
        AddHandler l1_20.MouseDown, AddressOf puls_l1_20mousedown

        ' The MouseDown block ends at l1_30. After this method returns, labels 31 to 50 are
        ' reachable only through l1_t and MainForm.Controls.
        AddHandler l1_21.MouseDown, AddressOf puls_l1_21mousedown
        AddHandler l1_22.MouseDown, AddressOf puls_l1_22mousedown
        AddHandler l1_23.MouseDown, AddressOf puls_l1_23mousedown
        AddHandler l1_24.MouseDown, AddressOf puls_l1_24mousedown
        AddHandler l1_25.MouseDown, AddressOf puls_l1_25mousedown
        AddHandler l1_26.MouseDown, AddressOf puls_l1_26mousedown
        AddHandler l1_27.MouseDown, AddressOf puls_l1_27mousedown
        AddHandler l1_28.MouseDown, AddressOf puls_l1_28mousedown
        AddHandler l1_29.MouseDown, AddressOf puls_l1_29mousedown
        AddHandler l1_30.MouseDown, AddressOf puls_l1_30mousedown

        ' MouseUp reports the button being released. A left press and release on label 4 therefore
        ' produce two memorizza calls that differ only in the event name.
        AddHandler l1_1.MouseUp, AddressOf puls_l1_1mouseup
        AddHandler l1_2.MouseUp, AddressOf puls_l1_2mouseup
        AddHandler l1_3.MouseUp, AddressOf puls_l1_3mouseup
        AddHandler l1_4.MouseUp, AddressOf puls_l1_4mouseup
        AddHandler l1_5.MouseUp, AddressOf puls_l1_5mouseup
        AddHandler l1_6.MouseUp, AddressOf puls_l1_6mouseup
        AddHandler l1_7.MouseUp, AddressOf puls_l1_7mouseup
        AddHandler l1_8.MouseUp, AddressOf puls_l1_8mouseup
        AddHandler l1_9.MouseUp, AddressOf puls_l1_9mouseup
        AddHandler l1_10.MouseUp, AddressOf puls_l1_10mouseup

        ' From label 11 onward, the MouseUp block pairs each local with the release handler of the
        ' same number, mirroring the MouseDown block line for line.
        AddHandler l1_11.MouseUp, AddressOf puls_l1_11mouseup
        AddHandler l1_12.MouseUp, AddressOf puls_l1_12mouseup
        AddHandler l1_13.MouseUp, AddressOf puls_l1_13mouseup
        AddHandler l1_14.MouseUp, AddressOf puls_l1_14mouseup
        AddHandler l1_15.MouseUp, AddressOf puls_l1_15mouseup
        AddHandler l1_16.MouseUp, AddressOf puls_l1_16mouseup
        AddHandler l1_17.MouseUp, AddressOf puls_l1_17mouseup
        AddHandler l1_18.MouseUp, AddressOf puls_l1_18mouseup
        AddHandler l1_19.MouseUp, AddressOf puls_l1_19mouseup
        AddHandler l1_20.MouseUp, AddressOf puls_l1_20mouseup

        AddHandler l1_21.MouseUp, AddressOf puls_l1_21mouseup
        AddHandler l1_22.MouseUp, AddressOf puls_l1_22mouseup
        AddHandler l1_23.MouseUp, AddressOf puls_l1_23mouseup
        AddHandler l1_24.MouseUp, AddressOf puls_l1_24mouseup
        AddHandler l1_25.MouseUp, AddressOf puls_l1_25mouseup
        AddHandler l1_26.MouseUp, AddressOf puls_l1_26mouseup
        AddHandler l1_27.MouseUp, AddressOf puls_l1_27mouseup
        AddHandler l1_28.MouseUp, AddressOf puls_l1_28mouseup
        AddHandler l1_29.MouseUp, AddressOf puls_l1_29mouseup
        AddHandler l1_30.MouseUp, AddressOf puls_l1_30mouseup

        ' MouseMove fires repeatedly while the cursor moves over a visible label, so these
        ' handlers call memorizza and ritorno many times per gesture.
        AddHandler l1_1.MouseMove, AddressOf puls_l1_1mousemove
        AddHandler l1_2.MouseMove, AddressOf puls_l1_2mousemove
        AddHandler l1_3.MouseMove, AddressOf puls_l1_3mousemove
        AddHandler l1_4.MouseMove, AddressOf puls_l1_4mousemove
        AddHandler l1_5.MouseMove, AddressOf puls_l1_5mousemove
        AddHandler l1_6.MouseMove, AddressOf puls_l1_6mousemove
        AddHandler l1_7.MouseMove, AddressOf puls_l1_7mousemove
        AddHandler l1_8.MouseMove, AddressOf puls_l1_8mousemove
        AddHandler l1_9.MouseMove, AddressOf puls_l1_9mousemove
        AddHandler l1_10.MouseMove, AddressOf puls_l1_10mousemove

        ' Move handlers for labels 11 to 20 follow; each move event on these labels costs one
        ' memorizza call and one ritorno call.
        AddHandler l1_11.MouseMove, AddressOf puls_l1_11mousemove
        AddHandler l1_12.MouseMove, AddressOf puls_l1_12mousemove
        AddHandler l1_13.MouseMove, AddressOf puls_l1_13mousemove
        AddHandler l1_14.MouseMove, AddressOf puls_l1_14mousemove
        AddHandler l1_15.MouseMove, AddressOf puls_l1_15mousemove
        AddHandler l1_16.MouseMove, AddressOf puls_l1_16mousemove
        AddHandler l1_17.MouseMove, AddressOf puls_l1_17mousemove
        AddHandler l1_18.MouseMove, AddressOf puls_l1_18mousemove
        AddHandler l1_19.MouseMove, AddressOf puls_l1_19mousemove
        AddHandler l1_20.MouseMove, AddressOf puls_l1_20mousemove

        ' The three AddHandler blocks cover the same labels, 1 to 30, so each of those labels
        ' records all three event kinds and no other label records any.
        AddHandler l1_21.MouseMove, AddressOf puls_l1_21mousemove
        AddHandler l1_22.MouseMove, AddressOf puls_l1_22mousemove
        AddHandler l1_23.MouseMove, AddressOf puls_l1_23mousemove
        AddHandler l1_24.MouseMove, AddressOf puls_l1_24mousemove
        AddHandler l1_25.MouseMove, AddressOf puls_l1_25mousemove
        AddHandler l1_26.MouseMove, AddressOf puls_l1_26mousemove
        AddHandler l1_27.MouseMove, AddressOf puls_l1_27mousemove
        AddHandler l1_28.MouseMove, AddressOf puls_l1_28mousemove
        AddHandler l1_29.MouseMove, AddressOf puls_l1_29mousemove
        AddHandler l1_30.MouseMove, AddressOf puls_l1_30mousemove
    End Sub
    ''' <summary>
    ''' Handles MouseDown on label 1; the tag "l1" and the index 1 are literals, not read from
    ''' sender. sender is typed Object, so sender.left and sender.top bind late at run time and
    ''' compile only with Option Strict Off. They give the label's position in MainForm's client
    ''' area, not the cursor's position, which sits in e.X and e.Y and is not passed on.
    ''' </summary>
    Private Sub puls_l1_1mousedown(sender As System.Object, e As MouseEventArgs)
        ' bottone starts at 0, the Integer default, and keeps that value when neither test
        ' matches. A middle-button or XButton press on label 1 is still recorded, as button 0.
        Dim bottone As Integer
        ' The tests use = on a flags enum instead of checking a bit. If left and right are held
        ' together, e.Button equals Left Or Right, which matches neither line, so bottone stays 0.
        ' The two tests can't both match, so their order doesn't matter.
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Arguments go in this order: True, the button code, the tag, the label number, Left, Top,
        ' six omitted optional slots, the event name as the thirteenth argument, and six more
        ' omitted slots. The omitted slots take memorizza's declared defaults. Example: a right
        ' press on label 1 at Left 40, Top 15 calls memorizza(True, 2, "l1", 1, 40, 15, defaults,
        ' "mousedown", defaults).
        ExerciseEngine.memorizza(True, bottone, "l1", 1, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ' ritorno takes no arguments and is called after every memorizza call without checking the
        ' button code, so it also runs for button 0.
        ritorno()
    End Sub
    ''' <summary>
    ''' This handler is identical to the label 1 handler apart from the literal 2. All thirty
    ''' MouseDown handlers differ only in that number, so any change to the recording call has to be
    ''' repeated in each of them, and in the MouseUp and MouseMove sets too.
    ''' </summary>
    Private Sub puls_l1_2mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Before label 2 is moved from its starting place, a left press on it records
        ' memorizza(True, 1, "l1", 2, 0, 0, defaults, "mousedown", defaults).
        ExerciseEngine.memorizza(True, bottone, "l1", 2, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_3mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' An XButton1 press on label 3 matches neither test, so this call goes out with bottone 0
        ' and index 3.
        ExerciseEngine.memorizza(True, bottone, "l1", 3, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_4mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 4, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_5mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Left and Top are read fresh in each handler. If label 5 is repositioned between press
        ' and release, the mousedown and mouseup records carry different coordinates for the same
        ' index.
        ExerciseEngine.memorizza(True, bottone, "l1", 5, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_6mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' bottone is a local and is worked out fresh on each event, so nothing carries over from
        ' one press on label 6 to the next.
        ExerciseEngine.memorizza(True, bottone, "l1", 6, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_7mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 7, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_8mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' A right press on label 8 at Left 200, Top 64 records button 2, index 8, 200 and 64. The
        ' index stays 8 wherever the label is placed.
        ExerciseEngine.memorizza(True, bottone, "l1", 8, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_9mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 9, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    ''' <summary>
    ''' Label 10 closes the first group of ten; its literal 10 matches l1_t(10) and the AddHandler
    ''' lines for l1_10.
    ''' </summary>
    Private Sub puls_l1_10mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 10, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_11mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 11, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_12mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 12, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_13mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' The recorded index comes from the literal 13, not from the label's slot. If l1_t(13)
        ' were later pointed at another label, events on the original label would still record 13
        ' and the new label would have no handler.
        ExerciseEngine.memorizza(True, bottone, "l1", 13, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_14mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' If sender were a control without Left or Top, the late-bound read would throw
        ' MissingMemberException at run time. As attached here, sender is always label 14.
        ExerciseEngine.memorizza(True, bottone, "l1", 14, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_15mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 15, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_16mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 16, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_17mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Left and Top are Integer properties of the label, so the values passed are whole pixel
        ' offsets from the client-area corner of MainForm, for example 150 and 48.
        ExerciseEngine.memorizza(True, bottone, "l1", 17, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_18mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 18, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_19mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Any button value other than Left or Right, including XButton2, leaves bottone at 0 for
        ' label 19. Only two codes besides 0 are ever produced.
        ExerciseEngine.memorizza(True, bottone, "l1", 19, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_20mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Label 20 ends the second group; like every label from 1 to 30, it has handlers for all
        ' three events.
        ExerciseEngine.memorizza(True, bottone, "l1", 20, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_21mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 21, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_22mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 22, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_23mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Nothing here is wrapped in error handling. An exception from memorizza on label 23
        ' propagates out of this handler before ritorno is called.
        ExerciseEngine.memorizza(True, bottone, "l1", 23, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_24mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 24, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_25mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' MouseDown fires once per button pressed. Pressing left and then right on label 25
        ' without releasing gives two calls, the first with bottone 1 and the second with bottone
        ' 2.
        ExerciseEngine.memorizza(True, bottone, "l1", 25, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_26mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 26, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_27mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 27, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_28mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Press handlers exist for labels 28, 29 and 30 as for all lower numbers. Adding one for
        ' label 31 means copying this shape with the literal 31 and an AddHandler line for l1_31.
        ExerciseEngine.memorizza(True, bottone, "l1", 28, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_29mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 29, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    ''' <summary>
    ''' This is the last MouseDown handler; no handler carries an index above 30, matching the
    ''' AddHandler block.
    ''' </summary>
    Private Sub puls_l1_30mousedown(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 30, sender.left, sender.top, , , , , , , "mousedown", , , , , ,)
        ritorno()
    End Sub
    ''' <summary>
    ''' Handles MouseUp on label 1 and differs from the MouseDown handler only in the event name
    ''' passed on.
    ''' </summary>
    Private Sub puls_l1_1mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        ' On MouseUp, e.Button is the button being released, so releasing right while left is
        ' still held gives bottone 2.
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' A plain left click on label 1 at Left 40, Top 15 yields two records in order: (1, "l1",
        ' 1, 40, 15, "mousedown") then (1, "l1", 1, 40, 15, "mouseup"). Each is followed by
        ' ritorno, and mousemove records for the same label may fall in between.
        ExerciseEngine.memorizza(True, bottone, "l1", 1, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_2mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 2, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_3mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 3, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_4mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 4, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_5mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 5, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_6mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' A right click on label 6 at Left 12, Top 90 gives a mouseup record with bottone 2, index
        ' 6, 12 and 90.
        ExerciseEngine.memorizza(True, bottone, "l1", 6, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_7mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 7, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_8mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' memorizza's first argument is True in every handler here, for press, release and move
        ' alike.
        ExerciseEngine.memorizza(True, bottone, "l1", 8, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_9mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 9, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_10mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' This is label 10's release handler; its index must match puls_l1_10mousedown so that the
        ' press and release of one label carry the same number.
        ExerciseEngine.memorizza(True, bottone, "l1", 10, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_11mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 11, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_12mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 12, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_13mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 13, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_14mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 14, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_15mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Releasing the middle button over label 15 still calls memorizza, with bottone 0; no
        ' handler skips the call for an unmapped button.
        ExerciseEngine.memorizza(True, bottone, "l1", 15, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_16mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 16, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_17mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' A release over label 17 is recorded on its own terms. Each handler runs independently
        ' and keeps nothing from earlier events, so nothing checks that a press was recorded
        ' first.
        ExerciseEngine.memorizza(True, bottone, "l1", 17, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_18mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 18, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_19mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 19, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_20mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 20, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_21mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 21, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_22mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 22, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_23mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 23, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_24mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 24, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_25mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Releasing left and right together over label 25 arrives as separate MouseUp events, one
        ' per button. This gives two records, with bottone 1 and 2 in release order.
        ExerciseEngine.memorizza(True, bottone, "l1", 25, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_26mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 26, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_27mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 27, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_28mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Like the press handler of label 28, this one reads Left and Top at the moment of
        ' release, not at the moment of the press.
        ExerciseEngine.memorizza(True, bottone, "l1", 28, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_29mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 29, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    ''' <summary>
    ''' This is the last MouseUp handler; labels 31 to 50 have no release handler either.
    ''' </summary>
    Private Sub puls_l1_30mouseup(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 30, sender.left, sender.top, , , , , , , "mouseup", , , , , ,)
        ritorno()
    End Sub
    ''' <summary>
    ''' Handles MouseMove on label 1. Unlike press and release, this runs on each pointer move over
    ''' the visible label, with or without a button held, so it produces far more records than the
    ''' other two handlers.
    ''' </summary>
    Private Sub puls_l1_1mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        ' During a move, e.Button lists every button held. A left drag gives Left and bottone 1, a
        ' drag with left and right held gives Left Or Right and bottone 0, and a plain hover gives
        ' None and bottone 0.
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Left and Top are the label's own position, which stays the same as the cursor moves
        ' inside it. Consecutive move records for one hover are therefore identical; only their
        ' number grows.
        ExerciseEngine.memorizza(True, bottone, "l1", 1, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ' ritorno runs once per MouseMove event, so its cost is paid on every move across labels 1
        ' to 30.
        ritorno()
    End Sub
    Private Sub puls_l1_2mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 2, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_3mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 3, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_4mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 4, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_5mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Hovering over label 5 at Left 0, Top 0 with no button held records (0, "l1", 5, 0, 0,
        ' "mousemove"), the same shape as a middle-button press except for the event name.
        ExerciseEngine.memorizza(True, bottone, "l1", 5, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_6mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 6, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_7mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' bottone is recomputed on each move. A drag over label 7 that switches from left to right
        ' held changes from 1 to 2 between records, passing through 0 if both are briefly held.
        ExerciseEngine.memorizza(True, bottone, "l1", 7, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_8mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 8, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_9mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 9, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)

        ritorno()
    End Sub
    Private Sub puls_l1_10mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Label 10's move handler closes the first group of ten move handlers; its index matches
        ' the press and release handlers for the same label.
        ExerciseEngine.memorizza(True, bottone, "l1", 10, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_11mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 11, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_12mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 12, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_13mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 13, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_14mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 14, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_15mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' Three small moves over label 15 at Left 80, Top 30 with the left button held give three
        ' identical calls, (True, 1, "l1", 15, 80, 30, "mousemove"), each followed by ritorno.
        ExerciseEngine.memorizza(True, bottone, "l1", 15, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_16mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 16, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_17mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 17, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_18mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 18, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_19mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 19, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_20mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' This is label 20's move handler; a right drag over it records bottone 2 on every move
        ' event.
        ExerciseEngine.memorizza(True, bottone, "l1", 20, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_21mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 21, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_22mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' No movement threshold is applied: even a one-pixel shift over label 22 raises MouseMove
        ' and is recorded.
        ExerciseEngine.memorizza(True, bottone, "l1", 22, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_23mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 23, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_24mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 24, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_25mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' For label 25, the record kind depends only on which handler runs. bottone alone can't
        ' tell a hover from a middle-button drag, since both give 0.
        ExerciseEngine.memorizza(True, bottone, "l1", 25, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_26mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 26, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_27mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ' The tag "l1" is the same string in all ninety handlers; only the index and the event
        ' name vary between them.
        ExerciseEngine.memorizza(True, bottone, "l1", 27, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_28mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 28, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    Private Sub puls_l1_29mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 29, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
    ''' <summary>
    ''' This is the last handler in the module. 30 is the highest index wired for any event, so
    ''' l1_t(31) to l1_t(50) record nothing from here even when visible.
    ''' </summary>
    Private Sub puls_l1_30mousemove(sender As System.Object, e As MouseEventArgs)
        Dim bottone As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then bottone = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then bottone = 2
        ExerciseEngine.memorizza(True, bottone, "l1", 30, sender.left, sender.top, , , , , , , "mousemove", , , , , ,)
        ritorno()
    End Sub
End Module
