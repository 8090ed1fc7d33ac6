''' <summary>
''' Runs seventeen length-measurement exercises in metres, decametres, hectometres and kilometres.
''' The shared index esercx picks the exercise, and the shared counters ActivityStep and sotto_es
''' decide whether it is built or only re-checked. prep_int fills the per-exercise table eserc, sets
''' the last index ult_eserc and resets every counter before calling prep_intervento. inizio and
''' ritorno_int then reach ritorno, which updates the remaining-count label and dispatches to the
''' chosen exercise. Each exercise draws its screen only on sub-step 1 and only when memorizza
''' returns "inizio"; later sub-steps repeat just the answer check with the same key. Three screen
''' kinds appear: drag-to-match cards, typed answers in a table, and click-to-select statements.
''' </summary>
Module MeasureExercises


    ''' <summary>
    ''' Matches unit names (decametre, hectometre, kilometre) to their metre values by placing green
    ''' cards beside yellow labels; nothing happens unless ActivityStep is 1.
    ''' </summary>
    Private Sub esercizio01()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' memorizza is called with only its twelfth argument set; when it returns
                        ' anything other than "inizio", nothing is drawn or checked in this
                        ' branch.
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Indica il valore delle parole scritte nei cartellini gialli mettendo vicino ad esse il cartellino verde corrispondente (Per muovere i cartellini leggere le spiegazioni a fianco).", 110, 14, 12, 1, True, spieg_ass, 1)
                            ' Yellow labels and green cards are passed as parallel string arrays
                            ' of equal length, three here; each colour array holds a single entry.
                            p_ass_vert_l2_12(20, 180, 220, 110, 40, 400, 120, 20, New String() {"decametro =", "ettometro =", "chilometro ="}, New String() {"100 m", "10 m", "1000 m"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' Read against the cards, the key gives, for each green card in order,
                            ' the 1-based position of its yellow label: card 1 "100 m" goes to
                            ' label 2 "ettometro", card 2 "10 m" to label 1 "decametro", card 3
                            ' "1000 m" to label 3, hence {2, 1, 3}.
                            HandleLevelTwoEvent(New Int32() {2, 1, 3})
                        End If
                    ' Later sub-steps skip the drawing and only call the check; this key must stay
                    ' identical to the one above, or the first and later checks would disagree.
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {2, 1, 3})
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Matches the same three unit names to their symbols, with the symbols shuffled on the cards.
    ''' </summary>
    Private Sub esercizio02()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Associa ad od ogni parola scritta nei cartellini gialli il suo simbolo matematico.", 110, 14, 12, 1, True, spieg_ass, 1)
                            p_ass_vert_l2_12(20, 180, 220, 110, 40, 400, 120, 20, New String() {"decametro =", "ettometro =", "chilometro ="}, New String() {"hm", "km", "dam"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' Card 1 "hm" belongs with label 2, card 2 "km" with label 3 and card
                            ' 3 "dam" with label 1, giving {2, 3, 1}; reordering the card array
                            ' means re-deriving this key and the one below.
                            HandleLevelTwoEvent(New Int32() {2, 3, 1})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {2, 3, 1})
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' Matches unit symbols to metre values on the matching screen, with layout numbers different
    ''' from exercises 1 and 2.
    ''' </summary>
    Private Sub esercizio03()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Associa ad od ogni simbolo il suo valore.", 110, 14, 12, 1, True, spieg_ass, 1)
                            p_ass_vert_l2_12(50, 180, 120, 120, 40, 300, 120, 20, New String() {"hm=", "dam=", "km="}, New String() {"10 m", "100 m", "1000 m"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' "10 m" fits "dam=" (label 2), "100 m" fits "hm=" (label 1) and "1000
                            ' m" fits "km=" (label 3).
                            HandleLevelTwoEvent(New Int32() {2, 1, 3})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {2, 1, 3})
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Four everyday things are matched with an order-of-magnitude length; several layout numbers
    ''' differ from the three-row screens.
    ''' </summary>
    Private Sub esercizio04()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Quanto misurano di lunghezza le cose che sono scritte nei cartellini gialli? Associa ad ognuna di esse il cartellino verde che più si adatta.", 110, 14, 12, 1, True, spieg_ass, 1)
                            p_ass_vert_l2_12(20, 180, 250, 90, 30, 400, 120, 14, New String() {"tavolo=", "campo sportivo=", "aula di scuola=", "lungo viale di una città="}, New String() {"1 km", "1 hm", "1 dam", "1 m"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' 1 km goes with the long city avenue (label 4), 1 hm with the sports
                            ' field (2), 1 dam with the classroom (3) and 1 m with the table (1).
                            HandleLevelTwoEvent(New Int32() {4, 2, 3, 1})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {4, 2, 3, 1})
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Ordering exercise: the labels "1" to "5" are ranks, and the green cards are measures to be
    ''' placed from smallest upward.
    ''' </summary>
    Private Sub esercizio05()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Metti in ordine di grandezza queste misure, partendo dalla più piccola.", 110, 14, 12, 1, True, spieg_ass, 1)
                            p_ass_vert_l2_12(50, 180, 120, 120, 40, 300, 80, 20, New String() {"1", "2", "3", "4", "5"}, New String() {"2 dam", "3 m", "2 m", "11 m", "1 dam"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' Here the key holds each card's rank. In metres the cards are 20, 3,
                            ' 2, 11 and 10, so "2 dam" ranks 5, "3 m" 2, "2 m" 1, "11 m" 4 and "1
                            ' dam" 3. Distinct values keep the ranking unambiguous.
                            HandleLevelTwoEvent(New Int32() {5, 2, 1, 4, 3})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {5, 2, 1, 4, 3})
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same ordering screen with hectometres and decametres.
    ''' </summary>
    Private Sub esercizio06()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Metti in ordine di grandezza queste misure, partendo dalla più piccola.", 110, 14, 12, 1, True, spieg_ass, 1)
                            p_ass_vert_l2_12(50, 180, 120, 120, 40, 300, 80, 20, New String() {"1", "2", "3", "4", "5"}, New String() {"2 hm", "6 dam", "3 dam", "1 hm", "13 dam"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' In metres the cards are 200, 60, 30, 100 and 130, so the ranks are
                            ' 5, 2, 1, 3, 4.
                            HandleLevelTwoEvent(New Int32() {5, 2, 1, 3, 4})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {5, 2, 1, 3, 4})
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Ascending order of hectometre and kilometre measures.
    ''' </summary>
    Private Sub esercizio07()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Metti in ordine crescente queste misure.", 110, 14, 12, 1, True, spieg_ass, 1)
                            p_ass_vert_l2_12(50, 180, 120, 120, 40, 300, 80, 20, New String() {"1", "2", "3", "4", "5"}, New String() {"9 hm", "13 hm", "5 hm", "2 km", "1 km"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' In metres 900, 1300, 500, 2000 and 1000 give ranks 2, 4, 1, 5, 3.
                            HandleLevelTwoEvent(New Int32() {2, 4, 1, 5, 3})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {2, 4, 1, 5, 3})
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' Orders one of each unit, with four rank labels and four cards, so the key has four entries.
    ''' </summary>
    Private Sub esercizio08()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Metti in ordine crescente queste misure.", 110, 14, 12, 1, True, spieg_ass, 1)
                            p_ass_vert_l2_12(50, 180, 120, 120, 40, 300, 80, 20, New String() {"1", "2", "3", "4"}, New String() {"1 dam", "1 km", "1 m", "1 hm"}, New Color() {Color.Yellow}, New Color() {Color.LawnGreen})
                            ' 1 dam = 10 m ranks 2, 1 km ranks 4, 1 m ranks 1 and 1 hm = 100 m
                            ' ranks 3.
                            HandleLevelTwoEvent(New Int32() {2, 4, 1, 3})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(New Int32() {2, 4, 1, 3})
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Typed-answer exercise: five questions on how many of a smaller unit make a larger one, each
    ''' confirmed with Enter as the instruction text says.
    ''' </summary>
    Private Sub esercizio09()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            ' Unlike the matching screens, the help argument here is
                            ' spieg_scrivi_tab_t_3, paired with the typed-answer check below.
                            p_cons8("Rispondi alle domande scritte nei cartellini. Dopo aver scritto la risposta, premere 'Invio' per passare alla successiva domanda.", 110, 14, 12, 1, True, spieg_scrivi_tab_t_3, 1)
                            ' The questions are padded with trailing spaces to similar lengths and
                            ' passed as an Object holding a string array.
                            Dim domande As Object = New Object() {"Quanti decametri ci vogliono per fare un ettometro?   ", "Quanti decametri ci vogliono per fare un chilometro?  ", "Quanti ettometri ci vogliono per fare un chilometro?  ", "Quanti m ci vogliono per fare un hm?                  ", "Quanti m ci vogliono per fare un km?                  "}
                            ' The third argument of calc_posx and calc_posy is 5, equal to the
                            ' number of questions, as on every typed screen in this module.
                            p_t_7(New Int32() {35}, New Int32() {500}, calc_posx(30, 68, 5, 1), calc_posy(140, 80, 5, 1), domande, 12, New Color() {Color.Yellow})
                            ' Expected answers are strings in question order; for example, 1 km =
                            ' 100 dam makes the second answer "100". The shared ResultTable is
                            ' passed along with them.
                            att_scrivi_tab_t_3(New String() {"10", "100", "10", "100", "1000"}, New Int32() {1, 2, 3, 4, 5}, ResultTable, True)
                        End If
                    Case Is > 1
                        ' Later sub-steps pass four zeros instead of the answer list, so the
                        ' answers given on sub-step 1 are the only copy in this method.
                        att_scrivi_tab_t_3(0, 0, 0, 0)


                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Decametres to metres; each answer is ten times the given number.
    ''' </summary>
    Private Sub esercizio10()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Rispondi alle domande scritte nei cartellini. Dopo aver scritto la risposta, premere 'Invio' per passare alla successiva domanda.", 110, 14, 12, 1, True, spieg_scrivi_tab_t_3, 1)
                            Dim domande As Object = New Object() {"3  dam a quanti m equivalgono?   ", "5  dam a quanti m equivalgono?   ", "10 dam a quanti m equivalgono?   ", "13 dam a quanti m equivalgono?   ", "25 dam a quanti m equivalgono?   "}
                            p_t_7(New Int32() {35}, New Int32() {500}, calc_posx(30, 68, 5, 1), calc_posy(140, 80, 5, 1), domande, 12, New Color() {Color.Yellow})
                            ' 3, 5, 10, 13 and 25 dam times 10 give 30, 50, 100, 130 and 250.
                            att_scrivi_tab_t_3(New String() {"30", "50", "100", "130", "250"}, New Int32() {1, 2, 3, 4, 5}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Hectometres to metres, with a left offset of 80, a width of 400 and text size 14, against
    ''' 30, 500 and 12 in exercises 9 and 10.
    ''' </summary>
    Private Sub esercizio11()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Rispondi alle domande scritte nei cartellini. Dopo aver scritto la risposta, premere 'Invio' per passare alla successiva domanda.", 110, 14, 12, 1, True, spieg_scrivi_tab_t_3, 1)
                            Dim domande As Object = New Object() {"5  hm a quanti m equivalgono?   ", "9  hm a quanti m equivalgono?   ", "12 hm a quanti m equivalgono?   ", "24 hm a quanti m equivalgono?   ", "36 hm a quanti m equivalgono?   "}
                            p_t_7(New Int32() {35}, New Int32() {400}, calc_posx(80, 68, 5, 1), calc_posy(140, 80, 5, 1), domande, 14, New Color() {Color.Yellow})
                            ' Each answer is the hectometre count times 100, so 24 hm gives
                            ' "2400".
                            att_scrivi_tab_t_3(New String() {"500", "900", "1200", "2400", "3600"}, New Int32() {1, 2, 3, 4, 5}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Kilometres to metres on the same layout as exercise 11.
    ''' </summary>
    Private Sub esercizio12()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Rispondi alle domande scritte nei cartellini. Dopo aver scritto la risposta, premere 'Invio' per passare alla successiva domanda.", 110, 14, 12, 1, True, spieg_scrivi_tab_t_3, 1)
                            Dim domande As Object = New Object() {"1  km a quanti m equivalgono?   ", "4  km a quanti m equivalgono?   ", "14 km a quanti m equivalgono?   ", "37 km a quanti m equivalgono?   ", "58 km a quanti m equivalgono?   "}
                            p_t_7(New Int32() {35}, New Int32() {400}, calc_posx(80, 68, 5, 1), calc_posy(140, 80, 5, 1), domande, 14, New Color() {Color.Yellow})
                            ' Each answer is the kilometre count times 1000, written as a string
                            ' without separators, e.g. "37000" for 37 km.
                            att_scrivi_tab_t_3(New String() {"1000", "4000", "14000", "37000", "58000"}, New Int32() {1, 2, 3, 4, 5}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Hectometres to decametres on the same layout as exercises 11 and 12.
    ''' </summary>
    Private Sub esercizio13()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Rispondi alle domande scritte nei cartellini. Dopo aver scritto la risposta, premere 'Invio' per passare alla successiva domanda.", 110, 14, 12, 1, True, spieg_scrivi_tab_t_3, 1)
                            Dim domande As Object = New Object() {"1  hm a quanti dam equivalgono?   ", "4  hm a quanti dam equivalgono?   ", "14 hm a quanti dam equivalgono?   ", "37 hm a quanti dam equivalgono?   ", "58 hm a quanti dam equivalgono?   "}
                            p_t_7(New Int32() {35}, New Int32() {400}, calc_posx(80, 68, 5, 1), calc_posy(140, 80, 5, 1), domande, 14, New Color() {Color.Yellow})
                            ' 1 hm = 10 dam, so 37 hm gives "370".
                            att_scrivi_tab_t_3(New String() {"10", "40", "140", "370", "580"}, New Int32() {1, 2, 3, 4, 5}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Kilometres to decametres.
    ''' </summary>
    Private Sub esercizio14()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Rispondi alle domande scritte nei cartellini. Dopo aver scritto la risposta, premere 'Invio' per passare alla successiva domanda.", 110, 14, 12, 1, True, spieg_scrivi_tab_t_3, 1)
                            Dim domande As Object = New Object() {"1  km a quanti dam equivalgono?   ", "4  km a quanti dam equivalgono?   ", "14 km a quanti dam equivalgono?   ", "37 km a quanti dam equivalgono?   ", "58 km a quanti dam equivalgono?   "}
                            p_t_7(New Int32() {35}, New Int32() {400}, calc_posx(80, 68, 5, 1), calc_posy(140, 80, 5, 1), domande, 14, New Color() {Color.Yellow})
                            ' 1 km = 100 dam, so 14 km gives "1400".
                            att_scrivi_tab_t_3(New String() {"100", "400", "1400", "3700", "5800"}, New Int32() {1, 2, 3, 4, 5}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Kilometres to hectometres; the numbers are the same as in exercise 13 and, since 1 km = 10
    ''' hm, so are the answer strings.
    ''' </summary>
    Private Sub esercizio15()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Rispondi alle domande scritte nei cartellini. Dopo aver scritto la risposta, premere 'Invio' per passare alla successiva domanda.", 110, 14, 12, 1, True, spieg_scrivi_tab_t_3, 1)
                            Dim domande As Object = New Object() {"1  km a quanti hm equivalgono?   ", "4  km a quanti hm equivalgono?   ", "14 km a quanti hm equivalgono?   ", "37 km a quanti hm equivalgono?   ", "58 km a quanti hm equivalgono?   "}
                            p_t_7(New Int32() {35}, New Int32() {400}, calc_posx(80, 68, 5, 1), calc_posy(140, 80, 5, 1), domande, 14, New Color() {Color.Yellow})
                            att_scrivi_tab_t_3(New String() {"10", "40", "140", "370", "580"}, New Int32() {1, 2, 3, 4, 5}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' Click-to-select exercise: six metre equivalences, some true and some false; an empty string
    ''' is passed where the other screens pass a help argument.
    ''' </summary>
    Private Sub esercizio16()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Quali di queste equivalenze sono vere? Indicale con un clic", 110, 14, 12, 1, True, "", 1)
                            Dim scelte As Object = New Object() {"8 km = 8000 m", "13 dam = 1300 m", "5 dam = 50 m", "9 dam = 900 m", "7 km = 700 m", "6 hm = 600 m"}
                            ' Six positions come from calc_posx and calc_posy with a count of 6,
                            ' and the text size is 18.
                            PrepareChoices(New Int32() {50}, New Int32() {300}, calc_posx(130, 180, 6, 1), calc_posy(200, 50, 6, 1), 18, scelte)
                            ' The key lists the positions of the true statements: 1 (8 km = 8000
                            ' m), 3 (5 dam = 50 m) and 6 (6 hm = 600 m). Because 13 dam = 130 m, 9
                            ' dam = 90 m and 7 km = 7000 m, positions 2, 4 and 5 are false.
                            att_risposte_c(New Int32() {3, 6, 1}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(New Int32() {3, 6, 1}, True)

                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Same six statements as exercise 16, in a different order.
    ''' </summary>
    Private Sub esercizio17()
        ' MISURE DI LUNGHEZZA -> Misure di lunghezza
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Quali di queste equivalenze sono vere? Indicale con un clic", 110, 14, 12, 1, True, "", 1)
                            Dim scelte As Object = New Object() {"6 hm = 600 m", "8 km = 8000 m", "7 km = 700 m", "9 dam = 900 m", "13 dam = 1300 m", "5 dam = 50 m"}
                            PrepareChoices(New Int32() {50}, New Int32() {300}, calc_posx(130, 180, 6, 1), calc_posy(200, 50, 6, 1), 18, scelte)
                            ' The true statements now sit at 1 (6 hm), 2 (8 km) and 6 (5 dam),
                            ' giving {6, 1, 2}; reordering the statements means recomputing this
                            ' key and the one below.
                            att_risposte_c(New Int32() {6, 1, 2}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(New Int32() {6, 1, 2}, True)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Entry point: the visibility of BackButton chooses between the first display and a return to
    ''' the current exercise.
    ''' </summary>
    Sub inizio()

        If MainForm.BackButton.Visible = False Then
            ' With the back button hidden only p_schermo runs, and no exercise is drawn from this
            ' branch.
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            ' On return, n_intervento is reset to 0 and scarica_tutto runs before ritorno redraws
            ' the exercise chosen by esercx. This method leaves esercx and the step counters as
            ' they were.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If

    End Sub

    ''' <summary>
    ''' Marks each exercise slot from 1 to 17 in eserc with 1, resets the shared counters, then
    ''' hands over to prep_intervento.
    ''' </summary>
    Sub prep_int()
        ' There is one slot per exercise; adding an exercise means adding its eserc entry, raising
        ' ult_eserc and adding a Case in ritorno.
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
        eserc(17) = 1


        ' ult_eserc must equal the highest Case in ritorno, because ritorno shows ult_eserc minus
        ' esercx as the remaining count.
        ult_eserc = 17

        ' Counting starts from exercise 1, step 1, sub-step 1, with no attempts; the exercises act
        ' only on ActivityStep 1 and draw their screens only on sotto_es 1.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ' prep_intervento runs last, after the counters are in place.
        prep_intervento()
    End Sub
    ''' <summary>
    ''' Public entry that gives code outside the module access to the Private ritorno.
    ''' </summary>
    Sub ritorno_int()
        ritorno()

    End Sub

    Private Sub ritorno()

        ' The label shows how many exercises follow the current one: with ult_eserc 17 and esercx
        ' 1 it shows 16, and on the last exercise 0. The integer reaches Text by implicit
        ' conversion.
        MainForm.conta_es.Text = ult_eserc - esercx

        ' An esercx outside 1 to 17 matches no Case, so nothing is drawn.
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

            Case 17
                esercizio17()

        End Select
    End Sub


End Module
