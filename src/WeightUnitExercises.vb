''' <summary>
''' Runs a sequence of matching and fill-in exercises on weight units, with the current one chosen
''' by the shared counter esercx through ritorno. Each active exercise checks ActivityStep and
''' sotto_es. On the first sub-step it draws its cards only when memorizza returns "inizio", then
''' passes the expected answers to HandleLevelTwoEvent or att_scrivi_tab_t_3; later sub-steps call
''' the same handler with zero arguments. prep_int sets the exercise register and step counters
''' before prep_intervento runs, and inizio either shows the screen or replays the current exercise.
''' </summary>
Module WeightUnitExercises
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' The drawing below runs only when memorizza, called with eleven Nothing
                        ' arguments and True, returns "inizio"; any other result leaves this pass
                        ' without building cards.
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            Case "inizio"
                                Dim testo, spieg As String
                                Dim x As Integer
                                x = 90
                                testo = "Indica il valore delle parole scritte nei cartellini gialli mettendo vicino ad esse il cartellino verde corrispondente. (Si devono trascinare i cartellini verdi nella colonna centrale mettendoli al giusto posto.)"
                                spieg = spieg_ass_im
                                p_cons8(testo, x, 12, 10, 9, True, spieg, 1)
                                Dim testi1, testi2, coloreA, coloreS, ex As Object
                                ' The yellow labels list the units from smallest to largest, and
                                ' ex is listed in the same order, so testi1(i) is answered by
                                ' ex(i).
                                testi1 = {"milligrammo =", "centigrammo =", "decigrammo =", "grammo =", "decagrammo =", "ettogrammo =", "chilogrammo =", "quintale =", "tonnellata ="}
                                ex = {"un millesimo di grammo", "un centesimo di grammo", "un decimo di grammo", "un grammo", "dieci grammi", "cento grammi", "mille grammi", "cento chilogrammi", "mille chilogrammi"}
                                ' The green cards are shown shuffled: the k-th card is ex(j) for
                                ' the j in this list, so the first card shown is ex(3), "un
                                ' grammo", and the last is ex(6), "mille grammi".
                                testi2 = {ex(3), ex(0), ex(2), ex(4), ex(1), ex(5), ex(8), ex(7), ex(6)}
                                coloreA = {Color.Yellow}
                                coloreS = {Color.GreenYellow}
                                p_ass_vert_l2_12(5, 130, 130, 180, 24, 330, 50, 10, testi1, testi2, coloreA, coloreS)
                                ' Each entry is the 1-based index in ex of the shuffled card at
                                ' that position (ex(3) gives 4, ex(0) gives 1, ex(6) gives 7), so
                                ' this array must change whenever the shuffle on the testi2 line
                                ' changes.
                                HandleLevelTwoEvent({4, 1, 3, 5, 2, 6, 9, 8, 7})
                        End Select
                    Case Is > 1
                        ' Later sub-steps pass 0 instead of an answer array, so this call is
                        ' reached without rebuilding the cards above.
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub

    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            Case "inizio"
                                Dim testo, spieg As String
                                Dim x As Integer
                                x = 90
                                testo = "Associa ad od ogni parola scritta nei cartellini gialli il suo simbolo matematico."
                                spieg = spieg_ass_im
                                p_cons8(testo, x, 12, 10, 9, True, spieg, 1)
                                Dim testi1, testi2, coloreA, coloreS, ex As Object
                                testi1 = {"milligrammo =", "centigrammo =", "decigrammo =", "grammo =", "decagrammo =", "ettogrammo =", "chilogrammo =", "quintale =", "tonnellata ="}
                                ex = {"mg", "cg", "dg", "g", "dag", "hg", "kg", "q", "t"}
                                ' Same shuffle and the same answer array as exercise 1; only the
                                ' green cards differ, holding unit symbols instead of spoken
                                ' values.
                                testi2 = {ex(3), ex(0), ex(2), ex(4), ex(1), ex(5), ex(8), ex(7), ex(6)}
                                coloreA = {Color.Yellow}
                                coloreS = {Color.GreenYellow}
                                p_ass_vert_l2_12(50, 120, 180, 100, 30, 300, 50, 14, testi1, testi2, coloreA, coloreS)
                                HandleLevelTwoEvent({4, 1, 3, 5, 2, 6, 9, 8, 7})
                        End Select
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub

    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            Case "inizio"
                                Dim testo, spieg As String
                                Dim x As Integer
                                x = 90
                                testo = "Associa ad ogni simbolo il suo valore."
                                spieg = spieg_ass_im
                                p_cons8(testo, x, 12, 10, 9, True, spieg, 1)
                                Dim testi1, testi2, coloreA, coloreS, ex As Object
                                ' The roles are swapped here: symbols are the yellow labels and
                                ' values are the green cards, still index-matched so that ex(i)
                                ' answers testi1(i).
                                testi1 = {"mg", "cg", "dg", "g", "dag", "hg", "kg", "q", "t"}
                                ex = {"un millesimo di grammo", "un centesimo di grammo", "un decimo di grammo", "un grammo", "dieci grammi", "cento grammi", "mille grammi", "cento chilogrammi", "mille chilogrammi"}
                                testi2 = {ex(3), ex(0), ex(2), ex(4), ex(1), ex(5), ex(8), ex(7), ex(6)}
                                coloreA = {Color.Yellow}
                                coloreS = {Color.GreenYellow}
                                p_ass_vert_l2_12(5, 120, 70, 210, 22, 300, 50, 10, testi1, testi2, coloreA, coloreS)
                                HandleLevelTwoEvent({4, 1, 3, 5, 2, 6, 9, 8, 7})
                        End Select
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub

    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            Case "inizio"
                                Dim testo, spieg As String
                                Dim x As Integer
                                x = 90
                                testo = "Metti in ordine di peso queste cose, partendo dalla meno pesante."
                                spieg = spieg_ass_im
                                p_cons8(testo, x, 12, 10, 9, True, spieg, 1)
                                Dim testi1, testi2, coloreA, coloreS, ex As Object
                                ' The labels are only the positions 1 to 9, and ex is listed from
                                ' lightest to heaviest, so ex(k) belongs at position k+1; that
                                ' keeps the shared answer array valid for this exercise too.
                                testi1 = {"1", "2", "3", "4", "5", "6", "7", "8", "9"}
                                ex = {"coriandolo", "francobollo", "etichetta", "foglietto", "cartoncino", "quaderno", "libro", "persona robusta", "ippopotamo"}
                                testi2 = {ex(3), ex(0), ex(2), ex(4), ex(1), ex(5), ex(8), ex(7), ex(6)}
                                coloreA = {Color.Yellow}
                                coloreS = {Color.GreenYellow}
                                p_ass_vert_l2_12(5, 120, 70, 210, 28, 300, 50, 12, testi1, testi2, coloreA, coloreS)
                                HandleLevelTwoEvent({4, 1, 3, 5, 2, 6, 9, 8, 7})
                        End Select
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub

    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            Case "inizio"
                                Dim testo, spieg As String
                                Dim x As Integer
                                x = 90
                                testo = "Quanto pesano le cose che sono scritte nei cartellini gialli? Associa ad ognuna di esse il cartellino verde che più si adatta."
                                spieg = spieg_ass_im
                                p_cons8(testo, x, 12, 10, 9, True, spieg, 1)
                                Dim testi1, testi2, coloreA, coloreS, ex As Object
                                ' Unlike exercises 1 to 3, the labels are not in unit order, but
                                ' each testi1(i) still pairs with ex(i), for example index 3,
                                ' "coriandolo=", with "1 mg", and index 7, "ippopotamo", with "t".
                                testi1 = {"foglietto=", "francobollo=", "etichetta=", "coriandolo=", "quaderno=", "cartoncino=", "libro=", "ippopotamo", "persona robusta"}
                                ex = {"1 g", "1 cg", "1 dg", "1 mg", "1 hg", "1 dag", "1 kg", "t", "q"}
                                testi2 = {ex(3), ex(0), ex(2), ex(4), ex(1), ex(5), ex(8), ex(7), ex(6)}
                                coloreA = {Color.Yellow}
                                coloreS = {Color.GreenYellow}
                                p_ass_vert_l2_12(5, 120, 210, 70, 28, 300, 50, 12, testi1, testi2, coloreA, coloreS)
                                HandleLevelTwoEvent({4, 1, 3, 5, 2, 6, 9, 8, 7})
                        End Select
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub

    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            Case "inizio"
                                Dim testo, spieg As String
                                Dim x As Integer
                                x = 90
                                testo = "Metti in ordine di grandezza queste misure, partendo dalla più piccola."
                                spieg = spieg_ass_im
                                p_cons8(testo, x, 12, 10, 9, True, spieg, 1)
                                Dim testi1, testi2, coloreA, coloreS, ex As Object
                                testi1 = {"1", "2", "3", "4", "5", "6", "7", "8", "9"}
                                ' The symbols are listed in ascending order, so as in exercise 4,
                                ' ex(k) belongs at label k+1 and the shared shuffle and answer
                                ' array still apply.
                                ex = {"mg", "cg", "dg", "g", "dag", "hg", "kg", "q", "t"}
                                testi2 = {ex(3), ex(0), ex(2), ex(4), ex(1), ex(5), ex(8), ex(7), ex(6)}
                                coloreA = {Color.Yellow}
                                coloreS = {Color.GreenYellow}
                                p_ass_vert_l2_12(100, 120, 70, 70, 35, 200, 50, 18, testi1, testi2, coloreA, coloreS)
                                HandleLevelTwoEvent({4, 1, 3, 5, 2, 6, 9, 8, 7})
                        End Select
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub

    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                            Case "inizio"
                                ' Unlike the card exercises above, this one calls scarica_es
                                ' before building its own layout.
                                scarica_es()
                                Dim posy1 As Integer
                                Dim posy1_A, posx1_A As Object
                                Dim testo As String
                                Dim coloreA, testiA As Object
                                testo = "Completa queste equivalenze aggiungendo l'unità di misura adatta."
                                Dim t1, t2, t3, t4, t5, t6, t7, t8, t9, t10, t11, t12, t13, t14, t15, t16, t17, t18, t19, t20, t21 As String
                                ' t1 is already complete and serves as the example; t2 to t21 end
                                ' after "1 ", leaving the unit for the user to type.
                                t1 = "10 mg = 1 cg"
                                t2 = "10 cg = 1 "
                                t3 = "10 dg = 1 "
                                t4 = "10 g = 1 "
                                t5 = "10 dag = 1 "
                                t6 = "10 hg = 1 "
                                t7 = "100 mg = 1 "
                                t8 = "100 cg = 1 "
                                t9 = "100 dg = 1 "
                                t10 = "100 g = 1 "
                                t11 = "100 dag = 1 "
                                t12 = "1.000 mg = 1 "
                                t13 = "1.000 cg = 1 "
                                t14 = "1.000 dg = 1 "
                                t15 = "1.000 g = 1 "
                                t16 = "10.000 mg = 1 "
                                t17 = "10.000 cg = 1 "
                                t18 = "10.000 dg=1 "
                                t19 = "100 kg=1 "
                                t20 = "1000 kg=1 "
                                t21 = "10 q=1 "
                                ' This gives 21 texts, and the 7 and 3 passed to calc_posx and
                                ' calc_posy below multiply to 21.
                                testiA = {t1, t2, t3, t4, t5, t6, t7, t8, t9, t10, t11, t12, t13, t14, t15, t16, t17, t18, t19, t20, t21}
                                p_cons8(testo, 110, 14, 10, 3, True, spieg_scrivi_tab_mezzo_t_6, 1)
                                Dim posx_A(0), posy_A(0) As Integer
                                Dim testi_B() As String
                                Dim areg_A() As Integer
                                ' These are the indices 2 to 21 of testiA that need an answer,
                                ' skipping the finished t1; there are 20 entries, one for each
                                ' item in testi_B.
                                areg_A = {2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21}
                                posx_A = {170}
                                posy_A = {25}
                                posx1_A = calc_posx(10, 180, 7, 3)
                                posy1_A = calc_posy(130, 60, 7, 3)
                                coloreA = {Color.Yellow}
                                posy1 = 12
                                p_t_7(posy_A, posx_A, posx1_A, posy1_A, testiA, posy1, coloreA)
                                ' testi_B(i) is the answer for testiA(areg_A(i)). For example,
                                ' index 0 gives "dg" for t2 "10 cg = 1 ", index 5 gives "dg" for
                                ' t7 "100 mg = 1 ", and the last entry, "t", answers t21 "10 q=1
                                ' ".
                                testi_B = {"dg", "g", "dag", "hg", "kg", "dg", "g", "dag", "hg", "kg", "g", "dag", "hg", "kg", "dag", "hg", "kg", "q", "t", "t"}
                                att_scrivi_tab_t_3(testi_B, areg_A, ResultTable, True)
                        End Select
                    Case Is > 1
                        ' Later sub-steps call the checker with four zeros instead of the answer
                        ' list and indices.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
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

