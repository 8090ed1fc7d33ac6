''' <summary>
''' Runs the lessons on the metre and its submultiples: tile-matching screens that pair names,
''' symbols and lengths or put measures in order, typed conversions between m, dm, cm and mm, and
''' four-choice questions about the multiplier a conversion needs. prep_int seeds the shared
''' counters in variabili_public and hands over to ExercisePrep.prep_intervento. inizio and
''' ritorno_int both end in ritorno, which updates the remaining-count label and calls the
''' esercizioNN chosen by esercx. Each exercise sub branches on ActivityStep and sotto_es, building
''' its screen only when sotto_es = 1 and memorizza returns "inizio", and only re-running activation
''' when sotto_es is above 1.
''' </summary>
Module MetreSubmultipleExercises

#Region "inizio"
    ''' <summary>
    ''' Builds a matching screen: three unit names appear as yellow labels taken from spieg_riq_ris,
    ''' their fractions of a metre appear as shuffled green tiles taken from t1, and
    ''' attiva.HandleLevelTwoEvent is then armed with the answer key. Exercises 03 to 09 follow this
    ''' exact shape and differ only in the texts, the layout numbers and the key, so a change to the
    ''' flow here has a twin in each of them.
    ''' </summary>
    Private Sub esercizio01()
        'associo ad ogni parola scritta nei cartellini gialli il suo valore scritto nei cartellini verdi

        'variabili generali usate nell'esercizio
            ' Only ActivityStep 1 is handled, so any other value does nothing. This agrees with
            ' eserc(1) = 1 in prep_int.
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    ' Only two branches exist: sotto_es = 1 builds the screen and sotto_es > 1
                    ' re-activates it. A sotto_es of 0 or below matches neither case, so the call
                    ' returns having drawn and armed nothing.
                    Select Case sotto_es
                        Case = 1

                            ' The whole build is gated on memorizza returning the string "inizio";
                            ' it is called with every argument Nothing except the twelfth, which
                            ' is True. Any other result skips both the drawing and the activation
                            ' for this pass. Every sub-exercise in this module opens with this
                            ' identical call, so the gate behaves the same everywhere.
                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Indica il valore delle parole scritte nei cartellini gialli mettendo vicino ad esse il cartellino verde corrispondente (Per muovere i cartellini leggere le spiegazioni a fianco)."
                                ' spieg_ass is the disposizione passed by every matching exercise
                                ' here (01 and 03 to 09). The typed-answer exercises pass
                                ' spieg_scrivi_tab_mezzo_t_6 instead, and the RIFLETTO questions
                                ' pass an empty string.
                                Dim disposizione As Object = prep_testo.spieg_ass
                                ' The heading is placed before any tile exists. The numeric
                                ' arguments 110, 14, 12, 1 and the trailing 1 are identical in
                                ' every matching exercise, so among those screens only the heading
                                ' text and disposizione change.
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                ' The eight layout values from here down are handed positionally
                                ' to p_ass_vert_l2_12 in the order they are declared, so any
                                ' rename or reordering has to follow that call's parameter order.
                                ' n_riquadri is 1 in this exercise, 20 in exercises 03 to 05 and
                                ' 50 in the ordering exercises 06 to 09.
                                Dim n_riquadri As Object = 1 '
                                Dim Lar_riq_sog As Object = 180 '
                                Dim dist_riq As Object = 130 '
                                ' Tile width and height here are 180 by 26; exercise 03 uses 110
                                ' by 40, exercise 04 uses 200 by 32, so each screen sizes its
                                ' tiles to fit its own longest text.
                                Dim Lar_riq_ris As Object = 180
                                Dim alt_riq_ris As Object = 26 '
                                Dim posx_riq_des As Object = 350
                                Dim poxy_riq_des As Object = 120
                                Dim alt_car_des As Object = 12

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"decimetro =",
                                                                            "centimetro =",
                                                                              "millimetro ="}
                                ' t_des is written in the same order as the yellow labels, so
                                ' t_des(i) is the correct partner of spieg_riq_ris(i): decimetro
                                ' with un decimo, centimetro with un centesimo, millimetro with un
                                ' millesimo.
                                Dim t_des As Object = New String() {"un decimo di m",
                                                                  "un centesimo di m",
                                                                   "un millesimo di m"} '
                                ' t1 is the order in which the green tiles are shown, taking t_des
                                ' indices 1, 0, 2. The array given to HandleLevelTwoEvent below is
                                ' those same indices plus one, {2, 1, 3}: the first tile shown, un
                                ' centesimo, belongs with label 2, centimetro. Every matching
                                ' exercise in this module keeps the shuffle and that array in
                                ' step, in both the build call and the re-entry call.
                                Dim t1 As Object = New Object() {t_des(1),
                                                                 t_des(0),
                                                                 t_des(2)}
                                ' Each colour array holds a single element; yellow goes with the
                                ' labels and LawnGreen with the tiles, the two card colours the
                                ' instruction text refers to.
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {2, 1, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Nothing is rebuilt on re-entry; only activation runs again, with the
                            ' same key array as the first pass so both paths check against one
                            ' answer.
                            attiva.HandleLevelTwoEvent(New Integer() {2, 1, 3})

                    End Select
            End Select

    End Sub

    ''' <summary>
    ''' Asks three typed questions: how many dm, cm and mm make one metre. The prompt boxes come
    ''' from prep_tx.p_t_7 and the answer slots with their check from
    ''' attiva_scrivi.att_scrivi_tab_mezzo_t_6. Unlike the matching exercises, it calls
    ''' ExerciseEngine.scarica_es before drawing.
    ''' </summary>
    Private Sub esercizio02()
        'Rispondo alle domande riguardanti le equivalenze tra metri centimetri, millimetri

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                ' scarica_es runs first, before the heading and boxes are placed;
                                ' at this point in their first step only exercises 02, 10 and 11
                                ' make this call.
                                ExerciseEngine.scarica_es()
                                'variabili generali
                                Dim t_sopra_riq As Object = "Rispondi alle domande."
                                ' This disposizione is named after att_scrivi_tab_mezzo_t_6, the
                                ' routine that arms this screen's answer slots further down.
                                Dim disposizione As Object = prep_testo.spieg_scrivi_tab_mezzo_t_6
                                ' Typed-answer screens pass 18, 10 and 3 where matching screens
                                ' pass 14, 12 and 1; the first and last numeric arguments are the
                                ' same in both.
                                prep_cons.p_cons8(t_sopra_riq, 110, 18, 10, 3, True, disposizione, 1)

                                'variabili specifiche dell'esercizio
                                Dim Lar_riq_des As Object
                                ' These are declared without a type and filled below, so they take
                                ' either the arrays built here or whatever calc_posx and calc_posy
                                ' return, and are then passed on unchanged to p_t_7.
                                Dim alt_riq_des As Object
                                Dim t_sogg1 As Object
                                Dim t_sogg2 As Object
                                Dim t_sogg3 As Object
                                Dim x_riq_des As Object
                                Dim y_rs As Object
                                Dim v3 As Object

                                ' Each prompt ends with the .. placeholder, the same marker the
                                ' conversion items of exercises 10 and 11 use for the value to be
                                ' typed.
                                t_sogg1 = "Quanti decimetri ci vogliono per fare un metro?  .."
                                t_sogg2 = "Quanti centimetri ci vogliono per fare un metro?  .."
                                t_sogg3 = "Quanti millimetri ci vogliono per fare un metro?  .."

                                ' Width and height are one-element arrays even though three boxes
                                ' are drawn; exercises 10 and 11 do the same with ten boxes, at
                                ' width 250 instead of 550.
                                Lar_riq_des = New Integer() {550}
                                alt_riq_des = New Integer() {35}

                                ' The third argument, 3, equals the number of questions. Every
                                ' calc_posx and calc_posy call in this module passes the number of
                                ' boxes laid out on that screen: 3 here, 10 for the conversion
                                ' lists, 4 for the choices.
                                x_riq_des = ExerciseEngine.calc_posx(5, 68, 3, 1)
                                y_rs = ExerciseEngine.calc_posy(250, 100, 3, 1)

                                v3 = New Color() {Color.Yellow}

                                ' x4 holds the prompts in display order; prompt i is answered by
                                ' t4(i) further down, so both arrays must keep the same length and
                                ' order.
                                Dim x4 As Object = New Object() {t_sogg1, t_sogg2, t_sogg3}
                                ' Typed Integer, unlike the Object locals around it; the same 14
                                ' is passed for the conversion lists in exercises 10 and 11.
                                Dim x5 As Integer = 14

                                'richiamo la Sub del modulo prep_tx dedicata con specificazioni di tutte le variabili negli argomenti
                                prep_tx.p_t_7(alt_riq_des, Lar_riq_des, x_riq_des, y_rs, x4, x5, v3)


                                ' Expected answers, index-aligned with the prompts: 1 m = 10 dm, 1
                                ' m = 100 cm, 1 m = 1000 mm. Like every answer list in this module
                                ' they are strings, not numbers.
                                Dim t4 As Object = New String() {"10",
                                                                "100",
                                                               "1000"}
                                Dim t3 As Object = New Integer() {1, 2, 3} ' sequenza di numeri crescenti fino al numero di elementi dell'array
                                ' Passes the shared ResultTable from variabili_public rather than
                                ' a fresh local array; exercises 10 and 11 pass the same table in
                                ' the same position.
                                Dim t1 As Object = variabili_public.ResultTable
                                ' One empty string per question; exercises 10 and 11 put " xx" per
                                ' item in this fourth position.
                                Dim t2 As Object = New String() {"",
                                                                 "",
                                                                 ""}
                                ' One 2 per question; every call to att_scrivi_tab_mezzo_t_6 here
                                ' passes a 2 for each item.
                                Dim t5 As Object = New Integer() {2, 2, 2}
                                Dim t6 As Object = True

                                ' The arguments go by position: expected answers, item numbers,
                                ' result table, per-item strings, per-item 2s and True. The local
                                ' names differ between exercises (t4 comes first here,
                                ' t_sogg_ris_rosa in 10 and 11), so follow the position rather
                                ' than the name when editing.
                                attiva_scrivi.att_scrivi_tab_mezzo_t_6(t4, t3, t1, t2, t5, t6)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry passes six zeros in place of the arrays, so no answers or
                            ' layout are supplied on this path; exercises 10 and 11 repeat this
                            ' same zero call.
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)

                    End Select
            End Select

    End Sub

    ''' <summary>
    ''' Same matching screen as exercise 01, with the same labels, shuffle and key {2, 1, 3}, but
    ''' the green tiles carry the symbols dm, cm and mm.
    ''' </summary>
    Private Sub esercizio03()
        'Associo ad od ogni parola scritta nei cartellini gialli il suo simbolo matematico

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Associa ad od ogni parola scritta nei cartellini gialli il suo simbolo matematico."
                                Dim disposizione As Object = prep_testo.spieg_ass
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                ' Only the numbers change from exercise 01: n_riquadri 20,
                                ' dist_riq 220, tiles 110 wide and 40 high, labels at x 400,
                                ' character height 20.
                                Dim n_riquadri As Object = 20 '
                                Dim Lar_riq_sog As Object = 180 '
                                Dim dist_riq As Object = 220 '
                                Dim Lar_riq_ris As Object = 110
                                Dim alt_riq_ris As Object = 40 '
                                Dim posx_riq_des As Object = 400
                                Dim poxy_riq_des As Object = 120
                                Dim alt_car_des As Object = 20

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"decimetro =",
                                                                            "centimetro =",
                                                                              "millimetro ="}
                                ' The symbols follow the label order, so t_des(i) is the symbol of
                                ' spieg_riq_ris(i).
                                Dim t_des As Object = New String() {"dm",
                                                                  "cm",
                                                                   "mm"} '
                                ' Same indices 1, 0, 2 as exercise 01, so the tiles read cm, dm,
                                ' mm and the first one, cm, belongs with label 2, centimetro;
                                ' hence the key {2, 1, 3}.
                                Dim t1 As Object = New Object() {t_des(1),
                                                                 t_des(0),
                                                                 t_des(2)}
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {2, 1, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry uses the same key as the build path above.
                            attiva.HandleLevelTwoEvent(New Integer() {2, 1, 3})
                    End Select
            End Select

    End Sub

    ''' <summary>
    ''' Swaps the roles of exercise 01's inputs: the yellow labels are now the symbols dm=, cm= and
    ''' mm=, and the green tiles are the fractions of a metre, kept with the same 1, 0, 2 shuffle
    ''' and key {2, 1, 3}.
    ''' </summary>
    Private Sub esercizio04()
        'associo ad ogni simbolo scritto nei cartellini gialli il suo valore scritto nei cartellini verdi

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Associa ad od ogni simbolo il suo valore."
                                Dim disposizione As Object = prep_testo.spieg_ass
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                Dim n_riquadri As Object = 20 '
                                Dim Lar_riq_sog As Object = 180 '
                                ' dist_riq is 90 here, the smallest gap of any matching screen,
                                ' while the tiles are the widest at 200.
                                Dim dist_riq As Object = 90 '
                                Dim Lar_riq_ris As Object = 200
                                Dim alt_riq_ris As Object = 32 '
                                Dim posx_riq_des As Object = 300
                                Dim poxy_riq_des As Object = 120
                                Dim alt_car_des As Object = 14

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"dm=",
                                                                            "cm=",
                                                                              "mm="}
                                ' The same three fractions as exercise 01, listed in label order
                                ' so that index i pairs with spieg_riq_ris(i).
                                Dim t_des As Object = New String() {"un decimo di m",
                                                                  "un centesimo di m",
                                                                   "un millesimo di m"} '
                                ' The tiles read un centesimo, un decimo, un millesimo; the first
                                ' belongs with label 2, cm=, which is why the key starts with 2.
                                Dim t1 As Object = New Object() {t_des(1),
                                                                 t_des(0),
                                                                 t_des(2)}
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {2, 1, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry keeps the build path's key so both passes check the same
                            ' pairing.
                            attiva.HandleLevelTwoEvent(New Integer() {2, 1, 3})
                    End Select
            End Select

    End Sub
    ''' <summary>
    ''' Matches four everyday objects with the length that best suits each one; because four tiles
    ''' are built, the key grows to four entries.
    ''' </summary>
    Private Sub esercizio05()
        'associo ad ogni oggetto scritto nei cartellini gialli la lunghezza scritta nel cartellino verde che più si adatta

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Quanto misurano di lunghezza le cose che sono scritte nei cartellini gialli? Associa ad ognuna di esse il cartellino verde che più si adatta."
                                Dim disposizione As Object = prep_testo.spieg_ass
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                Dim n_riquadri As Object = 20 '
                                Dim Lar_riq_sog As Object = 180 '
                                Dim dist_riq As Object = 170 '
                                Dim Lar_riq_ris As Object = 90
                                Dim alt_riq_ris As Object = 32 '
                                Dim posx_riq_des As Object = 300
                                Dim poxy_riq_des As Object = 120
                                Dim alt_car_des As Object = 14

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"tavolo=",
                                                                            "unghia=",
                                                                              "gessetto=",
                                                                              "moscerino="}
                                ' t_des is aligned with the labels: tavolo 1 m, unghia 1 cm,
                                ' gessetto 1 dm, moscerino 1 mm.
                                Dim t_des As Object = New String() {"1 m",
                                                                  "1 cm",
                                                                   "1 dm",
                                                                   "1 mm"} '
                                ' The tiles read 1 mm, 1 cm, 1 m, 1 dm (indices 3, 1, 0, 2), so
                                ' the key is {4, 2, 1, 3}: 1 mm goes with label 4, moscerino, and
                                ' 1 m with label 1, tavolo.
                                Dim t1 As Object = New Object() {t_des(3),
                                                                 t_des(1),
                                                                 t_des(0),
                                                                 t_des(2)}
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Same four-entry key as the build path.
                            attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 3})
                    End Select
            End Select
    End Sub

    ''' <summary>
    ''' Ordering is done with the matching machinery: the yellow labels are the ranks 1 to 5, and
    ''' each green tile carries a measure that has to go next to its rank, counted from the
    ''' smallest.
    ''' </summary>
    Private Sub esercizio06()
        'metto in ordine crescente le misure scritte nei cartellini gialli

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Metti in ordine crescente queste misure."
                                Dim disposizione As Object = prep_testo.spieg_ass
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                ' The ordering exercises 06 to 09 share this layout: n_riquadri
                                ' 50, tiles 120 by 40, labels at 300 by 80, character height 20.
                                Dim n_riquadri As Object = 50 '
                                Dim Lar_riq_sog As Object = 180 '
                                Dim dist_riq As Object = 120 '
                                Dim Lar_riq_ris As Object = 120
                                Dim alt_riq_ris As Object = 40 '
                                Dim posx_riq_des As Object = 300
                                Dim poxy_riq_des As Object = 80
                                Dim alt_car_des As Object = 20

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"1",
                                                                            "2",
                                                                              "3",
                                                                                "4",
                                                                                "5"}
                                ' t_des is written in ascending order, so index plus one is the
                                ' rank. In cm the values are 3, 6, 10, 13, 20; converting 1 dm to
                                ' 10 cm is what places it between 6 cm and 13 cm.
                                Dim t_des As Object = New String() {"3 cm",
                                                                  "6 cm",
                                                                   "1 dm",
                                                                   "13 cm",
                                                                   "2 dm"} '
                                ' The tiles read 13 cm, 6 cm, 3 cm, 2 dm, 1 dm, and the key {4, 2,
                                ' 1, 5, 3} gives each tile's rank: 13 cm is rank 4, 3 cm rank 1, 2
                                ' dm rank 5.
                                Dim t1 As Object = New Object() {t_des(3),
                                                                 t_des(1),
                                                                 t_des(0),
                                                                 t_des(4),
                                                                 t_des(2)}
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 5, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry checks against the same ranks.
                            attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 5, 3})
                    End Select
            End Select
    End Sub
    ''' <summary>
    ''' Same ordering screen as 06, with measures in dm and m; starting from the smallest is the
    ''' same ascending order, so ranks are assigned exactly as there.
    ''' </summary>
    Private Sub esercizio07()
        'metto in ordine di grandezza le misure scritte nei cartellini gialli, partendo dalla più piccola

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Metti in ordine di grandezza queste misure, partendo dalla più piccola."
                                Dim disposizione As Object = prep_testo.spieg_ass
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                Dim n_riquadri As Object = 50 '
                                Dim Lar_riq_sog As Object = 180 '
                                Dim dist_riq As Object = 120 '
                                Dim Lar_riq_ris As Object = 120
                                Dim alt_riq_ris As Object = 40 '
                                Dim posx_riq_des As Object = 300
                                Dim poxy_riq_des As Object = 80
                                Dim alt_car_des As Object = 20

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"1",
                                                                            "2",
                                                                              "3",
                                                                                "4",
                                                                                "5"}
                                ' Ascending in dm the values are 2, 3, 10, 11, 20, since 1 m = 10
                                ' dm and 2 m = 20 dm; 11 dm is the item that has to sit between
                                ' the two metre values.
                                Dim t_des As Object = New String() {"2 dm",
                                                                  "3 dm",
                                                                   "1 m",
                                                                   "11 dm",
                                                                   "2 m"} '
                                ' Same shuffle as 06: the tiles read 11 dm, 3 dm, 2 dm, 2 m, 1 m
                                ' with ranks 4, 2, 1, 5, 3.
                                Dim t1 As Object = New Object() {t_des(3),
                                                                 t_des(1),
                                                                 t_des(0),
                                                                 t_des(4),
                                                                 t_des(2)}
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 5, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' The key is the same on re-entry as on the build pass.
                            attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 5, 3})
                    End Select
            End Select

    End Sub
    ''' <summary>
    ''' Same ordering screen with mm and cm, where the step 1 cm = 10 mm decides the order.
    ''' </summary>
    Private Sub esercizio08()
        'metto in ordine crescente le misure scritte nei cartellini gialli

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Metti in ordine crescente queste misure."
                                Dim disposizione As Object = prep_testo.spieg_ass
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                Dim n_riquadri As Object = 50 '
                                Dim Lar_riq_sog As Object = 180 '
                                Dim dist_riq As Object = 120 '
                                Dim Lar_riq_ris As Object = 120
                                Dim alt_riq_ris As Object = 40 '
                                Dim posx_riq_des As Object = 300
                                Dim poxy_riq_des As Object = 80
                                Dim alt_car_des As Object = 20

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"1",
                                                                            "2",
                                                                              "3",
                                                                                "4",
                                                                                "5"}
                                ' Ascending in mm the values are 5, 9, 10, 13, 20, so 1 cm is rank
                                ' 3 and 2 cm rank 5.
                                Dim t_des As Object = New String() {"5 mm",
                                                                  "9 mm",
                                                                   "1 cm",
                                                              "13 mm",
                                                                   "2 cm"} '
                                ' The tiles read 13 mm, 9 mm, 5 mm, 2 cm, 1 cm, giving the key {4,
                                ' 2, 1, 5, 3} as in 06 and 07.
                                Dim t1 As Object = New Object() {t_des(3),
                                                                 t_des(1),
                                                                 t_des(0),
                                                                  t_des(4),
                                                                 t_des(2)}
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 5, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry keeps the same key.
                            attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 5, 3})
                    End Select
            End Select

    End Sub
    ''' <summary>
    ''' Orders one length of each unit, four tiles in all, so the key below has four entries instead
    ''' of five.
    ''' </summary>
    Private Sub esercizio09()
        'metto in ordine crescente le misure scritte nei cartellini gialli

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                'variabili generali
                                Dim t_sopra_riq As Object = "Metti in ordine crescente queste misure."
                                Dim disposizione As Object = prep_testo.spieg_ass
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 12, 1, True, disposizione, 1)

                                Dim n_riquadri As Object = 50 '
                                Dim Lar_riq_sog As Object = 180 '
                                Dim dist_riq As Object = 120 '
                                Dim Lar_riq_ris As Object = 120
                                Dim alt_riq_ris As Object = 40 '
                                Dim posx_riq_des As Object = 300
                                Dim poxy_riq_des As Object = 80
                                Dim alt_car_des As Object = 20

                                'variabili specifiche dell'esercizio
                                Dim spieg_riq_ris As Object = New String() {"1",
                                                                            "2",
                                                                              "3",
                                                                                "4",
                                                                                "5"}
                                ' Ascending by size: 1 mm, 1 cm, 1 dm, 1 m, each ten times the one
                                ' before it.
                                Dim t_des As Object = New String() {"1 mm",
                                                                  "1 cm",
                                                                   "1 dm",
                                                              "1 m"} '
                                ' The tiles read 1 m, 1 cm, 1 mm, 1 dm (indices 3, 1, 0, 2); the
                                ' key {4, 2, 1, 3} makes 1 m rank 4 and 1 mm rank 1.
                                Dim t1 As Object = New Object() {t_des(3),
                                                                 t_des(1),
                                                                 t_des(0),
                                                                  t_des(2)}
                                Dim v4 As Object = New Color() {Color.Yellow}
                                Dim v5 As Object = New Color() {Color.LawnGreen}

                                'richiamo la Sub p_ass_vert_l2_12 dal modulo prep_ass
                                prep_ass.p_ass_vert_l2_12(n_riquadri, Lar_riq_sog, dist_riq, Lar_riq_ris, alt_riq_ris, posx_riq_des, poxy_riq_des, alt_car_des, spieg_riq_ris, t1, v4, v5)

                                'richiamo la Sub di attivazione dal livello 2 con associazione in colonna unica
                                attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 3})
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Same key as the build path.
                            attiva.HandleLevelTwoEvent(New Integer() {4, 2, 1, 3})
                    End Select
            End Select
    End Sub
    ''' <summary>
    ''' Runs four steps chosen by ActivityStep: step 1 is ten typed conversions from metres to dm,
    ''' cm and mm, and steps 2 to 4 are four-choice questions on the multiplier for m to dm, m to cm
    ''' and m to mm. Four cases agree with eserc(10) = 4 in prep_int; any other ActivityStep matches
    ''' no case and does nothing.
    ''' </summary>
    Private Sub esercizio10()
        'completa queste equivalenze da metri a decimetri, centimetri e millimetri (un metro è uguale a dieci decimetri)

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                ' Only step 1 calls scarica_es; the three question steps make no
                                ' such call before building.
                                ExerciseEngine.scarica_es()


                                'variabili generali
                                Dim t_sopra_riq As Object = "Completa queste equivalenze."
                                Dim disposizione As Object = prep_testo.spieg_scrivi_tab_mezzo_t_6
                                prep_cons.p_cons8(t_sopra_riq, 110, 18, 10, 3, True, disposizione, 1)

                                'variabili specifiche dell'esercizio
                                Dim r1 = "3 m = .. dm"
                                ' Every prompt uses .. for the value to be typed; t_sogg_ris_rosa
                                ' below holds the answers in the same order, ten of each.
                                Dim r2 = "12 m = .. dm"
                                Dim r3 = "123 m = .. dm"
                                Dim r4 = "6 m = .. cm"
                                Dim r5 = "12 m = .. cm"
                                Dim r6 = "10 m = .. cm"
                                Dim r7 = "6 m = .. mm"
                                Dim r8 = "16 m = .. mm"
                                Dim r9 = "30 m = .. mm"
                                Dim r10 = "123m = .. mm"
                                ' Here t1 is the list of prompts, whereas in exercise 02 t1 is the
                                ' result table; the same local name means different things in
                                ' different exercises.
                                Dim t1 As Object = New Object() {r1, r2, r3, r4, r5, r6, r7, r8, r9, r10}
                                Dim Lar_riq_des As Object = New Integer() {250}
                                Dim alt_riq_des As Object = New Integer() {35}
                                ' Ten boxes, so 10 is the count passed to both position helpers.
                                Dim x_riq_des As Object = ExerciseEngine.calc_posx(10, 50, 10, 1)
                                Dim y_rs As Object = ExerciseEngine.calc_posy(130, 40, 10, 1)
                                Dim v3 As Object = New Color() {Color.Yellow}
                                Dim x5 As Integer = 14

                                'richiamo la Sub del modulo prep_tx dedicata con specificazioni di tutte le variabili negli argomenti
                                prep_tx.p_t_7(alt_riq_des, Lar_riq_des, x_riq_des, y_rs, t1, x5, v3)

                                ' Answers by index: times 10 for dm (3 to 30, 12 to 120, 123 to
                                ' 1230), times 100 for cm (6 to 600, 12 to 1200, 10 to 1000),
                                ' times 1000 for mm (6 to 6000, 16 to 16000, 30 to 30000, 123 to
                                ' 123000).
                                Dim t_sogg_ris_rosa As Object = New String() {"30",
                                                                              "120",
                                                                             "1230",
                                                                              "600",
                                                                             "1200",
                                                                             "1000",
                                                                             "6000",
                                                                             "16000",
                                                                             "30000",
                                                                             "123000"}
                                ' One number per prompt, 1 to 10, in display order.
                                Dim t3 As Object = New Integer() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                                ' The shared result table again, in the third position as in
                                ' exercise 02.
                                Dim t2 As Object = variabili_public.ResultTable
                                ' One " xx" per item, where exercise 02 passes empty strings.
                                Dim t4 As Object = New String() {" xx",
                                                                 " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx"}
                                Dim t5 As Object = New Integer() {2, 2, 2, 2, 2, 2, 2, 2, 2, 2}
                                Dim t6 As Object = True

                                ' Same six positions as in exercise 02: answers, item numbers,
                                ' result table, per-item strings, per-item 2s and True.
                                attiva_scrivi.att_scrivi_tab_mezzo_t_6(t_sogg_ris_rosa, t3, t2, t4, t5, t6)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry passes zeros, as in exercise 02.
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                    End Select

                Case = 2 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            ' The same gate as every other sub-exercise, so the choice boxes are
                            ' built only when memorizza returns "inizio".
                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                Dim t_sopra_riq As Object = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra METRI e DECIMETRI?"
                                ' The question screens pass an empty disposizione and a last
                                ' argument of 3, where the typed and matching screens pass 1.
                                Dim disposizione As Object = ""
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 10, 3, True, disposizione, 3)

                                Dim Lar_riq_ris As Object = New Integer() {250}
                                Dim alt_riq_ris As Object = New Integer() {60}
                                ' Four choice boxes of 250 by 60, so 4 is the count passed to both
                                ' helpers.
                                Dim x_riq_ris As Object = ExerciseEngine.calc_posx(300, 180, 4, 1)
                                Dim y_riq_ris As Object = ExerciseEngine.calc_posy(230, 60, 4, 1)
                                ' Choices are numbered from 1 in this order: 1 times 10, 2 times
                                ' 100, 3 times 1000, 4 times 2. risp_esatta below refers to these
                                ' numbers.
                                Dim t_risposte As Object = New String() {"Si moltiplica per 10.",
                                                                         "Si moltiplica per 100.",
                                                                         "Si moltiplica per 1000.",
                                                                         "Si moltiplica per 2."}
                                Dim alt_car As Object = 12
                                ' The choices are laid out first and only then armed by
                                ' att_risposte_c, which receives the correct choice number.
                                prep_cb.PrepareChoices(alt_riq_ris, Lar_riq_ris, x_riq_ris, y_riq_ris, alt_car, t_risposte)

                                ' Choice 1, multiply by 10, since 1 m = 10 dm.
                                Dim risp_esatta As Object = New Integer() {1}
                                ' On the build path a real key goes with True; re-entry passes 0,
                                ' 0 instead.
                                att_risp.att_risposte_c(risp_esatta, True)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry re-arms the answers without passing a key.
                            att_risp.att_risposte_c(0, 0)
                    End Select

                Case = 3 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                ' Hides Cells 1 to 4 before this step lays out its own four
                                ' choices; step 2 has no such loop. The shared SharedIndex is the
                                ' loop counter, so it is left at 5 afterwards for any code that
                                ' reads it.
                                For variabili_public.SharedIndex = 1 To 4
                                    variabili_public.Cells(variabili_public.SharedIndex).visible = False
                                Next

                                Dim t_sopra_riq As Object = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra METRI e CENTIMETRI?"
                                Dim disposizione As Object = ""
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 10, 3, True, disposizione, 3)

                                Dim Lar_riq_ris As Object = New Integer() {250}
                                Dim alt_riq_ris As Object = New Integer() {60}
                                Dim x_riq_ris As Object = ExerciseEngine.calc_posx(300, 180, 4, 1)
                                Dim y_riq_ris As Object = ExerciseEngine.calc_posy(230, 60, 4, 1)
                                Dim t_risposte As Object = New String() {"Si moltiplica per 10.",
                                                                         "Si moltiplica per 100.",
                                                                         "Si moltiplica per 1000.",
                                                                         "Si moltiplica per 2."}
                                Dim alt_car As Object = 12
                                prep_cb.PrepareChoices(alt_riq_ris, Lar_riq_ris, x_riq_ris, y_riq_ris, alt_car, t_risposte)

                                ' Choice 2, multiply by 100, since 1 m = 100 cm.
                                Dim risp_esatta As Object = New Integer() {2}
                                att_risp.att_risposte_c(risp_esatta, True)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Same re-entry call as the other question steps.
                            att_risp.att_risposte_c(0, 0)
                    End Select

                Case = 4 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                ' Same hiding loop as step 3, leaving SharedIndex at 5.
                                For variabili_public.SharedIndex = 1 To 4
                                    variabili_public.Cells(variabili_public.SharedIndex).visible = False
                                Next

                                Dim t_sopra_riq As Object = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra METRI e MILLIMETRI?"
                                Dim disposizione As Object = ""
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 10, 3, True, disposizione, 3)

                                Dim Lar_riq_ris As Object = New Integer() {250}
                                Dim alt_riq_ris As Object = New Integer() {60}
                                Dim x_riq_ris As Object = ExerciseEngine.calc_posx(300, 180, 4, 1)
                                Dim y_riq_ris As Object = ExerciseEngine.calc_posy(230, 60, 4, 1)
                                Dim t_risposte As Object = New String() {"Si moltiplica per 10.",
                                                                         "Si moltiplica per 100.",
                                                                         "Si moltiplica per 1000.",
                                                                         "Si moltiplica per 2."}
                                Dim alt_car As Object = 12
                                prep_cb.PrepareChoices(alt_riq_ris, Lar_riq_ris, x_riq_ris, y_riq_ris, alt_car, t_risposte)

                                ' Choice 3, multiply by 1000, since 1 m = 1000 mm.
                                Dim risp_esatta As Object = New Integer() {3}
                                att_risp.att_risposte_c(risp_esatta, True)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry re-arms without a key, as in steps 2 and 3.
                            att_risp.att_risposte_c(0, 0)
                    End Select
            End Select

    End Sub
    ''' <summary>
    ''' Same four-step layout as exercise 10: ten typed conversions from dm to cm, cm to mm and dm
    ''' to mm, then three multiplier questions; four cases agree with eserc(11) = 4.
    ''' </summary>
    Private Sub esercizio11()
        'completa queste equivalenze da decimetri a centimetri e millimetri e da centimetri a millimetri

        'variabili generali usate nell'esercizio
            Select Case ActivityStep
                Case = 1 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                ' As in exercise 10, only step 1 calls scarica_es before drawing.
                                ExerciseEngine.scarica_es()


                                'variabili generali
                                Dim t_sopra_riq As Object = "Completa queste equivalenze."
                                Dim disposizione As Object = prep_testo.spieg_scrivi_tab_mezzo_t_6
                                prep_cons.p_cons8(t_sopra_riq, 110, 18, 10, 3, True, disposizione, 1)

                                'variabili specifiche dell'esercizio
                                Dim r1 = "3 dm = .. cm"
                                Dim r2 = "13 dm = .. cm"
                                Dim r3 = "4 cm = .. mm"
                                Dim r4 = "6 cm = .. mm"
                                Dim r5 = "12 dm = .. mm"
                                Dim r6 = "10 dm = .. mm"
                                Dim r7 = "6 dm = .. mm"
                                Dim r8 = "17 cm = .. mm"
                                Dim r9 = "34 dm = .. mm"
                                ' r10 repeats r5, 12 dm = .. mm, and both expect 1200, so prompts
                                ' and answers still line up index for index.
                                Dim r10 = "12 dm = .. mm"
                                Dim t1 As Object = New Object() {r1, r2, r3, r4, r5, r6, r7, r8, r9, r10}
                                Dim Lar_riq_des As Object = New Integer() {250}
                                Dim alt_riq_des As Object = New Integer() {35}
                                ' Same ten-box layout and counts as exercise 10.
                                Dim x_riq_des As Object = ExerciseEngine.calc_posx(10, 50, 10, 1)
                                Dim y_rs As Object = ExerciseEngine.calc_posy(130, 40, 10, 1)
                                Dim v3 As Object = New Color() {Color.Yellow}
                                Dim x5 As Integer = 14

                                'richiamo la Sub del modulo prep_tx dedicata con specificazioni di tutte le variabili negli argomenti
                                prep_tx.p_t_7(alt_riq_des, Lar_riq_des, x_riq_des, y_rs, t1, x5, v3)

                                ' Answers in prompt order: dm to cm times 10 (3 to 30, 13 to 130),
                                ' cm to mm times 10 (4 to 40, 6 to 60, 17 to 170), dm to mm times
                                ' 100 (12 to 1200, 10 to 1000, 6 to 600, 34 to 3400, 12 to 1200).
                                Dim t_sogg_ris_rosa As Object = New String() {"30",
                                                                              "130",
                                                                             "40",
                                                                            "60",
                                                                             "1200",
                                                                             "1000",
                                                                             "600",
                                                                             "170",
                                                                             "3400",
                                                                             "1200"}
                                Dim t3 As Object = New Integer() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                                Dim t2 As Object = variabili_public.ResultTable
                                Dim t4 As Object = New String() {" xx",
                                                                 " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx",
                                                                " xx"}
                                Dim t5 As Object = New Integer() {2, 2, 2, 2, 2, 2, 2, 2, 2, 2}
                                Dim t6 As Object = True

                                ' Argument positions match exercises 02 and 10.
                                attiva_scrivi.att_scrivi_tab_mezzo_t_6(t_sogg_ris_rosa, t3, t2, t4, t5, t6)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            ' Re-entry passes zeros in place of the arrays.
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                    End Select

                Case = 2 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                Dim t_sopra_riq As Object = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra DECIMETRI e CENTIMETRI?"
                                Dim disposizione As Object = ""
                                ' As in exercise 10, the question screen gets an empty
                                ' disposizione and a last argument of 3.
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 10, 3, True, disposizione, 3)

                                Dim Lar_riq_ris As Object = New Integer() {250}
                                Dim alt_riq_ris As Object = New Integer() {60}
                                Dim x_riq_ris As Object = ExerciseEngine.calc_posx(300, 180, 4, 1)
                                Dim y_riq_ris As Object = ExerciseEngine.calc_posy(230, 60, 4, 1)
                                Dim t_risposte As Object = New String() {"Si moltiplica per 10.",
                                                                         "Si moltiplica per 100.",
                                                                         "Si moltiplica per 1000.",
                                                                         "Si moltiplica per 2."}
                                Dim alt_car As Object = 12
                                prep_cb.PrepareChoices(alt_riq_ris, Lar_riq_ris, x_riq_ris, y_riq_ris, alt_car, t_risposte)

                                ' Decimetres to centimetres is times 10, choice 1.
                                Dim risp_esatta As Object = New Integer() {1}
                                att_risp.att_risposte_c(risp_esatta, True)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            att_risp.att_risposte_c(0, 0)
                    End Select

                Case = 3 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                ' Hides the four Cells before building, as in exercise 10's steps
                                ' 3 and 4.
                                For variabili_public.SharedIndex = 1 To 4
                                    variabili_public.Cells(variabili_public.SharedIndex).visible = False
                                Next

                                Dim t_sopra_riq As Object = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra CENTIMETRI e MILLIMETRI?"
                                Dim disposizione As Object = ""
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 10, 3, True, disposizione, 3)

                                Dim Lar_riq_ris As Object = New Integer() {250}
                                Dim alt_riq_ris As Object = New Integer() {60}
                                Dim x_riq_ris As Object = ExerciseEngine.calc_posx(300, 180, 4, 1)
                                Dim y_riq_ris As Object = ExerciseEngine.calc_posy(230, 60, 4, 1)
                                Dim t_risposte As Object = New String() {"Si moltiplica per 10.",
                                                                         "Si moltiplica per 100.",
                                                                         "Si moltiplica per 1000.",
                                                                         "Si moltiplica per 2."}
                                Dim alt_car As Object = 12
                                prep_cb.PrepareChoices(alt_riq_ris, Lar_riq_ris, x_riq_ris, y_riq_ris, alt_car, t_risposte)

                                ' Centimetres to millimetres is also times 10, so the key is again
                                ' choice 1.
                                Dim risp_esatta As Object = New Integer() {1}
                                att_risp.att_risposte_c(risp_esatta, True)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            att_risp.att_risposte_c(0, 0)
                    End Select

                Case = 4 'sottoesercizio
                    Select Case sotto_es
                        Case = 1

                            If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                                ' Same hiding loop; SharedIndex ends at 5.
                                For variabili_public.SharedIndex = 1 To 4
                                    variabili_public.Cells(variabili_public.SharedIndex).visible = False
                                Next

                                Dim t_sopra_riq As Object = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra DECIMETRI e MILLIMETRI?"
                                Dim disposizione As Object = ""
                                prep_cons.p_cons8(t_sopra_riq, 110, 14, 10, 3, True, disposizione, 3)

                                Dim Lar_riq_ris As Object = New Integer() {250}
                                Dim alt_riq_ris As Object = New Integer() {60}
                                Dim x_riq_ris As Object = ExerciseEngine.calc_posx(300, 180, 4, 1)
                                Dim y_riq_ris As Object = ExerciseEngine.calc_posy(230, 60, 4, 1)
                                Dim t_risposte As Object = New String() {"Si moltiplica per 10.",
                                                                         "Si moltiplica per 100.",
                                                                         "Si moltiplica per 1000.",
                                                                         "Si moltiplica per 2."}
                                Dim alt_car As Object = 12
                                prep_cb.PrepareChoices(alt_riq_ris, Lar_riq_ris, x_riq_ris, y_riq_ris, alt_car, t_risposte)

                                ' Decimetres to millimetres is times 100, choice 2: 1 dm = 10 cm =
                                ' 100 mm.
                                Dim risp_esatta As Object = New Integer() {2}
                                att_risp.att_risposte_c(risp_esatta, True)
                            End If

                        Case > 1 'riattivazione dell'esercizio solo per le parti da svolgere dopo aver svolto tutto l'esercizio

                            att_risp.att_risposte_c(0, 0)
                    End Select
            End Select
    End Sub
    ''' <summary>
    ''' Has no body; prep_int gives exercise 12 zero sub-exercises, and ritorno still dispatches
    ''' esercx = 12 here, so reaching it draws nothing.
    ''' </summary>
    Private Sub esercizio12()

    End Sub
