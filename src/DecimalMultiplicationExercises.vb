''' <summary>
''' Runs a series of decimal-multiplication exercises. prep_int resets the shared counters (eserc,
''' ult_eserc, esercx, ActivityStep, sotto_es, sotto_sotto_es, AttemptCount), and ritorno dispatches
''' on esercx to the matching esercizio routine. Each of esercizio01 to 06 acts only at ActivityStep
''' 1. On sub-step 1, when memorizza returns "inizio", it shows an instruction, lays out the
''' operation with p_operaz, then passes att_operaz_virgola the expected product digits, their grid
''' positions and the comma explanation. inizio either prepares the screen or, with the back button
''' visible, unloads everything and re-enters ritorno.
''' </summary>
Module DecimalMultiplicationExercises


    ''' <summary>
    ''' Comma in the multiplicand only: 43,2 x 12 is computed as 432 x 12 = 5184 and shown as 518,4,
    ''' because the multiplicand has one decimal digit.
    ''' </summary>
    Private Sub esercizio01()

        ' Setup happens only at ActivityStep 1 and sub-step 1. Sub-steps above 1 take the other
        ' branch, and any other ActivityStep does nothing.
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                ' memorizza is called with only its twelfth argument set, to True. The layout
                ' below is built only when it returns "inizio"; any other reply leaves the screen
                ' untouched.
                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then
                    Dim testo As Object = "Esegui questa operazione con la virgola nel moltiplicando. Esegui l'operazione come se la virgola non ci fosse e alla fine metti la virgola al risultato nel punto in cui ti verrà indicato."
                    prep_cons.p_cons8(testo, 120, 16, 12, 2, True, prep_testo.spieg_operaz, 1)
                    ' The three parallel arrays give each of the seven entries a text, a column
                    ' and a row. The multiplicand 4, 3, 2 sits in row 2 and the multiplier 1, 2
                    ' sits right-aligned in row 3, with "x" and "=" in column 6. The comma travels
                    ' with the digit before it, as in "3,".
                    p_operaz(150, 200, 40, 40, 7, 7, {"4", "3,", "2", "x", "1", "2", "="},
                                                                        {3, 4, 5, 6, 4, 5, 6},
                                                                        {2, 2, 2, 2, 3, 3, 3},
                                                                            {3, 2},
                                                                            {4, 6},
                                                                            {4, 4}, 18, 1)
                    Dim testo_virgola As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando, cioè una in questo caso."
                    ' All arrays here have twelve entries. Row 4 holds 432 x 2 = 864, written
                    ' right to left from column 5. Row 5 holds 432 x 1 = 432 shifted one column
                    ' left, with "-" filling column 5. Row 6 holds the product 5184, from column 5
                    ' to column 2. Index 7 is the first product digit and index 11 is the comma,
                    ' placed at column 4 after the "8" to give 518,4. The closing 7, 7 repeat the
                    ' values given to p_operaz.
                    att_operaz_virgola({"4", "6", "8", "-", "2", "3", "4", "4", "8", "1", "5", ","},
                                                        {5, 4, 3, 5, 4, 3, 2, 5, 4, 3, 2, 4},
                                                        {4, 4, 4, 5, 5, 5, 5, 6, 6, 6, 6, 6},
                                                        {7},
                                                        {testo_virgola},
                                                        {11}, 7, 7, 1)
                End If
            ElseIf sotto_es > 1 Then
                ' On later sub-steps the same routine gets zeros in place of every argument
                ' instead of new data.
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Comma in the multiplicand only, with two decimals: 312 x 23 = 7176, shown as 71,76.
    ''' </summary>
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then

                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then
                    Dim testo As Object = "Esegui questa operazione con la virgola nel moltiplicando. Questa operazione ha 2 cifre decimali nel moltiplicando, quindi ci dovranno essere 2 cifre decimali anche nel risultato."
                    prep_cons.p_cons8(testo, 120, 16, 12, 2, True, prep_testo.spieg_operaz, 1)
                    p_operaz(150, 200, 40, 40, 7, 7, {"3,", "1", "2", "x", "2", "3", "="},
                                                                        {3, 4, 5, 6, 4, 5, 6},
                                                                        {2, 2, 2, 2, 3, 3, 3},
                                                                            {3, 2},
                                                                            {4, 6},
                                                                            {4, 4}, 18, 1)
                    Dim testo_virgola As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando, cioè due in questo caso."
                    ' Rows 4 and 5 hold 312 x 3 = 936 and 312 x 2 = 624, the second shifted left;
                    ' row 6 holds 7176. The comma sits at column 3 after the "1", leaving two
                    ' digits to its right.
                    att_operaz_virgola({"6", "3", "9", "-", "4", "2", "6", "6", "7", "1", "7", ","},
                                                        {5, 4, 3, 5, 4, 3, 2, 5, 4, 3, 2, 3},
                                                        {4, 4, 4, 5, 5, 5, 5, 6, 6, 6, 6, 6},
                                                        {7},
                                                        {testo_virgola},
                                                        {11}, 7, 7, 1)
                End If
            ElseIf sotto_es > 1 Then
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Three decimals in the multiplicand: 1,234 x 24 = 29616, shown as 29,616.
    ''' </summary>
    Private Sub esercizio03()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then

                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then
                    Dim testo As Object = "Esegui questa operazione con la virgola nel moltiplicando. Questa operazione ha 3 cifre decimali nel moltiplicando, quindi ci dovranno essere 3 cifre decimali anche nel risultato."
                    prep_cons.p_cons8(testo, 120, 16, 12, 2, True, prep_testo.spieg_operaz, 1)
                    ' There are eight entries here, so the fifth argument becomes 8. The
                    ' multiplicand spans columns 3 to 6, and "x" and "=" move to column 7.
                    p_operaz(150, 200, 40, 40, 8, 7, {"1,", "2", "3", "4", "x", "2", "4", "="},
                                                                        {3, 4, 5, 6, 7, 5, 6, 7},
                                                                        {2, 2, 2, 2, 2, 3, 3, 3},
                                                                            {3, 2},
                                                                            {4, 6},
                                                                            {5, 5}, 18, 1)

                    Dim testo_virgola As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando, cioè tre in questo caso."
                    ' Fifteen entries. Row 4 holds 1234 x 4 = 4936, row 5 holds 1234 x 2 = 2468
                    ' after the "-" at column 6, and row 6 holds 29616. Index 9 is the first
                    ' product digit and index 14 is the comma, at column 3 after the "9".
                    att_operaz_virgola({"6", "3", "9", "4", "-", "8", "6", "4", "2", "6", "1", "6", "9", "2", ","},
                                                        {6, 5, 4, 3, 6, 5, 4, 3, 2, 6, 5, 4, 3, 2, 3},
                                                        {4, 4, 4, 4, 5, 5, 5, 5, 5, 6, 6, 6, 6, 6, 6},
                                                        {9},
                                                        {testo_virgola},
                                                        {14}, 8, 7, 1)

                End If
            ElseIf sotto_es > 1 Then
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Commas in both factors: 32,2 x 3,2 becomes 322 x 32 = 10304, shown as 103,04 because one
    ''' decimal plus one decimal gives two.
    ''' </summary>
    Private Sub esercizio04()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then

                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then
                    Dim testo As Object = "Esegui questa operazione con la virgola nel moltiplicando e nel moltiplicatore. Esegui l'operazione come se le virgole non ci fossero e alla fine metti la virgola al risultato nel punto in cui ti verrà indicato."
                    prep_cons.p_cons8(testo, 120, 14, 12, 2, True, prep_testo.spieg_operaz, 1)
                    ' Both "2," and "3," carry a comma, and the columns start at 4 instead of 3.
                    ' The fifth argument is 8 although there are seven entries.
                    p_operaz(150, 200, 40, 40, 8, 7, {"3", "2,", "2", "x", "3,", "2", "="},
                                                                        {4, 5, 6, 7, 5, 6, 7},
                                                                        {2, 2, 2, 2, 3, 3, 3},
                                                                            {4, 2},
                                                                            {4, 6},
                                                                            {4, 5}, 18, 1)
                    Dim testo_virgola As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando più quelle del moltiplicatore, cioè 2 in questo caso."
                    ' Thirteen entries: the partial products 644 and 966, then the five-digit
                    ' product 10304 in row 6 from column 6 to column 2. Index 7 starts the
                    ' product, and index 12 puts the comma at column 4 after the "3".
                    att_operaz_virgola({"4", "4", "6", "-", "6", "6", "9", "4", "0", "3", "0", "1", ","},
                                                        {6, 5, 4, 6, 5, 4, 3, 6, 5, 4, 3, 2, 4},
                                                        {4, 4, 4, 5, 5, 5, 5, 6, 6, 6, 6, 6, 6},
                                                        {7},
                                                        {testo_virgola},
                                                        {12}, 8, 7, 1)

                End If
            ElseIf sotto_es > 1 Then
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Same digits as esercizio02, but with a comma in the multiplier too: 3,12 x 2,3, so 7176
    ''' becomes 7,176.
    ''' </summary>
    Private Sub esercizio05()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then

                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then
                    Dim testo As Object = "Esegui questa operazione con la virgola nel moltiplicando e nel moltiplicatore. " +
                           "Questa operazione ha 2 cifre decimali nel moltiplicando e una nel moltiplicatore, quindi ci dovranno essere 3 cifre decimali nel risultato."
                    prep_cons.p_cons8(testo, 120, 14, 12, 2, True, prep_testo.spieg_operaz, 1)
                    p_operaz(150, 200, 40, 40, 7, 7, {"3,", "1", "2", "x", "2,", "3", "="},
                                                                        {3, 4, 5, 6, 4, 5, 6},
                                                                        {2, 2, 2, 2, 3, 3, 3},
                                                                            {3, 2},
                                                                            {4, 6},
                                                                            {4, 4}, 18, 1)
                    Dim testo_virgola As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando più quelle del moltiplicatore, cioè tre in questo caso."
                    ' Identical to the answer grid of esercizio02 except for the comma, which
                    ' moves to column 2 after the "7" to leave three decimals.
                    att_operaz_virgola({"6", "3", "9", "-", "4", "2", "6", "6", "7", "1", "7", ","},
                                                        {5, 4, 3, 5, 4, 3, 2, 5, 4, 3, 2, 2},
                                                        {4, 4, 4, 5, 5, 5, 5, 6, 6, 6, 6, 6},
                                                        {7},
                                                        {testo_virgola},
                                                        {11}, 7, 7, 1)

                End If
            ElseIf sotto_es > 1 Then
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If

    End Sub


    ''' <summary>
    ''' 3,534 x 2,4 becomes 3534 x 24 = 84816, shown as 8,4816 because three decimals plus one gives
    ''' four.
    ''' </summary>
    Private Sub esercizio06()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then

                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then
                    Dim testo As Object = "Esegui questa operazione con la virgola nel moltiplicando e nel moltiplicatore. " +
                           "Questa operazione ha 3 cifre decimali nel moltiplicando più una nel moltiplicatore, quindi ci dovranno essere 4 cifre decimali nel risultato."
                    prep_cons.p_cons8(testo, 120, 14, 12, 2, True, prep_testo.spieg_operaz, 1)
                    p_operaz(150, 200, 40, 40, 8, 7, {"3,", "5", "3", "4", "x", "2,", "4", "="},
                                                                        {3, 4, 5, 6, 7, 5, 6, 7},
                                                                        {2, 2, 2, 2, 2, 3, 3, 3},
                                                                            {2, 2},
                                                                            {4, 6},
                                                                            {5, 5}, 18, 1)

                    Dim testo_virgola As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando più quelle del moltiplicatore, cioè quattro in questo caso."
                    ' Sixteen entries: the partial products 14136 and 7068, then 84816 in row 6.
                    ' Index 10 is the first product digit and index 15 is the comma, at column 2
                    ' after the "8".
                    att_operaz_virgola({"6", "3", "1", "4", "1", "-", "8", "6", "0", "7", "6", "1", "8", "4", "8", ","},
                                                        {6, 5, 4, 3, 2, 6, 5, 4, 3, 2, 6, 5, 4, 3, 2, 2},
                                                        {4, 4, 4, 4, 4, 5, 5, 5, 5, 5, 6, 6, 6, 6, 6, 6},
                                                        {10},
                                                        {testo_virgola},
                                                        {15}, 8, 7, 1)

                End If
            ElseIf sotto_es > 1 Then
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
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

    Private Sub esercizio13()
    End Sub

    Private Sub esercizio14()
    End Sub


#Region "CORPO PRINCIPALE ESERCIZI"


    Public Sub inizio()

        ' With the back button hidden, only the screen is prepared. With it visible, n_intervento
        ' is cleared and scarica_tutto runs before ritorno redraws the current exercise.
        Select Case My.Forms.MainForm.BackButton.Visible
            Case False
                ExercisePrep.p_schermo()
            Case True
                n_intervento = 0
                ExerciseEngine.scarica_tutto()
                ritorno()
        End Select

    End Sub


    Public Sub prep_int()
        'definiamo quante sono il nr. di operazioni all'interno dell'esercizio
        eserc(1) = 1 'ESEMPI
        ' eserc(n) holds the number of operations in exercise n: one each for exercises 1 to 6,
        ' none for 7 to 14.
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
        eserc(13) = 0
        eserc(14) = 0
        ' ult_eserc is 6, the last exercise given operations above, and esercx starts at the first
        ' exercise.
        ult_eserc = 6
        esercx = 1
        ActivityStep = 1 'nr. di esercizi che ha l'unità
        sotto_es = 1 'primo sottoesercizio
        sotto_sotto_es = 1 'primo sottosottoesercizio
        AttemptCount = 0
        ' All the counters are set before prep_intervento is called.
        ExercisePrep.prep_intervento() 'disposizione pulsanti e n.operaz in alto
    End Sub

    ''' <summary>
    ''' Public entry that lets other code reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    'Esamina le condizioni che hanno determinato il ritorno a seguito della risposta aspettata
    'e attiva qualcosa solo nel caso che si verifichino tali condizioni
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one; on the first exercise this is 6 -
        ' 1 = 5.
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx
        ' Only esercx values 1 to 14 have a case; any other value does nothing.
        Select Case esercx
            Case 1 'ESEMPIO 1
                esercizio01()
            Case 2 'ESERCIZIO 2
                esercizio02()
            Case 3 'ESERCIZIO 3
                esercizio03()
            Case 4 'ESERCIZIO 4
                esercizio04()
            Case 5 'ESERCIZIO 5
                esercizio05()
            Case 6 'ESERCIZIO 6
                esercizio06()
            Case 7 'ESERCIZIO 7
                esercizio07()
            Case 8 'ESERCIZIO 8
                esercizio08()
            Case 9 'ESERCIZIO 9
                esercizio09()
            Case 10 'ESERCIZIO 10
                esercizio10()
            Case 11 'ESERCIZIO 11
                esercizio11()
            Case 12 'ESERCIZIO 12
                esercizio12()
            Case 13 'ESERCIZIO 13
                esercizio13()
            Case 14 'ESERCIZIO 14
                esercizio14()
        End Select

    End Sub

#End Region


End Module
