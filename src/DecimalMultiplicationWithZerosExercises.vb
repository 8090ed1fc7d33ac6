''' <summary>
''' Runs a set of decimal-multiplication exercises, selected by the shared index `esercx`.
''' `prep_int` resets the shared progress state: it sets up three active exercises and starts at
''' exercise 1, step 1, sub-step 1, then hands off to `ExercisePrep.prep_intervento`. `ritorno`
''' updates the remaining-count label and dispatches to the exercise routine for the current
''' `esercx`. Only `esercizio01` to `esercizio03` have bodies; each lays out a column multiplication
''' with `prep_operaz.p_operaz` and then drives the answer entry through
''' `attiva.att_operaz_virgola`. `inizio` either prepares the screen or unloads everything and
''' re-enters through `ritorno`, depending on whether the back button is visible.
''' </summary>
Module DecimalMultiplicationWithZerosExercises

    Private Sub esercizio01()

        ' Only step 1 is handled; any other `ActivityStep` leaves this routine doing nothing.
        If ActivityStep = 1 Then 'VIRGOLA
            If sotto_es = 1 Then

                ' The setup below runs only when `memorizza` returns "inizio". Any other return
                ' value skips the layout entirely.
                Dim Db_codice As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                If Db_codice = "inizio" Then

                    Dim Db_riga1 As Object = "Esegui questa operazione con la virgola. Esegui come se fosse 452x5 e poi metti due cifre decimali al risultato."
                    Dim Db_riga2 As Object = prep_testo.spieg_operaz
                    Dim Db_sensoriale1 As Object = 1
                    prep_cons.p_cons8(Db_riga1, 120, 16, 12, 2, True, Db_riga2, Db_sensoriale1)

                    Dim Db_riporto As Object
                    ' Each operand token goes to the matching `Db_x5`/`Db_y5` cell. Row 2 reads
                    ' 45,2 (x 3–5), the sign is at x 6, and row 3 reads 0,5 =. A comma travels
                    ' inside the token of the digit before it.
                    Dim Db_testo5 As Object = {"4", "5,", "2", "x", "0,", "5", "="}
                    Dim Db_x5 As Object = {3, 4, 5, 6, 4, 5, 6}
                    Dim Db_y5 As Object = {2, 2, 2, 2, 3, 3, 3}
                    Dim Db_m1 As Object = {2}
                    Dim Db_m2 As Object = {4}
                    Dim Db_m3 As Object = {5}
                    Dim Db_sensoriale As Object = 1
                    Dim Db_riga5 As Object = 18
                    Db_riporto = 7

                    prep_operaz.p_operaz(150, 200, 40, 40, Db_riporto, 5, Db_testo5, Db_x5, Db_y5, Db_m1, Db_m2, Db_m3, Db_riga5, Db_sensoriale)

                    Dim Db_istruz_testo As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando, cioè una in questo caso."
                    ' Answer cells are listed right to left. "0","6","2","2" at x 5,4,3,2 on row 4
                    ' read as 2260 (452×5). The final "," at x 3 turns this into 22,60, which is
                    ' 45,2×0,5.
                    Dim Db_operaz5 As Object = {"0", "6", "2", "2", ","}
                    Dim Db_x6 As Object = {5, 4, 3, 2, 3}
                    Dim Db_y6 As Object = {4, 4, 4, 4, 4}
                    Dim Db_p5(0) As Integer
                    Dim Db_istruz_t(0) As Object
                    Dim Db_p6(0) As Integer
                    Db_istruz_t(0) = Db_istruz_testo

                    Dim Db_riporto1 As Object = Db_riporto
                    ' `Db_riporto2` carries the same value passed as the sixth argument of
                    ' `p_operaz` above (5 here, 7 and 8 in the next exercises).
                    Dim Db_riporto2 As Object = 5
                    attiva.att_operaz_virgola(Db_operaz5, Db_x6, Db_y6, Db_p5, Db_istruz_t, Db_p6, Db_riporto1, Db_riporto2, Db_sensoriale)

                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps call the same routine with all-zero arguments instead of fresh
                ' layout data.
                attiva.att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    Private Sub esercizio02()
        If ActivityStep = 1 Then 'VIRGOLA
            If sotto_es = 1 Then

                Dim Db_codice As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If Db_codice = "inizio" Then
                    Dim Db_riga1 As Object = "Esegui questa operazione con la virgola. Esegui come se fosse 31x63 e poi metti tre cifre decimali al risultato."
                    Dim Db_riga2 As Object = prep_testo.spieg_operaz
                    Dim Db_sensoriale1 As Object = 1
                    prep_cons.p_cons8(Db_riga1, 120, 16, 12, 2, True, Db_riga2, Db_sensoriale1)

                    Dim Db_riporto As Object
                    ' The operands are 0,31 on row 2 and 6,3 on row 3, at the same x positions as
                    ' in the first exercise.
                    Dim Db_testo5 As Object = {"0,", "3", "1", "x", "6,", "3", "="}
                    Dim Db_x5 As Object = {3, 4, 5, 6, 4, 5, 6}
                    Dim Db_y5 As Object = {2, 2, 2, 2, 3, 3, 3}
                    Dim Db_m1 As Object = {3, 2}
                    Dim Db_m2 As Object = {4, 6}
                    Dim Db_m3 As Object = {3, 4}
                    Dim Db_sensoriale As Object = 1
                    Dim Db_riga5 As Object = 18
                    Db_riporto = 7

                    prep_operaz.p_operaz(150, 200, 40, 40, Db_riporto, 7, Db_testo5, Db_x5, Db_y5, Db_m1, Db_m2, Db_m3, Db_riga5, Db_sensoriale)

                    Dim Db_istruz_testo As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando, cioè una in questo caso."
                    ' There are three answer rows. Row 4 holds 93 (31×3). On row 5, a "-" fills x
                    ' 5 and 186 (31×6) starts one column left. Row 6 holds 1953, and the comma at
                    ' x 2 gives 1,953.
                    Dim Db_operaz5 As Object = {"3", "9", "-", "6", "8", "1", "3", "5", "9", "1", ","}
                    Dim Db_x6 As Object = {5, 4, 5, 4, 3, 2, 5, 4, 3, 2, 2}
                    Dim Db_y6 As Object = {4, 4, 5, 5, 5, 5, 6, 6, 6, 6, 6}
                    Dim Db_p5(0) As Integer
                    Dim Db_istruz_t(0) As Object
                    Dim Db_p6(0) As Integer
                    ' The value 6 is the index in `Db_operaz5` of the first digit on the last row.
                    ' In the first exercise that index stays 0, because there is only one row.
                    Db_p5(0) = 6
                    Db_istruz_t(0) = Db_istruz_testo

                    Dim Db_riporto1 As Object = Db_riporto
                    Dim Db_riporto2 As Object = 7
                    attiva.att_operaz_virgola(Db_operaz5, Db_x6, Db_y6, Db_p5, Db_istruz_t, Db_p6, Db_riporto1, Db_riporto2, Db_sensoriale)

                End If
            ElseIf sotto_es > 1 Then
                attiva.att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    Private Sub esercizio03()
        If ActivityStep = 1 Then 'VIRGOLA
            If sotto_es = 1 Then

                Dim Db_codice As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If Db_codice = "inizio" Then
                    Dim Db_riga1 As Object = "Esegui questa operazione con la virgola."
                    Dim Db_riga2 As Object = prep_testo.spieg_operaz
                    Dim Db_sensoriale1 As Object = 1
                    prep_cons.p_cons8(Db_riga1, 120, 16, 12, 2, True, Db_riga2, Db_sensoriale1)

                    Dim Db_riporto As Object
                    ' The operands are 3,534 on row 2 (x 4–7) and 20,4 on row 3, with the sign at
                    ' x 8.
                    Dim Db_testo5 As Object = {"3,", "5", "3", "4", "x", "2", "0,", "4", "="}
                    Dim Db_x5 As Object = {4, 5, 6, 7, 8, 5, 6, 7, 8}
                    Dim Db_y5 As Object = {2, 2, 2, 2, 2, 3, 3, 3, 3}
                    Dim Db_m1 As Object = {3, 2}
                    Dim Db_m2 As Object = {4, 7}
                    Dim Db_m3 As Object = {6, 6}
                    Dim Db_sensoriale As Object = 1
                    Dim Db_riga5 As Object = 18
                    Db_riporto = 9
                    prep_operaz.p_operaz(150, 200, 40, 40, Db_riporto, 8, Db_testo5, Db_x5, Db_y5, Db_m1, Db_m2, Db_m3, Db_riga5, Db_sensoriale)

                    Dim Db_istruz_testo As Object = "Metti la virgola. La virgola si mette qui perchè il risultato deve avere lo stesso numero di cifre decimali del moltiplicando, cioè una in questo caso."
                    ' Row 4 holds 14136 (3534×4). Row 5 holds a "-" and four zeros for the middle
                    ' digit 0. Row 6 holds a "-" and then 7068 (3534×2). Row 7 holds 720936, and
                    ' the comma at x 3 gives 72,0936.
                    Dim Db_operaz5 As Object = {"6", "3", "1", "4", "1", "-", "0", "0", "0", "0", "-", "8", "6", "0", "7", "6", "3", "9", "0", "2", "7", ","}
                    Dim Db_x6 As Object = {7, 6, 5, 4, 3, 7, 6, 5, 4, 3, 6, 5, 4, 3, 2, 7, 6, 5, 4, 3, 2, 3}
                    Dim Db_y6 As Object = {4, 4, 4, 4, 4, 5, 5, 5, 5, 5, 6, 6, 6, 6, 6, 7, 7, 7, 7, 7, 7, 7}
                    Dim Db_p5(0) As Integer
                    Dim Db_istruz_t(0) As Object
                    Dim Db_p6(0) As Integer
                    ' Index 15 is the first digit of row 7, following the same rule as in
                    ' `esercizio02`.
                    Db_p5(0) = 15
                    Db_istruz_t(0) = Db_istruz_testo

                    Dim Db_riporto1 As Object = Db_riporto
                    Dim Db_riporto2 As Object = 8
                    attiva.att_operaz_virgola(Db_operaz5, Db_x6, Db_y6, Db_p5, Db_istruz_t, Db_p6, Db_riporto1, Db_riporto2, Db_sensoriale)

                End If
            ElseIf sotto_es > 1 Then
                attiva.att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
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
    Private Sub esercizio13()
    End Sub
    Private Sub esercizio14()
    End Sub
    Public Sub inizio()

        ' A hidden back button goes to screen preparation. Otherwise the intervention counter is
        ' reset and everything is unloaded before the current exercise is shown again.
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0
            ExerciseEngine.scarica_tutto()
            ritorno()
        End If

    End Sub
    Public Sub prep_int()

        ' A flag of 1 marks exercises 1–3, which agrees with `ult_eserc` = 3 as the last exercise.
        ' Slots 4–14 are set to 0.
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 0
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        eserc(13) = 0
        eserc(14) = 0
        ult_eserc = 3
        ' All step counters start at 1 and `AttemptCount` at 0. This state must be set before
        ' `prep_intervento` is called.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ExercisePrep.prep_intervento()
    End Sub
    ''' <summary>
    ''' Public entry point that lets other code reach the private dispatcher.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' The label shows how many exercises follow the current one. For example, at `esercx` = 1
        ' it shows 3 − 1 = 2.
        MainForm.conta_es.text = (ult_eserc - esercx)
        ' Values 4–14 reach routines with empty bodies. Any value outside 1–14 matches no case and
        ' nothing runs.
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
        End Select

    End Sub
End Module
