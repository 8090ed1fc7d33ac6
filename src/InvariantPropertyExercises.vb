''' <summary>
''' Runs a sequence of exercises on the invariant property of subtraction, where adding or removing
''' the same number from both terms keeps the difference, and then checks whether the property
''' carries over to addition. inizio and ritorno_int both lead into ritorno, which shows how many
''' exercises remain and dispatches on esercx to the matching esercizio routine. prep_int fills
''' eserc with the step count of each exercise, sets ult_eserc and resets esercx, ActivityStep,
''' sotto_es, sotto_sotto_es and AttemptCount before handing over to ExercisePrep.prep_intervento.
''' These counters are declared outside the module and shared with the calling modules. Each
''' exercise routine branches on ActivityStep, then on sotto_es, and builds its screen only at
''' sub-step 1 when memorizza returns "inizio"; later sub-steps call the same writing or choice
''' routine with zero arguments.
''' </summary>
Module InvariantPropertyExercises

#Region "PROCEDURA INIZIO"
    'Viene avviata quando si clicca il bottone  corrispondente  del livello-intermedio attivato nella pagina  UNO

    Sub inizio()
        ' b only ever holds True, so the second Case below is just the visible branch and the
        ' Select behaves as an If on the back button's visibility.
        Dim b As Boolean
        b = True
        ' controllo se sto entrando per la prima volta nei - esercizi del capitolo
        Select Case MainForm.BackButton.Visible
            Case Is = False

                ' predispongo la pagina e attivo i pulsanti
                ExercisePrep.p_schermo()
            Case Is = b

                ' pulisco lo schermo
                n_intervento = 0
                ExerciseEngine.scarica_tutto()

                ' prendo il controllo
                ritorno()
        End Select

    End Sub
#End Region

#Region "PROCEDURA PREP.-INT"
    'Viene dalla procedura PREP_INTERVENTO del modulo PREP (gruppo livelli )
    Sub prep_int()
        ' assegno il numero di scenari di ogni esercizio
        ' scenario 0 - non viene utilizzato. Viene usato per i vari scenari (introduzione ed esempio) con la procedura memorizza

        eserc(1) = 3
        ' Each eserc(n) equals the number of ActivityStep cases handled by the matching esercizio
        ' routine below: exercises 1, 2, 3 and 5 have three steps, 6 has two, and 4, 7, 8 and 9
        ' have one. Changing a count here without adding or removing the matching Case block puts
        ' the two out of step.
        eserc(2) = 3
        eserc(3) = 3
        eserc(4) = 1
        eserc(5) = 3
        eserc(6) = 2
        eserc(7) = 1
        eserc(8) = 1
        eserc(9) = 1
        ' Entries 10 to 12 are zero and their routines are empty; ult_eserc, set just below to 9,
        ' makes exercise 9 the last one.
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0


        ' assegno il numero dell'ultimo esercizio
        ult_eserc = 9


        ' comincio dall'esercizio numero 1  e assegno  il sotto-esercizio numero  1
        esercx = 1
        ' Exercise, step and sub-step all restart at 1, which is the only sub-step value for which
        ' the exercise routines build a screen; AttemptCount restarts at zero as well.
        ActivityStep = 1
        sotto_es = 1

        ' la variabile sotto-sotto-es viene usata nei casi in cui ogni esercizio é formato da una serie di numeri da elaborare. Assegno il primo.
        sotto_sotto_es = 1
        AttemptCount = 0
        ' The hand-over to ExercisePrep.prep_intervento comes last, after every counter above is
        ' set, so it runs with exercise 1, step 1, sub-step 1 in place.
        ExercisePrep.prep_intervento()

    End Sub
#End Region

#Region "PROCEDURA RITORNO-INT"
    'Viene chiamata dalla procedura RITORNO del modulo CICLI (gruppo livelli)
    Sub ritorno_int()

        ' prendo il controllo e indico che l'elaborazione viene dal gruppo LIVELLO INTERMEDI.
        ritorno()

    End Sub
