''' <summary>
''' Runs this set of two-operation word problems. ritorno picks the exercise from esercx. Each
''' esercizioNN walks ActivityStep 1 to 8: problem text and table, data, first operation, its grid,
''' second operation, its grid, answer sentence, end. Setup in a step runs only when sotto_es is 1
''' and memorizza returns "inizio". Higher sotto_es values call the input wait again.
''' </summary>
Module MultiplyFirstProblems

    ''' <summary>
    ''' This is the guitar problem: 7 guitars at 85 euro each plus a keyboard at 160 euro. The
    ''' expected solution is 85 x 7 = 595, then 595 + 160 = 755. ActivityStep alone decides which
    ''' block runs on each call, so each step's setup and its retries sit side by side under one
    ''' Case.
    ''' </summary>
    Private Sub esercizio01()

        ' Steps run from 1 to 8, which matches eserc(1) = 8 in prep_int. A value outside 1 to 8
        ' matches no Case, so nothing runs.
        Select Case ActivityStep
            Case 1

                Select Case sotto_es
                    Case 1
                        ' Every optional argument is left empty except the last, which is True.
                        ' Only the "inizio" result is handled, so any other return value makes the
                        ' step do nothing on that call.
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                p_cons8("Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare.", 110, 18, 12, 9, True, "", 3)
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_17", "f.i.n.e.17")     'colore poi nome del file elab.
                                Dim didas5 As String = "Chitarre vendute       = "
                                Dim didas6 As String = "Costo di una chitarra  = "
                                Dim didas7 As String = "Costo della pianola    = "
                                Dim didas8 As String = " Il negozio ha incassato complessivamente .... euro."
                                ' Each caption is paired by index with one entry of every
                                ' four-element array. The answer sentence with its "...." gap gets
                                ' 550 and 540, while the three data captions get 350 and 280, 315,
                                ' 350.
                                PrepareTable({30, 30, 30, 30}, {350, 350, 350, 550}, New Object() {didas5, didas6, didas7, didas8},
                                        {1, 1, 1, 1}, {280, 315, 350, 540}, {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                                ' Two white tags, one per operation. Steps 3 and 5 target them as
                                ' 1 and 2, and steps 5 and 7 write the finished operations into
                                ' TextSlotGroup2(1) and TextSlotGroup2(2).
                                p_t2_7({230}, {40}, {1, 1}, {419, 464}, {Color.White}, {"", ""}, 18)

                                ' The three headings take their entries from the third and fourth
                                ' arrays in order, so "Dati", "Operazioni" and "Risposta" pair
                                ' with 260, 400 and 520.
                                ApplyDefaultLabelLayout({20}, {100}, {1, 1, 1}, {260, 400, 520}, {"Dati", "Operazioni", "Risposta"}, 10, {Color.LightCyan})

                                ' Step 1 only shows the problem and sets no expected answer;
                                ' att_niente is its only wait.
                                att_niente()

                        End Select

                    Case Is > 1
                        att_niente()
                End Select


            Case 2   ' setta il risultato di dati.
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                p_cons3("Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca.", spieg_scrivi, 2)
                                ' These are the expected data entries for ResultTable rows 1 to 3:
                                ' "7" guitars, "85€" per guitar and "160€" for the keyboard. The
                                ' euro sign is part of the expected text.
                                att_scrivi_tab_ucase_t_3({"7", "85€", "160€"}, {1, 2, 3}, ResultTable, True)

                        End Select

                    Case Is > 1
                        ' Later sub-steps call this with zeros, so the expected answers given at
                        ' sub-step 1 are not passed again.
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select

            Case 3    ' scrive operazione
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                ' Nothing in this module sets the console font back, so this size
                                ' stays for the later steps of the problem.
                                MainForm.porta_cons.Font = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                                p_cons1("Scrivi nel primo cartellino bianco la prima operazione senza il risultato e poi premi 'Invio'. Siccome ci sono due modi di risolvere il problema, scegli quello in cui la prima operazione è un'addizione.")
                                ' Tag 1 accepts both factor orders, each with or without a
                                ' trailing "=". These four strings cover every accepted form of 85
                                ' x 7.
                                att_scrivi_etich_mult_t2_3({"85x7", "85x7=", "7x85", "7x85="}, 1, True)

                        End Select

                    Case Is > 1
                        ' In steps 2, 4 and 5 the retry passes zeros, but here it passes the same
                        ' full argument list as sub-step 1.
                        att_scrivi_etich_mult_t2_3({"85x7", "85x7=", "7x85", "7x85="}, 1, True)
                End Select

            Case 4 ' scrive da quadrettato
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)
                                ' The string array is matched by index with the next two arrays.
                                ' "8" and "5" pair with 3 and 4 and with 2, "x" pairs with 5 and
                                ' 2, and "7" and "=" pair with 4, 5 and 3. As a result, 85 and 7
                                ' share 4 for their last digit.
                                p_operaz(300, 380, 30, 30, 6, 5, {"", "", "8", "5", "x", "7", "="},
                                             {1, 2, 3, 4, 5, 4, 5},
                                             {2, 2, 2, 2, 2, 3, 3},
                                             {2}, {4}, {4}, 18, 1)

                                ' The digits of 595 are listed units first: "5" with 4, "9" with 3
                                ' and "5" with 2, all with 4. The units digit therefore shares 4
                                ' with the 5 and the 7 placed by p_operaz.
                                att_operaz_2({"5", "9", "5"},
                                             {4, 3, 2},
                                             {4, 4, 4},
                                             {0},
                                             New Object() {"Scrivi il risultato"}, {0}, 6, 5, 1)


                        End Select

                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' These loops hide the grid pieces left by step 4 (op_t 1 to 30
                                ' and StripLines 1 to 10), and the next line hides the cursor.
                                ' This happens before the finished multiplication is written into
                                ' tag 1, so the first operation then shows only as text in the
                                ' tag.
                                For SharedIndex = 1 To 30
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' This is the value the learner built on the grid in step 4: 85 x
                                ' 7 = 595.
                                TextSlotGroup2(1).Text = "85 x 7 = 595"
                                p_cons3("Scrivi nel secondo cartellino bianco la seconda operazione senza il risultato e poi premi 'Invio'.", "", 3)

                                ' Only the sum of 595 and 160 is accepted, in either order and
                                ' with or without "="; both orders give 755.
                                att_scrivi_etich_mult_t2_3({"595+160", "595+160=", "160+595", "160+595="}, 2, True)

                        End Select

                    Case Is > 1
                        att_scrivi_etich_mult_t2_3(0, 0, 0)
                End Select

            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)
                                ' The second grid puts "5", "9", "5" and "+" with 2, and "1", "6",
                                ' "0" and "=" with 3. The index pairing is the same as in step 4.
                                p_operaz(300, 380, 30, 30, 6, 5, {"", "5", "9", "5", "+", "1", "6", "0", "="},
                                             {1, 2, 3, 4, 5, 2, 3, 4, 5},
                                             {2, 2, 2, 2, 2, 3, 3, 3, 3},
                                             {2}, {4}, {4}, 18, 1)

                                ' The digits of 755 are again listed units first: "5" with 4, "5"
                                ' with 3 and "7" with 2.
                                att_operaz_2({"5", "5", "7"},
                                             {4, 3, 2},
                                             {4, 4, 4},
                                             {0},
                                             New Object() {"Scrivi il risultato"}, {0}, 6, 5, 1)
                        End Select
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select


            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                ' This is the same clearing as in step 5, here removing the
                                ' addition grid before the finished sum appears in tag 2.
                                For SharedIndex = 1 To 30
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                TextSlotGroup2(2).Text = "595 + 160 = 755"

                                p_cons3("Completa il cartellino con la risposta.",
                                        "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                                ' The learner must type "755", which completes the answer sentence
                                ' from step 1 together with the fixed " euro." part.
                                att_scrivi_etich_mezzo_t_5("755", 4, " euro.", 4, True)


                        End Select

                    Case Is > 1
                        att_scrivi_etich_mezzo_t_5(0, 0, 0, 0, 0)
                End Select


            Case 8
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' This is the last step, since eserc(1) is 8.
                                p_cons1("Il problema  è finito, puoi procedere.")
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select

        End Select



    End Sub

    ''' <summary>
    ''' This is the apple crate problem: 14 crates of 18 kg are unloaded from 648 kg of goods. The
    ''' expected solution is 18 x 14 = 252, then 648 - 252 = 396 kg left. It follows the same eight
    ''' steps as esercizio01, but its multiplication grid has partial products.
    ''' </summary>
    Private Sub esercizio02()

        Select Case ActivityStep
            Case 1

                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                p_cons8("Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare.", 110, 18, 12, 9, True, "", 3)
                                ' This loads the problem text named "probl_18"; the second name
                                ' differs from exercise 1 only in its number.
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_18", "f.i.n.e.18")     'colore poi nome del file elab.
                                Dim didas5 As String = "Cassette scaricate             = "
                                Dim didas6 As String = "Peso di una cassetta di mele   = "
                                Dim didas7 As String = "Peso totale della merce        = "
                                Dim didas8 As String = " Il peso della merce rimasta sul furgoncino è di .... kg."
                                PrepareTable({30, 30, 30, 30}, {350, 350, 350, 550}, New Object() {didas5, didas6, didas7, didas8},
                                        {1, 1, 1, 1}, {280, 315, 350, 540}, {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                                p_t2_7({230}, {40}, {1, 1}, {419, 464}, {Color.White}, {"", ""}, 18)

                                ApplyDefaultLabelLayout({20}, {100}, {1, 1, 1}, {260, 400, 520}, {"Dati", "Operazioni", "Risposta"}, 10, {Color.LightCyan})

                                att_niente()

                        End Select

                    Case Is > 1
                        att_niente()
                End Select


            Case 2   ' setta il risultato di dati.
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                p_cons3("Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca.", spieg_scrivi, 2)
                                ' "14" has no unit, while both weights must be typed with "kg"
                                ' attached.
                                att_scrivi_tab_ucase_t_3({"14", "18kg", "648kg"}, {1, 2, 3}, ResultTable, True)

                        End Select

                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select

            Case 3    ' scrive operazione
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                MainForm.porta_cons.Font = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                                p_cons1("Scrivi nel primo cartellino bianco la prima operazione senza il risultato e poi premi 'Invio'. Siccome ci sono due modi di risolvere il problema, scegli quello in cui la prima operazione è un'addizione.")
                                ' Both factor orders are accepted, yet p_operaz in step 4 always
                                ' lays out 18 over 14 whichever order was typed.
                                att_scrivi_etich_mult_t2_3({"18x14", "18x14=", "14x18", "14x18="}, 1, True)

                        End Select

                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"18x14", "18x14=", "14x18", "14x18="}, 1, True)
                End Select

            Case 4 ' scrive da quadrettato
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)
                                ' This call passes 6, 7 where exercise 1 passes 6, 5, and
                                ' att_operaz_2 below receives the same 6, 7. The two calls must
                                ' therefore be changed together.
                                p_operaz(360, 280, 30, 30, 6, 7, {"", "", "1", "8", "x", "1", "4", "="},
                                             {1, 2, 3, 4, 5, 3, 4, 5},
                                             {2, 2, 2, 2, 2, 3, 3, 3},
                                             {2, 2}, {4, 6}, {4, 4}, 18, 1)

                                ' The entries trace the long multiplication. First, 18 x 4 = 72
                                ' gives "2" and "7" with 4. Next, 18 x 1 shifted one place gives
                                ' "-" as the placeholder with 4 and "8", "1" with 3 and 2, all
                                ' with 5. Last, the sum 252 gives "2", "5", "2" with 6. Each line
                                ' is listed units first.
                                att_operaz_2({"2", "7", "-", "8", "1", "2", "5", "2"},
                                             {4, 3, 4, 3, 2, 4, 3, 2},
                                             {4, 4, 5, 5, 5, 6, 6, 6},
                                             {5},
                                             New Object() {"Scrivi il risultato"}, {0}, 6, 7, 1)


                        End Select

                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' This range reaches op_t 50, after the 6 by 7 grid of step 4,
                                ' while the other clearing loops in this module stop at 30.
                                For SharedIndex = 1 To 50
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                TextSlotGroup2(1).Text = "18 x 14 = 252"
                                p_cons3("Scrivi nel secondo cartellino bianco la seconda operazione senza il risultato e poi premi 'Invio'.", "", 3)

                                ' Subtraction is not commutative, so only 648 - 252 is accepted,
                                ' with or without "=".
                                att_scrivi_etich_mult_t2_3({"648-252", "648-252="}, 2, True)

                        End Select

                    Case Is > 1
                        att_scrivi_etich_mult_t2_3(0, 0, 0)
                End Select

            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)
                                ' Every string is empty and the last argument is 0 instead of 1.
                                ' The learner therefore writes the whole subtraction, as the
                                ' entries in att_operaz_2 below list it.
                                p_operaz(300, 380, 30, 30, 6, 5, {"", "", "", "", "", "", "", "", ""},
                                             {1, 2, 3, 4, 5, 2, 3, 4, 5},
                                             {2, 2, 2, 2, 2, 3, 3, 3, 3},
                                             {2}, {4}, {4}, 18, 0)

                                ' The expected entries cover the whole operation. "6", "4", "8"
                                ' and "-" pair with 2, and "2", "5", "2" and "=" pair with 3. The
                                ' result 396 is listed units first with 4, and the last argument
                                ' is 0, as in p_operaz above.
                                att_operaz_2({"6", "4", "8", "-", "2", "5", "2", "=", "6", "9", "3"},
                                             {2, 3, 4, 5, 2, 3, 4, 5, 4, 3, 2},
                                             {2, 2, 2, 2, 3, 3, 3, 3, 4, 4, 4},
                                             {8},
                                             New Object() {"Scrivi il risultato"}, {0}, 6, 5, 0)
                        End Select
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select


            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)

                            Case "inizio"
                                For SharedIndex = 1 To 30
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' This is the result the learner entered on the grid in step 6:
                                ' 648 - 252 = 396.
                                TextSlotGroup2(2).Text = "648 - 252 = 396"

                                p_cons3("Completa il cartellino con la risposta.",
                                        "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                                ' The learner must type "396", which completes the answer sentence
                                ' together with the fixed " kg." part.
                                att_scrivi_etich_mezzo_t_5("396", 4, " kg.", 4, True)


                        End Select

                    Case Is > 1
                        att_scrivi_etich_mezzo_t_5(0, 0, 0, 0, 0)
                End Select


            Case 8
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                p_cons1("Il problema  è finito, puoi procedere.")
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select

        End Select



    End Sub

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
    ''' With BackButton hidden, this only calls p_schermo. With it shown, it clears n_intervento,
    ''' calls scarica_tutto and resumes the current exercise through ritorno, keeping the saved
    ''' esercx and ActivityStep.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub
    ''' <summary>
    ''' This prepares the session before its first exercise. It sets the step count of each exercise
    ''' and the last exercise number, resets every position counter and the attempt count, and then
    ''' hands over to prep_intervento.
    ''' </summary>
    Public Sub prep_int()
        ' Only exercises 1 and 2 have steps, 8 each; exercises 3 to 12 get 0.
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
        ' ritorno uses ult_eserc for the count of remaining exercises, so it must equal the
        ' highest exercise number that has steps.
        ult_eserc = 2
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    ''' <summary>
    ''' This public wrapper lets code outside the module reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' The counter shows how many exercises remain after the current one. With ult_eserc = 2,
        ' it reads 1 during exercise 1 and 0 during exercise 2.
        MainForm.conta_es.text = (ult_eserc - esercx)    'agg. contatore esercizi rimasti.
        ' An esercx outside 1 to 12 matches no Case, so only the counter is updated.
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
