''' <summary>
''' Fills the shared array mag_imm_picturebox with picture-box controls taken from four forms, so
''' other code can reach up to 383 boxes by one running index instead of by form and control name.
''' The single routine, carica_mag_imm, writes slots 1 to 100 from MagnifierForm1, 101 to 200 from
''' MagnifierForm2, 201 to 300 from MagnifierForm3 and 301 to 383 from MagnifierForm4, each block in
''' ascending control number. It reads nothing back from the array and changes no other state, so
''' any code that walks the array by index has to run after it. Slot 0 and every slot above 383 are
''' left as they were.
''' </summary>
Module carica_mag_imm_picturebox

#Region "caricare picturebox mag imm nella matrice"

    ''' <summary>
    ''' Fills the table with one straight assignment per slot, with no loop and no lookup, so the
    ''' mapping is fixed when the code is compiled. For n from 1 to 383, slot n gets PictureBox
    ''' number ((n - 1) Mod 100) + 1 on form number ((n - 1) \ 100) + 1. For n = 257 that gives (256
    ''' Mod 100) + 1 = 57 on form (256 \ 100) + 1 = 3, which is MagnifierForm3.PictureBox57. The
    ''' array needs an upper bound of at least 383. Otherwise the first assignment past the bound
    ''' throws IndexOutOfRangeException, and every slot after it keeps its earlier value.
    ''' </summary>
    Public Sub carica_mag_imm()

        ' The numbering starts at 1, so on the first form slot n equals the control's own number:
        ' n = 37 reads MagnifierForm1.PictureBox37. The lowercase picturebox1 names the same
        ' member as PictureBox1 would, because Visual Basic identifiers ignore case.
        mag_imm_picturebox(1) = MagnifierForm1.picturebox1
        mag_imm_picturebox(2) = MagnifierForm1.PictureBox2
        mag_imm_picturebox(3) = MagnifierForm1.PictureBox3
        mag_imm_picturebox(4) = MagnifierForm1.PictureBox4
        mag_imm_picturebox(5) = MagnifierForm1.PictureBox5

        ' The blank lines group the statements in fives only to make them easier to read. No code
        ' depends on the grouping, and this group simply continues the count at slot 6 with
        ' PictureBox6.
        mag_imm_picturebox(6) = MagnifierForm1.PictureBox6
        mag_imm_picturebox(7) = MagnifierForm1.PictureBox7
        mag_imm_picturebox(8) = MagnifierForm1.PictureBox8
        mag_imm_picturebox(9) = MagnifierForm1.PictureBox9
        mag_imm_picturebox(10) = MagnifierForm1.PictureBox10

        mag_imm_picturebox(11) = MagnifierForm1.PictureBox11
        mag_imm_picturebox(12) = MagnifierForm1.PictureBox12
        mag_imm_picturebox(13) = MagnifierForm1.PictureBox13
        mag_imm_picturebox(14) = MagnifierForm1.PictureBox14
        mag_imm_picturebox(15) = MagnifierForm1.PictureBox15

        mag_imm_picturebox(16) = MagnifierForm1.PictureBox16
        mag_imm_picturebox(17) = MagnifierForm1.PictureBox17
        mag_imm_picturebox(18) = MagnifierForm1.PictureBox18
        mag_imm_picturebox(19) = MagnifierForm1.PictureBox19
        mag_imm_picturebox(20) = MagnifierForm1.PictureBox20

        mag_imm_picturebox(21) = MagnifierForm1.PictureBox21
        mag_imm_picturebox(22) = MagnifierForm1.PictureBox22
        mag_imm_picturebox(23) = MagnifierForm1.PictureBox23
        mag_imm_picturebox(24) = MagnifierForm1.PictureBox24
        mag_imm_picturebox(25) = MagnifierForm1.PictureBox25

        ' Within a form the slot order follows the number in the control's name, not any position
        ' on screen. Slots 26 to 30 address PictureBox26 to PictureBox30 wherever those boxes sit
        ' on the form.
        mag_imm_picturebox(26) = MagnifierForm1.PictureBox26
        mag_imm_picturebox(27) = MagnifierForm1.PictureBox27
        mag_imm_picturebox(28) = MagnifierForm1.PictureBox28
        mag_imm_picturebox(29) = MagnifierForm1.PictureBox29
        mag_imm_picturebox(30) = MagnifierForm1.PictureBox30

        mag_imm_picturebox(31) = MagnifierForm1.PictureBox31
        mag_imm_picturebox(32) = MagnifierForm1.PictureBox32
        mag_imm_picturebox(33) = MagnifierForm1.PictureBox33
        mag_imm_picturebox(34) = MagnifierForm1.PictureBox34
        mag_imm_picturebox(35) = MagnifierForm1.PictureBox35

        mag_imm_picturebox(36) = MagnifierForm1.PictureBox36
        mag_imm_picturebox(37) = MagnifierForm1.PictureBox37
        mag_imm_picturebox(38) = MagnifierForm1.PictureBox38
        mag_imm_picturebox(39) = MagnifierForm1.PictureBox39
        mag_imm_picturebox(40) = MagnifierForm1.PictureBox40

        mag_imm_picturebox(41) = MagnifierForm1.PictureBox41
        mag_imm_picturebox(42) = MagnifierForm1.PictureBox42
        mag_imm_picturebox(43) = MagnifierForm1.PictureBox43
        mag_imm_picturebox(44) = MagnifierForm1.PictureBox44
        mag_imm_picturebox(45) = MagnifierForm1.PictureBox45

        ' Each slot receives the value the form member has at the moment this line runs. If the
        ' form's PictureBox46 member later points at a different control, slot 46 still holds the
        ' earlier one until this routine runs again.
        mag_imm_picturebox(46) = MagnifierForm1.PictureBox46
        mag_imm_picturebox(47) = MagnifierForm1.PictureBox47
        mag_imm_picturebox(48) = MagnifierForm1.PictureBox48
        mag_imm_picturebox(49) = MagnifierForm1.PictureBox49
        mag_imm_picturebox(50) = MagnifierForm1.PictureBox50

        mag_imm_picturebox(51) = MagnifierForm1.PictureBox51
        mag_imm_picturebox(52) = MagnifierForm1.PictureBox52
        mag_imm_picturebox(53) = MagnifierForm1.PictureBox53
        mag_imm_picturebox(54) = MagnifierForm1.PictureBox54
        mag_imm_picturebox(55) = MagnifierForm1.PictureBox55

        mag_imm_picturebox(56) = MagnifierForm1.PictureBox56
        mag_imm_picturebox(57) = MagnifierForm1.PictureBox57
        mag_imm_picturebox(58) = MagnifierForm1.PictureBox58
        mag_imm_picturebox(59) = MagnifierForm1.PictureBox59
        mag_imm_picturebox(60) = MagnifierForm1.PictureBox60

        mag_imm_picturebox(61) = MagnifierForm1.PictureBox61
        mag_imm_picturebox(62) = MagnifierForm1.PictureBox62
        mag_imm_picturebox(63) = MagnifierForm1.PictureBox63
        mag_imm_picturebox(64) = MagnifierForm1.PictureBox64
        mag_imm_picturebox(65) = MagnifierForm1.PictureBox65

        mag_imm_picturebox(66) = MagnifierForm1.PictureBox66
        mag_imm_picturebox(67) = MagnifierForm1.PictureBox67
        mag_imm_picturebox(68) = MagnifierForm1.PictureBox68
        mag_imm_picturebox(69) = MagnifierForm1.PictureBox69
        mag_imm_picturebox(70) = MagnifierForm1.PictureBox70

        mag_imm_picturebox(71) = MagnifierForm1.PictureBox71
        mag_imm_picturebox(72) = MagnifierForm1.PictureBox72
        mag_imm_picturebox(73) = MagnifierForm1.PictureBox73
        mag_imm_picturebox(74) = MagnifierForm1.PictureBox74
        mag_imm_picturebox(75) = MagnifierForm1.PictureBox75

        ' Any caller that turns a slot back into a form and a box must use the same formula. For
        ' slot 79: (78 \ 100) + 1 = 1 and (78 Mod 100) + 1 = 79, giving
        ' MagnifierForm1.PictureBox79, as assigned here.
        mag_imm_picturebox(76) = MagnifierForm1.PictureBox76
        mag_imm_picturebox(77) = MagnifierForm1.PictureBox77
        mag_imm_picturebox(78) = MagnifierForm1.PictureBox78
        mag_imm_picturebox(79) = MagnifierForm1.PictureBox79
        mag_imm_picturebox(80) = MagnifierForm1.PictureBox80

        mag_imm_picturebox(81) = MagnifierForm1.PictureBox81
        mag_imm_picturebox(82) = MagnifierForm1.PictureBox82
        mag_imm_picturebox(83) = MagnifierForm1.PictureBox83
        mag_imm_picturebox(84) = MagnifierForm1.PictureBox84
        mag_imm_picturebox(85) = MagnifierForm1.PictureBox85

        mag_imm_picturebox(86) = MagnifierForm1.PictureBox86
        mag_imm_picturebox(87) = MagnifierForm1.PictureBox87
        mag_imm_picturebox(88) = MagnifierForm1.PictureBox88
        mag_imm_picturebox(89) = MagnifierForm1.PictureBox89
        mag_imm_picturebox(90) = MagnifierForm1.PictureBox90

        mag_imm_picturebox(91) = MagnifierForm1.PictureBox91
        mag_imm_picturebox(92) = MagnifierForm1.PictureBox92
        mag_imm_picturebox(93) = MagnifierForm1.PictureBox93
        mag_imm_picturebox(94) = MagnifierForm1.PictureBox94
        mag_imm_picturebox(95) = MagnifierForm1.PictureBox95

        mag_imm_picturebox(96) = MagnifierForm1.PictureBox96
        mag_imm_picturebox(97) = MagnifierForm1.PictureBox97
        mag_imm_picturebox(98) = MagnifierForm1.PictureBox98
        mag_imm_picturebox(99) = MagnifierForm1.PictureBox99
        ' Slot 100 closes the first form. For slots 1 to 100 the index is also the control number,
        ' but from slot 101 on, 100 has to be subtracted for each completed form.
        mag_imm_picturebox(100) = MagnifierForm1.PictureBox100

        '101-200
        mag_imm_picturebox(101) = MagnifierForm2.picturebox1
        ' The second form continues from its own picturebox1 in slot 101. Here slot n maps to
        ' control n - 100, so slot 102 takes PictureBox2 and slot 150 takes PictureBox50.
        mag_imm_picturebox(102) = MagnifierForm2.PictureBox2
        mag_imm_picturebox(103) = MagnifierForm2.PictureBox3
        mag_imm_picturebox(104) = MagnifierForm2.PictureBox4
        mag_imm_picturebox(105) = MagnifierForm2.PictureBox5

        mag_imm_picturebox(106) = MagnifierForm2.PictureBox6
        mag_imm_picturebox(107) = MagnifierForm2.PictureBox7
        mag_imm_picturebox(108) = MagnifierForm2.PictureBox8
        mag_imm_picturebox(109) = MagnifierForm2.PictureBox9
        mag_imm_picturebox(110) = MagnifierForm2.PictureBox10

        mag_imm_picturebox(111) = MagnifierForm2.PictureBox11
        mag_imm_picturebox(112) = MagnifierForm2.PictureBox12
        mag_imm_picturebox(113) = MagnifierForm2.PictureBox13
        mag_imm_picturebox(114) = MagnifierForm2.PictureBox14
        mag_imm_picturebox(115) = MagnifierForm2.PictureBox15

        mag_imm_picturebox(116) = MagnifierForm2.PictureBox16
        mag_imm_picturebox(117) = MagnifierForm2.PictureBox17
        mag_imm_picturebox(118) = MagnifierForm2.PictureBox18
        mag_imm_picturebox(119) = MagnifierForm2.PictureBox19
        mag_imm_picturebox(120) = MagnifierForm2.PictureBox20

        mag_imm_picturebox(121) = MagnifierForm2.PictureBox21
        mag_imm_picturebox(122) = MagnifierForm2.PictureBox22
        mag_imm_picturebox(123) = MagnifierForm2.PictureBox23
        mag_imm_picturebox(124) = MagnifierForm2.PictureBox24
        mag_imm_picturebox(125) = MagnifierForm2.PictureBox25

        mag_imm_picturebox(126) = MagnifierForm2.PictureBox26
        ' Slot 127 shows the offset for this form: (126 \ 100) + 1 = 2 picks MagnifierForm2, and
        ' (126 Mod 100) + 1 = 27 picks PictureBox27.
        mag_imm_picturebox(127) = MagnifierForm2.PictureBox27
        mag_imm_picturebox(128) = MagnifierForm2.PictureBox28
        mag_imm_picturebox(129) = MagnifierForm2.PictureBox29
        mag_imm_picturebox(130) = MagnifierForm2.PictureBox30

        mag_imm_picturebox(131) = MagnifierForm2.PictureBox31
        mag_imm_picturebox(132) = MagnifierForm2.PictureBox32
        mag_imm_picturebox(133) = MagnifierForm2.PictureBox33
        mag_imm_picturebox(134) = MagnifierForm2.PictureBox34
        mag_imm_picturebox(135) = MagnifierForm2.PictureBox35

        mag_imm_picturebox(136) = MagnifierForm2.PictureBox36
        mag_imm_picturebox(137) = MagnifierForm2.PictureBox37
        mag_imm_picturebox(138) = MagnifierForm2.PictureBox38
        mag_imm_picturebox(139) = MagnifierForm2.PictureBox39
        mag_imm_picturebox(140) = MagnifierForm2.PictureBox40

        mag_imm_picturebox(141) = MagnifierForm2.PictureBox41
        mag_imm_picturebox(142) = MagnifierForm2.PictureBox42
        mag_imm_picturebox(143) = MagnifierForm2.PictureBox43
        mag_imm_picturebox(144) = MagnifierForm2.PictureBox44
        mag_imm_picturebox(145) = MagnifierForm2.PictureBox45

        mag_imm_picturebox(146) = MagnifierForm2.PictureBox46
        mag_imm_picturebox(147) = MagnifierForm2.PictureBox47
        mag_imm_picturebox(148) = MagnifierForm2.PictureBox48
        mag_imm_picturebox(149) = MagnifierForm2.PictureBox49
        mag_imm_picturebox(150) = MagnifierForm2.PictureBox50

        mag_imm_picturebox(151) = MagnifierForm2.PictureBox51
        mag_imm_picturebox(152) = MagnifierForm2.PictureBox52
        mag_imm_picturebox(153) = MagnifierForm2.PictureBox53
        mag_imm_picturebox(154) = MagnifierForm2.PictureBox54
        mag_imm_picturebox(155) = MagnifierForm2.PictureBox55

        mag_imm_picturebox(156) = MagnifierForm2.PictureBox56
        mag_imm_picturebox(157) = MagnifierForm2.PictureBox57
        mag_imm_picturebox(158) = MagnifierForm2.PictureBox58
        mag_imm_picturebox(159) = MagnifierForm2.PictureBox59
        mag_imm_picturebox(160) = MagnifierForm2.PictureBox60

        mag_imm_picturebox(161) = MagnifierForm2.PictureBox61
        mag_imm_picturebox(162) = MagnifierForm2.PictureBox62
        mag_imm_picturebox(163) = MagnifierForm2.PictureBox63
        mag_imm_picturebox(164) = MagnifierForm2.PictureBox64
        mag_imm_picturebox(165) = MagnifierForm2.PictureBox65

        mag_imm_picturebox(166) = MagnifierForm2.PictureBox66
        mag_imm_picturebox(167) = MagnifierForm2.PictureBox67
        mag_imm_picturebox(168) = MagnifierForm2.PictureBox68
        mag_imm_picturebox(169) = MagnifierForm2.PictureBox69
        mag_imm_picturebox(170) = MagnifierForm2.PictureBox70

        mag_imm_picturebox(171) = MagnifierForm2.PictureBox71
        mag_imm_picturebox(172) = MagnifierForm2.PictureBox72
        mag_imm_picturebox(173) = MagnifierForm2.PictureBox73
        mag_imm_picturebox(174) = MagnifierForm2.PictureBox74
        mag_imm_picturebox(175) = MagnifierForm2.PictureBox75

        ' Slots 176 to 180 hold MagnifierForm2 controls 76 to 80. Code that takes a slot index
        ' from user input or a loop counter reaches these boxes without knowing which form owns
        ' them.
        mag_imm_picturebox(176) = MagnifierForm2.PictureBox76
        mag_imm_picturebox(177) = MagnifierForm2.PictureBox77
        mag_imm_picturebox(178) = MagnifierForm2.PictureBox78
        mag_imm_picturebox(179) = MagnifierForm2.PictureBox79
        mag_imm_picturebox(180) = MagnifierForm2.PictureBox80

        mag_imm_picturebox(181) = MagnifierForm2.PictureBox81
        mag_imm_picturebox(182) = MagnifierForm2.PictureBox82
        mag_imm_picturebox(183) = MagnifierForm2.PictureBox83
        mag_imm_picturebox(184) = MagnifierForm2.PictureBox84
        mag_imm_picturebox(185) = MagnifierForm2.PictureBox85

        mag_imm_picturebox(186) = MagnifierForm2.PictureBox86
        mag_imm_picturebox(187) = MagnifierForm2.PictureBox87
        mag_imm_picturebox(188) = MagnifierForm2.PictureBox88
        mag_imm_picturebox(189) = MagnifierForm2.PictureBox89
        mag_imm_picturebox(190) = MagnifierForm2.PictureBox90

        mag_imm_picturebox(191) = MagnifierForm2.PictureBox91
        mag_imm_picturebox(192) = MagnifierForm2.PictureBox92
        mag_imm_picturebox(193) = MagnifierForm2.PictureBox93
        mag_imm_picturebox(194) = MagnifierForm2.PictureBox94
        mag_imm_picturebox(195) = MagnifierForm2.PictureBox95

        mag_imm_picturebox(196) = MagnifierForm2.PictureBox96
        mag_imm_picturebox(197) = MagnifierForm2.PictureBox97
        mag_imm_picturebox(198) = MagnifierForm2.PictureBox98
        mag_imm_picturebox(199) = MagnifierForm2.PictureBox99
        ' Slot 200 is the last one from MagnifierForm2. The hundred-slot boundary is what lets
        ' integer division choose the form: (200 - 1) \ 100 = 1 gives form 2, while (201 - 1) \
        ' 100 = 2 gives form 3.
        mag_imm_picturebox(200) = MagnifierForm2.PictureBox100

        '201-300
        mag_imm_picturebox(201) = MagnifierForm3.PictureBox1
        ' MagnifierForm3 fills slots 201 to 300 with an offset of 200. Slot 202 is PictureBox2 and
        ' slot 299 is PictureBox99.
        mag_imm_picturebox(202) = MagnifierForm3.PictureBox2
        mag_imm_picturebox(203) = MagnifierForm3.PictureBox3
        mag_imm_picturebox(204) = MagnifierForm3.PictureBox4
        mag_imm_picturebox(205) = MagnifierForm3.PictureBox5

        mag_imm_picturebox(206) = MagnifierForm3.PictureBox6
        mag_imm_picturebox(207) = MagnifierForm3.PictureBox7
        mag_imm_picturebox(208) = MagnifierForm3.PictureBox8
        mag_imm_picturebox(209) = MagnifierForm3.PictureBox9
        mag_imm_picturebox(210) = MagnifierForm3.PictureBox10

        mag_imm_picturebox(211) = MagnifierForm3.PictureBox11
        mag_imm_picturebox(212) = MagnifierForm3.PictureBox12
        mag_imm_picturebox(213) = MagnifierForm3.PictureBox13
        mag_imm_picturebox(214) = MagnifierForm3.PictureBox14
        mag_imm_picturebox(215) = MagnifierForm3.PictureBox15

        mag_imm_picturebox(216) = MagnifierForm3.PictureBox16
        mag_imm_picturebox(217) = MagnifierForm3.PictureBox17
        mag_imm_picturebox(218) = MagnifierForm3.PictureBox18
        mag_imm_picturebox(219) = MagnifierForm3.PictureBox19
        mag_imm_picturebox(220) = MagnifierForm3.PictureBox20

        mag_imm_picturebox(221) = MagnifierForm3.PictureBox21
        mag_imm_picturebox(222) = MagnifierForm3.PictureBox22
        mag_imm_picturebox(223) = MagnifierForm3.PictureBox23
        mag_imm_picturebox(224) = MagnifierForm3.PictureBox24
        mag_imm_picturebox(225) = MagnifierForm3.PictureBox25

        mag_imm_picturebox(226) = MagnifierForm3.PictureBox26
        mag_imm_picturebox(227) = MagnifierForm3.PictureBox27
        mag_imm_picturebox(228) = MagnifierForm3.PictureBox28
        mag_imm_picturebox(229) = MagnifierForm3.PictureBox29
        mag_imm_picturebox(230) = MagnifierForm3.PictureBox30

        mag_imm_picturebox(231) = MagnifierForm3.PictureBox31
        mag_imm_picturebox(232) = MagnifierForm3.PictureBox32
        mag_imm_picturebox(233) = MagnifierForm3.PictureBox33
        mag_imm_picturebox(234) = MagnifierForm3.PictureBox34
        mag_imm_picturebox(235) = MagnifierForm3.PictureBox35

        ' Slot 238 is a worked case for this block: (237 \ 100) + 1 = 3 selects MagnifierForm3,
        ' and (237 Mod 100) + 1 = 38 selects PictureBox38.
        mag_imm_picturebox(236) = MagnifierForm3.PictureBox36
        mag_imm_picturebox(237) = MagnifierForm3.PictureBox37
        mag_imm_picturebox(238) = MagnifierForm3.PictureBox38
        mag_imm_picturebox(239) = MagnifierForm3.PictureBox39
        mag_imm_picturebox(240) = MagnifierForm3.PictureBox40

        mag_imm_picturebox(241) = MagnifierForm3.PictureBox41
        mag_imm_picturebox(242) = MagnifierForm3.PictureBox42
        mag_imm_picturebox(243) = MagnifierForm3.PictureBox43
        mag_imm_picturebox(244) = MagnifierForm3.PictureBox44
        mag_imm_picturebox(245) = MagnifierForm3.PictureBox45

        mag_imm_picturebox(246) = MagnifierForm3.PictureBox46
        mag_imm_picturebox(247) = MagnifierForm3.PictureBox47
        mag_imm_picturebox(248) = MagnifierForm3.PictureBox48
        mag_imm_picturebox(249) = MagnifierForm3.PictureBox49
        mag_imm_picturebox(250) = MagnifierForm3.PictureBox50

        mag_imm_picturebox(251) = MagnifierForm3.PictureBox51
        mag_imm_picturebox(252) = MagnifierForm3.PictureBox52
        mag_imm_picturebox(253) = MagnifierForm3.PictureBox53
        mag_imm_picturebox(254) = MagnifierForm3.PictureBox54
        mag_imm_picturebox(255) = MagnifierForm3.PictureBox55

        ' Slot 257 is the example traced at the top of the routine. It holds
        ' MagnifierForm3.PictureBox57, which confirms the formula within the third block.
        mag_imm_picturebox(256) = MagnifierForm3.PictureBox56
        mag_imm_picturebox(257) = MagnifierForm3.PictureBox57
        mag_imm_picturebox(258) = MagnifierForm3.PictureBox58
        mag_imm_picturebox(259) = MagnifierForm3.PictureBox59
        mag_imm_picturebox(260) = MagnifierForm3.PictureBox60

        mag_imm_picturebox(261) = MagnifierForm3.PictureBox61
        mag_imm_picturebox(262) = MagnifierForm3.PictureBox62
        mag_imm_picturebox(263) = MagnifierForm3.PictureBox63
        mag_imm_picturebox(264) = MagnifierForm3.PictureBox64
        mag_imm_picturebox(265) = MagnifierForm3.PictureBox65

        mag_imm_picturebox(266) = MagnifierForm3.PictureBox66
        mag_imm_picturebox(267) = MagnifierForm3.PictureBox67
        mag_imm_picturebox(268) = MagnifierForm3.PictureBox68
        mag_imm_picturebox(269) = MagnifierForm3.PictureBox69
        mag_imm_picturebox(270) = MagnifierForm3.PictureBox70

        mag_imm_picturebox(271) = MagnifierForm3.PictureBox71
        mag_imm_picturebox(272) = MagnifierForm3.PictureBox72
        mag_imm_picturebox(273) = MagnifierForm3.PictureBox73
        mag_imm_picturebox(274) = MagnifierForm3.PictureBox74
        mag_imm_picturebox(275) = MagnifierForm3.PictureBox75

        mag_imm_picturebox(276) = MagnifierForm3.PictureBox76
        mag_imm_picturebox(277) = MagnifierForm3.PictureBox77
        mag_imm_picturebox(278) = MagnifierForm3.PictureBox78
        mag_imm_picturebox(279) = MagnifierForm3.PictureBox79
        mag_imm_picturebox(280) = MagnifierForm3.PictureBox80

        mag_imm_picturebox(281) = MagnifierForm3.PictureBox81
        mag_imm_picturebox(282) = MagnifierForm3.PictureBox82
        mag_imm_picturebox(283) = MagnifierForm3.PictureBox83
        mag_imm_picturebox(284) = MagnifierForm3.PictureBox84
        mag_imm_picturebox(285) = MagnifierForm3.PictureBox85

        mag_imm_picturebox(286) = MagnifierForm3.PictureBox86
        mag_imm_picturebox(287) = MagnifierForm3.PictureBox87
        mag_imm_picturebox(288) = MagnifierForm3.PictureBox88
        mag_imm_picturebox(289) = MagnifierForm3.PictureBox89
        mag_imm_picturebox(290) = MagnifierForm3.PictureBox90

        mag_imm_picturebox(291) = MagnifierForm3.PictureBox91
        mag_imm_picturebox(292) = MagnifierForm3.PictureBox92
        mag_imm_picturebox(293) = MagnifierForm3.PictureBox93
        mag_imm_picturebox(294) = MagnifierForm3.PictureBox94
        mag_imm_picturebox(295) = MagnifierForm3.PictureBox95

        mag_imm_picturebox(296) = MagnifierForm3.PictureBox96
        mag_imm_picturebox(297) = MagnifierForm3.PictureBox97
        mag_imm_picturebox(298) = MagnifierForm3.PictureBox98
        mag_imm_picturebox(299) = MagnifierForm3.PictureBox99
        ' Slot 300 closes the third full block of a hundred. After this the pattern goes on with
        ' an offset of 300, but the fourth block is shorter than the others.
        mag_imm_picturebox(300) = MagnifierForm3.PictureBox100

        '301-400
        mag_imm_picturebox(301) = MagnifierForm4.PictureBox1
        ' MagnifierForm4 supplies slots 301 and up with an offset of 300. Its PictureBox1 sits in
        ' slot 301, slot 302 takes PictureBox2, and slot 350 takes PictureBox50.
        mag_imm_picturebox(302) = MagnifierForm4.PictureBox2
        mag_imm_picturebox(303) = MagnifierForm4.PictureBox3
        mag_imm_picturebox(304) = MagnifierForm4.PictureBox4
        mag_imm_picturebox(305) = MagnifierForm4.PictureBox5

        mag_imm_picturebox(306) = MagnifierForm4.PictureBox6
        mag_imm_picturebox(307) = MagnifierForm4.PictureBox7
        mag_imm_picturebox(308) = MagnifierForm4.PictureBox8
        mag_imm_picturebox(309) = MagnifierForm4.PictureBox9
        mag_imm_picturebox(310) = MagnifierForm4.PictureBox10

        mag_imm_picturebox(311) = MagnifierForm4.PictureBox11
        mag_imm_picturebox(312) = MagnifierForm4.PictureBox12
        mag_imm_picturebox(313) = MagnifierForm4.PictureBox13
        mag_imm_picturebox(314) = MagnifierForm4.PictureBox14
        mag_imm_picturebox(315) = MagnifierForm4.PictureBox15

        mag_imm_picturebox(316) = MagnifierForm4.PictureBox16
        mag_imm_picturebox(317) = MagnifierForm4.PictureBox17
        mag_imm_picturebox(318) = MagnifierForm4.PictureBox18
        mag_imm_picturebox(319) = MagnifierForm4.PictureBox19
        mag_imm_picturebox(320) = MagnifierForm4.PictureBox20

        mag_imm_picturebox(321) = MagnifierForm4.PictureBox21
        mag_imm_picturebox(322) = MagnifierForm4.PictureBox22
        mag_imm_picturebox(323) = MagnifierForm4.PictureBox23
        mag_imm_picturebox(324) = MagnifierForm4.PictureBox24
        mag_imm_picturebox(325) = MagnifierForm4.PictureBox25

        ' Slot 327 follows the same rule: (326 \ 100) + 1 = 4 gives MagnifierForm4, and (326 Mod
        ' 100) + 1 = 27 gives PictureBox27.
        mag_imm_picturebox(326) = MagnifierForm4.PictureBox26
        mag_imm_picturebox(327) = MagnifierForm4.PictureBox27
        mag_imm_picturebox(328) = MagnifierForm4.PictureBox28
        mag_imm_picturebox(329) = MagnifierForm4.PictureBox29
        mag_imm_picturebox(330) = MagnifierForm4.PictureBox30

        mag_imm_picturebox(331) = MagnifierForm4.PictureBox31
        mag_imm_picturebox(332) = MagnifierForm4.PictureBox32
        mag_imm_picturebox(333) = MagnifierForm4.PictureBox33
        mag_imm_picturebox(334) = MagnifierForm4.PictureBox34
        mag_imm_picturebox(335) = MagnifierForm4.PictureBox35

        mag_imm_picturebox(336) = MagnifierForm4.PictureBox36
        mag_imm_picturebox(337) = MagnifierForm4.PictureBox37
        mag_imm_picturebox(338) = MagnifierForm4.PictureBox38
        mag_imm_picturebox(339) = MagnifierForm4.PictureBox39
        mag_imm_picturebox(340) = MagnifierForm4.PictureBox40

        mag_imm_picturebox(341) = MagnifierForm4.PictureBox41
        mag_imm_picturebox(342) = MagnifierForm4.PictureBox42
        mag_imm_picturebox(343) = MagnifierForm4.PictureBox43
        mag_imm_picturebox(344) = MagnifierForm4.PictureBox44
        mag_imm_picturebox(345) = MagnifierForm4.PictureBox45

        mag_imm_picturebox(346) = MagnifierForm4.PictureBox46
        mag_imm_picturebox(347) = MagnifierForm4.PictureBox47
        mag_imm_picturebox(348) = MagnifierForm4.PictureBox48
        mag_imm_picturebox(349) = MagnifierForm4.PictureBox49
        mag_imm_picturebox(350) = MagnifierForm4.PictureBox50

        mag_imm_picturebox(351) = MagnifierForm4.PictureBox51
        mag_imm_picturebox(352) = MagnifierForm4.PictureBox52
        mag_imm_picturebox(353) = MagnifierForm4.PictureBox53
        mag_imm_picturebox(354) = MagnifierForm4.PictureBox54
        mag_imm_picturebox(355) = MagnifierForm4.PictureBox55

        mag_imm_picturebox(356) = MagnifierForm4.PictureBox56
        mag_imm_picturebox(357) = MagnifierForm4.PictureBox57
        mag_imm_picturebox(358) = MagnifierForm4.PictureBox58
        mag_imm_picturebox(359) = MagnifierForm4.PictureBox59
        ' Slot 360 traces as (359 \ 100) + 1 = 4 and (359 Mod 100) + 1 = 60, which is
        ' MagnifierForm4.PictureBox60.
        mag_imm_picturebox(360) = MagnifierForm4.PictureBox60

        mag_imm_picturebox(361) = MagnifierForm4.PictureBox61
        mag_imm_picturebox(362) = MagnifierForm4.PictureBox62
        mag_imm_picturebox(363) = MagnifierForm4.PictureBox63
        mag_imm_picturebox(364) = MagnifierForm4.PictureBox64
        mag_imm_picturebox(365) = MagnifierForm4.PictureBox65

        mag_imm_picturebox(366) = MagnifierForm4.PictureBox66
        mag_imm_picturebox(367) = MagnifierForm4.PictureBox67
        mag_imm_picturebox(368) = MagnifierForm4.PictureBox68
        mag_imm_picturebox(369) = MagnifierForm4.PictureBox69
        mag_imm_picturebox(370) = MagnifierForm4.PictureBox70

        ' From here the routine has only thirteen slots left to fill, 371 to 383. A caller working
        ' out the last valid index must use 383, not the 400 that a full fourth block would give.
        mag_imm_picturebox(371) = MagnifierForm4.PictureBox71
        mag_imm_picturebox(372) = MagnifierForm4.PictureBox72
        mag_imm_picturebox(373) = MagnifierForm4.PictureBox73
        mag_imm_picturebox(374) = MagnifierForm4.PictureBox74
        mag_imm_picturebox(375) = MagnifierForm4.PictureBox75

        mag_imm_picturebox(376) = MagnifierForm4.PictureBox76
        mag_imm_picturebox(377) = MagnifierForm4.PictureBox77
        mag_imm_picturebox(378) = MagnifierForm4.PictureBox78
        mag_imm_picturebox(379) = MagnifierForm4.PictureBox79
        mag_imm_picturebox(380) = MagnifierForm4.PictureBox80

        mag_imm_picturebox(381) = MagnifierForm4.PictureBox81
        mag_imm_picturebox(382) = MagnifierForm4.PictureBox82
        ' Slot 383 takes MagnifierForm4.PictureBox83 and is the last slot this routine fills. The
        ' fourth form gives 83 boxes where each of the others gives 100, so any loop over the
        ' array that expects a control in every slot should stop at 383. Slots above 383 keep
        ' whatever they held before, and no PictureBox on this form numbered above 83 is placed in
        ' the array by this routine.
        mag_imm_picturebox(383) = MagnifierForm4.PictureBox83

    End Sub

#End Region

End Module
