''' <summary>
''' Runs a series of two-set exercises. In each one the user drags number or word cards into sets A
''' and B, then clicks the members of an intersection, union or difference, or picks or writes a
''' yes/no or naming answer. prep_int fills the step counts in eserc and the shared counters, then
''' hands over to ExercisePrep.prep_intervento. ritorno later dispatches on esercx to one
''' esercizioNN routine, which branches on ActivityStep and then on sotto_es. Sub-step 1 builds the
''' screen only when ExerciseEngine.memorizza returns "inizio"; later sub-steps just call the answer
''' routine again. Expected answers are 1-based indices into the label texts, so an index array and
''' its text list must change together.
''' </summary>
Module SetExercises
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' Both ExerciseEngine.memorizza calls run, in this order, on every entry
                        ' to sub-step 1. The first passes True as its twelfth positional argument
                        ' and the second as its fourteenth, with every other argument omitted.
                        ' Only the first result, esito, decides below whether the exercise screen
                        ' is built.
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        ' esito is an Object compared with a String, which relies on late binding
                        ' (Option Strict Off). Only the value "inizio" builds the exercise. Any
                        ' other value leaves the screen untouched, and this sub-step does nothing
                        ' more.
                        If esito = "inizio" Then
                            '    --------------------------------------
                            '    --- ESERCIZIO 
                            '    --------------------------------------
                            '    --- CONSEGNA
                            prep_cons.p_cons8("Metti nell'insieme A i numeri minori di 12 e nell'insieme B i numeri maggiori di 7. Attenzione: un numero può appartenere a tutti e due gli insiemi; dove lo metterai? Per spostare un elemento leggere le spiegazioni a fianco.", 100, 12, 12, 9, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 100, 100, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            ' Both strip lines are hidden right after p_2elliss has drawn the red
                            ' and blue set ellipses. Every card-sorting step in this module hides
                            ' the same pair of lines in this same order.
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {100},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent},
                                                {94})
                            ' nomi degli insiemi_ cartonini
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            ' Sixteen cards labelled "1" to "16" are laid out, so each card's
                            ' 1-based index equals the number printed on it. That is why the set
                            ' arrays below can be written as the numbers themselves. The grid
                            ' arguments 2 and 8 multiply to 16, the label count, and every layout
                            ' call in this module keeps that match.
                            prep_la.ApplyCompactLabelLayout({30}, {44}, {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"}, ExerciseEngine.calc_posx(1, 70, 2, 8), ExerciseEngine.calc_posy(400, 60, 2, 8), New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})

                            ' Expected contents: A holds the numbers below 12, {1..11}, and B
                            ' those above 7, {8..16}. Cards 8, 9, 10 and 11 appear in both arrays,
                            ' which is how a card belonging to both sets is expressed. Every later
                            ' step of this routine derives its answer from these two arrays.
                            attiva.att_spost_cart_ins1_ins2_ok({1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11}, {8, 9, 10, 11, 12, 13, 14, 15, 16}, True)
                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        ' After correction the same call is repeated with identical arrays, so any
                        ' change to the expected sets has to be made in both places.
                        attiva.att_spost_cart_ins1_ins2_ok({1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11}, {8, 9, 10, 11, 12, 13, 14, 15, 16}, True)

                End Select

            ' Steps 2 to 8 reuse the 16 cards placed in step 1 and ask for clicks instead of
            ' moves. None of them recreates the labels, so they depend on step 1 having run first.
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica con un clic gli elementi che appartengono all'insieme A.", 90, 12, 12, 9, True, "", 3)
                            ' The elements of A are the same {1..11} passed as set A in step 1.
                            ' This step does not clear the card backgrounds; steps 3 to 8 do.
                            att_risp.att_risposte_l1({1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11}, True)

                        End If

                        '      ######################################################## FINE ESERCIZIO 

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        ' After correction two scalar zeros are passed instead of an index array
                        ' and a flag; every later click step in this routine does the same.
                        att_risp.att_risposte_l1(0, 0)

                End Select

            Case 3
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica con un clic gli elementi che appartengono all'insieme B.", 90, 12, 12, 9, True, "", 3)
                            ' Every card background is reset before the new question. The bound 16
                            ' must equal the number of labels created in step 1. SharedIndex is
                            ' not declared in this routine, so the loop writes a shared variable
                            ' and leaves it at 17.
                            For SharedIndex = 1 To 16
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            ' B is {8..16}, the same array passed as set B in step 1.
                            att_risp.att_risposte_l1({8, 9, 10, 11, 12, 13, 14, 15, 16}, True)

                        End If

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        att_risp.att_risposte_l1(0, 0)

                End Select

            Case 4
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica gli elementi che appartengono all'INTERSEZIONE di A e di B (vuol dire che appartengono sia all'insieme A che all'insieme B).", 90, 12, 12, 9, True, "", 3)
                            For SharedIndex = 1 To 16
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            ' Intersection of A = {1..11} and B = {8..16}: only 8 to 11 lie in
                            ' both, four cards in all.
                            att_risp.att_risposte_l1({8, 9, 10, 11}, True)

                        End If

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        att_risp.att_risposte_l1(0, 0)

                End Select

            Case 5
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica gli elementi che appartengono all'UNIONE di A e di B (vuol dire che appartengono all'insieme A oppure all'insieme B.", 90, 12, 12, 9, True, "", 3)
                            For SharedIndex = 1 To 16
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            ' Union: all 16 cards, since each number below 12 is in A and each
                            ' number from 12 to 16 is in B.
                            att_risp.att_risposte_l1({1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16}, True)

                        End If

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        att_risp.att_risposte_l1(0, 0)

                End Select

            Case 6
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica gli elementi che appartengono all'insieme A ma non all'insieme B.", 90, 12, 12, 9, True, "", 3)
                            For SharedIndex = 1 To 16
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            ' A minus B: {1..11} without {8..11} leaves {1..7}.
                            att_risp.att_risposte_l1({1, 2, 3, 4, 5, 6, 7}, True)

                        End If

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        att_risp.att_risposte_l1(0, 0)

                End Select

            Case 7
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica gli elementi che appartengono all'insieme B ma non all'insieme A.", 90, 12, 12, 9, True, "", 3)
                            For SharedIndex = 1 To 16
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            ' B minus A: {8..16} without {8..11} leaves {12..16}.
                            att_risp.att_risposte_l1({12, 13, 14, 15, 16}, True)

                        End If

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        att_risp.att_risposte_l1(0, 0)

                End Select

            Case 8
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica gli elementi che appartengono all'insieme A o all'insieme B ma non a tutti e due.", 90, 12, 12, 9, True, "", 3)
                            For SharedIndex = 1 To 16
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            ' Symmetric difference: the union 1..16 minus the intersection 8..11.
                            ' That is the difference sets of steps 6 and 7 combined, twelve cards.
                            att_risp.att_risposte_l1({1, 2, 3, 4, 5, 6, 7, 12, 13, 14, 15, 16}, True)

                        End If

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        att_risp.att_risposte_l1(0, 0)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Multiples of 2 and of 3 among 1 to 24, in three steps: sorting, then clicking the
    ''' intersection, then clicking the union.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    --------------------------------------
                            '    --- ESERCIZIO 
                            '    --------------------------------------
                            '    --- CONSEGNA
                            prep_cons.p_cons8("Metti nell'insieme A i numeri multipli di 2 e nell'insieme B i numeri multipli di 3 (i multipli di 2 sono quei numeri che appartengono alla casellina del 2 e i multipli di 3 quelli che appartengono alla casellina del 3).", 100, 12, 12, 1, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 100, 100, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {100},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent}, {94})
                            ' nomi degli insiemi_ cartonini
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            ' This layout has 24 cards, with grid arguments 3 and 8 (3 × 8 = 24).
                            ' Any background-reset loop in this routine must therefore run to 24,
                            ' not 16.
                            prep_la.ApplyCompactLabelLayout({30}, {44}, {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"}, ExerciseEngine.calc_posx(1, 70, 3, 8), ExerciseEngine.calc_posy(400, 60, 3, 8), New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})
                            ' A lists the twelve even numbers 2..24 and B the eight multiples of 3
                            ' from 3 to 24. The cards 6, 12, 18 and 24 appear in both arrays.
                            attiva.att_spost_cart_ins1_ins2_ok({2, 4, 6, 8, 10, 12, 14, 16, 18, 20, 22, 24}, {3, 6, 9, 12, 15, 18, 21, 24}, True)
                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio
                        attiva.att_spost_cart_ins1_ins2_ok({2, 4, 6, 8, 10, 12, 14, 16, 18, 20, 22, 24}, {3, 6, 9, 12, 15, 18, 21, 24}, True)

                End Select

            Case 2
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA

                            prep_cons.p_cons8("Indica gli elementi che appartengono all'INTERSEZIONE di A e di B (vuol dire che appartengono sia all'insieme A che all'insieme B).", 90, 12, 12, 1, True, "", 3)
                            ' Intersection of the step 1 arrays: the multiples of 6, {6, 12, 18,
                            ' 24}. No background reset comes before this call, while step 3 does
                            ' reset.
                            att_risp.att_risposte_l1({6, 12, 18, 24}, True)
                        End If

                        '      ######################################################## FINE ESERCIZIO 

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        ' The post-correction call here passes {4} with False, rather than the
                        ' pair of zeros used in step 3.
                        att_risp.att_risposte_l1({4}, False)

                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Indica con un clic gli elementi che appartengono all'UNIONE di A e di B (vuol dire che appartengono all'insieme A oppure all'insieme B.", 90, 12, 12, 1, True, "", 3)
                            ' The reset runs to 24 because step 1 of this routine created 24
                            ' labels.
                            For SharedIndex = 1 To 24
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            ' Union: 12 even numbers plus 8 multiples of 3, minus the 4 counted
                            ' twice, gives 16 entries, which is the length of this array.
                            att_risp.att_risposte_l1({2, 3, 4, 6, 8, 9, 10, 12, 14, 15, 16, 18, 20, 21, 22, 24}, True)

                        End If

                        '      ######################################################## FINE ESERCIZIO 

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio va in risposta aperta

                        att_risp.att_risposte_l1(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Single-step sorting on the cards 1 to 24: numbers below 6 go to A and numbers above 6 go to
    ''' B.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    --------------------------------------
                            '    --- ESERCIZIO 
                            '    --------------------------------------
                            '    --- CONSEGNA
                            prep_cons.p_cons8("Metti nell'insieme A i numeri minori di 6 e nell'insieme B i numeri maggiori di 6.", 100, 12, 12, 1, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 120, 120, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {100},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent}, {94})
                            ' nomi degli insiemi_ cartonini
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            prep_la.ApplyCompactLabelLayout({30}, {44}, {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"}, ExerciseEngine.calc_posx(1, 70, 3, 8), ExerciseEngine.calc_posy(400, 60, 3, 8), New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})
                            ' A = {1..5} and B = {7..24}, so no index is in both arrays and the
                            ' expected sets are disjoint. Card 6 appears in neither array.
                            attiva.att_spost_cart_ins1_ins2_ok({1, 2, 3, 4, 5}, {7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}, True)
                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio
                        attiva.att_spost_cart_ins1_ins2_ok({1, 2, 3, 4, 5}, {7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}, True)
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Animal names sorted by where they live, then a click step on the animals listed in both
    ''' sets.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    --------------------------------------
                            '    --- ESERCIZIO 
                            '    --------------------------------------
                            '    --- CONSEGNA
                            prep_cons.p_cons8("Metti nell'insieme A gli animali che vivono nell'acqua e nell'insieme B gli animali che vivono sulla terra.", 100, 12, 12, 2, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 120, 120, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {100},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent}, {94})
                            ' nomi degli insiemi_ cartonini
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            ' Eight word cards, indexed in the order written: delfino 1, mucca 2,
                            ' squalo 3, coniglio 4, rana 5, lupo 6, balena 7, rospo 8. The grid
                            ' arguments 2 and 4 match the eight labels. The font size 24 is scaled
                            ' by HeightScale like every other font here.
                            prep_la.ApplyCompactLabelLayout({40}, {130}, {"delfino", "mucca", "squalo", "coniglio", "rana", "lupo", "balena", "rospo"}, ExerciseEngine.calc_posx(1, 140, 2, 4), ExerciseEngine.calc_posy(400, 60, 2, 4), New Font() {New Font("arial", 24 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})
                            ' A = delfino, squalo, rana, balena, rospo (1, 3, 5, 7, 8). B = mucca,
                            ' coniglio, rana, lupo, rospo (2, 4, 5, 6, 8). rana and rospo are the
                            ' two cards in both arrays.
                            attiva.att_spost_cart_ins1_ins2_ok({1, 3, 5, 7, 8}, {2, 4, 5, 6, 8}, True)
                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio
                        attiva.att_spost_cart_ins1_ins2_ok({1, 3, 5, 7, 8}, {2, 4, 5, 6, 8}, True)
                End Select

            Case 2
                Select Case sotto_es
                    Case 1

                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################################## CONSEGNA

                            prep_cons.p_cons8("Indica gli elementi che appartengono all'INTERSEZIONE di A e di B (vuol dire che appartengono sia all'insieme A che all'insieme B).", 90, 12, 12, 2, True, "", 3)
                            ' Intersection of the step 1 arrays: indices 5 and 8, that is rana and
                            ' rospo.
                            att_risp.att_risposte_l1({5, 8}, True)
                        End If

                        '      ######################################################## FINE ESERCIZIO 

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio
                        ' Unlike the numeric click steps, the post-correction call repeats the
                        ' expected indices with True instead of passing zeros.
                        att_risp.att_risposte_l1({5, 8}, True)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Odd and even numbers 1 to 16 sorted into A and B, followed by a written yes/no answer about
    ''' shared elements.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    --------------------------------------
                            '    --- ESERCIZIO 
                            '    --------------------------------------
                            '    --- CONSEGNA
                            prep_cons.p_cons8("Metti nell'insieme A i numeri dispari e nell'insieme B i numeri pari e poi premi 'Invio'.", 100, 12, 12, 2, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 120, 120, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {120},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent}, {94})
                            ' nomi degli insiemi_ cartonini
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            prep_la.ApplyCompactLabelLayout({30}, {44}, {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"}, ExerciseEngine.calc_posx(1, 70, 2, 8), ExerciseEngine.calc_posy(400, 60, 2, 8), New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})
                            ' A gets the eight odd cards and B the eight even ones. No index
                            ' appears in both arrays, which is why step 2 expects "No".
                            attiva.att_spost_cart_ins1_ins2_ok({1, 3, 5, 7, 9, 11, 13, 15}, {2, 4, 6, 8, 10, 12, 14, 16}, True)

                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio
                        attiva.att_spost_cart_ins1_ins2_ok({1, 3, 5, 7, 9, 11, 13, 15}, {2, 4, 6, 8, 10, 12, 14, 16}, True)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1

                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA

                            prep_cons.p_cons8("Rispondi alla domanda con un sì o con un no.", 90, 12, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            ' The question the written answer replies to is placed as a single
                            ' text element, passed with Color.Yellow.
                            prep_tx.p_t_7({60}, {550}, {5}, {400}, {"L'insieme A e l'insieme B hanno degli elementi che appartengono a tutti e due gli insiemi?    "}, 12, {Color.Yellow})
                            ' The expected answer is "No", because odd and even numbers share no
                            ' element. ResultTable is passed together with the answer array and
                            ' its index array {1}.
                            attiva_scrivi.att_scrivi_tab_ucase_t_3({"No"}, {1}, ResultTable, True)

                        End If
                    Case Is > 1
                        ' After correction four scalar zeros replace the answer, index, table and
                        ' flag arguments.
                        attiva_scrivi.att_scrivi_tab_ucase_t_3(0, 0, 0, 0)

                End Select
        End Select
    End Sub

    ' #### ESERCIZIO 6
    Private Sub esercizio06()
        ' Twelve words sorted by the letters they contain, then four multiple-choice questions.
        ' All four use the same two answer cells, which are created once in step 2.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1 ' inserimento dei cartonini -------------------------------------------------

                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ---------------------------------------
                            '    ---     ESERCIZIO 
                            '    ---------------------------------------
                            '    ---     CONSEGNA
                            prep_cons.p_cons8("Metti nell'insieme A le parole contengono la lettera 'A' e nell'insieme B le parole che contengono la lettera 'O'.", 100, 14, 12, 2, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 100, 100, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {100},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent},
                                                {94})
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            ' Labels in index order: cane 1, sole 2, uva 3, penna 4, oca 5, gatto
                            ' 6, pepe 7, pino 8, sale 9, gomma 10, ponte 11, piede 12. The grid
                            ' arguments 2 and 6 match the twelve words.
                            prep_la.ApplyCompactLabelLayout({35}, {90}, {"cane", "sole", "uva", "penna", "oca", "gatto", "pepe", "pino", "sale", "gomma", "ponte", "piede"}, ExerciseEngine.calc_posx(1, 95, 2, 6), ExerciseEngine.calc_posy(400, 60, 2, 6), New Font() {New Font("arial", 14 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})
                            ' A = words with 'a': cane, uva, penna, oca, gatto, sale, gomma. B =
                            ' words with 'o': sole, oca, gatto, pino, gomma, ponte. oca, gatto and
                            ' gomma (5, 6, 10) are in both arrays; pepe and piede (7, 12) are in
                            ' neither.
                            attiva.att_spost_cart_ins1_ins2_ok({1, 3, 4, 5, 6, 9, 10}, {2, 5, 6, 8, 10, 11}, True)
                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio
                        attiva.att_spost_cart_ins1_ins2_ok({1, 3, 4, 5, 6, 9, 10}, {2, 5, 6, 8, 10, 11}, True)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1

                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA

                            prep_cons.p_cons8("L'insieme A e l'insieme B hanno degli elementi che appartengono a tutti e due gli insiemi? Scegli la giusta risposta.", 90, 14, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            ' A one-element font array, scaled by HeightScale like the card fonts,
                            ' which p_c receives for both answer cells.
                            Dim f1 As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                            ' Two answer cells, "Sì" then "No", are created in that order, with
                            ' grid arguments 2 and 1 matching the two texts. The expected {1}
                            ' below is "Sì", which fits the three words shared by A and B.
                            prep_cb.p_c({40}, {250}, {"Sì", "No"}, ExerciseEngine.calc_posx(170, 70, 2, 1), ExerciseEngine.calc_posy(400, 40, 2, 1), {Color.DarkGray}, f1)
                            Cells(1).bringtofront()
                            Cells(2).bringtofront()
                            ' ----------------------------------- RISPOSTE CORRETTE -------------------

                            att_risp.att_risposte_c({1}, True)

                        End If

                        '      ######################################################## FINE ESERCIZIO 

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio

                        att_risp.att_risposte_c({1}, False)

                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA
                            prep_cons.p_cons8("Se due insiemi hanno uno o più elementi in comune  allora sono CONGIUNTI." & vbCr & "Come sono gli insiemi A e B? Scegli la giusta risposta.", 90, 14, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            ' No cells are created in this step. The two built by prep_cb.p_c in
                            ' step 2 are recoloured and relabelled, so this step depends on step 2
                            ' having run first. Index 1 now reads "Congiunti", the expected
                            ' answer, because A and B share oca, gatto and gomma.
                            Cells(1).BackColor = Color.LightGray
                            Cells(2).BackColor = Color.LightGray
                            Cells(1).text = "Congiunti"
                            Cells(2).text = "Disgiunti"
                            Cells(1).bringtofront()
                            Cells(2).bringtofront()

                            ' ----------------------------------- RISPOSTE CORRETTE -------------------
                            att_risp.att_risposte_c({1}, True)

                        End If

                    Case Is > 1
                        att_risp.att_risposte_c({1}, False)

                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then

                            prep_cons.p_cons8("Come si chiama l'insieme formato da tutti gli elementi di A e di B?", 90, 14, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            ' The same two cells from step 2 are reused again: index 1 becomes the
                            ' union text and index 2 the intersection text. The expected answer
                            ' here is 1, the union.
                            Cells(1).BackColor = Color.LightGray
                            Cells(2).BackColor = Color.LightGray
                            Cells(1).text = "UNIONE di A e di B."
                            Cells(2).text = "INTERSEZIONE di A e di B."
                            Cells(1).bringtofront()
                            Cells(2).bringtofront()

                            ' ----------------------------------- RISPOSTE CORRETTE -------------------
                            att_risp.att_risposte_c({1}, True)

                        End If


                    Case Is > 1
                        att_risp.att_risposte_c({1}, False)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then

                            prep_cons.p_cons8("Come si chiama l'insieme formato dai soli elementi che appartengono contemporaneamente all'insieme A e all'insieme B? Scegli la giusta risposta.", 90, 14, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            ' The texts are set in the same order as in step 4, so the expected
                            ' answer changes to index 2, the intersection.
                            Cells(1).BackColor = Color.LightGray
                            Cells(2).BackColor = Color.LightGray
                            Cells(1).text = "UNIONE di A e di B."
                            Cells(2).text = "INTERSEZIONE di A e di B."
                            Cells(1).bringtofront()
                            Cells(2).bringtofront()

                            ' ----------------------------------- RISPOSTE CORRETTE -------------------
                            att_risp.att_risposte_c({2}, True)

                        End If


                    Case Is > 1
                        att_risp.att_risposte_c({2}, False)
                End Select
        End Select
    End Sub

    ' #### ESERCIZIO 7
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1 ' ----------------------------------------   inserimento dei cartonini     --------
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    --------------------------------------
                            '    ---     ESERCIZIO 
                            '    --------------------------------------
                            '    ---     CONSEGNA
                            prep_cons.p_cons8("Forma i seguenti insiemi:" & vbCr & "A: nomi maschili" & vbCr & "B: nomi plurali", 100, 14, 12, 2, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 120, 120, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {120},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent}, {94})
                            ' nomi degli insiemi_ cartonini
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            ' Singular and plural pairs: quaderno 1, quaderni 2, penna 3, penne 4,
                            ' gomma 5, gomme 6, astuccio 7, astucci 8, colore 9, colori 10, libro
                            ' 11, libri 12. Each odd index is a singular and the next even index
                            ' is its plural.
                            prep_la.ApplyCompactLabelLayout({30}, {90}, {"quaderno", "quaderni", "penna", "penne", "gomma", "gomme", "astuccio", "astucci", "colore", "colori", "libro", "libri"}, ExerciseEngine.calc_posx(1, 95, 2, 6), ExerciseEngine.calc_posy(400, 60, 2, 6), New Font() {New Font("arial", 12 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})
                            ' A = masculine nouns, which is every index except the feminine penna,
                            ' penne, gomma and gomme (3 to 6). B = the even, plural indices.
                            ' quaderni, astucci, colori and libri (2, 8, 10, 12) are in both
                            ' arrays; penna and gomma (3, 5) are in neither.
                            attiva.att_spost_cart_ins1_ins2_ok({1, 2, 7, 8, 9, 10, 11, 12}, {2, 4, 6, 8, 10, 12}, True)

                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio
                        attiva.att_spost_cart_ins1_ins2_ok({1, 2, 7, 8, 9, 10, 11, 12}, {2, 4, 6, 8, 10, 12}, True)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1

                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA

                            prep_cons.p_cons8("L'insieme A e l'insieme B sono insiemi congiunti o disgiunti? Scegli la giusta risposta.", 90, 14, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            Dim f1 As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                            ' Here the two cells are created directly with the texts "Congiunti"
                            ' and "Disgiunti". The expected {1} fits because four masculine plural
                            ' nouns lie in both sets.
                            prep_cb.p_c({40}, {250}, {"Congiunti", "Disgiunti"}, ExerciseEngine.calc_posx(170, 70, 2, 1), ExerciseEngine.calc_posy(400, 40, 2, 1), {Color.DarkGray}, f1)
                            Cells(1).bringtofront()
                            Cells(2).bringtofront()

                            ' ----------------------------------- RISPOSTE CORRETTE -------------------
                            att_risp.att_risposte_c({1}, True)

                        End If


                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio

                        att_risp.att_risposte_c({1}, False)
                End Select
        End Select
    End Sub

    ' #### ESERCIZIO 8
    Private Sub esercizio08()
        Select Case ActivityStep
            Case 1 ' ---------------------------------- inserimento cartonini ------------------------
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    --------------------------------------
                            '    ---     ESERCIZIO 
                            '    --------------------------------------
                            '    ---     CONSEGNA
                            prep_cons.p_cons8("Forma i seguenti insiemi:" & vbCr & "A: animali che vivono nell'acqua" & vbCr & "B: animali feroci", 100, 14, 12, 2, True, prep_testo.spieg_spost_im_ins1_ok, 1)
                            ' SPOSTAMENTO DI 2 OGGETTI -----------------------------
                            prep_ins.p_2elliss(10, 190, 120, 120, 260, 260, 360, 360, Color.Red, Color.DeepSkyBlue, 4)
                            StripLines(1).visible = False
                            StripLines(2).visible = False

                            ' SPOSTAMENTO DI IMMAGINI ----------------------------------
                            prep_imm.p_p1_t_2({280}, {550}, {10}, {120},
                                                {PictureBoxSizeMode.StretchImage}, {1}, {Color.Transparent}, {94})
                            ' nomi degli insiemi_ cartonini
                            prep_ins.p_nome_ins(30, 140, 500, 140, Color.Cyan)
                            ' Labels in index order: delfino 1, tigre 2, leone 3, trota 4, squalo
                            ' 5, gatto 6, salmone 7, anguilla 8, pecora 9, puma 10, leopardo 11,
                            ' agnello 12.
                            prep_la.ApplyCompactLabelLayout({35}, {90}, {"delfino", "tigre", "leone", "trota", "squalo", "gatto", "salmone", "anguilla", "pecora", "puma", "leopardo", "agnello"}, ExerciseEngine.calc_posx(1, 95, 2, 6), ExerciseEngine.calc_posy(400, 60, 2, 6), New Font() {New Font("arial", 12 * HeightScale, FontStyle.Bold)}, {2}, {0}, {Color.Black}, {Color.Transparent})
                            ' A = water animals: delfino, trota, squalo, salmone, anguilla. B =
                            ' tigre, leone, squalo, puma, leopardo. Only squalo (5) is in both
                            ' arrays; gatto, pecora and agnello (6, 9, 12) are in neither.
                            attiva.att_spost_cart_ins1_ins2_ok({1, 4, 5, 7, 8}, {2, 3, 5, 10, 11}, True)

                        End If

                        '      ######################################################## FINE ESERCIZIO #########################################################

                    Case Is > 1 ' risposta: dopo la correzione dell'esercizio
                        attiva.att_spost_cart_ins1_ins2_ok({1, 4, 5, 7, 8}, {2, 3, 5, 10, 11}, True)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1

                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA

                            prep_cons.p_cons8("L'insieme A e l'insieme B hanno degli elementi che appartengono a tutti e due gli insiemi? Scegli la giusta risposta.", 90, 14, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            Dim f1 As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                            ' Answer cells "Sì" and "No". {1} is expected because squalo is a
                            ' shared element.
                            prep_cb.p_c({40}, {250}, {"Sì", "No"}, ExerciseEngine.calc_posx(170, 70, 2, 1), ExerciseEngine.calc_posy(400, 40, 2, 1), {Color.DarkGray}, f1)
                            Cells(1).bringtofront()
                            Cells(2).bringtofront()
                            ' ----------------------------------- RISPOSTE CORRETTE -------------------

                            att_risp.att_risposte_c({1}, True)

                        End If

                        '      ######################################################## FINE ESERCIZIO 

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio

                        att_risp.att_risposte_c({1}, False)
                End Select

            Case 3
                Select Case sotto_es
                    Case 1
                        Dim esito As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim esitoBis As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        If esito = "inizio" Then
                            '    ############################################### ESERCIZIO 
                            '    ############################################################## CONSEGNA

                            prep_cons.p_cons8("L'insieme A e l'insieme B sono insiemi congiunti o disgiunti? Scegli la giusta risposta.", 90, 14, 12, 2, True, prep_testo.spieg_scrivi_tab_t_3, 3)
                            ' As in esercizio06, the two cells from step 2 are reused and
                            ' relabelled, so this step depends on step 2. Here they are coloured
                            ' DarkGray and not brought to the front. Index 1, "Congiunti", is
                            ' expected since the sets share squalo.
                            Cells(1).BackColor = Color.DarkGray
                            Cells(2).BackColor = Color.DarkGray
                            Cells(1).text = "Congiunti"
                            Cells(2).text = "Disgiunti"

                            '  ----------------------------- RISPOSTE -------------------------
                            att_risp.att_risposte_c({1}, True)
                        End If

                    Case Is > 1  ' risposta: dopo la correzione dell'esercizio

                        att_risp.att_risposte_c({1}, False)
                End Select

        End Select
    End Sub

    ' #### ESERCIZIO 9
    Private Sub esercizio09()
    End Sub

    ' #### ESERCIZIO 10
    Private Sub esercizio10()
    End Sub


    ' #### ESERCIZIO 11
    Private Sub esercizio11()
    End Sub


    ' #### ESERCIZIO 12
    Private Sub esercizio12()
    End Sub

    ''' <summary>
    ''' The choice depends on the main form's back button. When it is hidden, ExercisePrep.p_schermo
    ''' is called. When it is visible, n_intervento is reset to 0, ExerciseEngine.scarica_tutto
    ''' runs, and ritorno re-dispatches the current esercx. ActivityStep and sotto_es are not
    ''' touched here, so the same step and sub-step are entered again.
    ''' </summary>
    Public Sub inizio()
        Select Case My.Forms.MainForm.BackButton.Visible
            Case False
                ExercisePrep.p_schermo()
            Case True
                n_intervento = 0
                ExerciseEngine.scarica_tutto()
                ritorno()
        End Select
    End Sub

    '_________________________PREPARAZIONE DELL'INTERVENTO____________________________________
    Public Sub prep_int()

        ' Each eserc(n) equals the number of ActivityStep cases in esercizioNN. The values are 8
        ' for esercizio01, 3 for 02, then 1, 2, 2, 5, 2 and 3 for 03 to 08, and 0 for the four
        ' empty routines 09 to 12. A step case added without updating its entry breaks this match.
        eserc(1) = 8  ' numero del sottoesercizio
        eserc(2) = 3  ' nro del sotto-sott-esercizio
        eserc(3) = 1
        eserc(4) = 2
        eserc(5) = 2
        eserc(6) = 5
        eserc(7) = 2
        eserc(8) = 3
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' ult_eserc is 8, the number of the last routine with a body. ritorno shows ult_eserc -
        ' esercx, so with esercx = 1 the counter label first reads 7.
        ult_eserc = 8
        esercx = 1
        ' The counters start at 1 (AttemptCount at 0), so the first dispatch reaches esercizio01,
        ' step 1, sub-step 1: the branch that builds the screen.
        ActivityStep = 1
        sotto_es = 1    ' numero dell'eserczio  //// di quel tipo
        sotto_sotto_es = 1
        AttemptCount = 0   ' indice array lb e l2

        ' All counters and eserc entries are assigned before this call, so prep_intervento runs
        ' with them already in place.
        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' A public entry point callable from outside the module; it only forwards to the private
    ''' ritorno, which re-runs the routine selected by the current counters.
    ''' </summary>
    Public Sub ritorno_int()

        ritorno()
    End Sub

    ''' <summary>
    ''' Refreshes the counter label and then runs the routine chosen by esercx. That routine picks
    ''' its branch from ActivityStep and sotto_es, so those must already hold the wanted values. The
    ''' Integer ult_eserc - esercx is assigned to text by implicit conversion; for example, 8 - 3
    ''' shows "5".
    ''' </summary>
    Private Sub ritorno()
        ' visualizzazione n
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx

        ' comunque in base all'estrazione del tipo di esercizio si inizia l'esercizio
        Select Case esercx
            ' Each value of esercx from 1 to 12 maps to its own routine. Any other value matches
            ' no Case, so nothing runs after the counter label is updated.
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
                ' Routines 9 to 12 have empty bodies, so these values only change the counter
                ' label. prep_int sets their step counts to 0 and ult_eserc to 8.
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
