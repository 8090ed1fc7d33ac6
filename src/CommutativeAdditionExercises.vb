''' <summary>
''' Runs sixteen exercises on the commutative property of addition, each a Private Sub that ritorno
''' picks from the shared index esercx. prep_int flags all sixteen in eserc and sets esercx,
''' ActivityStep, sotto_es and sotto_sotto_es to 1 and AttemptCount to 0, then calls
''' prep_intervento. inizio either calls p_schermo or, when the back button is showing, calls
''' scarica_tutto and re-enters ritorno. Each exercise draws its screen only when ActivityStep and
''' sotto_es are both 1 and memorizza returns "inizio", then passes the expected answers to a
''' checker; when sotto_es is above 1 it calls the same checker again without drawing. Exercises 1
''' to 6 use Sì/No or multiple-choice buttons, 7 and 8 use fill-in tables, and 9 to 16 use column
''' additions on a squared grid.
''' </summary>
Module CommutativeAdditionExercises

    ''' <summary>
    ''' Shows four addition pairs with their operands swapped, then Sì/No buttons asking whether the
    ''' result changes; the expected reply is the second button.
    ''' </summary>
    Private Sub esercizio01()
        ' Only step 1 is handled; any other ActivityStep matches no Case and the sub does nothing.
        Select Case ActivityStep
            Case 1
                ' sotto_es 1 is the pass that draws the screen; values above 1 only re-enter the
                ' answer check, so the screen built here stays as it is.
                Select Case sotto_es
                    Case 1
                        ' memorizza is called with one optional argument set by position; the
                        ' drawing and the first check below run only when it returns the string
                        ' "inizio", and any other value skips both.
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then
                            Dim tes1 = "Le addizioni della colonna di destra hanno gli operandi(i numeri) scambiati di posto. Il risultato cambia? Scegli la giusta risposta."
                            Dim tes2t = ""
                            ' tes2t is empty and the last argument is 3 in exercises 1 to 4, while
                            ' exercises 5 to 16 pass a second text in that slot and 1 as the last
                            ' argument.
                            p_cons8(tes1, 90, 14, 12, 1, True, tes2t, 3)
                            Dim p = {40}
                            Dim labtit = {150}
                            ' The eight labels form pairs: each sum is followed by the same sum
                            ' with its operands swapped.
                            Dim lrisp = {"3+16", "16+3", "2+9", "9+2", "25+3", "3+25", "100+1", "1+100"}
                            ' The last two arguments, 4 and 2, multiply to the 8 entries of lrisp;
                            ' keep calc_posx and calc_posy in step with the array length when
                            ' adding or removing pairs.
                            Dim mx = calc_posx(60, 200, 4, 2)
                            Dim my = calc_posy(179, 60, 4, 2)
                            ' Font sizes are multiplied by HeightScale, so 24 is the size at scale
                            ' 1.
                            Dim fb = {New Font("Arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim tt = {1}
                            Dim nv_soluz = {0}
                            Dim col_txt = {Color.Black}
                            Dim col_sf = {Color.Transparent}
                            ' Draws the sums before fb, labtit, p, mx, my and lrisp are reused for
                            ' the buttons below, so this call must stay ahead of those
                            ' reassignments.
                            ApplyCompactLabelLayout(p, labtit, lrisp, mx, my, fb, tt, nv_soluz, col_txt, col_sf)

                            ' The variables are overwritten here for the reply buttons; the 2 by 1
                            ' grid from calc_posx and calc_posy matches the two entries of the new
                            ' lrisp.
                            fb = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            labtit = {100}
                            p = {30}
                            mx = calc_posx(150, 70, 2, 1)
                            my = calc_posy(400, 30, 2, 1)
                            Dim col_bott = {Color.LightGray}
                            lrisp = {"Sì", "No"}
                            p_c(p, labtit, lrisp, mx, my, col_bott, fb)
                            ' 2 is the 1-based position of "No" in lrisp, the right reply because
                            ' swapping addends leaves each sum unchanged, for example 3+16 and
                            ' 16+3 both give 19.
                            att_risposta_c(2, False)


                        End If
                    Case Is > 1
                        ' Later passes repeat the check with the same expected position; change
                        ' this number together with the one used when drawing, or the two checks
                        ' disagree.
                        att_risposta_c(2, False)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Same layout as esercizio01, but with subtractions, and the expected reply is the first
    ''' button.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then
                            Dim tes1 = "Le sottrazioni della colonna di destra hanno gli operandi scambiati di posto. Il risultato cambia? "
                            Dim tes2t = ""
                            p_cons8(tes1, 90, 14, 12, 1, True, tes2t, 3)
                            Dim p = {40}
                            Dim labtit = {150}
                            Dim lrisp = {"9-3", "3-9", "10-2", "2-10", "20-10", "10-20", "100-30", "30-100"}
                            Dim mx = calc_posx(60, 200, 4, 2)
                            Dim my = calc_posy(179, 60, 4, 2)
                            Dim fb = {New Font("Arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim tt = {1}
                            Dim nv_soluz = {0}
                            Dim col_txt = {Color.Black}
                            Dim col_sf = {Color.Transparent}
                            ApplyCompactLabelLayout(p, labtit, lrisp, mx, my, fb, tt, nv_soluz, col_txt, col_sf)

                            fb = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            labtit = {100}
                            p = {30}
                            mx = calc_posx(150, 70, 2, 1)
                            my = calc_posy(400, 30, 2, 1)
                            Dim col_bott = {Color.LightGray}
                            lrisp = {"Sì", "No"}
                            p_c(p, labtit, lrisp, mx, my, col_bott, fb)
                            ' 1 points to "Sì" in lrisp: swapping operands changes each
                            ' difference, for example 9-3 gives 6 while 3-9 does not.
                            att_risposta_c(1, False)
                        End If

                    Case Is > 1
                        ' Repeats the check with position 1; keep it equal to the value used when
                        ' drawing.
                        att_risposta_c(1, False)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' States the definition of a commutative operation in the prompt and reuses the addition pairs
    ''' of esercizio01; the expected reply is position 1.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then
                            Dim tes1 = "Se, scambiando di posto gli operandi, il risultato non cambia, allora si dice che l'operazione è commutativa. L' ADDIZIONE è COMMUTATIVA ?"
                            Dim tes2t = ""
                            p_cons8(tes1, 120, 14, 12, 1, True, tes2t, 3)
                            Dim p = {40}
                            Dim labtit = {150}
                            Dim lrisp = {"3+16", "16+3", "2+9", "9+2", "25+3", "3+25", "100+1", "1+100"}
                            Dim mx = calc_posx(60, 200, 4, 2)
                            Dim my = calc_posy(179, 60, 4, 2)
                            Dim fb = {New Font("Arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim tt = {1}
                            Dim nv_soluz = {0}
                            Dim col_txt = {Color.Black}
                            Dim col_sf = {Color.Transparent}
                            ApplyCompactLabelLayout(p, labtit, lrisp, mx, my, fb, tt, nv_soluz, col_txt, col_sf)

                            fb = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            labtit = {100}
                            p = {30}
                            mx = calc_posx(150, 70, 2, 1)
                            my = calc_posy(400, 30, 2, 1)
                            Dim col_bott = {Color.LightGray}
                            lrisp = {"Sì", "No"}
                            p_c(p, labtit, lrisp, mx, my, col_bott, fb)
                            ' Position 1 selects "Sì", since each addition keeps its result when
                            ' the addends swap places.
                            att_risposta_c(1, False)
                        End If
                    Case Is > 1
                        ' Same expected position as the drawing pass; edit both together.
                        att_risposta_c(1, False)

                End Select
        End Select
    End Sub

    '
    Private Sub esercizio04()
        ' Asks whether subtraction is commutative over the pairs of esercizio02; the expected
        ' reply is position 2.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then
                            Dim tes1 = "La sottrazione è COMMUTATIVA?"
                            Dim tes2t = ""
                            p_cons8(tes1, 90, 18, 12, 1, True, tes2t, 3)
                            Dim p = {40}
                            Dim labtit = {150}
                            Dim lrisp = {"9-3", "3-9", "10-2", "2-10", "20-10", "10-20", "100-30", "30-100"}
                            Dim mx = calc_posx(60, 200, 4, 2)
                            Dim my = calc_posy(179, 60, 4, 2)
                            Dim fb = {New Font("Arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim tt = {1}
                            Dim nv_soluz = {0}
                            Dim col_txt = {Color.Black}
                            Dim col_sf = {Color.Transparent}
                            ApplyCompactLabelLayout(p, labtit, lrisp, mx, my, fb, tt, nv_soluz, col_txt, col_sf)

                            fb = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            labtit = {100}
                            p = {30}
                            mx = calc_posx(150, 70, 2, 1)
                            my = calc_posy(400, 30, 2, 1)
                            Dim col_bott = {Color.LightGray}
                            lrisp = {"Sì", "No"}
                            p_c(p, labtit, lrisp, mx, my, col_bott, fb)
                            ' 2 selects "No": 10-2 gives 8 while 2-10 does not, so subtraction is
                            ' not commutative.
                            att_risposta_c(2, False)
                        End If
                    Case Is > 1
                        ' Same expected position as the drawing pass; edit both together.
                        att_risposta_c(2, False)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Shows twelve buttons in six pairs; in each pair the learner marks the sum that adds the
    ''' smaller number to the larger one.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then
                            Dim tes1 = "Ossserva ognua di queste coppie di addizioni ed indica quale delle due è più semplice da risovere. "
                            Dim tes2 = "Quando si sommano mentalmente due numeri è più facile aggiungere il più piccolo al più grande che non viceversa."
                            p_cons8(tes1, 90, 14, 12, 6, True, tes2, 1)
                            '  disegna bottoni
                            Dim fb = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim labtit = {150}
                            Dim p = {30}
                            ' 6 and 2 multiply to the 12 entries of lrisp; changing the button
                            ' count means changing both calls.
                            Dim mx = calc_posx(150, 150, 6, 2)
                            Dim my = calc_posy(220, 30, 6, 2)
                            Dim col_bott = {Color.LightGray}
                            Dim lrisp = {"3+16", "16+3", "2+9", "9+2", "25+3", "3+25", "100+1", "1+100", "40+12", "12+40", "25+120", "120+25"}
                            p_c(p, labtit, lrisp, mx, my, col_bott, fb)
                            ' Expected positions are 1-based into lrisp: 2 is "16+3", 4 "9+2", 5
                            ' "25+3", 7 "100+1", 9 "40+12" and 12 "120+25", each the member of its
                            ' pair whose first addend is larger. The correct member is not always
                            ' the second of the pair, so reordering lrisp means rewriting this
                            ' list.
                            att_risposte_c({2, 4, 5, 7, 9, 12}, False)

                        End If

                    Case Is > 1
                        ' Same list as the drawing pass; the two must stay identical.
                        att_risposte_c({2, 4, 5, 7, 9, 12}, False)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Shows eight sums in one column; the learner selects the ones that would be easier to solve
    ''' with the addends swapped.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then
                            Dim tes1 = "In quali di queste addizioni scambieresti di posto gli addendi (cioè applicheresti la proprietà commutativa) per renderle più semplici da risolvere?"
                            Dim tes2 = "Quando si sommano mentalmente due numeri è più facile aggiungere il più piccolo al più grande che non viceversa."""
                            p_cons8(tes1, 120, 14, 12, 7, True, tes2, 1)
                            '  disegna bottoni
                            Dim fb = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim labtit = {150}
                            Dim p = {30}
                            ' 8 and 1 multiply to the eight entries of lrisp.
                            Dim mx = calc_posx(150, 150, 8, 1)
                            Dim my = calc_posy(220, 30, 8, 1)
                            Dim col_bott = {Color.LightGray}
                            Dim lrisp = {"20+120", "140+50", "1+43", "200+7", "12+74", "2+80", "14+6", "100+30"}
                            p_c(p, labtit, lrisp, mx, my, col_bott, fb)
                            ' Positions 1 "20+120", 3 "1+43", 5 "12+74" and 6 "2+80" start with
                            ' the smaller addend, so swapping helps; 2, 4, 7 and 8 already start
                            ' with the larger one.
                            att_risposte_c({1, 3, 5, 6}, False)
                        End If

                    Case Is > 1
                        ' Same list as the drawing pass; the two must stay identical.
                        att_risposte_c({1, 3, 5, 6}, False)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Shows ten sums to complete in yellow cells and passes the expected results to
    ''' att_scrivi_tab_t_3.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then
                            Dim tes1 = "Calcola il risultato di queste addizioni applicando mentalmente la proprietà commutativa dove è utile."
                            Dim tes2 = ""
                            p_cons8(tes1, 120, 14, 12, 7, True, tes2, 1)
                            Dim labtit = {150}
                            Dim p = {40}
                            ' 5 and 2 multiply to the ten entries of lch1.
                            Dim mx = calc_posx(60, 220, 5, 2)
                            Dim my = calc_posy(150, 70, 5, 2)
                            Dim col_sf = {Color.Yellow}
                            Dim lch1 = {"20+2=", "40+5=", "1+43=", "30+7=", "12+40=", "21+50=", "14+6=", "10+3=", "36+20=", "76+4="}
                            Dim fs1 = 18

                            p_t_7(p, labtit, mx, my, lch1, fs1, col_sf)


                            ' lab numbers the cells 1 to 10 and tx gives the text expected in
                            ' each, in the same order as lch1: cell 1 "20+2=" expects "22", cell 5
                            ' "12+40=" expects "52".
                            Dim lab = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                            Dim tx = {"22", "45", "44", "37", "52", "71", "20", "13", "56", "80"}

                            att_scrivi_tab_t_3(tx, lab, ResultTable, True)

                        End If
                    Case Is > 1
                        ' Later passes send zeros in place of the arrays, so in this module the
                        ' expected answers are supplied only on the drawing pass.
                        att_scrivi_tab_t_3(0, 0, 0, 0)

                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 08 (con commutativa)
    Private Sub esercizio08()
        ' Cells 1 and 2 hold a filled-in example, 5+20=25 and its swapped form 20+5=25; cells 3 to
        ' 10 alternate between a sum to finish and an empty cell for its swapped copy.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)
                        If cancorr = "inizio" Then

                            Dim tes1 = "Metti il risultato alle addizioni della colonna di sinistra e poi riscrivi l'addizione nella colonna di destra applicando la proprietà commutativa, come nell'esempio."
                            Dim tes2 = spieg_scrivi
                            p_cons8(tes1, 120, 14, 12, 7, True, tes2, 1)
                            Dim labtit = {150}
                            Dim p = {40}
                            Dim mx = calc_posx(60, 220, 5, 2)
                            Dim my = calc_posy(150, 70, 5, 2)
                            Dim col_sf = {Color.Yellow}
                            Dim lch1 = {"5+20=25", "20+5=25", "4+24=", "", "10+20=", "", "2+56=", "", "12+40=", ""}
                            Dim fs1 = 18

                            p_t_7(p, labtit, mx, my, lch1, fs1, col_sf)


                            ' Numbering starts at 3 because cells 1 and 2 are the prefilled
                            ' example and expect no input.
                            Dim lab = {3, 4, 5, 6, 7, 8, 9, 10}
                            ' Odd cells expect only the result, for example cell 3 "4+24=" expects
                            ' "28"; even cells expect the whole swapped sum with its result, for
                            ' example cell 4 expects "24+4=28".
                            Dim tx = {"28", "24+4=28", "30", "20+10=30", "58", "56+2=58", "52", "40+12=52"}

                            att_scrivi_tab_t_3(tx, lab, ResultTable, True)
                        End If
                    Case Is > 1
                        ' As in esercizio07, later passes send zeros and rely on what was passed
                        ' when the screen was drawn.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Column addition of 428+171 on a squared grid: the sum appears in an orange label, and the
    ''' learner writes both operands and the result into grid squares.
    ''' </summary>
    Private Sub esercizio09()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Esegui questa operazione sul quadrettato. Comincia a scrivere l'addizione dove vedi il cursore (quadretto azzurro)"
                            ' spieg_operaz supplies the second text in every grid exercise, 9
                            ' through 16.
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 100, 14, 12, 9, True, tes2, 1)

                            ' These one-element arrays describe the single orange label that shows
                            ' the sum to copy.
                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {234}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {180}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"428+171="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            ' Six empty entries at num_sq 2 to 4 on colx 2 and 3 are drawn by
                            ' p_operaz, so no digit is prefilled in this exercise.
                            Dim lab = {"", "", "", "", "", ""}
                            Dim num_sq = {2, 3, 4, 2, 3, 4}
                            Dim colx = {2, 2, 2, 3, 3, 3}
                            Dim cx = {2}
                            Dim cy = {4}
                            Dim col_sf = {4}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            ' sfy is one more than the largest num_sq used below, which is 5, and
                            ' sfx is one more than the largest colx, which is 4; later exercises
                            ' raise them as their entries reach 6 and 5.
                            sfy = 6
                            sfx = 5


                            p_operaz(180, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' Expected entries in input order: "4", "2", "8" and "+" on colx 2,
                            ' then "1", "7", "1" and "=" on colx 3, then the result on colx 4.
                            ' num_sq places each item, so 428 fills squares 2 to 4 with "+" at
                            ' square 5.
                            lab = {"4", "2", "8", "+", "1", "7", "1", "=", "9", "9", "5"}
                            ' The result squares run 4, 3, 2, units first as in written addition:
                            ' square 4 gets 9, square 3 gets 9, square 2 gets 5, which reads 599 =
                            ' 428+171.
                            num_sq = {2, 3, 4, 5, 2, 3, 4, 5, 4, 3, 2}
                            colx = {2, 2, 2, 2, 3, 3, 3, 3, 4, 4, 4}
                            ' tot_num is the number of entries before the result: 11 entries minus
                            ' 3 result digits gives 8.
                            tot_num = {8}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments, so the layout above is
                        ' passed only on the drawing pass.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 10
    Private Sub esercizio10()
        ' Same grid and layout as esercizio09 for 320+171; only the label text and the digits
        ' differ.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Esegui l'operazione."
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 100, 14, 12, 9, True, tes2, 1)

                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {234}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {180}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"320+171="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            Dim lab = {"", "", "", "", "", ""}
                            Dim num_sq = {2, 3, 4, 2, 3, 4}
                            Dim colx = {2, 2, 2, 3, 3, 3}
                            Dim cx = {2}
                            Dim cy = {4}
                            Dim col_sf = {4}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            sfy = 6
                            sfx = 5


                            p_operaz(180, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' The result squares 4, 3, 2 get 1, 9, 4, which reads 491 = 320+171;
                            ' tot_num stays 8 because the entry count matches esercizio09.
                            lab = {"3", "2", "0", "+", "1", "7", "1", "=", "1", "9", "4"}
                            num_sq = {2, 3, 4, 5, 2, 3, 4, 5, 4, 3, 2}
                            colx = {2, 2, 2, 2, 3, 3, 3, 3, 4, 4, 4}
                            tot_num = {8}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 11
    Private Sub esercizio11()
        ' Column addition of 147+1280: the three-digit operand starts one square further right so
        ' that its units line up with those of 1280.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Esegui l'operazione."
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 100, 14, 12, 9, True, tes2, 1)

                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {273}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {180}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"147+1280="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            Dim lab = {"", "", "", "", "", ""}
                            Dim num_sq = {2, 3, 4, 2, 3, 4}
                            Dim colx = {2, 2, 2, 3, 3, 3}
                            Dim cx = {2}
                            Dim cy = {4}
                            Dim col_sf = {5}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            ' sfy rises to 7 because the entries now reach num_sq 6.
                            sfy = 7
                            sfx = 5


                            p_operaz(180, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' 147 fills squares 3 to 5 and 1280 fills squares 2 to 5, so both have
                            ' their units at square 5; "+" and "=" take square 6.
                            lab = {"1", "4", "7", "+", "1", "2", "8", "0", "=", "7", "2", "4", "1"}
                            ' The result 1427 is entered units first: 7 at square 5, 2 at 4, 4 at
                            ' 3, 1 at 2.
                            num_sq = {3, 4, 5, 6, 2, 3, 4, 5, 6, 5, 4, 3, 2}
                            colx = {2, 2, 2, 2, 3, 3, 3, 3, 3, 4, 4, 4, 4}
                            ' 13 entries minus 4 result digits gives 9.
                            tot_num = {9}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 12 
    Private Sub esercizio12()
        ' Same grid as esercizio11 for 1620+2431, with both operands four digits wide.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Esegui l'operazione."
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 100, 14, 12, 9, True, tes2, 1)

                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {273}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {180}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"1620+2431="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            Dim lab = {"", "", "", "", "", ""}
                            Dim num_sq = {2, 3, 4, 2, 3, 4}
                            Dim colx = {2, 2, 2, 3, 3, 3}
                            Dim cx = {2}
                            Dim cy = {4}
                            Dim col_sf = {5}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            sfy = 7
                            sfx = 5


                            p_operaz(180, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' Result squares 5, 4, 3, 2 get 1, 5, 0, 4, which reads 4051; 14
                            ' entries minus those 4 gives tot_num 10.
                            lab = {"1", "6", "2", "0", "+", "2", "4", "3", "1", "=", "1", "5", "0", "4"}
                            num_sq = {2, 3, 4, 5, 6, 2, 3, 4, 5, 6, 5, 4, 3, 2}
                            colx = {2, 2, 2, 2, 2, 3, 3, 3, 3, 3, 4, 4, 4, 4}
                            tot_num = {10}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 13 
    Private Sub esercizio13()
        ' Three-addend sum 1250+137+12: the first addend is prefilled, and the learner enters the
        ' others in an order that jumps between squares.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Inserisci gli altri numeri di quest'addizione sul quadrettato incolonnandoli correttamente, seguendo attentamente la posizione del cursore che salta in modo irregolare e poi esegui la somma."
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 120, 14, 12, 8, True, tes2, 1)

                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {273}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {180}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"1250+137+12="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            ' 1250 and its "+" are drawn by p_operaz at squares 2 to 6 of colx 2,
                            ' so the input list below starts with the second addend.
                            Dim lab = {"1", "2", "5", "0", "+"}
                            Dim num_sq = {2, 3, 4, 5, 6}
                            Dim colx = {2, 2, 2, 2, 2}
                            Dim cx = {2}
                            Dim cy = {5}
                            Dim col_sf = {5}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            sfy = 7
                            ' sfx rises to 6 because the entries now reach colx 5.
                            sfx = 6


                            p_operaz(180, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' 137 is entered right to left, 7 at square 5, 3 at 4 and 1 at 3, so
                            ' its units align with the 0 of 1250; 12 is entered left to right at
                            ' squares 4 and 5.
                            lab = {"7", "3", "1", "+", "1", "2", "=", "9", "9", "3", "1"}
                            ' The result goes on colx 5 units first, 9, 9, 3, 1 at squares 5 to 2,
                            ' which reads 1399; 11 entries minus 4 gives tot_num 7.
                            num_sq = {5, 4, 3, 6, 4, 5, 6, 5, 4, 3, 2}
                            colx = {3, 3, 3, 3, 4, 4, 4, 5, 5, 5, 5}
                            tot_num = {7}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 14 
    Private Sub esercizio14()
        ' Three-addend sum 31+427+1600: 31 and its "+" are prefilled at squares 4 to 6, and the
        ' input order within each later addend is irregular.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Incolonna seguendo la posizione del cursore."
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 120, 14, 12, 8, True, tes2, 1)

                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {273}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {140}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"31+427+1600="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            Dim lab = {"3", "1", "+"}
                            Dim num_sq = {4, 5, 6}
                            Dim colx = {2, 2, 2}
                            Dim cx = {2}
                            Dim cy = {5}
                            Dim col_sf = {5}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            sfy = 7
                            sfx = 6


                            p_operaz(140, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' 427 is entered as 2 at square 4, 7 at 5, then 4 at 3; 1600 is
                            ' entered as 6, 0, 0 at squares 3 to 5, then "=", then its leading 1
                            ' at square 2.
                            lab = {"2", "7", "4", "+", "6", "0", "0", "=", "1", "8", "5", "0", "2"}
                            ' The result 2058 is entered units first, 8 at square 5 through 2 at
                            ' square 2; 13 entries minus 4 gives tot_num 9.
                            num_sq = {4, 5, 3, 6, 3, 4, 5, 6, 2, 5, 4, 3, 2}
                            colx = {3, 3, 3, 3, 4, 4, 4, 4, 4, 5, 5, 5, 5}
                            tot_num = {9}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 15 
    Private Sub esercizio15()

        ' Same pattern as esercizio14 for 21+643+2037, with 21 prefilled.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Incolonna seguendo la posizione del cursore."
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 120, 14, 12, 8, True, tes2, 1)

                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {273}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {140}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"21+643+2037="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            Dim lab = {"2", "1", "+"}
                            Dim num_sq = {4, 5, 6}
                            Dim colx = {2, 2, 2}
                            Dim cx = {2}
                            Dim cy = {5}
                            Dim col_sf = {5}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            sfy = 7
                            sfx = 6


                            p_operaz(140, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' 643 goes in as 4 at square 4, 3 at 5, 6 at 3; 2037 goes in as 0, 3,
                            ' 7 at squares 3 to 5, then "=", then 2 at square 2; the result 2701
                            ' is entered units first at squares 5 down to 2.
                            lab = {"4", "3", "6", "+", "0", "3", "7", "=", "2", "1", "0", "7", "2"}
                            num_sq = {4, 5, 3, 6, 3, 4, 5, 6, 2, 5, 4, 3, 2}
                            colx = {3, 3, 3, 3, 4, 4, 4, 4, 4, 5, 5, 5, 5}
                            tot_num = {9}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    ' ESERCIZIO 16 
    Private Sub esercizio16()
        ' Three-addend sum 750+5+1524, with 750 prefilled at squares 3 to 5 and "+" at 6.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim cancorr = memorizza(, , , , , , , , , , , True, , , , , , )
                        Dim applcol_dx = memorizza(, , , , , , , , , , , , , True)

                        If cancorr = "inizio" Then
                            Dim tes1 = "Incolonna seguendo la posizione del cursore."
                            Dim tes2 = spieg_operaz
                            p_cons8(tes1, 120, 14, 12, 8, True, tes2, 1)

                            Dim pass_opacc = {2}
                            Dim lch_opacc = {1}
                            Dim col_txt_opacc = {Color.Black}
                            Dim fb_opacc = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim bcx_opacc = {273}
                            Dim bcy_opacc = {50}
                            Dim blch_opacc = {140}
                            Dim bca_opacc = {130}
                            Dim col_sfo_opacc = {Color.Orange}
                            Dim lab_opacc = {"750+5+1524="}

                            ApplyLabelLayout(bcy_opacc, bcx_opacc, lab_opacc, blch_opacc, bca_opacc, col_sfo_opacc, fb_opacc, pass_opacc, lch_opacc, col_txt_opacc)

                            Dim lab = {"7", "5", "0", "+"}
                            Dim num_sq = {3, 4, 5, 6}
                            Dim colx = {2, 2, 2, 2}
                            Dim cx = {2}
                            Dim cy = {5}
                            Dim col_sf = {5}
                            Dim p = 0
                            Dim sfx, sfy
                            Dim ch = 24
                            sfy = 7
                            sfx = 6


                            p_operaz(140, 180, 40, 40, sfy, sfx, lab, num_sq, colx, cx, cy, col_sf, ch, p)
                            Dim tot_num, ris_doppia, c
                            Dim lg = "Scrivi il risultato"
                            ' 5 sits alone at square 5 under the units of 750, and 1524 fills
                            ' squares 2 to 5 left to right; the result 2279 is entered units
                            ' first, so 11 entries minus 4 gives tot_num 7.
                            lab = {"5", "+", "1", "5", "2", "4", "=", "9", "7", "2", "2"}
                            num_sq = {5, 6, 2, 3, 4, 5, 6, 5, 4, 3, 2}
                            colx = {3, 3, 4, 4, 4, 4, 4, 5, 5, 5, 5}
                            tot_num = {7}
                            ris_doppia = {lg}
                            c = {0}
                            att_operaz_2(lab, num_sq, colx, tot_num, ris_doppia, c, sfy, sfx, p)
                        End If
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub
    '
    Public Sub inizio()
        ' When the back button is hidden, p_schermo draws the screen; when it is shown,
        ' n_intervento is reset to 0 and scarica_tutto runs before ritorno re-enters the exercise
        ' held in esercx.
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()

                ritorno()

        End Select

    End Sub


    ''' <summary>
    ''' Prepares a new run: flags each exercise 1 to 16 in eserc, sets ult_eserc to the last one,
    ''' and restarts the step and attempt counters before calling prep_intervento.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 1
        eserc(9) = 1
        eserc(10) = 1
        eserc(11) = 1
        eserc(12) = 1
        eserc(13) = 1
        eserc(14) = 1
        eserc(15) = 1
        eserc(16) = 1
        ' ritorno dispatches esercx only from 1 to 16, so ult_eserc and that Select must grow
        ' together.
        ult_eserc = 16
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' Runs after every field above is set, so it sees esercx at the first exercise and
        ' AttemptCount at zero.
        prep_intervento()
    End Sub
    ''' <summary>
    ''' Public entry point that forwards to the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    '
    Private Sub ritorno()
        ' Shows how many exercises follow the current one: at esercx 1 it is 16-1=15, and at
        ' esercx 16 it is 0.
        MainForm.conta_es.text = ult_eserc - esercx

        ' An esercx outside 1 to 16 matches no Case, and nothing is drawn.
        Select Case esercx
            Case 1
                esercizio01()
            Case 2
                esercizio02()
            Case 3
                esercizio03()
            Case 4
                esercizio04()
            Case 5
                esercizio05()
            Case 6
                esercizio06()
            Case 7
                esercizio07()
            Case 8
                esercizio08()
            Case 9
                esercizio09()
            Case 10
                esercizio10()
            Case 11
                esercizio11()
            Case 12
                esercizio12()
            Case 13
                esercizio13()
            Case 14
                esercizio14()
            Case 15
                esercizio15()
            Case 16
                esercizio16()

        End Select


    End Sub
End Module
