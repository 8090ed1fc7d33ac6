Module carica_ct
    ''' <summary>
    ''' Builds the eighty buttons in a fixed order. Each button is created, parented to MainForm and
    ''' stored in Cells under the number in its variable name, so Cells(n) and the literal n passed
    ''' by pulsn and pulsn_up always name the same button. No text, size or position is set here, so
    ''' every button starts with the Button defaults. A second call adds eighty more buttons and
    ''' replaces every Cells entry, while the earlier buttons stay on the form with their handlers
    ''' still attached.
    ''' </summary>
    Public Sub carica_80button()
        ' A new Button is visible and sits at Location 0,0 until something changes it. It stays
        ' visible only until the hiding loop further down has run over all eighty slots.
        Dim pt1 As New Button

        ' Adding the button to MainForm.Controls makes MainForm its parent. The Left and Top that
        ' the handlers later read from sender are therefore pixel offsets inside MainForm's client
        ' area, not screen coordinates. The Controls collection also keeps the button reachable
        ' after the local pt1 goes out of scope at the end of this routine.
        MainForm.Controls.Add(pt1)
        ' Cells(1) must be filled before the hiding loop reads it. Every slot from 1 to 80 is
        ' assigned above that loop, so none of the visible assignments meets an empty slot.
        Cells(1) = pt1
        Dim pt2 As New Button

        MainForm.Controls.Add(pt2)
        Cells(2) = pt2
        Dim pt3 As New Button

        MainForm.Controls.Add(pt3)
        ' The pattern never varies: create, add to MainForm, store in Cells. Swapping the last two
        ' steps would change nothing visible. Storing a button in the wrong slot would make the
        ' hiding loop and any later code that works through Cells act on a different button than
        ' the one whose handlers report that index.
        Cells(3) = pt3
        Dim pt4 As New Button

        MainForm.Controls.Add(pt4)
        Cells(4) = pt4
        Dim pt5 As New Button

        MainForm.Controls.Add(pt5)
        Cells(5) = pt5
        Dim pt6 As New Button

        MainForm.Controls.Add(pt6)
        Cells(6) = pt6
        Dim pt7 As New Button

        MainForm.Controls.Add(pt7)
        Cells(7) = pt7
        Dim pt8 As New Button

        MainForm.Controls.Add(pt8)
        Cells(8) = pt8
        Dim pt9 As New Button

        MainForm.Controls.Add(pt9)
        Cells(9) = pt9
        Dim pt10 As New Button

        MainForm.Controls.Add(pt10)
        ' Slot 10 keeps the same rule: pt10 goes to Cells(10), and both of its handlers pass the
        ' literal 10. Code that later moves Cells(10) therefore moves the very button whose
        ' position puls10 and puls10_up report, because those handlers read Left and Top at event
        ' time rather than at creation.
        Cells(10) = pt10
        Dim pt11 As New Button

        MainForm.Controls.Add(pt11)
        Cells(11) = pt11
        Dim pt12 As New Button

        MainForm.Controls.Add(pt12)
        Cells(12) = pt12
        Dim pt13 As New Button

        MainForm.Controls.Add(pt13)
        Cells(13) = pt13
        Dim pt14 As New Button

        MainForm.Controls.Add(pt14)
        Cells(14) = pt14
        Dim pt15 As New Button

        MainForm.Controls.Add(pt15)
        Cells(15) = pt15
        Dim pt16 As New Button

        MainForm.Controls.Add(pt16)
        Cells(16) = pt16
        Dim pt17 As New Button

        MainForm.Controls.Add(pt17)
        Cells(17) = pt17
        Dim pt18 As New Button

        MainForm.Controls.Add(pt18)
        Cells(18) = pt18
        Dim pt19 As New Button

        MainForm.Controls.Add(pt19)
        ' Every button is created with identical defaults. Until other code sets Left and Top
        ' through Cells, all of them overlap at 0,0, and the coordinates sent by their handlers
        ' cannot tell them apart; only the index can.
        Cells(19) = pt19
        Dim pt20 As New Button

        MainForm.Controls.Add(pt20)
        Cells(20) = pt20
        Dim pt21 As New Button

        MainForm.Controls.Add(pt21)
        Cells(21) = pt21
        Dim pt22 As New Button

        MainForm.Controls.Add(pt22)
        Cells(22) = pt22
        Dim pt23 As New Button

        MainForm.Controls.Add(pt23)
        Cells(23) = pt23
        Dim pt24 As New Button

        MainForm.Controls.Add(pt24)
        Cells(24) = pt24
        Dim pt25 As New Button

        MainForm.Controls.Add(pt25)
        Cells(25) = pt25
        Dim pt26 As New Button

        MainForm.Controls.Add(pt26)
        Cells(26) = pt26
        Dim pt27 As New Button

        MainForm.Controls.Add(pt27)
        Cells(27) = pt27
        Dim pt28 As New Button

        MainForm.Controls.Add(pt28)
        Cells(28) = pt28
        Dim pt29 As New Button

        MainForm.Controls.Add(pt29)
        Cells(29) = pt29
        Dim pt30 As New Button

        MainForm.Controls.Add(pt30)
        Cells(30) = pt30
        Dim pt31 As New Button

        MainForm.Controls.Add(pt31)
        Cells(31) = pt31
        Dim pt32 As New Button

        MainForm.Controls.Add(pt32)
        ' This is the last button of the range 1 to 32. From here the group labels mark later
        ' ranges, but the creation steps are identical in every group. Membership of a group shows
        ' only in a button's index, never in any property set here.
        Cells(32) = pt32

        'parentesi
        Dim pt33 As New Button

        MainForm.Controls.Add(pt33)
        ' Indices 33 and 34 make up one group. Both get press and release handlers below, like
        ' every button up to 60.
        Cells(33) = pt33
        Dim pt34 As New Button

        MainForm.Controls.Add(pt34)
        Cells(34) = pt34

        'not
        Dim pt35 As New Button

        MainForm.Controls.Add(pt35)
        ' Cells(35) is the only member of its group. Nothing in this routine treats it differently
        ' from its neighbours; the only thing that sets it apart is the index 35 its two handlers
        ' pass.
        Cells(35) = pt35


        'operatosi
        Dim pt36 As New Button

        MainForm.Controls.Add(pt36)
        ' Indices 36 to 45 form the next range. Their handlers further down have the same body as
        ' all the others, so their position in this sequence is the only thing that fixes which
        ' number each reports.
        Cells(36) = pt36
        Dim pt37 As New Button

        MainForm.Controls.Add(pt37)
        Cells(37) = pt37
        Dim pt38 As New Button

        MainForm.Controls.Add(pt38)
        Cells(38) = pt38
        Dim pt39 As New Button

        MainForm.Controls.Add(pt39)
        Cells(39) = pt39
        Dim pt40 As New Button

        MainForm.Controls.Add(pt40)
        Cells(40) = pt40
        Dim pt41 As New Button

        MainForm.Controls.Add(pt41)
        Cells(41) = pt41
        Dim pt42 As New Button

        MainForm.Controls.Add(pt42)
        Cells(42) = pt42
        Dim pt43 As New Button

        MainForm.Controls.Add(pt43)
        Cells(43) = pt43
        Dim pt44 As New Button

        MainForm.Controls.Add(pt44)
        Cells(44) = pt44
        Dim pt45 As New Button

        MainForm.Controls.Add(pt45)
        Cells(45) = pt45


        'operatori assegnazione

        Dim pt46 As New Button

        MainForm.Controls.Add(pt46)
        ' Indices 46 to 52 follow on directly from the previous range with no gap, so the
        ' numbering stays contiguous from 1 to 80. The hiding loop relies on that, since it walks
        ' every integer in that span.
        Cells(46) = pt46
        Dim pt47 As New Button

        MainForm.Controls.Add(pt47)
        Cells(47) = pt47
        Dim pt48 As New Button

        MainForm.Controls.Add(pt48)
        Cells(48) = pt48
        Dim pt49 As New Button

        MainForm.Controls.Add(pt49)
        Cells(49) = pt49
        Dim pt50 As New Button

        MainForm.Controls.Add(pt50)
        Cells(50) = pt50
        Dim pt51 As New Button

        MainForm.Controls.Add(pt51)
        Cells(51) = pt51
        Dim pt52 As New Button

        MainForm.Controls.Add(pt52)
        Cells(52) = pt52

        'numeri
        Dim pt53 As New Button

        MainForm.Controls.Add(pt53)
        ' Indices 53 to 64 form the last range that receives a MouseDown handler below. Only 53 to
        ' 60 also receive a MouseUp handler, so 61 to 64 report presses only.
        Cells(53) = pt53

        Dim pt54 As New Button

        MainForm.Controls.Add(pt54)
        Cells(54) = pt54

        Dim pt55 As New Button

        MainForm.Controls.Add(pt55)
        Cells(55) = pt55

        Dim pt56 As New Button

        MainForm.Controls.Add(pt56)
        Cells(56) = pt56

        Dim pt57 As New Button

        MainForm.Controls.Add(pt57)
        Cells(57) = pt57

        Dim pt58 As New Button

        MainForm.Controls.Add(pt58)
        Cells(58) = pt58

        Dim pt59 As New Button

        MainForm.Controls.Add(pt59)
        Cells(59) = pt59

        Dim pt60 As New Button

        MainForm.Controls.Add(pt60)
        Cells(60) = pt60

        Dim pt61 As New Button

        MainForm.Controls.Add(pt61)
        Cells(61) = pt61

        Dim pt62 As New Button

        MainForm.Controls.Add(pt62)
        Cells(62) = pt62

        Dim pt63 As New Button

        MainForm.Controls.Add(pt63)
        Cells(63) = pt63

        Dim pt64 As New Button

        MainForm.Controls.Add(pt64)
        ' Cells(64) is the last slot that any handler in this module reports. From 65 on, nothing
        ' below attaches a mouse handler.
        Cells(64) = pt64

        ' tasti su tasiera 
        Dim pr65 As New Button

        MainForm.Controls.Add(pr65)
        ' These sixteen buttons use a different prefix, but they are created, parented and stored
        ' exactly like the others and are hidden by the same loop. No AddHandler below names them,
        ' so a press on them reaches neither memorizza nor entrata.ritorno through this module.
        Cells(65) = pr65
        Dim pr66 As New Button

        MainForm.Controls.Add(pr66)
        Cells(66) = pr66
        Dim pr67 As New Button

        MainForm.Controls.Add(pr67)
        Cells(67) = pr67
        Dim pr68 As New Button

        MainForm.Controls.Add(pr68)
        Cells(68) = pr68
        Dim pr69 As New Button

        MainForm.Controls.Add(pr69)
        Cells(69) = pr69
        Dim pr70 As New Button

        MainForm.Controls.Add(pr70)
        Cells(70) = pr70
        Dim pr71 As New Button

        MainForm.Controls.Add(pr71)
        Cells(71) = pr71
        Dim pr72 As New Button

        MainForm.Controls.Add(pr72)
        Cells(72) = pr72
        Dim pr73 As New Button

        MainForm.Controls.Add(pr73)
        Cells(73) = pr73
        Dim pr74 As New Button

        MainForm.Controls.Add(pr74)
        Cells(74) = pr74
        Dim pr75 As New Button

        MainForm.Controls.Add(pr75)
        Cells(75) = pr75
        Dim pr76 As New Button

        MainForm.Controls.Add(pr76)
        Cells(76) = pr76
        Dim pr77 As New Button

        MainForm.Controls.Add(pr77)
        Cells(77) = pr77
        Dim pr78 As New Button

        MainForm.Controls.Add(pr78)
        Cells(78) = pr78
        Dim pr79 As New Button

        MainForm.Controls.Add(pr79)
        Cells(79) = pr79
        Dim pr80 As New Button

        MainForm.Controls.Add(pr80)
        ' Cells(80) is the last assignment, and the loop below runs 1 To 80. Adding an
        ' eighty-first button would need that bound raised as well, or the new button would stay
        ' visible.
        Cells(80) = pr80


        ' CurrentIndex is not declared in this routine. A completed For loop leaves its variable
        ' one past the upper bound, so afterwards it holds 81. Hiding goes through Cells rather
        ' than the pt and pr locals, so it depends on every slot from 1 to 80 having been filled
        ' above; an empty slot would raise an error here.
        For CurrentIndex = 1 To 80
            ' Member names are case-insensitive in Visual Basic, so visible here is the button's
            ' Visible property. A hidden control receives no mouse input, so none of the handlers
            ' wired below can fire for a button until something makes it visible again.
            Cells(CurrentIndex).visible = False
        Next


        ' Each button gets its own handler because a handler identifies its button only by the
        ' literal index it passes; sender is used solely for position. Pairing pt5 with puls4, for
        ' instance, would make presses on the fifth button report index 4 together with the fifth
        ' button's coordinates.
        AddHandler pt1.MouseDown, AddressOf puls1
        AddHandler pt2.MouseDown, AddressOf puls2
        AddHandler pt3.MouseDown, AddressOf puls3
        AddHandler pt4.MouseDown, AddressOf puls4
        AddHandler pt5.MouseDown, AddressOf puls5
        AddHandler pt6.MouseDown, AddressOf puls6
        AddHandler pt7.MouseDown, AddressOf puls7
        AddHandler pt8.MouseDown, AddressOf puls8
        AddHandler pt9.MouseDown, AddressOf puls9
        AddHandler pt10.MouseDown, AddressOf puls10
        AddHandler pt11.MouseDown, AddressOf puls11
        AddHandler pt12.MouseDown, AddressOf puls12
        AddHandler pt13.MouseDown, AddressOf puls13
        AddHandler pt14.MouseDown, AddressOf puls14
        AddHandler pt15.MouseDown, AddressOf puls15
        AddHandler pt16.MouseDown, AddressOf puls16
        AddHandler pt17.MouseDown, AddressOf puls17
        AddHandler pt18.MouseDown, AddressOf puls18
        AddHandler pt19.MouseDown, AddressOf puls19
        AddHandler pt20.MouseDown, AddressOf puls20
        AddHandler pt21.MouseDown, AddressOf puls21
        AddHandler pt22.MouseDown, AddressOf puls22
        AddHandler pt23.MouseDown, AddressOf puls23
        AddHandler pt24.MouseDown, AddressOf puls24
        AddHandler pt25.MouseDown, AddressOf puls25
        AddHandler pt26.MouseDown, AddressOf puls26
        AddHandler pt27.MouseDown, AddressOf puls27
        AddHandler pt28.MouseDown, AddressOf puls28
        AddHandler pt29.MouseDown, AddressOf puls29
        AddHandler pt30.MouseDown, AddressOf puls30
        AddHandler pt31.MouseDown, AddressOf puls31
        AddHandler pt32.MouseDown, AddressOf puls32
        'parentisi
        AddHandler pt33.MouseDown, AddressOf puls33
        ' The wiring order does not matter to Windows Forms, because each AddHandler binds one
        ' event of one button. What matters is only that the ptN on the left matches the pulsN on
        ' the right.
        AddHandler pt34.MouseDown, AddressOf puls34

        'non
        AddHandler pt35.MouseDown, AddressOf puls35


        'oprtatori 
        AddHandler pt36.MouseDown, AddressOf puls36
        AddHandler pt37.MouseDown, AddressOf puls37
        AddHandler pt38.MouseDown, AddressOf puls38
        AddHandler pt39.MouseDown, AddressOf puls39
        AddHandler pt40.MouseDown, AddressOf puls40
        AddHandler pt41.MouseDown, AddressOf puls41
        AddHandler pt42.MouseDown, AddressOf puls42
        AddHandler pt43.MouseDown, AddressOf puls43
        AddHandler pt44.MouseDown, AddressOf puls44
        ' The ten press handlers for 36 to 45 follow the same one-to-one pairing. A mistyped
        ' number here would not fail to compile, because every pulsN has the same signature; it
        ' would silently misreport an index.
        AddHandler pt45.MouseDown, AddressOf puls45

        'operatori assegnazione
        AddHandler pt46.MouseDown, AddressOf puls46
        AddHandler pt47.MouseDown, AddressOf puls47
        AddHandler pt48.MouseDown, AddressOf puls48
        AddHandler pt49.MouseDown, AddressOf puls49
        AddHandler pt50.MouseDown, AddressOf puls50
        AddHandler pt51.MouseDown, AddressOf puls51
        AddHandler pt52.MouseDown, AddressOf puls52

        'numeri
        AddHandler pt53.MouseDown, AddressOf puls53
        AddHandler pt54.MouseDown, AddressOf puls54
        AddHandler pt55.MouseDown, AddressOf puls55
        AddHandler pt56.MouseDown, AddressOf puls56
        AddHandler pt57.MouseDown, AddressOf puls57
        AddHandler pt58.MouseDown, AddressOf puls58
        AddHandler pt59.MouseDown, AddressOf puls59
        AddHandler pt60.MouseDown, AddressOf puls60
        AddHandler pt61.MouseDown, AddressOf puls61
        AddHandler pt62.MouseDown, AddressOf puls62
        AddHandler pt63.MouseDown, AddressOf puls63
        ' This is the last MouseDown wiring. Buttons 65 to 80 are left without one, so their
        ' presses never produce a "mousedown" record.
        AddHandler pt64.MouseDown, AddressOf puls64

        ' MouseUp wiring starts again from 1, so buttons 1 to 60 report both edges of a click. A
        ' left click on pt1 produces a "mousedown" call followed by a "mouseup" call, each with
        ' index 1 and sel 1, and each followed by its own entrata.ritorno.
        AddHandler pt1.MouseUp, AddressOf puls1_up
        AddHandler pt2.MouseUp, AddressOf puls2_up
        AddHandler pt3.MouseUp, AddressOf puls3_up
        AddHandler pt4.MouseUp, AddressOf puls4_up
        AddHandler pt5.MouseUp, AddressOf puls5_up
        AddHandler pt6.MouseUp, AddressOf puls6_up
        AddHandler pt7.MouseUp, AddressOf puls7_up
        AddHandler pt8.MouseUp, AddressOf puls8_up
        AddHandler pt9.MouseUp, AddressOf puls9_up
        AddHandler pt10.MouseUp, AddressOf puls10_up
        AddHandler pt11.MouseUp, AddressOf puls11_up
        AddHandler pt12.MouseUp, AddressOf puls12_up
        AddHandler pt13.MouseUp, AddressOf puls13_up
        AddHandler pt14.MouseUp, AddressOf puls14_up
        AddHandler pt15.MouseUp, AddressOf puls15_up
        AddHandler pt16.MouseUp, AddressOf puls16_up
        AddHandler pt17.MouseUp, AddressOf puls17_up
        AddHandler pt18.MouseUp, AddressOf puls18_up
        AddHandler pt19.MouseUp, AddressOf puls19_up
        AddHandler pt20.MouseUp, AddressOf puls20_up
        AddHandler pt21.MouseUp, AddressOf puls21_up
        AddHandler pt22.MouseUp, AddressOf puls22_up
        AddHandler pt23.MouseUp, AddressOf puls23_up
        AddHandler pt24.MouseUp, AddressOf puls24_up
        AddHandler pt25.MouseUp, AddressOf puls25_up
        AddHandler pt26.MouseUp, AddressOf puls26_up
        AddHandler pt27.MouseUp, AddressOf puls27_up
        AddHandler pt28.MouseUp, AddressOf puls28_up

        ' The release list runs straight through the group boundaries used above, without any
        ' break between ranges. Buttons 29 to 60 are wired the same way as 1 to 28.
        AddHandler pt29.MouseUp, AddressOf puls29_up
        AddHandler pt30.MouseUp, AddressOf puls30_up
        AddHandler pt31.MouseUp, AddressOf puls31_up
        AddHandler pt32.MouseUp, AddressOf puls32_up
        AddHandler pt33.MouseUp, AddressOf puls33_up
        AddHandler pt34.MouseUp, AddressOf puls34_up
        AddHandler pt35.MouseUp, AddressOf puls35_up
        AddHandler pt36.MouseUp, AddressOf puls36_up
        AddHandler pt37.MouseUp, AddressOf puls37_up
        AddHandler pt38.MouseUp, AddressOf puls38_up
        AddHandler pt39.MouseUp, AddressOf puls39_up
        AddHandler pt40.MouseUp, AddressOf puls40_up
        AddHandler pt41.MouseUp, AddressOf puls41_up
        AddHandler pt42.MouseUp, AddressOf puls42_up
        AddHandler pt43.MouseUp, AddressOf puls43_up
        AddHandler pt44.MouseUp, AddressOf puls44_up
        AddHandler pt45.MouseUp, AddressOf puls45_up
        AddHandler pt46.MouseUp, AddressOf puls46_up
        AddHandler pt47.MouseUp, AddressOf puls47_up
        AddHandler pt48.MouseUp, AddressOf puls48_up
        AddHandler pt49.MouseUp, AddressOf puls49_up
        AddHandler pt50.MouseUp, AddressOf puls50_up
        AddHandler pt51.MouseUp, AddressOf puls51_up
        AddHandler pt52.MouseUp, AddressOf puls52_up
        AddHandler pt53.MouseUp, AddressOf puls53_up
        AddHandler pt54.MouseUp, AddressOf puls54_up
        AddHandler pt55.MouseUp, AddressOf puls55_up
        AddHandler pt56.MouseUp, AddressOf puls56_up
        AddHandler pt57.MouseUp, AddressOf puls57_up
        AddHandler pt58.MouseUp, AddressOf puls58_up
        AddHandler pt59.MouseUp, AddressOf puls59_up
        ' Release wiring ends at 60. For 61 to 64 a press is sent with "mousedown", but the
        ' matching release never reaches memorizza through this module, so those four indices
        ' produce unmatched presses.
        AddHandler pt60.MouseUp, AddressOf puls60_up

    End Sub


    ''' <summary>
    ''' Press handler for pt1, and the template every handler here follows: code the mouse button
    ''' into sel, send index 1 with the button's current position, then call entrata.ritorno. sender
    ''' is typed Object, so sender.left and sender.top are resolved at run time. That compiles only
    ''' with Option Strict off and works because sender is always the Button this handler was
    ''' attached to.
    ''' </summary>
    Private Sub puls1(sender As Object, e As MouseEventArgs)
        ' sel starts at 0, so a press with any button other than left or right, such as the middle
        ' one, is still reported, with code 0, instead of being dropped.
        Dim sel As Integer = 0
        ' MouseButtons is a flags enumeration compared here with =, so sel becomes 1 only when
        ' e.Button is exactly Left.
        If (e.Button = MouseButtons.Left) Then sel = 1
        ' This second test is independent, not an Else. Left and Right are distinct values, so at
        ' most one test matches and the result is always 0, 1 or 2. A right press leaves the first
        ' test false and sets sel to 2.
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Argument order is fixed: True, the button code, "c", the index 1, the button's Left and
        ' Top read at the moment of the press, six Nothing, "mousedown", then six more Nothing. If
        ' pt1 has been moved to Left 40, Top 200 and is left-pressed, the call becomes
        ' memorizza(True, 1, "c", 1, 40, 200, …, "mousedown", …).
        memorizza(True, sel, "c", 1, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' entrata.ritorno runs only after memorizza has returned, and every handler here keeps
        ' that order. If memorizza raises an exception, ritorno is not reached for that event, and
        ' the exception propagates out of the MouseDown handler.
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' puls2 differs from puls1 only in its literal index. The handler never compares sender with
    ''' Cells, so if Cells(2) were later pointed at another control, presses on pt2 would still
    ''' report index 2 with pt2's own coordinates.
    ''' </summary>
    Private Sub puls2(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A middle-button press on pt2 sitting at Left 64, Top 0 leaves sel at 0 and sends
        ' memorizza(True, 0, "c", 2, 64, 0, …, "mousedown", …). The middle button is not filtered
        ' out, only coded as 0.
        memorizza(True, sel, "c", 2, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls3(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 3, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Nothing here checks whether pt4 is visible or enabled. The handler relies on Windows Forms
    ''' delivering mouse events only to a visible, enabled control, so it cannot run while the
    ''' hiding loop's setting is still in force.
    ''' </summary>
    Private Sub puls4(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A right press on a button never moved from its default place sends memorizza(True, 2,
        ' "c", 4, 0, 0, …). Every unpositioned button reports 0,0, so only the index 4 separates
        ' this record from one sent by any other unmoved button.
        memorizza(True, sel, "c", 4, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls5(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 5, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls6(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 6, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' sel is a local recomputed on every call, and nothing carries over between events. A left
    ''' press followed by a right release on pt7 therefore reports sel 1 with "mousedown" and then
    ''' sel 2 with "mouseup".
    ''' </summary>
    Private Sub puls7(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' The leading True and the string "c" are the same in every call in this module. Within
        ' these calls only sel, the index, the two coordinates and the event name ever vary.
        memorizza(True, sel, "c", 7, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls8(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 8, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls9(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 9, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' For a single press, MouseDown is raised before any Click, so the "mousedown" record for pt10
    ''' is always sent first. No Click handler is attached anywhere in this module.
    ''' </summary>
    Private Sub puls10(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A left press on pt10 placed at Left 300, Top 120 sends memorizza(True, 1, "c", 10, 300,
        ' 120, …, "mousedown", …), then entrata.ritorno.
        memorizza(True, sel, "c", 10, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls11(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 11, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls12(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 12, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls13(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 13, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls14(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 14, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls15(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 15, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' sel is an Integer assigned on every path, so memorizza always receives 0, 1 or 2 as its
    ''' second argument, never Nothing.
    ''' </summary>
    Private Sub puls16(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 16, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls17(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 17, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls18(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 18, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls19(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 19, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls20(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 20, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls21(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 21, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls22(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 22, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Left and Top are read one after the other from the same control within one call, before
    ''' memorizza runs, so the pair always describes a single position of pt23 at the moment of the
    ''' press.
    ''' </summary>
    Private Sub puls23(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 23, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls24(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 24, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls25(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 25, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls26(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 26, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls27(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 27, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls28(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' For a right press on pt28 at Left 15, Top 45, the first test leaves sel at 0, the second
        ' sets it to 2, and memorizza receives 2, "c", 28, 15, 45 in its second to sixth places.
        memorizza(True, sel, "c", 28, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls29(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 29, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls30(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 30, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls31(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 31, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls32(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Index 32 closes the range 1 to 32. The call has exactly the same shape as in puls1, so
        ' the group boundary reaches memorizza only through the index value.
        memorizza(True, sel, "c", 32, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' This handler carries a group note inside its body, but its statements match puls1's apart
    ''' from the index 33.
    ''' </summary>
    Private Sub puls33(sender As Object, e As MouseEventArgs)
        'parentesi
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A left press on pt33 placed at Left 200, Top 10 sends memorizza(True, 1, "c", 33, 200,
        ' 10, …, "mousedown", …) before entrata.ritorno.
        memorizza(True, sel, "c", 33, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls34(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' The index 34 is the only difference from the neighbouring handler. Editing one of these
        ' two without the other would make the pair behave differently.
        memorizza(True, sel, "c", 34, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls35(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Index 35 is the only one in its group, but it sends the same argument shape as every
        ' other press. A right press at Left 90, Top 30 gives memorizza(True, 2, "c", 35, 90, 30,
        ' …, "mousedown", …).
        memorizza(True, sel, "c", 35, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls36(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Index 36 opens the range 36 to 45. An extra mouse button pressed on pt36 falls through
        ' both tests and is sent with sel 0.
        memorizza(True, sel, "c", 36, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls37(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 37, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls38(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 38, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls39(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 39, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls40(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 40, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls41(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 41, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls42(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 42, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls43(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 43, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls44(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 44, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Index 45 closes the range 36 to 45. Like the rest, it reports press and release through two
    ''' separate handlers wired above.
    ''' </summary>
    Private Sub puls45(sender As Object, e As MouseEventArgs)         'add
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A left press on pt45 at Left 500, Top 260 sends memorizza(True, 1, "c", 45, 500, 260, …,
        ' "mousedown", …).
        memorizza(True, sel, "c", 45, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls46(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Index 46 opens the range 46 to 52. The call is identical to the others except for the
        ' literal, so moving this button into another group means only changing where its index
        ' sits in the numbering.
        memorizza(True, sel, "c", 46, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls47(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 47, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls48(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 48, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls49(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 49, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls50(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 50, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls51(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 51, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls52(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 52, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Index 53 opens the range 53 to 64, the last range with press handlers.
    ''' </summary>
    Private Sub puls53(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A right press on pt53 at Left 12, Top 340 sends memorizza(True, 2, "c", 53, 12, 340, …,
        ' "mousedown", …).
        memorizza(True, sel, "c", 53, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls54(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 54, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls55(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 55, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls56(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 56, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls57(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 57, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls58(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 58, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls59(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 59, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls60(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Index 60 is the highest one wired for both edges. Its release handler further down is
        ' the last handler in the module.
        memorizza(True, sel, "c", 60, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls61(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' This press handler exists for 61, but no release handler does. A left click on pt61
        ' therefore produces one memorizza call with "mousedown" and one entrata.ritorno, and
        ' nothing on release.
        memorizza(True, sel, "c", 61, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls62(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 62, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls63(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 63, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls64(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' puls64 is the last press handler. A press on pt64 at Left 70, Top 410 sends
        ' memorizza(True, 1, "c", 64, 70, 410, …, "mousedown", …), and its release sends nothing.
        memorizza(True, sel, "c", 64, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' Release handler for pt1. It follows puls1's steps but sends "mouseup". On MouseUp, e.Button
    ''' names the button that was released, so a left release gives sel 1 even while the right
    ''' button is still held.
    ''' </summary>
    Private Sub puls1_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A full left click on pt1 at Left 40, Top 200 yields, in order: memorizza(…, 1, 40, 200,
        ' …, "mousedown", …), entrata.ritorno, then memorizza(…, 1, 40, 200, …, "mouseup", …),
        ' entrata.ritorno. If the button is moved between press and release, the two records
        ' differ in their coordinates too.
        memorizza(True, sel, "c", 1, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' entrata.ritorno also follows every release, so one click on buttons 1 to 60 leads to two
        ' ritorno calls.
        entrata.ritorno()
    End Sub
    Private Sub puls2_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 2, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls3_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 3, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls4_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 4, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls5_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 5, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls6_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 6, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls7_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 7, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls8_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A button that receives MouseDown captures the mouse, so the release is raised on pt8
        ' even if the pointer has left it. It reports index 8 with pt8's own Left and Top, not the
        ' place where the pointer was let go.
        memorizza(True, sel, "c", 8, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls9_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Only e.Button is read from the event data; e.X and e.Y are ignored. Where on the button
        ' the pointer was pressed or released is therefore not passed on.
        memorizza(True, sel, "c", 9, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls10_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 10, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls11_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 11, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls12_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 12, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls13_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 13, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls14_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' For a right release on pt14 at Left 150, Top 75, the call is memorizza(True, 2, "c", 14,
        ' 150, 75, …, "mouseup", …). Only the event name separates it from the press record for
        ' the same button and position.
        memorizza(True, sel, "c", 14, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls15_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 15, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls16_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 16, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls17_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 17, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls18_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 18, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls19_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 19, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls20_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 20, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls21_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 21, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls22_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A middle release on pt22 sends sel 0 with "mouseup". So does a release of any button
        ' other than left or right, so those presses and releases cannot be told apart by code.
        memorizza(True, sel, "c", 22, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls23_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 23, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls24_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 24, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls25_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 25, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls26_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 26, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls27_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 27, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls28_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' The release literal 28 must equal the press literal in puls28. Both are typed by hand,
        ' and a mismatch would pair a "mousedown" for one index with a "mouseup" for another.
        memorizza(True, sel, "c", 28, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls29_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 29, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls30_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 30, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls31_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 31, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls32_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Index 32 closes the first range on the release side as well. A left release at Left 0,
        ' Top 0 sends memorizza(True, 1, "c", 32, 0, 0, …, "mouseup", …).
        memorizza(True, sel, "c", 32, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls33_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' The release handler for 33 carries no group note, unlike its press handler. The
        ' statements are still the same shape as in every other release handler.
        memorizza(True, sel, "c", 33, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls34_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 34, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls35_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A right click on pt35 at Left 90, Top 30 sends two calls with sel 2, index 35 and the
        ' same coordinates, first with "mousedown" and then with "mouseup".
        memorizza(True, sel, "c", 35, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls36_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 36, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls37_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 37, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls38_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 38, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls39_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 39, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls40_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 40, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls41_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 41, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls42_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 42, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls43_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 43, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls44_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 44, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls45_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' Index 45 also closes its range on the release side. A left release at Left 500, Top 260
        ' gives memorizza(True, 1, "c", 45, 500, 260, …, "mouseup", …).
        memorizza(True, sel, "c", 45, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls46_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' The release handler for 46 opens the range 46 to 52 on the release side. Its only
        ' difference from its neighbours is the literal 46.
        memorizza(True, sel, "c", 46, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls47_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 47, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls48_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 48, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls49_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 49, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls50_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 50, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls51_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 51, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls52_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 52, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls53_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' The release handler for 53 is one of only eight in the range 53 to 64, since release
        ' wiring stops at 60.
        memorizza(True, sel, "c", 53, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls54_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 54, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls55_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 55, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls56_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 56, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls57_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 57, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls58_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 58, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub puls59_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        memorizza(True, sel, "c", 59, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    ''' <summary>
    ''' This is the last handler in the module; index 60 is the highest that ever reaches memorizza
    ''' with "mouseup".
    ''' </summary>
    Private Sub puls60_up(sender As Object, e As MouseEventArgs)
        Dim sel As Integer = 0
        If (e.Button = MouseButtons.Left) Then sel = 1
        If (e.Button = MouseButtons.Right) Then sel = 2
        ' A left release on pt60 at Left 220, Top 480 sends memorizza(True, 1, "c", 60, 220, 480,
        ' …, "mouseup", …).
        memorizza(True, sel, "c", 60, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' As in every handler here, entrata.ritorno runs only after memorizza returns without an
        ' exception, so a failing memorizza call also skips this step.
        entrata.ritorno()
    End Sub
End Module
