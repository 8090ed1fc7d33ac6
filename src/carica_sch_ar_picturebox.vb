''' <summary>
''' Fills the shared sch_ar_picturebox array with references to the numbered picture boxes of the
''' sch_ar and sch_ar2 screens, so other code can reach any of them through one index instead of a
''' control name. Boxes of sch_ar take slots 1 to 70, and boxes of sch_ar2 take slots 101 to 182,
''' where the slot is 100 plus the box number. Nothing is created or moved. Only references are
''' stored, so the array and the forms point at the same control objects, and a change made through
''' either one shows on screen. carica_sch_ar has to run before any code reads the array.
''' </summary>
Module carica_sch_ar_picturebox

    ''' <summary>
    ''' Each slot is assigned by name, so a picture box that is removed or renamed on either form
    ''' becomes a compile error here. This routine never writes slots 0 or 71 to 100. They keep
    ''' whatever they held before, which is Nothing for slots no other code has set, so a loop over
    ''' the full range has to skip them.
    ''' </summary>
    Public Sub carica_sch_ar()
        ' Using the form class name sch_ar as an object refers to the Visual Basic default
        ' instance of that form, which is created on first access if it does not exist yet. The
        ' stored boxes belong to that default instance only. A form opened with New sch_ar has its
        ' own separate boxes, which this array never sees.
        sch_ar_picturebox(1) = MathExercises.sch_ar.PictureBox1
        ' From here to slot 70 the index equals the number in the control name, so slot n holds
        ' sch_ar.PictureBox n; for example, slot 42 holds PictureBox42.
        sch_ar_picturebox(2) = MathExercises.sch_ar.PictureBox2
        sch_ar_picturebox(3) = MathExercises.sch_ar.PictureBox3
        sch_ar_picturebox(4) = MathExercises.sch_ar.PictureBox4
        sch_ar_picturebox(5) = MathExercises.sch_ar.PictureBox5
        sch_ar_picturebox(6) = MathExercises.sch_ar.PictureBox6
        sch_ar_picturebox(7) = MathExercises.sch_ar.PictureBox7
        sch_ar_picturebox(8) = MathExercises.sch_ar.PictureBox8
        sch_ar_picturebox(9) = MathExercises.sch_ar.PictureBox9
        sch_ar_picturebox(10) = MathExercises.sch_ar.PictureBox10
        sch_ar_picturebox(11) = MathExercises.sch_ar.PictureBox11
        sch_ar_picturebox(12) = MathExercises.sch_ar.PictureBox12
        sch_ar_picturebox(13) = MathExercises.sch_ar.PictureBox13
        sch_ar_picturebox(14) = MathExercises.sch_ar.PictureBox14
        sch_ar_picturebox(15) = MathExercises.sch_ar.PictureBox15
        sch_ar_picturebox(16) = MathExercises.sch_ar.PictureBox16
        sch_ar_picturebox(17) = MathExercises.sch_ar.PictureBox17
        sch_ar_picturebox(18) = MathExercises.sch_ar.PictureBox18
        sch_ar_picturebox(19) = MathExercises.sch_ar.PictureBox19
        sch_ar_picturebox(20) = MathExercises.sch_ar.PictureBox20
        sch_ar_picturebox(21) = MathExercises.sch_ar.PictureBox21
        sch_ar_picturebox(22) = MathExercises.sch_ar.PictureBox22
        sch_ar_picturebox(23) = MathExercises.sch_ar.PictureBox23
        sch_ar_picturebox(24) = MathExercises.sch_ar.PictureBox24
        sch_ar_picturebox(25) = MathExercises.sch_ar.PictureBox25
        sch_ar_picturebox(26) = MathExercises.sch_ar.PictureBox26
        sch_ar_picturebox(27) = MathExercises.sch_ar.PictureBox27
        sch_ar_picturebox(28) = MathExercises.sch_ar.PictureBox28
        sch_ar_picturebox(29) = MathExercises.sch_ar.PictureBox29
        sch_ar_picturebox(30) = MathExercises.sch_ar.PictureBox30
        sch_ar_picturebox(31) = MathExercises.sch_ar.PictureBox31
        sch_ar_picturebox(32) = MathExercises.sch_ar.PictureBox32
        sch_ar_picturebox(33) = MathExercises.sch_ar.PictureBox33
        sch_ar_picturebox(34) = MathExercises.sch_ar.PictureBox34
        sch_ar_picturebox(35) = MathExercises.sch_ar.PictureBox35
        sch_ar_picturebox(36) = MathExercises.sch_ar.PictureBox36
        sch_ar_picturebox(37) = MathExercises.sch_ar.PictureBox37
        sch_ar_picturebox(38) = MathExercises.sch_ar.PictureBox38
        sch_ar_picturebox(39) = MathExercises.sch_ar.PictureBox39
        sch_ar_picturebox(40) = MathExercises.sch_ar.PictureBox40
        sch_ar_picturebox(41) = MathExercises.sch_ar.PictureBox41
        sch_ar_picturebox(42) = MathExercises.sch_ar.PictureBox42
        sch_ar_picturebox(43) = MathExercises.sch_ar.PictureBox43
        sch_ar_picturebox(44) = MathExercises.sch_ar.PictureBox44
        sch_ar_picturebox(45) = MathExercises.sch_ar.PictureBox45
        sch_ar_picturebox(46) = MathExercises.sch_ar.PictureBox46
        sch_ar_picturebox(47) = MathExercises.sch_ar.PictureBox47
        sch_ar_picturebox(48) = MathExercises.sch_ar.PictureBox48
        sch_ar_picturebox(49) = MathExercises.sch_ar.PictureBox49
        sch_ar_picturebox(50) = MathExercises.sch_ar.PictureBox50
        sch_ar_picturebox(51) = MathExercises.sch_ar.PictureBox51
        sch_ar_picturebox(52) = MathExercises.sch_ar.PictureBox52
        sch_ar_picturebox(53) = MathExercises.sch_ar.PictureBox53
        sch_ar_picturebox(54) = MathExercises.sch_ar.PictureBox54
        sch_ar_picturebox(55) = MathExercises.sch_ar.PictureBox55
        sch_ar_picturebox(56) = MathExercises.sch_ar.PictureBox56
        sch_ar_picturebox(57) = MathExercises.sch_ar.PictureBox57
        sch_ar_picturebox(58) = MathExercises.sch_ar.PictureBox58
        sch_ar_picturebox(59) = MathExercises.sch_ar.PictureBox59
        sch_ar_picturebox(60) = MathExercises.sch_ar.PictureBox60
        sch_ar_picturebox(61) = MathExercises.sch_ar.PictureBox61
        sch_ar_picturebox(62) = MathExercises.sch_ar.PictureBox62
        sch_ar_picturebox(63) = MathExercises.sch_ar.PictureBox63
        sch_ar_picturebox(64) = MathExercises.sch_ar.PictureBox64
        sch_ar_picturebox(65) = MathExercises.sch_ar.PictureBox65
        sch_ar_picturebox(66) = MathExercises.sch_ar.PictureBox66
        sch_ar_picturebox(67) = MathExercises.sch_ar.PictureBox67
        sch_ar_picturebox(68) = MathExercises.sch_ar.PictureBox68
        sch_ar_picturebox(69) = MathExercises.sch_ar.PictureBox69
        ' PictureBox70 is the last box read from sch_ar. The gap up to 100 keeps the two screens
        ' apart: any slot from 1 to 70 comes from sch_ar and any slot from 101 to 182 comes from
        ' sch_ar2, so the screen can be told from the index alone.
        sch_ar_picturebox(70) = MathExercises.sch_ar.PictureBox70

        ' Boxes of sch_ar2 are shifted by 100: PictureBox1 goes to slot 101, and PictureBox37 goes
        ' to 100 + 37 = 137. This is the first reference to the sch_ar2 default instance in this
        ' routine, so that form is created here if it does not exist yet.
        sch_ar_picturebox(101) = MathExercises.sch_ar2.PictureBox1
        sch_ar_picturebox(102) = MathExercises.sch_ar2.PictureBox2
        sch_ar_picturebox(103) = MathExercises.sch_ar2.PictureBox3
        sch_ar_picturebox(104) = MathExercises.sch_ar2.PictureBox4
        sch_ar_picturebox(105) = MathExercises.sch_ar2.PictureBox5
        sch_ar_picturebox(106) = MathExercises.sch_ar2.PictureBox6
        sch_ar_picturebox(107) = MathExercises.sch_ar2.PictureBox7
        sch_ar_picturebox(108) = MathExercises.sch_ar2.PictureBox8
        sch_ar_picturebox(109) = MathExercises.sch_ar2.PictureBox9
        sch_ar_picturebox(110) = MathExercises.sch_ar2.PictureBox10
        sch_ar_picturebox(111) = MathExercises.sch_ar2.PictureBox11
        sch_ar_picturebox(112) = MathExercises.sch_ar2.PictureBox12
        sch_ar_picturebox(113) = MathExercises.sch_ar2.PictureBox13
        sch_ar_picturebox(114) = MathExercises.sch_ar2.PictureBox14
        sch_ar_picturebox(115) = MathExercises.sch_ar2.PictureBox15
        sch_ar_picturebox(116) = MathExercises.sch_ar2.PictureBox16
        sch_ar_picturebox(117) = MathExercises.sch_ar2.PictureBox17
        sch_ar_picturebox(118) = MathExercises.sch_ar2.PictureBox18
        sch_ar_picturebox(119) = MathExercises.sch_ar2.PictureBox19
        sch_ar_picturebox(120) = MathExercises.sch_ar2.PictureBox20
        sch_ar_picturebox(121) = MathExercises.sch_ar2.PictureBox21
        sch_ar_picturebox(122) = MathExercises.sch_ar2.PictureBox22
        sch_ar_picturebox(123) = MathExercises.sch_ar2.PictureBox23
        sch_ar_picturebox(124) = MathExercises.sch_ar2.PictureBox24
        sch_ar_picturebox(125) = MathExercises.sch_ar2.PictureBox25
        sch_ar_picturebox(126) = MathExercises.sch_ar2.PictureBox26
        sch_ar_picturebox(127) = MathExercises.sch_ar2.PictureBox27
        sch_ar_picturebox(128) = MathExercises.sch_ar2.PictureBox28
        sch_ar_picturebox(129) = MathExercises.sch_ar2.PictureBox29
        sch_ar_picturebox(130) = MathExercises.sch_ar2.PictureBox30
        sch_ar_picturebox(131) = MathExercises.sch_ar2.PictureBox31
        sch_ar_picturebox(132) = MathExercises.sch_ar2.PictureBox32
        sch_ar_picturebox(133) = MathExercises.sch_ar2.PictureBox33
        sch_ar_picturebox(134) = MathExercises.sch_ar2.PictureBox34
        sch_ar_picturebox(135) = MathExercises.sch_ar2.PictureBox35
        sch_ar_picturebox(136) = MathExercises.sch_ar2.PictureBox36
        sch_ar_picturebox(137) = MathExercises.sch_ar2.PictureBox37
        sch_ar_picturebox(138) = MathExercises.sch_ar2.PictureBox38
        sch_ar_picturebox(139) = MathExercises.sch_ar2.PictureBox39
        sch_ar_picturebox(140) = MathExercises.sch_ar2.PictureBox40
        sch_ar_picturebox(141) = MathExercises.sch_ar2.PictureBox41
        sch_ar_picturebox(142) = MathExercises.sch_ar2.PictureBox42
        sch_ar_picturebox(143) = MathExercises.sch_ar2.PictureBox43
        sch_ar_picturebox(144) = MathExercises.sch_ar2.PictureBox44
        sch_ar_picturebox(145) = MathExercises.sch_ar2.PictureBox45
        sch_ar_picturebox(146) = MathExercises.sch_ar2.PictureBox46
        sch_ar_picturebox(147) = MathExercises.sch_ar2.PictureBox47
        sch_ar_picturebox(148) = MathExercises.sch_ar2.PictureBox48
        sch_ar_picturebox(149) = MathExercises.sch_ar2.PictureBox49
        sch_ar_picturebox(150) = MathExercises.sch_ar2.PictureBox50
        ' Each slot is tied to a control name, not to where the box sits on screen, so renaming
        ' boxes on sch_ar2 changes which box a slot reaches. For example, swapping the names of
        ' PictureBox51 and PictureBox52 swaps what slots 151 and 152 point to.
        sch_ar_picturebox(151) = MathExercises.sch_ar2.PictureBox51
        sch_ar_picturebox(152) = MathExercises.sch_ar2.PictureBox52
        sch_ar_picturebox(153) = MathExercises.sch_ar2.PictureBox53
        sch_ar_picturebox(154) = MathExercises.sch_ar2.PictureBox54
        sch_ar_picturebox(155) = MathExercises.sch_ar2.PictureBox55
        sch_ar_picturebox(156) = MathExercises.sch_ar2.PictureBox56
        sch_ar_picturebox(157) = MathExercises.sch_ar2.PictureBox57
        sch_ar_picturebox(158) = MathExercises.sch_ar2.PictureBox58
        sch_ar_picturebox(159) = MathExercises.sch_ar2.PictureBox59
        sch_ar_picturebox(160) = MathExercises.sch_ar2.PictureBox60
        sch_ar_picturebox(161) = MathExercises.sch_ar2.PictureBox61
        sch_ar_picturebox(162) = MathExercises.sch_ar2.PictureBox62
        sch_ar_picturebox(163) = MathExercises.sch_ar2.PictureBox63
        sch_ar_picturebox(164) = MathExercises.sch_ar2.PictureBox64
        sch_ar_picturebox(165) = MathExercises.sch_ar2.PictureBox65
        sch_ar_picturebox(166) = MathExercises.sch_ar2.PictureBox66
        sch_ar_picturebox(167) = MathExercises.sch_ar2.PictureBox67
        sch_ar_picturebox(168) = MathExercises.sch_ar2.PictureBox68
        sch_ar_picturebox(169) = MathExercises.sch_ar2.PictureBox69
        ' sch_ar2 supplies twelve more boxes than sch_ar, so this block runs past slot 170 and
        ' ends at 182.
        sch_ar_picturebox(170) = MathExercises.sch_ar2.PictureBox70
        sch_ar_picturebox(171) = MathExercises.sch_ar2.PictureBox71
        sch_ar_picturebox(172) = MathExercises.sch_ar2.PictureBox72
        sch_ar_picturebox(173) = MathExercises.sch_ar2.PictureBox73
        sch_ar_picturebox(174) = MathExercises.sch_ar2.PictureBox74
        sch_ar_picturebox(175) = MathExercises.sch_ar2.PictureBox75
        sch_ar_picturebox(176) = MathExercises.sch_ar2.PictureBox76
        sch_ar_picturebox(177) = MathExercises.sch_ar2.PictureBox77
        sch_ar_picturebox(178) = MathExercises.sch_ar2.PictureBox78
        sch_ar_picturebox(179) = MathExercises.sch_ar2.PictureBox79
        sch_ar_picturebox(180) = MathExercises.sch_ar2.PictureBox80
        sch_ar_picturebox(181) = MathExercises.sch_ar2.PictureBox81
        ' Slot 182 is the highest index written here, so the shared array must have an upper bound
        ' of at least 182, or this line throws IndexOutOfRangeException. A further box,
        ' PictureBox83, would go to slot 183 and need a larger array.
        sch_ar_picturebox(182) = MathExercises.sch_ar2.PictureBox82
    End Sub

End Module
