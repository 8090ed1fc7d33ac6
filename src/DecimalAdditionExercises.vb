''' <summary>
''' Runs a series of guided column-addition exercises with decimal numbers. Each exercise is a Sub
''' chosen by esercx and moved along by the shared counters ActivityStep and sotto_es. prep_int sets
''' the step count for each exercise, the last exercise number and those counters, then calls
''' prep_intervento. inizio and ritorno_int come back in through ritorno, which updates the
''' remaining-exercise counter and dispatches on esercx. Each exercise branch calls memorizza twice
''' and builds its screen only when the first call returns "inizio". The screen is a p_cons8 prompt,
''' the written sum via ApplyLabelLayout and the first addend placed by p_operaz, followed by
''' att_niente or by an att_operaz_2 list of expected entries given as parallel text, column and row
''' arrays.
''' </summary>
Module DecimalAdditionExercises
    Private Sub esercizio01()
        ' Exercise 1 is 8,37 + 54,95 = 63,32 in two ActivityStep stages: stage 1 shows the task
        ' with only the first addend in the grid, and stage 2 takes the second addend and the
        ' result as input. prep_int gives exercises 1 to 5 a count of 2 in eserc, matching these
        ' two stages.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' The first call sets only argument 12 to True and its return value is
                        ' kept; the second call sets argument 14 and its result is discarded, so
                        ' stato holds what memorizza returned before that second call.
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        ' Only the "inizio" value builds the screen; any other value leaves the
                        ' branch without drawing anything or calling a wait routine.
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente il secondo numero decimale di questa addizione  osservando dove si sposta il cursore e poi esegui il calcolo. Per incominciare premi 'Invio' e segui le istruzioni che appariranno su questo pannello.", 120, 12, 12, 9, True, "", 1)
                            ' The one-element arrays describe a single label showing the written
                            ' sum in orange bold Arial, with the size 22 multiplied by
                            ' HeightScale.
                            ApplyLabelLayout({50}, {273}, {"8,37+54,95="}, {150}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' The first addend goes on row 2, with a digit and its comma sharing
                            ' one cell: "8," at column 3, 3 at 4, 7 at 5 and the plus sign at 6.
                            ' Column 3 is therefore the units column the second addend must line
                            ' up with. The pair 7, 5 is passed again to att_operaz_2 in stage 2.
                            p_operaz(150, 200, 40, 40, 7, 5, {"8,", "3", "7", "+"}, {3, 4, 5, 6}, {2, 2, 2, 2}, {2}, {4}, {5}, 20, 0)
                            att_niente()
                        End If
                    Case Is > 1
                        ' Later sub-steps only call att_niente again and redraw nothing.
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            ' The hint names 4 because the units digit of 54,95 goes under the
                            ' cursor first, in column 3 beneath "8,".
                            p_cons8("Nella quadretto sopra il cursore ci sono le unità quindi anche in questa casella si deve mettere la cifra delle unità e cioè il 4", 100, 14, 12, 9, True, spieg_operaz, 1)
                            ' On row 3, 4 and its comma go at column 3, then 5 at 2, 9 and 5 at 4
                            ' and 5, and "=" at 6. The result fills row 4 right to left: 2, 3, 3,
                            ' comma, 6 at columns 5 to 2, giving 63,32. {6} is the position of "="
                            ' in the list. Items 1 and 9 are the entries just before a comma, and
                            ' the message texts at positions 1 and 3 ask for the comma.
                            att_operaz_2({"4", ",", "5", "9", "5", "=", "2", "3", "3", ",", "6"}, {3, 3, 2, 4, 5, 6, 5, 4, 3, 3, 2},
                                         {3, 3, 3, 3, 3, 3, 4, 4, 4, 4, 4}, {6}, New Object() {"Metti la virgola", "Ora metti le altre cifre del numero seguendo la posizione del cursore", "Metti la virgola"},
                                         {1, 2, 9}, 7, 5, 1)
                        End If
                    Case Is > 1
                        ' Past sub-step 1, nine zeros stand in for every array and number, and
                        ' nothing is redrawn.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Exercise 2 is 49,75 + 37,8 = 87,55, built the same way as exercise 1 but with a second
    ''' addend that has one decimal digit.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente ed esegui il calcolo. Per incominciare premi 'Invio' e segui le istruzioni che appariranno su questo pannello.", 120, 12, 12, 9, True, "", 1)
                            ApplyLabelLayout({50}, {273}, {"49,75+37,8="}, {150}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' "9," sits at column 3, so the units column is again 3.
                            p_operaz(150, 200, 40, 40, 7, 5, {"4", "9,", "7", "5", "+"}, {2, 3, 4, 5, 6}, {2, 2, 2, 2, 2}, {2}, {4}, {5}, 20, 0)
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Nella quadretto sopra il cursore ci sono le unità quindi anche in questa casella si deve mettere la cifra delle unità e cioè il 7", 100, 14, 12, 9, True, spieg_operaz, 1)
                            ' Row 3 holds 7 and its comma at column 3, 3 at 2, 8 at 4, and "=" at
                            ' 6 as item 5, hence {5}. The result 87,55 fills row 4 leftward from
                            ' column 6. Item 8 is the result's units digit, just before its comma,
                            ' so the list becomes {1, 2, 8}.
                            att_operaz_2({"7", ",", "3", "8", "=", "5", "5", "7", ",", "8"}, {3, 3, 2, 4, 6, 5, 4, 3, 3, 2},
                                         {3, 3, 3, 3, 3, 4, 4, 4, 4, 4}, {5}, New Object() {"Metti la virgola", "Ora metti le altre cifre.", "Metti la virgola"},
                                         {1, 2, 8}, 7, 5, 1)
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Exercise 3 is 141,2 + 788,95 = 930,15 on a grid one column wider, with the pair 8, 5.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente ed esegui il calcolo. Per incominciare premi 'Invio' e segui le istruzioni che appariranno su questo pannello.", 120, 12, 12, 9, True, "", 1)
                            ApplyLabelLayout({50}, {273}, {"141,2 + 788,95 ="}, {150}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' "1," sits at column 4, making 4 the units column, and the plus sign
                            ' moves to column 7.
                            p_operaz(150, 200, 40, 40, 8, 5, {"1", "4", "1,", "2", "+"}, {2, 3, 4, 5, 7}, {2, 2, 2, 2, 2}, {2}, {4}, {5}, 20, 0)
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Nella quadretto sopra il cursore ci sono le unità quindi anche in questa casella si deve mettere la cifra delle unità.", 100, 14, 12, 9, True, spieg_operaz, 1)
                            ' 788,95 is entered as 8 and its comma at column 4, then 8 and 7 at 3
                            ' and 2, then 9 and 5 at 5 and 6, and "=" at 7 as item 7. The result
                            ' 930,15 is entered as 5, 1, 0, comma, 3, 9 on row 4. Its units digit
                            ' 0 is item 10, giving {1, 2, 10}.
                            att_operaz_2({"8", ",", "8", "7", "9", "5", "=", "5", "1", "0", ",", "3", "9"}, {4, 4, 3, 2, 5, 6, 7, 6, 5, 4, 4, 3, 2},
                                         {3, 3, 3, 3, 3, 3, 3, 4, 4, 4, 4, 4, 4}, {7}, New Object() {"Metti la virgola", "Ora metti le altre cifre.", "Metti la virgola"},
                                         {1, 2, 10}, 8, 5, 1)
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Exercise 4 is 653,2 + 38,49 = 691,69, with the same 8, 5 grid pair as exercise 3.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente ed esegui il calcolo. Per incominciare premi 'Invio' e segui le istruzioni che appariranno su questo pannello.", 120, 12, 12, 9, True, "", 1)
                            ApplyLabelLayout({50}, {273}, {"653,2 + 38,49 ="}, {150}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' "3," at column 4 marks the units column.
                            p_operaz(150, 200, 40, 40, 8, 5, {"6", "5", "3,", "2", "+"}, {2, 3, 4, 5, 7}, {2, 2, 2, 2, 2}, {2}, {4}, {5}, 20, 0)
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Nella quadretto sopra il cursore ci sono le unità quindi anche in questa casella si deve mettere la cifra delle unità.", 100, 14, 12, 9, True, spieg_operaz, 1)
                            ' Row 3 holds 8 and its comma at column 4, 3 at 3, 4 and 9 at 5 and 6,
                            ' and "=" at 7 as item 6. The result is entered as 9, 6, 1, comma, 9,
                            ' 6, giving 691,69, with the units digit 1 as item 9.
                            att_operaz_2({"8", ",", "3", "4", "9", "=", "9", "6", "1", ",", "9", "6"}, {4, 4, 3, 5, 6, 7, 6, 5, 4, 4, 3, 2},
                                         {3, 3, 3, 3, 3, 3, 4, 4, 4, 4, 4, 4}, {6}, New Object() {"Metti la virgola", "Ora metti le altre cifre.", "Metti la virgola"},
                                         {1, 2, 9}, 8, 5, 1)
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Exercise 5 is 2300 + 49,28 = 2349,28, a whole number plus a decimal, on a grid with the pair
    ''' 9, 5.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente ed esegui il calcolo. Per incominciare premi 'Invio' e segui le istruzioni che appariranno su questo pannello.", 120, 12, 12, 9, True, "", 1)
                            ApplyLabelLayout({50}, {273}, {"2300 + 49,28 ="}, {150}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' 2300 has no comma, so its digits sit alone at columns 2 to 5, with
                            ' the plus sign at 8. The twelfth argument here is {7}, where
                            ' exercises 1 to 4 pass {5}.
                            p_operaz(150, 200, 40, 40, 9, 5, {"2", "3", "0", "0", "+"}, {2, 3, 4, 5, 8}, {2, 2, 2, 2, 2}, {2}, {4}, {7}, 20, 0)
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Nella quadretto sopra il cursore ci sono le unità quindi anche in questa casella si deve mettere la cifra delle unità.", 100, 14, 12, 9, True, spieg_operaz, 1)
                            ' The units column is 5, where the 9 of 49,28 and its comma go. The
                            ' result is entered as 8, 2, 9, comma, 4, 3, 2 from column 7 leftward,
                            ' giving 2349,28. The units digit 9 is item 9.
                            att_operaz_2({"9", ",", "4", "2", "8", "=", "8", "2", "9", ",", "4", "3", "2"}, {5, 5, 4, 6, 7, 8, 7, 6, 5, 5, 4, 3, 2},
                                         {3, 3, 3, 3, 3, 3, 4, 4, 4, 4, 4, 4, 4}, {6}, New Object() {"Metti la virgola", "Ora metti le altre cifre.", "Metti la virgola"},
                                         {1, 2, 9}, 9, 5, 1)
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Exercise 6 is 47,5 + 131,2 + 2304,8 = 2483,5 with three addends in a single stage; prep_int
    ''' gives eserc(6) the value 1. Here att_operaz_2 runs directly in stage 1 instead of
    ''' att_niente.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente ed esegui il calcolo da solo.", 120, 12, 12, 9, True, "", 1)
                            ' The three-addend label passes 383 and 110 where the two-addend
                            ' exercises pass 273 and 150.
                            ApplyLabelLayout({50}, {383}, {"47,5 + 131,2 + 2304,8="}, {110}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' 47,5 goes on row 2 with "7," at column 5, so the units column is 5.
                            ' The grid pair becomes 8, 6.
                            p_operaz(150, 200, 40, 40, 8, 6, {"4", "7,", "5", "+"}, {4, 5, 6, 7}, {2, 2, 2, 2}, {2}, {5}, {6}, 20, 0)
                            ' 131,2 fills row 3, ending with "+" at column 7, and 2304,8 fills row
                            ' 4 with "=" as item 13. The result 2483,5 goes on row 5, from 5 at
                            ' column 6 leftward. New Integer(0) {} is a one-element array holding
                            ' 0, not an empty array.
                            att_operaz_2({"1", ",", "3", "1", "2", "+", "4", ",", "0", "3", "2", "8", "=", "5", "3", ",", "8", "4", "2"}, {5, 5, 4, 3, 6, 7, 5, 5, 4, 3, 2, 6, 7, 6, 5, 5, 4, 3, 2},
                                         {3, 3, 3, 3, 3, 3, 4, 4, 4, 4, 4, 4, 4, 5, 5, 5, 5, 5, 5}, {13}, New Object() {"Metti la virgola", "Ora metti le altre cifre.", "Metti la virgola"}, New Integer(0) {}, 8, 6, 1)
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Exercise 7 is 7,8 + 6,25 + 0,01 = 14,06 in one stage, with the grid pair 7, 6.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente ed esegui il calcolo da solo.", 120, 12, 12, 9, True, "", 1)
                            ApplyLabelLayout({50}, {383}, {"7,8 + 6,25 + 0,01 ="}, {110}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' "7," sits at column 3, the units column, and the plus sign is at
                            ' column 6, leaving column 5 empty on row 2.
                            p_operaz(150, 200, 40, 40, 7, 6, {"7,", "8", "+"}, {3, 4, 6}, {2, 2, 2}, {2}, {5}, {5}, 20, 0)
                            ' 6,25 goes on row 3 and 0,01 on row 4, with "=" as item 10 at column
                            ' 6. The result is entered as 6, 0, 4, comma, 1 on row 5, giving
                            ' 14,06.
                            att_operaz_2({"6", ",", "2", "5", "+", "0", ",", "0", "1", "=", "6", "0", "4", ",", "1"}, {3, 3, 4, 5, 6, 3, 3, 4, 5, 6, 5, 4, 3, 3, 2},
                                         {3, 3, 3, 3, 3, 4, 4, 4, 4, 4, 5, 5, 5, 5, 5}, {10}, New Object() {"Metti la virgola", "Ora metti le altre cifre.", "Metti la virgola"}, New Integer(0) {}, 7, 6, 1)
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Exercise 8 is 16,2 + 4,95 + 0,7 = 21,85 in one stage, with the same 7, 6 grid pair as
    ''' exercise 7.
    ''' </summary>
    Private Sub esercizio08()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim stato As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If stato = "inizio" Then
                            p_cons8("Incolonna correttamente ed esegui il calcolo da solo.", 120, 12, 12, 9, True, "", 1)
                            ApplyLabelLayout({50}, {383}, {"16,2 + 4,95 + 0,7 ="}, {110}, {130}, {Color.Orange}, {New Font("arial", 22 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
                            ' "6," at column 3 marks the units column, so 1 goes at column 2.
                            p_operaz(150, 200, 40, 40, 7, 6, {"1", "6,", "2", "+"}, {2, 3, 4, 6}, {2, 2, 2, 2}, {2}, {5}, {5}, 20, 0)
                            ' 4,95 goes on row 3, then 0,7 on row 4 with "=" as item 9. The result
                            ' is entered as 5, 8, 1, comma, 2 on row 5, giving 21,85.
                            att_operaz_2({"4", ",", "9", "5", "+", "0", ",", "7", "=", "5", "8", "1", ",", "2"}, {3, 3, 4, 5, 6, 3, 3, 4, 6, 5, 4, 3, 3, 2},
                                         {3, 3, 3, 3, 3, 4, 4, 4, 4, 5, 5, 5, 5, 5}, {9}, New Object() {"Metti la virgola", "Ora metti le altre cifre.", "Metti la virgola"}, New Integer(0) {}, 7, 6, 1)
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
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
    ''' Entry point whose action depends on whether MainForm's back button is shown.
    ''' </summary>
    Sub inizio()

        ' Visible is a Boolean, and VB converts False to 0 and True to -1, so these two
        ' comparisons cover both states.
        If MainForm.BackButton.Visible = 0 Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = -1 Then
            ' n_intervento is cleared before scarica_tutto and ritorno run.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If

    End Sub

    ''' <summary>
    ''' Sets up the series before prep_intervento runs.
    ''' </summary>
    Sub prep_int()

        ' Each eserc entry is the stage count of that exercise: 2 for exercises 1 to 5, which have
        ' two ActivityStep branches, and 1 for 6 to 8.
        eserc(1) = 2
        eserc(2) = 2
        eserc(3) = 2
        eserc(4) = 2
        eserc(5) = 2
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 1
        ' Entries 9 to 12 get 0, in line with ult_eserc being 8.
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 8
        ' Every counter starts at 1, with AttemptCount at 0, so ritorno opens exercise 1 at stage
        ' 1, sub-step 1.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ' The call comes last so all values above are already set when prep_intervento runs.
        prep_intervento()

    End Sub

    ''' <summary>
    ''' Public entry that leads into the private ritorno.
    ''' </summary>
    Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()
        ' Shows how many exercises remain after this one; with ult_eserc 8 and esercx 1 the label
        ' reads 7, and at exercise 8 it reads 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx value outside 1 to 12 matches no case, so nothing runs.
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
