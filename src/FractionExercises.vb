''' <summary>
''' Runs a sequence of sixteen fraction exercises on improper and apparent fractions. ritorno reads
''' the shared exercise number esercx and calls the matching esercizioNN routine, which then
''' branches on the shared ActivityStep and sotto_es counters. On the first sub-step each routine
''' asks ExerciseEngine.memorizza for a state string, and builds the screen only when that string is
''' "inizio": instruction text, a drawing background, empty sector circles, yellow fraction labels
''' or numbered choice boxes, and then activation through attiva_disegno or att_risp. Later
''' sub-steps skip the building and call the same activation routine again. prep_int fills the
''' per-exercise step counts in eserc and resets every counter before handing over to
''' ExercisePrep.prep_intervento; inizio either prepares the screen or resumes the current exercise,
''' depending on the back button.
''' </summary>
Module FractionExercises

    ''' <summary>
    ''' Colours 5/4 with a single circle of four sectors, then asks whether that was possible. Step
    ''' 1 draws one four-part circle and activates colouring on it, and step 2 offers two choices.
    ''' With 4 sectors available and 5 required, 5 &gt; 4, so the expected choice is index 2, the
    ''' "Non è possibile." entry of the ok array.
    ''' </summary>
    Private Sub esercizio01()

        ' ActivityStep picks the phase of the exercise and sotto_es the sub-step inside it. Any
        ' ActivityStep other than 1 or 2 falls through the Select, and nothing is drawn or
        ' activated.
        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        ' memorizza is called twice, with twelve and then fourteen arguments. Only
                        ' the first result, sc, is tested below, and it alone decides whether the
                        ' scene is built. Any value other than "inizio" leaves the screen
                        ' untouched on this pass.
                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ' scarica_es runs before anything new is placed, and only in the step
                            ' 1 setup. Step 2 of this exercise adds its question and choices
                            ' without calling it first.
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 5/4 di questo cerchio (per colorare leggi le spiegazioni a fianco). Se non è possibile colorare 5/4 premi comunque 'Invio' e vai avanti."
                            ' prep_testo.spieg_cerchi_sett goes into p_cons8 as the extra
                            ' explanation that the prompt points to ("leggi le spiegazioni a
                            ' fianco"). The find-the-fraction exercises 8 and 16 pass an empty
                            ' string in the same slot.
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 110, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 360
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            ' The background call comes first, and MainForm.p.Refresh then forces
                            ' an immediate repaint of that control. Because the repaint sits
                            ' before the circle drawing calls, it finishes before any sector is
                            ' drawn; the order background, repaint, circles holds in every
                            ' colouring exercise here.
                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim rad As Object
                            ' One empty circle centred at (270,160) with x_centro 130 and four
                            ' parts. num_colorare is 0 here, so this call pre-fills no sector. The
                            ' same centre, x_centro and part count are repeated in the activation
                            ' call below and must be changed together with these.
                            Dim xcenc As Object = 270
                            Dim ycenc As Object = 160
                            Dim x_centro As Object = 130
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 4
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            ' preparaz att_cerchi_sett 
                            Dim xcent As Object = {270}
                            Dim ycent As Object = {160}
                            x_centro = 130
                            num_parti = 4
                            num_colorare = 2
                            Dim iniz As Object = 2
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    ' Any later sub-step re-enters att_cerchi_sett with every argument set to
                    ' zero. All the geometry this module supplies for the colouring is therefore
                    ' given only in the sotto_es = 1 call above.
                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        ' The step 2 entry uses the same memorizza check. When sc is not "inizio",
                        ' the question and the choice boxes are not created again.
                        If sc = "inizio" Then
                            ' prepr cons 2
                            Dim testo_cons2 As Object = "E' possibile colorare 5/4 avendo a disposizione un solo cerchio? Scegli la giusta risposta."
                            prep_cons.p_cons2(testo_cons2, True)

                            Dim xc As Object = {250}
                            Dim yc As Object = {60}
                            ' calc_posx and calc_posy receive 1 and 2 as their last two arguments,
                            ' and 1 × 2 equals the two strings in ok. The four-choice exercises
                            ' pass 1 and 4, and the eighteen-box ones pass 6 and 3. Changing the
                            ' number of options therefore means changing these counts too.
                            Dim lg As Object = ExerciseEngine.calc_posx(30, 250, 1, 2)
                            Dim lt As Object = ExerciseEngine.calc_posy(480, 60, 1, 2)
                            Dim ok As Object = {"E' possibile.", "Non è possibile."}
                            Dim ne As Object = 14

                            ' The first two arguments are one-element arrays passed by position.
                            ' The expected answer given to att_risposta_c right after matches the
                            ' 1-based position of a string in ok.
                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Expected choice 2: five quarter sectors are needed, but one circle
                            ' holds only four.
                            att_risp.att_risposta_c(2, True)
                        End If

                    ' Later sub-steps repeat the same expected index 2 and the same True flag. If
                    ' the answer ever changes, this call and the one in the setup branch must
                    ' change together.
                    Case Is > 1
                        att_risp.att_risposta_c(2, True)
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Same two-step layout as esercizio01, but with two four-part circles. That gives 2 × 4 = 8
    ''' sectors for 5/4, and since 5 ≤ 8, step 2 expects choice 1, "E' possibile.".
    ''' </summary>
    Private Sub esercizio02()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ' Step 1 again starts with scarica_es, then places the text, the
                            ' background, two empty circles and the activation, in that order.
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 5/4 di cerchio e poi premi 'Invio' (per colorare leggi le spiegazioni a fianco)."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 110, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 360
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim rad As Object
                            ' Left circle at x 140 and right circle at x 420, both at y 160 with
                            ' x_centro 110 and four parts. num_colorare is set back to 0 before
                            ' the second drawing call, so the second circle also starts blank.
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 160
                            Dim x_centro As Object = 110
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 4

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 160
                            x_centro = 110
                            num_colorare = 0
                            num_parti = 4
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            ' The centre arrays list the two circles in the order they were drawn,
                            ' left then right. num_colorare 5 is the numerator of 5/4, and iniz is
                            ' 0.
                            Dim xcent As Object = {140, 420}
                            Dim ycent As Object = {160, 160}
                            x_centro = 110
                            num_parti = 4
                            num_colorare = 5
                            Dim iniz As Object = 0
                            Dim lettura As Object = True

                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 2
                            Dim testo_cons2 As Object = "E' possibile colorare 5/4 avendo a disposizione due cerchi? Scegli la giusta risposta."
                            ' Same question as esercizio01, asked for two circles. The option
                            ' strings and positions are identical; only the expected index
                            ' differs.
                            prep_cons.p_cons2(testo_cons2, True)

                            Dim xc As Object = {250}
                            Dim yc As Object = {60}
                            Dim lg As Object = ExerciseEngine.calc_posx(30, 250, 1, 2)
                            Dim lt As Object = ExerciseEngine.calc_posy(480, 60, 1, 2)
                            Dim ok As Object = {"E' possibile.", "Non è possibile."}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Expected choice 1: 5 quarter sectors fit into 2 × 4 = 8.
                            att_risp.att_risposta_c(1, True)

                        End If

                    Case Is > 1
                        att_risp.att_risposta_c(1, True)
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Two four-part circles again, this time for 9/4. 2 × 4 = 8 sectors is one short of the 9
    ''' needed, so step 2 expects choice 2. The step 1 prompt tells the pupil to press Invio anyway
    ''' when the colouring cannot be done.
    ''' </summary>
    Private Sub esercizio03()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 9/4 di di cerchio (per colorare leggi le spiegazioni a fianco). Se non è possibile colorare 9/4 premi comunque 'Invio' e vai avanti."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 110, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 360
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim rad As Object
                            ' The circle layout is identical to esercizio02: x 140 and 420, y 160,
                            ' x_centro 110, four parts. Only the fraction and the activation
                            ' values differ.
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 160
                            Dim x_centro As Object = 110
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 4

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 160
                            x_centro = 110
                            num_colorare = 0
                            num_parti = 4
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420}
                            Dim ycent As Object = {160, 160}
                            x_centro = 110
                            num_parti = 4
                            ' num_colorare and iniz are both 4 rather than the numerator 9.
                            ' esercizio01 (2 and 2) and esercizio05 (6 and 6) follow the same
                            ' pattern, and these are the three exercises where the fraction
                            ' exceeds the sectors drawn.
                            num_colorare = 4
                            Dim iniz As Object = 4
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 2
                            Dim testo_cons2 As Object = "E' possibile colorare 9/4 avendo a disposizione due cerchi? Scegli la giusta risposta."
                            prep_cons.p_cons2(testo_cons2, True)

                            Dim xc As Object = {250}
                            Dim yc As Object = {60}
                            Dim lg As Object = ExerciseEngine.calc_posx(30, 250, 1, 2)
                            Dim lt As Object = ExerciseEngine.calc_posy(480, 60, 1, 2)
                            Dim ok As Object = {"E' possibile.", "Non è possibile."}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 2, because 9 > 8.
                            att_risp.att_risposta_c(2, True)
                        End If

                    Case Is > 1
                        att_risp.att_risposta_c(2, True)
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 9/4 with three four-part circles. 3 × 4 = 12 sectors cover the 9 needed, so step 2 expects
    ''' choice 1. Colouring it fills two whole circles and one sector of the third.
    ''' </summary>
    Private Sub esercizio04()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 9/4 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 110, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 360
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim rad As Object
                            ' Three circles in one row at y 160, with centres at x 90, 280 and
                            ' 470, 190 apart. x_centro is 80 here, against 110 in the two-circle
                            ' exercises. Every drawing call and the activation call receive that
                            ' same value.
                            Dim xcenc As Object = 90
                            Dim ycenc As Object = 160
                            Dim x_centro As Object = 80
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 4

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 280
                            ycenc = 160
                            x_centro = 80
                            num_colorare = 0
                            num_parti = 4
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 470
                            ycenc = 160
                            x_centro = 80
                            num_colorare = 0
                            num_parti = 4
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            ' The order 90, 280, 470 matches the three drawing calls above.
                            ' num_colorare 9 is the numerator of 9/4, and iniz is 0, as in every
                            ' exercise where the fraction fits.
                            Dim xcent As Object = {90, 280, 470}
                            Dim ycent As Object = {160, 160, 160}
                            x_centro = 80
                            num_parti = 4
                            num_colorare = 9
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 2
                            Dim testo_cons2 As Object = "E' possibile colorare 9/4 avendo a disposizione tre cerchi? Scegli la giusta risposta."
                            prep_cons.p_cons2(testo_cons2, True)

                            Dim xc As Object = {250}
                            Dim yc As Object = {60}
                            Dim lg As Object = ExerciseEngine.calc_posx(30, 250, 1, 2)
                            Dim lt As Object = ExerciseEngine.calc_posy(480, 60, 1, 2)
                            Dim ok As Object = {"E' possibile.", "Non è possibile."}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 1: 9 ≤ 12.
                            att_risp.att_risposta_c(1, True)
                        End If

                    Case Is > 1
                        att_risp.att_risposta_c(1, True)
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 12/5 with two five-part circles. 2 × 5 = 10 sectors is two short of 12, so step 2 expects
    ''' choice 2.
    ''' </summary>
    Private Sub esercizio05()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 12/5 di di cerchio (per colorare leggi le spiegazioni a fianco). Se non è possibile colorare 12/5 premi comunque 'Invio' e vai avanti."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 110, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 360
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim rad As Object
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 160
                            Dim x_centro As Object = 100
                            Dim num_colorare As Object = 0
                            ' num_parti is 5 for this circle, for the second circle and for the
                            ' activation call. All three must agree, or the drawn sectors and the
                            ' colourable ones get different counts.
                            Dim num_parti As Object = 5

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 160
                            x_centro = 100
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420}
                            Dim ycent As Object = {160, 160}
                            x_centro = 100
                            num_parti = 5
                            ' num_colorare and iniz are both 6 instead of the numerator 12. This
                            ' repeats the pattern of the other exercises where the fraction cannot
                            ' be coloured with the circles on screen.
                            num_colorare = 6
                            Dim iniz As Object = 6
                            Dim lettura As Object = True

                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)
                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2

                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 2
                            Dim testo_cons2 As Object = "E' possibile colorare 12/5 avendo a disposizione due cerchi? Scegli la giusta risposta."
                            prep_cons.p_cons2(testo_cons2, True)

                            Dim xc As Object = {250}
                            Dim yc As Object = {60}
                            Dim lg As Object = ExerciseEngine.calc_posx(30, 250, 1, 2)
                            Dim lt As Object = ExerciseEngine.calc_posy(480, 60, 1, 2)
                            Dim ok As Object = {"E' possibile.", "Non è possibile."}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 2: 12 > 10.
                            att_risp.att_risposta_c(2, True)

                        End If

                    Case Is > 1
                        att_risp.att_risposta_c(2, True)
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 12/5 with three five-part circles. 3 × 5 = 15 sectors and 12 are needed, so step 2 expects
    ''' choice 1.
    ''' </summary>
    Private Sub esercizio06()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 12/5 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 110, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 360
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim rad As Object
                            Dim xcenc As Object = 90
                            Dim ycenc As Object = 160
                            ' x_centro is 30 here, while esercizio04 uses 80 with the same three
                            ' centres. The value is passed unchanged to every drawing call and to
                            ' att_cerchi_sett.
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 5

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 280
                            ycenc = 160
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 470
                            ycenc = 160
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {90, 280, 470}
                            Dim ycent As Object = {160, 160, 160}
                            x_centro = 30
                            num_parti = 5
                            ' 12 is the numerator of 12/5. With five sectors per circle, that is
                            ' two full circles plus two sectors of the third.
                            num_colorare = 12
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 2
                            Dim testo_cons2 As Object = "E' possibile colorare 12/5 avendo a disposizione tre cerchi? Scegli la giusta risposta."
                            prep_cons.p_cons2(testo_cons2, True)

                            Dim xc As Object = {250}
                            Dim yc As Object = {60}
                            Dim lg As Object = ExerciseEngine.calc_posx(30, 250, 1, 2)
                            Dim lt As Object = ExerciseEngine.calc_posy(480, 60, 1, 2)
                            Dim ok As Object = {"E' possibile.", "Non è possibile."}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 1: 12 ≤ 15.
                            att_risp.att_risposta_c(1, True)
                        End If

                    Case Is > 1
                        att_risp.att_risposta_c(1, True)
                End Select

        End Select

    End Sub

    ' cercchi frazioni improprie
    Private Sub esercizio07()

        ' Eight rounds of representing an improper fraction on four circles, with ActivityStep 1
        ' to 8 selecting the fraction through the Choose lists below. At step 4, for example, each
        ' circle gets 10 parts and 19 sectors are to be coloured: 19/10, one full circle plus nine
        ' tenths. Steps outside 1 to 8 do nothing, which also keeps every Choose index in range.
        Select Case variabili_public.ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ' prepr cons 0

                            ExerciseEngine.scarica_es()
                            Dim testo_cons0
                            ' Only the first round introduces the term FRAZIONI IMPROPRIE; later
                            ' rounds get the shorter prompt. Because the enclosing Case admits
                            ' only 1 to 8, exactly one of the two assignments runs.
                            If variabili_public.ActivityStep = 1 Then testo_cons0 = "Le frazioni che sono maggiori di un intero si chiamano FRAZIONI IMPROPRIE. Rappresenta la frazione impropria scritta nel cartellino giallo. "
                            If variabili_public.ActivityStep > 1 Then testo_cons0 = "Rappresenta la frazione del cartellino giallo."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 410
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 90
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            ' Choose is 1-based on ActivityStep: step 1 gives 3, step 4 gives 10,
                            ' step 7 gives 10. The same list is repeated for each of the four
                            ' circles and for the activation call. Editing one round's denominator
                            ' therefore means editing all five copies.
                            Dim num_parti As Object = Choose(variabili_public.ActivityStep, 3, 4, 7, 10, 3, 4, 10, 10)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = Choose(variabili_public.ActivityStep, 3, 4, 7, 10, 3, 4, 10, 10)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = Choose(variabili_public.ActivityStep, 3, 4, 7, 10, 3, 4, 10, 10)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = Choose(variabili_public.ActivityStep, 3, 4, 7, 10, 3, 4, 10, 10)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            ' xsfondo and ysfondo are reused here as the first two arguments of
                            ' p_fraz_t7. These are the slots that esercizio08 fills with calc_posx
                            ' and calc_posy results, so after this point these variables no longer
                            ' hold the background values.
                            xsfondo = 250
                            ysfondo = 510
                            Dim yc As Object = 60
                            Dim xc As Object = 40
                            ' xcent and ycent are scalars here, not centre arrays. xcent fills the
                            ' slot where esercizio08 passes num_t7, and ycent the slot where it
                            ' passes den_t7. Their lists must match num_colorare and num_parti
                            ' below; step 6, for example, gives 11 over 4.
                            Dim xcent As Object = Choose(variabili_public.ActivityStep, 4, 5, 9, 19, 7, 11, 29, 35)
                            Dim ycent As Object = Choose(variabili_public.ActivityStep, 3, 4, 7, 10, 3, 4, 10, 10)

                            Dim col_frazione As Object = Color.Yellow

                            ' The label font is 24 points times HeightScale, so it scales with the
                            ' same global factor as the 12-point fonts of exercises 8 and 16.
                            Dim font_fraz As Object = New Font("arial", 24 * HeightScale, FontStyle.Bold)
                            Dim col_fonte As Object = Color.Black
                            prep_fraz.p_fraz_t7(xsfondo, ysfondo, yc, xc, xcent, ycent, col_frazione, font_fraz, col_fonte)

                            ' att_cerchi_sett
                            Dim xcent1 As Object = {140, 420, 140, 420}
                            Dim ycent1 As Object = {100, 100, 310, 310}
                            x_centro = 30
                            num_parti = Choose(variabili_public.ActivityStep, 3, 4, 7, 10, 3, 4, 10, 10)
                            ' Numerators in step order, each greater than the denominator picked
                            ' from the list above: 4/3, 5/4, 9/7, 19/10, 7/3, 11/4, 29/10, 35/10.
                            num_colorare = Choose(variabili_public.ActivityStep, 4, 5, 9, 19, 7, 11, 29, 35)
                            Dim iniz As Object = 0
                            Dim lettura As Object = True

                            attiva_disegno.att_cerchi_sett(xcent1, ycent1, x_centro, num_parti, num_colorare, iniz, lettura)
                        End If

                    Case Is > 1

                        ' Later sub-steps reuse the colouring set up on the first pass, passing
                        ' zeros in every slot.
                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

        End Select

    End Sub

    ' frazioni improprie trova
    Private Sub esercizio08()

        ' Shows eighteen fractions and asks the pupil to tick the improper ones, using numbered
        ' check boxes. The screen is the same for every ActivityStep from 1 to 8, and prep_int
        ' gives this exercise a single step.
        Select Case variabili_public.ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 = "Quali di queste frazioni sono FRAZIONI IMPROPRIE? Indicale premendo i pulsanti numerati, di colore grigio, che ci sono a fianco di ognuna di esse."
                            Dim spieg_aggiuntiva5 = ""
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prepr t7
                            Dim sx_t7 = ExerciseEngine.calc_posx(80, 200, 6, 3)
                            Dim sy_t7 = ExerciseEngine.calc_posy(120, 70, 6, 3)
                            For b = 0 To 17
                                Dim xc_t7 = 50
                                Dim yc_t7 = 25
                                ' num_t7 and den_t7 are parallel: entry b of each forms the
                                ' fraction labelled b + 1 on the check boxes. Both arrays, the
                                ' font and the colours are built again on every pass of the loop,
                                ' but their contents are the same each time.
                                Dim num_t7 = {"3", "5", "7", "9", "14", "21", "6", "9", "1", "7", "1", "3", "9", "9", "9", "25", "1", "2"}
                                Dim den_t7 = {"4", "4", "6", "11", "1", "12", "5", "10", "4", "4", "7", "9", "7", "8", "16", "26", "3", "100"}
                                Dim col1 As Object = Color.Yellow
                                Dim fonte_t7 = New Font("arial", 12 * HeightScale, FontStyle.Bold)
                                Dim col_f_t7 = Color.Black
                                prep_fraz.p_fraz_t7(sx_t7(b), sy_t7(b), xc_t7, yc_t7, num_t7(b), den_t7(b), col1, fonte_t7, col_f_t7)
                            Next

                            ' The bounds 36 and 18 are literals, linked to the 18 fractions only
                            ' by count (twice and once). A different number of fractions means
                            ' revisiting these loops as well as the arrays.
                            For c = 1 To 36
                                Table7Cells(c).borderstyle = 0
                            Next

                            For c = 1 To 36
                                Table7Cells(c).textalign = 2
                            Next

                            For c = 1 To 36
                                ' The z-order is set in two passes: the cells are raised first,
                                ' then the StripLines entries. BringToFront leaves the last-raised
                                ' control on top, so the strip lines end up in front of the cells.
                                Table7Cells(c).bringtofront()
                            Next

                            For c = 1 To 18
                                StripLines(c).bringtofront()
                            Next

                            ' prepr checkbox 6 
                            Dim yc As Object = {40}
                            Dim xc As Object = {30}
                            ' The check-box grid uses the same 200 and 70 steps and the same 6 and
                            ' 3 counts as the fraction grid. Only the starting values differ (34
                            ' against 80, 130 against 120), which keeps box n next to fraction n.
                            Dim lx = ExerciseEngine.calc_posx(34, 200, 6, 3)
                            Dim ly = ExerciseEngine.calc_posy(130, 70, 6, 3)
                            Dim ok = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18"}
                            Dim ne = 14
                            prep_cb.PrepareChoices(xc, yc, lx, ly, ne, ok)
                            ' Expected boxes: positions 2, 3, 6, 7, 10, 13 and 14 hold 5/4, 7/6,
                            ' 21/12, 6/5, 7/4, 9/7 and 9/8, each with the numerator above the
                            ' denominator. Any change to num_t7 or den_t7 means recomputing this
                            ' list, which is also repeated for later sub-steps.
                            att_risp.att_risposte_c({2, 3, 6, 7, 10, 13, 14}, True)
                        End If

                    Case Is > 1

                        ' Later sub-steps pass the same expected positions with False in place of
                        ' the True used in the setup branch.
                        att_risp.att_risposte_c({2, 3, 6, 7, 10, 13, 14}, False)

                End Select

        End Select

    End Sub

    ' Cerchi frazioni apparenti
    Private Sub esercizio09()

        ' The apparent fraction 2/2 on four two-part circles: step 1 colours it, and step 2 asks
        ' how many wholes were coloured. Two sectors of a two-part circle make exactly one whole,
        ' so the expected choice is 1, "1 intero".
        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 2/2 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 420
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim rad As Object
                            ' Four two-part circles in a 2 × 2 grid: columns x 140 and 420, rows y
                            ' 100 and 310, x_centro 30. Each drawing call resets num_colorare to
                            ' 0, so all four circles start blank.
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 2

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 2
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 2
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 2
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420, 140, 420}
                            Dim ycent As Object = {100, 100, 310, 310}
                            x_centro = 30
                            num_parti = 2
                            ' num_colorare is 2 with two parts per circle, so the colouring equals
                            ' one full circle. That one whole is the quantity the step 2 question
                            ' counts.
                            num_colorare = 2
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)
                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ' prepr cons 2
                            Dim testo_cons2 As Object = "Quanti interi hai colorato? Scegli la giusta risposta."
                            ' The question for exercise 9 goes through p_cons2, while exercises 10
                            ' to 14 ask the same question through p_cons3 with an empty second
                            ' text.
                            prep_cons.p_cons2(testo_cons2, True)

                            Dim xc As Object = {100}
                            Dim yc As Object = {40}
                            ' The last two arguments are 1 and 4, and 1 × 4 equals the four
                            ' strings in ok. The first values, 80 and 540, differ from the 30 and
                            ' 480 used by the two-choice questions.
                            Dim lg As Object = ExerciseEngine.calc_posx(80, 100, 1, 4)
                            Dim lt As Object = ExerciseEngine.calc_posy(540, 60, 1, 4)
                            ' Option k reads "k interi" ("1 intero" for k = 1), so the expected
                            ' index always equals the number of wholes coloured in step 1.
                            Dim ok As Object = {"1 intero", "2 interi", "3 interi", "4 interi"}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 1: 2 ÷ 2 = 1 whole.
                            att_risp.att_risposta_c(1, True)

                        End If

                    Case Is > 1

                        ' Later sub-steps pass False as the second argument, where the setup
                        ' branch passed True. Exercises 9 to 14 all do this, while exercises 1 to
                        ' 6 pass True in both branches.
                        att_risp.att_risposta_c(1, False)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 4/2 on four two-part circles. 4 ÷ 2 = 2 wholes, so step 2 expects choice 2, "2 interi".
    ''' </summary>
    Private Sub esercizio10()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 4/2 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 420
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 2

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 2
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 2
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 2
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420, 140, 420}
                            Dim ycent As Object = {100, 100, 310, 310}
                            x_centro = 30
                            num_parti = 2
                            ' Four half-sectors: two whole circles, that is half of the eight
                            ' sectors drawn.
                            num_colorare = 4
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 3
                            Dim testo_cons3 As Object = "Quanti interi hai colorato? Scegli la giusta risposta."
                            Dim testo_cons3_1 As Object = ""
                            ' p_cons3 receives the question, an empty second text and 1. The same
                            ' call with the same values is used in exercises 11 to 14.
                            prep_cons.p_cons3(testo_cons3, testo_cons3_1, 1)

                            Dim xc As Object = {100}
                            Dim yc As Object = {40}
                            Dim lg As Object = ExerciseEngine.calc_posx(80, 100, 1, 4)
                            Dim lt As Object = ExerciseEngine.calc_posy(540, 60, 1, 4)
                            Dim ok As Object = {"1 intero", "2 interi", "3 interi", "4 interi"}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 2: 4 ÷ 2 = 2.
                            att_risp.att_risposta_c(2, True)
                        End If


                    Case Is > 1

                        att_risp.att_risposta_c(2, False)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 6/3 on four three-part circles. 6 ÷ 3 = 2 wholes, two circles completely coloured, so step 2
    ''' expects choice 2.
    ''' </summary>
    Private Sub esercizio11()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 6/3 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 420
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 3

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 3
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 3
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 3
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420, 140, 420}
                            Dim ycent As Object = {100, 100, 310, 310}
                            x_centro = 30
                            num_parti = 3
                            ' Six thirds: two full circles out of the 12 sectors drawn.
                            num_colorare = 6
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 3
                            Dim testo_cons3 As Object = "Quanti interi hai colorato? Scegli la giusta risposta."
                            Dim testo_cons3_1 As Object = ""
                            prep_cons.p_cons3(testo_cons3, testo_cons3_1, 1)

                            Dim xc As Object = {100}
                            Dim yc As Object = {40}
                            Dim lg As Object = ExerciseEngine.calc_posx(80, 100, 1, 4)
                            Dim lt As Object = ExerciseEngine.calc_posy(540, 60, 1, 4)
                            Dim ok As Object = {"1 intero", "2 interi", "3 interi", "4 interi"}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 2: 6 ÷ 3 = 2.
                            att_risp.att_risposta_c(2, True)
                        End If


                    Case Is > 1

                        att_risp.att_risposta_c(2, False)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 12/3 on four three-part circles. 12 ÷ 3 = 4 wholes, every sector of every circle, so step 2
    ''' expects choice 4, the last option.
    ''' </summary>
    Private Sub esercizio12()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 12/3 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 420
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 3

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 3
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 3
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 3
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420, 140, 420}
                            Dim ycent As Object = {100, 100, 310, 310}
                            x_centro = 30
                            num_parti = 3
                            ' 12 equals 4 circles × 3 parts, so the colouring uses every drawn
                            ' sector.
                            num_colorare = 12
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 3
                            Dim testo_cons3 As Object = "Quanti interi hai colorato? Scegli la giusta risposta."
                            Dim testo_cons3_1 As Object = ""
                            prep_cons.p_cons3(testo_cons3, testo_cons3_1, 1)

                            Dim xc As Object = {100}
                            Dim yc As Object = {40}
                            Dim lg As Object = ExerciseEngine.calc_posx(80, 100, 1, 4)
                            Dim lt As Object = ExerciseEngine.calc_posy(540, 60, 1, 4)
                            Dim ok As Object = {"1 intero", "2 interi", "3 interi", "4 interi"}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 4: 12 ÷ 3 = 4; the same index is repeated for later
                            ' sub-steps.
                            att_risp.att_risposta_c(4, True)

                        End If


                    Case Is > 1

                        att_risp.att_risposta_c(4, False)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 10/5 on four five-part circles. 10 ÷ 5 = 2 wholes, so step 2 expects choice 2.
    ''' </summary>
    Private Sub esercizio13()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 10/5 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 420
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 5

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420, 140, 420}
                            Dim ycent As Object = {100, 100, 310, 310}
                            x_centro = 30
                            num_parti = 5
                            ' Ten fifths: two full circles out of 20 sectors.
                            num_colorare = 10
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 3
                            Dim testo_cons3 As Object = "Quanti interi hai colorato? Scegli la giusta risposta."
                            Dim testo_cons3_1 As Object = ""
                            prep_cons.p_cons3(testo_cons3, testo_cons3_1, 1)

                            Dim xc As Object = {100}
                            Dim yc As Object = {40}
                            Dim lg As Object = ExerciseEngine.calc_posx(80, 100, 1, 4)
                            Dim lt As Object = ExerciseEngine.calc_posy(540, 60, 1, 4)
                            Dim ok As Object = {"1 intero", "2 interi", "3 interi", "4 interi"}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            att_risp.att_risposta_c(2, True)
                        End If


                    Case Is > 1

                        att_risp.att_risposta_c(2, False)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' 15/5 on four five-part circles. 15 ÷ 5 = 3 wholes, so step 2 expects choice 3, "3 interi".
    ''' </summary>
    Private Sub esercizio14()

        Select Case variabili_public.ActivityStep
            Case 1
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 As Object = "Colora 15/5 di cerchio e poi premi 'Invio'."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 420
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 110
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            Dim num_parti As Object = 5

                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = 5
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            Dim xcent As Object = {140, 420, 140, 420}
                            Dim ycent As Object = {100, 100, 310, 310}
                            x_centro = 30
                            num_parti = 5
                            ' Fifteen fifths: three full circles out of 20 sectors.
                            num_colorare = 15
                            Dim iniz As Object = 0
                            Dim lettura As Object = True
                            attiva_disegno.att_cerchi_sett(xcent, ycent, x_centro, num_parti, num_colorare, iniz, lettura)

                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

            Case 2
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then

                            ' prepr cons 3
                            Dim testo_cons3 As Object = "Quanti interi hai colorato? Scegli la giusta risposta."
                            Dim testo_cons3_1 As Object = ""
                            prep_cons.p_cons3(testo_cons3, testo_cons3_1, 1)

                            Dim xc As Object = {100}
                            Dim yc As Object = {40}
                            Dim lg As Object = ExerciseEngine.calc_posx(80, 100, 1, 4)
                            Dim lt As Object = ExerciseEngine.calc_posy(540, 60, 1, 4)
                            Dim ok As Object = {"1 intero", "2 interi", "3 interi", "4 interi"}
                            Dim ne As Object = 14

                            prep_cb.PrepareChoices(yc, xc, lg, lt, ne, ok)
                            ' Choice 3: 15 ÷ 5 = 3.
                            att_risp.att_risposta_c(3, True)
                        End If

                    Case Is > 1

                        att_risp.att_risposta_c(3, False)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Eight rounds of representing an apparent fraction on four circles, chosen by ActivityStep
    ''' through Choose. Every numerator is a multiple of its denominator: 8/4 = 2, 16/4 = 4, 12/6 =
    ''' 2, 24/6 = 4, 7/7 = 1, 21/7 = 3, 18/9 = 2, 36/9 = 4. No round therefore needs more than the
    ''' four circles drawn.
    ''' </summary>
    Private Sub esercizio15()

        Select Case variabili_public.ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0
                            ' The first round defines FRAZIONI APPARENTI and the others use the
                            ' short prompt. The Case admits only 1 to 8, so one of the two
                            ' assignments always runs.
                            If variabili_public.ActivityStep = 1 Then testo_cons0 = "Le frazioni che rappresentano degli interi si chiamano FRAZIONI APPARENTI. Rappresenta la frazione apparente scritta nel cartellino giallo. "
                            If variabili_public.ActivityStep > 1 Then testo_cons0 = "Rappresenta la frazione APPARENTE del cartellino giallo."
                            Dim spieg_aggiuntiva5 As Object = prep_testo.spieg_cerchi_sett
                            prep_cons.p_cons8(testo_cons0, 90, 14, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prep_coloresfondo
                            Dim xsfondo As Object = 410
                            Dim ysfondo As Object = 560
                            Dim r As Object = 0
                            Dim v As Object = 90
                            Dim b As Object = Color.White
                            Dim tf As Object = True

                            prep_disegno.p_foglio_dis_6(xsfondo, ysfondo, r, v, b, tf)
                            MainForm.p.Refresh()

                            ' prep_disegno
                            Dim xcenc As Object = 140
                            Dim ycenc As Object = 100
                            Dim x_centro As Object = 30
                            Dim num_colorare As Object = 0
                            ' Denominators in step order: 4, 4, 6, 6, 7, 7, 9, 9. This list
                            ' appears five times in the routine, once per circle and once for
                            ' activation, and all copies must stay identical.
                            Dim num_parti As Object = Choose(variabili_public.ActivityStep, 4, 4, 6, 6, 7, 7, 9, 9)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 100
                            x_centro = 30
                            num_colorare = 0
                            num_parti = Choose(variabili_public.ActivityStep, 4, 4, 6, 6, 7, 7, 9, 9)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 140
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = Choose(variabili_public.ActivityStep, 4, 4, 6, 6, 7, 7, 9, 9)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            xcenc = 420
                            ycenc = 310
                            x_centro = 30
                            num_colorare = 0
                            num_parti = Choose(variabili_public.ActivityStep, 4, 4, 6, 6, 7, 7, 9, 9)
                            prep_disegno.p_cerchio_sett_2(xcenc, ycenc, x_centro, num_parti, num_colorare)

                            ' The background variables are reused as the label position passed to
                            ' p_fraz_t7, exactly as in esercizio07.
                            xsfondo = 250
                            ysfondo = 510
                            Dim yc As Object = 60
                            Dim xc As Object = 40
                            ' xcent is the label numerator and ycent its denominator. They must
                            ' match num_colorare and num_parti below; step 4, for example, shows
                            ' 24 over 6 and colours 24 sixths.
                            Dim xcent As Object = Choose(variabili_public.ActivityStep, 8, 16, 12, 24, 7, 21, 18, 36)
                            Dim ycent As Object = Choose(variabili_public.ActivityStep, 4, 4, 6, 6, 7, 7, 9, 9)

                            Dim col_frazione As Object = Color.Yellow

                            Dim font_fraz As Object = New Font("arial", 24 * HeightScale, FontStyle.Bold)
                            Dim col_fonte As Object = Color.Black
                            prep_fraz.p_fraz_t7(xsfondo, ysfondo, yc, xc, xcent, ycent, col_frazione, font_fraz, col_fonte)

                            ' att_cerchi_sett
                            Dim xcent1 As Object = {140, 420, 140, 420}
                            Dim ycent1 As Object = {100, 100, 310, 310}
                            x_centro = 30
                            ' With ActivityStep 7, for example, each circle gets 9 parts and 18
                            ' sectors are coloured: two whole circles.
                            num_parti = Choose(variabili_public.ActivityStep, 4, 4, 6, 6, 7, 7, 9, 9)
                            num_colorare = Choose(variabili_public.ActivityStep, 8, 16, 12, 24, 7, 21, 18, 36)
                            Dim iniz As Object = 0
                            Dim lettura As Object = True

                            attiva_disegno.att_cerchi_sett(xcent1, ycent1, x_centro, num_parti, num_colorare, iniz, lettura)
                        End If

                    Case Is > 1

                        attiva_disegno.att_cerchi_sett(0, 0, 0, 0, 0, 0, 0)

                End Select

        End Select

    End Sub

    ' frazioni apparenti trova
    Private Sub esercizio16()

        ' Eighteen fractions arranged so that each run of three shares a denominator (3, 8, 7, 10,
        ' 6, 9) and holds exactly one apparent fraction; the pupil ticks those by number. The
        ' screen does not depend on ActivityStep, and prep_int gives this exercise one step.
        Select Case variabili_public.ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case variabili_public.sotto_es
                    Case 1

                        Dim sc As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim lp As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If sc = "inizio" Then
                            ExerciseEngine.scarica_es()

                            ' prepr cons 0
                            Dim testo_cons0 = "Quali di queste frazioni sono FRAZIONI APPARENTI (ce n'è una in ogni riga)? " &
                                " Queste frazioni si riconoscono facilmente perchè il numeratore è un multiplo del denominatore e cioè il numero che sta sopra la frazione appartiene alla stessa tabellina del numero che sta sotto."
                            Dim spieg_aggiuntiva5 = ""
                            prep_cons.p_cons8(testo_cons0, 90, 12, 12, 9, True, spieg_aggiuntiva5, 1)

                            ' prepr t7
                            Dim sx_t7 = ExerciseEngine.calc_posx(80, 200, 6, 3)
                            Dim sy_t7 = ExerciseEngine.calc_posy(120, 70, 6, 3)
                            For b = 0 To 17
                                Dim xc_t7 = 50
                                Dim yc_t7 = 25
                                ' The arrays are parallel, and entries 3k to 3k+2 (0-based) share
                                ' a denominator. Keeping exactly one multiple in each group of
                                ' three is what the prompt's "ce n'è una in ogni riga" relies on.
                                Dim num_t7 = {"2", "6", "5", "7", "4", "16", "3", "21", "12", "3", "20", "15", "3", "6", "8", "3", "12", "27"}
                                Dim den_t7 = {"3", "3", "3", "8", "8", "8", "7", "7", "7", "10", "10", "10", "6", "6", "6", "9", "9", "9"}
                                Dim col1 As Object = Color.Yellow
                                Dim fonte_t7 = New Font("arial", 12 * HeightScale, FontStyle.Bold)
                                Dim col_f_t7 = Color.Black
                                prep_fraz.p_fraz_t7(sx_t7(b), sy_t7(b), xc_t7, yc_t7, num_t7(b), den_t7(b), col1, fonte_t7, col_f_t7)
                            Next

                            ' As in esercizio08, the counts 36 and 18 are fixed literals tied to
                            ' the eighteen fractions.
                            For c = 1 To 36
                                Table7Cells(c).borderstyle = 0
                            Next

                            For c = 1 To 36
                                Table7Cells(c).textalign = 2
                            Next

                            For c = 1 To 36
                                Table7Cells(c).bringtofront()
                            Next

                            For c = 1 To 18
                                StripLines(c).bringtofront()
                            Next

                            ' prepr checkbox 6 
                            Dim yc As Object = {40}
                            Dim xc As Object = {30}
                            ' Box positions use offsets 34 and 130 against the fraction grid's 80
                            ' and 120, with the same steps, so box n sits beside fraction n.
                            Dim lx = ExerciseEngine.calc_posx(34, 200, 6, 3)
                            Dim ly = ExerciseEngine.calc_posy(130, 70, 6, 3)
                            Dim ok = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18"}
                            Dim ne = 14
                            prep_cb.PrepareChoices(xc, yc, lx, ly, ne, ok)
                            ' Expected boxes 2, 6, 8, 11, 14 and 18 hold 6/3, 16/8, 21/7, 20/10,
                            ' 6/6 and 27/9. These are the only entries whose numerator divides
                            ' evenly by the denominator, one in each group of three; check 4/8,
                            ' 12/7 or 15/10 to see the others fail.
                            att_risp.att_risposte_c({2, 6, 8, 11, 14, 18}, True)
                        End If

                    Case Is > 1

                        ' Later sub-steps keep the same expected boxes, with False as the second
                        ' argument.
                        att_risp.att_risposte_c({2, 6, 8, 11, 14, 18}, False)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Entry point. With the back button hidden, it only prepares the screen through
    ''' ExercisePrep.p_schermo. With it shown, it clears n_intervento, calls
    ''' ExerciseEngine.scarica_tutto and re-enters the current exercise through ritorno, leaving
    ''' esercx, ActivityStep and sotto_es unchanged.
    ''' </summary>
    Public Sub inizio()

        ' Visible is a Boolean, so exactly one of the two branches runs.
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            ' n_intervento is cleared before scarica_tutto and before the re-entry, so both run
            ' with it already at 0.
            variabili_public.n_intervento = 0
            ExerciseEngine.scarica_tutto()
            ritorno()
        End If

    End Sub

    ''' <summary>
    ''' Prepares the whole sequence. eserc(n) holds the step count for exercise n and matches the
    ''' ActivityStep cases each routine handles: 2 for the two-step exercises, 8 for the
    ''' Choose-driven rounds of 7 and 15, and 1 for the tick-the-box screens of 8 and 16.
    ''' </summary>
    Public Sub prep_int()

        eserc(1) = 2
        eserc(2) = 2
        eserc(3) = 2
        eserc(4) = 2
        eserc(5) = 2
        eserc(6) = 2
        ' 8 matches the eight entries in every Choose list of esercizio07; esercizio15 gets the
        ' same count further down for its own eight lists.
        eserc(7) = 8
        ' 1 for esercizio08, whose screen is the same for every ActivityStep it accepts;
        ' esercizio16 is set the same way.
        eserc(8) = 1
        eserc(9) = 2
        eserc(10) = 2
        eserc(11) = 2
        eserc(12) = 2
        eserc(13) = 2
        eserc(14) = 2
        eserc(15) = 8
        eserc(16) = 1
        ' ult_eserc must equal the highest case in ritorno. With 16, the counter on MainForm runs
        ' from 15 at the first exercise down to 0 at the last.
        ult_eserc = 16

        ' Counters start at the first exercise, step and sub-step, with AttemptCount at 0. They
        ' are set before prep_intervento is called, so they already hold these values when it
        ' runs.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ' Called last, after eserc, ult_eserc and the counters are all in place.
        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' Public wrapper, so other modules can re-enter the current exercise without going through
    ''' inizio's back-button check and its scarica_tutto call.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    ''' <summary>
    ''' Updates the remaining-exercises label, then dispatches to the routine chosen by esercx.
    ''' Example: esercx 5 shows 16 − 5 = 11 and runs esercizio05. A value outside 1 to 16 still
    ''' updates the label (17 would show −1) but runs no exercise.
    ''' </summary>
    Private Sub ritorno()

        ' Assigning the integer difference to text relies on implicit conversion, like the other
        ' late-bound Object code in this module.
        MainForm.conta_es.text = ult_eserc - esercx

        ' Each call reads ActivityStep and sotto_es itself, so the caller moves to another step by
        ' changing those shared counters before calling ritorno again.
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
        End Select

    End Sub

End Module
