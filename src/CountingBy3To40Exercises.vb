''' <summary>
''' Runs six timed counting exercises in which the learner fills a column of ten numbers by adding a
''' fixed step on each row. prep_int marks exercises 1 to 6 as active and 7 to 12 as inactive, sets
''' ult_eserc to 6, resets the shared position and counter variables, then calls prep_intervento.
''' inizio and ritorno_int both end in ritorno, which shows the remaining count and dispatches on
''' esercx to the matching esercizio routine. Each of esercizio01 to esercizio06 acts only when
''' ActivityStep is 1: it sets up the column on sub-step 1 and calls att_calc_vel2(0, 0) on later
''' sub-steps.
''' </summary>
Module CountingBy3To40Exercises
    Private Sub esercizio01()
        Select Case (ActivityStep)
            Case 1
                Select Case sotto_es
                    Case 1
                        ' The setup below runs only when memorizza returns "inizio"; any other
                        ' result makes this call do nothing.
                        If memorizza(, , , , , , , , , , , True, , , , , , , ) = "inizio" Then
                            scarica_es()
                            p_cons8("Aggiungi sempre 9 al numero di partenza finchè arrivi in fondo alla colonna (ti ricordo  che per aggiunger 9 si può più facilmente aggiungere una decina e poi togliere un'unità). Tempo previsto 40 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel({"160", "", "", "", "", "", "", "", "", ""}, 80)
                            ' The first argument matches the seconds stated in the instruction
                            ' text. The list is the full expected column, each value 9 more than
                            ' the one above: 160, 169, 178, up to 160 + 9 × 9 = 241.
                            att_calc_vel2(40, {"160", "169", "178", "187", "196", "205", "214", "223", "232", "241"})


                        End If
                    Case Is > 1
                        ' Any sub-step after the first skips the setup and passes zero for both
                        ' the time and the list.
                        att_calc_vel2(0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio02()
        Select Case (ActivityStep)
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True, , , , , , , ) = "inizio" Then
                            scarica_es()
                            p_cons8("Aggiungi sempre 3 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 25 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel({"1", "", "", "", "", "", "", "", "", ""}, 80)
                            ' Step 3 from 1 over ten rows gives 1, 4, 7, up to 1 + 3 × 9 = 28,
                            ' with the 25-second limit the text states.
                            att_calc_vel2(25, {"1", "4", "7", "10", "13", "16", "19", "22", "25", "28"})


                        End If
                    Case Is > 1
                        att_calc_vel2(0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio03()
        Select Case (ActivityStep)
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True, , , , , , , ) = "inizio" Then
                            scarica_es()
                            p_cons8("Aggiungi sempre 4 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 25 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel({"3", "", "", "", "", "", "", "", "", ""}, 80)
                            att_calc_vel2(25, {"3", "7", "11", "15", "19", "23", "27", "31", "35", "39"})


                        End If
                    Case Is > 1
                        att_calc_vel2(0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio04()
        Select Case (ActivityStep)
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True, , , , , , , ) = "inizio" Then
                            scarica_es()
                            p_cons8("Aggiungi sempre 5 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 25 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel({"2", "", "", "", "", "", "", "", "", ""}, 80)
                            att_calc_vel2(25, {"2", "7", "12", "17", "22", "27", "32", "37", "42", "47"})


                        End If
                    Case Is > 1
                        att_calc_vel2(0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio05()
        Select Case (ActivityStep)
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True, , , , , , , ) = "inizio" Then
                            scarica_es()
                            p_cons8("Aggiungi sempre 30 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 40 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel({"80", "", "", "", "", "", "", "", "", ""}, 80)
                            ' Step 30 from 80 gives 80, 110, up to 80 + 30 × 9 = 350, with the 40
                            ' seconds given in the text.
                            att_calc_vel2(40, {"80", "110", "140", "170", "200", "230", "260", "290", "320", "350"})


                        End If
                    Case Is > 1
                        att_calc_vel2(0, 0)
                End Select
        End Select
    End Sub

    Private Sub esercizio06()
        Select Case (ActivityStep)
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True, , , , , , , ) = "inizio" Then
                            scarica_es()
                            p_cons8("Aggiungi sempre 40 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 40 secondi (leggi le spiegazioni a fianco).", 90, 12, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel({"140", "", "", "", "", "", "", "", "", ""}, 80)
                            att_calc_vel2(40, {"140", "180", "220", "260", "300", "340", "380", "420", "460", "500"})


                        End If
                    Case Is > 1
                        att_calc_vel2(0, 0)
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
    Public Sub inizio()
        ' When the back button is hidden, p_schermo is called and the routine stops without
        ' dispatching any exercise.
        If MainForm.BackButton.Visible = False Then
            p_schermo()
            Exit Sub
        End If
        If MainForm.BackButton.Visible = True Then
            ' Reached only with the back button visible: n_intervento is reset to 0 and
            ' scarica_tutto is called before ritorno dispatches the current exercise.
            n_intervento = 0
            scarica_tutto()
        End If

        ritorno()
    End Sub
    Public Sub prep_int()
        ' A value of 1 marks an exercise as active; the six active ones match ult_eserc below.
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
        ' Starts from the first exercise at step, sub-step and sub-sub-step 1 with no attempts
        ' counted; prep_intervento is called only after all of these are set.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        prep_intervento()
    End Sub

    ''' <summary>
    ''' Dispatches the current esercx without the back-button check and reset that inizio performs
    ''' first.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one: with ult_eserc 6 and esercx 2 the
        ' box reads 4, and on the last exercise it reads 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' A value of esercx outside 1 to 12 matches no case, so nothing runs.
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