#End Region


    ''' <summary>
    ''' Common entry for inizio and ritorno_int: refreshes the remaining-exercise counter on the
    ''' main form, then runs the routine for the current esercx.
    ''' </summary>
    Private Sub ritorno()

        'assegno il numero di esercizi mancanti alla fine
        MainForm.conta_es.text = ult_eserc - esercx

        ' The counter text is ult_eserc minus esercx, an Integer shown as text: with ult_eserc at
        ' 9 it shows 8 during exercise 1 and 0 during exercise 9. There is no Case Else, so an
        ' esercx below 1 or above 12 runs no exercise at all.
        Select Case esercx

            ' a seconda dell'esercizio che sto effettuando, decido quale sottoprocedura lanciare
            Case Is = 1
                esercizio01()
            Case Is = 2
                esercizio02()
            Case Is = 3
                esercizio03()
            Case Is = 4
                esercizio04()
            Case Is = 5
                esercizio05()
            Case Is = 6
                esercizio06()
            Case Is = 7
                esercizio07()
            Case Is = 8
                esercizio08()
            Case Is = 9
                esercizio09()
            Case Is = 10
                esercizio10()
            Case Is = 11
                esercizio11()
            Case Is = 12
                esercizio12()

        End Select
    End Sub

#Region "SOTTOPROCEDURE PER GESTIRE GLI ESERCIZI"

    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    'ESPERIMENTO 2 - sottraendo lo stesso numero...
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio01()
        ' ActivityStep picks one of three steps, matching eserc(1) = 3, and inside each step
        ' sotto_es picks the sub-step; a step value outside 1 to 3 matches no Case and does
        ' nothing.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                ' Only sotto_es 1 builds the screen. Every value above 1 reaches the zero-argument
                ' call instead, and a value below 1 matches no Case.
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        ' memorizza is called with only its twelfth argument, True. The labels,
                        ' instruction and expected answers are created only when it returns
                        ' "inizio"; otherwise this branch does nothing more.
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Riscrivi nella colonna di destra le sottrazioni della colonna di sinistra aggiungendo 3 a tutti e due i termini della sottrazione come vedi nell'esempio della prima riga.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            ' The eight texts are read in pairs, left then right. Row 1 shows the
                            ' worked example 4-2= beside 7-5=, with 3 added to both terms, and
                            ' positions 4, 6 and 8 are left blank for the pupil.
                            PrepareLabels7Bis({40}, {150}, ExerciseEngine.calc_posx(100, 200, 4, 2), ExerciseEngine.calc_posy(120, 60, 4, 2),
                                  {"4-2=", "7-5=", "5-4=", "", "3-2=", "", "13-7=", ""}, {18}, {Color.Yellow})
                            ' Expected texts are tied to the blank positions by index: 5-4 with 3
                            ' added to each term gives 8-7 at position 4, 3-2 gives 6-5 at 6, and
                            ' 13-7 gives 16-10 at 8. ResultTable is passed here and recoloured in
                            ' step 2, so step 2 depends on the cells built in this step.
                            att_scrivi_tab_ucase_t_3({"8-7=", "6-5=", "16-10="}, {4, 6, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        ' Any later sub-step calls the same routine with every argument zero, so
                        ' the exercise data is supplied only once, at sub-step 1.
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........SECONDO PASSAGGIO .......
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            ' SharedIndex is not local and the loop leaves it at 9. All eight
                            ' cells of ResultTable built in step 1 are turned yellow again before
                            ' the results are asked for, so the table must hold at least eight
                            ' entries.
                            For SharedIndex = 1 To 8
                                ResultTable(SharedIndex).BackColor = Color.Yellow
                            Next

                            p_cons8("Ora metti i risultati alle operazioni di prima.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            ' Every position from 1 to 8 now expects a result, and each left/right
                            ' pair is equal: 4-2 and 7-5 both give 2, 5-4 and 8-7 give 1, 3-2 and
                            ' 6-5 give 1, and 13-7 and 16-10 give 6. Step 3 asks the pupil to
                            ' notice this equality.
                            att_scrivi_tab_ucase_t_3({"2", "2", "1", "1", "1", "1", "6", "6"}, {1, 2, 3, 4, 5, 6, 7, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........TERZO PASSAGGIO .......
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            p_cons8("Osservando i risultati della colonna di sinistra e quelli della colonna di destra che cosa osservi? Scegli la risposta esatta.", 100, 14, 12, 1, True, "", 1)
                            ' Two choices are offered. The list {1} passed to att_risposte_c marks
                            ' the first one, results unchanged, as correct, which matches the
                            ' equal pairs of step 2.
                            PrepareChoices({40}, {460}, ExerciseEngine.calc_posx(50, 180, 2, 1), ExerciseEngine.calc_posy(400, 40, 2, 1), 14, {"Noto che i risultati sono rimasti uguali.", "Noto che i risultati sono cambiati."})
                            att_risposte_c({1}, True)

                        End If
                    Case Is > 1
                        ' Later sub-steps follow the same zero-argument pattern for the choice
                        ' routine.
                        att_risposte_c(0, 0)
                End Select

        End Select
    End Sub


    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    ' ESPERIMENTO 3 - aggiungendo lo stesso numero....
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio02()
        ' Same three-step layout as esercizio01, with 5 added to both terms instead of 3.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Riscrivi nella colonna di destra le sottrazioni della colonna di sinistra aggiungendo 5 a tutti e due i termini della sottrazione come vedi nell'esempio della prima riga.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            PrepareLabels7Bis({40}, {150}, ExerciseEngine.calc_posx(100, 200, 4, 2), ExerciseEngine.calc_posy(120, 60, 4, 2),
                                  {"4-2=", "9-7=", "6-5=", "", "10-5=", "", "13-3=", ""}, {18}, {Color.Yellow})
                            ' With 5 added to each term, 6-5 becomes 11-10, 10-5 becomes 15-10 and
                            ' 13-3 becomes 18-8; the example row shows 4-2 beside 9-7.
                            att_scrivi_tab_ucase_t_3({"11-10=", "15-10=", "18-8="}, {4, 6, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........SECONDO PASSAGGIO .......
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            For SharedIndex = 1 To 8
                                ResultTable(SharedIndex).BackColor = Color.Yellow
                            Next

                            p_cons8("Ora metti i risultati alle operazioni di prima.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            ' The pairs match again: 2 and 2, 1 and 1, 5 and 5, 10 and 10.
                            att_scrivi_tab_ucase_t_3({"2", "2", "1", "1", "5", "5", "10", "10"}, {1, 2, 3, 4, 5, 6, 7, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........TERZO PASSAGGIO .......
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            p_cons8("Rifletti e indica con un clic le affermazioni vere scritte nei pannelli grigi.", 100, 14, 12, 1, True, "", 1)
                            ' Six statements come in true/false pairs. Positions 1, 3 and 5 hold
                            ' the "results stay the same" wording for adding 5, adding 2 and
                            ' adding any number, which is why the correct set passed below is {1,
                            ' 3, 5}.
                            PrepareChoices({30}, {550}, ExerciseEngine.calc_posx(5, 180, 6, 1), ExerciseEngine.calc_posy(350, 30, 6, 1), 10, New Object() {"Aggiungendo 5 i risultati sono rimasti uguali.", "Aggiungendo 5 i risultati sono cambiati.",
                            "Se avessi aggiunto 2 i risultati sarebbero rimasti uguali.", "Se avessi aggiunto 2 i risultati sarebbero cambiati.",
                            "Se avessi aggiunto qualsiasi numero i risultati sarebbero rimasti uguali.", "Se avessi aggiunto qualsiasi numero i risultati non sarebbero rimasti uguali."})
                            att_risposte_c({1, 3, 5}, True)

                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select

        End Select
    End Sub


    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    'ESPERIMENTO 4 - togliendo lo stesso numero....
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio03()
        ' Same structure, removing 2 from both terms; the label width is 180 rather than 150.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Riscrivi nella colonna di destra le sottrazioni della colonna di sinistra togliendo 2 a tutti e due i termini della sottrazione come vedi nell'esempio della prima riga.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            PrepareLabels7Bis({40}, {180}, ExerciseEngine.calc_posx(100, 200, 4, 2), ExerciseEngine.calc_posy(120, 60, 4, 2),
                                  {"9-5=", "7-3=", "6-5=", "", "10-5=", "", "13-3=", ""}, {18}, {Color.Yellow})
                            ' Removing 2 from each term, 6-5 becomes 4-3, 10-5 becomes 8-3 and
                            ' 13-3 becomes 11-1; the example row shows 9-5 beside 7-3.
                            att_scrivi_tab_ucase_t_3({"4-3=", "8-3=", "11-1="}, {4, 6, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........SECONDO PASSAGGIO .......
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            For SharedIndex = 1 To 8
                                ResultTable(SharedIndex).BackColor = Color.Yellow
                            Next

                            p_cons8("Ora metti i risultati alle operazioni di prima.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            ' The expected pairs are 4 and 4, 1 and 1, 5 and 5, 10 and 10, and
                            ' each pair is equal.
                            att_scrivi_tab_ucase_t_3({"4", "4", "1", "1", "5", "5", "10", "10"}, {1, 2, 3, 4, 5, 6, 7, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........TERZO PASSAGGIO .......
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            p_cons8("Rifletti e indica con un clic le affermazioni vere scritte nei pannelli grigi.", 100, 14, 12, 1, True, "", 1)
                            PrepareChoices({30}, {550}, ExerciseEngine.calc_posx(5, 180, 6, 1), ExerciseEngine.calc_posy(350, 30, 6, 1), 10, New Object() {"Togliendo 2 i risultati sono rimasti uguali.", "Togliendo 2 i risultati sono cambiati.",
                            "Se avessi tolto 3 i risultati sarebbero rimasti uguali.", "Se avessi tolto 3 i risultati sarebbero cambiati.",
                            "Se avessi tolto qualsiasi numero i risultati sarebbero rimasti uguali.", "Se avessi tolto qualsiasi numero i risultati non sarebbero rimasti uguali."})
                            ' The correct set {1, 3, 5} again picks the "results stay the same"
                            ' statement of each pair.
                            att_risposte_c({1, 3, 5}, True)

                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select

        End Select
    End Sub


    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    'SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio04()
        '-----------------------------------------------------------------------
        ' DEDUZIONE
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .......
            Case Is = 1
                ' There is one step only, matching eserc(4) = 1, in which the pupil picks the
                ' statement of the invariant property from two choices.
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("La caratteristica osservata precedentemente che riguarda le sottrazioni viene chiamata PROPRIETA' INVARIANTIVA. Che cosa ci dice questa proprieta? Indica con un clic la risposta esatta scritta nei pannelli grigi.", 120, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            PrepareChoices({100}, {550}, ExerciseEngine.calc_posx(5, 180, 2, 1), ExerciseEngine.calc_posy(150, 100, 2, 1), 14, New Object() {"LA PROPRIETA' INVARIANTIVA dice: aggiungendo o togliendo ai due termini della sottrazione lo stesso numero il risultato non cambia.",
                                                                                   "LA PROPRIETA' INVARIANTIVA dice: scambiando di posto i due termini della sottrazione il risultato non cambia."})
                            ' Choice 1 is correct because it describes adding or removing the same
                            ' number from both terms; choice 2 describes swapping the terms.
                            att_risposte_c({1}, True)

                        End If
                    Case Is > 1


                        att_risposte_c(0, 0)
                End Select
        End Select

    End Sub


#End Region


    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    ' ESPERIMENTO 7 - aggiungendo lo stesso numero....
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio05()
        ' The same three steps are applied to addition. The step 2 table yields results that
        ' differ, and step 3 expects the pupil to reject the property for addition.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Riscrivi nella colonna di destra le addizioni della colonna di sinistra aggiungendo 5 a tutti e due i termini dell'addizione come vedi nell'esempio della prima riga.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            PrepareLabels7Bis({40}, {180}, ExerciseEngine.calc_posx(100, 200, 4, 2), ExerciseEngine.calc_posy(120, 60, 4, 2),
                                  {"4+2=", "9+7=", "6+5=", "", "10+5=", "", "13+3=", ""}, {18}, {Color.Yellow})
                            ' With 5 added to both addends, 6+5 becomes 11+10, 10+5 becomes 15+10
                            ' and 13+3 becomes 18+8; the example row shows 4+2 beside 9+7.
                            att_scrivi_tab_ucase_t_3({"11+10=", "15+10=", "18+8="}, {4, 6, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........SECONDO PASSAGGIO .......
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            For SharedIndex = 1 To 8
                                ResultTable(SharedIndex).BackColor = Color.Yellow
                            Next

                            p_cons8("Ora metti i risultati alle operazioni di prima.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            ' Each pair differs by 10 because 5 was added twice: 6 and 16, 11 and
                            ' 21, 15 and 25, 16 and 26.
                            att_scrivi_tab_ucase_t_3({"6", "16", "11", "21", "15", "25", "16", "26"}, {1, 2, 3, 4, 5, 6, 7, 8}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........TERZO PASSAGGIO .......
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            p_cons8("Rifletti e indica con un clic le affermazioni vere scritte nei pannelli grigi.", 100, 14, 12, 1, True, "", 1)
                            PrepareChoices({30}, {550}, ExerciseEngine.calc_posx(5, 180, 6, 1), ExerciseEngine.calc_posy(350, 30, 6, 1), 10, New Object() {"Aggiungendo 5 i risultati sono rimasti uguali.", "Aggiungendo 5 i risultati sono cambiati.",
                            "Se avessi aggiunto un altro numero i risultati sarebbero rimasti uguali.", "Se avessi aggiunto un altro numero i risultati sarebbero cambiati.",
                            "La proprietà invariantiva vale anche per l'addizione.", "La proprietà invariantiva  NON vale per l'addizione."})
                            ' The correct set {2, 4, 6} reverses the subtraction exercises: the
                            ' results changed, they would change with another number, and the
                            ' property does not hold for addition.
                            att_risposte_c({2, 4, 6}, True)

                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select

        End Select
    End Sub


    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    ' ESPERIMENTO 8- PROPRIETA' INVARIANTIVA.....
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio06()
        ' There are two steps, matching eserc(6) = 2: first rewrite subtractions by adding 1 to
        ' both terms, then solve them and copy the results back.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Grazie alla proprietà invariantiva, alcuni calcoli che sembrano difficili diventano più facili. Ad esempio se aggiungi un'unità ai termini di queste sottrazioni diventano più facili da risolvere. Prova a riscrivere la sottrazione nella colonna di destra aggiungendo 1 come nell'esempio.", 120, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            ' Twelve texts come in pairs. Row 1 is the example 32-19 beside 33-20,
                            ' and each other left entry becomes a round subtrahend once 1 is
                            ' added.
                            PrepareLabels7Bis({40}, {240}, ExerciseEngine.calc_posx(40, 250, 6, 2), ExerciseEngine.calc_posy(140, 60, 6, 2),
                                  {"32-19=", "33-20=", "73-39=", "", "159-99=", "", "341-299=", "", "601-99=", "", "3501-999=", ""}, {18}, {Color.Yellow})
                            ' The expected rewrites sit at the even positions: 73-39 becomes
                            ' 74-40, 159-99 becomes 160-100, 341-299 becomes 342-300, 601-99
                            ' becomes 602-100 and 3501-999 becomes 3502-1000.
                            att_scrivi_tab_ucase_t_3({"74-40=", "160-100=", "342-300=", "602-100=", "3502-1000="}, {4, 6, 8, 10, 12}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            ' ........SECONDO PASSAGGIO .......
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then
                            ' The loop runs to 12 because this table has twelve cells, and it
                            ' leaves SharedIndex at 13.
                            For SharedIndex = 1 To 12
                                ResultTable(SharedIndex).BackColor = Color.Yellow
                            Next

                            p_cons8("Ora metti i risultati alle operazioni della colonna di destra e poi ricopia i risultati nella colonna di sinistra.", 100, 14, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            ' Answers and positions are matched by index. The first six go to the
                            ' even, right-hand cells (33-20 gives 13, 3502-1000 gives 2502). The
                            ' last six repeat the same numbers at the odd, left-hand cells, so
                            ' each original subtraction gets the result of its rewritten form.
                            att_scrivi_tab_ucase_t_3({"13", "34", "60", "42", "502", "2502", "13", "34", "60", "42", "502", "2502"}, {2, 4, 6, 8, 10, 12, 1, 3, 5, 7, 9, 11}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select

        End Select
    End Sub

    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    ' ESPERIMENTO 9 - Riangali le contropove....
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio07()
        ' This is a single step, matching eserc(7) = 1: six subtractions in one column, made
        ' easier by adding 5 to both terms mentally, with only the results typed.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Aggiungi mentalmente 5 ai termini di queste sottrazioni e poi calcola il risultato. Ti accorgerai che diventano più facili e si possono risolvere a mente.", 120, 12, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            PrepareLabels7Bis({40}, {220}, ExerciseEngine.calc_posx(150, 240, 6, 1), ExerciseEngine.calc_posy(140, 60, 6, 1),
                                  {"54-45=", "73-25=", "210-95=", "83-75=", "400-195=", "3000-995="}, {18}, {Color.Yellow})
                            ' Each expected result comes from the shifted form: 54-45 becomes
                            ' 59-50 = 9, 73-25 becomes 78-30 = 48, 210-95 becomes 215-100 = 115,
                            ' 83-75 becomes 88-80 = 8, 400-195 becomes 405-200 = 205, and 3000-995
                            ' becomes 3005-1000 = 2005.
                            att_scrivi_tab_ucase_t_3({"9", "48", "115", "8", "205", "2005"}, {1, 2, 3, 4, 5, 6}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
        End Select

    End Sub

    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    ' ESPERIMENTO 10 - Riangali le contropove....
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio08()
        ' This is a single step in which 100 is removed from both terms instead of 5 being added.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Applicando la proprietà invariantiva togli mentalmente 100 a tutti e due i termini e scrivi il risultato.", 120, 12, 12, 1, True, prep_testo.spieg_scrivi_tab_t_3, 1)
                            PrepareLabels7Bis({40}, {250}, ExerciseEngine.calc_posx(120, 240, 6, 1), ExerciseEngine.calc_posy(140, 60, 6, 1),
                                  {"125-110=", "150-101=", "105-103=", "115-105=", "110-106=", "3100-1100="}, {18}, {Color.Yellow})
                            ' Removing 100 gives 125-110 as 25-10 = 15, 150-101 as 50-1 = 49,
                            ' 105-103 as 5-3 = 2, 115-105 as 15-5 = 10, 110-106 as 10-6 = 4, and
                            ' 3100-1100 as 3000-1000 = 2000.
                            att_scrivi_tab_ucase_t_3({"15", "49", "2", "10", "4", "2000"}, {1, 2, 3, 4, 5, 6}, ResultTable, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
        End Select

    End Sub


    ' VENGONO CHIAMATE A SECONDA DELL'ESERCIZIO CHE SI STA TRATTANDO.
    '-----------------------------------------------------------------------------------------------
    ' ESPERIMENTO 11 - Riangali le contropove....
    '   SEZIONE C - Calcolo mentale.
    ' ........SE VIENE DALLA PREPARAZIONE DELL'INTERVENTO..... 
    Private Sub esercizio09()
        ' This is a single step: four question labels in red, each followed by a pair of choices.
        Select Case ActivityStep
            ' ........PRIMO PASSAGGIO .... 
            Case Is = 1
                Select Case sotto_es
                    ' ........SCENARIO ZERO - INTRODUZIONE....
                    Case Is = 1
                        If memorizza(,,,,,,,,,,, True) = "inizio" Then

                            p_cons8("Finora sono state enunciate due importanti proprietà delle operazioni: la proprietà COMMUTATIVA e la proprietà INVARIANTIVA. Leggi le domande scritte in rosso e scegli la giusta ridposta.", 120, 14, 12, 2, True, "", 1)
                            ' The four questions sit in one column and use a bold Arial font whose
                            ' size of 10 is multiplied by HeightScale.
                            ApplyCompactLabelLayout({20}, {550}, New Object() {"Che cosa dice la proprietà COMMUTATIVA?", "Che cosa dice la proprietà INVARIANTIVA?", "Per quale operazione vale la proprietà COMMUTATIVA vista sopra?", "Per quale operazione vale la proprietà INVARIANTIVA vista sopra?"},
                                     ExerciseEngine.calc_posx(5, 200, 4, 1), ExerciseEngine.calc_posy(140, 120, 4, 1), {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}, {1}, {1}, {Color.Red}, {Color.Transparent})
                            ' Eight choices come in pairs, one pair per question. The first four
                            ' boxes are 60 high to hold the longer statements, and the last four
                            ' are 30 high for the operation names.
                            PrepareChoices({60, 60, 60, 60, 30, 30, 30, 30}, {270}, ExerciseEngine.calc_posx(10, 270, 4, 2), ExerciseEngine.calc_posy(170, 120, 4, 2), 10, New Object() {"Se si scambiano di posto i termini di un'operazione il risultato non cambia.", "Se si aggiunge o si toglie lo stesso numero ai termini di un'operazione il risultato non cambia.",
                                "Se si scambiano di posto i termini di un'operazione il risultato non cambia.", "Se si aggiunge o si toglie lo stesso numero ai termini di un'operazione il risultato non cambia.",
                                "Addizione", "Sottrazione", "Addizione", "Sottrazione"})
                            ' The correct set is {1, 4, 5, 8}. It picks swapping terms for the
                            ' commutative question, adding or removing the same number for the
                            ' invariant one, addition for the commutative property and subtraction
                            ' for the invariant property.
                            att_risposte_c({1, 4, 5, 8}, True)

                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' This routine is empty, like esercizio11 and esercizio12. ritorno still dispatches to these
    ''' three when esercx is 10 to 12, and eserc gives each of them zero steps.
    ''' </summary>
    Private Sub esercizio10()

    End Sub
    Private Sub esercizio11()

    End Sub
    Private Sub esercizio12()

    End Sub

End Module
