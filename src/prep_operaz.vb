Module prep_operaz
    Sub p_operaz(ByVal x, ByVal y, ByVal larg, ByVal alt, ByVal col, ByVal rig, ByVal cifr, ByVal posx, ByVal posy, ByVal posx_l, ByVal posy_l, ByVal lung_l, ByVal car, ByVal l_v)
        ' Each digit's 1-based column posx and row posy become a 1-based cell number in a
        ' row-major grid; with col = 5, posy = 2 and posx = 3 the cell is 5*1+3 = 8.
        Dim an(UBound(posx)) : For CurrentIndex = 0 To UBound(an) : an(CurrentIndex) = col * (posy(CurrentIndex) - 1) + posx(CurrentIndex) : Next
        ' Every cell starts as an empty string, then digit i goes to cell an(i), shifted to the
        ' 0-based index an(i)-1; cifr must have no more entries than posx.
        Dim mat(col * rig - 1) : For CurrentIndex = 0 To UBound(mat) : mat(CurrentIndex) = "" : Next : For CurrentIndex = 0 To UBound(cifr) : mat(an(CurrentIndex) - 1) = cifr(CurrentIndex) : Next
        Dim larg1 = {larg}, alt1 = {alt}

        Dim posx1 = ExerciseEngine.calc_posx(x, larg - 1, rig, col), posy1 = ExerciseEngine.calc_posy(y, alt - 1, rig, col)
        Dim num_mat = mat
        Dim f_gr = {New Font("arial", car * HeightScale, FontStyle.Bold)}
        Dim all_cen = {2}, bok = {1}, col_let = {Color.Black}, col_fon = {Color.Transparent}
        ApplyOptionLayout(alt1, larg1, num_mat, posx1, posy1, f_gr, all_cen, bok, col_let, col_fon)

        Dim posx_l1(UBound(posx_l)), posy_l1(UBound(posy_l)), pl(UBound(posx_l)), lu(UBound(lung_l))
        ' Each line's start cell uses the same row-major formula, and the 1-based result indexes
        ' op_t directly.
        For CurrentIndex = 0 To UBound(pl) : pl(CurrentIndex) = col * (posy_l(CurrentIndex) - 1) + posx_l(CurrentIndex) : Next 'casella inizio
        ' The pixel position is divided by rs horizontally and HeightScale vertically, the
        ' same factors layout code multiplies by, so ArrangeLines gets grid units.
        For CurrentIndex = 0 To UBound(pl) : posx_l1(CurrentIndex) = (op_t(pl(CurrentIndex)).Left) / rs : Next 'casella inizio in pixel
        For CurrentIndex = 0 To UBound(pl) : posy_l1(CurrentIndex) = (op_t(pl(CurrentIndex)).Top) / HeightScale : Next 'casella inizio in pixel
        ' Every cell is taken to be as wide as op_t(1); with width 40, rs 2 and
        ' lung_l 3 the length is 60.
        For CurrentIndex = 0 To UBound(lu) : lu(CurrentIndex) = op_t(1).Width / rs * lung_l(CurrentIndex) : Next 'lunghezze sfondo linee in pixel
        Dim bok1 = {0} : Dim img1 = {mag_imm_picturebox(88).image}, sh_al = {3}
        ArrangeLines(sh_al, lu, posx_l1, posy_l1, img1, {PictureBoxSizeMode.StretchImage}, bok1)

        ' StripLines is 1-based: all line slots are hidden first, then only the first l_v are shown
        ' and raised above the cells.
        For CurrentIndex = 0 To UBound(posx_l) : StripLines(CurrentIndex + 1).Visible = False : Next
        For CurrentIndex = 1 To l_v : StripLines(CurrentIndex).Visible = True : Next
        For CurrentIndex = 1 To l_v : StripLines(CurrentIndex).BringToFront() : Next
        ' The cursor is sized to one cell, using op_t(1) like the line lengths.
        With My.Forms.MainForm.curs
            .Width = op_t(1).Width : .Height = op_t(1).Height : .BackColor = Color.Cyan
            .BringToFront()
        End With
    End Sub
End Module
