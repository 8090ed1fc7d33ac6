''' <summary>
''' Runs a sequence of classroom exercises, picked by the shared counter esercx: exercises 1 to 8
''' ask the pupil to drag triangle pictures into a red ellipse to form an "or" or "and" set, and
''' exercises 9 and 10 take written yes/no answers in yellow labels. prep_int enables exercises 1 to
''' 10, resets the counters and hands over to ExercisePrep. ritorno then dispatches on esercx. Each
''' exercise builds its screen only on the first call of sub-step 1, when memorizza returns
''' "inizio", and on any later sub-step it only re-activates answer checking. inizio, depending on
''' the back button, either re-enters the current exercise or prepares the screen.
''' </summary>
Module LogicalConnectiveExercises
    Private Sub esercizio01()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        ' The two memorizza calls differ only in which argument is True, the 12th
                        ' here and the 14th below. Only r1 decides whether the screen is built.
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' Builds the screen only when r1 is "inizio", so a repeat call on sub-step
                        ' 1 does not draw the prompt, ellipse and pictures again. The ellipse, the
                        ' eight image ids, the 1.4 scale and the trailing 8 are the same in
                        ' exercises 1 to 8. Only the prompt text and the first array passed to
                        ' att_spost_im_ins1_ok set one exercise apart from another. Here the "or"
                        ' prompt gets five indices: {3, 4, 5, 6, 7}.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 2 lati uguali o un angolo retto.", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {3, 4, 5, 6, 7}, 8)
                    Case Is > 1
                        ' On later sub-steps the screen already exists, so only the drag check is
                        ' re-armed, with the same index list as the setup line. The two lists must
                        ' be edited together or the check will disagree with the first activation.
                        attiva.att_spost_im_ins1_ok(New Integer() {3, 4, 5, 6, 7}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio02()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' The "and" form of esercizio01 passes only {5}, which is one of
                        ' esercizio01's {3, 4, 5, 6, 7}. Each "and" list in exercises 2, 4, 6 and
                        ' 8 is a subset of the list in the "or" exercise just before it.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 2 lati uguali e un angolo retto.", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {5}, 8)
                    Case Is > 1
                        attiva.att_spost_im_ins1_ok(New Integer() {5}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio03()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' The "or" prompt on three equal sides or three acute angles accepts {1,
                        ' 4, 7}. Its "and" twin in esercizio04 keeps only 7.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 3 lati uguali o 3 angoli acuti.", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {1, 4, 7}, 8)
                    Case Is > 1
                        attiva.att_spost_im_ins1_ok(New Integer() {1, 4, 7}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio04()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' Same screen as the other picture exercises. The list shrinks to the
                        ' single index {7}, which is also in esercizio03's list.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 3 lati uguali e 3 angoli acuti.", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {7}, 8)
                    Case Is > 1
                        attiva.att_spost_im_ins1_ok(New Integer() {7}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio05()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' Shares 4, 5, 6 and 7 with esercizio01's list but has 2 in place of 3.
                        ' The first half of the prompt is the same, and only the second condition
                        ' changes.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 2 lati uguali o un angolo ottuso.", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {2, 4, 5, 6, 7}, 8)
                    Case Is > 1
                        attiva.att_spost_im_ins1_ok(New Integer() {2, 4, 5, 6, 7}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio06()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' The "and" version accepts only {6}, which is in esercizio05's {2, 4, 5,
                        ' 6, 7}.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 2 lati uguali e un angolo ottuso.", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {6}, 8)
                    Case Is > 1
                        attiva.att_spost_im_ins1_ok(New Integer() {6}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio07()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' The prompt asks to leave out triangles with three acute angles. The list
                        ' {2, 3, 5, 6} has no index in common with esercizio03's {1, 4, 7}.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 2 angoli acuti o un angolo retto (escludi quelli con 3 angoli acuti).", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {2, 3, 5, 6}, 8)
                    Case Is > 1
                        attiva.att_spost_im_ins1_ok(New Integer() {2, 3, 5, 6}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio08()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' {3, 5} is a subset of esercizio07's {2, 3, 5, 6}, which follows the same
                        ' "or"/"and" pairing as the earlier exercises.
                        If r1 = "inizio" Then prep_cons.p_cons8("Forma l'insieme dei triangoli che hanno: 2 angoli acuti e un angolo retto.", 80, 14, 12, 0, True, prep_testo.spieg_spost_im, 1) : prep_ins.p_elliss(10, 90, 250, 500, Color.Red, 3) : prep_imm.p_im2(ExerciseEngine.calc_posx(5, 140, 2, 4), ExerciseEngine.calc_posy(430, 130, 2, 4), New Integer() {301, 302, 303, 304, 382, 306, 383, 308}, New Double() {1.4}, New Integer() {0}) : pt(8).Visible = False : attiva.att_spost_im_ins1_ok(New Integer() {3, 5}, 8)
                    Case Is > 1
                        attiva.att_spost_im_ins1_ok(New Integer() {3, 5}, 8)
                End Select
        End Select
    End Sub

    Private Sub esercizio09()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' Switches to written answers: a yellow rich text box loads "probl_15",
                        ' and six labels "1)" to "6)" are placed with calc_posx/calc_posy. Their
                        ' last two arguments are 3 and 2 here and 2 and 2 in esercizio10, and each
                        ' product matches that exercise's label count. The expected answers line
                        ' up with the label numbers by position, so label 3 expects "sì" and label
                        ' 6 expects "no". The results go into ResultTable.
                        If r1 = "inizio" Then prep_cons.p_cons8("Leggi questi 6 problemi e rispondi con un 'sì' o con un 'no'. La risposta la dovrai scrivere nel  cartellino giallo che ha lo stesso numero del problema.", 100, 12, 12, 9, True, prep_testo.spieg_scrivi_tab_t_3, 1) : prep_rtbox.p_rtb(350, 560, 0, 100, Color.Yellow, "probl_15", "f.i.n.e.15") : prep_tx.p_t_7(New Integer() {30}, New Integer() {100}, ExerciseEngine.calc_posx(100, 200, 3, 2), ExerciseEngine.calc_posy(470, 40, 3, 2), New String() {"1)  ", "2)  ", "3)  ", "4)  ", "5)  ", "6)  "}, 12, New Color() {Color.Yellow}) : attiva_scrivi.att_scrivi_tab_t_3(New String() {"no", "no", "sì", "sì", "sì", "no"}, New Integer() {1, 2, 3, 4, 5, 6}, ResultTable, True)
                    Case Is > 1
                        ' Later sub-steps call the four-argument form with zeros instead of
                        ' passing the answers again. The answers stay as given in the setup call.
                        attiva_scrivi.att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub

    Private Sub esercizio10()
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Dim r1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim r2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' Same layout as esercizio09 but with four problems, loaded from
                        ' "probl_16". The answers, the label numbers and the label texts each hold
                        ' four entries and must stay the same length.
                        If r1 = "inizio" Then prep_cons.p_cons8("Leggi questi 4 problemi e rispondi con un 'sì' o con un 'no'. La risposta la dovrai scrivere nel  cartellino giallo che ha lo stesso numero del problema.", 100, 12, 12, 9, True, prep_testo.spieg_scrivi_tab_t_3, 1) : prep_rtbox.p_rtb(350, 560, 0, 100, Color.Yellow, "probl_16", "f.i.n.e.16") : prep_tx.p_t_7(New Integer() {30}, New Integer() {100}, ExerciseEngine.calc_posx(100, 200, 2, 2), ExerciseEngine.calc_posy(470, 40, 2, 2), New String() {"1)  ", "2)  ", "3)  ", "4)  "}, 12, New Color() {Color.Yellow}) : attiva_scrivi.att_scrivi_tab_t_3(New String() {"no", "no", "sì", "sì"}, New Integer() {1, 2, 3, 4}, ResultTable, True)
                    Case Is > 1
                        ' As in esercizio09, re-entry only re-activates the writing check.
                        attiva_scrivi.att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub

    Private Sub esercizio11()
    End Sub

    Private Sub esercizio12()
    End Sub

    Public Sub inizio()
        ' The back button's visibility picks the path. When it is visible, n_intervento is cleared
        ' and scarica_tutto is called before ritorno dispatches again to the exercise held in
        ' esercx. Otherwise ExercisePrep.p_schermo runs and no exercise is dispatched from here.
        Select Case My.Forms.MainForm.BackButton.Visible
            Case Is = True
                n_intervento = 0
                ExerciseEngine.scarica_tutto()
                ritorno()
            Case Else
                ExercisePrep.p_schermo()
        End Select
    End Sub

    Public Sub prep_int()
        ' eserc holds one flag per exercise. Exercises 1 to 10 are set to 1 and 11 and 12 to 0,
        ' matching ult_eserc = 10 below.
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
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc is the last exercise number and feeds the remaining-count display in ritorno.
        ' With esercx starting at 1, the counter first shows 10 - 1 = 9.
        ult_eserc = 10
        esercx = 1
        ' ActivityStep and sotto_es both start at 1, the only combination in which each exercise
        ' builds its screen. Any other value would only re-arm a check for a screen that was never
        ' drawn.
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' All counters are set before prep_intervento is called, so whatever it runs next sees
        ' exercise 1, step 1, sub-step 1 and zero attempts.
        ExercisePrep.prep_intervento()
    End Sub

    ''' <summary>
    ''' Public entry that lets code outside the module reach the private dispatcher ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()
        ' Shows how many exercises remain after the current one. For example, esercx = 4 with
        ' ult_eserc = 10 displays 6, and the last exercise displays 0.
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx
        ' Maps esercx to its exercise routine. A value outside 1 to 12 matches no case, so nothing
        ' runs apart from the counter update above.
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
