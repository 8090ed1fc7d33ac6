''' <summary>
''' Runs a set of guided arithmetic word problems as a step machine driven by shared state: esercx
''' picks the exercise, ActivityStep the step inside it, and sotto_es the sub-step. prep_int resets
''' that state and fills eserc with each exercise's step count, then hands over to ExercisePrep.
''' ritorno updates the remaining-exercise label and dispatches to the matching esercizio routine.
''' Each routine builds its screen only when sub-step 1 gets "inizio" from memorizza, and hands
''' later sub-steps to the same activation routine with zero arguments. Exercises 1 and 2 have ten
''' steps each, and each step's result is written into TextSlotGroup2 at the start of the next;
''' exercises 3 and 4 are a single diagram step.
''' </summary>
Module ThreeOperationProblems

    ''' <summary>
    ''' Ten steps: show the problem, enter the four data values, then for each of three operations
    ''' type it and work it on the grid, then write the answer. The chain the steps check is 1600 x
    ''' 7 = 11200, 1200 x 12 = 14400 and 11200 + 14400 = 25600.
    ''' </summary>
    Private Sub esercizio01()
        ' Each Case here is one step, from 1 to 10, which is why prep_int sets eserc(1) to 10. Any
        ' other ActivityStep value matches no Case and does nothing.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' Only the twelfth argument is passed, as True. Setup runs only when the
                        ' result is "inizio"; any other result leaves sub-step 1 doing nothing, so
                        ' the screen is not rebuilt.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim ss$ = "Risolvi questo problema a tre operazioni. Premi 'Continua' per incominciare."
                                Dim spiegazione$ = ""
                                ' Shows the opening instruction with an empty explanation string,
                                ' so only the instruction text goes in.
                                prep_cons.p_cons8(ss, 90, 14, 12, 9, True, spiegazione, 3)
                                Dim bot_y% = 560
                                Dim mar_x% = 120
                                Dim prof_x% = 0
                                Dim alt% = 90
                                Dim coloref As Object = Color.Yellow
                                ' Each exercise passes its own box and nome pair to p_rtb: 48
                                ' here, 49, 52 and 53 in the next three exercises.
                                Dim box$ = "probl_48"
                                Dim nome$ = "f.i.n.e.48"
                                prep_rtbox.p_rtb(mar_x, bot_y, prof_x, alt, coloref, box, nome)

                                Dim te1$ = "Aule grandi =  "
                                Dim te2$ = "Aule piccole = "
                                Dim te3$ = "Costo di un'aula grande = "
                                Dim te4$ = "Costo di un'aula piccola = "
                                Dim te5$ = "In tutto la scuola spender" & "à" & " ....... euro."
                                Dim colt, fonts
                                colt = {Color.Black}
                                fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                Dim b_y, bord, x_0, x_1, t, colf
                                b_y = {300, 300, 300, 300, 550}
                                bord = {28}
                                x_0 = {1, 1, 1, 1, 1}
                                x_1 = {250, 280, 310, 340, 540}
                                colf = {Color.Yellow}
                                t = {te1, te2, te3, te4, te5}
                                ' Five texts: four data rows and the answer sentence. b_y, x_0,
                                ' x_1 and t each hold five values, one per text. The font size is
                                ' scaled by HeightScale.
                                prep_tx.PrepareTable(bord, b_y, t, x_0, x_1, colf, colt, fonts)
                                ' Three white, empty entries for the operations. x_0 and x_1 have
                                ' three values each, 35 apart (419, 454, 489), while b_y and bord
                                ' have one, the same shape the header call below uses.
                                b_y = {250}
                                bord = {30}
                                x_0 = {1, 1, 1}
                                x_1 = {419, 454, 489}
                                colf = {Color.White}
                                t = {"", "", ""}
                                Dim nf%
                                nf = 14
                                prep_tx.p_t2_7(b_y, bord, x_0, x_1, colf, t, nf)
                                ' Headers for the three columns. coloref was first set to a single
                                ' Color for p_rtb and now holds an array; it is declared As
                                ' Object, so it accepts both.
                                b_y = {100}
                                bord = {20}
                                x_0 = {1, 1, 1}
                                x_1 = {230, 400, 520}
                                coloref = {Color.LightCyan}
                                t = {"Dati", "Operazioni", "Risposta"}
                                nf = 10
                                prep_la.ApplyDefaultLabelLayout(bord, b_y, x_0, x_1, t, nf, coloref)
                                ' The intro step takes no input, so the activation is the empty
                                ' one.
                                attiva.att_niente()

                        End Select
                    ' Later sub-steps of the intro step use the same empty activation.
                    Case Is > 1
                        attiva.att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim ss$ = "Completa la sezione dati scrivendo il numero relativo a quel dato."
                                ' Shows the instruction together with the spieg_scrivi
                                ' explanation; the last argument is 2 here, against 1 or 3 in the
                                ' other steps.
                                prep_cons.p_cons3(ss, spieg_scrivi, 2)
                                Dim ri, tit
                                ' ri and tit are parallel: row 1 gets "7", row 2 "12", row 3
                                ' "1600€" and row 4 "1200€", in the same order as the labels te1
                                ' to te4. ResultTable row 5 is left for the answer entered in step
                                ' 9.
                                ri = {1, 2, 3, 4}
                                tit = {"7", "12", "1600€", "1200€"}
                                attiva_scrivi.att_scrivi_tab_t_3(tit, ri, ResultTable, True)
                        End Select
                    Case Is > 1
                        ' In later sub-steps the same routine is called with four zeros in place
                        ' of the step's data.
                        attiva_scrivi.att_scrivi_tab_t_3(0, 0, 0, 0)

                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' The hint fixes which operation comes first: the large rooms.
                                ' That is why TextSlotGroup2(1) later holds 1600 x 7.
                                Dim ss$ = "Scrivi nel cartellino bianco la prima operazione senza risultato e poi premi 'Invio'(calcola prima il costo delle aule grandi)."
                                prep_cons.p_cons1(ss)
                                ' Four accepted forms: both operand orders, each with and without
                                ' a trailing "=".
                                Dim test$() = {"1600x7", "1600x7=", "7x1600", "7x1600="}
                                ' The 1 selects the first operation slot, the one step 5 fills
                                ' with the finished result.
                                attiva_scrivi.att_scrivi_etich_mult_t2_2(test, 1)
                        End Select
                    Case Is > 1
                        ' Zero arguments for later sub-steps, as in the other steps.
                        attiva_scrivi.att_scrivi_etich_mult_t2_2(0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim s$ = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."

                                ' Shows the instruction with the spieg_operaz explanation shown
                                ' beside the grid.
                                prep_cons.p_cons3(s, spieg_operaz, 1)

                                Dim ss, ssx, ssy, fx, fy, ris, ie
                                ' ss, ssx and ssy are parallel, one entry per character. "1600"
                                ' takes ssx 3 to 6 on ssy 2 and "x" sits at ssx 7. On ssy 3, "7"
                                ' sits at ssx 6, under the last digit of 1600, and "=" at ssx 7.
                                ss = {"1", "6", "0", "0", "x", "7", "="}
                                ssx = {3, 4, 5, 6, 7, 6, 7}
                                ssy = {2, 2, 2, 2, 2, 3, 3}
                                fx = {2}
                                fy = {4}
                                ris = {6}
                                ie = 1
                                Dim a, b
                                Dim ncq

                                ncq = 18
                                a = 8
                                b = 5
                                ' The same a, b and ie are passed to att_operaz_2 below, so a
                                ' change to one call must be matched in the other.
                                prep_operaz.p_operaz(280, 350, 30, 30, a, b, ss, ssx, ssy, fx, fy, ris, ncq, ie)
                                Dim azz As String = "Scrivi il risultato"
                                ' Expected result digits on ssy 4, listed from ssx 6 down to ssx
                                ' 2. Read from ssx 2 up to 6 they give 1 1 2 0 0, that is 11200 =
                                ' 1600 x 7.
                                ss = {"0", "0", "2", "1", "1"}
                                ssx = {6, 5, 4, 3, 2}
                                ssy = {4, 4, 4, 4, 4}
                                Dim fx_ris, ie_ris
                                ' One-element prompt array holding "Scrivi il risultato", paired
                                ' with the single zero values in fx_ris and ie_ris.
                                Dim risposta(0)
                                fx_ris = {0}
                                risposta(0) = azz
                                ie_ris = {0}
                                attiva.att_operaz_2(ss, ssx, ssy, fx_ris, risposta, ie_ris, a, b, ie)
                        End Select
                    Case Is > 1
                        ' Nine zeros stand in for the grid data in later sub-steps.
                        attiva.att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' Clears what the grid step left behind before the next operation
                                ' is typed: op_t 1 to 50 hidden, StripLines 1 to 10 with tags
                                ' emptied and then hidden, and the cursor hidden. Steps 7 and 9 do
                                ' the same but hide op_t up to 60.
                                For SharedIndex = 1 To 50
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).tag = ""
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' Writes the finished first operation into TextSlotGroup2(1), the
                                ' slot number passed as 1 in step 3. Steps 7 and 9 fill
                                ' TextSlotGroup2(2) and TextSlotGroup2(3) the same way.
                                TextSlotGroup2(1).Text = "1600 x 7 = 11200"
                                Dim ss$ = "Scrivi nel secondo cartellino bianco la seconda operazione senza il risultato e poi premi 'Invio'."
                                ' Same p_cons3 call shape as the grid steps, but with an empty
                                ' explanation and 3 as the last argument.
                                prep_cons.p_cons3(ss, "", 3)
                                Dim test$() = {"1200x12", "1200x12=", "12x1200", "12x1200="}
                                ' The second argument is the TextSlotGroup2 slot for this operation;
                                ' step 7 writes 1200 x 12 = 14400 into TextSlotGroup2(2).
                                attiva_scrivi.att_scrivi_etich_mult_t2_3(test, 2, True)
                        End Select

                    Case Is > 1
                        attiva_scrivi.att_scrivi_etich_mult_t2_3(0, 0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim s$ = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                prep_cons.p_cons3(s, spieg_operaz, 1)
                                Dim ss, ssx, ssy, fx, fy, ris, ie
                                Dim ncq
                                Dim a, b

                                ' "1200" sits over "12", with both right-aligned to ssx 6 and the
                                ' "x" and "=" signs in ssx 7.
                                ss = {"1", "2", "0", "0", "x", "1", "2", "="}
                                ssx = {3, 4, 5, 6, 7, 5, 6, 7}
                                ssy = {2, 2, 2, 2, 2, 3, 3, 3}
                                fx = {3, 2}
                                fy = {4, 6}
                                ris = {5, 6}
                                ie = 1

                                ncq = 18
                                a = 8
                                b = 7
                                prep_operaz.p_operaz(310, 320, 30, 30, a, b, ss, ssx, ssy, fx, fy, ris, ncq, ie)
                                Dim ha, ie_ha
                                ' Three expected rows. Row ssy 4 is 0,0,4,2 at ssx 6 to 3, giving
                                ' 2400 = 1200 x 2. Row ssy 5 has "-" at ssx 6, then 0,0,2,1 at ssx
                                ' 5 to 2, giving 1200 shifted one column, which is 12000 = 1200 x
                                ' 10. Row ssy 6 is 0,0,4,4,1 at ssx 6 to 2, giving 14400 = 2400 +
                                ' 12000.
                                ss = {"0", "0", "4", "2", "-", "0", "0", "2", "1", "0", "0", "4", "4", "1"}
                                ssx = {6, 5, 4, 3, 6, 5, 4, 3, 2, 6, 5, 4, 3, 2}
                                ssy = {4, 4, 4, 4, 5, 5, 5, 5, 5, 6, 6, 6, 6, 6}
                                ha = {9}
                                Dim ris_ha(0)
                                Dim az As String = "Scrivi il risultato"
                                ris_ha(0) = az
                                ie_ha = {0}
                                ' Same a, b and ie as the p_operaz call above.
                                attiva.att_operaz_2(ss, ssx, ssy, ha, ris_ha, ie_ha, a, b, ie)
                        End Select
                    Case Is > 1
                        attiva.att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' Clean-up before the third operation is typed, as in step 5 but
                                ' with op_t hidden up to 60.
                                For SharedIndex = 1 To 60
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).tag = ""
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' Puts the second finished operation in place before the third is
                                ' asked for, so the learner can read both products.
                                TextSlotGroup2(2).Text = "1200 x 12 = 14400"
                                Dim ss$ = "Scrivi nel terzo cartellino bianco la terza operazione senza il risultato e poi premi 'Invio'."
                                prep_cons.p_cons3(ss, "", 3)
                                ' Addition is accepted with the operands in either order, each
                                ' with or without "=".
                                Dim test$() = {"11200+14400", "11200+14400=", "14400+11200", "14400+11200="}
                                attiva_scrivi.att_scrivi_etich_mult_t2_3(test, 3, True)
                        End Select

                    Case Is > 1
                        ' Zero arguments for later sub-steps.
                        attiva_scrivi.att_scrivi_etich_mult_t2_3(0, 0, 0)

                End Select
            Case 8
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim s$ = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                prep_cons.p_cons3(s, spieg_operaz, 1)
                                Dim ss, ssx, ssy, fx, fy, ris, ie
                                Dim ncq
                                Dim a, b
                                ' "11200" on ssy 2 over "14400" on ssy 3, each filling ssx 2 to 6,
                                ' with "+" and "=" in ssx 7.
                                ss = {"1", "1", "2", "0", "0", "+", "1", "4", "4", "0", "0", "="}
                                ssx = {2, 3, 4, 5, 6, 7, 2, 3, 4, 5, 6, 7}
                                ssy = {2, 2, 2, 2, 2, 2, 3, 3, 3, 3, 3, 3}
                                fx = {2}
                                fy = {4}
                                ris = {6}
                                ie = 1

                                ncq = 18
                                a = 8
                                b = 5
                                prep_operaz.p_operaz(300, 380, 30, 30, a, b, ss, ssx, ssy, fx, fy, ris, ncq, ie)
                                Dim ha, ie_ha
                                Dim risp$ = "Scrivi il risultato"
                                ' Sum digits from ssx 6 down to 2; read from ssx 2 upward they
                                ' give 25600 = 11200 + 14400.
                                ss = {"0", "0", "6", "5", "2"}
                                ssx = {6, 5, 4, 3, 2}
                                ssy = {4, 4, 4, 4, 4}
                                ha = {10}
                                Dim ris_ha(0)
                                ris_ha(0) = risp
                                ie_ha = {0}
                                attiva.att_operaz_2(ss, ssx, ssy, ha, ris_ha, ie_ha, a, b, ie)
                        End Select
                    Case Is > 1
                        attiva.att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select
            Case 9
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' Same clean-up again, so the grid from step 8 does not stay under
                                ' the answer step.
                                For SharedIndex = 1 To 60
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).tag = ""
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' All three operation slots are filled once this line runs.
                                TextSlotGroup2(3).Text = "11200 + 14400 = 25600"
                                Dim ss$ = "Completa il cartellino con la risposta."
                                prep_cons.p_cons3(ss, spieg_scrivi_etich_mezzo_t, 1)
                                Dim st, st1
                                st = "25600"
                                st1 = " euro."
                                ' Expects "25600" in ResultTable(5), the answer row made from te5
                                ' in step 1, with " euro." as the suffix. Unlike the other steps,
                                ' later sub-steps repeat this call with the full arguments instead
                                ' of zeros.
                                vecchie.att_scrivi_etich_mezzo_t(st, ResultTable(5), st1, 7, False)
                        End Select

                    Case Is > 1
                        Dim st, st1
                        st = "25600"
                        st1 = " euro."
                        ' Same arguments as at setup, so every sub-step checks the same answer.
                        vecchie.att_scrivi_etich_mezzo_t(st, ResultTable(5), st1, 7, False)
                End Select
            Case 10
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' Closing message; no further input is taken.
                                Dim ss$ = "Il problema  è finito, puoi procedere."
                                prep_cons.p_cons1(ss)

                                attiva.att_niente()
                        End Select
                    Case Is > 1
                        attiva.att_niente()
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Same ten-step structure and screen layout as the first problem, with different data. Its
    ''' chain is 180 x 25 = 4500, 850 x 4 = 3400 and 4500 - 3400 = 1100.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim ss$ = "Risolvi questo problema a tre operazioni. Premi 'Continua' per incominciare."
                                Dim spiegazione$ = ""
                                prep_cons.p_cons8(ss, 90, 14, 12, 9, True, spiegazione, 3)
                                Dim bot_y% = 560
                                Dim mar_x% = 120
                                Dim prof_x% = 0
                                Dim alt% = 90
                                Dim coloref As Object = Color.Yellow
                                ' This exercise's own box and nome pair, number 49.
                                Dim box$ = "probl_49"
                                Dim nome$ = "f.i.n.e.49"
                                prep_rtbox.p_rtb(mar_x, bot_y, prof_x, alt, coloref, box, nome)

                                Dim te1$ = "Risparmio di ogni mese = "
                                Dim te2$ = "Mesi di risparmio = "
                                Dim te3$ = "Pavimenti rifatti = "
                                Dim te4$ = "Costo di un pavimento = "
                                Dim te5$ = "Al signor Rossi sono rimasti ....... euro."
                                Dim colt, fonts
                                colt = {Color.Black}
                                fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                Dim b_y, bord, x_0, x_1, t, colf
                                b_y = {300, 300, 300, 300, 550}
                                bord = {28}
                                x_0 = {1, 1, 1, 1, 1}
                                x_1 = {250, 280, 310, 340, 540}
                                colf = {Color.Yellow}
                                t = {te1, te2, te3, te4, te5}
                                prep_tx.PrepareTable(bord, b_y, t, x_0, x_1, colf, colt, fonts)
                                b_y = {250}
                                bord = {30}
                                x_0 = {1, 1, 1}
                                x_1 = {419, 454, 489}
                                colf = {Color.White}
                                t = {"", "", ""}
                                Dim nf%
                                nf = 14
                                prep_tx.p_t2_7(b_y, bord, x_0, x_1, colf, t, nf)
                                b_y = {100}
                                bord = {20}
                                x_0 = {1, 1, 1}
                                x_1 = {230, 400, 520}
                                coloref = {Color.LightCyan}
                                t = {"Dati", "Operazioni", "Risposta"}
                                nf = 10
                                prep_la.ApplyDefaultLabelLayout(bord, b_y, x_0, x_1, t, nf, coloref)
                                attiva.att_niente()
                        End Select
                    Case Is > 1
                        attiva.att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim ss$ = "Completa la sezione dati scrivendo il numero relativo a quel dato."
                                prep_cons.p_cons3(ss, spieg_scrivi, 2)
                                Dim ri, tit
                                ri = {1, 2, 3, 4}
                                ' Rows 1 to 4 get "180€", "25", "4" and "850€", matching te1 to
                                ' te4 in order.
                                tit = {"180€", "25", "4", "850€"}
                                attiva_scrivi.att_scrivi_tab_t_3(tit, ri, ResultTable, True)
                        End Select
                    Case Is > 1
                        attiva_scrivi.att_scrivi_tab_t_3(0, 0, 0, 0)

                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' Unlike the first problem, there is no hint about which operation
                                ' goes first; only 180 x 25 is accepted here.
                                Dim ss$ = "Scrivi nel cartellino bianco la prima operazione senza risultato e poi premi 'Invio'."
                                prep_cons.p_cons1(ss)
                                ' Both orders of the multiplication are accepted, each with or
                                ' without "=".
                                Dim test$() = {"180x25", "180x25=", "25x180", "25x180="}
                                attiva_scrivi.att_scrivi_etich_mult_t2_2(test, 1)
                        End Select
                    Case Is > 1
                        attiva_scrivi.att_scrivi_etich_mult_t2_2(0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim s$ = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."

                                prep_cons.p_cons3(s, spieg_operaz, 1)
                                Dim ss, ssx, ssy, fx, fy, ris, ie
                                ' "180" over "25" with the "x" and "=" signs in ssx 6; the operand
                                ' digits end in ssx 5.
                                ss = {"1", "8", "0", "x", "2", "5", "="}
                                ssx = {3, 4, 5, 6, 4, 5, 6}
                                ssy = {2, 2, 2, 2, 3, 3, 3}
                                fx = {3, 2}
                                fy = {4, 6}
                                ris = {4, 4}
                                ie = 1
                                Dim a, b
                                Dim ncq

                                ncq = 18
                                a = 7
                                b = 7
                                prep_operaz.p_operaz(310, 280, 30, 30, a, b, ss, ssx, ssy, fx, fy, ris, ncq, ie)
                                Dim ha, ie_ha
                                Dim s_ha$ = "Scrivi il risultato"
                                ' Row ssy 4 is 0,0,9 at ssx 5 to 3, giving 900 = 180 x 5. Row ssy
                                ' 5 has "-" at ssx 5, then 0,6,3 at ssx 4 to 2, giving 360 shifted
                                ' one column, which is 3600 = 180 x 20. Row ssy 6 is 0,0,5,4 at
                                ' ssx 5 to 2, giving 4500.
                                ss = {"0", "0", "9", "-", "0", "6", "3", "0", "0", "5", "4"}
                                ssx = {5, 4, 3, 5, 4, 3, 2, 5, 4, 3, 2}
                                ssy = {4, 4, 4, 5, 5, 5, 5, 6, 6, 6, 6}
                                ha = {7}
                                Dim ris_ha(0)
                                ris_ha(0) = s_ha
                                ie_ha = {0}
                                attiva.att_operaz_2(ss, ssx, ssy, ha, ris_ha, ie_ha, a, b, ie)
                        End Select
                    Case Is > 1
                        attiva.att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                For SharedIndex = 1 To 50
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).tag = ""
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' First result in place before the second operation is requested.
                                TextSlotGroup2(1).Text = "180 x 25 = 4500"
                                Dim ss$ = "Scrivi nel secondo cartellino bianco la seconda operazione senza il risultato e poi premi 'Invio'."
                                prep_cons.p_cons3(ss, "", 3)
                                Dim test$() = {"850x4", "850x4=", "4x850", "4x850="}
                                attiva_scrivi.att_scrivi_etich_mult_t2_3(test, 2, True)
                        End Select

                    Case Is > 1
                        attiva_scrivi.att_scrivi_etich_mult_t2_3(0, 0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim s$ = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                prep_cons.p_cons3(s, spieg_operaz, 1)
                                Dim ss, ssx, ssy, fx, fy, ris, ie
                                Dim ncq
                                Dim a, b

                                ' "850" over "4", right-aligned to ssx 5.
                                ss = {"8", "5", "0", "x", "4", "="}
                                ssx = {3, 4, 5, 6, 5, 6}
                                ssy = {2, 2, 2, 2, 3, 3}
                                fx = {2}
                                fy = {4}
                                ris = {5}
                                ie = 1
                                ncq = 18
                                a = 7
                                b = 5

                                prep_operaz.p_operaz(310, 320, 30, 30, a, b, ss, ssx, ssy, fx, fy, ris, ncq, ie)
                                Dim ha, ie_ha
                                ' A single result row: 0,0,4,3 at ssx 5 to 2, which gives 3400 =
                                ' 850 x 4.
                                ss = {"0", "0", "4", "3"}
                                ssx = {5, 4, 3, 2}
                                ssy = {4, 4, 4, 4}
                                ha = {0}
                                Dim ris_ha(0)
                                Dim az As String = "Scrivi il risultato"
                                ris_ha(0) = az
                                ie_ha = {0}
                                attiva.att_operaz_2(ss, ssx, ssy, ha, ris_ha, ie_ha, a, b, ie)

                        End Select
                    Case Is > 1
                        attiva.att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                For SharedIndex = 1 To 60
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).tag = ""
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' Second result in place before the subtraction is requested.
                                TextSlotGroup2(2).Text = "850 x 4 = 3400"
                                Dim ss$ = "Scrivi nel terzo cartellino bianco la terza operazione senza il risultato e poi premi 'Invio'."
                                prep_cons.p_cons3(ss, "", 3)
                                ' Only minuend-first forms are listed, because 3400 - 4500 is a
                                ' different operation.
                                Dim test$() = {"4500-3400", "4500-3400="}
                                attiva_scrivi.att_scrivi_etich_mult_t2_3(test, 3, True)
                        End Select

                    Case Is > 1
                        attiva_scrivi.att_scrivi_etich_mult_t2_3(0, 0, 0)

                End Select
            Case 8
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim s$ = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."

                                prep_cons.p_cons3(s, spieg_operaz, 1)
                                Dim ss, ssx, ssy, fx, fy, ris, ie
                                Dim ncq
                                Dim a, b
                                ' "4500" over "3400" at ssx 2 to 5, with "-" and "=" in ssx 6.
                                ss = {"4", "5", "0", "0", "-", "3", "4", "0", "0", "="}
                                ssx = {2, 3, 4, 5, 6, 2, 3, 4, 5, 6}
                                ssy = {2, 2, 2, 2, 2, 3, 3, 3, 3, 3}
                                fx = {2}
                                fy = {4}
                                ris = {5}
                                ie = 1
                                ncq = 18
                                a = 7
                                b = 5
                                prep_operaz.p_operaz(300, 380, 30, 30, a, b, ss, ssx, ssy, fx, fy, ris, ncq, ie)
                                Dim ha, ie_ha
                                Dim ris_ha(0)
                                Dim risp$ = "Scrivi il risultato"
                                ' 0,0,1,1 at ssx 5 down to 2, which reads 1100 = 4500 - 3400.
                                ss = {"0", "0", "1", "1"}
                                ssx = {5, 4, 3, 2}
                                ssy = {4, 4, 4, 4}
                                ha = {10}
                                ris_ha(0) = risp
                                ie_ha = {0}
                                attiva.att_operaz_2(ss, ssx, ssy, ha, ris_ha, ie_ha, a, b, ie)
                        End Select
                    Case Is > 1
                        attiva.att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select
            Case 9
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                For SharedIndex = 1 To 60
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).tag = ""
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' Third result in place, so all three operation slots are filled
                                ' for the answer step.
                                TextSlotGroup2(3).Text = "4500 - 3400 = 1100"
                                Dim ss$ = "Completa il cartellino con la risposta."
                                prep_cons.p_cons3(ss, spieg_scrivi_etich_mezzo_t, 1)
                                Dim st, st1
                                st = "1100"
                                st1 = " euro."
                                ' Expects "1100" followed by " euro." in ResultTable(5), the same
                                ' cell row the first problem uses for its answer.
                                vecchie.att_scrivi_etich_mezzo_t(st, ResultTable(5), st1, 7, False)
                        End Select
                    Case Is > 1
                        Dim st, st1
                        st = "1100"
                        st1 = " euro."
                        vecchie.att_scrivi_etich_mezzo_t(st, ResultTable(5), st1, 7, False)
                End Select
            Case 10
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim ss$ = "Il problema  è finito, puoi procedere."
                                prep_cons.p_cons1(ss)
                                attiva.att_niente()
                        End Select
                    Case Is > 1
                        attiva.att_niente()
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' A single step, matching eserc(3) = 1: the learner completes a ten-cell diagram cell by cell.
    ''' The values checked trace 1000 x 3 = 3000, 500 x 4 = 2000 and 3000 + 2000 = 5000.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' The instruction comes with the spieg_scrivi_tab_t_3 explanation,
                                ' and the text box is 100 high instead of 90.
                                Dim s$ = "Risolvi questo problema con un diagramma: completalo, inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                prep_cons.p_cons8(s, 100, 14, 12, 9, True, spieg_scrivi_tab_t_3, 1)

                                Dim bot_y% = 560
                                Dim mar_x% = 120
                                Dim prof_x% = 0
                                Dim alt% = 100
                                Dim coloref = Color.Yellow
                                Dim box$ = "probl_52"
                                Dim nome$ = "f.i.n.e.52"
                                prep_rtbox.p_rtb(mar_x, bot_y, prof_x, alt, coloref, box, nome)

                                ' test_px has one element, left at 0. It is passed last to p_im2,
                                ' after tex_px, test_py, test_font and test_dime, which each hold
                                ' one value.
                                Dim test_px(0) As Integer
                                Dim tex_px() As Integer = {10}

                                Dim test_py() As Integer = {500}
                                Dim test_dime() As Integer = {1}
                                Dim test_font() As Integer = {14}
                                prep_imm.p_im2(tex_px, test_py, test_font, test_dime, test_px)
                                ' Ten entries, one per diagram cell. Only the first ("1000") and
                                ' the fifth ("500") are non-empty.
                                Dim sigla$() = {"1000", "", "", "", "500", "", "", "", "", ""}
                                prep_diagr.p_diagr3(13, 273, 1, Color.Yellow, sigla, 16)
                                ' Three passes over Table7Cells 1 to 10: bring each cell to the
                                ' front, then set its border style to 0, then set its text
                                ' alignment to 2.
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).bringtofront()
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).borderstyle = 0
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).textalign = 2
                                Next
                                Dim i_t_3, i_t_4
                                ' i_t_3 and i_t_4 are parallel, eight entries each. Cells 1 and 5
                                ' are left out, the positions of the two non-empty sigla entries
                                ' counting from one. Cell 2 expects "x", cell 3 "3", cell 4
                                ' "3000", cells 6 to 8 "x", "4", "2000", cell 9 "+" and cell 10
                                ' "5000".
                                i_t_3 = {2, 3, 4, 6, 7, 8, 9, 10}
                                i_t_4 = {"x", "3", "3000", "x", "4", "2000", "+", "5000"}
                                attiva_scrivi_tab.att_scrivi_tab_t_3b(i_t_4, i_t_3, Table7Cells, True)

                        End Select
                    Case Is > 1
                        ' Zero arguments for later sub-steps.
                        attiva_scrivi_tab.att_scrivi_tab_t_3b(0, 0, 0, 0)

                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Same single diagram step as the previous exercise, with its own data. The chain checked is
    ''' 10000 x 4 = 40000, 15000 x 2 = 30000 and 40000 - 30000 = 10000.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim s$ = "Risolvi questo problema con un diagramma: completalo, inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                prep_cons.p_cons8(s, 100, 14, 12, 9, True, spieg_scrivi_tab_t_3, 1)

                                Dim bot_y% = 560
                                Dim mar_x% = 120
                                Dim prof_x% = 0
                                Dim alt% = 100
                                Dim coloref = Color.Yellow
                                Dim box$ = "probl_53"
                                Dim nome$ = "f.i.n.e.53"
                                prep_rtbox.p_rtb(mar_x, bot_y, prof_x, alt, coloref, box, nome)

                                Dim test_px(0) As Integer
                                Dim tex_px() As Integer = {10}

                                Dim test_py() As Integer = {500}
                                Dim test_dime() As Integer = {1}
                                Dim test_font() As Integer = {14}
                                prep_imm.p_im2(tex_px, test_py, test_font, test_dime, test_px)
                                ' Pre-filled entries at the first and fifth positions, as before:
                                ' "10000" and "15000".
                                Dim sigla$() = {"10000", "", "", "", "15000", "", "", "", "", ""}
                                prep_diagr.p_diagr3(13, 273, 1, Color.Yellow, sigla, 16)
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).bringtofront()
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).borderstyle = 0
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).textalign = 2
                                Next
                                Dim i_t_3, i_t_4
                                i_t_3 = {2, 3, 4, 6, 7, 8, 9, 10}
                                ' Cell 2 "x", 3 "4", 4 "40000", 6 "x", 7 "2", 8 "30000", 9 "-", 10
                                ' "10000". Subtraction replaces the addition of the previous
                                ' exercise.
                                i_t_4 = {"x", "4", "40000", "x", "2", "30000", "-", "10000"}
                                attiva_scrivi_tab.att_scrivi_tab_t_3b(i_t_4, i_t_3, Table7Cells, True)

                        End Select
                    Case Is > 1
                        attiva_scrivi_tab.att_scrivi_tab_t_3b(0, 0, 0, 0)

                End Select
        End Select

    End Sub
    Private Sub esercizio05()

    End Sub

    Private Sub esercizio06()

    End Sub

    Private Sub esercizio07()

    End Sub

    Private Sub esercizio08()

    End Sub

    Private Sub esercizio09()

    End Sub

    Private Sub esercizio10()

    End Sub

    Private Sub esercizio11()

    End Sub

    Private Sub esercizio12()

    End Sub
    ''' <summary>
    ''' Two paths, chosen by whether BackButton is visible. If it is, the counter is zeroed,
    ''' everything is unloaded and the current exercise is run again through ritorno. Otherwise the
    ''' screen is prepared through ExercisePrep.p_schermo.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = True Then
            n_intervento = 0
            ' Unloading comes before ritorno, so the exercise rebuilds its screen on top of a
            ' cleared one.
            scarica_tutto()
            ritorno()
        Else
            ExercisePrep.p_schermo()


        End If
    End Sub

    ''' <summary>
    ''' Each eserc entry equals the number of ActivityStep cases in its exercise routine: 10 for the
    ''' first two and 1 for exercises 3 and 4. Exercises 5 to 12 have empty routines, and their
    ''' count is 0.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 10
        eserc(2) = 10
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' Exercise 4 is the last one with content. ritorno also uses this value for the
        ' remaining-exercise count.
        ult_eserc = 4
        ' Starts at exercise 1, step 1, sub-step 1, with no attempts counted. These are reset
        ' before prep_intervento is called, so that call sees the starting values.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ExercisePrep.prep_intervento()

    End Sub
    ''' <summary>
    ''' Public entry to the private dispatcher, with no extra work.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()

        ' Shows how many exercises remain after the current one: with ult_eserc at 4, esercx 1
        ' shows 3 and esercx 4 shows 0. The integer result is assigned to the text property
        ' through implicit conversion.
        MainForm.conta_es.text = ult_eserc - esercx

        ' Runs the routine for the current exercise, which then looks at ActivityStep and sotto_es
        ' itself. An esercx outside 1 to 12 matches no Case, and nothing runs.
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
        End Select
    End Sub

End Module
