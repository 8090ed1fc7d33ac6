''' <summary>
''' Runs two worded problems in which the learner adds two quantities and then subtracts that sum
''' from a third, led through data entry, writing the operations, column arithmetic on a grid and a
''' final answer sentence. prep_int fills the per-exercise stage counts, resets the shared counters
''' and hands over to ExercisePrep. inizio and ritorno_int then reach ritorno, which picks the
''' exercise routine from esercx. Each exercise routine branches on the shared ActivityStep and
''' sotto_es values, so whatever advances those counters must call back in between stages. Setup
''' code for a stage runs only when sotto_es is 1 and ExerciseEngine.memorizza returns "inizio";
''' later sub-steps only repeat the activation call.
''' </summary>
Module AddThenSubtractProblems

    ''' <summary>
    ''' The problem loaded as "probl_13" is worked as 531 women plus 235 men, then 1245 people minus
    ''' that sum: 531 + 235 = 766 and 1245 - 766 = 479 children. Its eight ActivityStep stages match
    ''' eserc(1) = 8 set in prep_int.
    ''' </summary>
    Private Sub esercizio01()

        ' ActivityStep picks one of eight stages; inside each, sotto_es 1 is the first pass and
        ' any larger value is a repeated call.
        Select Case ActivityStep

            Case 1  'inizio ne
                Select Case sotto_es

                    Case 1  'inizio sotto_es
                        ' Setup for the stage runs only on the "inizio" result; any other return
                        ' value leaves this Select without doing anything.
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                prep_cons.p_cons8("Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare.", 110, 18, 12, 9, True, "", 3)

                                ' Yellow box for the problem text stored under "probl_13", with
                                ' "f.i.n.e.13" as the second key.
                                prep_rtbox.p_rtb(120, 560, 0, 110, Color.Yellow, "probl_13", "f.i.n.e.13")

                                Dim scrittura, spazi As Object
                                Dim v, ff, cc, rr, nn, xx, c, vv As Object

                                ' The arrays below are parallel: cc, rr, nn and xx have four
                                ' entries each, one per string in scrittura, while v, ff and c
                                ' have a single entry. Adding a row means extending all four of
                                ' them together.
                                v = {Color.Black}
                                ' Font size scales with HeightScale, for example 12 * 1.5 = 18
                                ' points when HeightScale is 1.5.
                                ff = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                                cc = {350, 350, 350, 550}
                                rr = {30, 30, 30, 30}
                                nn = {1, 1, 1, 1}
                                xx = {280, 315, 350, 540}
                                c = {Color.Yellow}

                                ' Rows 1 to 3 are the data lines that stage 2 fills through indice
                                ' 1, 2, 3. Row 4 is the answer sentence, whose "...." is completed
                                ' with "479" at stage 7.
                                scrittura = New Object() {"Donne   = ", "Uomini  = ", "Persone = ", " Nel parco ci sono .... bambini."}

                                prep_tx.PrepareTable(rr, cc, scrittura, nn, xx, c, v, ff)

                                ' These two white cards receive the first and second operation.
                                ' Their index order (1, 2) is the one used by TextSlotGroup2 and by
                                ' the second argument of att_scrivi_etich_mult_t2_3.
                                cc = {230}
                                rr = {40}
                                nn = {1, 1}
                                ' nn and xx have two entries, which gives the two cards; cc, rr
                                ' and c each hold one value.
                                xx = {419, 464}
                                c = {Color.White}
                                scrittura = {"", ""}
                                spazi = 18

                                prep_tx.p_t2_7(cc, rr, nn, xx, c, scrittura, spazi)

                                ' Three cyan headings ("Dati", "Operazioni", "Risposta"); nn and
                                ' xx again carry one entry per heading.
                                cc = {100}
                                rr = {20}
                                nn = {1, 1, 1}
                                xx = {260, 400, 520}
                                vv = {Color.LightCyan}
                                scrittura = {"Dati", "Operazioni", "Risposta"}
                                spazi = 10

                                prep_la.ApplyDefaultLabelLayout(rr, cc, nn, xx, scrittura, spazi, vv)

                                ' Stage 1 only builds the screen; the same att_niente call is made
                                ' on every later sub-step of this stage.
                                attiva.att_niente()
                        End Select

                    Case Is > 1
                        attiva.att_niente()

                End Select  'fine sotto_es

            Case 2  'inizio ne dati
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                ' spieg_scrivi is the side explanation here. The last argument is
                                ' 2, where other stages pass 1 or 3.
                                prep_cons.p_cons3("Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca.", spieg_scrivi, 2)
                                Dim indice As Object = {1, 2, 3}
                                ' The expected entries line up with indice: "531" for row 1
                                ' (Donne), "235" for row 2 (Uomini) and "1245" for row 3
                                ' (Persone). Both arrays must keep the same length and order.
                                Dim numeri As Object = {"531", "235", "1245"}
                                attiva_scrivi.att_scrivi_tab_ucase_t_3(numeri, indice, ResultTable, True)
                        End Select

                    Case Is > 1
                        ' Later sub-steps pass zeros in place of the arrays, so the expected
                        ' answers are handed over only on the "inizio" pass.
                        attiva_scrivi.att_scrivi_tab_ucase_t_3(0, 0, 0, 0)

                End Select

            Case 3  'inizio ne operazione
                Select Case sotto_es

                    Case 1  'inizio sotto_es
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                MainForm.porta_cons.Font = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                                prep_cons.p_cons1("Scrivi nel primo " &
                                "cartellino bianco la prima operazione senza il risultato e " &
                                "poi premi 'Invio'. Siccome ci sono due modi " &
                            "di risolvere il problema, scegli quello in " &
                            "cui la prima operazione è un'addizione.")

                                ' Four accepted spellings: either order of the addends, each with
                                ' or without a trailing "=". Both orders are additions, as the
                                ' instruction asks. The 1 selects the first white card.
                                Dim t As Object = {"531+235", "531+235=", "235+531", "235+531="}

                                attiva_scrivi.att_scrivi_etich_mult_t2_3(t, 1, True)

                        End Select

                    Case Is > 1
                        ' Unlike the other stages, later sub-steps here repeat the full list of
                        ' accepted answers rather than passing zeros, so any change to the list
                        ' above has to be copied here.
                        Dim t As Object = {"531+235", "531+235=", "235+531", "235+531="}

                        attiva_scrivi.att_scrivi_etich_mult_t2_3(t, 1, True)

                End Select

            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                            Case "inizio"

                                Dim prima, pos_tab, pos_num As Object
                                Dim num_pos, num_pos_num, num_pos_cifra, opzione, pos_msg, misura_riga, misura_colonna As Object

                                prep_cons.p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", prep_testo.spieg_operaz, 1)

                                ' The operation is pre-written: "531+" uses pos_tab 2 to 5 with
                                ' pos_num 2, and "235=" uses the same pos_tab values with pos_num
                                ' 3. prima, pos_tab and pos_num must stay the same length, eight
                                ' here.
                                prima = {"5", "3", "1", "+", "2", "3", "5", "="}
                                pos_tab = {2, 3, 4, 5, 2, 3, 4, 5}
                                pos_num = {2, 2, 2, 2, 3, 3, 3, 3}
                                num_pos = {2}
                                num_pos_num = {4}
                                num_pos_cifra = {4}
                                ' opzione is 1 here, where prima holds the digits, and 0 at stage
                                ' 6, where prima is blank. The same value is passed again to
                                ' att_operaz below.
                                opzione = 1
                                pos_msg = 18
                                misura_riga = 6
                                misura_colonna = 5
                                prep_operaz.p_operaz((300), (400), (30), (30), misura_riga, misura_colonna, prima, pos_tab, pos_num, num_pos, num_pos_num, num_pos_cifra, pos_msg, opzione)

                                Dim messaggio As Object = "Scrivi il risultato"
                                Dim dopo, pos_tab2, pos_num2, am_pos, am_quad, op_ch As Object

                                ' The sum is entered from the units up: "6" at pos_tab 4, "6" at 3
                                ' and "7" at 2, all with pos_num 4. Read from pos_tab 2 to 4 this
                                ' gives 7, 6, 6, so 531 + 235 = 766.
                                dopo = {"6", "6", "7"}
                                pos_tab2 = {4, 3, 2}
                                pos_num2 = {4, 4, 4, 4}
                                ' am_pos is 0 here, where dopo holds only result digits. At stage
                                ' 6 it is 9, the number of entries typed before the result, so the
                                ' value follows that count.
                                am_pos = {0}
                                am_quad = {messaggio}
                                op_ch = {0}

                                attiva.att_operaz(dopo, pos_tab2, pos_num2, am_pos, am_quad, op_ch, misura_riga,
                            misura_colonna, opzione)
                        End Select

                    Case Is > 1
                        ' Zeros stand in for every argument on later sub-steps; the grid data is
                        ' passed only on the "inizio" pass.
                        attiva.att_operaz(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 5
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                            Case "inizio"

                                ' Hides op_t items 1 to 30 and StripLines 1 to 10 before the next
                                ' operation. The bounds are fixed numbers, not derived from the
                                ' p_operaz arguments above, so they need checking whenever that
                                ' grid changes.
                                For SharedIndex = 1 To 30
                                    op_t(SharedIndex).visible = False
                                Next


                                For SharedIndex = 1 To 10
                                    ' SharedIndex is not declared in this routine, so whatever it
                                    ' refers to keeps the value 11 once this loop ends.
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False

                                ' The first card gets the completed addition with its result, so
                                ' 766 is on screen while the subtraction that uses it is written.
                                TextSlotGroup2(1).Text = "531 + 235 = 766"

                                prep_cons.p_cons3("Scrivi nel secondo " &
                            "cartellino bianco la seconda operazione senza il risultato " &
                            "e poi premi 'Invio'.", "", 3)

                                ' Only the order 1245-766 is accepted, with or without "=". The 2
                                ' selects the second white card.
                                Dim t As Object = {"1245-766", "1245-766="}

                                attiva_scrivi.att_scrivi_etich_mult_t2_3(t, 2, True)

                        End Select

                    Case Is > 1
                        ' Zero placeholders on later sub-steps, as at stage 2.
                        attiva_scrivi.att_scrivi_etich_mult_t2_3(0, 0, 0)

                End Select

            Case 6
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                            Case "inizio"

                                prep_cons.p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", prep_testo.spieg_operaz, 1)

                                Dim prima, pos_tab, pos_num As Object
                                Dim num_pos, num_pos_num, num_pos_cifra, opzione, pos_msg, misura_riga, misura_colonna As Object

                                ' Eight empty strings, so the grid starts blank and the learner
                                ' writes the whole subtraction. The pos_tab and pos_num pairs keep
                                ' the same eight slots as stage 4.
                                prima = {"", "", "", "", "", "", "", ""}

                                pos_tab = {2, 3, 4, 5, 2, 3, 4, 5}
                                pos_num = {2, 2, 2, 2, 3, 3, 3, 3}
                                num_pos = {2}
                                num_pos_num = {4}
                                num_pos_cifra = {4}
                                opzione = 0
                                pos_msg = 18
                                misura_riga = 7
                                misura_colonna = 5
                                prep_operaz.p_operaz((300), (400), (30), (30), misura_riga, misura_colonna, prima, pos_tab, pos_num, num_pos, num_pos_num, num_pos_cifra, pos_msg, opzione)

                                Dim messaggio As Object = "Scrivi il risultato"
                                Dim dopo, pos_tab2, pos_num2, am_pos, am_quad, op_ch As Object

                                ' Entry order: "1245-" at pos_tab 2 to 6 with pos_num 2, then
                                ' "766=" at pos_tab 3 to 6 with pos_num 3, which puts its units
                                ' under the 5 of 1245. The result follows as "9", "7", "4" at
                                ' pos_tab 5, 4, 3 with pos_num 4, which reads 479.
                                dopo = {"1", "2", "4", "5", "-", "7", "6", "6", "=", "9", "7", "4"}
                                pos_tab2 = {2, 3, 4, 5, 6, 3, 4, 5, 6, 5, 4, 3}
                                pos_num2 = {2, 2, 2, 2, 2, 3, 3, 3, 3, 4, 4, 4, 4}
                                ' 9 is the number of dopo entries that spell "1245-766=" before
                                ' the first result digit.
                                am_pos = {9}
                                am_quad = {messaggio}
                                op_ch = {0}

                                attiva.att_operaz(dopo, pos_tab2, pos_num2, am_pos, am_quad, op_ch, misura_riga,
                            misura_colonna, opzione)

                        End Select

                    Case Is > 1
                        attiva.att_operaz(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 7
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"

                                ' The bound is 35 here, against 30 at stage 5, once the larger
                                ' subtraction grid has been used. As there, the range is fixed
                                ' rather than computed.
                                For SharedIndex = 1 To 35
                                    op_t(SharedIndex).visible = False
                                Next

                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next

                                MainForm.curs.Visible = False

                                ' The second card shows the finished subtraction, 1245 - 766 =
                                ' 479, before the answer sentence is asked for.
                                TextSlotGroup2(2).Text = "1245 - 766 = 479"

                                prep_cons.p_cons3("Completa il cartellino con la risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)

                                ' The learner types "479"; " bambini." is the text after it and
                                ' matches the end of the fourth yellow row. Both 4 arguments equal
                                ' that row's position among the four rows.
                                attiva_scrivi.att_scrivi_etich_mezzo_t_5("479", 4, " bambini.", 4, True)
                        End Select

                    Case Is > 1
                        ' Zero placeholders again; the expected answer is passed only on the
                        ' "inizio" pass.
                        attiva_scrivi.att_scrivi_etich_mezzo_t_5(0, 0, 0, 0, 0)

                End Select


            Case 8
                Select Case sotto_es
                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                ' Closing stage: it only shows the end message and makes the same
                                ' att_niente call on every sub-step.
                                prep_cons.p_cons1("Il problema  è finito, puoi procedere.")

                                attiva.att_niente()

                        End Select

                    Case Is > 1
                        attiva.att_niente()

                End Select

        End Select  'ne


    End Sub

    ''' <summary>
    ''' Follows the same eight stages as esercizio01, with "probl_14" and euro amounts: 4850 + 3250
    ''' = 8100, then 15500 - 8100 = 7400 left in the bank. The layout arrays repeat those of
    ''' esercizio01 value for value.
    ''' </summary>
    Private Sub esercizio02()

        Select Case ActivityStep

            Case 1  'inizio ne
                Select Case sotto_es

                    Case 1  'inizio sotto_es
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                prep_cons.p_cons8("Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare.", 110, 18, 12, 9, True, "", 3)

                                prep_rtbox.p_rtb(120, 560, 0, 110, Color.Yellow, "probl_14", "f.i.n.e.14")

                                Dim scrittura, spazi As Object
                                Dim v, ff, cc, rr, nn, xx, c, vv As Object

                                v = {Color.Black}
                                ff = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                                cc = {350, 350, 350, 550}
                                rr = {30, 30, 30, 30}
                                nn = {1, 1, 1, 1}
                                xx = {280, 315, 350, 540}
                                c = {Color.Yellow}

                                ' The fourth row ends in " euro.", the same suffix that is passed
                                ' at stage 7.
                                scrittura = New Object() {"Spesa per i serramenti  = ", "Spesa per i pavimenti   = ", "Denaro in banca         = ", " Sul conto bancario del sig. Rossi sono rimasti .... euro."}

                                prep_tx.PrepareTable(rr, cc, scrittura, nn, xx, c, v, ff)

                                cc = {230}
                                rr = {40}
                                nn = {1, 1}
                                xx = {419, 464}
                                c = {Color.White}
                                scrittura = {"", ""}
                                spazi = 18

                                prep_tx.p_t2_7(cc, rr, nn, xx, c, scrittura, spazi)

                                cc = {100}
                                rr = {20}
                                nn = {1, 1, 1}
                                xx = {260, 400, 520}
                                vv = {Color.LightCyan}
                                scrittura = {"Dati", "Operazioni", "Risposta"}
                                spazi = 10

                                prep_la.ApplyDefaultLabelLayout(rr, cc, nn, xx, scrittura, spazi, vv)

                                attiva.att_niente()
                        End Select

                    Case Is > 1
                        attiva.att_niente()

                End Select  'fine sotto_es

            Case 2  'inizio ne dati
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                prep_cons.p_cons3("Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca.", spieg_scrivi, 2)
                                Dim indice As Object = {1, 2, 3}
                                ' The expected entries carry the "€" mark that the instruction's
                                ' "eventuale marca" refers to; indice maps them to rows 1 to 3.
                                Dim numeri As Object = {"3250€", "4850€", "15500€"}
                                attiva_scrivi.att_scrivi_tab_ucase_t_3(numeri, indice, ResultTable, True)
                        End Select

                    Case Is > 1
                        attiva_scrivi.att_scrivi_tab_ucase_t_3(0, 0, 0, 0)

                End Select

            Case 3  'inizio ne operazione
                Select Case sotto_es

                    Case 1  'inizio sotto_es
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                MainForm.porta_cons.Font = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                                prep_cons.p_cons1("Scrivi nel primo " &
                                "cartellino bianco la prima operazione senza il risultato e " &
                                "poi premi 'Invio'. Siccome ci sono due modi " &
                            "di risolvere il problema, scegli quello in " &
                            "cui la prima operazione è un'addizione.")

                                ' Either addend order is accepted, each with or without "=". The 1
                                ' selects the first white card.
                                Dim t As Object = {"4850+3250", "4850+3250=", "3250+4850", "3250+4850="}

                                attiva_scrivi.att_scrivi_etich_mult_t2_3(t, 1, True)

                        End Select

                    Case Is > 1
                        ' The full answer list is repeated here, as in esercizio01, instead of
                        ' zeros, so it must be kept identical to the list above.
                        Dim t As Object = {"4850+3250", "4850+3250=", "3250+4850", "3250+4850="}

                        attiva_scrivi.att_scrivi_etich_mult_t2_3(t, 1, True)

                End Select

            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                prep_cons.p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", prep_testo.spieg_operaz, 1)
                                ' Five characters per line now: "4850+" and "3250=" both use
                                ' pos_tab 2 to 6, so all three arrays hold ten entries.
                                Dim prima As Object = {"4", "8", "5", "0", "+", "3", "2", "5", "0", "="}
                                Dim pos_tab As Object = {2, 3, 4, 5, 6, 2, 3, 4, 5, 6}
                                Dim pos_num As Object = {2, 2, 2, 2, 2, 3, 3, 3, 3, 3}
                                Dim num_pos, num_pos_num, num_pos_cifra, opzione, pos_msg, misura_riga, misura_colonna As Object

                                num_pos = {2}
                                num_pos_num = {4}
                                num_pos_cifra = {4}
                                opzione = 1
                                pos_msg = 18
                                misura_riga = 6
                                misura_colonna = 5
                                prep_operaz.p_operaz((300), (400), (30), (30), misura_riga, misura_colonna, prima, pos_tab, pos_num, num_pos, num_pos_num, num_pos_cifra, pos_msg, opzione)

                                Dim messaggio As Object = "Scrivi il risultato"
                                ' The sum is entered from the units up: "0" at pos_tab 5, "0" at
                                ' 4, "1" at 3 and "8" at 2, all with pos_num 4. This reads 8100.
                                Dim dopo As Object = {"0", "0", "1", "8"}
                                Dim pos_tab2 As Object = {5, 4, 3, 2}
                                Dim pos_num2 As Object = {4, 4, 4, 4, 4}
                                Dim am_pos, am_quad, op_ch As Object
                                am_pos = {0}
                                am_quad = {messaggio}
                                op_ch = {0}

                                attiva.att_operaz(dopo, pos_tab2, pos_num2, am_pos, am_quad, op_ch, misura_riga,
                                   misura_colonna, opzione)
                        End Select

                    Case Is > 1
                        attiva.att_operaz(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 5
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' Same fixed-range hiding as stage 5 of esercizio01. The grid
                                ' above reaches pos_tab 6, so these bounds should be checked
                                ' against it.
                                For SharedIndex = 1 To 30
                                    op_t(SharedIndex).visible = False
                                Next


                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False

                                ' The first card shows 4850 + 3250 = 8100 while the subtraction is
                                ' written.
                                TextSlotGroup2(1).Text = "4850 + 3250 = 8100"

                                prep_cons.p_cons3("Scrivi nel secondo " &
                            "cartellino bianco la seconda operazione senza il risultato " &
                            "e poi premi 'Invio'.", "", 3)

                                ' Only the order 15500-8100 is accepted, with or without "=", in
                                ' the second card.
                                Dim t As Object = {"15500-8100", "15500-8100="}

                                attiva_scrivi.att_scrivi_etich_mult_t2_3(t, 2, True)

                        End Select

                    Case Is > 1
                        attiva_scrivi.att_scrivi_etich_mult_t2_3(0, 0, 0)

                End Select
            Case 6
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                            Case "inizio"

                                prep_cons.p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", prep_testo.spieg_operaz, 1)

                                Dim prima, pos_tab, pos_num As Object
                                Dim num_pos, num_pos_num, num_pos_cifra, opzione, pos_msg, misura_riga, misura_colonna As Object

                                prima = {"", "", "", "", "", "", "", ""}

                                pos_tab = {2, 3, 4, 5, 2, 3, 4, 5}
                                pos_num = {2, 2, 2, 2, 3, 3, 3, 3}
                                num_pos = {2}
                                num_pos_num = {4}
                                ' num_pos_cifra is 6 here and 4 in the other three grids of this
                                ' module. misura_riga is 8, one more than at stage 6 of
                                ' esercizio01, where the operands have one digit fewer.
                                num_pos_cifra = {6}
                                opzione = 0
                                pos_msg = 18
                                misura_riga = 8
                                misura_colonna = 5
                                prep_operaz.p_operaz((300), (400), (30), (30), misura_riga, misura_colonna, prima, pos_tab, pos_num, num_pos, num_pos_num, num_pos_cifra, pos_msg, opzione)

                                Dim messaggio As Object = "Scrivi il risultato"
                                Dim dopo, pos_tab2, pos_num2, am_pos, am_quad, op_ch As Object

                                ' "15500-" goes at pos_tab 2 to 7 with pos_num 2. "8100=" goes at
                                ' pos_tab 3 to 7 with pos_num 3, right-aligned under 15500. The
                                ' result "0", "0", "4", "7" goes at pos_tab 6, 5, 4, 3, which
                                ' reads 7400 from left to right.
                                dopo = {"1", "5", "5", "0", "0", "-", "8", "1", "0", "0", "=", "0", "0", "4", "7"}
                                pos_tab2 = {2, 3, 4, 5, 6, 7, 3, 4, 5, 6, 7, 6, 5, 4, 3}
                                pos_num2 = {2, 2, 2, 2, 2, 2, 3, 3, 3, 3, 3, 4, 4, 4, 4}
                                ' 11 is the number of entries that spell "15500-8100=" before the
                                ' result, just as 9 is in esercizio01.
                                am_pos = {11}
                                am_quad = {messaggio}
                                op_ch = {0}

                                attiva.att_operaz(dopo, pos_tab2, pos_num2, am_pos, am_quad, op_ch, misura_riga,
                            misura_colonna, opzione)

                        End Select

                    Case Is > 1
                        attiva.att_operaz(0, 0, 0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 7
                Select Case sotto_es

                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"

                                ' The bound is 40 here, against 35 at the matching stage of
                                ' esercizio01, after the wider five-digit grid.
                                For SharedIndex = 1 To 40
                                    op_t(SharedIndex).visible = False
                                Next

                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next

                                MainForm.curs.Visible = False

                                TextSlotGroup2(2).Text = "15500 - 8100 = 7400"

                                prep_cons.p_cons3("Completa il cartellino con la risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)

                                ' The learner types "7400", followed by " euro." from the fourth
                                ' yellow row.
                                attiva_scrivi.att_scrivi_etich_mezzo_t_5("7400", 4, " euro.", 4, True)
                        End Select

                    Case Is > 1
                        attiva_scrivi.att_scrivi_etich_mezzo_t_5(0, 0, 0, 0, 0)

                End Select


            Case 8
                Select Case sotto_es
                    Case 1
                        Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                ' Closing stage, the same as in esercizio01.
                                prep_cons.p_cons1("Il problema  è finito, puoi procedere.")

                                attiva.att_niente()

                        End Select

                    Case Is > 1
                        attiva.att_niente()

                End Select

        End Select  'ne


    End Sub
    ''' <summary>
    ''' This routine and the nine after it have empty bodies. prep_int sets eserc(3) to eserc(12) to
    ''' 0, so a dispatch from ritorno to them runs no stage code.
    ''' </summary>
    Private Sub esercizio03()

    End Sub

    Private Sub esercizio04()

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
    ''' Exactly one branch runs, since the two tests cover both values of BackButton.Visible. If the
    ''' button is hidden, ExercisePrep.p_schermo prepares the screen. If it is visible, the code
    ''' resets n_intervento, calls scarica_tutto and re-enters the current exercise.
    ''' </summary>
    Public Sub inizio()

        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0

            ' scarica_tutto runs before ritorno. ritorno then reads esercx, ActivityStep and
            ' sotto_es as they stand, since this branch leaves them unchanged.
            ExerciseEngine.scarica_tutto()

            ritorno()
        End If
    End Sub

    Public Sub prep_int()

        ' eserc(1) and eserc(2) are 8, the number of ActivityStep stages in esercizio01 and
        ' esercizio02. Entries 3 to 12 are 0, matching routines with no stages.
        eserc(1) = 8
        eserc(2) = 8
        eserc(3) = 0
        eserc(4) = 0
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' Two exercises, starting at the first. ritorno then shows 2 - 1 = 1 in conta_es.
        ult_eserc = 2
        esercx = 1

        ' These counters are set before ExercisePrep.prep_intervento is called, so they already
        ' hold stage 1, sub-step 1 and zero attempts when it runs.
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' Public entry point that forwards to the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()

        ' conta_es shows ult_eserc - esercx, for example 2 - 1 = 1 on the first exercise and 2 - 2
        ' = 0 on the second.
        MainForm.conta_es.text = ult_eserc - esercx

        ' An esercx value outside 1 to 12 matches no Case, so no exercise routine runs.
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
