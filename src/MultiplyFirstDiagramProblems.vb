''' <summary>
''' Runs three on-screen exercises in which a pupil solves word problems with a diagram and column
''' operations, or picks the right diagram for a problem. Each exercise method branches on
''' ActivityStep, the current step, and then on sotto_es. At sub-step 1, when memorizza() returns
''' "inizio", it draws the prompt, problem text, image and grid, and hands the expected answers to
''' an att_ checker; at later sub-steps it calls the same checker with zeros. prep_int sets the
''' per-exercise step counts and resets the shared counters, and ritorno then dispatches on esercx
''' to the matching exercise method. inizio either prepares the screen or, when the back button
''' shows, clears everything and re-enters through ritorno.
''' </summary>
Module MultiplyFirstDiagramProblems


    ''' <summary>
    ''' Works the problem as 85 x 7 = 595, then 595 + 160 = 755, over six steps: fill the diagram's
    ''' operation cells, multiply in the grid, write the product, add, write the final result,
    ''' finish. The six steps match eserc(1) = 6 in prep_int.
    ''' </summary>
    Private Sub esercizio01()

        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons8("Risolvi questo problema con un diagramma: completalo, inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo.", 100, 14, 12, 9, True, spieg_scrivi_tab_t_3, 1)
                            p_rtb(120, 560, 0, 100, Color.Yellow, "probl_17", "f.i.n.e.17")
                            '--------------imm prestabilita
                            Dim im(0) As Integer
                            Dim x() As Integer = {70}
                            Dim y() As Integer = {450}
                            Dim quantita() As Integer = {1}
                            Dim pos() As Integer = {12}
                            p_im2(x, y, pos, quantita, im)
                            ' The seven strings fill the seven diagram cells; only the first is
                            ' preset to 85, and the blank ones are what the pupil writes in later
                            ' steps.
                            p_diagr1(73, 252, 1, Color.Yellow, {"85", "", "", "", "", "", ""}, 16)
                            ' Each of the seven cells is raised above the diagram drawn just
                            ' before, then given border style 0 and text alignment 2, so these
                            ' loops must come after p_diagr1.
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).bringtofront
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).borderstyle = 0
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).textalign = 2
                            Next
                            ' Expects the operator x in cell 2 and the factor 7 in cell 3, while
                            ' cell 1 already holds 85.
                            att_scrivi_tab_t_3b({"x", "7"}, {2, 3}, Table7Cells, True)
                        End If
                    ' On sub-steps after the first the screen is not rebuilt; the checker is
                    ' called with zeros in place of the answer lists.
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)
                            ' Each string goes to the column and row at the same index, so 8 lands
                            ' at column 3, row 2, the x at column 5, and 7 at column 4, row 3.
                            p_operaz(380, 400, 30, 30, 6, 5, {"", "8", "5", "x", "7", "="}, {2, 3, 4, 5, 4, 5}, {2, 2, 2, 2, 3, 3}, {2}, {4}, {5}, 18, 1)
                            ' Expected digits of 595 are listed from units to hundreds: 5 at
                            ' column 4, 9 at column 3, 5 at column 2, all on row 4, so the pupil
                            ' works right to left as in column multiplication. The 6, 5 pair
                            ' repeats the one given to p_operaz above.
                            att_operaz_2({"5", "9", "5"}, {4, 3, 2}, {4, 4, 4}, {0}, {"Metti un trattino"}, {0}, 6, 5, 1)

                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Inserisci il risultato e prosegui con il diagramma.", spieg_scrivi_tab_t_3, 1)
                            ' Cell 4 takes the product 595, cell 5 the operator + and cell 6 the
                            ' added amount 160.
                            att_scrivi_tab_t_3b({"595", "+", "160"}, {4, 5, 6}, Table7Cells, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)

                            ' Clears the multiplication before the addition is drawn: the 40 grid
                            ' cells are hidden, the tags of the ten strip lines emptied, and the
                            ' cursor hidden.
                            For SharedIndex = 1 To 40
                                op_t(SharedIndex).visible = False
                            Next

                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).tag = ""
                            Next

                            MainForm.curs.visible = False
                            ' Lays out 595 + 160 = with the first number on row 2 and the second
                            ' on row 3, each across columns 2 to 4.
                            p_operaz(380, 400, 30, 30, 6, 5, {"5", "9", "5", "+", "1", "6", "0", "="}, {2, 3, 4, 5, 2, 3, 4, 5}, {2, 2, 2, 2, 3, 3, 3, 3}, {2}, {4}, {4}, 18, 1)
                            ' Expected 755 read from units leftward: 5 + 0 = 5 at column 4, 9 + 6
                            ' = 15 gives 5 at column 3 with a carry, then 5 + 1 + 1 = 7 at column
                            ' 2.
                            att_operaz_2({"5", "5", "7"}, {4, 3, 2}, {4, 4, 4}, {0}, {"Metti un trattino"}, {0}, 6, 5, 1)


                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Inserisci il risultato e schiaccia 'Invio'.", spieg_scrivi_tab_t_3, 1)
                            ' Cell 7 is the diagram's last cell and takes the final answer 755.
                            att_scrivi_tab_t_3b({"755"}, {7}, Table7Cells, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            ' The final step has nothing to check: the grid, strip lines and
                            ' cursor are hidden and att_niente takes the place of an answer
                            ' checker.
                            p_cons1("Il problema  è finito, puoi procedere.")
                            For SharedIndex = 1 To 40
                                op_t(SharedIndex).visible = False
                            Next
                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).visible = False
                            Next
                            MainForm.curs.visible = False
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Same six-step shape as esercizio01, but for 18 x 14 = 252 and then 648 - 252 = 396, using
    ''' the p_diagr2 layout and the probl_18 text.
    ''' </summary>
    Private Sub esercizio02()

        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then

                            p_cons8("Risolvi questo problema con un diagramma.", 100, 14, 12, 9, True, spieg_scrivi_tab_t_3, 1)
                            p_rtb(120, 560, 0, 100, Color.Yellow, "probl_18", "f.i.n.e.18")
                            Dim quantita() As Integer = {1}
                            Dim im(0) As Integer
                            Dim x() As Integer = {24}
                            Dim y() As Integer = {502}
                            Dim pos() As Integer = {13}
                            p_im2(x, y, pos, quantita, im)
                            p_diagr2(103, 302, 1, Color.Yellow, {"18", "", "", "", "", "", ""}, 16)
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).bringtofront
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).borderstyle = 0
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).textalign = 2
                            Next
                            ' Cell 1 holds 18; the pupil writes x in cell 2 and 14 in cell 3.
                            att_scrivi_tab_t_3b({"x", "14"}, {2, 3}, Table7Cells, True)


                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select

            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)
                            ' Puts 18 over 14 at columns 3 and 4, one column further right than in
                            ' esercizio01, with 7 in place of 5 as the second size value, which
                            ' the checker call below repeats, leaving rows 4 to 6 for the working.
                            p_operaz(380, 400, 30, 30, 6, 7, {"1", "8", "x", "1", "4", "="}, {3, 4, 5, 3, 4, 5}, {2, 2, 2, 3, 3, 3}, {2, 2}, {4, 6}, {4, 4}, 18, 1)
                            ' Row 4 is 18 x 4 = 72 (2 then 7); row 5 is 18 x 1 shifted one column
                            ' left, with a dash at column 4 and 8, 1 at columns 3 and 2; row 6 is
                            ' the sum 72 + 180 = 252.
                            att_operaz_2({"2", "7", "-", "8", "1", "2", "5", "2"}, {4, 3, 4, 3, 2, 4, 3, 2}, {4, 4, 5, 5, 5, 6, 6, 6}, {5}, {"Metti un trattino"}, {0}, 6, 7, 1)

                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Inserisci il risultato e prosegui con il diagramma.", spieg_scrivi_tab_t_3, 1)
                            ' The answer list need not follow cell order: 252 goes to cell 4, 648
                            ' to cell 6 and the operator - to cell 5.
                            att_scrivi_tab_t_3b({"252", "648", "-"}, {4, 6, 5}, Table7Cells, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)

                            ' Clears the multiplication, hiding 42 grid cells here, and both the
                            ' tags and visibility of the strip lines before the subtraction is
                            ' drawn.
                            For SharedIndex = 1 To 42
                                op_t(SharedIndex).visible = False
                            Next

                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).tag = ""
                            Next

                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).visible = False
                            Next

                            MainForm.curs.visible = False
                            ' Lays out 648 - 252 = on two rows across columns 2 to 4, back to the
                            ' 6, 5 sizing of a single-row result.
                            p_operaz(380, 400, 30, 30, 6, 5, {"6", "4", "8", "-", "2", "5", "2", "="}, {2, 3, 4, 5, 2, 3, 4, 5}, {2, 2, 2, 2, 3, 3, 3, 3}, {2}, {4}, {4}, 18, 1)
                            ' Expected 396 from units leftward: 8 - 2 = 6, then 4 - 5 needs a
                            ' borrow so 14 - 5 = 9, then 5 - 2 = 3.
                            att_operaz_2({"6", "9", "3"}, {4, 3, 2}, {4, 4, 4}, {0}, {"Metti un trattino"}, {0}, 6, 5, 1)

                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons3("Inserisci il risultato e schiaccia 'Invio'.", spieg_scrivi_tab_t_3, 1)
                            ' The final answer 396 goes to cell 7.
                            att_scrivi_tab_t_3b({"396"}, {7}, Table7Cells, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            p_cons1("Il problema  è finito, puoi procedere.")
                            For SharedIndex = 1 To 40
                                op_t(SharedIndex).visible = False
                            Next
                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).visible = False
                            Next
                            MainForm.curs.visible = False
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select

    End Sub


    ''' <summary>
    ''' Four steps share one body: at each the pupil reads one problem and clicks one of two diagram
    ''' images. Steps 3 and 4 reuse the problem texts of esercizio01 and esercizio02.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1, 2, 3, 4


                Select Case sotto_es
                    Case 1
                        If memorizza() = "inizio" Then
                            scarica_es()
                            p_cons8("Leggi attentamente il problema ed indica con un clic il diagramma adatto per risolverlo.", 100, 14, 12, 9, True, "", 1)

                            ' Choose is one-based on ActivityStep, so step 3 picks probl_17 and
                            ' f.i.n.e.17. Only steps 1 to 4 reach this code, so the index always
                            ' lands on one of the four entries.
                            Dim nomid As Object = Choose(variabili_public.ActivityStep, "probl_13", "probl_14", "probl_17", "probl_18")
                            Dim nome As Object = Choose(variabili_public.ActivityStep, "f.i.n.e.13", "f.i.n.e.14", "f.i.n.e.17", "f.i.n.e.18")
                            p_rtb(120, 560, 0, 100, Color.Yellow, nomid, nome)
                            Dim ogg(0) As Integer
                            ' Both position helpers get 2 as their last argument, matching the two
                            ' image numbers placed through pos.
                            Dim x As Object = calc_posx(10, 310, 1, 2)
                            Dim y As Object = calc_posy(450, 38, 1, 2)
                            Dim quantita() As Integer = {1}
                            Dim pos() As Integer
                            ' Steps 1 and 2 show images 315 and 320; steps 3 and 4 show 317 and
                            ' 318.
                            If ActivityStep = 1 Then pos = {315, 320}
                            If ActivityStep = 2 Then pos = {315, 320}
                            If ActivityStep = 3 Then pos = {317, 318}
                            If ActivityStep = 4 Then pos = {317, 318}
                            p_im2(x, y, pos, quantita, ogg)
                            Dim ripeti() As Integer
                            ' ripeti is 2 for steps 1, 2 and 4 and 1 for step 3, so steps 3 and 4
                            ' show the same image pair but pass different values to
                            ' att_risposte_im.
                            If ActivityStep = 1 Then ripeti = {2}
                            If ActivityStep = 2 Then ripeti = {2}
                            If ActivityStep = 3 Then ripeti = {1}
                            If ActivityStep = 4 Then ripeti = {2}
                            att_risposte_im({1, 2}, ripeti, True, True)

                        End If
                    Case Is > 1
                        att_risposte_im(0, 0, 0, 0)
                End Select

        End Select

    End Sub


    ''' <summary>
    ''' esercizio04 to esercizio12 have empty bodies; prep_int gives each zero steps, and ult_eserc
    ''' is 3.
    ''' </summary>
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
    ''' With the back button hidden, the exercise screen is prepared through ExercisePrep.p_schermo;
    ''' with it shown, n_intervento is reset, everything is unloaded, and the current exercise is
    ''' re-entered through ritorno.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub

    ''' <summary>
    ''' Step counts per exercise: 6, 6 and 4 match the ActivityStep cases of esercizio01 to
    ''' esercizio03, and 0 marks the empty ones. Position is reset to exercise 1, step 1, sub-step 1
    ''' with no attempts, all before ExercisePrep.prep_intervento runs.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 6
        eserc(2) = 6
        eserc(3) = 4
        eserc(4) = 0
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 3
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' Public way in to the private dispatcher below.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()

        ' Shows how many exercises remain after the current one: with ult_eserc = 3 and esercx = 1
        ' it reads 2, and on exercise 3 it reads 0.
        MainForm.conta_es.Text = ult_eserc - esercx
        ' An esercx outside 1 to 12 matches no case, so nothing runs.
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
