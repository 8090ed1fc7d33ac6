''' <summary>
''' Runs a series of place-value exercises in which pupils either match whole numbers to their
''' expanded forms or type the expansion into a table. prep_int marks slots 1 to 7 as active, sets
''' ult_eserc to 7 and resets esercx and the step counters to 1 before calling prep_intervento.
''' ritorno then refreshes the remaining-count label and dispatches on esercx to the matching
''' esercizio routine. Each exercise acts only while ActivityStep is 1: on sub-step 1 it builds its
''' screen if memorizza returns "inizio", and on later sub-steps it passes the same answer data
''' again without redrawing. inizio either shows the start screen or, when the back button is
''' visible, clears n_intervento, calls scarica_tutto and re-enters ritorno.
''' </summary>
Module WholeNumberDecompositionExercises
    ''' <summary>
    ''' Matching exercise: five yellow number cards on the left and five magenta cards with the
    ''' expanded sums on the right, shuffled relative to each other.
    ''' </summary>
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim stato_inizio As Object = memorizza(, , , , , , , , , , , True)
                Dim stato_fine As Object = memorizza(, , , , , , , , , , , , , True)
                ' The screen is drawn and the key registered only when memorizza returns "inizio",
                ' so a sub-step 1 pass in any other state does nothing.
                If stato_inizio = "inizio" Then
                    Dim testo As Object = "Trova la scomposizione relativa ad ogni numero e unisci i due cartellini."
                    Dim spiegazione As Object = spieg_ass
                    p_cons8(testo, 90, 18, 12, 1, True, spiegazione, 2)
                    Dim sinistra As Object = 10
                    Dim alto As Object = 160
                    Dim largo_sx As Object = 70
                    Dim largo_dx As Object = 180
                    Dim spazio As Object = 40
                    Dim sinistra_dx As Object = 320
                    Dim altezza As Object = 80
                    Dim carattere As Object = 14
                    Dim cartellini_sx As Object = New String() {"2468", "4682", "6824", "8246", "2846"}
                    ' Each right card expands one left number, e.g. 4000+600+80+2 is 4682, the
                    ' second left card.
                    Dim cartellini_dx As Object = New String() {"4000+600+80+2", "2000+800+40+6", "6000+800+20+4", "2000+400+60+8", "8000+200+40+6"}
                    Dim colori_sx As Object = New Color() {Color.Yellow}
                    Dim colori_dx As Object = New Color() {Color.Magenta}
                    p_ass_vert_l2_12(sinistra, alto, largo_sx, largo_dx, spazio, sinistra_dx, altezza, carattere, cartellini_sx, cartellini_dx, colori_sx, colori_dx)
                    ' For each right card in order, the key gives the 1-based position of its left
                    ' card: 4682 is 2, 2846 is 5, 6824 is 3, 2468 is 1 and 8246 is 4.
                    HandleLevelTwoEvent(New Integer() {2, 5, 3, 1, 4})
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass the same key without redrawing, so it must stay identical
                ' to the key used when the cards were drawn.
                HandleLevelTwoEvent(New Integer() {2, 5, 3, 1, 4})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same matching layout as esercizio01 but with a spazio of 30, using numbers whose zero moves
    ''' between places, such as 4508 and 4058.
    ''' </summary>
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim stato_inizio As Object = memorizza(, , , , , , , , , , , True)
                Dim stato_fine As Object = memorizza(, , , , , , , , , , , , , True)
                If stato_inizio = "inizio" Then
                    Dim testo As Object = "Trova la scomposizione relativa ad ogni numero e unisci i due cartellini."
                    Dim spiegazione As Object = spieg_ass
                    p_cons8(testo, 90, 18, 12, 1, True, spiegazione, 2)
                    Dim sinistra As Object = 10
                    Dim alto As Object = 160
                    Dim largo_sx As Object = 70
                    Dim largo_dx As Object = 180
                    Dim spazio As Object = 30
                    Dim sinistra_dx As Object = 320
                    Dim altezza As Object = 80
                    Dim carattere As Object = 14
                    Dim cartellini_sx As Object = New String() {"4508", "4058", "458", "4580", "5048"}
                    Dim cartellini_dx As Object = New String() {"400+50+8", "4000+500+8", "4000+50+8", "5000+40+8", "4000+500+80"}
                    Dim colori_sx As Object = New Color() {Color.Yellow}
                    Dim colori_dx As Object = New Color() {Color.Magenta}
                    p_ass_vert_l2_12(sinistra, alto, largo_sx, largo_dx, spazio, sinistra_dx, altezza, carattere, cartellini_sx, cartellini_dx, colori_sx, colori_dx)
                    ' The first right card, 400+50+8, is 458, the third left card, so the key
                    ' starts with 3; 4000+500+80 is 4580, the fourth.
                    HandleLevelTwoEvent(New Integer() {3, 1, 2, 5, 4})
                End If
            ElseIf sotto_es > 1 Then
                HandleLevelTwoEvent(New Integer() {3, 1, 2, 5, 4})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Written exercise: a one-column table shows a worked expansion and nine numbers whose
    ''' expanded sums the pupil types in.
    ''' </summary>
    Private Sub esercizio03()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim stato_inizio As Object = memorizza(, , , , , , , , , , , True)
                Dim stato_fine As Object = memorizza(, , , , , , , , , , , , , True)
                If stato_inizio = "inizio" Then
                    Dim testo As Object = "Scomponi i seguenti numeri come nell'esempio."
                    Dim spiegazione As Object = spieg_scrivi
                    p_cons8(testo, 90, 18, 12, 6, True, spiegazione, 1)
                    Dim altezze, larghezze, testi, caratteri, sfondi As Object
                    Dim colori As Object = New Color() {Color.Black}
                    ' The Font size is a Single, hence CSng. With a HeightScale of 1.5, the 18-point
                    ' base becomes 27.
                    caratteri = New Font() {New Font("arial", CSng(18 * HeightScale), FontStyle.Bold)}
                    larghezze = New Integer() {400}
                    altezze = New Integer() {34}
                    ' The third argument to both calc_posx and calc_posy, 10, equals the number of
                    ' entries in testi.
                    Dim pos_x As Object = calc_posx(80, 105, 10, 1)
                    Dim pos_y As Object = calc_posy(110, 45, 10, 1)
                    sfondi = New Color() {Color.Yellow}
                    ' The first entry is the completed example; the other nine end with "=" and
                    ' are left for the pupil.
                    testi = New String() {"4321 = 4000+300+20+1", "3421 = ", "2431 = ", "1234 = ", "4213 = ", "350  = ", "3500 = ", "35   = ", "305  = ", "3050 = "}
                    PrepareTable(altezze, larghezze, testi, pos_x, pos_y, sfondi, colori, caratteri)
                    ' risposte lines up with celle, so cell 2 (3421) expects 3000+400+20+1 and
                    ' cell 6 (350) expects 300+50; cell 1, the example, has no answer.
                    Dim risposte As Object = New String() {"3000+400+20+1", "2000+400+30+1", "1000+200+30+4", "4000+200+10+3", "300+50", "3000+500", "30+5", "300+5", "3000+50"}
                    Dim celle As Object = New Integer() {2, 3, 4, 5, 6, 7, 8, 9, 10}
                    att_scrivi_tab_t_3(risposte, celle, ResultTable, True)
                End If
            ElseIf sotto_es > 1 Then
                ' On later sub-steps the call gets zeros instead of the answers and cell list.
                att_scrivi_tab_t_3(0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matching with letter notation instead of sums: k thousands, h hundreds, da tens, u units, so
    ''' 2k+2da+2u stands for 2022.
    ''' </summary>
    Private Sub esercizio04()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim stato_inizio As Object = memorizza(, , , , , , , , , , , True)
                Dim stato_fine As Object = memorizza(, , , , , , , , , , , , , True)
                If stato_inizio = "inizio" Then
                    Dim testo As Object = "Trova la scomposizione relativa ad ogni numero e unisci i due cartellini."
                    Dim spiegazione As Object = spieg_ass
                    p_cons8(testo, 90, 18, 12, 1, True, spiegazione, 2)
                    Dim sinistra As Object = 10
                    Dim alto As Object = 160
                    Dim largo_sx As Object = 70
                    Dim largo_dx As Object = 180
                    Dim spazio As Object = 30
                    Dim sinistra_dx As Object = 320
                    Dim altezza As Object = 80
                    Dim carattere As Object = 14
                    Dim cartellini_sx As Object = New String() {"22", "222", "2222", "2022", "2202"}
                    Dim cartellini_dx As Object = New String() {"2k+2da+2u", "2da+2u", "2k+2h+2da+2u", "2k+2h+2u", "2h+2da+2u"}
                    Dim colori_sx As Object = New Color() {Color.Yellow}
                    Dim colori_dx As Object = New Color() {Color.Magenta}
                    p_ass_vert_l2_12(sinistra, alto, largo_sx, largo_dx, spazio, sinistra_dx, altezza, carattere, cartellini_sx, cartellini_dx, colori_sx, colori_dx)
                    ' 2k+2da+2u is 2022, the fourth left card, and 2da+2u is 22, the first, hence
                    ' 4 then 1.
                    HandleLevelTwoEvent(New Integer() {4, 1, 3, 5, 2})
                End If
            ElseIf sotto_es > 1 Then
                HandleLevelTwoEvent(New Integer() {4, 1, 3, 5, 2})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matching exercise built only from the digits 3 and 6 with zeros in different places, in
    ''' letter notation, where a missing place letter means a zero digit.
    ''' </summary>
    Private Sub esercizio05()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim stato_inizio As Object = memorizza(, , , , , , , , , , , True)
                Dim stato_fine As Object = memorizza(, , , , , , , , , , , , , True)
                If stato_inizio = "inizio" Then
                    Dim testo As Object = "Trova la scomposizione relativa ad ogni numero e unisci i due cartellini."
                    Dim spiegazione As Object = spieg_ass
                    p_cons8(testo, 90, 18, 12, 1, True, spiegazione, 2)
                    Dim sinistra As Object = 10
                    Dim alto As Object = 160
                    Dim largo_sx As Object = 70
                    Dim largo_dx As Object = 180
                    Dim spazio As Object = 30
                    Dim sinistra_dx As Object = 320
                    Dim altezza As Object = 80
                    Dim carattere As Object = 14
                    Dim cartellini_sx As Object = New String() {"3600", "3006", "3060", "360", "306"}
                    Dim cartellini_dx As Object = New String() {"3h+6u", "3k+6u", "3k+6da", "3k+6h", "3h+6da"}
                    Dim colori_sx As Object = New Color() {Color.Yellow}
                    Dim colori_dx As Object = New Color() {Color.Magenta}
                    p_ass_vert_l2_12(sinistra, alto, largo_sx, largo_dx, spazio, sinistra_dx, altezza, carattere, cartellini_sx, cartellini_dx, colori_sx, colori_dx)
                    ' 3h+6u is 306, the fifth left card, and 3k+6h is 3600, the first, which gives
                    ' the 5 and the 1 in the key.
                    HandleLevelTwoEvent(New Integer() {5, 2, 3, 1, 4})
                End If
            ElseIf sotto_es > 1 Then
                HandleLevelTwoEvent(New Integer() {5, 2, 3, 1, 4})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Written exercise like esercizio03 but in letter notation, with 1357 = 1k+3h+5da+7u as the
    ''' worked example.
    ''' </summary>
    Private Sub esercizio06()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim stato_inizio As Object = memorizza(, , , , , , , , , , , True)
                Dim stato_fine As Object = memorizza(, , , , , , , , , , , , , True)
                If stato_inizio = "inizio" Then
                    Dim testo As Object = "Scomponi i seguenti numeri come nell'esempio."
                    Dim spiegazione As Object = spieg_scrivi
                    p_cons8(testo, 90, 18, 12, 6, True, spiegazione, 1)
                    Dim altezze, larghezze, testi, caratteri, sfondi As Object
                    Dim colori As Object = New Color() {Color.Black}
                    caratteri = New Font() {New Font("arial", CSng(18 * HeightScale), FontStyle.Bold)}
                    larghezze = New Integer() {400}
                    altezze = New Integer() {34}
                    Dim pos_x As Object = calc_posx(80, 105, 10, 1)
                    Dim pos_y As Object = calc_posy(110, 45, 10, 1)
                    sfondi = New Color() {Color.Yellow}
                    testi = New String() {"1357 = 1k+3h+5da+7u", "3571 =", "5713 =", "5135 =", "7315 =", "670 =", "6700 =", "6007 =", "6070 =", "760 ="}
                    PrepareTable(altezze, larghezze, testi, pos_x, pos_y, sfondi, colori, caratteri)
                    ' Zero places are left out of the expected strings, e.g. 6007 expects 6k+7u
                    ' and 760 expects 7h+6da.
                    Dim risposte As Object = New String() {"3k+5h+7da+1u", "5k+7h+1da+3u", "5k+1h+3da+5u", "7k+3h+1da+5u", "6h+7da", "6k+7h", "6k+7u", "6k+7da", "7h+6da"}
                    Dim celle As Object = New Integer() {2, 3, 4, 5, 6, 7, 8, 9, 10}
                    att_scrivi_tab_t_3(risposte, celle, ResultTable, True)
                End If
            ElseIf sotto_es > 1 Then
                att_scrivi_tab_t_3(0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ordering exercise that reuses the matching layout: left cards are ranks 1 to 5 and the right
    ''' cards are numbers to rank, with sinistra_dx at 280 instead of 320.
    ''' </summary>
    Private Sub esercizio07()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim stato_inizio As Object = memorizza(, , , , , , , , , , , True)
                Dim stato_fine As Object = memorizza(, , , , , , , , , , , , , True)
                If stato_inizio = "inizio" Then
                    Dim testo As Object = "Metti in ordine di grandezza i seguenti numeri a partire dal minore."
                    Dim spiegazione As Object = spieg_ass
                    p_cons8(testo, 90, 18, 12, 1, True, spiegazione, 2)
                    Dim sinistra As Object = 10
                    Dim alto As Object = 160
                    Dim largo_sx As Object = 70
                    Dim largo_dx As Object = 180
                    Dim spazio As Object = 30
                    Dim sinistra_dx As Object = 280
                    Dim altezza As Object = 80
                    Dim carattere As Object = 14
                    Dim cartellini_sx As Object = New String() {"1", "2", "3", "4", "5"}
                    Dim cartellini_dx As Object = New String() {"55", "444", "5555", "5600", "6"}
                    Dim colori_sx As Object = New Color() {Color.Yellow}
                    Dim colori_dx As Object = New Color() {Color.Magenta}
                    p_ass_vert_l2_12(sinistra, alto, largo_sx, largo_dx, spazio, sinistra_dx, altezza, carattere, cartellini_sx, cartellini_dx, colori_sx, colori_dx)
                    ' In ascending order the numbers are 6, 55, 444, 5555, 5600, so 55 gets rank 2
                    ' and 6 gets rank 1, which gives 2, 3, 4, 5, 1.
                    HandleLevelTwoEvent(New Integer() {2, 3, 4, 5, 1})
                End If
            ElseIf sotto_es > 1 Then
                HandleLevelTwoEvent(New Integer() {2, 3, 4, 5, 1})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slots 8 to 12 have empty bodies; prep_int sets them to 0 and stops ult_eserc at 7.
    ''' </summary>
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
    ''' Branches on the back button's visibility: hidden shows the start screen through p_schermo,
    ''' visible resumes the current exercise.
    ''' </summary>
    Public Sub inizio()
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                ' n_intervento is zeroed and scarica_tutto runs before ritorno, so the exercise is
                ' redrawn only after that reset.
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub

    ''' <summary>
    ''' Prepares a fresh run: marks slots 1 to 7 as active, puts the position at exercise 1, step 1
    ''' and sub-steps 1, and clears AttemptCount.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' ult_eserc has to match the highest active slot, because ritorno subtracts esercx from it
        ' to show how many exercises remain.
        ult_eserc = 7
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ' prep_intervento is called only after every counter above has been set.
        prep_intervento()
    End Sub
    ''' <summary>
    ''' Public entry point that only forwards to the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' The count is ult_eserc minus esercx, so exercise 1 shows 6 and exercise 7 shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' A value of esercx outside 1 to 12 matches no case, and only the label is updated.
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