#End Region
#Region "pubblico"
    ''' <summary>
    ''' Entry point from the menu. BackButton.Visible picks between reloading the screen through
    ''' ExercisePrep.p_schermo and resuming the current exercise. Because Visible is Boolean and v1
    ''' is True, exactly one of the two branches runs. On resume the order is fixed: n_intervento is
    ''' zeroed, then ExerciseEngine.scarica_tutto runs, then ritorno rebuilds the exercise chosen by
    ''' esercx.
    ''' </summary>
    Public Sub inizio()
        'Attivare dal link del menu in cui è raggruppato l'esercizio
        Const v1 As Boolean = True
        'variabile che contiene il valore visible della form che contiene il testo "BackButton" 
        'quando non è presente alcun opup. Se = false bisogna ricaricare la Form in cui è raggruppato l'esercizio, altrimenti si 
        'riprende l'esercizio
        If MainForm.BackButton.Visible = False Then 'Ricarica la Form in cui è raggruppato l'esercizio
            ExercisePrep.p_schermo()
            ' Leaves at once, so none of the resume steps run after a reload.
            Exit Sub
        ElseIf MainForm.BackButton.Visible = v1 Then

            'azzerare il n_intervento in modo che al successivo ciclo riparta dal primo intervento
            variabili_public.n_intervento = 0
            'sezione scarica tutto oppure solo le variabili specifiche dell'esercizio
            ExerciseEngine.scarica_tutto()
            'FINE sezione scarica tutto oppure solo le variabili specifiche dell'esercizio

            Call ritorno()
        End If
    End Sub
    ''' <summary>
    ''' Seeds the shared state for a fresh start: sub-exercise counts, the last exercise number, the
    ''' starting exercise and step, and AttemptCount. ExercisePrep.prep_intervento is called last,
    ''' after every value is in place.
    ''' </summary>
    Public Sub prep_int()
        'Impostare qui il numero di sotto esercizi
        variabili_public.eserc(1) = 1
        ' Each eserc(n) equals the number of ActivityStep cases esercizioNN handles: 1 for
        ' exercises 01 to 09, 4 for 10 and 11, 0 for the empty 12.
        variabili_public.eserc(2) = 1
        variabili_public.eserc(3) = 1
        variabili_public.eserc(4) = 1
        variabili_public.eserc(5) = 1
        variabili_public.eserc(6) = 1
        variabili_public.eserc(7) = 1
        variabili_public.eserc(8) = 1
        variabili_public.eserc(9) = 1
        ' 4 because esercizio10 has Cases 1 to 4, and likewise esercizio11 on the next line.
        variabili_public.eserc(10) = 4
        variabili_public.eserc(11) = 4
        ' 0 matches esercizio12, which has no body.
        variabili_public.eserc(12) = 0
        'FINE impostare qui il numero di sottoesercizi
        'variabile che indica il numero dell'ultimo sotto_esercizio fatto in tutto il programma
        'anche in precedenti esercizi
        variabili_public.ult_eserc = 11
        'FINE variabile che indica il numero dell'ultimo sotto_esercizio fatto in tutto il programma  


        'Contiene il numero dell'esercizio
        variabili_public.esercx = 1
        'contiene il numero dell'esercizio e del sottoesercizio
        variabili_public.ActivityStep = 1
        ' sotto_es starts at 1, so the first call into an exercise takes the build path rather
        ' than the re-entry path.
        variabili_public.sotto_es = 1
        variabili_public.sotto_sotto_es = 1

        'contiene i codici (o puntatori) relativi alla sequenza dei sotto esercizi che vengono inviati in modo random 
        variabili_public.AttemptCount = 0

        ' Called after all the assignments above, so it runs with the counters already set.
        Call ExercisePrep.prep_intervento()
    End Sub
    ''' <summary>
    ''' Public wrapper that lets other modules reach the private ritorno; unlike inizio's resume
    ''' branch, it neither zeroes n_intervento nor calls scarica_tutto before dispatching.
    ''' </summary>
    Public Sub ritorno_int()
        'Discrimina il Ritorno dell'esercizio nel caso non sia il primo ad essere eseguito.
        'NB Se l'Esercizio è costituito da sottoesercizi solo l'ultimo deve essere incluso in discrimina...
        Call ritorno()

    End Sub
