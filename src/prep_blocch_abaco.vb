''' <summary>
''' Builds and reads the on-screen manipulatives for place-value exercises: an abacus with ten beads
''' per rod, base-ten blocks (units, rods, flats and, in one routine, thousand cubes), dice-like dot
''' boxes, shuffled cards and a numbered grid. A number is split into decimal digits, and each digit
''' sets how many controls of its group are visible; abaco_calc_num reads the beads back into a
''' number. Layout goes through the calc_posx/calc_posy helpers and the prep_imm, prep_la and
''' prep_disegno builders. Most routines then address the new pictures in the shared pt array by
''' fixed index ranges, so they rely on those builders filling pt from 1 in call order. The abacus
''' routines give each rod ten consecutive controls: rod k uses indexes 10k+1 to 10k+10.
''' </summary>
Module prep_blocch_abaco
''' <summary>
''' Sets the beads of an existing abacus to show num_da_rappr. The number is scaled by 100 so that
''' two decimal places become whole digits. It is then peeled off from the highest place, one digit
''' per rod. Example with 3 integer and 2 decimal rods: 123.45 becomes 12345, the divisors run from
''' 10^4 down to 10^0, and the digits are 1, 2, 3, 4, 5. With one decimal rod the last divisor is
''' 10, so the hundredths are dropped.
''' </summary>
Public Sub abaco_rappr_num(Contr, aste_int, aste_d, num_da_rappr)
    Dim w = Contr
    Dim resto_string As Object = New Object(aste_int + aste_d - 1) {}
    Dim resto_r = num_da_rappr * 100
    For SharedIndex = 0 To aste_int + aste_d - 1
        ' Int keeps the whole count for the current place. A number with more integer digits than
        ' rods leaves a value above 9 in the first slot, and the display below shows at most ten
        ' beads for it.
        resto_string(SharedIndex) = Int(resto_r / 10 ^ (aste_int + 1 - SharedIndex))
        resto_r = resto_r - resto_string(SharedIndex) * 10 ^ (aste_int + 1 - SharedIndex)
        ' Rounding the remainder to a whole number removes the small fraction that Double
        ' arithmetic with ^ can leave, so the next Int doesn't lose a unit.
        resto_r = CLng(resto_r)
    Next
    Dim rapp As String = ""
    For SharedIndex = 0 To UBound(resto_string)
        rapp = rapp & resto_string(SharedIndex)
    Next

    ' Rod k owns controls 10k+1 to 10k+10. The first d of them are shown for digit d and the rest
    ' are hidden. Example: digit 3 on rod 1 shows 11, 12 and 13 and hides 14 to 20.
    For SharedInnerIndex = 0 To aste_int + aste_d - 1
        For SharedIndex = 1 To 10
            If SharedIndex <= resto_string(SharedInnerIndex) Then w(SharedIndex + SharedInnerIndex * 10).Visible = True
            If SharedIndex > resto_string(SharedInnerIndex) Then w(SharedIndex + SharedInnerIndex * 10).Visible = False
        Next
    Next
End Sub
''' <summary>
''' Reads the abacus back: it counts the visible beads of each rod and weights each count by a power
''' of ten. The exponent falls from aste_int−1 for the first rod to −aste_d for the last. With 3
''' integer and 2 decimal rods the weights are 100, 10, 1, 0.1 and 0.01, so counts 1, 2, 3, 4, 5
''' give 123.45, the inverse of abaco_rappr_num.
''' </summary>
Public Function abaco_calc_num(Contr, aste_int, aste_d)
    Dim w = Contr, c = aste_int + aste_d
    Dim resto_string As Object = New Object(c - 1) {}, r As Object = 0, rap
    For SharedInnerIndex = 0 To UBound(resto_string)
        For SharedIndex = 1 To 10
            If w(SharedIndex + SharedInnerIndex * 10).Visible = True Then
                r = r + 1
            End If
        Next
        resto_string(SharedInnerIndex) = r
        ' Reset so that each rod's count starts from zero.
        r = 0
    Next
    For SharedIndex = 0 To UBound(resto_string)
        rap = rap + resto_string(SharedIndex) * 10 ^ (UBound(resto_string) - aste_d - SharedIndex)
    Next
    abaco_calc_num = rap
End Function
''' <summary>
''' Builds a complete abacus in a larg×alt area at (x, y): a header label per rod, the rods, ten
''' beads per rod, a frame picture and a yellow label holding num. It then shows the beads for num.
''' The rod count is aste_int + aste_d, and the headers are taken from ls so that the last integer
''' rod is always "u" and the decimal rods follow as "d" and "c".
''' </summary>
Public Sub p_abaco(larg, alt, x, y, aste_int, aste_d, num)
    Dim l = larg, a = 70, c = x, d = y
    Dim rs As Object = New Object(aste_int + aste_d - 1) {}
    ' Place-value abbreviations from highest to lowest, ending with the units and two decimal
    ' places. The window taken from this array keeps aste_int at 10 or less and aste_d at 2 or
    ' less; larger values move the index outside the array.
    Dim ls As Object = {"G", "hM", "daM", "M", "hk", "dak", "k", "h", "da", "u", "d", "c"}
    ' Example: aste_int = 3 gives inizx = 11 − 5 = 6, so rs starts at ls(7): h, da, u, then d and
    ' c for two decimal rods.
    Dim inizx As Object = UBound(ls) - (aste_int + 2)
    For SharedIndex = 0 To UBound(rs)
        rs(SharedIndex) = ls(inizx + SharedIndex + 1)
    Next
    Dim lmax = 40, dist_l = 30
    ' Leaves a margin of one thirtieth of the width on each side and splits the rest into equal
    ' columns, one per rod. Example with larg = 300 and 5 rods: the margin is 10 and the column
    ' 56, so the 40-wide header's left edge is x + 10 + 28 − 20 = x + 18, centring it on the
    ' column.
    Dim distcol = l / 30
    Dim w As Object = (l - 2 * distcol) / (UBound(rs) + 1)
    Dim x1 As Object = c + distcol + w / 2 - lmax / 2
    Dim y1 = d + 35
    Dim calib2 = 1
    Dim calib1 As Object = UBound(rs) + 1

    Dim sopra_0 As Object = New Object(aste_int + aste_d - 1) {}
    ' Integer rods get white headers and decimal rods dark cyan, matching the black/red split of
    ' the rods below.
    For SharedIndex = 0 To UBound(sopra_0)
        If SharedIndex < aste_int Then sopra_0(SharedIndex) = Color.White
        If SharedIndex >= aste_int Then sopra_0(SharedIndex) = Color.DarkCyan
    Next

    Dim ds = {2}
    Dim rot = {1}
    Dim dc As Color() = {Color.Black}
    Dim dif As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
    Dim lab = {lmax}
    Dim dist_lab = {dist_l}

    Dim x_lab = ExerciseEngine.calc_posx(x1, w, calib2, calib1), y_lab = ExerciseEngine.calc_posy(y1, w, calib2, calib1)
    Dim tx = rs, di = sopra_0
    prep_la.ApplyLabelLayout(dist_lab, lab, tx, x_lab, y_lab, di, dif, ds, rot, dc)
    ' Raises the headers just created so that later pictures don't cover them; LabelSlots is
    ' indexed from 1.
    For SharedIndex = 1 To UBound(x_lab) + 1
        LabelSlots(SharedIndex).BringToFront()
    Next

    ' Rods are 4 wide and as tall as alt rounded down to a multiple of 10. Their top sits hp1
    ' above y + 15.
    Dim wp1 = 4, hp1 = Int(alt / 10) * 10
    distcol = l / 30
    Dim w1 As Object = (l - 2 * distcol) / (UBound(rs) + 1)
    Dim x11 As Object = c + distcol + w1 / 2 - wp1 / 2
    Dim y11 = d + 15 - hp1
    Dim calib21 = 1
    Dim calib11 As Object = UBound(rs) + 1
    Dim col_aste As Object = New Object(aste_int + aste_d - 1) {}
    For SharedIndex = 0 To UBound(col_aste)
        If SharedIndex < aste_int Then col_aste(SharedIndex) = Color.Black
        If SharedIndex >= aste_int Then col_aste(SharedIndex) = Color.Red
    Next
    Dim rot_aste = {1}
    Dim dista_aste As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l_aste = {wp1}, a_aste = {hp1}
    Dim x_aste = ExerciseEngine.calc_posx(x11, w1, calib21, calib11), y_aste = ExerciseEngine.calc_posy(y11, w1, calib21, calib11)
    Dim di_aste = col_aste
    prep_imm.p_p1_t(a_aste, l_aste, x_aste, y_aste, dista_aste, rot_aste, di_aste)

    ' The bead side is the integer part of alt/10, used for both width and height, so ten beads
    ' fill a rod of height hp1.
    Dim resto_rap = Int(alt / 10), resto_num As Object = Int(alt / 10)
    distcol = l / 30
    Dim alt_p = resto_num
    Dim w2 As Object = (l - 2 * distcol) / (aste_int + aste_d)
    x11 = c + distcol + w2 / 2 - resto_rap / 2
    Dim yy = d + 15 - resto_num
    calib21 = 10
    calib11 = UBound(rs) + 1

    Dim rap As Object = New Object((aste_int + aste_d) * 10 - 1) {}
    Dim resto_string As Object = New Object(aste_int + aste_d - 1) {}

    ' The bead picture depends on the place. Decimal places, the unit group (u, k, M, G), the tens
    ' group and the hundreds group each use their own picture, so beads of equal rank look the
    ' same across thousands and millions.
    For SharedIndex = 0 To UBound(resto_string)
        If rs(SharedIndex) = "c" Or rs(SharedIndex) = "d" Then resto_string(SharedIndex) = MagnifierForm1.PictureBox29.Image
        If rs(SharedIndex) = "u" Or rs(SharedIndex) = "k" Or rs(SharedIndex) = "M" Or rs(SharedIndex) = "G" Then resto_string(SharedIndex) = MagnifierForm1.PictureBox26.Image
        If rs(SharedIndex) = "da" Or rs(SharedIndex) = "dak" Or rs(SharedIndex) = "daM" Then resto_string(SharedIndex) = MagnifierForm1.PictureBox27.Image
        If rs(SharedIndex) = "h" Or rs(SharedIndex) = "hk" Or rs(SharedIndex) = "hM" Then resto_string(SharedIndex) = MagnifierForm1.PictureBox28.Image
    Next
    ' Fills rap so that rod k's ten slots, k·10 to k·10+9, all carry that rod's bead picture; p_im
    ' receives one picture per bead.
    For SharedInnerIndex = 0 To UBound(resto_string)
        For SharedIndex = 0 To 9
            Dim contr = SharedIndex + SharedInnerIndex * 10
            rap(contr) = resto_string(SharedInnerIndex)
        Next
    Next
    Dim fc(0) As Integer
    Dim dista As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l1 = {resto_rap}, a1 = {resto_num}
    Dim x1p = ExerciseEngine.calc2_posx(x11, w2, calib21, calib11), y1p = ExerciseEngine.calc2_posy(yy, alt_p, calib21, calib11)
    Dim vimp = rap
    prep_imm.p_im(a1, l1, x1p, y1p, vimp, dista, fc)
    ' This assumes the beads are pt(1) to pt(10 × rods), the same numbering the visibility loop
    ' below uses.
    For SharedIndex = 1 To (aste_int + aste_d) * 10
        pt(SharedIndex).BringToFront()
    Next

    Dim fc5(0) As Integer
    Dim dista5 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    ' Frame picture, larg wide and 70 high, placed at the area's top-left corner (x, y).
    Dim l15 = {l}, a15 = {a}, x15 = {c}, y15 = {d}, v5 = {MagnifierForm1.PictureBox25.Image}
    prep_imm.p_im(a15, l15, x15, y15, v5, dista5, fc5)
    Dim num_imm As Object = New Object(aste_int + aste_d - 1) {}
    ' Same digit split as abaco_rappr_num (scale by 100, divisors from 10^(aste_int+1) down). Here
    ' it is applied to the beads just created in pt rather than to a passed control array.
    Dim divisore As Object = num * 100
    For SharedIndex = 0 To aste_int + aste_d - 1
        num_imm(SharedIndex) = Int(divisore / 10 ^ (aste_int + 1 - SharedIndex))
        divisore = divisore - num_imm(SharedIndex) * 10 ^ (aste_int + 1 - SharedIndex)
        divisore = CLng(divisore)
    Next
    For SharedInnerIndex = 0 To aste_int + aste_d - 1
        For SharedIndex = 1 To 10
            If SharedIndex <= num_imm(SharedInnerIndex) Then pt(SharedIndex + SharedInnerIndex * 10).Visible = True
            If SharedIndex > num_imm(SharedInnerIndex) Then pt(SharedIndex + SharedInnerIndex * 10).Visible = False
        Next
    Next

    Dim ds1 = {2}
    Dim rot1 = {1}

    Dim dc1 As Color() = {Color.Black}
    Dim dif1 As Font() = {New Font("courier", 12 * HeightScale, FontStyle.Bold)}
    ' The label's width grows by 22 per rod. It sits at the rods' top, y + 15 − hp1, and shows num
    ' itself.
    Dim lab1 = {(aste_int + aste_d) * 22}
    Dim dist_lab1 = {30}

    Dim x_lab1 = {c}
    Dim y_lab1 = {d + 15 - hp1}
    Dim di1 = {Color.Yellow}
    Dim tx1 = {num}

    prep_la.ApplyLabelLayout(dist_lab1, lab1, tx1, x_lab1, y_lab1, di1, dif1, ds1, rot1, dc1)
End Sub
''' <summary>
''' Lays out a base-ten block set for display only: nine unit cubes, nine rods and nine flats of
''' shrinking size, then three coloured background strips. It disables all 27 blocks. The colour
''' loops hard-code pt 1–9, 10–18 and 19–27, so they expect the three p_im calls to fill pt in that
''' order.
''' </summary>
Public Sub p_blocchi_0()
    Dim fc(0) As Integer, dista As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}

    Dim l = {30}, a = {30}, x = calc_posx(10, 60, 1, 9), y = calc_posy(500, 60, 1, 9), v = {MagnifierForm1.PictureBox24.Image}
    prep_imm.p_im(a, l, x, y, v, dista, fc)
    For SharedIndex = 1 To 9
        pt(SharedIndex).backcolor = Color.Violet
    Next

    Dim fc1(0) As Integer, dista1 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l_a = {30}, a_a = {160}, x_a = calc_posx(10, 60, 1, 9), y_a = calc_posy(290, 60, 1, 9), v_a = {MagnifierForm1.PictureBox23.Image}
    prep_imm.p_im(a_a, l_a, x_a, y_a, v_a, dista1, fc1)
    For SharedIndex = 10 To 18
        pt(SharedIndex).backcolor = Color.Orange
    Next

    Dim fc2(0) As Integer, dista2 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim uni = 100
    ' Flats shrink by 10, from 160 down to 80, and each sits 5 lower than the one before, which
    ' gives a stepped stack.
    Dim l_b = {160, 150, 140, 130, 120, 110, 100, 90, 80}, a_b = {160, 150, 140, 130, 120, 110, 100, 90, 80}
    Dim x_b = calc_posx(10, 55, 1, 9), y_b = {uni + 0, uni + 5, uni + 10, uni + 15, uni + 20, uni + 25, uni + 30, uni + 35, uni + 40}
    Dim v_b = {MagnifierForm1.PictureBox22.Image}
    prep_imm.p_im(a_b, l_b, x_b, y_b, v_b, dista2, fc2)
    For SharedIndex = 19 To 27
        pt(SharedIndex).backcolor = Color.GreenYellow
    Next

    Dim fc3 = {1}, dista3 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l3 = {576, 576, 576}, a3 = {200, 200, 200}
    ' Three 576×200 strips placed through calc_posx/calc_posy and filled with the flat, rod and
    ' unit colours, in that order.
    Dim x3 = calc_posx(2, 60, 3, 1), y3 = calc_posy(70, 204, 3, 1)
    Dim cc3 = {Color.GreenYellow, Color.Orange, Color.Violet}
    prep_imm.p_im_bis(a3, l3, x3, y3, dista3, fc3, cc3)
    For SharedIndex = 1 To 27
        pt(SharedIndex).Enabled = False
    Next
End Sub

''' <summary>
''' Same layout and digit display as p_blocchi_1, except that the block controls keep their default
''' background colour.
''' </summary>
Public Sub p_blocchi_1_vecchia(num)
    Dim fc(0) As Integer, dista As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}

    Dim l = {30}, a = {30}, x = calc_posx(10, 60, 1, 9), y = calc_posy(500, 60, 1, 9), v = {MagnifierForm1.PictureBox24.Image}
    prep_imm.p_im(a, l, x, y, v, dista, fc)

    Dim fc1(0) As Integer, dista1 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l_a = {30}, a_a = {160}, x_a = calc_posx(10, 60, 1, 9), y_a = calc_posy(290, 60, 1, 9), v_a = {MagnifierForm1.PictureBox23.Image}
    prep_imm.p_im(a_a, l_a, x_a, y_a, v_a, dista1, fc1)

    Dim fc2(0) As Integer, dista2 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim uni = 100
    Dim l_b = {160, 150, 140, 130, 120, 110, 100, 90, 80}, a_b = {160, 150, 140, 130, 120, 110, 100, 90, 80}
    Dim x_b = calc_posx(10, 60, 1, 9), y_b = {uni + 0, uni + 5, uni + 10, uni + 15, uni + 20, uni + 25, uni + 30, uni + 35, uni + 40}
    Dim v_b = {MagnifierForm1.PictureBox22.Image}
    prep_imm.p_im(a_b, l_b, x_b, y_b, v_b, dista2, fc2)

    Dim fc3 = {1}, dista3 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l3 = {576, 576, 576}, a3 = {200, 200, 70}
    Dim x3 = calc_posx(2, 60, 3, 1), y3 = calc_posy(70, 204, 3, 1)
    Dim v3 = {MagnifierForm1.PictureBox4.Image, MagnifierForm1.PictureBox1.Image, MagnifierForm1.PictureBox3.Image}
    prep_imm.p_im(a3, l3, x3, y3, v3, dista3, fc3)
    For SharedIndex = 28 To 30
        pt(SharedIndex).image = Nothing
    Next
    pt(28).backcolor = Color.GreenYellow
    pt(29).backcolor = Color.Orange
    pt(30).backcolor = Color.Violet
    For SharedIndex = 1 To 27
        pt(SharedIndex).Enabled = False
    Next
    For SharedIndex = 1 To 27
        pt(SharedIndex).Visible = False
    Next
    For SharedIndex = 1 To 3
        pt(27 + SharedIndex).Enabled = False
    Next
    Dim num_imm(2) As Object
    Dim divisore As Object = num
    For SharedIndex = 0 To 2
        num_imm(SharedIndex) = Int(divisore / (10 ^ (2 - SharedIndex)))
        divisore = divisore - num_imm(SharedIndex) * (10 ^ (2 - SharedIndex))
    Next
    For SharedIndex = 19 To 18 + num_imm(0)
        pt(SharedIndex).Visible = True
    Next
    For SharedIndex = 10 To 9 + num_imm(1)
        pt(SharedIndex).Visible = True
    Next
    For SharedIndex = 1 To 0 + num_imm(2)
        pt(SharedIndex).Visible = True
    Next
End Sub
''' <summary>
''' Shows num (0 to 999) as base-ten blocks. It builds nine of each block kind plus three column
''' pictures and hides every block. It then reveals as many flats, rods and units as num has
''' hundreds, tens and units. A value of 1000 or more gives a hundreds digit above 9, and the flat
''' loop then reaches pt(28) and beyond.
''' </summary>
Public Sub p_blocchi_1(num)
    Dim fc(0) As Integer, dista As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}

    Dim l = {30}, a = {30}, x = calc_posx(10, 60, 1, 9), y = calc_posy(500, 60, 1, 9), v = {MagnifierForm1.PictureBox24.Image}
    prep_imm.p_im(a, l, x, y, v, dista, fc)
    For SharedIndex = 1 To 9
        pt(SharedIndex).backcolor = Color.Violet
    Next

    Dim fc1(0) As Integer, dista1 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l_a = {30}, a_a = {160}, x_a = calc_posx(10, 60, 1, 9), y_a = calc_posy(290, 60, 1, 9), v_a = {MagnifierForm1.PictureBox23.Image}
    prep_imm.p_im(a_a, l_a, x_a, y_a, v_a, dista1, fc1)
    For SharedIndex = 10 To 18
        pt(SharedIndex).backcolor = Color.Orange
    Next

    Dim fc2(0) As Integer, dista2 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim uni = 100
    Dim l_b = {160, 150, 140, 130, 120, 110, 100, 90, 80}, a_b = {160, 150, 140, 130, 120, 110, 100, 90, 80}
    Dim x_b = calc_posx(10, 60, 1, 9), y_b = {uni + 0, uni + 5, uni + 10, uni + 15, uni + 20, uni + 25, uni + 30, uni + 35, uni + 40}
    Dim v_b = {MagnifierForm1.PictureBox22.Image}
    prep_imm.p_im(a_b, l_b, x_b, y_b, v_b, dista2, fc2)
    For SharedIndex = 19 To 27
        pt(SharedIndex).backcolor = Color.GreenYellow
    Next

    Dim fc3 = {1}, dista3 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l3 = {576, 576, 576}, a3 = {200, 200, 70}
    Dim x3 = calc_posx(2, 60, 3, 1), y3 = calc_posy(70, 204, 3, 1)
    ' These column pictures become pt 28–30, and their images are cleared straight after, so only
    ' the background colours remain.
    Dim v3 = {MagnifierForm1.PictureBox4.Image, MagnifierForm1.PictureBox1.Image, MagnifierForm1.PictureBox3.Image}
    prep_imm.p_im(a3, l3, x3, y3, v3, dista3, fc3)
    For SharedIndex = 28 To 30
        pt(SharedIndex).image = Nothing
    Next
    pt(28).backcolor = Color.GreenYellow
    pt(29).backcolor = Color.Orange
    pt(30).backcolor = Color.Violet
    For SharedIndex = 1 To 27
        pt(SharedIndex).Enabled = False
    Next
    For SharedIndex = 1 To 27
        pt(SharedIndex).Visible = False
    Next
    For SharedIndex = 1 To 3
        pt(27 + SharedIndex).Enabled = False
    Next
    Dim num_imm(2) As Object
    Dim divisore As Object = num
    ' Splits num into hundreds, tens and units. Example 247: the digits 2, 4, 7 make pt 19–20
    ' (flats), 10–13 (rods) and 1–7 (units) visible. A zero digit gives a loop such as 19 To 18,
    ' which runs no times.
    For SharedIndex = 0 To 2
        num_imm(SharedIndex) = Int(divisore / (10 ^ (2 - SharedIndex)))
        divisore = divisore - num_imm(SharedIndex) * (10 ^ (2 - SharedIndex))
    Next
    For SharedIndex = 19 To 18 + num_imm(0)
        pt(SharedIndex).Visible = True
    Next
    For SharedIndex = 10 To 9 + num_imm(1)
        pt(SharedIndex).Visible = True
    Next
    For SharedIndex = 1 To 0 + num_imm(2)
        pt(SharedIndex).Visible = True
    Next
End Sub
''' <summary>
''' Four-place form for 0 to 9999. It adds nine thousand-cubes as pt 28–36, uses smaller unit, rod
''' and flat pieces and four background strips, then shows one block per unit of each digit.
''' </summary>
Public Sub p_blocchi_mille_1(num)
    Dim fc(0) As Integer, dista As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}

    Dim l = {25}, a = {25}, x = calc_posx(10, 60, 1, 9), y = calc_posy(520, 60, 1, 9), v = {MagnifierForm1.PictureBox24.Image}
    prep_imm.p_im(a, l, x, y, v, dista, fc)
    For SharedIndex = 1 To 9
        pt(SharedIndex).backcolor = Color.BlueViolet
    Next

    Dim fc1(0) As Integer, dista1 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l_a = {25}, a_a = {120}, x_a = calc_posx(10, 60, 1, 9), y_a = calc_posy(380, 60, 1, 9), v_a = {MagnifierForm1.PictureBox23.Image}
    prep_imm.p_im(a_a, l_a, x_a, y_a, v_a, dista1, fc1)
    For SharedIndex = 10 To 18
        pt(SharedIndex).backcolor = Color.Orange
    Next

    Dim fc2(0) As Integer, dista2 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim uni1 = 245
    Dim l_b1 = {120, 115, 110, 105, 100, 95, 90, 85, 80}, a_b1 = {120, 115, 110, 105, 100, 95, 90, 85, 80}
    Dim x_b1 = calc_posx(10, 58, 1, 9), y_b1 = {uni1 + 0, uni1 + 5, uni1 + 10, uni1 + 15, uni1 + 20, uni1 + 25, uni1 + 30, uni1 + 35, uni1 + 40}
    Dim v_b1 = {MagnifierForm1.PictureBox22.Image}
    prep_imm.p_im(a_b1, l_b1, x_b1, y_b1, v_b1, dista2, fc2)
    For SharedIndex = 19 To 27
        pt(SharedIndex).backcolor = Color.GreenYellow
    Next
    Dim fc5(0) As Integer, dista5 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l_b3 = {130, 130, 130, 130, 130, 130, 130, 130, 130}, a_b3 = {130, 130, 130, 130, 130, 130, 130, 130, 130}
    ' The last four cubes share x = 600, so they stack on top of one another.
    Dim x_b3 = {10, 150, 290, 420, 550, 600, 600, 600, 600}
    Dim y_b3 = {98, 98, 98, 98, 98, 98, 98, 98, 98}
    Dim v_b3 = {MagnifierForm1.PictureBox21.Image}
    prep_imm.p_im(a_b3, l_b3, x_b3, y_b3, v_b3, dista5, fc5)
    ' The cubes are raised so that they sit over the flats placed before them.
    For SharedIndex = 0 To 8
        pt(28 + SharedIndex).BringToFront()
    Next
    For SharedIndex = 28 To 36
        pt(SharedIndex).backcolor = Color.Magenta
    Next

    Dim fc3 = {1}, dista3 As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
    Dim l3 = {576, 576, 576, 576}, a3 = {140, 130, 130, 40}
    Dim d1 = {2, 2, 2, 2}
    Dim x3 = {96, 240, 375, 510}
    Dim cc3 = {Color.Magenta, Color.GreenYellow, Color.Orange, Color.BlueViolet}
    ' The arguments go in the order height, width, x, y. So d1 (all 2) gives the x positions and
    ' x3 gives the y positions of the four strips.
    prep_imm.p_im_bis(a3, l3, d1, x3, dista3, fc3, cc3)
    For SharedIndex = 1 To 36
        pt(SharedIndex).Enabled = False
    Next
    For SharedIndex = 1 To 36
        pt(SharedIndex).Visible = False
    Next
    For SharedIndex = 1 To 3
        pt(36 + SharedIndex).Enabled = True
    Next
    Dim num_imm(3) As Object
    Dim divisore As Object = num
    ' Splits num into four digits. Example 1305: the digits 1, 3, 0, 5 show cube pt(28), flats
    ' 19–21, no rods and units 1–5.
    For SharedIndex = 0 To 3
        num_imm(SharedIndex) = Int(divisore / (10 ^ (3 - SharedIndex)))
        divisore = divisore - num_imm(SharedIndex) * (10 ^ (3 - SharedIndex))
    Next
    For SharedIndex = 28 To 27 + num_imm(0)
        pt(SharedIndex).Visible = True
    Next
    For SharedIndex = 19 To 18 + num_imm(1)
        pt(SharedIndex).Visible = True
    Next
    For SharedIndex = 10 To 9 + num_imm(2)
        pt(SharedIndex).Visible = True
    Next
    For SharedIndex = 1 To 0 + num_imm(3)
        pt(SharedIndex).Visible = True
    Next
End Sub
''' <summary>
''' Places a grid of tagged pictures through p_im2_tag, at positions from calc_posx/calc_posy. It
''' then places a second set at the same positions, with the fixed value 81 in the slot where the
''' first call took imm. Finally it raises pt from 1 up to the number of positions.
''' </summary>
Public Sub p_carte(x, y, coeff, col, rig, dist_or, dist_vert, imm)
    Dim x1 = calc_posx(x, dist_or, rig, col), y1 = calc_posy(y, dist_vert, rig, col)
    Dim fatt(0) As Integer, coll = {coeff}
    prep_imm.p_im2_tag(x1, y1, imm, coll, fatt)
    ' coll, x1 and y1 are rebuilt rather than reused, so the second call gets fresh arrays holding
    ' the same values.
    coll = {coeff}
    Dim coll1 = {81}
    x1 = calc_posx(x, dist_or, rig, col) : y1 = calc_posy(y, dist_vert, rig, col)
    prep_imm.p_im2_tag(x1, y1, coll1, coll, fatt)
    For SharedIndex = 1 To UBound(x1) + 1
        pt(SharedIndex).BringToFront()
    Next
