''' <summary>
''' Drives a sequence of metric length exercises, choosing the exercise from esercx and the part
''' within it from ActivityStep. Each part has a setup branch for sotto_es = 1 that runs only when
''' memorizza returns "inizio". That branch draws the prompt with p_cons8, then a fill-in table,
''' multiple-choice buttons or matching labels, and registers the expected answers with the matching
''' routine. For sotto_es above 1, the same answer routine is called with zero arguments. prep_int
''' resets the counters and the part counts before prep_intervento, while inizio and ritorno_int
''' re-enter through ritorno, which updates the remaining-exercise counter and dispatches.
''' </summary>
Module MetricConversionExercises
    ''' <summary>
    ''' Has four parts: a ten-row table converting dm, cm and mm to metres, then three single-answer
    ''' questions on which operation converts each of them to metres. These four cases must match
    ''' the part count 4 stored in eserc(1).
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' The setup runs only when memorizza returns "inizio"; any other return
                        ' leaves the screen as it is.
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            ' Called only at the start of parts that draw a fresh table; the
                            ' question parts that follow in this exercise skip it.
                            scarica_es()
                            p_cons8("Completa queste equivalenze.", 110, 18, 10, 3, True, spieg_scrivi_tab_mezzo_t_6, 1)
                            ' Ten yellow prompts; the ith string pairs with the ith expected
                            ' answer in the next call.
                            p_t_7({35}, {250}, calc_posx(10, 50, 10, 1), calc_posy(130, 40, 10, 1), {"20 dm = .. m", "40 dm = .. m", "400 dm = .. m", "350 dm = .. m", "200 cm = .. m", "400 cm = .. m", "7500 cm = .. m", "2000 mm = .. m", "25000 mm = .. m", "325000 mm = .. m"}, 14, {Color.Yellow})
                            ' Each answer is the source value divided by 10, 100 or 1000, e.g.
                            ' "7500 cm" gives 7500 / 100 = 75. The list 1..10 ties each answer to
                            ' its prompt row, so reordering either array needs the same change in
                            ' the other.
                            att_scrivi_tab_mezzo_t_6({"2", "4", "40", "35", "2", "4", "75", "2", "25", "325"}, {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}, ResultTable, {" x", " x", " x", " x", " x", " x", " x", " x", " x", " x"}, {2, 2, 2, 2, 2, 2, 2, 2, 2, 2}, True)
                        End If
                    Case Is > 1
                        ' Later sub-steps pass zeros in place of the answer data given at setup.
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra DECIMETRI e METRI?", 110, 14, 10, 3, True, "", 3)
                            ' Four choice buttons; att_risposte_c({1}) marks the first, dividing
                            ' by 10, as correct, since 1 dm is a tenth of a metre.
                            PrepareChoices({60}, {250}, calc_posx(300, 180, 4, 1), calc_posy(230, 60, 4, 1), 12, {"Si divide per 10", "Si divide per 100", "Si divide per 1000", "Si moltlipica per 10"})
                            att_risposte_c({1}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            ' Hides Cells 1 to 4 before laying out the new choices; SharedIndex is
                            ' not a local variable, so the loop leaves it at 5.
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            p_cons8("RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra CENTIMETRI e METRI?", 110, 14, 10, 3, True, "", 3)
                            PrepareChoices({60}, {250}, calc_posx(300, 180, 4, 1), calc_posy(230, 60, 4, 1), 12, {"Si divide per 10", "Si divide per 100", "Si divide per 1000", "Si moltlipica per 100"})
                            ' Index 2 selects dividing by 100, as 1 cm is a hundredth of a metre.
                            att_risposte_c({2}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            p_cons8("RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra MILLIMETRI e METRI?", 110, 14, 10, 3, True, "", 3)
                            PrepareChoices({60}, {250}, calc_posx(300, 180, 4, 1), calc_posy(230, 60, 4, 1), 12, {"Si divide per 10", "Si divide per 100", "Si divide per 1000", "Si moltlipica per 1000"})
                            ' Index 3 selects dividing by 1000 for millimetres to metres.
                            att_risposte_c({3}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, True)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Has the same four-part layout as esercizio01 but converts among cm, dm and mm. The table
    ''' answers come from dividing by 10 or 100, e.g. "1300 mm = .. dm" expects 1300 / 100 = 13.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Completa queste equivalenze.", 110, 18, 10, 3, True, spieg_scrivi_tab_mezzo_t_6, 1)
                            p_t_7({35}, {250}, calc_posx(10, 50, 10, 1), calc_posy(130, 40, 10, 1), {"20 cm = .. dm", "40 cm = .. dm", "400 cm = .. dm", "300 mm = .. dm", "200 mm = .. dm", "600 mm = .. dm", "1300 mm = .. dm", "350 mm = .. cm", "500 mm = .. cm", "320 mm = .. cm"}, 14, {Color.Yellow})
                            att_scrivi_tab_mezzo_t_6({"2", "4", "40", "3", "2", "6", "13", "35", "50", "32"}, {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}, ResultTable, {" xx", " xx", " xx", " xx", " xx", " xx", " xx", " xx", " xx", " xx"}, {2, 2, 2, 2, 2, 2, 2, 2, 2, 2}, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra CENTIMETRI e DECIMETRI?", 110, 14, 10, 3, True, "", 3)
                            PrepareChoices({60}, {250}, calc_posx(300, 180, 4, 1), calc_posy(230, 60, 4, 1), 12, {"Si divide per 10", "Si divide per 100", "Si divide per 1000", "Si moltlipica per 10"})
                            att_risposte_c({1}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            p_cons8("RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra MILLIMETRI e DECIMETRI?", 110, 14, 10, 3, True, "", 3)
                            PrepareChoices({60}, {250}, calc_posx(300, 180, 4, 1), calc_posy(230, 60, 4, 1), 12, {"Si divide per 10", "Si divide per 100", "Si divide per 1000", "Si moltlipica per 100"})
                            ' Millimetres to decimetres is a factor of 100, so index 2 is correct.
                            att_risposte_c({2}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            p_cons8("RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra MILLIMETRI e CENTIMETRI?", 110, 14, 10, 3, True, "", 3)
                            PrepareChoices({60}, {250}, calc_posx(300, 180, 4, 1), calc_posy(230, 60, 4, 1), 12, {"Si divide per 10", "Si divide per 100", "Si divide per 1000", "Si moltlipica per 1000"})
                            ' Millimetres to centimetres is a factor of 10, so the first choice is
                            ' correct again even though the fourth text mentions 1000.
                            att_risposte_c({1}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, True)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Has two parts: first the learner clicks every conversion that needs a division, then picks
    ''' when multiplication applies.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Per risolvere un'equivalenza si deve moltiplicare per 10, 100,1000 ecc., oppure dividere per 10, 100, 1000 ecc.." & vbCr & "Indica con un clic le equivalenze in cui si deve dividere.", 110, 14, 10, 3, True, spieg_scrivi_tab_mezzo_t_6, 1)
                            PrepareChoices({35}, {250}, calc_posx(10, 50, 10, 1), calc_posy(130, 40, 10, 1), 12, {"20 cm = .. dm", "40 cm = .. dm", "400 cm = .. dm", "300 mm = .. dm", "200 mm = .. dm", "3 dm = .. cm", "13 dm = .. cm", "4 cm = .. mm", "6 cm = .. mm", "12 dm = .. mm"})
                            ' Items 1 to 5 go from a smaller unit to a larger one (cm or mm to dm)
                            ' and need division. Items 6 to 10 go from a larger unit to a smaller
                            ' one and need multiplication, so only the first five indices are
                            ' listed.
                            att_risposte_c({1, 2, 3, 4, 5}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("RIFLETTO:per risolvere un'equivalenza si deve moltiplicare o dividere per 10, 100,1000 ecc.." & vbCr & "Qundo si deve moltiplicare? Scegli la giusta risposta tra i due pulsanti di destra.", 110, 14, 10, 3, True, "", 3)
                            ' With two longer answers, the first size array becomes 120 and both
                            ' position helpers are given a count of 2 instead of 4.
                            PrepareChoices({120}, {250}, calc_posx(300, 180, 2, 1), calc_posy(230, 120, 2, 1), 12, {"Quando nel primo termine dell'equivalenza c'è un'unità di misura più grande di quella che c'è nel secondo termine.", "Quando nel primo termine dell'equivalenza c'è un'unità di misura più piccola di quella che c'è nel secondo termine."})
                            att_risposte_c({11}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' One matching part: six yellow decimal amounts in metres, and six green verbal readings
    ''' placed in shuffled order.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Come si leggono le misure scritte nei cartellini gialli? Associa ad ogni cartellino giallo il corrispondente cartellino verde.", 90, 14, 10, 9, True, spieg_ass_im, 3)
                            ' Kept in the same order as the yellow labels, so t_ass_l(i) is the
                            ' reading of yellow label i + 1.
                            Dim t_ass_l As Object = {"un decimo di metro", "un centesimo di metro", "un millesimo di metro", "due decimi di metro", "due centesimi di metro", "due millesimi di metro"}
                            ' The green column is built by indexing t_ass_l out of order, which
                            ' shuffles it.
                            p_ass_vert_l2_12(10, 130, 100, 200, 25, 330, 70, 12,
                                                          {"0,1 m =", "0,01 m =", "0,001 m =", "0,2 m =", "0,02 m =", "0,002 m ="},
                                             {t_ass_l(1), t_ass_l(0), t_ass_l(2), t_ass_l(4), t_ass_l(3), t_ass_l(5)},
                                             {Color.Yellow},
                                             {Color.GreenYellow})
                            ' Entry k is the yellow label matching green label k, which is the
                            ' t_ass_l index used at position k plus one. For example, green 1 is
                            ' t_ass_l(1), "un centesimo di metro", which matches yellow 2, "0,01 m
                            ' =".
                            HandleLevelTwoEvent({2, 1, 3, 5, 4, 6})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same matching layout as esercizio04, pairing decimal metres with dm, cm and mm.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Associa ad ogni cartellino giallo il cartellino verde che indica la stessa misura.", 90, 14, 10, 9, True, spieg_ass_im, 3)
                            Dim t_ass_l As Object = {"1 dm", "1 cm", "1 mm", "2 dm", "2 cm", "2 mm"}
                            p_ass_vert_l2_12(60, 130, 120, 120, 30, 330, 70, 14,
                                                          {"0,1 m =", "0,01 m =", "0,001 m =", "0,2 m =", "0,02 m =", "0,002 m ="},
                                             {t_ass_l(3), t_ass_l(0), t_ass_l(2), t_ass_l(4), t_ass_l(1), t_ass_l(5)},
                                             {Color.Yellow},
                                             {Color.GreenYellow})
                            ' Green 1 is t_ass_l(3), "2 dm", which matches yellow 4, "0,2 m =", so
                            ' the list starts with 4. Any reordering of the green column needs
                            ' this list rebuilt the same way.
                            HandleLevelTwoEvent({4, 1, 3, 5, 2, 6})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' A single table part converting decimetres to metres by dividing by 10, with the first row
    ''' already solved in its prompt.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui queste equivalenze tra decimetri e metri. Ricorda che basta dividere per 10. (In 2 equivalenze viene suggerito il risultato.)", 110, 14, 10, 3, True, spieg_scrivi_tab_mezzo_t_6, 1)
                            p_t_7({35}, {250}, calc_posx(10, 50, 10, 1), calc_posy(130, 40, 10, 1), {"2 dm = 0,2 m", "4 dm = .. m", "6 dm = .. m", "9 dm = .. m", "10 dm = .. m (1)", "12 dm = .. m (1,2)", "17 dm = .. m", "28 dm = .. m", "67 dm = .. m", "80 dm = .. m"}, 14, {Color.Yellow})
                            ' Nine answers cover rows 2 to 10; row 1 already shows "2 dm = 0,2 m",
                            ' so it is left out of both lists. For example, row 8 "28 dm" expects
                            ' 28 / 10 = "2,8", written with a decimal comma. The fourth and fifth
                            ' hint strings are longer than the rest and belong to rows 5 and 6,
                            ' whose prompts carry the suggested result in brackets.
                            att_scrivi_tab_mezzo_t_6({"0,4", "0,6", "0,9", "1", "1,2", "1,7", "2,8", "6,7", "8"}, {2, 3, 4, 5, 6, 7, 8, 9, 10}, ResultTable, {" x", " x", " x", " xxxxx", " xxxxxxx", " x", " x", " x", " x"}, {2, 2, 2, 2, 2, 2, 2, 2, 2}, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same layout as esercizio06 for centimetres, dividing by 100, e.g. "67 cm" expects
    ''' "0,67".
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui queste equivalenze tra centimetri e metri. Ricorda che basta dividere per 100. (In 2 equivalenze viene suggerito il risultato.)", 110, 14, 10, 3, True, spieg_scrivi_tab_mezzo_t_6, 1)
                            p_t_7({35}, {250}, calc_posx(10, 50, 10, 1), calc_posy(130, 40, 10, 1), {"2 cm = 0,02 m", "4 cm = .. m", "6 cm = .. m", "9 cm = .. m", "10 cm = .. m (0,1)", "12 cm = .. m (0,12)", "17 cm = .. m", "28 cm = .. m", "67 cm = .. m", "80 cm = .. m"}, 14, {Color.Yellow})
                            ' As in esercizio06, the index list starts at 2 because row 1 shows
                            ' its own result.
                            att_scrivi_tab_mezzo_t_6({"0,04", "0,06", "0,09", "0,1", "0,12", "0,17", "0,28", "0,67", "0,8"}, {2, 3, 4, 5, 6, 7, 8, 9, 10}, ResultTable, {" x", " x", " x", " xxxxxxx", " xxxxxxxx", " x", " x", " x", " x"}, {2, 2, 2, 2, 2, 2, 2, 2, 2}, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same layout for millimetres, dividing by 1000, e.g. "28 mm" expects "0,028".
    ''' </summary>
    Private Sub esercizio08()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui queste equivalenze tra millimetri e metri. Ricorda che basta dividere per 1000. (In 2 equivalenze viene suggerito il risultato.)", 110, 14, 10, 3, True, spieg_scrivi_tab_mezzo_t_6, 1)
                            p_t_7({35}, {250}, calc_posx(10, 50, 10, 1), calc_posy(130, 40, 10, 1), {"2 mm = 0,002 m", "4 mm = .. m", "6 mm = .. m", "9 mm = .. m", "10 mm = .. m (0,01)", "12 mm = .. m (0,012)", "17 mm = .. m", "28 mm = .. m", "67 mm = .. m", "80 mm = .. m"}, 14, {Color.Yellow})
                            ' The answer and hint arrays hold nine entries each, one per row from
                            ' 2 to 10.
                            att_scrivi_tab_mezzo_t_6({"0,004", "0,006", "0,009", "0,01", "0,012", "0,017", "0,028", "0,067", "0,08"}, {2, 3, 4, 5, 6, 7, 8, 9, 10}, ResultTable, {" x", " x", " x", " xxxxxxxx", " xxxxxxxxx", " x", " x", " x", " x"}, {2, 2, 2, 2, 2, 2, 2, 2, 2}, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' An ordering task done as a matching: yellow labels "1" to "7" are ranks from the smallest
    ''' unit to the largest, and each green unit must be joined to its rank.
    ''' </summary>
    Private Sub esercizio09()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            p_cons8("Metti in ordine di grandezza queste misure, partendo dalla più piccola.", 90, 14, 10, 9, True, spieg_ass_im, 3)
                            ' Listed from smallest to largest, so index + 1 is the rank of each
                            ' unit.
                            Dim t_ass_l As Object = {"mm", "cm", "dm", "m", "dam", "hm", "km"}
                            p_ass_vert_l2_12(60, 130, 120, 120, 30, 330, 70, 14,
                                                          {"1", "2", "3", "4", "5", "6", "7"},
                                             {t_ass_l(3), t_ass_l(0), t_ass_l(6), t_ass_l(2), t_ass_l(4), t_ass_l(1), t_ass_l(5)},
                                             {Color.Yellow},
                                             {Color.GreenYellow})
                            ' Entry k is the rank of green label k; green 3 is t_ass_l(6), "km",
                            ' so the third entry is 7.
                            HandleLevelTwoEvent({4, 1, 7, 3, 5, 2, 6})
                        End If
                    Case Is > 1
                        HandleLevelTwoEvent(0)
                End Select
        End Select
    End Sub
    Private Sub esercizio10()

    End Sub
    Private Sub esercizio11()

    End Sub
    Private Sub esercizio12()

    End Sub
    ''' <summary>
    ''' Chooses between the start screen and resuming. With BackButton hidden it calls p_schermo.
    ''' Otherwise it clears n_intervento, calls scarica_tutto and redraws the current exercise
    ''' through ritorno, leaving esercx and ActivityStep unchanged.
    ''' </summary>
    Public Sub inizio()
        Select Case MainForm.BackButton.Visible
            Case False : p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub
    Public Sub prep_int()
        ' Each eserc(n) holds the part count of exercise n and must equal the number of
        ' ActivityStep cases that exercise handles: 4, 4 and 2 for the first three exercises, and
        ' 1 for exercises 4 to 9.
        eserc(1) = 4 '800 : 4 parti   teoria
        eserc(2) = 4 '801 : 4 parti   teoria
        eserc(3) = 2 '802 : 2 parti   teoria
        eserc(4) = 1 '803 : 1 parte   teoria
        eserc(5) = 1 '804 : 1 parte-teoria valore posizionale
        eserc(6) = 1 '805 : 1 parte
        eserc(7) = 1 '805 : 1 parte   ESEMPI da 806 a 808
        eserc(8) = 1 '805 : 1 parte
        eserc(9) = 1 '805 : 1 parte
        ' Exercises 10 to 12 get zero parts, and ult_eserc is set to 9 just below.
        eserc(10) = 0 : eserc(11) = 0 : eserc(12) = 0
        ult_eserc = 9
        ' The position counters are reset to the first part of the first exercise, with no
        ' attempts, before prep_intervento is called, so it sees the reset values.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    Public Sub ritorno_int()
        ritorno()
    End Sub
    ''' <summary>
    ''' Shared re-entry point: it shows how many exercises remain after the current one, then runs
    ''' the procedure for esercx. An esercx outside 1 to 12 matches no case, and nothing is drawn.
    ''' </summary>
    Private Sub ritorno()
        ' For example, with ult_eserc 9 and esercx 3 the counter shows 6; on exercise 9 it shows
        ' 0.
        MainForm.conta_es.text = ult_eserc - esercx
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
