' Runs one screen of an apple fraction exercise, where ActivityStep 1 to 8 selects a denominator
' of 2, 3, 4, 6, 8, 9, 10 or 12. On sub-step 1, and only when memorizza returns "inizio", it calls
' scarica_es, shows an Italian prompt naming the unit fraction, lays out an image array with one
' entry per apple, draws an empty fraction box and hands the expected numerator and denominator to
' att_scrivi_tab_t_3b. Later sub-steps only call that same routine with zero arguments.
Partial Module AppleFractionExercise


    '-----------------------------------------------------------------------------------------------esercizio05
    Private Sub esercizio05()
        ' Only steps 1 through 8 have data below, so any other ActivityStep returns at once, and
        ' every per-step If chain further down is sure to assign its variable.
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3 And ActivityStep <> 4 And ActivityStep <> 5 And ActivityStep <> 6 And ActivityStep <> 7) And ActivityStep <> 8 Then Exit Sub
        ' sotto_es 1 builds the screen and values above 1 take the second case; zero or negative
        ' values do nothing.
        Select Case sotto_es
            Case 1
                Dim t, t1
                t = memorizza(, , , , , , , , , , , True)
                t1 = memorizza(, , , , , , , , , , , , , True)

                ' Nothing is drawn unless memorizza returned exactly "inizio", so repeated passes
                ' through sub-step 1 leave the screen unchanged.
                If t = "inizio" Then
                    scarica_es()

                    Dim testot, spief
                    ' Each prompt says that one apple in N is red, e.g. step 4 names one in six;
                    ' only step 1 adds the hint about pressing Enter to move to the lower part of
                    ' the fraction.
                    If ActivityStep = 1 Then testot = "Di queste mele UNA META' sono rosse cioè UNA su DUE è rossa.  Scrivi nel cartellino questa frazione. Schiaccia  'Invio' per passare nella parte sottostante della frazione."
                    If ActivityStep = 2 Then testot = "Di queste mele UN TERZO sono rosse cioè UNA su TRE è rossa.  Scrivi nel cartellino questa frazione."
                    If ActivityStep = 3 Then testot = "Di queste mele UN QUARTO sono rosse cioè UNA su QUATTRO è rossa.  Scrivi nel cartellino questa frazione."
                    If ActivityStep = 4 Then testot = "Di queste mele UN SESTO sono rosse cioè UNA su SEI è rossa.  Scrivi nel cartellino questa frazione."
                    If ActivityStep = 5 Then testot = "Di queste mele UN OTTAVO sono rosse cioè UNA su OTTO è rossa.  Scrivi nel cartellino questa frazione."
                    If ActivityStep = 6 Then testot = "Di queste mele UN NONO sono rosse cioè UNA su NOVE è rossa.  Scrivi nel cartellino questa frazione."
                    If ActivityStep = 7 Then testot = "Di queste mele UN DECIMO sono rosse cioè UNA su DIECI è rossa.  Scrivi nel cartellino questa frazione."
                    If ActivityStep = 8 Then testot = "Di queste mele UN DODICESIMO sono rosse cioè UNA su DODICI è rossa.  Scrivi nel cartellino questa frazione."

                    spief = spieg_scrivi_tab_t_3
                    p_cons8(testot, 110, 14, 12, 9, True, spief, 1)


                    'azzero i parametri dell'immagine nulla
                    Dim nt(0) As Integer
                    Dim posx_imm, posy_imm, v_imm
                    ' The last two arguments multiply to the step's apple count, e.g. 2 and 3 for
                    ' step 4's six apples or 3 and 4 for step 8's twelve.
                    If ActivityStep = 1 Then posx_imm = calc_posx(150, 120, 1, 2)
                    If ActivityStep = 2 Then posx_imm = calc_posx(100, 120, 1, 3)
                    If ActivityStep = 3 Then posx_imm = calc_posx(50, 120, 1, 4)
                    If ActivityStep = 4 Then posx_imm = calc_posx(100, 120, 2, 3)
                    If ActivityStep = 5 Then posx_imm = calc_posx(50, 120, 2, 4)
                    If ActivityStep = 6 Then posx_imm = calc_posx(100, 120, 3, 3)
                    If ActivityStep = 7 Then posx_imm = calc_posx(1, 120, 2, 5)
                    If ActivityStep = 8 Then posx_imm = calc_posx(50, 120, 3, 4)

                    ' These calls use the same pairs as the horizontal calls; the first argument
                    ' drops to 200 only for steps 6 and 8, the two steps whose first count is 3.
                    If ActivityStep = 1 Then posy_imm = calc_posy(250, 100, 1, 2)
                    If ActivityStep = 2 Then posy_imm = calc_posy(250, 100, 1, 3)
                    If ActivityStep = 3 Then posy_imm = calc_posy(250, 100, 1, 4)
                    If ActivityStep = 4 Then posy_imm = calc_posy(250, 100, 2, 3)
                    If ActivityStep = 5 Then posy_imm = calc_posy(250, 100, 2, 4)
                    If ActivityStep = 6 Then posy_imm = calc_posy(200, 100, 3, 3)
                    If ActivityStep = 7 Then posy_imm = calc_posy(250, 100, 2, 5)
                    If ActivityStep = 8 Then posy_imm = calc_posy(200, 100, 3, 4)

                    Dim ricg_imm
                    ricg_imm = {1}
                    ' Each array has as many entries as the step's denominator, e.g. twelve for
                    ' step 8, and only the first entry differs from the rest.
                    If ActivityStep = 1 Then v_imm = {365, 366}
                    If ActivityStep = 2 Then v_imm = {365, 366, 366}
                    If ActivityStep = 3 Then v_imm = {365, 366, 366, 366}
                    If ActivityStep = 4 Then v_imm = {365, 366, 366, 366, 366, 366}
                    If ActivityStep = 5 Then v_imm = {365, 366, 366, 366, 366, 366, 366, 366}
                    If ActivityStep = 6 Then v_imm = {365, 366, 366, 366, 366, 366, 366, 366, 366}
                    If ActivityStep = 7 Then v_imm = {365, 366, 366, 366, 366, 366, 366, 366, 366, 366}
                    If ActivityStep = 8 Then v_imm = {365, 366, 366, 366, 366, 366, 366, 366, 366, 366, 366, 366}


                    p_im2(posx_imm, posy_imm, v_imm, ricg_imm, nt)

                    Dim posx_frac, posy_frac, largh_f, alt_f, caract_f, alline_f, col_lin_f, fonte_lin_f, col_txt_f
                    ' The fraction box has the same position and size on every step, so only the
                    ' image and the expected answer change from step to step.
                    posx_frac = 250
                    posy_frac = 400
                    largh_f = 50
                    alt_f = 30
                    caract_f = "" : alline_f = ""
                    ' The font size scales with HeightScale, so 18 is the unscaled size.
                    col_lin_f = Color.Yellow : fonte_lin_f = New Font("arial", 18 * HeightScale, FontStyle.Bold) : col_txt_f = Color.Black
                    p_fraz_t7(posx_frac, posy_frac, largh_f, alt_f, caract_f, alline_f, col_lin_f, fonte_lin_f, col_txt_f)

                    ' selezioniamo le tabelle di inserimento della numerose
                    Dim selenumt
                    ' The expected answers are strings: the numerator is always "1" and the
                    ' denominator is the step's N, e.g. {"1", "12"} for step 8, which agrees with
                    ' both the prompt and the image count.
                    If ActivityStep = 1 Then selenumt = {"1", "2"}
                    If ActivityStep = 2 Then selenumt = {"1", "3"}
                    If ActivityStep = 3 Then selenumt = {"1", "4"}
                    If ActivityStep = 4 Then selenumt = {"1", "6"}
                    If ActivityStep = 5 Then selenumt = {"1", "8"}
                    If ActivityStep = 6 Then selenumt = {"1", "9"}
                    If ActivityStep = 7 Then selenumt = {"1", "10"}
                    If ActivityStep = 8 Then selenumt = {"1", "12"}

                    Dim selenums
                    selenums = {1, 2}

                    att_scrivi_tab_t_3b(selenumt, selenums, Table7Cells, True)

                End If

            Case > 1
                ' Later sub-steps skip memorizza and draw nothing; they pass zeros where sub-step
                ' 1 passes the expected values and Table7Cells.
                att_scrivi_tab_t_3b(0, 0, 0, 0)
        End Select

    End Sub

End Module
