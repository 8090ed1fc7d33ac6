''' <summary>
''' Runs six short arithmetic problems on gross and net weight with unit conversions, one
''' step-by-step routine per problem. Three shared counters drive them: esercx picks the problem,
''' ActivityStep picks the step within it, and sotto_es tells a first entry into a step apart from a
''' repeat. prep_int seeds these counters and then calls prep_intervento, and ritorno calls the
''' routine chosen by esercx. In each routine, step 1 builds the screen, the middle steps pass an
''' expected string to an input routine, and the last step shows a closing message. After prep_int
''' sets the counters, this module only reads them and never advances them.
''' </summary>
Module GrossNetWeightProblems
    ''' <summary>
    ''' Problem 1 has six steps: a set-up screen, two typed operations, two typed answers, and an
    ''' end message. The expected strings work out 30 hg = 3 kg, then 25 + 3 = 28 kg.
    ''' </summary>
    Private Sub esercizio01()
        ' The step number must be between 1 and 6 here. Any other value matches no Case, so the
        ' call does nothing at all.
        Select Case ActivityStep
            Case 1
                ' A sotto_es of 1 runs the full set-up of the step, and a value above 1 only
                ' repeats its wait call. A value of 0 or below matches no Case, so nothing runs.
                Select Case sotto_es
                    Case 1
                        ' The set-up inside this If runs only when memorizza returns "inizio". It
                        ' is called with only the twelfth argument set (True) and all others
                        ' Nothing, and every step of every problem in this module uses the same
                        ' guard.
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema a due operazioni (la prima è un'equivalenza). Premi 'Continua' per comunciare.", 80, 14, 12, 1, True, "", 3)
                            p_rtb2(120, 560, 0, 80, Color.Yellow, "probl_71", "f.i.n.e.71")
                            p_t2_7({200}, {40}, {1, 1}, {350, 400}, {Color.White}, {"", ""}, 18)
                            ' These two yellow sentences are the answer lines that steps 4 and 5
                            ' fill in. Their first and second entries go with ResultTable(1) and
                            ' ResultTable(2).
                            p_t_7({34}, {558}, {1, 1}, {520, 560}, New Object() {" La cassetta pesa ....... kg.", " Il peso lordo della merce è ....... kg."}, 14, {Color.Yellow})
                            ApplyDefaultLabelLayout({20}, {100}, {1, 1}, {330, 500}, {"Operazione", "Risposta"}, 10, {Color.LightCyan})
                            ' Step 1 hands over no expected text. The prompt above tells the pupil
                            ' to go on with 'Continua' rather than by typing.
                            att_niente()
                        End If
                    Case Is > 1
                        ' On a repeat entry, the prompt and the controls are not drawn again. Only
                        ' the wait call runs.
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'.")
                            ' Hectograms are turned into kilograms by dividing by 10, so 30 / 10 =
                            ' 3 gives "30hg=3kg". The 1 matches the "primo cartellino" named in
                            ' the prompt.
                            att_scrivi_etich_mult_t2_3({"30hg=3kg"}, 1, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"30hg=3kg"}, 1, True)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'.")
                            ' The array holds both orders of the addends, 25 + 3 and 3 + 25, and
                            ' both give 28. The 2 matches the "secondo cartellino" in the prompt.
                            att_scrivi_etich_mult_t2_3({"25+3=28", "3+25=28"}, 2, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"25+3=28", "3+25=28"}, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la prima risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The fixed text "3" and " kg." come from the equivalence typed in
                            ' step 2. They are passed together with the first answer slot,
                            ' ResultTable(1).
                            att_scrivi_etich_mezzo_t("3", ResultTable(1), " kg.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("3", ResultTable(1), " kg.", 7, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la seconda risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The value 28 is the sum from step 3, 25 + 3. It goes with the second
                            ' answer slot, ResultTable(2), and the same " kg." unit.
                            att_scrivi_etich_mezzo_t("28", ResultTable(2), " kg.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("28", ResultTable(2), " kg.", 7, True)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ' This is the last step of problem 1, and it matches eserc(1) = 6 in
                            ' prep_int.
                            p_cons1("Il problema  è finito, puoi procedere.")
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Problem 2 also has six steps. First comes an equivalence, 1 kg = 10 hg, then a subtraction,
    ''' 10 - 3 = 7 hg, for the net weight asked in the second answer line.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema a due operazioni (la prima è un'equivalenza). Premi 'Continua' per comunciare.", 80, 14, 12, 1, True, "", 3)
                            ' Each problem passes its own pair of keys, and the trailing number
                            ' runs from 71 to 76 in problems 1 to 6.
                            p_rtb2(120, 560, 0, 80, Color.Yellow, "probl_72", "f.i.n.e.72")
                            p_t2_7({200}, {40}, {1, 1}, {350, 400}, {Color.White}, {"", ""}, 18)
                            ' Both answer sentences use hg, so step 1's result in kilograms must
                            ' first be turned into hectograms.
                            p_t_7({34}, {558}, {1, 1}, {520, 560}, New Object() {" Il vasetto con le olive pesa ....... hg.", " Il peso netto della merce è ....... hg."}, 14, {Color.Yellow})
                            ApplyDefaultLabelLayout({20}, {100}, {1, 1}, {330, 500}, {"Operazione", "Risposta"}, 10, {Color.LightCyan})
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'.")
                            ' Multiplying 1 kg by 10 gives 10 hg, so the first field expects
                            ' "1kg=10hg".
                            att_scrivi_etich_mult_t2_3({"1kg=10hg"}, 1, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"1kg=10hg"}, 1, True)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'.")
                            ' Subtraction is not commutative, so the two entries are the same
                            ' string and do not list swapped operands as in problem 1.
                            att_scrivi_etich_mult_t2_3({"10-3=7", "10-3=7"}, 2, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"10-3=7", "10-3=7"}, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la prima risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The value "10" is the hectogram result of step 2, shown with the "
                            ' hg." unit in the first answer line.
                            att_scrivi_etich_mezzo_t("10", ResultTable(1), " hg.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("10", ResultTable(1), " hg.", 7, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la seconda risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The value "7" is 10 - 3 from step 3, which is the net weight asked
                            ' in the second answer sentence.
                            att_scrivi_etich_mezzo_t("7", ResultTable(2), " hg.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("7", ResultTable(2), " hg.", 7, True)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Il problema  è finito, puoi procedere.")
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Problem 3 has only five steps and one answer line. The equivalence 25 kg = 250 hg comes
    ''' first, then 250 - 5 = 245 hg.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema a due operazioni (la prima è un'equivalenza). Premi 'Continua' per comunciare.", 80, 14, 12, 1, True, "", 3)
                            p_rtb2(120, 560, 0, 80, Color.Yellow, "probl_73", "f.i.n.e.73")
                            p_t2_7({200}, {40}, {1, 1}, {350, 400}, {Color.White}, {"", ""}, 18)
                            ' Each array here holds a single element, so only one yellow answer
                            ' sentence is created. The header call below still passes two entries.
                            p_t_7({34}, {558}, {1}, {520}, New Object() {" Il vasetto con le olive pesa ....... hg."}, 14, {Color.Yellow})
                            ApplyDefaultLabelLayout({20}, {100}, {1, 1}, {330, 500}, {"Operazioni", "Risposta"}, 10, {Color.LightCyan})
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'.")
                            ' Multiplying 25 kg by 10 gives 250 hg. From here on the routine uses
                            ' the _t2_2 input variant, which takes no third argument.
                            att_scrivi_etich_mult_t2_2({"25kg=250hg"}, 1)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"25kg=250hg"}, 1)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'.")
                            ' Here the first entry and the repeat both pass 2, so the repeat still
                            ' points at the second field.
                            att_scrivi_etich_mult_t2_2({"250-5=245", "250-5=245"}, 2)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"250-5=245", "250-5=245"}, 2)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la prima risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The one answer is the 245 hg from step 3, so step 4 fills
                            ' ResultTable(1) and no step uses ResultTable(2).
                            att_scrivi_etich_mezzo_t("245", ResultTable(1), " hg.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("245", ResultTable(1), " hg.", 7, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ' The end message comes at step 5, which matches eserc(3) = 5 in
                            ' prep_int.
                            p_cons1("Il problema  è finito, puoi procedere.")
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Problem 4 has six steps. It adds first, 920 + 30 = 950 g, and then converts grams to
    ''' decagrams: 950 / 10 = 95 dag.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema a due operazioni (la prima è un'equivalenza). Premi 'Continua' per comunciare.", 80, 14, 12, 1, True, "", 3)
                            p_rtb2(120, 560, 0, 80, Color.Yellow, "probl_74", "f.i.n.e.74")
                            p_t2_7({200}, {40}, {1, 1}, {350, 400}, {Color.White}, {"", ""}, 18)
                            ' Both sentences ask for the same gross weight, first in g and then in
                            ' dag. This is why steps 4 and 5 pass different units.
                            p_t_7({34}, {558}, {1, 1}, {520, 560}, New Object() {" Il peso lordo del sacchetto di farina è ....... g.", " Il peso lordo del sacchetto di farina è ....... dag."}, 14, {Color.Yellow})
                            ApplyDefaultLabelLayout({20}, {100}, {1, 1}, {330, 500}, {"Operazione", "Risposta"}, 10, {Color.LightCyan})
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'.")
                            ' Both orders of the addends are listed, 920 + 30 and 30 + 920, and
                            ' both give 950.
                            att_scrivi_etich_mult_t2_2({"920+30=950", "30+920=950"}, 1)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"920+30=950", "30+920=950"}, 1)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'.")
                            ' Dividing 950 g by 10 gives 95 dag, so the second field expects
                            ' "950g=95dag".
                            att_scrivi_etich_mult_t2_2({"950g=95dag", "950g=95dag"}, 2)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"950g=95dag", "950g=95dag"}, 2)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la prima risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The answer is the gram sum from step 2, 950, shown with " g.".
                            att_scrivi_etich_mezzo_t("950", ResultTable(1), " g.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("950", ResultTable(1), " g.", 7, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la seconda risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The answer is the decagram value from step 3, 95, shown with "
                            ' dag.".
                            att_scrivi_etich_mezzo_t("95", ResultTable(2), " dag.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("95", ResultTable(2), " dag.", 7, True)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Il problema  è finito, puoi procedere.")
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Problem 5 has six steps. It subtracts first, 75 - 10 = 65 g, and then converts: 65 / 10 =
    ''' 6,5 dag.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema a due operazioni (la prima è un'equivalenza). Premi 'Continua' per comunciare.", 80, 14, 12, 1, True, "", 3)
                            p_rtb2(120, 560, 0, 80, Color.Yellow, "probl_75", "f.i.n.e.75")
                            p_t2_7({200}, {40}, {1, 1}, {350, 400}, {Color.White}, {"", ""}, 18)
                            p_t_7({34}, {558}, {1, 1}, {520, 560}, New Object() {" Il peso netto del pacchetto di patatine è ....... g.", " Il peso netto del pacchetto di patatine è ....... dag."}, 14, {Color.Yellow})
                            ApplyDefaultLabelLayout({20}, {100}, {1, 1}, {330, 500}, {"Operazione", "Risposta"}, 10, {Color.LightCyan})
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'.")
                            ' This is a subtraction, so the same string appears twice and no
                            ' swapped operands are given.
                            att_scrivi_etich_mult_t2_2({"75-10=65", "75-10=65"}, 1)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"75-10=65", "75-10=65"}, 1)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'.")
                            ' The decimal result is written with a comma, "6,5", so a point, as in
                            ' "6.5", is not the string passed here.
                            att_scrivi_etich_mult_t2_2({"65g=6,5dag", "65g=6,5dag"}, 2)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"65g=6,5dag", "65g=6,5dag"}, 2)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la prima risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The answer is the gram result of step 2, 65, with " g.".
                            att_scrivi_etich_mezzo_t("65", ResultTable(1), " g.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("65", ResultTable(1), " g.", 7, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la seconda risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The answer text "6,5" keeps the comma decimal from step 3 and goes
                            ' in the second slot with " dag.".
                            att_scrivi_etich_mezzo_t("6,5", ResultTable(2), " dag.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("6,5", ResultTable(2), " dag.", 7, True)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Il problema  è finito, puoi procedere.")
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Problem 6 reverses the order: the sum comes first, 12 + 3 = 15 t, and then the equivalence
    ''' 15 t = 150 q. The prompt below says so with "la seconda è un'equivalenza".
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema a due operazioni (la seconda è un'equivalenza). Premi 'Continua' per comunciare.", 80, 14, 12, 1, True, "", 3)
                            p_rtb2(120, 560, 0, 80, Color.Yellow, "probl_76", "f.i.n.e.76")
                            p_t2_7({200}, {40}, {1, 1}, {350, 400}, {Color.White}, {"", ""}, 18)
                            ' There is a single answer sentence in quintals, so the tonne total
                            ' from step 2 must be converted before the answer.
                            p_t_7({34}, {558}, {1}, {520}, New Object() {" Il peso lordo del camion di sabbia è ....... q."}, 14, {Color.Yellow})
                            ApplyDefaultLabelLayout({20}, {100}, {1, 1}, {330, 500}, {"Operazioni", "Risposta"}, 10, {Color.LightCyan})
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'.")
                            ' Both orders of the addends are listed, and both give 15.
                            att_scrivi_etich_mult_t2_2({"12+3=15", "3+12=15"}, 1)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"12+3=15", "3+12=15"}, 1)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons1("Scrivi nel secondo cartellino bianco la seconda operazione (un'equivalenza) poi premi 'Invio'.")
                            ' Multiplying 15 t by 10 gives 150 q. This step's prompt differs from
                            ' the other problems, because it names the operation as an
                            ' equivalence.
                            att_scrivi_etich_mult_t2_2({"15t=150q", "15t=150q"}, 2)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mult_t2_2({"15t=150q", "15t=150q"}, 2)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons3("Completa il cartellino con la prima risposta.", "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'.", 1)
                            ' The one answer is the quintal value from step 3, 150, with " q.".
                            att_scrivi_etich_mezzo_t("150", ResultTable(1), " q.", 7, True)
                        End If
                    Case Is > 1
                        att_scrivi_etich_mezzo_t("150", ResultTable(1), " q.", 7, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ' The end message comes at step 5, which matches eserc(6) = 5.
                            p_cons1("Il problema  è finito, puoi procedere.")
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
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
    ''' This public entry point chooses between two paths based only on whether MainForm.BackButton
    ''' is visible.
    ''' </summary>
    Public Sub inizio()
        ' If the button is hidden, p_schermo runs. If it is shown, n_intervento is first reset to
        ' 0 and scarica_tutto runs, and then ritorno draws the current step again. The ElseIf
        ' tests the opposite of the If, so exactly one branch runs.
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then : n_intervento = 0 : scarica_tutto() : ritorno()
        End If
    End Sub
    ''' <summary>
    ''' This sets up the run before the first ritorno: a step count for each problem, the last
    ''' problem index, and all counters back to 1.
    ''' </summary>
    Public Sub prep_int()
        ' Each value equals the number of ActivityStep cases in the matching routine: 6, 6, 5, 6,
        ' 6 and 5 for problems 1 to 6. Adding or removing a step in a routine should be mirrored
        ' here.
        eserc(1) = 6 : eserc(2) = 6 : eserc(3) = 5 : eserc(4) = 6 : eserc(5) = 6 : eserc(6) = 5
        ' Slots 7 to 12 are set to 0 steps, to go with the routines esercizio07 to esercizio12,
        ' which have no body.
        eserc(7) = 0 : eserc(8) = 0 : eserc(9) = 0 : eserc(10) = 0 : eserc(11) = 0 : eserc(12) = 0
        ' The counters start at problem 1, step 1, first entry. ult_eserc is 6, which matches the
        ' six problems that have steps.
        ult_eserc = 6 : esercx = 1 : ActivityStep = 1 : sotto_es = 1 : sotto_sotto_es = 1
        AttemptCount = 0
        ' prep_intervento is called only after every counter above is set, so it sees the fresh
        ' values.
        prep_intervento()
    End Sub
    ''' <summary>
    ''' This is the public wrapper that lets other code reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    ''' <summary>
    ''' This shows how many problems are left, then runs the routine for the current problem. That
    ''' routine reads ActivityStep and sotto_es to decide what to do.
    ''' </summary>
    Private Sub ritorno()
        ' The field gets ult_eserc minus esercx. For example, with ult_eserc = 6 and esercx = 1 it
        ' shows 5, and on problem 6 it shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' There is one Case for each index from 1 to 12. Any esercx outside that range runs no
        ' routine, but the counter above has already been updated.
        Select Case esercx
            Case 1 : esercizio01()
            Case 2 : esercizio02()
            Case 3 : esercizio03()
            Case 4 : esercizio04()
            Case 5 : esercizio05()
            Case 6 : esercizio06()
            Case 7 : esercizio07()
            Case 8 : esercizio08()
            Case 9 : esercizio09()
            Case 10 : esercizio10()
            Case 11 : esercizio11()
            Case 12 : esercizio12()
        End Select
    End Sub
End Module
