''' <summary>
''' Runs a set of timed "keep adding the same step" drills, one routine per exercise. prep_int fills
''' the shared state (per-exercise flags in eserc, last exercise ult_eserc, current exercise esercx
''' and the step counters) and then calls prep_intervento. ritorno refreshes the remaining-exercise
''' label and dispatches on esercx to the matching esercizioNN routine. Each of the six routines
''' with a body reads ActivityStep and sotto_es to decide between setting up the screen and calling
''' att_calc_vel2(0, 0). inizio either calls p_schermo or resumes the current exercise through
''' ritorno.
''' </summary>
Module CountingBy35To240Exercises

    Private Sub esercizio01()
        ' Nothing runs unless ActivityStep is 1, so calls made at other steps return without
        ' effect.
        If ActivityStep = 1 Then
            ' sotto_es 1 builds the exercise; any higher value goes to att_calc_vel2(0, 0) with no
            ' new setup.
            Select Case sotto_es
                Case 1
                    ' Setup happens only when memorizza returns "inizio"; for any other return
                    ' value this sub-step does nothing.
                    If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                        scarica_es()
                        p_cons8("Aggiungi sempre 35 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 70 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                        ' Only the first of the ten rows is filled with the starting number; the
                        ' nine empty strings leave the remaining rows blank.
                        Dim lista As Object = {"35", "", "", "", "", "", "", "", "", ""}
                        p_calc_vel(lista, 80)
                        ' The first argument matches the seconds stated in the prompt. The array
                        ' holds the full expected column, starting at 35 and adding 35 nine times:
                        ' 35, 70, … 350.
                        att_calc_vel2(70, {"35", "70", "105", "140", "175", "210", "245", "280", "315", "350"})
                    End If
                Case Is > 1
                    att_calc_vel2(0, 0)
            End Select
        End If
    End Sub
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                        scarica_es()
                        p_cons8("Aggiungi sempre 60 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 70 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                        Dim lista As Object = {"100", "", "", "", "", "", "", "", "", ""}
                        p_calc_vel(lista, 80)
                        ' Start 100 plus 60 per row gives 100 + 9 × 60 = 640 in the last row.
                        att_calc_vel2(70, {"100", "160", "220", "280", "340", "400", "460", "520", "580", "640"})
                    End If
                Case Is > 1
                    att_calc_vel2(0, 0)
            End Select
        End If
    End Sub
    Private Sub esercizio03()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                        scarica_es()
                        p_cons8("Aggiungi sempre 100 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 40 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                        Dim lista As Object = {"800", "", "", "", "", "", "", "", "", ""}
                        p_calc_vel(lista, 80)
                        ' With a step of 100 from 800, the tenth entry is 800 + 900 = 1700, and
                        ' the limit is 40 seconds.
                        att_calc_vel2(40, {"800", "900", "1000", "1100", "1200", "1300", "1400", "1500", "1600", "1700"})
                    End If
                Case Is > 1
                    att_calc_vel2(0, 0)
            End Select
        End If
    End Sub
    Private Sub esercizio04()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                        scarica_es()
                        p_cons8("Aggiungi sempre 120 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 70 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                        Dim lista As Object = {"120", "", "", "", "", "", "", "", "", ""}
                        p_calc_vel(lista, 80)
                        ' Start and step are both 120, so row n holds 120 × n, ending at 1200.
                        att_calc_vel2(70, {"120", "240", "360", "480", "600", "720", "840", "960", "1080", "1200"})
                    End If
                Case Is > 1
                    att_calc_vel2(0, 0)
            End Select
        End If
    End Sub
    Private Sub esercizio05()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                        scarica_es()
                        p_cons8("Aggiungi sempre 200 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 50 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                        Dim lista As Object = {"800", "", "", "", "", "", "", "", "", ""}
                        p_calc_vel(lista, 80)
                        ' Start 800, step 200: 800 + 9 × 200 = 2600 in the last row.
                        att_calc_vel2(50, {"800", "1000", "1200", "1400", "1600", "1800", "2000", "2200", "2400", "2600"})
                    End If
                Case Is > 1
                    att_calc_vel2(0, 0)
            End Select
        End If
    End Sub
    Private Sub esercizio06()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                        scarica_es()
                        p_cons8("Aggiungi sempre 240 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 100 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                        Dim lista As Object = {"1200", "", "", "", "", "", "", "", "", ""}
                        p_calc_vel(lista, 80)
                        ' Start 1200, step 240: 1200 + 9 × 240 = 3360, with the longest limit in
                        ' the module, 100 seconds.
                        att_calc_vel2(100, {"1200", "1440", "1680", "1920", "2160", "2400", "2640", "2880", "3120", "3360"})
                    End If
                Case Is > 1
                    att_calc_vel2(0, 0)
            End Select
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
    Public Sub inizio()
        ' A hidden BackButton leads to p_schermo. A visible one resets n_intervento, calls
        ' ExerciseEngine.scarica_tutto and re-enters the current exercise through ritorno.
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0
            ExerciseEngine.scarica_tutto()
            ritorno()
        End If
    End Sub
    Public Sub prep_int()
        ' Exercises 1–6 are flagged 1 and exercises 7–12 are flagged 0, which matches ult_eserc =
        ' 6.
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
        ult_eserc = 6
        ' Dispatch begins at exercise 1, sub-step 1, with the attempt count at zero. These values
        ' must be set before prep_intervento runs.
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
    Private Sub ritorno()
        ' Shows how many exercises follow the current one. For example, with esercx = 1 and
        ' ult_eserc = 6 the label reads 5.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Values 7–12 reach subs with empty bodies, and any value outside 1–12 matches no case, so
        ' nothing is called.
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
