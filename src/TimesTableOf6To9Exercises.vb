''' <summary>
''' Runs a set of timed, skipped-order times-table drills for the tables of 6, 7, 8 and 9. prep_int
''' first fills the shared exercise flags, the last-exercise number and the step counters, then
''' hands off to ExercisePrep.prep_intervento. ritorno then picks the exercise subroutine from the
''' shared esercx index and refreshes the on-form counter. Each drill shows an instruction, loads
''' ten prompts and starts a 35-second check against a matching answer list. Only exercises 1 to 4
''' have bodies; 5 to 12 are empty.
''' </summary>
Module TimesTableOf6To9Exercises

    ''' <summary>
    ''' Builds the 6-table drill only when ActivityStep is 1. On sub-step 1 it acts only if
    ''' memorizza returns "inizio". In that case it unloads the current exercise, shows the
    ''' instruction text and the speed-calculation explanation, loads the prompts and starts the
    ''' 35-second timer.
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es

                    Case 1


                        ' Any other return value from memorizza matches no case, so nothing is
                        ' rebuilt on that call.
                        Select Case ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                            Case "inizio"
                                '              precisazioni temporali
                                ExerciseEngine.scarica_es()
                                Dim per_cons = "Esegui la tabellina del 6 (saltata) entro 35 secondi (leggi le spiegazioni a fianco)."
                                prep_cons.p_cons8(per_cons, 80, 18, 10, 1, True, prep_testo.spieg_cal_vel, 5)
                                ' Prompts are in shuffled order, and the answer array passed to
                                ' att_calc_vel must follow the same order position by position:
                                ' "6x4=" at index 0 pairs with "24", and "6x9=" at index 3 pairs
                                ' with "54".
                                ExercisePrep.p_calc_vel({"6x4=", "6x2=", "6x5=", "6x9=", "6x8=", "6x6=", "6x7=", "6x3=", "6x1=", "6x10="}, 130)
                                attiva.att_calc_vel(35, {"24", "12", "30", "54", "48", "36", "42", "18", "6", "60"})

                        End Select

                    ' Any later sub-step calls att_calc_vel with two zeros instead of the time
                    ' limit and answer list, so the drill is not prepared again.
                    Case Is > 1

                        attiva.att_calc_vel(0, 0)

                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Same flow as esercizio01 for the 7 table; answers stay aligned by index, so "7x9=" at index
    ''' 3 pairs with "63".
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es

                    Case 1


                        Select Case ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                            Case "inizio"
                                '              precisazioni temporali
                                ExerciseEngine.scarica_es()
                                Dim per_cons = "Esegui la tabellina del 7 (saltata) entro 35 secondi (leggi le spiegazioni a fianco)."
                                prep_cons.p_cons8(per_cons, 80, 18, 10, 1, True, prep_testo.spieg_cal_vel, 5)
                                ExercisePrep.p_calc_vel({"7x4=", "7x2=", "7x5=", "7x9=", "7x8=", "7x6=", "7x7=", "7x3=", "7x1=", "7x10="}, 130)
                                attiva.att_calc_vel(35, {"28", "14", "35", "63", "56", "42", "49", "21", "7", "70"})

                        End Select

                    Case Is > 1

                        attiva.att_calc_vel(0, 0)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Same flow for the 8 table.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es

                    Case 1

                        Select Case ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                            Case "inizio"
                                '              precisazioni temporali
                                ExerciseEngine.scarica_es()
                                Dim per_cons = "Esegui la tabellina del 8 (saltata) entro 35 secondi (leggi le spiegazioni a fianco)."
                                prep_cons.p_cons8(per_cons, 80, 18, 10, 1, True, prep_testo.spieg_cal_vel, 5)
                                ' This prompt order differs from the other tables, so the answers
                                ' were reordered to match: "8x8=" pairs with "64" and "8x10="
                                ' pairs with "80".
                                ExercisePrep.p_calc_vel({"8x8=", "8x4=", "8x5=", "8x1=", "8x3=", "8x6=", "8x2=", "8x10=", "8x7=", "8x9="}, 130)
                                attiva.att_calc_vel(35, {"64", "32", "40", "8", "24", "48", "16", "80", "56", "72"})

                        End Select

                    Case Is > 1

                        attiva.att_calc_vel(0, 0)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same flow for the 9 table; "9x9=" at index 3 pairs with "81" and "9x10=" pairs with "90".
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es

                    Case 1


                        Select Case ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                            Case "inizio"
                                '              precisazioni temporali
                                ExerciseEngine.scarica_es()
                                Dim per_cons = "Esegui la tabellina del 9 (saltata) entro 35 secondi (leggi le spiegazioni a fianco)."
                                prep_cons.p_cons8(per_cons, 80, 18, 10, 1, True, prep_testo.spieg_cal_vel, 5)
                                ExercisePrep.p_calc_vel({"9x4=", "9x2=", "9x5=", "9x9=", "9x8=", "9x6=", "9x7=", "9x3=", "9x1=", "9x10="}, 130)
                                attiva.att_calc_vel(35, {"36", "18", "45", "81", "72", "54", "63", "27", "9", "90"})

                        End Select

                    Case Is > 1

                        attiva.att_calc_vel(0, 0)

                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Empty, like esercizio06 to esercizio12, so ritorno dispatching here with esercx from 5 to 12
    ''' does nothing.
    ''' </summary>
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
    ''' The visibility of BackButton chooses the path. When it is hidden, only the screen is
    ''' prepared. When it is shown, all loaded exercise content is cleared and the current exercise
    ''' is dispatched again.
    ''' </summary>
    Public Sub inizio()
        Select Case MainForm.BackButton.Visible

            Case False
                ExercisePrep.p_schermo()

            Case True
                ' n_intervento is zeroed before everything is unloaded and ritorno redraws the
                ' current exercise.
                n_intervento = 0
                ExerciseEngine.scarica_tutto()
                ritorno()

        End Select
    End Sub

    ''' <summary>
    ''' Flags 1 to 4 are enabled with 1 and 5 to 12 are disabled with 0. All counters then restart
    ''' at 1, and attempts restart at 0, before prep_intervento runs.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1 'True
        eserc(2) = 1 'True
        eserc(3) = 1 'True
        eserc(4) = 1 'True
        eserc(5) = 0 'False
        eserc(6) = 0 'False
        eserc(7) = 0 'False
        eserc(8) = 0 'False
        eserc(9) = 0 'False
        eserc(10) = 0 'False
        eserc(11) = 0 'False
        eserc(12) = 0 'False
        ' ult_eserc matches the four enabled exercises, and ritorno uses it to compute how many
        ' remain.
        ult_eserc = 4
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' Public entry point that lets callers outside the module reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()
        ' Shows how many exercises remain after the current one: with ult_eserc 4 and esercx 1,
        ' the counter reads 3; with esercx 4, it reads 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx value outside 1 to 12 matches no case, so no exercise runs.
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
