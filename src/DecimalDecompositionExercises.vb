''' <summary>
''' Runs a sequence of decimal place-value exercises. prep_int marks exercises 1 to 8 as present,
''' resets the position and step counters and calls prep_intervento. ritorno updates the
''' remaining-exercise count and dispatches on esercx to the matching esercizioNN routine. Each
''' routine acts only when ActivityStep is 1; on the first sub-step it calls memorizza twice and
''' draws its screen only when the first call returns "inizio", while later sub-steps call only
''' HandleLevelTwoEvent or att_scrivi_tab_t_3 again. Card exercises lay out two rows through
''' p_ass_vert_l2_12, and table exercises build rows with PrepareTable; all of them share
''' module-level state such as esercx, ActivityStep, sotto_es and ult_eserc.
''' </summary>
Module DecimalDecompositionExercises
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                ' The first memorizza call passes True as its twelfth argument, and its return
                ' value decides whether the screen is built; the second call passes True as its
                ' fourteenth argument and runs whatever that result was.
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                ' Only the "inizio" result builds the exercise; any other value skips all drawing
                ' on this sub-step.
                If risultato = "inizio" Then
                    ' The instruction asks the learner to find the decomposition of each number
                    ' and join the two cards; card exercises pass spieg_ass and 2 as the last two
                    ' arguments, whereas table exercises pass spieg_scrivi and 1.
                    p_cons8("Trova la scomposizione relativa ad ogni numero e unisci i due cartellini.", 90, 18, 12, 1, True, spieg_ass, 2)
                    ' The _car values are passed as the first four layout arguments and the _num
                    ' values as the next four; of all the exercises, only exercise 07 changes
                    ' y_num, to 280.
                    Dim x_car As Object = 10
                    Dim y_car As Object = 160
                    Dim l_car As Object = 70
                    Dim a_car As Object = 180
                    Dim x_num As Object = 30
                    Dim y_num As Object = 320
                    Dim l_num As Object = 80
                    Dim a_num As Object = 14
                    ' num0 and l_num0 are parallel, with l_num0(i) being the decomposition of
                    ' num0(i); for example "24,68" at index 0 pairs with "20+4+0,6+0,08", so an
                    ' edit to one array needs the same index edited in the other.
                    Dim num0 As Object = New String() {"24,68", "46,82", "68,24", "82,46", "28,46"}
                    Dim l_num0 As Object = New String() {"20+4+0,6+0,08", "40+6+0,8+0,02", "60+8+0,2+0,04", "80+2+0,4+0,06", "20+8+0,4+0,06"}
                    ' l_num1 is l_num0 shuffled for display. The HandleLevelTwoEvent array below
                    ' must list the same indices plus one (here 1,4,2,0,3 gives 2,5,3,1,4), so
                    ' change both together.
                    Dim l_num1 As Object = New Object() {l_num0(1), l_num0(4), l_num0(2), l_num0(0), l_num0(3)}
                    Dim c_car_le As System.Drawing.Color() = {Color.Yellow}
                    Dim c_bordo_le As System.Drawing.Color() = {Color.Magenta}
                    p_ass_vert_l2_12(x_car, y_car, l_car, a_car, x_num, y_num, l_num, a_num, num0, l_num1, c_car_le, c_bordo_le)
                    attiva.HandleLevelTwoEvent({2, 5, 3, 1, 4})
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps skip the drawing and pass the pairing array again, so it must
                ' stay identical to the one given on the first build.
                attiva.HandleLevelTwoEvent({2, 5, 3, 1, 4})
            End If
        End If
    End Sub
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                If risultato = "inizio" Then
                    p_cons8("Trova la scomposizione relativa ad ogni numero e unisci i due cartellini.", 90, 18, 12, 1, True, spieg_ass, 2)
                    Dim x_car As Object = 10
                    Dim y_car As Object = 160
                    Dim l_car As Object = 70
                    Dim a_car As Object = 180
                    Dim x_num As Object = 30
                    Dim y_num As Object = 320
                    Dim l_num As Object = 80
                    Dim a_num As Object = 14
                    ' The numbers differ mostly in where each digit sits, as in "45,08" against
                    ' "45,8", so each card is told apart only by its place values.
                    Dim num0 As Object = New String() {"45,08", "40,58", "45,8", "45,01", "50,48"}
                    Dim l_num0 As Object = New String() {"40+5+0,08", "40+0,5+0,08", "40+5+0,8", "40+5+0,01", "50+0,4+0,08"}
                    ' Shuffle order 2,0,1,4,3 plus one gives {3,1,2,5,4}; for example, the first
                    ' card shown is "40+5+0,8", the decomposition of "45,8" at num0 index 2.
                    Dim l_num1 As Object = New Object() {l_num0(2), l_num0(0), l_num0(1), l_num0(4), l_num0(3)}
                    Dim c_car_le As System.Drawing.Color() = {Color.Yellow}
                    Dim c_bordo_le As System.Drawing.Color() = {Color.Magenta}
                    p_ass_vert_l2_12(x_car, y_car, l_car, a_car, x_num, y_num, l_num, a_num, num0, l_num1, c_car_le, c_bordo_le)
                    attiva.HandleLevelTwoEvent({3, 1, 2, 5, 4})
                End If
            ElseIf sotto_es > 1 Then
                attiva.HandleLevelTwoEvent({3, 1, 2, 5, 4})
            End If
        End If
    End Sub
    Private Sub esercizio03()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                If risultato = "inizio" Then
                    ' Table exercises ask the learner to decompose each number as in the example,
                    ' and they pass 6 and spieg_scrivi to p_cons8.
                    p_cons8("Scomponi i seguenti numeri come nell'esempio.", 90, 18, 12, 6, True, spieg_scrivi, 1)
                    Dim colori_formula0() As System.Drawing.Color = {Color.Black}
                    ' The font size of 18 is multiplied by HeightScale, so the row text follows
                    ' that scale.
                    Dim font_formula0() As System.Drawing.Font = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                    Dim base_max_formula() As Integer = {400}
                    Dim altezza_max_formula() As Integer = {34}
                    Dim x_form As Object = calc_posx(80, 105, 10, 1)
                    Dim y_form As Object = calc_posy(110, 45, 10, 1)
                    Dim c_form0 As System.Drawing.Color() = {Color.Yellow}
                    ' Row 1 is the worked example and already shows its answer; rows 2 to 10 show
                    ' only the number and "=" for the learner to complete.
                    Dim scritte_car0() As String = {"43,21 = 40+3+0,2+0,01",
                                                    "34,21 =",
                                                    "24,31 =",
                                                    "12,34 =",
                                                    "42,13 =",
                                                    "35 =",
                                                    "3,5 =",
                                                    "350 =",
                                                    "30,5 =",
                                                    "30,50 ="}
                    PrepareTable(altezza_max_formula, base_max_formula, scritte_car0, x_form, y_form, c_form0, colori_formula0, font_formula0)
                    ' informazioni_d holds nine expected answers, one per row listed in righe, so
                    ' informazioni_d(0), "30+4+0,2+0,01", is the answer for row 2, "34,21"; both
                    ' arrays must keep the same length and order.
                    Dim informazioni_d As String() = {"30+4+0,2+0,01",
                                                      "20+4+0,3+0,01",
                                                      "10+2+0,3+0,04",
                                                      "40+2+0,1+0,03",
                                                      "30+5",
                                                      "3+0,5",
                                                      "300+50",
                                                      "30+0,5",
                                                      "30+0,5"}
                    ' Rows start at 2 because row 1 is the example; the last two rows, "30,5" and
                    ' "30,50", share the answer "30+0,5" because a trailing zero adds no place
                    ' value.
                    Dim righe As Integer() = {2, 3, 4, 5, 6, 7, 8, 9, 10}
                    ' The expected answers, the row list and ResultTable are handed over only on
                    ' this first build, together with True.
                    att_scrivi_tab_t_3(informazioni_d, righe, ResultTable, True)
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps call att_scrivi_tab_t_3 with four zeros instead of the answer
                ' arrays and the table.
                att_scrivi_tab_t_3(0, 0, 0, 0)
            End If
        End If
    End Sub
    Private Sub esercizio04()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                If risultato = "inizio" Then
                    p_cons8("Trova la scomposizione relativa ad ogni numero e unisci i due cartellini.", 90, 18, 12, 1, True, spieg_ass, 2)
                    Dim x_car As Object = 10
                    Dim y_car As Object = 160
                    Dim l_car As Object = 70
                    Dim a_car As Object = 180
                    Dim x_num As Object = 30
                    Dim y_num As Object = 320
                    Dim l_num As Object = 80
                    Dim a_num As Object = 14
                    Dim num0 As Object = New String() {"0,22", "22,2", "22,22", "20,22", "22,02"}
                    ' Cards use the place abbreviations da, u, d and c; "2da+2u+2c" belongs to
                    ' "22,02" because its tenths digit is zero, which shows only as a missing d
                    ' term.
                    Dim l_num0 As Object = New String() {"2d+2c", "2da+2u+2d", "2da+2u+2d+2c", "2da+2d+2c", "2da+2u+2c"}
                    ' Shuffle order 3,0,2,4,1 plus one gives {4,1,3,5,2}; the first card shown is
                    ' "2da+2d+2c", which is "20,22" at num0 index 3.
                    Dim l_num1 As Object = New Object() {l_num0(3), l_num0(0), l_num0(2), l_num0(4), l_num0(1)}
                    Dim c_car_le As System.Drawing.Color() = {Color.Yellow}
                    Dim c_bordo_le As System.Drawing.Color() = {Color.Magenta}
                    p_ass_vert_l2_12(x_car, y_car, l_car, a_car, x_num, y_num, l_num, a_num, num0, l_num1, c_car_le, c_bordo_le)
                    attiva.HandleLevelTwoEvent({4, 1, 3, 5, 2})
                End If
            ElseIf sotto_es > 1 Then
                attiva.HandleLevelTwoEvent({4, 1, 3, 5, 2})
            End If
        End If
    End Sub
    Private Sub esercizio05()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                If risultato = "inizio" Then
                    p_cons8("Trova la scomposizione relativa ad ogni numero e unisci i due cartellini.", 90, 18, 12, 1, True, spieg_ass, 2)
                    Dim x_car As Object = 10
                    Dim y_car As Object = 160
                    Dim l_car As Object = 70
                    Dim a_car As Object = 180
                    Dim x_num As Object = 30
                    Dim y_num As Object = 320
                    Dim l_num As Object = 80
                    Dim a_num As Object = 14
                    ' Every number uses only the digits 3 and 6, so "30,6" ("3da+6d") and "30,06"
                    ' ("3da+6c") differ only in the place given to the 6.
                    Dim num0 As Object = New String() {"36", "30,06", "30,6", "3,6", "3,06"}
                    Dim l_num0 As Object = New String() {"3da+6u", "3da+6c", "3da+6d", "3u+6d", "3u+6c"}
                    ' This uses the same shuffle as exercise 04, so the pairing array below is
                    ' again {4,1,3,5,2}.
                    Dim l_num1 As Object = New Object() {l_num0(3), l_num0(0), l_num0(2), l_num0(4), l_num0(1)}
                    Dim c_car_le As System.Drawing.Color() = {Color.Yellow}
                    Dim c_bordo_le As System.Drawing.Color() = {Color.Magenta}
                    p_ass_vert_l2_12(x_car, y_car, l_car, a_car, x_num, y_num, l_num, a_num, num0, l_num1, c_car_le, c_bordo_le)
                    attiva.HandleLevelTwoEvent({4, 1, 3, 5, 2})
                End If
            ElseIf sotto_es > 1 Then
                attiva.HandleLevelTwoEvent({4, 1, 3, 5, 2})
            End If
        End If
    End Sub
    Private Sub esercizio06()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                If risultato = "inizio" Then
                    p_cons8("Scomponi i seguenti numeri come nell'esempio.", 90, 18, 12, 6, True, spieg_scrivi, 1)
                    Dim colori_formula0() As System.Drawing.Color = {Color.Black}
                    Dim font_formula0() As System.Drawing.Font = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                    Dim base_max_formula() As Integer = {400}
                    Dim altezza_max_formula() As Integer = {34}
                    Dim x_form As Object = calc_posx(80, 105, 10, 1)
                    Dim y_form As Object = calc_posy(110, 45, 10, 1)
                    Dim c_form0 As System.Drawing.Color() = {Color.Yellow}
                    ' The layout is the same as in exercise 03, but the answers are written with
                    ' place abbreviations, and row 1, "13,57 = 1da+3u+5d+7c", is the model.
                    Dim scritte_car0() As String = {"13,57 = 1da+3u+5d+7c",
                                                    "35,71 =",
                                                    "57,13 =",
                                                    "71,35 =",
                                                    "73,15 =",
                                                    "67 =",
                                                    "0,67 =",
                                                    "60,07 =",
                                                    "60,70 =",
                                                    "0,76 ="}
                    PrepareTable(altezza_max_formula, base_max_formula, scritte_car0, x_form, y_form, c_form0, colori_formula0, font_formula0)
                    ' The answers follow rows 2 to 10 in order; "0,67" (row 7) expects "6d+7c" and
                    ' "60,07" (row 8) expects "6da+7c", since a zero digit gets no term.
                    Dim informazioni_d As String() = {"3da+5u+7d+1c",
                                                      "5da+7u+1d+3c",
                                                      "7da+1u+3d+5c",
                                                      "7da+3u+1d+5c",
                                                      "6da+7u",
                                                      "6d+7c",
                                                      "6da+7c",
                                                      "6da+7d",
                                                      "7d+6c"}
                    Dim righe As Integer() = {2, 3, 4, 5, 6, 7, 8, 9, 10}
                    att_scrivi_tab_t_3(informazioni_d, righe, ResultTable, True)

                End If
            ElseIf sotto_es > 1 Then
                att_scrivi_tab_t_3(0, 0, 0, 0)
            End If
        End If
    End Sub
    Private Sub esercizio07()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                If risultato = "inizio" Then
                    ' Here the first card row holds rank labels "1" to "5" instead of numbers, and
                    ' l_num0 lists the values sorted ascending, so rank i pairs with l_num0(i-1).
                    p_cons8("Metti in ordine di grandezza i seguenti numeri a partire dal minore.", 90, 18, 12, 1, True, spieg_ass, 2)
                    Dim x_car As Object = 10
                    Dim y_car As Object = 160
                    Dim l_car As Object = 70
                    Dim a_car As Object = 180
                    Dim x_num As Object = 30
                    Dim y_num As Object = 280
                    Dim l_num As Object = 80
                    Dim a_num As Object = 14
                    Dim num0 As Object = New String() {"1", "2", "3", "4", "5"}
                    Dim l_num0 As Object = New String() {"0,6", "5,5", "44,4", "555,5", "560"}
                    ' The cards appear in reverse, indices 4 down to 0, so the pairing array is
                    ' {5,4,3,2,1}; the first card shown, "560", is rank 5.
                    Dim l_num1 As Object = New Object() {l_num0(4), l_num0(3), l_num0(2), l_num0(1), l_num0(0)}
                    Dim c_car_le As System.Drawing.Color() = {Color.Yellow}
                    Dim c_bordo_le As System.Drawing.Color() = {Color.Magenta}
                    p_ass_vert_l2_12(x_car, y_car, l_car, a_car, x_num, y_num, l_num, a_num, num0, l_num1, c_car_le, c_bordo_le)
                    attiva.HandleLevelTwoEvent({5, 4, 3, 2, 1})
                End If
            ElseIf sotto_es > 1 Then
                attiva.HandleLevelTwoEvent({5, 4, 3, 2, 1})
            End If
        End If
    End Sub
    Private Sub esercizio08()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim risultato As Object = memorizza(, , , , , , , , , , , True)
                memorizza(, , , , , , , , , , , , , True)
                If risultato = "inizio" Then
                    p_cons8("Metti in ordine di grandezza i seguenti numeri a partire dal minore.", 90, 18, 12, 1, True, spieg_ass, 2)
                    Dim x_car As Object = 10
                    Dim y_car As Object = 160
                    Dim l_car As Object = 70
                    Dim a_car As Object = 180
                    Dim x_num As Object = 30
                    Dim y_num As Object = 320
                    Dim l_num As Object = 80
                    Dim a_num As Object = 14
                    Dim num0 As Object = New String() {"1", "2", "3", "4", "5"}
                    ' The ascending order 6,7 < 7,6 < 60,07 < 60,7 < 67 must be kept in l_num0,
                    ' because rank i pairs with index i-1.
                    Dim l_num0 As Object = New String() {"6,7", "7,6", "60,07", "60,7", "67"}
                    ' Shuffle order 3,0,2,4,1 gives {4,1,3,5,2}; the first card shown is "60,7",
                    ' which is rank 4.
                    Dim l_num1 As Object = New Object() {l_num0(3), l_num0(0), l_num0(2), l_num0(4), l_num0(1)}
                    Dim c_car_le As System.Drawing.Color() = {Color.Yellow}
                    Dim c_bordo_le As System.Drawing.Color() = {Color.Magenta}
                    p_ass_vert_l2_12(x_car, y_car, l_car, a_car, x_num, y_num, l_num, a_num, num0, l_num1, c_car_le, c_bordo_le)
                    attiva.HandleLevelTwoEvent({4, 1, 3, 5, 2})
                End If
            ElseIf sotto_es > 1 Then
                attiva.HandleLevelTwoEvent({4, 1, 3, 5, 2})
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
    ''' Chooses between going back to the current exercise and calling p_schermo by whether
    ''' MainForm.BackButton is visible.
    ''' </summary>
    Sub inizio()
        Dim co As Boolean = True
        If MainForm.BackButton.Visible = co Then
            ' n_intervento is zeroed and scarica_tutto runs before ritorno dispatches to the
            ' current exercise.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        Else
            p_schermo()
        End If
    End Sub
    ''' <summary>
    ''' Starts a fresh session by marking which exercise slots are used, setting the last exercise
    ''' number and moving every counter back to the start before prep_intervento runs.
    ''' </summary>
    Sub prep_int()
        'n.b. assegnare correttamente l'ultimo esercizio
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
        ' ult_eserc must match the highest eserc entry set to 1, because ritorno shows ult_eserc -
        ' esercx as the count.
        ult_eserc = 8
        'inizio con il primo esercizio
        esercx = 1
        ' ActivityStep and sotto_es must start at 1, because each exercise builds its screen only
        ' when both are 1.
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    ''' <summary>
    ''' This public entry only forwards to the private ritorno.
    ''' </summary>
    Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one; with ult_eserc at 8, esercx 1
        ' shows 7 and esercx 8 shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx value outside 1 to 12 matches no case, so nothing is called.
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
