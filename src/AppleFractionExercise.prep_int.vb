' Runs an exercise sequence. prep_int fills the eserc table, makes exercise 6 the last and resets
' the step and attempt counters before calling prep_intervento. ritorno shows how many exercises
' remain and calls the routine numbered by esercx. inizio calls p_schermo when BackButton is
' hidden; otherwise it clears n_intervento, calls scarica_tutto and re-enters the current
' exercise.
Partial Module AppleFractionExercise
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
    Sub inizio()
        Dim riprova As Boolean = True
        If MainForm.BackButton.Visible = False Then
            p_schermo()
            Exit Sub
        Else
            ' riprova is still True here, so this branch runs whenever BackButton is visible.
            If MainForm.BackButton.Visible = riprova Then
                n_intervento = 0
                scarica_tutto()
                ritorno()
                Exit Sub
            End If
        End If
    End Sub
    Sub prep_int()
        eserc(1) = 1
        eserc(2) = 8
        eserc(3) = 8
        eserc(4) = 8
        eserc(5) = 8
        eserc(6) = 14
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 6
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
        Exit Sub
    End Sub
    Sub ritorno_int()
        ritorno()
        Exit Sub
    End Sub
    Private Sub ritorno()
        ' For example, with esercx 2 and ult_eserc 6 this shows 4.
        MainForm.conta_es.text = ult_eserc - esercx
        ' If esercx is outside 1 to 12, no case matches and no exercise is called.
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
        Exit Sub
    End Sub
End Module
