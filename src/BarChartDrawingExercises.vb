''' <summary>
''' Runs up to three guided bar-chart exercises. In each one the student raises five coloured
''' columns to match survey figures printed under the chart. prep_int fills the per-exercise step
''' counts in eserc, resets the shared counters and calls prep_intervento. inizio and ritorno_int
''' both lead to ritorno, which dispatches on esercx to one exercise routine. Each routine branches
''' on ActivityStep and then on sotto_es: step 1 presents the problem, draws the empty chart and
''' prints the data, step 2 asks for the first column, and steps 3 to 6 ask for the remaining four
''' columns from left to right.
''' </summary>
Module BarChartDrawingExercises

    ''' <summary>
    ''' First exercise: absences per class. Each target value handed to att_graf_ok is the class
    ''' figure divided by scala = 5. Its six ActivityStep cases match the value 6 that prep_int
    ''' stores in eserc(1).
    ''' </summary>
    Private Sub esercizio01()
        ' The outer branch picks the phase from ActivityStep. Inside each phase only sotto_es = 1
        ' does the full setup, and any sotto_es above 1 makes a single follow-up call. A sotto_es
        ' below 1 matches no Case and does nothing.
        Select Case ActivityStep
            ' Step 1 is the presentation phase, and both of its sotto_es paths end in att_niente
            ' rather than att_graf_ok.
            Case 1
                Select Case sotto_es
                    Case 1
                        '--------------------------------------
                        ' testo e disegno scritto del problema
                        '--------------------------------------
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            ' The setup below runs only when memorizza returns "inizio". Any other
                            ' return value falls through the Select with no action in this
                            ' routine.
                            Case "inizio"

                                '---------------------------
                                ' intervento 35_1_3_1_101:
                                '---------------------------
                                ' Rappresenta sul grafico i dati relativi all'indagine fatta da Elisa su quante sono state le assenze degli alunni nelle varie classi della sua scuola nel mese di gennaio. I dati sono quelli scritti sotto il grafico. Premi 'Invio' e segui le istruzioni che appariranno sul pannello a destra.

                                Dim testo$ = "Elisa ha fatto un'indagine su quante sono state le assenze degli alunni nelle varie classi della sua scuola nel mese di gennaio. I dati sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi 'Invio' e segui le istruzioni che appariranno."

                                Dim testo_disegno_scritto$ = ""
                                ' Shows the problem statement before the chart is built. The
                                ' numeric arguments here are identical in all three exercises.
                                p_cons8(testo, 110, 12, 10, 0, True, testo_disegno_scritto, 3)

                                '--------------------------------
                                '   preparazione del grafico
                                '--------------------------------
                                Dim colore1 = Color.LawnGreen
                                Dim colore2 = Color.Magenta
                                Dim colore3 = Color.Cyan
                                Dim colore4 = Color.Yellow
                                Dim colore5 = Color.Red
                                Dim colore6 = Color.Cyan

                                ' These layout figures reappear as literals in the later
                                ' att_graf_ok calls of this exercise: margine_sup_grafico 50 is
                                ' the first argument, margine_dx_colonne 400 the second, incr_font
                                ' 14 the fifth, limite_min 20 the seventh and margine_sx_grafico
                                ' 75 the last. Changing one here means changing it in steps 2 to 6
                                ' as well.
                                Dim margine_sx_grafico = 75
                                Dim larghezza_colonne = 40
                                ' Holds five entries, the same count as col_scr and testi_valori,
                                ' so there is one entry per column position.
                                Dim spessore_riquadro_sopra = New Double() {0.5, 0.5, 0.5, 0.5, 0.5}
                                Dim margine_sup_grafico = 50
                                Dim margine_dx_colonne = 400
                                Dim incr_font = 14
                                Dim limite_min = 20
                                Dim indice_valore_minimo = 0
                                Dim numer_intervalli = 5
                                Dim spazio_colonne = 10
                                ' Column colours by position are LawnGreen, Magenta, Cyan, Yellow
                                ' and Red. The step 2 prompt tells the student that green is the
                                ' first column and stands for classe I, so that text depends on
                                ' this order.
                                Dim col_scr = New Object() {
                                    colore1,
                                    colore2,
                                    colore3,
                                    colore4,
                                    colore5
                                }
                                ' Column labels from left to right. The targets passed to
                                ' att_graf_ok in steps 2 to 6 follow this order (I, II, III, IV,
                                ' V), not the order of the data lines in testo_valori.
                                Dim testi_valori = New String() _
                                    {
                                        "classe I",
                                        "classe II",
                                        "classe III",
                                        "classe IV",
                                        "classe V"
                                    }
                                Dim dim_font_testi = 12

                                ' The empty chart is drawn here, in step 1 only. Later steps do
                                ' not call p_graf2 again; they only pass a column index and a
                                ' target value to att_graf_ok.
                                p_graf2(margine_sx_grafico, spessore_riquadro_sopra, larghezza_colonne, margine_sup_grafico, margine_dx_colonne,
                                       col_scr, testi_valori,
                                       incr_font, limite_min,
                                       indice_valore_minimo,
                                       dim_font_testi, spazio_colonne,
                                       numer_intervalli)

                                '----------------------------------------------------------------------
                                ' scrittura delle informazioni relative ai valori del grafico:
                                ' numero raggi, colori e valori associati
                                Dim nu_ra = New Integer() {25}
                                Dim nu_valori = New Integer() {250}
                                ' The data lines printed under the chart are in a different order
                                ' from the columns, so classe I (the first column, 50) is the
                                ' fourth line here. The student must match each class by name.
                                Dim testo_valori = New String() _
                                {
                                    "Classe III = 25",
                                    "Classe II  = 70",
                                    "Classe IV  = 35",
                                    "Classe I   = 50",
                                    "Classe V   = 45",
                                    ""
                                }

                                ' Position of the data block. Exercise 1 uses y 450, while
                                ' exercises 2 and 3 use 480 with otherwise identical arguments.
                                Dim ltp_i = calc_posx(50, 300, 3, 2)
                                Dim tpp_y = calc_posy(450, 28, 3, 2)
                                ' The size is 14 points times HeightScale.
                                Dim cf_testo = New Font() {New Font("courier new", 14 * HeightScale, FontStyle.Bold)}
                                ' Single-element style arrays (alignment, slant, text colour,
                                ' background) go to ApplyCompactLabelLayout alongside the
                                ' single-element nu_ra and nu_valori.
                                Dim allineam_sx = New Integer() {1}
                                Dim righe_inclin = New Integer() {0}
                                Dim colori_caratt = New Color() {Color.Black}
                                Dim colori_fondo = New Color() {Color.Transparent}
                                ApplyCompactLabelLayout(nu_ra, nu_valori, testo_valori,
                                        ltp_i, tpp_y,
                                        cf_testo, allineam_sx, righe_inclin,
                                        colori_caratt, colori_fondo)

                                ' Step 1 ends in att_niente both here and for later sub-steps,
                                ' whereas steps 2 to 6 end in att_graf_ok.
                                att_niente()

                        End Select

                    Case Is > 1
                        att_niente()
                End Select


            ' Step 2 asks for the first column only.
            Case 2
                Select Case sotto_es
                    Case 1

                        '--------------------------------------
                        ' testo e disegno scritto del problema
                        '--------------------------------------
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            ' This block again runs only when memorizza returns "inizio".
                            Case "inizio"


                                '---------------------------
                                ' intervento 35_1_3_1_199:
                                '---------------------------
                                Dim testo$ = "Rappresenta sul grafico il primo dato. Per sapere qual è il primo dato devi guardare i simboli dei colori associati alle varie classi. Al verde della prima colonna corrisponde la classe I e quindi devi cercare il dato relativo a questa classe (per alzare le colonnine leggi le spiegazioni a fianco)."

                                ' The prompt is shown with spieg_graf_ok as the side explanation.
                                ' Steps 3 to 6 show their prompt through p_cons2 without it.
                                Dim spieg_grafico = spieg_graf_ok
                                p_cons3(testo, spieg_grafico, 2)
                                Dim scala = 5
                                ' Column index 1, with target 50 / scala = 10 for classe I's 50
                                ' absences. The eighth argument is True only in this step 2 call;
                                ' steps 3 to 6 pass False.
                                att_graf_ok(50, 400, 1, 5, 14, 50 / scala, 20, True, 75)

                        End Select

                    Case Is > 1
                        ' Any later sub-step of step 2 calls att_graf_ok with all nine arguments
                        ' set to zero instead of a column and target.
                        att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select


            ' Steps 3 to 6 share one branch. ActivityStep - 1 turns step 3 into column 2 and step
            ' 6 into column 5, so the columns are filled strictly left to right.
            Case 3, 4, 5, 6
                Select Case sotto_es
                    Case 1

                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            Case "inizio"

                                '----------------------------
                                ' intervento 35_1_3_1_399:
                                '----------------------------
                                Dim testo$ =
                                    "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo 'Invio' dopo ogni colonna."

                                ' Step 3 gets the full instructions about filling the remaining
                                ' columns in order and pressing Invio after each one. Steps 4 to 6
                                ' receive the short next-value prompt assigned just below.
                                If ActivityStep = 3 Then _
                                    testo =
                                        "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo 'Invio' dopo ogni colonna."

                                If ActivityStep > 3 Then
                                    testo = "Ora rappresenta il prossimo dato."
                                End If
                                ' Unlike step 2, this prompt goes through p_cons2 with no chart
                                ' explanation attached.
                                p_cons2(testo, True)
                                Dim scala = 5
                                ' Choose is 1-based, so ActivityStep - 2 maps step 3 to 70 / 5 =
                                ' 14 (classe II), step 4 to 25 / 5 = 5 (classe III), step 5 to 35
                                ' / 5 = 7 (classe IV) and step 6 to 45 / 5 = 9 (classe V). The
                                ' Case 3 to 6 guard keeps the index within Choose's four values.
                                att_graf_ok(50, 400, ActivityStep - 1, 5, 14, Choose(ActivityStep - 2, 70 / scala, 25 / scala, 35 / scala, 45 / scala), 20, False, 75)
                        End Select

                    Case Is > 1
                        att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Second exercise: preferred foreign language. It follows the same three phases as
    ''' esercizio01, but the column area is wider (440 instead of 400) and incr_font is larger (16
    ''' instead of 14).
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        '--------------------------------------
                        ' testo e disegno scritto del problema
                        '--------------------------------------
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            Case "inizio"

                                '---------------------------
                                ' intervento 35_1_3_1_102:
                                '---------------------------
                                ' Rappresenta sul grafico i dati relativi all'indagine fatta dal direttore per conoscere quale sia la lingua straniera che gli alunni della sua scuola desidererebbero imparare. I dati sono quelli scritti sotto il grafico. Premi 'Invio' e segui le istruzioni che appariranno sul pannello a destra.

                                Dim testo$ = "Il direttore ha fatto un'indagine per conoscere quale sia la lingua straniera che gli alunni della sua scuola desidererebbero imparare. I dati sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi 'Invio' e segui le istruzioni che appariranno."

                                Dim testo_disegno_scritto$ = ""
                                p_cons8(testo, 110, 12, 10, 0, True, testo_disegno_scritto, 3)

                                '--------------------------------
                                '   preparazione del grafico
                                '--------------------------------
                                Dim colore1 = Color.LawnGreen
                                Dim colore2 = Color.Magenta
                                Dim colore3 = Color.Cyan
                                Dim colore4 = Color.Yellow
                                Dim colore5 = Color.Red
                                Dim colore6 = Color.Cyan

                                Dim margine_sx_grafico = 75
                                Dim larghezza_colonne = 40
                                Dim spessore_riquadro_sopra = New Double() {0.5, 0.5, 0.5, 0.5, 0.5}
                                Dim margine_sup_grafico = 50
                                ' The values 440 and 16 set here are repeated as the second and
                                ' fifth arguments of att_graf_ok in steps 2 to 6, so they must
                                ' change together.
                                Dim margine_dx_colonne = 440
                                Dim incr_font = 16
                                Dim limite_min = 20
                                Dim indice_valore_minimo = 0
                                Dim numer_intervalli = 5
                                Dim spazio_colonne = 10
                                Dim col_scr = New Object() {
                                    colore1,
                                    colore2,
                                    colore3,
                                    colore4,
                                    colore5
                                }
                                ' Column order is Tedesco, Inglese, Spagnolo, Francese, Russo. The
                                ' targets in steps 2 to 6 follow it: 60, 80, 20, 35, 10.
                                Dim testi_valori = New String() _
                                    {
                                        "Tedesco",
                                        "Inglese",
                                        "Spagnolo",
                                        "Francese",
                                        "Russo"
                                    }
                                Dim dim_font_testi = 10

                                p_graf2(margine_sx_grafico, spessore_riquadro_sopra, larghezza_colonne, margine_sup_grafico, margine_dx_colonne,
                                       col_scr, testi_valori,
                                       incr_font, limite_min,
                                       indice_valore_minimo,
                                       dim_font_testi, spazio_colonne,
                                       numer_intervalli)

                                '----------------------------------------------------------------------
                                ' scrittura delle informazioni relative ai valori del grafico:
                                ' numero raggi, colori e valori associati
                                Dim nu_ra = New Integer() {25}
                                Dim nu_valori = New Integer() {250}
                                ' This list starts with Inglese, so the first column's figure
                                ' (Tedesco, 60) is the third line printed.
                                Dim testo_valori = New String() _
                                {
                                    "Inglese   = 80",
                                    "Spagnolo  = 20",
                                    "Tedesco   = 60",
                                    "Francese  = 35",
                                    "Russo     = 10",
                                    ""
                                }

                                Dim ltp_i = calc_posx(50, 300, 3, 2)
                                Dim tpp_y = calc_posy(480, 28, 3, 2)
                                Dim cf_testo = New Font() {New Font("courier new", 14 * HeightScale, FontStyle.Bold)}
                                Dim allineam_sx = New Integer() {1}
                                Dim righe_inclin = New Integer() {0}
                                Dim colori_caratt = New Color() {Color.Black}
                                Dim colori_fondo = New Color() {Color.Transparent}
                                ApplyCompactLabelLayout(nu_ra, nu_valori, testo_valori,
                                        ltp_i, tpp_y,
                                        cf_testo, allineam_sx, righe_inclin,
                                        colori_caratt, colori_fondo)

                                att_niente()

                        End Select

                    Case Is > 1
                        att_niente()
                End Select


            ' Step 2 asks for the first column, Tedesco.
            Case 2
                Select Case sotto_es
                    Case 1

                        '--------------------------------------
                        ' testo e disegno scritto del problema
                        '--------------------------------------
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            Case "inizio"


                                '---------------------------
                                ' intervento 35_1_3_1_299:
                                '---------------------------
                                Dim testo$ =
                                        "Rappresenta sul grafico il primo dato. Per sapere qual è il primo dato devi guardare i simboli dei colori associati alle varie lingue straniere. Al verde della prima colonna corrisponde il tedesco e quindi devi cercare il dato relativo a questa lingua (per alzare le colonnine leggi le spiegazioni a fianco)."

                                ' As in exercise 1, step 2 attaches spieg_graf_ok to the prompt
                                ' through p_cons3.
                                Dim spieg_grafico = spieg_graf_ok
                                p_cons3(testo, spieg_grafico, 2)
                                Dim scala = 5
                                ' Column 1 with target 60 / scala = 12. The fifth argument is 16
                                ' and the second is 440, matching this exercise's chart.
                                att_graf_ok(50, 440, 1, 5, 16, 60 / scala, 20, True, 75)

                        End Select

                    Case Is > 1
                        att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select


            ' Steps 3 to 6 again map ActivityStep - 1 to columns 2 to 5.
            Case 3, 4, 5, 6
                Select Case sotto_es
                    Case 1

                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            Case "inizio"

                                '----------------------------
                                ' intervento 35_1_3_1_399:
                                '----------------------------
                                Dim testo$ =
                                        "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo 'Invio' dopo ogni colonna."

                                ' Step 3 shows the full left-to-right instructions, and steps 4 to
                                ' 6 show the short prompt.
                                If ActivityStep = 3 Then _
                                    testo =
                                        "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo 'Invio' dopo ogni colonna."

                                If ActivityStep > 3 Then
                                    testo = "Ora rappresenta il prossimo dato."
                                End If
                                p_cons2(testo, True)
                                Dim scala = 5
                                ' Choose index ActivityStep - 2 gives step 3 → 80 / 5 = 16
                                ' (Inglese), step 4 → 20 / 5 = 4 (Spagnolo), step 5 → 35 / 5 = 7
                                ' (Francese) and step 6 → 10 / 5 = 2 (Russo).
                                att_graf_ok(50, 440, ActivityStep - 1, 5, 16, Choose(ActivityStep - 2, 80 / scala, 20 / scala, 35 / scala, 10 / scala), 20, False, 75)
                        End Select

                    Case Is > 1
                        att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Third exercise: favourite school subject. Its counts are small (4 to 6), and it uses scala =
    ''' 1 with chart settings that differ from the first two exercises.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        '--------------------------------------
                        ' testo e disegno scritto del problema
                        '--------------------------------------
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            Case "inizio"

                                '---------------------------
                                ' intervento 35_1_3_1_103:
                                '---------------------------
                                ' Rappresenta sul grafico i dati relativi alle preferenze dei bambini della classe riguardo la materia scolastica preferita. I dati sono quelli scritti sotto il grafico. Premi 'Invio' e segui le istruzioni che appariranno sul pannello a destra.

                                Dim testo$ = "La maestra ha chiesto ai suoi alunni quale fosse la materia scolastica preferita. I dati raccolti sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi 'Invio' e segui le istruzioni che appariranno su questo pannello."

                                Dim testo_disegno_scritto$ = ""
                                p_cons8(testo, 110, 12, 10, 0, True, testo_disegno_scritto, 3)

                                '--------------------------------
                                '   preparazione del grafico
                                '--------------------------------
                                Dim colore1 = Color.LawnGreen
                                Dim colore2 = Color.Magenta
                                Dim colore3 = Color.Cyan
                                Dim colore4 = Color.Yellow
                                Dim colore5 = Color.Red
                                Dim colore6 = Color.Cyan

                                Dim margine_sx_grafico = 75
                                Dim larghezza_colonne = 40
                                Dim spessore_riquadro_sopra = New Double() {0.5, 0.5, 0.5, 0.5, 0.5}
                                Dim margine_sup_grafico = 50
                                Dim margine_dx_colonne = 440
                                ' incr_font 6, limite_min 50 and numer_intervalli 1 differ from
                                ' exercises 1 and 2. incr_font and limite_min reappear as the
                                ' fifth and seventh att_graf_ok arguments in steps 2 to 6.
                                Dim incr_font = 6
                                Dim limite_min = 50
                                Dim indice_valore_minimo = 0
                                Dim numer_intervalli = 1
                                Dim spazio_colonne = 10
                                Dim col_scr = New Object() {
                                    colore1,
                                    colore2,
                                    colore3,
                                    colore4,
                                    colore5
                                }
                                ' Column order is Matematica, Italiano, Storia, Geografia,
                                ' Scienze, and the targets follow it as 5, 4, 6, 5, 4.
                                Dim testi_valori = New String() _
                                    {
                                        "Matematica",
                                        "Italiano",
                                        "Storia",
                                        "Geografia",
                                        "Scienze"
                                    }
                                Dim dim_font_testi = 10

                                p_graf2(margine_sx_grafico, spessore_riquadro_sopra, larghezza_colonne, margine_sup_grafico, margine_dx_colonne,
                                       col_scr, testi_valori,
                                       incr_font, limite_min,
                                       indice_valore_minimo,
                                       dim_font_testi, spazio_colonne,
                                       numer_intervalli)

                                '----------------------------------------------------------------------
                                ' scrittura delle informazioni relative ai valori del grafico:
                                ' numero raggi, colori e valori associati
                                Dim nu_ra = New Integer() {25}
                                Dim nu_valori = New Integer() {250}
                                ' The printed list starts with Italiano, so Matematica's figure
                                ' (5) is the third line.
                                Dim testo_valori = New String() _
                                {
                                    "Italiano   = 4",
                                    "Storia     = 6",
                                    "Matematica = 5",
                                    "Scienze    = 4",
                                    "Geografia  = 5",
                                    ""
                                }

                                Dim ltp_i = calc_posx(50, 300, 3, 2)
                                Dim tpp_y = calc_posy(480, 28, 3, 2)
                                Dim cf_testo = New Font() {New Font("courier new", 14 * HeightScale, FontStyle.Bold)}
                                Dim allineam_sx = New Integer() {1}
                                Dim righe_inclin = New Integer() {0}
                                Dim colori_caratt = New Color() {Color.Black}
                                Dim colori_fondo = New Color() {Color.Transparent}
                                ApplyCompactLabelLayout(nu_ra, nu_valori, testo_valori,
                                        ltp_i, tpp_y,
                                        cf_testo, allineam_sx, righe_inclin,
                                        colori_caratt, colori_fondo)

                                att_niente()

                        End Select

                    Case Is > 1
                        att_niente()
                End Select


            Case 2
                Select Case sotto_es
                    Case 1

                        '--------------------------------------
                        ' testo e disegno scritto del problema
                        '--------------------------------------
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            Case "inizio"


                                '---------------------------
                                ' intervento 35_1_3_1_399:
                                '---------------------------
                                Dim testo$ =
                                        "Rappresenta sul grafico il primo dato. Per sapere qual è il primo dato devi guardare i simboli dei colori associati alle varie materie. Al verde della prima colonna corrisponde Matematica e quindi devi cercare il dato relativo a questa materia (per alzare le colonnine leggi le spiegazioni a fianco)."

                                ' Step 2 prompt plus chart explanation, as in the other exercises.
                                Dim spieg_grafico = spieg_graf_ok
                                p_cons3(testo, spieg_grafico, 2)
                                ' With scala = 1 each target equals the raw count, so Matematica's
                                ' column is set to 5 / 1 = 5.
                                Dim scala = 1
                                att_graf_ok(50, 440, 1, 5, 6, 5 / scala, 50, True, 75)

                        End Select

                    Case Is > 1
                        att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select


            ' Steps 3 to 6 fill columns 2 to 5 in order.
            Case 3, 4, 5, 6
                Select Case sotto_es
                    Case 1

                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) 'inizio

                            Case "inizio"

                                '----------------------------
                                ' intervento 35_1_3_1_499:
                                '----------------------------
                                Dim testo$ =
                                        "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo 'Invio' dopo ogni colonna."

                                ' Step 3 shows the full instructions, and steps 4 to 6 show the
                                ' short prompt.
                                If ActivityStep = 3 Then _
                                    testo =
                                        "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo 'Invio' dopo ogni colonna."

                                If ActivityStep > 3 Then
                                    testo = "Ora rappresenta il prossimo dato."
                                End If
                                p_cons2(testo, True)
                                Dim scala = 1
                                ' Choose index ActivityStep - 2 gives step 3 → 4 (Italiano), step
                                ' 4 → 6 (Storia), step 5 → 5 (Geografia) and step 6 → 4 (Scienze).
                                ' The fifth and seventh arguments are 6 and 50, matching this
                                ' exercise's chart setup.
                                att_graf_ok(50, 440, ActivityStep - 1, 5, 6, Choose(ActivityStep - 2, 4 / scala, 6 / scala, 5 / scala, 4 / scala), 50, False, 75)
                        End Select

                    Case Is > 1
                        att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select

        End Select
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
    ''' Public routine with two paths chosen by MainForm.BackButton.Visible. While the button is
    ''' hidden, only p_schermo runs. When it is visible, n_intervento is reset to 0 and
    ''' scarica_tutto runs before ritorno re-enters the exercise selected by esercx at the current
    ''' ActivityStep.
    ''' </summary>
    Public Sub inizio()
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
    ''' Resets progress before the first exercise. The shared counters are all set before
    ''' prep_intervento is called as the last step.
    ''' </summary>
    Public Sub prep_int()

        ' eserc holds 6 for exercises 1 to 3, matching the six ActivityStep cases each of those
        ' routines handles, and 0 for exercises 4 to 12.
        eserc(1) = 6
        eserc(2) = 6
        eserc(3) = 6
        eserc(4) = 0
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' ult_eserc = 3 marks the last exercise and feeds the counter written by ritorno. esercx,
        ' ActivityStep, sotto_es and sotto_sotto_es all restart at 1.
        ult_eserc = 3
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1

        ' The attempt counter restarts at zero for the first exercise.
        AttemptCount = 0

        prep_intervento()
    End Sub

    ''' <summary>
    ''' Public route into the private ritorno dispatch.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    ''' <summary>
    ''' Writes the remaining-exercise counter and then dispatches on esercx. Any esercx outside 1 to
    ''' 12 matches no Case and runs no exercise, although the counter is still written.
    ''' </summary>
    Private Sub ritorno()
        ' Example: with ult_eserc 3, esercx 1 writes 2, esercx 2 writes 1 and esercx 3 writes 0
        ' into conta_es.
        MainForm.conta_es.text = ult_eserc - esercx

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