End Sub
''' <summary>
''' Shuffles screen positions among the controls listed in quali: each control keeps its own picture
''' but takes another's Left/Top pair. Left and Top move together because both arrays are drawn with
''' the same random index.
''' </summary>
Public Sub mescola_carte(quali)
    Dim num(UBound(quali)) As Object, nj(UBound(quali)) As Object
    For SharedIndex = LBound(num) To UBound(num)
        num(SharedIndex) = pt(quali(SharedIndex)).Left
    Next
    For SharedInnerIndex = LBound(nj) To UBound(nj)
        nj(SharedInnerIndex) = pt(quali(SharedInnerIndex)).Top
    Next
    Dim rand_num(UBound(quali)) As Object, rand_nj(UBound(quali)) As Object
    Dim x As Integer
    Randomize()
    ' Draws without replacement: x is picked among the first n − i entries, which are still
    ' unused, and the slot it leaves is filled with the last unused entry. Example with positions
    ' A, B, C: x = 1 takes B and leaves A, C; x = 0 then takes A and leaves C; the last draw takes
    ' C, giving B, A, C. Rnd() is below 1, so x never passes n − 1 − i.
    For SharedIndex = LBound(rand_num) To UBound(rand_num)
        x = Fix((UBound(rand_num) + 1 - SharedIndex) * Rnd())
        rand_num(SharedIndex) = num(x)
        num(x) = num(UBound(num) - SharedIndex)
        rand_nj(SharedIndex) = nj(x)
        nj(x) = nj(UBound(nj) - SharedIndex)
    Next
    ' All cards are hidden while both coordinates change and are shown again afterwards, so none
    ' is painted at a half-updated position.
    For SharedIndex = LBound(quali) To UBound(quali)
        pt(quali(SharedIndex)).Visible = False
    Next
    For SharedIndex = LBound(quali) To UBound(quali)
        pt(quali(SharedIndex)).Left = rand_num(SharedIndex)
    Next
    For SharedIndex = LBound(quali) To UBound(quali)
        pt(quali(SharedIndex)).Top = rand_nj(SharedIndex)
    Next
    For SharedIndex = LBound(quali) To UBound(quali)
        pt(quali(SharedIndex)).Visible = True
    Next
End Sub
''' <summary>
''' Draws a rig_ret × col_ret grid on MainForm with its bottom-left corner at (x, y) and numbers its
''' lines. It places the picture through p_im2_6_bis and shows a rig × col block of cells taken from
''' pt. The grid and numbers are painted straight onto the form through CreateGraphics, so a later
''' repaint of the form erases them.
''' </summary>
Public Sub p_schier(x, y, larg_c, alt_c, rig_ret, col_ret, rig, col, imm, grand_imm, color_a, Brushes_c, num_immagine, dx, dy)

    Dim frm As Object = MainForm
    Dim larg = larg_c * col_ret
    Dim griglia As Object = frm.CreateGraphics
    ' When color_a is Nothing, the 2-pixel pen falls back to the default Color value.
    Dim c As Color = Nothing, coll As Pen = New Pen(If(color_a Is Nothing, c, CType(color_a, Color)), 2)

    Dim x_im = x + dx + rs, y_im = y - dy * HeightScale
    Dim imnumx = {0}
    Dim x_pos = ExerciseEngine.calc2_posx(x_im, larg_c, rig_ret, col_ret), y_pos = ExerciseEngine.calc2_posy(y_im, alt_c, rig_ret, col_ret)
    Dim di = {grand_imm}, fc = {num_immagine}, vidrag = {True}
    prep_imm.p_im2_6_bis(x_pos, y_pos, fc, di, imnumx, vidrag)

    ' Counts the visible pictures in pt. If more than one grid's worth are visible, the cells are
    ' taken from the block after the first rig_ret × col_ret entries; otherwise they start at
    ' pt(1).
    Dim h As Integer = 0, n_v
    For SharedIndex = 1 To UBound(pt)
        If pt(SharedIndex).visible = True Then h = h + 1
    Next
    If h > rig_ret * col_ret Then n_v = col_ret * rig_ret
    If h <= rig_ret * col_ret Then n_v = 0
    ' The cell in row r (1 to rig_ret) and column k (from 0) is pt(r + rig_ret·k + n_v). It is
    ' shown only when r ≤ rig and k < col. Example with rig_ret 5, col_ret 4, rig 2, col 3: rows
    ' 1–2 of columns 0–2 (six cells) are visible and the other 14 are hidden.
    For SharedInnerIndex = 0 To col_ret - 1
        For SharedIndex = 1 To rig_ret
            If SharedIndex <= rig And SharedInnerIndex <= col - 1 Then pt(SharedIndex + rig_ret * SharedInnerIndex + n_v).Visible = True
            If SharedIndex > rig Or SharedInnerIndex > col - 1 Then pt(SharedIndex + rig_ret * SharedInnerIndex + n_v).Visible = False
        Next
    Next
    ' The paint that hiding the cards leaves runs before the grid is drawn, not over it.
    Application.DoEvents()

    ' Draw the grid
    For SharedIndex = 0 To rig_ret
        ' Draws rig_ret + 1 horizontal lines, rising by alt_c from y. Logical coordinates are
        ' scaled by rs in x and by HeightScale in y only at drawing time.
        Dim x1 = x, y1 = y - alt_c * SharedIndex, x2 = x + larg, y2 = y1
        griglia.DrawLine(coll, CInt(x1 * rs), CInt(y1 * HeightScale), CInt(x2 * rs), CInt(y2 * HeightScale))

    Next

    Dim alt = alt_c * rig_ret
    For SharedIndex = 0 To col_ret
        ' Draws col_ret + 1 vertical lines, spaced larg_c apart and running alt_c·rig_ret up from
        ' y.
        Dim x1 = x + larg_c * SharedIndex, y1 = y, x2 = x1, y2 = y - alt
        griglia.DrawLine(coll, CInt(x1 * rs), CInt(y1 * HeightScale), CInt(x2 * rs), CInt(y2 * HeightScale))
    Next
    coll.Dispose()
    griglia.Dispose()

    ' Column numbers 0 to col_ret sit on the bottom line, each 14 to the left of its vertical
    ' line.
    Dim rio(col_ret), cia(col_ret), iot(col_ret)
    For SharedIndex = 0 To UBound(rio)
        rio(SharedIndex) = x + larg_c * SharedIndex - 14
    Next
    For SharedIndex = 0 To UBound(cia)
        cia(SharedIndex) = y
    Next
    For SharedIndex = 0 To UBound(iot)
        iot(SharedIndex) = SharedIndex
    Next
    prep_disegno.p_testo2_7(rio, cia, iot, {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes_c})
    ' Row numbers 0 to rig_ret sit 28 to the left of x and 14 above each horizontal line.
    Dim ria(rig_ret), cio(rig_ret), ri(rig_ret)
    For SharedIndex = 0 To UBound(ria)
        ria(SharedIndex) = x - 28
    Next
    For SharedIndex = 0 To UBound(cio)
        cio(SharedIndex) = y - alt_c * (SharedIndex) - 14
    Next
    For SharedIndex = 0 To UBound(ri)
        ri(SharedIndex) = SharedIndex
    Next
    prep_disegno.p_testo2_7(ria, cio, ri, {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes_c})

    ' Sets MainForm.p's image from imm after the grid and labels have been painted.
    MainForm.p.Image = imm.image

End Sub
''' <summary>
''' Same grid, numbering and cell display as p_schier, but the picture comes from p_im3_6_bis and
''' the cells are the p3_t controls instead of pt.
''' </summary>
Public Sub p_schier_2(x, y, larg_c, alt_c, rig_ret, col_ret, rig, col, imm, grand_imm, color_a, Brushes_c, num_immagine, dx, dy)

    Dim frm As Object = MainForm
    Dim larg = larg_c * col_ret
    Dim griglia As Object = frm.CreateGraphics
    Dim c As Color = Nothing, coll As Pen = New Pen(If(color_a Is Nothing, c, CType(color_a, Color)), 2)

    Dim x_im = x + dx + rs, y_im = y - dy * HeightScale
    Dim imnumx = {0}
    Dim x_pos = ExerciseEngine.calc2_posx(x_im, larg_c, rig_ret, col_ret), y_pos = ExerciseEngine.calc2_posy(y_im, alt_c, rig_ret, col_ret)
    Dim di = {grand_imm}, fc = {num_immagine}, vidrag = {True}
    prep_imm.p_im3_6_bis(x_pos, y_pos, fc, di, imnumx, vidrag)

    Dim h As Integer = 0, n_v
    For SharedIndex = 1 To UBound(p3_t)
        If p3_t(SharedIndex).visible = True Then h = h + 1
    Next
    If h > rig_ret * col_ret Then n_v = col_ret * rig_ret
    If h <= rig_ret * col_ret Then n_v = 0


    For SharedInnerIndex = 0 To col_ret - 1
        For SharedIndex = 1 To rig_ret
            If SharedIndex <= rig And SharedInnerIndex <= col - 1 Then p3_t(SharedIndex + rig_ret * SharedInnerIndex + n_v).Visible = True
            If SharedIndex > rig Or SharedInnerIndex > col - 1 Then p3_t(SharedIndex + rig_ret * SharedInnerIndex + n_v).Visible = False
        Next
    Next
    ' The paint that hiding the cards leaves runs before the grid is drawn, not over it.
    Application.DoEvents()

    ' Draw the grid
    For SharedIndex = 0 To rig_ret
        Dim x1 = x, y1 = y - alt_c * SharedIndex, x2 = x + larg, y2 = y1
        griglia.DrawLine(coll, CInt(x1 * rs), CInt(y1 * HeightScale), CInt(x2 * rs), CInt(y2 * HeightScale))

    Next

    Dim alt = alt_c * rig_ret
    For SharedIndex = 0 To col_ret
        Dim x1 = x + larg_c * SharedIndex, y1 = y, x2 = x1, y2 = y1 - alt
        griglia.DrawLine(coll, CInt(x1 * rs), CInt(y1 * HeightScale), CInt(x2 * rs), CInt(y2 * HeightScale))
    Next
    coll.Dispose()
    griglia.Dispose()

    Dim rio(col_ret), cia(col_ret), iot(col_ret)
    For SharedIndex = 0 To UBound(rio)
        rio(SharedIndex) = x + larg_c * SharedIndex - 14
    Next
    For SharedIndex = 0 To UBound(cia)
        cia(SharedIndex) = y
    Next
    For SharedIndex = 0 To UBound(iot)
        iot(SharedIndex) = SharedIndex
    Next
    prep_disegno.p_testo2_7(rio, cia, iot, {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes_c})
    Dim ria(rig_ret), cio(rig_ret), ri(rig_ret)
    For SharedIndex = 0 To UBound(ria)
        ria(SharedIndex) = x - 28
    Next
    For SharedIndex = 0 To UBound(cio)
        cio(SharedIndex) = y - alt_c * (SharedIndex) - 14
    Next
    For SharedIndex = 0 To UBound(ri)
        ri(SharedIndex) = SharedIndex
    Next
    prep_disegno.p_testo2_7(ria, cio, ri, {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes_c})

    MainForm.p.Image = imm.image

End Sub
''' <summary>
''' Shows a number from 0 to 99 as two side-by-side boxes of dice-like patterns. Two labels with
''' empty text form the boxes, and a 3×3 grid of pictures in each box shows as many dots as its
''' digit. The second box starts at x + larg − 1, so the two borders overlap by one pixel.
''' </summary>
Public Sub p_abaco_or2(x, y, alt, larg, color_a, num, grand_pall)


    Dim fc = {2}, rot = {1}, dc As Color() = {Color.Black}, dif As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
    Dim H = {larg}, V = {alt}, c = {x, x + H(0) - 1}, d = {y, y}, col = {color_a}
    Dim t As String() = {"", ""}
    prep_la.ApplyLabelLayout(V, H, t, c, d, col, dif, fc, rot, dc)

    ' Each matN is a row-major 3×3 mask with exactly N True cells (mat0 is all False), laid out
    ' like the pips of a die. For example, mat5 is the four corners plus the centre.
    Dim mat0(8) As Boolean
    Dim mat1 = {False, False, False, False, True, False, False, False, False}
    Dim mat2 = {False, True, False, False, False, False, False, True, False}
    Dim mat3 = {False, True, False, False, True, False, False, True, False}
    Dim mat4 = {True, False, True, False, False, False, True, False, True}
    Dim mat5 = {True, False, True, False, True, False, True, False, True}
    Dim mat6 = {True, False, True, True, False, True, True, False, True}
    Dim mat7 = {True, True, True, True, False, True, True, False, True}
    Dim mat8 = {True, True, True, True, True, True, True, False, True}
    Dim mat9 = {True, True, True, True, True, True, True, True, True}

    ' unita takes num / 10 truncated and decine takes num Mod 10; the + 1 is needed because Choose
    ' is 1-based. Example num = 47: the left box gets mat4 and the right box mat7. A num of 100 or
    ' more pushes the index past mat9, where Choose returns Nothing.
    Dim unita = Math.Truncate(num / 10), decine = num Mod 10
    Dim Ma = Choose(unita + 1, mat0, mat1, mat2, mat3, mat4, mat5, mat6, mat7, mat8, mat9)
    Dim Mb = Choose(decine + 1, mat0, mat1, mat2, mat3, mat4, mat5, mat6, mat7, mat8, mat9)

    ' Each cell is a third of the box. The first cell's centre is larg/6 and alt/6 in from the box
    ' corner, shifted by yy = −7 horizontally and xx = 8 vertically.
    Dim yy As Integer = -7, xx As Integer = 8, w1 = larg / 3, h1 = alt / 3,
        xx1 = x + larg / 6 + yy, yy1 = y + alt / 6 + xx, rot1 = {0}
    Dim x1 = ExerciseEngine.calc_posx(xx1, w1, 3, 3), y1 = ExerciseEngine.calc_posy(yy1, h1, 3, 3), colo = {grand_pall},
        index = {27}, vimp = Ma
    prep_imm.p_im2_6_bis_tag(x1, y1, index, colo, rot1, vimp)
    xx1 = x + larg / 6 + larg - 1 + yy : yy1 = y + alt / 6 + xx : rot1 = {0}
    x1 = ExerciseEngine.calc_posx(xx1, w1, 3, 3) : y1 = ExerciseEngine.calc_posy(yy1, h1, 3, 3) : colo = {grand_pall}
    index = {26} : vimp = Mb : prep_imm.p_im2_6_bis_tag(x1, y1, index, colo, rot1, vimp)
