''' <summary>
''' Runs a series of card-based probability exercises, driven by shared counters. esercx picks the
''' exercise, ActivityStep picks the step inside it, and sotto_es picks the pass inside a step.
''' prep_int sets those counters and the step totals in eserc. inizio either prepares the screen or,
''' when the back button shows, clears state and re-enters through ritorno, which calls the routine
''' for esercx. On its first pass each step builds its display only when ExerciseEngine.memorizza
''' answers "inizio"; later passes call the same activator again. The steps deal and shuffle cards
''' in a fixed order, ask a multiple-choice question and turn the cards over.
''' </summary>
Module ProbabilityExercises
    ''' <summary>
    ''' Twelve steps in four rounds of three over the same ten cards. Steps with ActivityStep mod 3
    ''' = 1 (1, 4, 7, 10) deal and shuffle, mod 3 = 2 (2, 5, 8, 11) ask, and mod 3 = 0 (3, 6, 9, 12)
    ''' reveal. Each round changes only the shuffle order and the question, so a fifth round would
    ''' need new branches in all three Cases and a larger eserc(1).
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1, 4, 7, 10
                ' sotto_es separates the first pass through a step from later passes. Value 1
                ' builds the step, values above 1 re-invoke the activator with placeholders, and
                ' zero or a negative value matches no Case and does nothing.
                Select Case sotto_es
                    Case 1
                        ' Every argument is left out except the twelfth, which is True. risp is
                        ' Object, so the comparison with "inizio" is late-bound and needs Option
                        ' Strict off. Any other return value leaves this pass without changes to
                        ' the screen.
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ' scarica_es is called only at the start of deal steps, before p_cons8
                            ' and p_carte. The question and reveal steps that follow never call
                            ' it, so they build on what the deal step left in place.
                            ExerciseEngine.scarica_es()
                            Dim tit As Object
                            ' The two Ifs cover ActivityStep 1 and every later deal value (4, 7,
                            ' 10), so tit always has a value before p_cons8. Only the first round
                            ' asks the pupil to look at the cards before shuffling.
                            If ActivityStep = 1 Then tit = "Osserva quanti sono gli assi di picche e gli assi di cuori, poi mescola e distribuisci le carte coperte premendo il tasto 'Invio'."
                            If ActivityStep > 1 Then tit = "Mescola di nuovo e distribuisci le carte coperte premendo il tasto 'Invio'."
                            Dim message As Object = ""
                            ' The prompt goes out with the layout values 90, 14, 12, 6, True and
                            ' an empty message. The question steps pass an extra trailing 3 to the
                            ' same method, and the deal and reveal steps don't.
                            prep_cons.p_cons8(tit, 90, 14, 12, 6, True, message)
                            Dim tipo_numeri As Object = 5
                            Dim dimensione_numero As Object = 250
                            Dim scala As Object = 1.2
                            ' ris_str times ris_h matches the number of entries in num (5 × 2 = 10
                            ' here, and 4 × 2 = 8 in esercizio04). Keep that product equal to the
                            ' card count when cards are added or removed.
                            Dim ris_str As Object = 5
                            Dim ris_h As Object = 2
                            Dim px_ris As Object = 110
                            Dim py_ris As Object = 150
                            ' One entry per card: nine repeats of one value and one of another.
                            ' The question step's answer lists depend on this split, so changing
                            ' the values or their counts changes which choices are correct.
                            Dim num As Object = {82, 82, 82, 82, 82, 82, 82, 82, 82, 85}
                            ' p_carte receives the layout values and the card list together. The
                            ' shuffle and turn-over lists below refer to cards by position 1 to 10
                            ' in this list.
                            prep_blocch_abaco.p_carte(tipo_numeri, dimensione_numero, scala, ris_str, ris_h, px_ris, py_ris, num)
                            Dim num_mesc As Object
                            ' Each order is fixed in code, not random, and each is a single swap
                            ' with position 10. Step 1 swaps 4 and 10, step 4 swaps 1 and 10, step
                            ' 7 swaps 2 and 10, and step 10 swaps 6 and 10. The four Ifs cover
                            ' every value the enclosing Case admits, so num_mesc is never left
                            ' empty.
                            If ActivityStep = 1 Then num_mesc = {1, 2, 3, 10, 5, 6, 7, 8, 9, 4}
                            If ActivityStep = 4 Then num_mesc = {10, 2, 3, 4, 5, 6, 7, 8, 9, 1}
                            If ActivityStep = 7 Then num_mesc = {1, 10, 3, 4, 5, 6, 7, 8, 9, 2}
                            If ActivityStep = 10 Then num_mesc = {1, 2, 3, 4, 5, 10, 7, 8, 9, 6}
                            ' The identity order 1 to 10 is passed first and the shuffled order
                            ' second. Both lists need the same length as num.
                            Dim num_mesc_1 As Object = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                            Dim num_carte As Object = num_mesc
                            Dim num_carte_mesc_1 As Object = num_mesc_1
                            Dim sep As Object = True
                            ' sep is True in every deal and reveal call in the module. The
                            ' arguments are Object-typed locals, so the arrays reach
                            ' att_mesc_carte through late binding.
                            attiva_blocch_abaco_carte.att_mesc_carte(num_carte_mesc_1, num_carte, sep)
                        End If
                    Case Is > 1
                        ' Later passes reuse the activator with 0 in all three positions instead
                        ' of building the lists again.
                        attiva_blocch_abaco_carte.att_mesc_carte(0, 0, 0)
                End Select
            ' The five choice texts are the same in every round. Only the prompt and the list
            ' given to att_risposte_c change with ActivityStep.
            Case 2, 5, 8, 11
                Select Case sotto_es
                    Case 1
                        ' The same memorizza check as in the deal step decides whether the
                        ' question is built on this pass.
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            Dim n As Object
                            ' Each If sets n for exactly one of the four values this Case admits,
                            ' so the prompt is always set before p_cons8.
                            If ActivityStep = 2 Then n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta si troverà l'asso di picche? Scegli le giuste risposte."
                            If ActivityStep = 5 Then n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta si troverà un asso di cuori? Scegli le giuste risposte."
                            If ActivityStep = 8 Then n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta si troverà un asso qualsiasi? Scegli le giuste risposte."
                            If ActivityStep = 11 Then n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta si troverà il 2 di cuori? Scegli le giuste risposte."
                            Dim message As Object = ""
                            ' The trailing 3 is passed only by question steps. The deal and reveal
                            ' prompts omit it.
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {300}
                            Dim y As Object = {30}
                            ' The count 5 passed to calc_posx and calc_posy must equal the number
                            ' of strings in str_c. This step pairs the start 130 with x {300},
                            ' while most question steps elsewhere use 80 with {400}.
                            Dim px_c As Object = calc_posx(130, 180, 5, 1)
                            Dim py_c As Object = calc_posy(430, 30, 5, 1)
                            Dim str_c As Object = {"E' possibile", "E' impossibile", "E' certo", "E' poco probabile", "E' molto probabile"}
                            Dim dim_f_t As Object = 14
                            ' The arguments go in the order y, x, then px_c and py_c, which is the
                            ' reverse of the order x and y are declared above.
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            ' Only this list changes between rounds: {1, 4}, {1, 5}, {1, 3} and
                            ' {2}. Every number is within 1 to 5, the count of strings in str_c,
                            ' so reordering str_c means editing all four lists to match.
                            If ActivityStep = 2 Then att_risp.att_risposte_c({1, 4}, True)
                            If ActivityStep = 5 Then att_risp.att_risposte_c({1, 5}, True)
                            If ActivityStep = 8 Then att_risp.att_risposte_c({1, 3}, True)
                            If ActivityStep = 11 Then att_risp.att_risposte_c({2}, True)

                        End If
                    Case Is > 1
                        ' Later passes call with two zeros instead of an answer list and a flag.
                        att_risp.att_risposte_c(0, 0)
                End Select
            ' The reveal step is identical in every round: one prompt, and all ten cards passed in
            ' order 1 to 10.
            Case 3, 6, 9, 12
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            Dim tit As Object = "Ora gira tutte le carte facendo clic su ognuna di esse."
                            Dim message As Object = ""
                            prep_cons.p_cons8(tit, 90, 14, 12, 6, True, message)
                            ' The list must name every position dealt by p_carte, which is ten
                            ' here.
                            Dim num_carte As Object = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                            Dim sep As Object = True
                            attiva_blocch_abaco_carte.att_gira_carte(num_carte, sep)
                        End If
                    Case Is > 1
                        ' Later passes re-invoke the turn-over activator with zeros, the same way
                        ' the deal step re-invokes att_mesc_carte.
                        attiva_blocch_abaco_carte.att_gira_carte(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same twelve-step, three-phase plan as esercizio01, but the ten cards split seven
    ''' and three and the questions compare the two groups. The shuffles move several cards instead
    ''' of one, and the number of choices varies by step.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1, 4, 7, 10
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ExerciseEngine.scarica_es()
                            Dim tit As Object
                            If ActivityStep = 1 Then tit = "Osserva quanti sono gli assi di picche e gli assi di cuori, poi mescola e distribuisci le carte coperte premendo il tasto 'Invio'."
                            If ActivityStep > 1 Then tit = "Mescola di nuovo e distribuisci le carte coperte premendo il tasto 'Invio'."
                            Dim message As Object = ""
                            prep_cons.p_cons8(tit, 90, 14, 12, 6, True, message)
                            Dim tipo_numeri As Object = 5
                            Dim dimensione_numero As Object = 250
                            Dim scala As Object = 1.2
                            Dim ris_str As Object = 5
                            Dim ris_h As Object = 2
                            Dim px_ris As Object = 110
                            Dim py_ris As Object = 150
                            ' Seven entries of one value and three of another. The step 8 and step
                            ' 11 choices quote "7 su 10" and "3 su 10", so this list and those
                            ' strings must be kept in step.
                            Dim num As Object = {82, 82, 82, 82, 82, 82, 82, 85, 85, 85}
                            prep_blocch_abaco.p_carte(tipo_numeri, dimensione_numero, scala, ris_str, ris_h, px_ris, py_ris, num)
                            Dim num_mesc As Object
                            ' Each row is a fixed permutation of 1 to 10. For example, step 7
                            ' swaps 1↔10, 2↔9 and 3↔8 and leaves positions 4 to 7 in place. As in
                            ' esercizio01, each value the Case admits gets exactly one row.
                            If ActivityStep = 1 Then num_mesc = {1, 2, 9, 10, 5, 8, 7, 6, 3, 4}
                            If ActivityStep = 4 Then num_mesc = {1, 9, 3, 4, 10, 8, 7, 6, 2, 5}
                            If ActivityStep = 7 Then num_mesc = {10, 9, 8, 4, 5, 6, 7, 3, 2, 1}
                            If ActivityStep = 10 Then num_mesc = {1, 10, 8, 4, 5, 9, 7, 3, 6, 2}
                            Dim num_mesc_1 As Object = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                            Dim num_carte As Object = num_mesc
                            Dim num_carte_mesc_1 As Object = num_mesc_1
                            Dim sep As Object = True
                            attiva_blocch_abaco_carte.att_mesc_carte(num_carte_mesc_1, num_carte, sep)
                        End If
                    Case Is > 1
                        attiva_blocch_abaco_carte.att_mesc_carte(0, 0, 0)
                End Select
            Case 2, 5, 8, 11
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            Dim n As Object
                            ' Each prompt belongs to exactly one of the four step values. Steps 5,
                            ' 8 and 11 open with "Stesse carte di prima" because the cards stay as
                            ' dealt in the matching deal step.
                            If ActivityStep = 2 Then n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta è più probabile trovare un asso di picche o un asso di cuori? Scegli la giusta risposta."
                            If ActivityStep = 5 Then n = "Stesse carte di prima. Perché girando una carta è più probabile trovare un asso di cuori? Scegli la giusta risposta."
                            If ActivityStep = 8 Then n = "Stesse carte di prima. Quanti sono gli assi di cuori rispetto al totale delle carte? Scegli la giusta risposta"
                            If ActivityStep = 11 Then n = "Stesse carte di prima. Quanti sono gli assi di picche rispetto al totale delle carte? Scegli la giusta risposta."
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object
                            ' num_c is 2 for steps 2 and 5 and 4 for steps 8 and 11. This is the
                            ' number of strings str_c gets for the same step, and calc_posx and
                            ' calc_posy lay out that many positions.
                            If ActivityStep = 2 Then num_c = 2
                            If ActivityStep = 5 Then num_c = 2
                            If ActivityStep = 8 Then num_c = 4
                            If ActivityStep = 11 Then num_c = 4
                            ' The start 80 goes with x {400}, unlike esercizio01's 130 with {300}.
                            ' The remaining arguments match.
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            ' str_c is declared String() rather than Object. Each If fills it for
                            ' exactly one admitted step, so it is never Nothing when
                            ' PrepareChoices runs.
                            Dim str_c As String()
                            If ActivityStep = 2 Then str_c = {"Asso di cuori", "Asso di picche"}
                            If ActivityStep = 5 Then str_c = {"Perché gli assi di cuori sono di più", "Perché gli assi di cuori sono di meno"}
                            ' Four choices in which the same two numbers appear in different
                            ' pairings. Step 11 mirrors this list with the other group.
                            If ActivityStep = 8 Then str_c = {"Gli assi di cuori sono 7 su 10", "Gli assi di cuori sono 3 su 10", "Gli assi di cuori sono 7 su 7", "Gli assi di cuori sono 7 su 3"}
                            If ActivityStep = 11 Then str_c = {"Gli assi di picche sono 3 su 10", "Gli assi di picche sono 7 su 10", "Gli assi di picche sono 3 su 3", "Gli assi di picche sono 3 su 7"}
                            Dim dim_f_t As Object = 14
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            ' All four steps pass {1} with True, so only the order of str_c sets
                            ' which text goes with that entry. Edit a step's choice order and this
                            ' list together.
                            If ActivityStep = 2 Then att_risp.att_risposte_c({1}, True)
                            If ActivityStep = 5 Then att_risp.att_risposte_c({1}, True)
                            If ActivityStep = 8 Then att_risp.att_risposte_c({1}, True)
                            If ActivityStep = 11 Then att_risp.att_risposte_c({1}, True)
                        End If
                    ' Later passes clear the answer call with zeros, as in esercizio01.
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            ' The reveal step is the same as in esercizio01, turning all ten positions in order.
            Case 3, 6, 9, 12
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            Dim tit As Object = "Ora gira tutte le carte facendo clic su ognuna di esse."
                            Dim message As Object = ""
                            prep_cons.p_cons8(tit, 90, 14, 12, 6, True, message)
                            Dim num_carte As Object = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                            Dim sep As Object = True
                            attiva_blocch_abaco_carte.att_gira_carte(num_carte, sep)
                        End If
                    Case Is > 1
                        attiva_blocch_abaco_carte.att_gira_carte(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Seven steps: one deal, then six questions on the same ten cards. Step 2 asks which card is
    ''' most likely. Steps 3 to 7 each ask "quante probabilità" for a different card and share the
    ''' same five choice texts, so only the answer list differs between them.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ExerciseEngine.scarica_es()
                            ' The title states the counts 6, 3 and 1, and the num list below must
                            ' keep the same counts.
                            Dim tit As Object = "Tra queste carte ci sono 6 assi di cuori 3 assi di picche e 1 asso di fiori. Mescola e distribuisci le carte coperte premendo il tasto 'Invio'."
                            Dim message As Object = ""
                            prep_cons.p_cons8(tit, 90, 14, 12, 6, True, message)
                            Dim tipo_numeri As Object = 5
                            Dim dimensione_numero As Object = 250
                            Dim scala As Object = 1.2
                            Dim ris_str As Object = 5
                            Dim ris_h As Object = 2
                            Dim px_ris As Object = 110
                            Dim py_ris As Object = 150
                            ' Six entries of one value, three of a second and one of a third, in
                            ' the order the title states the counts.
                            Dim num As Object = {82, 82, 82, 82, 82, 82, 85, 85, 85, 84}
                            prep_blocch_abaco.p_carte(tipo_numeri, dimensione_numero, scala, ris_str, ris_h, px_ris, py_ris, num)
                            ' A fixed permutation of 1 to 10, reused as-is by esercizio05's deal
                            ' step.
                            Dim num_mesc As Object = {7, 10, 3, 4, 9, 6, 1, 8, 5, 2}
                            Dim num_mesc_1 As Object = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                            Dim num_carte As Object = num_mesc
                            Dim num_carte_mesc_1 As Object = num_mesc_1
                            Dim sep As Object = True
                            attiva_blocch_abaco_carte.att_mesc_carte(num_carte_mesc_1, num_carte, sep)
                        End If
                    Case Is > 1
                        attiva_blocch_abaco_carte.att_mesc_carte(0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ' n has no As clause, so its type comes from the string literal under
                            ' Option Infer. The other question steps in this exercise use the same
                            ' form.
                            Dim n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta, quale è più probabile trovare?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            ' Three choices, matching the three strings in str_c. dim_f_t is 12
                            ' here, against 14 in esercizio01 and esercizio02.
                            Dim num_c As Object = 3
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"Asso di cuori", "Asso di picche", "Asso di fiori"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            ' The answer list is held in a local att_r before the call, unlike the
                            ' inline arrays in esercizio01 and esercizio02.
                            Dim att_r = {1}
                            att_risp.att_risposte_c(att_r, True)

                        End If
                    Case Is > 1
                        ' Later passes repeat the first-pass call with {1} and True instead of
                        ' sending (0, 0).
                        Dim att_r = {1}
                        att_risp.att_risposte_c(att_r, True)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ' Before the question, Cells 1 to 6 have visible set to False. Steps 4
                            ' to 7 set only Cells 1 to 5, so a change to this range in one step
                            ' doesn't carry to the others.
                            For SharedIndex = 1 To 6
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di cuori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            ' These five texts repeat unchanged in steps 3 to 7. The answer lists
                            ' run 1, 2, 3, 4, 5 across those steps, so each step picks a different
                            ' one of the five.
                            Dim str_c As String() = {"6 probabilità su 10", "3 probabilità su 10", "1 probabilità su 10", "10 probabilità su 10", "0 probabilità su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            ' {1} for this step. Later passes repeat the same call, as in step 2.
                            Dim att_r = {1}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        Dim att_r = {1}
                        att_risp.att_risposte_c(att_r, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ' From here to step 7 the hiding loop stops at 5, one short of step 3.
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di picche?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"6 probabilità su 10", "3 probabilità su 10", "1 probabilità su 10", "10 probabilità su 10", "0 probabilità su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            ' {2} for this step. Later passes then clear with (0, 0).
                            Dim att_r = {2}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di fiori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"6 probabilità su 10", "3 probabilità su 10", "1 probabilità su 10", "10 probabilità su 10", "0 probabilità su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {3}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso qualsiasi?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"6 probabilità su 10", "3 probabilità su 10", "1 probabilità su 10", "10 probabilità su 10", "0 probabilità su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {4}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia il due di cuori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"6 probabilità su 10", "3 probabilità su 10", "1 probabilità su 10", "10 probabilità su 10", "0 probabilità su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {5}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Seven steps on eight cards split four and four, in the same deal-then-questions order as
    ''' esercizio03. The choices use denominators of 8 apart from one with 10. Answer lists for
    ''' steps 3 to 7 are {1}, {1}, {5}, {4}, {5}, so two pairs of steps share an answer.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ExerciseEngine.scarica_es()
                            ' The title states four and four, and num below carries four entries
                            ' of each of two values.
                            Dim tit As Object = "Tra queste carte ci sono 4 assi di cuori e 4 assi di picche. Mescola e distribuisci le carte coperte premendo il tasto 'Invio'."
                            Dim message As Object = ""
                            prep_cons.p_cons8(tit, 90, 14, 12, 6, True, message)
                            Dim tipo_numeri As Object = 5
                            Dim dimensione_numero As Object = 250
                            Dim scala As Object = 1.2
                            ' ris_str 4 × ris_h 2 = 8, the number of entries in num. px_ris is 130
                            ' rather than 110 for this narrower layout.
                            Dim ris_str As Object = 4
                            Dim ris_h As Object = 2
                            Dim px_ris As Object = 130
                            Dim py_ris As Object = 150
                            ' Eight entries, so the shuffle and identity lists below must also
                            ' have eight.
                            Dim num As Object = {82, 82, 82, 82, 85, 85, 85, 85}
                            prep_blocch_abaco.p_carte(tipo_numeri, dimensione_numero, scala, ris_str, ris_h, px_ris, py_ris, num)
                            ' A fixed permutation of 1 to 8 that swaps 1↔5 and 3↔7 and leaves the
                            ' even positions in place.
                            Dim num_mesc As Object = {5, 2, 7, 4, 1, 6, 3, 8}
                            Dim num_mesc_1 As Object = {1, 2, 3, 4, 5, 6, 7, 8}
                            Dim num_carte As Object = num_mesc
                            Dim num_carte_mesc_1 As Object = num_mesc_1
                            Dim sep As Object = True
                            attiva_blocch_abaco_carte.att_mesc_carte(num_carte_mesc_1, num_carte, sep)
                        End If
                    Case Is > 1
                        attiva_blocch_abaco_carte.att_mesc_carte(0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            Dim n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta, quale è più probabile trovare?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            ' This step alone uses y {50} and calc_posy(410, 50, ...) instead of
                            ' {30} and (430, 30). Its third choice is a full sentence rather than
                            ' a short label.
                            Dim y As Object = {50}
                            Dim num_c As Object = 3
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(410, 50, num_c, 1)
                            ' Three choices, matching num_c = 3. The third names neither card.
                            Dim str_c As String() = {"Asso di cuori", "Asso di picche", "Nessuna è più probabile perché hanno la stessa probabilità"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {3}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        Dim att_r = {1}
                        att_risp.att_risposte_c(att_r, True)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ' As in esercizio03, step 3 sets Cells 1 to 6 hidden and the later
                            ' steps 1 to 5.
                            For SharedIndex = 1 To 6
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di cuori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            ' The same five texts serve steps 3 to 7. Only att_r differs, so any
                            ' reordering here must be applied to all five steps and their att_r
                            ' values.
                            Dim str_c As String() = {"4 probabilità su 8", "4 probabilità su 10", "1 probabilità su 8", "8 probabilità su 8", "0 probabilità su 8"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {1}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        Dim att_r = {1}
                        att_risp.att_risposte_c(att_r, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di picche?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            ' An identical copy of the step 3 list. Each step declares its own
                            ' array, so an edit has to be repeated in each.
                            Dim str_c As String() = {"4 probabilità su 8", "4 probabilità su 10", "1 probabilità su 8", "8 probabilità su 8", "0 probabilità su 8"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {1}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di fiori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"4 probabilità su 8", "4 probabilità su 10", "1 probabilità su 8", "8 probabilità su 8", "0 probabilità su 8"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {5}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso qualsiasi?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"4 probabilità su 8", "4 probabilità su 10", "1 probabilità su 8", "8 probabilità su 8", "0 probabilità su 8"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {4}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia il due di cuori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"4 probabilità su 8", "4 probabilità su 10", "1 probabilità su 8", "8 probabilità su 8", "0 probabilità su 8"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {5}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Seven steps on ten cards split into four groups of 4, 3, 2 and 1. The deal reuses
    ''' esercizio03's shuffle. Step 2 asks which of four cards is most likely. Steps 3 to 7 share
    ''' five "n su 10" choices with answers 1, 2, 3, 4, 5 in step order.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ExerciseEngine.scarica_es()
                            Dim tit As Object = "Tra queste carte ci sono 4 assi di cuori, 3 assi di picche, 2 assi di fiori e 1 asso di quadri. Mescola e distribuisci le carte coperte premendo il tasto 'Invio'."
                            Dim message As Object = ""
                            prep_cons.p_cons8(tit, 90, 14, 12, 6, True, message)
                            Dim tipo_numeri As Object = 5
                            Dim dimensione_numero As Object = 250
                            Dim scala As Object = 1.2
                            Dim ris_str As Object = 5
                            Dim ris_h As Object = 2
                            Dim px_ris As Object = 110
                            Dim py_ris As Object = 150
                            ' Four entries of one value, then three, two and one of three others,
                            ' matching the counts in the title.
                            Dim num As Object = {82, 82, 82, 82, 85, 85, 85, 84, 84, 83}
                            prep_blocch_abaco.p_carte(tipo_numeri, dimensione_numero, scala, ris_str, ris_h, px_ris, py_ris, num)
                            ' The same fixed permutation as esercizio03, so both exercises place
                            ' the dealt cards in the same positions.
                            Dim num_mesc As Object = {7, 10, 3, 4, 9, 6, 1, 8, 5, 2}
                            Dim num_mesc_1 As Object = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                            Dim num_carte As Object = num_mesc
                            Dim num_carte_mesc_1 As Object = num_mesc_1
                            Dim sep As Object = True
                            attiva_blocch_abaco_carte.att_mesc_carte(num_carte_mesc_1, num_carte, sep)
                        End If
                    Case Is > 1
                        attiva_blocch_abaco_carte.att_mesc_carte(0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            Dim n = "Queste sono le stesse carte di prima, rimescolate e coperte. Girando una sola carta, quale è più probabile trovare?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            ' Four choices, matching the four strings in str_c.
                            Dim num_c As Object = 4
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"Asso di cuori", "Asso di picche", "Asso di fiori", "Asso di quadri"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {1}
                            att_risp.att_risposte_c(att_r, True)

                        End If
                    Case Is > 1
                        Dim att_r = {1}
                        att_risp.att_risposte_c(att_r, True)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            ' Step 3 again sets Cells 1 to 6 hidden, and steps 4 to 7 set Cells 1
                            ' to 5.
                            For SharedIndex = 1 To 6
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di cuori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            ' Step 3 pairs x {300} with calc_posx starting at 130, while steps 4
                            ' to 7 use {400} and 80. The same choice set therefore sits in a
                            ' different place in this step.
                            Dim x As Object = {300}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(130, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            ' Five short texts with denominator 10, repeated in steps 4 to 7 with
                            ' answer lists {2}, {3}, {4}, {5}.
                            Dim str_c As String() = {"4 su 10", "3 su 10", "2 su 10", "1 su 10", "10 su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {1}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        Dim att_r = {1}
                        att_risp.att_risposte_c(att_r, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di picche?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"4 su 10", "3 su 10", "2 su 10", "1 su 10", "10 su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {2}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso di fiori?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"4 su 10", "3 su 10", "2 su 10", "1 su 10", "10 su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {3}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso quadri?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"4 su 10", "3 su 10", "2 su 10", "1 su 10", "10 su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {4}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Dim risp As Object = ExerciseEngine.memorizza(,,,,,,,,,,, True)
                        If risp = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            Dim n = "Se giro una carta quante probabilità ci sono che sia un asso qualsiasi?"
                            Dim message As Object = ""
                            prep_cons.p_cons8(n, 90, 14, 12, 6, True, message, 3)
                            Dim x As Object = {400}
                            Dim y As Object = {30}
                            Dim num_c As Object = 5
                            Dim px_c As Object = calc_posx(80, 180, num_c, 1)
                            Dim py_c As Object = calc_posy(430, 30, num_c, 1)
                            Dim str_c As String() = {"4 su 10", "3 su 10", "2 su 10", "1 su 10", "10 su 10"}
                            Dim dim_f_t As Object = 12
                            prep_cb.PrepareChoices(y, x, px_c, py_c, dim_f_t, str_c)
                            Dim att_r = {5}
                            att_risp.att_risposte_c(att_r, True)
                        End If
                    Case Is > 1
                        att_risp.att_risposte_c(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' esercizio06 through esercizio12 have empty bodies. prep_int gives them eserc values of 0,
    ''' and when ritorno reaches one of them only conta_es is updated.
    ''' </summary>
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
    ''' Entry point that branches on whether MainForm.BackButton is visible. The If and ElseIf
    ''' together cover both Boolean values.
    ''' </summary>
    Public Sub inizio()
        ' With the back button hidden, only p_schermo runs and no exercise counters are touched.
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            ' With the back button shown, n_intervento is zeroed and scarica_tutto runs before
            ' ritorno. ritorno then rebuilds from the current esercx, ActivityStep and sotto_es,
            ' none of which are reset here.
            n_intervento = 0
            ExerciseEngine.scarica_tutto()
            ritorno()
        End If
    End Sub
    ''' <summary>
    ''' Sets the step totals and the start position of the sequence. eserc(k) equals the number of
    ''' ActivityStep values that esercizio k handles: 12 for the first two, 7 for the next three,
    ''' and 0 for the empty ones.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 12
        eserc(2) = 12
        eserc(3) = 7
        eserc(4) = 7
        eserc(5) = 7
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc is the last exercise with content. ritorno shows ult_eserc − esercx, so
        ' exercise 1 displays 4 and exercise 5 displays 0.
        ult_eserc = 5
        ' The sequence starts at exercise 1, step 1, first pass. Each exercise routine's first
        ' Case expects ActivityStep 1 and sotto_es 1.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        ' No code in this module reads sotto_sotto_es, but it is reset here with the other
        ' counters.
        sotto_sotto_es = 1
        AttemptCount = 0
        ' prep_intervento is called last, after every counter and step total above has its start
        ' value.
        ExercisePrep.prep_intervento()
    End Sub
    ''' <summary>
    ''' Public wrapper that lets other modules reach the private ritorno without going through
    ''' inizio's back-button check.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    ''' <summary>
    ''' Updates the remaining-exercise display, then dispatches to the routine for the current
    ''' esercx.
    ''' </summary>
    Private Sub ritorno()
        ' The Integer difference is assigned to text through an implicit conversion. With
        ' ult_eserc 5 and esercx 2 the display shows 3.
        MainForm.conta_es.text = ult_eserc - esercx
        ' esercx values outside 1 to 12 match no Case, so only the counter above changes.
        Select Case esercx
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
End Module