#Region "inizio intervento"
    Sub inizio()
        ' If the back button is hidden, the screen is set up through p_schermo. If it is shown,
        ' n_intervento is cleared, scarica_tutto unloads everything, and ritorno replays the
        ' exercise held in esercx without resetting the step counters.
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = Nothing
                scarica_tutto()
                ritorno()
        End Select
    End Sub

    Public Sub prep_int()
        'mettere sempre per ultimo.
        '*** inizio ***REGISTRO ESERCIZI SVOLTI
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        ' Entries 1 to 7 are set to 1 and entries 8 to 12 to 0; the last entry set to 1 matches
        ' ult_eserc = 7 below.
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        '*** inizio ***ULTIMO ESERCIZIO
        ult_eserc = 7

        '*** inizio ***ESERCIZIO INIZIALE
        esercx = 1
        ' Each exercise draws only at ActivityStep = 1 and sotto_es = 1, so these resets, with
        ' esercx = 1 and AttemptCount = 0, make the next dispatch build exercise 1 from its start.
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ' Called only after the register, last exercise and step counters above are set, in line
        ' with the note at the top of this method.
        prep_intervento()
    End Sub
    Public Sub ritorno_int()
        ' Public entry point that reaches the private dispatcher below.
        ritorno()
    End Sub

#End Region

    Private Sub ritorno()
        ' This is the number of exercises left to show: with ult_eserc = 7 and esercx = 3 the box
        ' reads 4, and on exercise 7 it reads 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' A value of esercx outside 1 to 12 matches no Case, so only the counter above is updated.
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