End Sub
''' <summary>
''' Three-box form for 0 to 999. Hundreds, tens and units each pick a mask and are drawn left to
''' right with index 28, 27 and 26; each box is offset by larg − 1 from the previous one.
''' </summary>
Public Sub p_abaco_or3(x, y, alt, larg, color_a, num, grand_pall)

    Dim fc = {2}, rot = {1}, dc As Color() = {Color.Black}, dif As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
    Dim H = {larg}, V = {alt}, c = {x, x + H(0) - 1, x + H(0) * 2 - 2}, d = {y, y, y}, col = {color_a}
    Dim t As String() = {"", "", ""}
    prep_la.ApplyLabelLayout(V, H, t, c, d, col, dif, fc, rot, dc)

    Dim mat0(8) As Boolean
    Dim mat1 = {False, False, False, False, True, False, False, False, False}
    Dim mat2 = {False, True, False, False, False, False, False, True, False}
    Dim mat3 = {False, True, False, False, True, False, False, True, False}
    Dim mat4 = {True, False, True, False, False, False, True, False, True}
    Dim mat5 = {True, False, True, False, True, False, True, False, True}
    Dim mat6 = {True, False, True, True, False, True, True, False, True}
    Dim mat7 = {True, True, True, True, False, True, True, False, True}
    Dim mat8 = {True, True, True, True, True, True, True, False, True}
    Dim mat9 = {True, True, True, True, True, True, True, True, True}

    ' Example num = 305: remi_centiaia is 3, remi_decine 0 and remi_unita 5, so the middle box
    ' stays empty and the outer boxes show mat3 and mat5.
    Dim remi_centiaia = Math.Truncate(num / 100) : Dim remi_decine = Math.Truncate(num / 10) Mod 10,
        remi_unita = num Mod 10

    Dim Ma = Choose(remi_centiaia + 1, mat0, mat1, mat2, mat3, mat4, mat5, mat6, mat7, mat8, mat9)
    Dim Mb = Choose(remi_decine + 1, mat0, mat1, mat2, mat3, mat4, mat5, mat6, mat7, mat8, mat9)
    Dim Mc = Choose(remi_unita + 1, mat0, mat1, mat2, mat3, mat4, mat5, mat6, mat7, mat8, mat9)

    Dim yy As Integer = -7, xx As Integer = 8, w1 = larg / 3, h1 = alt / 3,
        xx1 = x + larg / 6 + yy, yy1 = y + alt / 6 + xx, rot1 = {0}
    Dim x1 = ExerciseEngine.calc_posx(xx1, w1, 3, 3), y1 = ExerciseEngine.calc_posy(yy1, h1, 3, 3), colo = {grand_pall},
        index = {28}, vimp = Ma
    prep_imm.p_im2_6_bis_tag(x1, y1, index, colo, rot1, vimp)
    index = {27}
    xx1 = x + larg / 6 + larg - 1 + yy : yy1 = y + alt / 6 + xx
    x1 = ExerciseEngine.calc_posx(xx1, w1, 3, 3) : y1 = ExerciseEngine.calc_posy(yy1, h1, 3, 3)
    vimp = Mb : prep_imm.p_im2_6_bis_tag(x1, y1, index, colo, rot1, vimp)
    index = {26}
    xx1 = x + larg / 6 + larg * 2 - 2 + yy : yy1 = y + alt / 6 + xx
    x1 = ExerciseEngine.calc_posx(xx1, w1, 3, 3) : y1 = ExerciseEngine.calc_posy(yy1, h1, 3, 3)
    vimp = Mc : prep_imm.p_im2_6_bis_tag(x1, y1, index, colo, rot1, vimp)


End Sub

''' <summary>
''' Counts how many of the controls contr(iniz) to contr(fin) have their centre strictly inside
''' conten's rectangle. It compares centre distances with half of conten's width and height; a
''' control's own size only serves to find its centre. Example: conten with Left 100 and Width 200
''' has its centre at 200 and a half-width of 100, so a control centred at 299 counts and one
''' centred at 300 does not.
''' </summary>
Public Function calc_quante_contr_in_conten(contr, conten, iniz, fin)
    num = 0
    Dim conten_x = conten.Left + conten.Width / 2
    Dim conten_y = conten.Top + conten.Height / 2
    Dim contr_x, contr_y
    Dim dist_x = conten.Width / 2
    Dim dist_y = conten.Height / 2
    Dim quante
    For i As Object = iniz To fin
        contr_x = contr(i).Left + contr(i).Width / 2
        contr_y = contr(i).Top + contr(i).Height / 2
        If Math.Abs(conten_x - contr_x) < dist_x Then
            If Math.Abs(conten_y - contr_y) < dist_y Then
                quante = quante + 1
            End If
        End If
    Next
    calc_quante_contr_in_conten = quante

End Function

End Module
