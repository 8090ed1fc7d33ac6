''' <summary>
''' Runs a set of metric length-equivalence exercises among metri, decametri, ettometri and
''' chilometri, each written as a routine that branches on the shared ActivityStep and sotto_es
''' values. In each routine, step 1 lays out ten fill-in equivalences together with their expected
''' answers. Steps 2 to 4 ask which operation (multiply or divide by 10, 100 or 1000) converts
''' between two units, and pass the index of the right choice. A screen is composed only on sotto_es
''' 1, and only when memorizza returns "inizio"; later sub-steps just call the same checker again.
''' prep_int fills the exercise map and resets the counters before calling prep_intervento, while
''' inizio and ritorno_int enter through ritorno, which writes ult_eserc minus esercx to conta_es
''' and dispatches on esercx.
''' </summary>
Module MetreMultipleConversionExercises


#Region "Esercizi 1 - 12"


    ''' <summary>
    ''' Conversions into metres: step 1 is a ten-item table from dam, hm and km to m, and steps 2, 3
    ''' and 4 ask for the rule from dam, hm and km to m, whose right choices sit at positions 1, 2
    ''' and 3.
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' The screen is composed only when memorizza, called with just its twelfth
                        ' argument set to True, returns "inizio"; any other result leaves this
                        ' sub-step without building anything.
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()

                            ' composizione 
                            Dim a1, a2, t1, t2, t3, t4, ris As Object

                            ' The table screen uses size 18 and a final argument of 1, while the
                            ' question screens below use 14 and 3; t2 carries
                            ' spieg_scrivi_tab_mezzo_t_6 as the second text.
                            t1 = "Completa queste equivalenze." : t2 = spieg_scrivi_tab_mezzo_t_6
                            p_cons8(t1, 110, 18, 10, 3, True, t2, 1)
                            ' Each prompt uses ".." where the value goes, and the order here must
                            ' match the answer list further down item by item.
                            a1 = {"3 dam = .. m", "12 dam = .. m", "123 dam = .. m",
                                  "6 hm = .. m", "12 hm = .. m", "10 hm = .. m",
                                  "6 km = .. m", "16 km = .. m", "30 km = .. m", "123 km = .. m"}
                            ' The locals are all Object and get reused for unrelated values (t1 is
                            ' a string, then a one-element array, then ResultTable), so each call
                            ' reads whatever was assigned just before it.
                            a2 = {250} : t1 = {35}

                            ' Ten x and ten y positions are requested, one per prompt, so the
                            ' count 10 must stay equal to the length of a1 if prompts are added or
                            ' removed.
                            t2 = calc_posx(10, 50, 10, 1) : t3 = calc_posy(130, 40, 10, 1)
                            ris = {Color.Yellow}
                            p_t_7(t1, a2, t2, t3, a1, 14, ris)

                            ' Expected answers in prompt order, e.g. "3 dam = .. m" gives 3 × 10 =
                            ' 30 and "123 km = .. m" gives 123 × 1000 = 123000.
                            a1 = {"30", "120", "1230", "600", "1200", "1000", "6000", "16000", "30000", "123000"}
                            ' a2 numbers the ten answers 1 to 10, pairing each with the prompt at
                            ' the same position; a1, a2, t2 and ris all need ten entries.
                            a2 = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10} : t1 = ResultTable
                            ' Each entry is a space followed by one x per letter of the target
                            ' unit's symbol: every target here is "m", so each is " x".
                            t2 = {" x", " x", " x", " x", " x", " x", " x", " x", " x", " x"}
                            ris = {2, 2, 2, 2, 2, 2, 2, 2, 2, 2} : t4 = True : att_scrivi_tab_mezzo_t_6(a1, a2, t1, t2, ris, t4)
                        End If
                    Case Is > 1
                        ' Later sub-steps pass zeros in every position, so the answer arrays above
                        ' are handed over only when the screen is first composed.
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            Dim t1, t2 As Object
                            ' An empty t2 means the question screen gets no second text.
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra DECAMETRI e METRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            ' Four choices are placed from x 300 and y 230 with 180 and 60
                            ' spacing; the fourth statement, multiplying by 2, is a distractor.
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si moltiplica per 10.", "Si moltiplica per 100.", "Si moltiplica per 1000.", "Si moltiplica per 2."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' The 1 matches the position of "Si moltiplica per 10." in t2, the
                            ' rule for decametri to metri; the same index is passed again on later
                            ' sub-steps.
                            att_risposte_c({1}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            ' Before this question is drawn, Cells 1 to 4 are hidden, which step 2
                            ' does not do. SharedIndex is not declared here, so the loop changes
                            ' that shared variable and leaves it at 5.
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra ETTOMETRI e METRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si moltiplica per 10.", "Si moltiplica per 100.", "Si moltiplica per 1000.", "Si moltiplica per 2."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Index 2 is "Si moltiplica per 100.", since 1 hm is 100 m.
                            att_risposte_c({2}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({2}, False)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra CHILOMETRI e METRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si moltiplica per 10.", "Si moltiplica per 100.", "Si moltiplica per 1000.", "Si moltiplica per 2."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Index 3 is "Si moltiplica per 1000.", since 1 km is 1000 m.
                            att_risposte_c({3}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({3}, False)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Conversions between the larger units (hm to dam, km to hm, km to dam), with the same screen
    ''' layout and choice list as esercizio01.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()

                            ' composizione 
                            Dim a1, a2, t1, t2, t3, t4, ris As Object

                            t1 = "Completa queste equivalenze." : t2 = spieg_scrivi_tab_mezzo_t_6
                            p_cons8(t1, 110, 18, 10, 3, True, t2, 1)
                            a1 = {"3 hm = .. dam", "13 hm = .. dam", "4 km = .. hm",
                                  "6 km = .. hm", "12 km = .. dam", "10 km = .. dam",
                                  "6 km = .. dam", "17 km = .. hm", "34 km = .. dam", "12 km = .. dam"}
                            a2 = {250} : t1 = {35}

                            t2 = calc_posx(10, 50, 10, 1) : t3 = calc_posy(130, 40, 10, 1)
                            ris = {Color.Yellow}
                            p_t_7(t1, a2, t2, t3, a1, 14, ris)

                            ' For example, "34 km = .. dam" is 34 × 100 = 3400 and "17 km = .. hm"
                            ' is 17 × 10 = 170.
                            a1 = {"30", "130", "40", "60", "1200", "1000", "600", "170", "3400", "1200"}
                            a2 = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10} : t1 = ResultTable
                            ' The x count follows the target symbol: dam targets get " xxx" and hm
                            ' targets get " xx".
                            t2 = {" xxx", " xxx", " xx", " xx", " xxx", " xxx", " xxx", " xx", " xxx", " xxx"}
                            ris = {2, 2, 2, 2, 2, 2, 2, 2, 2, 2} : t4 = True : att_scrivi_tab_mezzo_t_6(a1, a2, t1, t2, ris, t4)
                        End If
                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra ETTOMETRI e DECAMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si moltiplica per 10.", "Si moltiplica per 100.", "Si moltiplica per 1000.", "Si moltiplica per 2."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Ettometri to decametri is one step down, so multiplying by 10
                            ' (position 1) is the right choice.
                            att_risposte_c({1}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra CHILOMETRI e ETTOMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si moltiplica per 10.", "Si moltiplica per 100.", "Si moltiplica per 1000.", "Si moltiplica per 2."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Chilometri to ettometri is also one step, so the index stays 1.
                            att_risposte_c({1}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra CHILOMETRI e DECAMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si moltiplica per 10.", "Si moltiplica per 100.", "Si moltiplica per 1000.", "Si moltiplica per 2."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Chilometri to decametri is two steps, so index 2 selects "Si
                            ' moltiplica per 100.".
                            att_risposte_c({2}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({2}, False)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' The reverse direction, from metri to dam, hm and km, so every rule divides; answers are
    ''' whole numbers because each starting value is a multiple of the divisor.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()

                            ' composizione 
                            Dim a1, a2, t1, t2, t3, t4, ris As Object

                            t1 = "Completa queste equivalenze." : t2 = spieg_scrivi_tab_mezzo_t_6
                            p_cons8(t1, 110, 18, 10, 3, True, t2, 1)
                            a1 = {"20 m = .. dam", "40 m = .. dam", "400 m = .. dam",
                                  "350 m = .. dam", "200 m = .. hm", "400 m = .. hm",
                                  "7500 m = .. hm", "2000 m = .. km", "25000 m = .. km", "325000 m = .. km"}
                            a2 = {250} : t1 = {35}

                            t2 = calc_posx(10, 50, 10, 1) : t3 = calc_posy(130, 40, 10, 1)
                            ris = {Color.Yellow}
                            p_t_7(t1, a2, t2, t3, a1, 14, ris)

                            ' For example, 7500 m ÷ 100 = 75 hm and 325000 m ÷ 1000 = 325 km.
                            a1 = {"2", "4", "40", "35", "2", "4", "75", "2", "25", "325"}
                            a2 = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10} : t1 = ResultTable
                            ' The first four targets are dam (" xxx") and the rest are hm or km ("
                            ' xx").
                            t2 = {" xxx", " xxx", " xxx", " xxx", " xx", " xx", " xx", " xx", " xx", " xx"}
                            ris = {2, 2, 2, 2, 2, 2, 2, 2, 2, 2} : t4 = True : att_scrivi_tab_mezzo_t_6(a1, a2, t1, t2, ris, t4)
                        End If
                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra METRI e DECAMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            ' This choice list holds three divisions and one multiplication as the
                            ' distractor, so positions 1 to 3 again stand for 10, 100 and 1000.
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si divide per 10.", "Si divide per 100.", "Si divide per 1000.", "Si moltiplica per 10."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            att_risposte_c({1}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra METRI e ETTOMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si divide per 10.", "Si divide per 100.", "Si divide per 1000.", "Si moltiplica per 10."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Metri to ettometri divides by 100, which is position 2.
                            att_risposte_c({2}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({2}, False)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra METRI e CHILOMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si divide per 10.", "Si divide per 100.", "Si divide per 1000.", "Si moltiplica per 10."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Metri to chilometri divides by 1000, which is position 3.
                            att_risposte_c({3}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({3}, False)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Division among the larger units: dam to hm, dam to km and hm to km.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()

                            ' composizione 
                            Dim a1, a2, t1, t2, t3, t4, ris As Object

                            t1 = "Completa queste equivalenze." : t2 = spieg_scrivi_tab_mezzo_t_6
                            p_cons8(t1, 110, 18, 10, 3, True, t2, 1)
                            a1 = {"20 dam = .. hm", "40 dam = .. hm", "400 dam = .. hm",
                                  "300 dam = .. km", "200 dam = .. km", "600 dam = .. km",
                                  "1300 dam = .. km", "350 hm = .. km", "500 hm = .. km", "320 hm = .. km"}
                            a2 = {250} : t1 = {35}

                            t2 = calc_posx(10, 50, 10, 1) : t3 = calc_posy(130, 40, 10, 1)
                            ris = {Color.Yellow}
                            p_t_7(t1, a2, t2, t3, a1, 14, ris)

                            ' For example, 1300 dam ÷ 100 = 13 km and 350 hm ÷ 10 = 35 km.
                            a1 = {"2", "4", "40", "3", "2", "6", "13", "35", "50", "32"}
                            a2 = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10} : t1 = ResultTable
                            ' Every target is hm or km, so every entry has two x.
                            t2 = {" xx", " xx", " xx", " xx", " xx", " xx", " xx", " xx", " xx", " xx"}
                            ris = {2, 2, 2, 2, 2, 2, 2, 2, 2, 2} : t4 = True : att_scrivi_tab_mezzo_t_6(a1, a2, t1, t2, ris, t4)
                        End If
                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra DECAMETRI e ETTOMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si divide per 10.", "Si divide per 100.", "Si divide per 1000.", "Si moltiplica per 10."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Decametri to ettometri is one step up, so dividing by 10 (position
                            ' 1) is right.
                            att_risposte_c({1}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra DECAMETRI e CHILOMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si divide per 10.", "Si divide per 100.", "Si divide per 1000.", "Si moltiplica per 10."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Decametri to chilometri is two steps, dividing by 100, position 2.
                            att_risposte_c({2}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({2}, False)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            For SharedIndex = 1 To 4 : Cells(SharedIndex).visible = False : Next
                            Dim t1, t2 As Object
                            t1 = "RIFLETTO: quale operazione si fa per eseguire un'equivalenza tra ETTOMETRI e CHILOMETRI?" : t2 = ""
                            p_cons8(t1, 110, 14, 10, 3, True, t2, 3)

                            Dim a1, a2 As Object
                            a1 = calc_posx(300, 180, 4, 1) : a2 = calc_posy(230, 60, 4, 1) : t2 = {"Si divide per 10.", "Si divide per 100.", "Si divide per 1000.", "Si moltiplica per 10."}
                            t1 = {250} : PrepareChoices({60}, t1, a1, a2, 12, t2)

                            ' Ettometri to chilometri is one step, so the index returns to 1.
                            att_risposte_c({1}, False)
                        End If
                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select
        End Select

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

#End Region


#Region "parte indipendente dal programma, serve ad inizializzare gli esercizi"

    ''' <summary>
    ''' Entry point that either shows the opening screen or clears everything and reopens the
    ''' current exercise through ritorno.
    ''' </summary>
    Sub inizio()
        If MainForm.BackButton.Visible = False Then p_schermo() : Exit Sub ' questa serve nella prima schermata del capitolo, quando ancora non sono visibili le icone di sinistra
        ' This point is reached only when BackButton is visible. n_intervento is reset and
        ' ExerciseEngine.scarica_tutto runs before ritorno chooses the routine from the current
        ' esercx.
        If MainForm.BackButton.Visible = True Then : n_intervento = 0
            ExerciseEngine.scarica_tutto()
            ritorno()
        End If
    End Sub

#Region "aggiorna mappa calcolo integrale"

    ''' <summary>
    ''' Sets the exercise map, the current exercise and the step counters, then calls
    ''' prep_intervento once all of them are assigned.
    ''' </summary>
    Sub prep_int()
        ' posizione flag ( Deve essere minore o uguale al numero dell'ultimo successivo eserc(x) che  ha valore 0. 
        ' Un eserc(x) con valore n indica che l'ultimo eserc. dell'insieme di esercizi simili 
        ' della mappa è l'n-esimo della serie.

        ' metto primo flag dove nei primi capitoli, dal primo esercizio
        eserc(1) = 4 : eserc(2) = 4 : eserc(3) = 4 : eserc(4) = 4
        ' Entries 5 to 12 are set to 0, and the note above requires the flag position to be at
        ' most the number of the next eserc entry holding 0.
        eserc(5) = 0 : eserc(6) = 0 : eserc(7) = 0 : eserc(8) = 0 : eserc(9) = 0 : eserc(10) = 0 : eserc(11) = 0 : eserc(12) = 0
        ' ult_eserc is 4, equal to the value stored in eserc(1) to eserc(4).
        ult_eserc = 4
        esercx = 1 '  esercx è la var globale che contiene l'esercizio che il programma aspetta di trovare nella classe prep
        ' The counters are reset so that the first dispatch lands in step 1, sub-step 1, where
        ' memorizza decides whether the screen gets composed.
        ActivityStep = 1 : sotto_es = 1 : sotto_sotto_es = 1 : AttemptCount = 0

        prep_intervento()

    End Sub


#End Region

    ''' <summary>
    ''' A public entry point that only forwards to the private ritorno.
    ''' </summary>
    Sub ritorno_int()
        ritorno()

    End Sub


#End Region


#Region "memorizzazione inizio-risposta"

    Private Sub ritorno()
        ' conta_es receives ult_eserc minus esercx, e.g. 4 − 1 = 3 on the first exercise and 0 on
        ' the fourth; the integer becomes text through implicit conversion.
        MainForm.conta_es.text = ult_eserc - esercx

        ' The routine is picked from esercx; a value outside 1 to 12 matches no case, so nothing
        ' is drawn.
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

#End Region


End Module
