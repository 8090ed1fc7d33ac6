' Runs timed column drills in which the learner adds or subtracts 10 or 11, row by row, down a
' ten-row column that starts from a given number. prep_int sets the shared exercise flags and
' counters, then calls prep_intervento. ritorno updates the remaining-count label and picks a
' drill routine from the shared index esercx. Each drill acts only while ActivityStep is 1: on the
' first sub-step it builds its column, and on later sub-steps it only calls att_calc_vel2 with no
' arguments. inizio either calls p_schermo or clears everything and re-enters ritorno, depending
' on whether the back button is visible.
Imports MathExercises.variabili_public
Imports MathExercises.ExerciseEngine
Imports MathExercises.gen_aus
Imports MathExercises.prep_testo
Imports MathExercises.prep_cons
Imports MathExercises.spostam
Imports MathExercises.ExercisePrep
Imports MathExercises.attiva
Module CountingBy10And11Exercises
    ''' <summary>
    ''' Drill 1 starts at 27 and adds 10 nine times, so the expected column runs 27, 37, and so on
    ''' up to 117 over ten rows, with a target of 20 seconds.
    ''' </summary>
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim tec As Object
                ' memorizza is called with only its twelfth argument set. The column is built only
                ' when it returns "inizio", so any other result leaves this pass without drawing
                ' anything.
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Aggiungi sempre 10 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 20 secondi (leggi le spiegazioni a fianco)."
                    Dim spieg_cal As Object = spieg_cal_vel
                    ' The message and the shared spieg_cal_vel explanation go to p_cons8 before
                    ' the column is prepared.
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    ' Only the first cell holds a value. The nine empty strings give the shown
                    ' column its ten rows, one for each of the ten expected values passed to
                    ' att_calc_vel2 below.
                    Dim a As Object = {"27", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    ' tc is the time allowed in seconds and matches the figure quoted in mess.
                    ' Both must be changed together.
                    Dim tc As Object = 20
                    ' a is reused for the full answer list. Element 0 repeats the start value, so
                    ' the answers line up row by row with the column shown by p_calc_vel.
                    a = {"27", "37", "47", "57", "67", "77", "87", "97", "107", "117"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass no time or answers, so they depend on the call made on
                ' sub-step 1.
                att_calc_vel2()
            End If
        End If
    End Sub
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim tec As Object
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Aggiungi sempre 10 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 40 secondi."
                    Dim spieg_cal As Object = spieg_cal_vel
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    Dim a As Object = {"960", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    Dim tc As Object = 40
                    ' Starting at 960 and adding 10, the column reaches 1000 on its fifth row, so
                    ' it mixes three- and four-digit numbers. The limit is 40 seconds.
                    a = {"960", "970", "980", "990", "1000", "1010", "1020",
                        "1030", "1040", "1050"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                att_calc_vel2()
            End If
        End If
    End Sub
    Private Sub esercizio03()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim tec As Object
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Togli sempre 10 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 20 secondi."
                    Dim spieg_cal As Object = spieg_cal_vel
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    Dim a As Object = {"100", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    Dim tc As Object = 20
                    ' 100 minus 10 nine times ends at 10, so the column never reaches zero.
                    a = {"100", "90", "80", "70", "60", "50", "40",
                        "30", "20", "10"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                att_calc_vel2()
            End If
        End If
    End Sub
    Private Sub esercizio04()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim tec As Object
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Togli sempre 10 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 40 secondi."
                    Dim spieg_cal As Object = spieg_cal_vel
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    Dim a As Object = {"1060", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    Dim tc As Object = 40
                    ' Counting down from 1060, the column passes 1000 on its seventh row and
                    ' reaches 990 on the eighth, then ends at 970.
                    a = {"1060", "1050", "1040", "1030", "1020", "1010",
                        "1000", "990", "980", "970"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                att_calc_vel2()
            End If
        End If
    End Sub
    Private Sub esercizio05()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim tec As Object
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Aggiungi sempre 11 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 20 secondi."
                    Dim spieg_cal As Object = spieg_cal_vel
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    Dim a As Object = {"11", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    Dim tc As Object = 20
                    ' The answers are the multiples of 11 from 11 to 110, because 11 + 11×9 = 110.
                    a = {"11", "22", "33", "44", "55", "66", "77", "88",
                        "99", "110"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                att_calc_vel2()
            End If
        End If
    End Sub
    Private Sub esercizio06()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim tec As Object
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Aggiungi sempre 11 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 50 secondi."
                    Dim spieg_cal As Object = spieg_cal_vel
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    Dim a As Object = {"36", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    Dim tc As Object = 50
                    ' 36 + 11×9 = 135. The sum first passes 100 at 102, on the seventh row.
                    a = {"36", "47", "58", "69", "80", "91", "102",
                        "113", "124", "135"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                att_calc_vel2()
            End If
        End If
    End Sub
    Private Sub esercizio07()
        If ActivityStep = 1 Then

            If sotto_es = 1 Then

                Dim tec As Object
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Togli sempre 11 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 20 secondi."
                    Dim spieg_cal As Object = spieg_cal_vel
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    Dim a As Object = {"99", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    Dim tc As Object = 20
                    ' 99 − 11×9 = 0, so the last expected value is "0".
                    a = {"99", "88", "77", "66", "55", "44", "33", "22",
                        "11", "0"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                att_calc_vel2()
            End If
        End If
    End Sub
    Private Sub esercizio08()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim tec As Object
                tec = memorizza(, , , , , , , , , , , True)
                If tec = "inizio" Then
                    scarica_es()
                    Dim mess As Object = "Togli sempre 11 al numero di partenza finchè arrivi in fondo alla colonna. Tempo previsto 80 secondi."
                    Dim spieg_cal As Object = spieg_cal_vel
                    p_cons8(mess, 80, 14, 10, 1, True, spieg_cal, 5)
                    Dim a As Object = {"160", "", "", "", "", "", "", "", "", ""}
                    p_calc_vel(a, 80)
                    Dim tc As Object = 80
                    ' 160 − 11×9 = 61. The column drops below 100 at 94, on the seventh row, and
                    ' the limit is 80 seconds.
                    a = {"160", "149", "138", "127", "116", "105", "94",
                        "83", "72", "61"}
                    att_calc_vel2(tc, a)
                End If
            ElseIf sotto_es > 1 Then
                att_calc_vel2()
            End If
        End If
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
    ''' The visibility of the back button decides whether the screen is prepared by p_schermo or the
    ''' current drill is restarted.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            ' n_intervento is zeroed before scarica_tutto and ritorno, so the restarted drill runs
            ' with that counter cleared.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If

    End Sub
    Public Sub prep_int()
        ' Flags 1 to 8 are set to 1 and flags 9 to 12 are set to 0. This matches ult_eserc being 8
        ' and the eight routines that build a column.
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 1
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 8
        ' These shared counters are set before prep_intervento is called, so at that point the
        ' state is exercise 1, step 1, sub-step 1 and zero attempts.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    Public Sub ritorno_int()

        ' ritorno_int is the public entry point to the private dispatcher and adds no other state
        ' changes.
        ritorno()
    End Sub
    Private Sub ritorno()
        ' The label shows how many drills come after the current one. With ult_eserc at 8 and
        ' esercx at 3, it reads 5; on the last drill it reads 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx outside 1 to 12 matches no case, so no drill runs and only the label changes.
        Select Case esercx
            Case 1 'esercizi num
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
