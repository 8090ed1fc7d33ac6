''' <summary>
''' Builds and replays a set of decimal-counting table exercises in which the pupil continues each
''' row by repeatedly adding or subtracting one hundredth, one tenth or one unit, with numbers
''' written as strings with a decimal comma. prep_int resets the progress state and enables
''' exercises 1 to 6 before calling prep_intervento, while inizio and ritorno_int both lead to
''' ritorno, which refreshes the remaining-exercise counter and dispatches on esercx. Each populated
''' exercise does its work only when ActivityStep and sotto_es are 1 and memorizza returns "inizio":
''' it shows the instruction, lays out a 5 by 5 grid whose first row is a solved example, and hands
''' the expected answers to att_scrivi_tab_t_3. The shared globals ActivityStep, sotto_es, esercx
''' and ult_eserc therefore have to hold the right values before ritorno runs.
''' </summary>
Module DecimalCountingExercises
    Private Sub esercizio01()
        ' Only activity step 1 does anything here; any other ActivityStep value falls through the
        ' Select without effect.
        Select Case ActivityStep
            Case = 1
                ' The grid set-up below happens only in sub-step 1; any later sub-step only makes
                ' the zero-argument call to att_scrivi_tab_t_3.
                Select Case sotto_es
                    Case = 1
                        ' memorizza is called twice, each time with a single True flag in a
                        ' different position (twelfth here, fourteenth on the next line); only the
                        ' first result, at, decides whether the table is built.
                        Dim at = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim aq = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        ' The test is on the exact string "inizio"; any other return value skips
                        ' the whole set-up, so this method then draws nothing.
                        If at = "inizio" Then
                            Dim tx = "Completa le righe aggiungendo sempre 1 centesimo ai numeri di partenza come vedi nell'esempio già svolto della prima riga."
                            Dim tp = spieg_scrivi
                            ' The instruction text and the value of spieg_scrivi go to p_cons8
                            ' with the same layout numbers 90, 18 and 12 in every exercise of this
                            ' module.
                            p_cons8(tx, 90, 18, 12, 1, True, tp, 1)
                            Dim ddt = {Color.Black}
                            ' The point size 18 is multiplied by HeightScale; ddt and aax are
                            ' one-element arrays, a single colour and a single font passed next to
                            ' the 25-cell data.
                            Dim aax = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            ' a and b are likewise one-element arrays (95 and 45), and j and k
                            ' come from calc_posx and calc_posy with the same 105, 5, 5 arguments
                            ' and starting values 10 and 110; all four go to PrepareTable
                            ' unchanged.
                            Dim a = {95}
                            Dim b = {45}
                            Dim j = calc_posx(10, 105, 5, 5)
                            Dim k = calc_posy(110, 105, 5, 5)
                            ' The 25 colours are read row by row as a 5 by 5 grid: positions 1, 6,
                            ' 11, 16 and 21 (counting from 1), the first column, are cyan and
                            ' match the starting numbers, while the other twenty cells are yellow.
                            Dim ddd = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                            ' The first row is a solved example (0,07 plus a hundredth each step
                            ' gives 0,08, 0,09, 0,1, 0,11); rows 2 to 5 carry only a starting
                            ' value, and their four empty strings are the cells left for the
                            ' pupil. Trailing zeros are dropped, so 0,10 is written 0,1.
                            Dim dd = {"0,07", "0,08", "0,09", "0,1", "0,11",
                                      "0,98", "", "", "", "",
                                      "9,98", "", "", "", "",
                                      "99,98", "", "", "", "",
                                      "0,09", "", "", "", ""}
                            ' dd and ddd are built in the same row-major order with 25 entries
                            ' each, so one index names the same cell in both arrays.
                            PrepareTable(b, a, dd, j, k, ddd, ddt, aax)
                            ' Expected answers, four per row in row order: from 0,98 adding a
                            ' hundredth gives 0,99, 1, 1,01, 1,02, and 99,98 gives 99,99, 100,
                            ' 100,01, 100,02, so the rows cross the units, tens and hundreds
                            ' boundaries.
                            Dim nr1 = {"0,99", "1", "1,01", "1,02", "9,99", "10", "10,01", "10,02", "99,99", "100", "100,01", "100,02", "0,1", "0,11", "0,12", "0,13"}
                            ' Each entry is the cell number of the answer at the same position in
                            ' nr1: row r, column c is cell 5*(r-1)+c, so row 2, columns 2 to 5 are
                            ' cells 7 to 10, and the first-column cells 11, 16 and 21 are skipped.
                            ' Both arrays hold 16 entries in the same order.
                            Dim cr1 = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                            ' The same 16 cell numbers are used in every exercise of this module;
                            ' only the answer strings change, and ResultTable and True are passed
                            ' with them each time.
                            att_scrivi_tab_t_3(nr1, cr1, ResultTable, True)
                        End If
                    Case > 1
                        ' Later sub-steps pass four zeros where sub-step 1 passes the answers, the
                        ' cell numbers, ResultTable and True.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio02()
        Select Case ActivityStep
            Case = 1
                Select Case sotto_es
                    Case = 1
                        Dim at = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim aq = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If at = "inizio" Then
                            Dim tx = "Completa le righe togliendo sempre 1 centesimo ai numeri di partenza come vedi nell'esempio già svolto della prima riga."
                            Dim tp = spieg_scrivi
                            p_cons8(tx, 90, 18, 12, 2, True, tp, 1)
                            Dim ddt = {Color.Black}
                            Dim aax = {New Font("Arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim a = {95}
                            Dim b = {45}
                            Dim j = calc_posx(10, 105, 5, 5)
                            Dim k = calc_posy(110, 105, 5, 5)
                            Dim ddd = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                            ' Same 5 by 5 layout, written four or more entries per source line:
                            ' the example row 0,32 to 0,28 steps down by a hundredth, and the
                            ' starts 0,42, 2,02, 10,02 and 100,02 fall on cells 6, 11, 16 and 21.
                            Dim dd = {"0,32", "0,31", "0,3", "0,29", "0,28", "0,42", "", "", "", "",
                                      "2,02", "", "", "", "", "10,02", "", "", "", "",
                                      "100,02", "", "", "", ""}
                            PrepareTable(b, a, dd, j, k, ddd, ddt, aax)
                            ' Subtracting a hundredth from 2,02 gives 2,01, 2, 1,99, 1,98, so each
                            ' row passes a whole number on the way down; 100,02 ends at 99,98.
                            Dim nr1 = {"0,41", "0,4", "0,39", "0,38", "2,01", "2", "1,99", "1,98", "10,01", "10", "9,99", "9,98", "100,01", "100", "99,99", "99,98"}
                            Dim cr1 = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                            att_scrivi_tab_t_3(nr1, cr1, ResultTable, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio03()
        Select Case ActivityStep
            Case = 1
                Select Case sotto_es
                    Case = 1
                        Dim at = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim aq = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If at = "inizio" Then
                            Dim tx = "Completa le righe aggiungendo sempre 1 decimo ai numeri di partenza come vedi nell'esempio già svolto della prima riga."
                            Dim tp = spieg_scrivi
                            p_cons8(tx, 90, 18, 12, 3, True, tp, 1)
                            Dim ddt = {Color.Black}
                            Dim aax = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim a = {95}
                            Dim b = {45}
                            Dim j = calc_posx(10, 105, 5, 5)
                            Dim k = calc_posy(110, 105, 5, 5)
                            Dim ddd = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                            ' The example row 0,7, 0,8, 0,9, 1, 1,1 adds a tenth each step; the
                            ' third start, 9,9, reaches 10 after one step.
                            Dim dd = {"0,7", "0,8", "0,9", "1", "1,1",
                                      "0,8", "", "", "", "",
                                      "9,9", "", "", "", "",
                                      "9,99", "", "", "", "",
                                      "99,99", "", "", "", ""}
                            PrepareTable(b, a, dd, j, k, ddd, ddt, aax)
                            ' Adding a tenth to a start with two decimal places keeps the
                            ' hundredths digit: 9,99 gives 10,09, 10,19, 10,29, 10,39, and 99,99
                            ' gives 100,09 up to 100,39.
                            Dim nr1 = {"0,9", "1", "1,1", "1,2", "10", "10,1", "10,2", "10,3", "10,09", "10,19", "10,29", "10,39", "100,09", "100,19", "100,29", "100,39"}
                            Dim cr1 = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                            att_scrivi_tab_t_3(nr1, cr1, ResultTable, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio04()
        Select Case ActivityStep
            Case = 1
                Select Case sotto_es
                    Case = 1
                        Dim at = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim aq = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If at = "inizio" Then
                            Dim tx = "Completa le righe togliendo sempre 1 decimo ai numeri di partenza come vedi nell'esempio già svolto della prima riga."
                            Dim tp = spieg_scrivi
                            p_cons8(tx, 90, 18, 12, 4, True, tp, 1)
                            Dim ddt = {Color.Black}
                            Dim aax = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim a = {95}
                            Dim b = {45}
                            Dim j = calc_posx(10, 105, 5, 5)
                            Dim k = calc_posy(110, 105, 5, 5)
                            Dim ddd = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                            ' The first source line holds six entries, the example row plus the
                            ' row-2 start 1,3, and the next line only that row's four blanks; the
                            ' total is still 25, and the starts 1,3, 10,3, 10,33 and 100,03 fall
                            ' on cells 6, 11, 16 and 21.
                            Dim dd = {"2,3", "2,2", "2,1", "2", "1,9", "1,3",
                                      "", "", "", "",
                                      "10,3", "", "", "", "",
                                      "10,33", "", "", "", "",
                                      "100,03", "", "", "", ""}
                            PrepareTable(b, a, dd, j, k, ddd, ddt, aax)
                            ' Subtracting a tenth: 10,33 gives 10,23, 10,13, 10,03, 9,93, and
                            ' 100,03 drops below 100 at the first step to 99,93.
                            Dim nr1 = {"1,2", "1,1", "1", "0,9", "10,2", "10,1", "10", "9,9", "10,23", "10,13", "10,03", "9,93", "99,93", "99,83", "99,73", "99,63"}
                            Dim cr1 = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                            att_scrivi_tab_t_3(nr1, cr1, ResultTable, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio05()
        Select Case ActivityStep
            Case = 1
                Select Case sotto_es
                    Case = 1
                        Dim at = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim aq = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If at = "inizio" Then
                            Dim tx = "Completa le righe aggiungendo sempre 1 ai numeri di partenza come vedi nell'esempio già svolto della prima riga."
                            Dim tp = spieg_scrivi
                            p_cons8(tx, 90, 18, 12, 4, True, tp, 1)
                            Dim ddt = {Color.Black}
                            Dim aax = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim a = {95}
                            Dim b = {45}
                            Dim j = calc_posx(10, 105, 5, 5)
                            Dim k = calc_posy(110, 105, 5, 5)
                            Dim ddd = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                    Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                            ' The example row adds one unit, from 0,6 up to 4,6; the other starts
                            ' reuse the values 0,8, 9,9, 9,99 and 99,99 from exercise 3.
                            Dim dd = {"0,6", "1,6", "2,6", "3,6", "4,6",
                                      "0,8", "", "", "", "",
                                      "9,9", "", "", "", "",
                                      "9,99", "", "", "", "",
                                      "99,99", "", "", "", ""}
                            PrepareTable(b, a, dd, j, k, ddd, ddt, aax)
                            ' Adding 1 changes only the whole part: 9,9 gives 10,9, 11,9, 12,9,
                            ' 13,9, and 99,99 gives 100,99 up to 103,99.
                            Dim nr1 = {"1,8", "2,8", "3,8", "4,8", "10,9", "11,9", "12,9", "13,9", "10,99", "11,99", "12,99", "13,99", "100,99", "101,99", "102,99", "103,99"}
                            Dim cr1 = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                            att_scrivi_tab_t_3(nr1, cr1, ResultTable, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio06()
        Select Case ActivityStep
            Case = 1
                Select Case sotto_es
                    Case = 1
                        Dim at = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim aq = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If at = "inizio" Then
                            Dim tx = "Completa le righe togliendo sempre 1 ai numeri di partenza come vedi nell'esempio già svolto della prima riga."
                            Dim tp = spieg_scrivi
                            p_cons8(tx, 90, 18, 12, 4, True, tp, 1)
                            Dim ddt = {Color.Black}
                            Dim aax = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim a = {95}
                            Dim b = {45}
                            Dim j = calc_posx(10, 105, 5, 5)
                            Dim k = calc_posy(110, 105, 5, 5)
                            Dim ddd = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow,
                                       Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                            ' The example row takes one unit away each step, from 6,3 down to 2,3;
                            ' the starts 9,3, 13,3, 10,33 and 103,03 are cells 6, 11, 16 and 21.
                            Dim dd = {"6,3", "5,3", "4,3", "3,3", "2,3",
                                      "9,3", "", "", "", "",
                                      "13,3", "", "", "", "",
                                      "10,33", "", "", "", "",
                                      "103,03", "", "", "", ""}
                            PrepareTable(b, a, dd, j, k, ddd, ddt, aax)
                            ' Each answer is its start minus 1, 2, 3 and 4: 13,3 gives 12,3, 11,3,
                            ' 10,3, 9,3, and 103,03 ends at 99,03.
                            Dim nr1 = {"8,3", "7,3", "6,3", "5,3", "12,3", "11,3", "10,3", "9,3", "9,33", "8,33", "7,33", "6,33", "102,03", "101,03", "100,03", "99,03"}
                            Dim cr1 = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                            att_scrivi_tab_t_3(nr1, cr1, ResultTable, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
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
    ''' When BackButton is hidden, only p_schermo runs; when it is shown, the current exercise is
    ''' replayed through ritorno.
    ''' </summary>
    Public Sub inizio()
        ' The ElseIf test is the exact complement of this one, so exactly one branch runs on every
        ' call.
        If Not MainForm.BackButton.Visible Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            ' n_intervento is cleared and scarica_tutto is called before ritorno, so the exercise
            ' is dispatched only after those two steps.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub
    ''' <summary>
    ''' Every value below is assigned before prep_intervento is called at the end.
    ''' </summary>
    Public Sub prep_int()
        ' Positions 1 to 12 of eserc hold one flag per exercise: 1 for exercises 1 to 6 and 0 for
        ' 7 to 12.
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc equals the number of flags set to 1 above; ritorno shows ult_eserc minus
        ' esercx, so with esercx at 1 the counter reads 5.
        ult_eserc = 6
        ' esercx at 1 selects the first exercise, and ActivityStep and sotto_es at 1 are the only
        ' values for which an exercise builds its table; AttemptCount restarts at 0.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    ''' <summary>
    ''' Public wrapper that lets code outside the module reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises follow the current one, for example 6 - 1 = 5 on the first
        ' exercise and 0 on the sixth; the integer result is converted to text when it is
        ' assigned.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Values 1 to 12 each call their own method; any other esercx value matches no case, so
        ' only the counter changes.
        Select Case esercx
            Case = 1
                esercizio01()
            Case = 2
                esercizio02()
            Case = 3
                esercizio03()
            Case = 4
                esercizio04()
            Case = 5
                esercizio05()
            Case = 6
                esercizio06()
            Case = 7
                esercizio07()
            Case = 8
                esercizio08()
            Case = 9
                esercizio09()
            Case = 10
                esercizio10()
            Case = 11
                esercizio11()
            Case = 12
                esercizio12()
        End Select
    End Sub
End Module