#End Region
#Region "privato"
    ''' <summary>
    ''' Updates the counter label, then dispatches on esercx. Values outside 1 to 12 match no case,
    ''' so nothing is built, but the label has already been updated.
    ''' </summary>
    Private Sub ritorno()
        '############## ATTIVAZIONE CON VARI SOTTO_ESERCIZI DA VARI PUNTI DEL PROGRAMMA 
            ' Shows the remaining count, ult_eserc - esercx. With ult_eserc = 11, exercise 1 shows
            ' 10 and exercise 11 shows 0. The Integer result goes into a String property by
            ' implicit conversion. Like the late binding on the Object locals throughout this
            ' module, this depends on Option Strict being off.
            MainForm.conta_es.Text = ult_eserc - esercx
            ' With ult_eserc = 11, esercx = 12 reaches the empty esercizio12 and the label shows
            ' 11 - 12 = -1.
            Select Case esercx
                Case = 1
                    Call esercizio01()

                Case = 2
                    Call esercizio02()

                Case = 3
                    Call esercizio03()

                Case = 4
                    Call esercizio04()

                Case = 5
                    Call esercizio05()

                Case = 6
                    Call esercizio06()

                Case = 7
                    Call esercizio07()
                Case = 8
                    Call esercizio08()
                Case = 9
                    Call esercizio09()

                Case = 10
                    ' Exercises 10 and 11 are the only ones here with several steps, so
                    ' ActivityStep is read inside them to pick the step.
                    Call esercizio10()
                Case = 11
                    Call esercizio11()
                Case = 12
                    Call esercizio12()

            End Select
            'FINE ATTIVAZIONE CON VARI SOTTO_ESERCIZI DA VARI PUNTI DEL PROGRAMMA 


    End Sub
#End Region
End Module
