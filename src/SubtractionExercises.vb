''' <summary>
''' Runs four column subtractions, two on whole numbers and two with decimal commas, with the same
''' start, resume and dispatch routines as ColoringExercises. Each esercizio reads the input kind
''' from memorizza once. On "inizio" at ActivityStep 1 it draws the operation with p_operaz from
''' parallel arrays of tokens and their c and g positions. The first two then call att_niente, and
''' at ActivityStep 2 they pass the expected result digits and two hints to att_operaz_2. The last
''' two hand the result straight to attiva.att_operaz_virgola in the same step-1 branch. Later calls
''' pass zeros to those routines instead of repeating the data.
''' </summary>
Module SubtractionExercises
    Private Sub esercizio01()
        Dim m As Object = memorizza(, , , , , , , , , , , True)
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If m = "inizio" Then 'prima volta che si passa da questo punto
                            scarica_es()
                            Dim t As Object = "Esegui questa sottrazione con il doppio cambio. Premi 'Invio' per incominciare e poi segui gli aiuti che compariranno su questo pannello."
                            Dim s As Object = spieg_operaz
                            p_cons8(t, 90, 14, 12, 2, True, s, 1)
                            Dim p, c, g, q, r, l, w
                            Dim lng, alt
                            Dim minp As Object
                            ' The tokens spell 303 - 145 =, and p(i) is placed at c(i), g(i): the
                            ' minuend's digits take c 2 to 4 with g 2, the sign c 5, and the
                            ' subtrahend the same c values with g 3.
                            p = {"3", "0", "3", "-", "1", "4", "5", "="}
                            c = {2, 3, 4, 5, 2, 3, 4, 5}
                            g = {2, 2, 2, 2, 3, 3, 3, 3}
                            q = {2}
                            r = {4}
                            l = {4}
                            w = 1
                            minp = 20
                            lng = 6 '(3 op + 3 ris)
                            alt = 5
                            p_operaz(150, 200, 40, 40, lng, alt, p, c, g, q, r, l, minp, w)
                            att_niente()
                        Else
                        End If
                    Case Is > 1
                        ' Every later call in step 1 goes to att_niente; the layout is not built
                        ' again.
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If m = "inizio" Then 'prima volta che si passa da questo punto

                            ' Unlike step 1, scarica_es is not called here before the new prompt
                            ' is shown.
                            Dim t As Object = "Esegui 13 meno 5."
                            Dim s As Object = spieg_operaz
                            p_cons8(t, 100, 20, 12, 2, True, s, 1)

                            Dim t1 As Object = "Ricorda che lo zero è diventato 9 dopo il cambio"
                            Dim t2 As Object = "Ricorda che il 3 è diventato 2 dopo il cambio."
                            Dim t3 As Object = "Scrivi quante sono diventate le migliaia dopo il doppio cambio."
                            Dim t5 As Object = "Esegui 9 meno 3."
                            Dim t6 As Object = "Esegui 4 meno 2."
                            Dim p, c, g, q, aiuti, s1
                            Dim lng, alt, w
                            ' The result 303 - 145 = 158 is listed from the units: 8 at c 4, 5 at
                            ' c 3, 1 at c 2, all with g 4, one past the subtrahend's g 3. Units
                            ' give 13 - 5 = 8 after the exchange, tens 9 - 4 = 5, hundreds 2 - 1 =
                            ' 1.
                            p = {"8", "5", "1"}
                            c = {4, 3, 2} 'colonna partenza
                            g = {4, 4, 4} ' colonna arrivo
                            q = {0}
                            ' The two hints match s1 = {1, 2}, the zero-based positions in p of
                            ' the digits they help with: 5 from the 0 that became 9, and 1 from
                            ' the 3 that became 2.
                            aiuti = {t1, t2}
                            s1 = {1, 2} 'valenza
                            lng = 6
                            alt = 5
                            w = 1
                            att_operaz_2(p, c, g, q, aiuti, s1, lng, alt, w)

                        Else
                        End If
                    Case Is > 1
                        ' Later calls pass zero for all nine arguments, so the values above reach
                        ' att_operaz_2 only on "inizio".
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub

    Private Sub esercizio02()
        Dim m As Object = memorizza(, , , , , , , , , , , True)
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If m = "inizio" Then 'prima volta che si passa da questo punto
                            scarica_es()
                            Dim t As Object = "Esegui questa sottrazione con il doppio cambio. Premi 'Invio' per incominciare e poi segui gli aiuti che compariranno su questo pannello."
                            Dim s As Object = spieg_operaz
                            p_cons8(t, 90, 14, 12, 2, True, s, 1)
                            Dim p, c, g, q, r, l, w
                            Dim lng, alt
                            Dim minp As Object
                            ' The tokens spell 3036 - 1453 =: minuend digits at c 2 to 5 with g 2,
                            ' the sign at c 6, subtrahend digits at c 2 to 5 with g 3.
                            p = {"3", "0", "3", "6", "-", "1", "4", "5", "3", "="}
                            c = {2, 3, 4, 5, 6, 2, 3, 4, 5, 6}
                            g = {2, 2, 2, 2, 2, 3, 3, 3, 3, 3}
                            q = {2}
                            r = {4}
                            l = {5}
                            w = 1
                            minp = 20
                            lng = 7
                            alt = 5
                            p_operaz(150, 200, 40, 40, lng, alt, p, c, g, q, r, l, minp, w)
                            att_niente()
                        Else
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If m = "inizio" Then 'prima volta che si passa da questo punto

                            Dim t As Object = "Esegui 6 meno 3 e poi 13-5."
                            Dim s As Object = spieg_operaz
                            p_cons8(t, 100, 20, 12, 2, True, s, 1)

                            Dim t1 As Object = "Ricorda che lo zero è diventato 9 dopo il cambio"
                            Dim t2 As Object = "Ricorda che il 3 è diventato 2 dopo il cambio."
                            Dim t3 As Object = "Scrivi quante sono diventate le migliaia dopo il doppio cambio."
                            Dim t5 As Object = "Esegui 9 meno 3."
                            Dim t6 As Object = "Esegui 4 meno 2."
                            Dim p, c, g, q, aiuti, s1
                            Dim lng, alt, w
                            ' 3036 - 1453 = 1583, listed units first from c 5 down to c 2: 6 - 3 =
                            ' 3, 13 - 5 = 8 after the exchange, 9 - 4 = 5, 2 - 1 = 1.
                            p = {"3", "8", "5", "1"}
                            c = {5, 4, 3, 2} 'colonna partenza
                            g = {4, 4, 4, 4} ' colonna arrivo
                            q = {0}
                            aiuti = {t1, t2}
                            ' s1 moves to {2, 3} because the hinted digits are now at positions 2
                            ' and 3 of p: the 5 from the 0 turned 9 and the 1 from the 3 turned 2.
                            s1 = {2, 3} 'valenza
                            lng = 7
                            alt = 5
                            w = 1
                            att_operaz_2(p, c, g, q, aiuti, s1, lng, alt, w)

                        Else
                        End If
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio03()
        Dim m As Object = memorizza(, , , , , , , , , , , True)
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If m = "inizio" Then 'prima volta che si passa da questo punto
                            scarica_es()
                            Dim t As Object = "Esegui questa sottrazione con il cambio: sopra i 6 decimi del secondo addendo non ci sono decimi ovvero ci sono  zero decimi che dopo il cambio diventano 10. Esegui quindi 10-6."
                            Dim s As Object = spieg_operaz
                            p_cons8(t, 90, 14, 12, 2, True, s, 1)
                            Dim p, c, g, q, r, l, w
                            Dim lng, alt
                            Dim minp As Object
                            ' The tokens spell 143 - 23,6 =; the subtrahend starts at c 3 so that
                            ' '3,' shares c 4 with the minuend's units 3 and the 6 stands alone at
                            ' c 5, while the sign sits at c 6 rather than next to the 3.
                            p = {"1", "4", "3", "-", "2", "3,", "6", "="}
                            c = {2, 3, 4, 6, 3, 4, 5, 6}
                            g = {2, 2, 2, 2, 3, 3, 3, 3}
                            q = {2}
                            r = {4}
                            l = {5}
                            w = 1
                            minp = 20
                            lng = 7
                            alt = 5
                            p_operaz(150, 200, 40, 40, lng, alt, p, c, g, q, r, l, minp, w)

                            Dim t1 As Object = "Ricorda che il 3 è diventato 2 dopo il cambio, ora devi effettuare un'altro cambio e  il 2 diventa 12. Quindi calcola 12-3 e metti la virgola."
                            Dim t2 As Object = "Ricorda che il 4 è diventato 3 dopo il cambio."
                            Dim t3 As Object = "Scrivi quante sono diventate le migliaia dopo il doppio cambio."
                            Dim t5 As Object = "Esegui 9 meno 3."
                            Dim t6 As Object = "Esegui 4 meno 2."
                            ' The result 143 - 23,6 = 119,4 is listed from the right: 4 at c 5 (10
                            ' - 6), then 9 and a separate ',' token both at c 4 (12 - 3), then 1
                            ' at c 3 (3 - 2) and 1 at c 2.
                            p = {"4", "9", ",", "1", "1"}
                            c = {5, 4, 4, 3, 2} 'colonna partenza
                            g = {4, 4, 4, 4, 4} ' colonna arrivo
                            Dim q1, aiuti, s1
                            q1 = {0}
                            aiuti = {t1, t2}
                            ' Counting the ',' token, the hinted digits, the 9 and the tens 1, sit
                            ' at positions 1 and 3 of p, which is why s1 skips 2.
                            s1 = {1, 3} 'valenza (output in punti !!!!!)
                            lng = 7
                            alt = 5
                            w = 1
                            attiva.att_operaz_virgola(p, c, g, q1, aiuti, s1, lng, alt, w)

                        Else
                        End If
                    Case Is > 1
                        ' Later calls in this step pass zeros, as with att_operaz_2.
                        attiva.att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio04()
        Dim m As Object = memorizza(, , , , , , , , , , , True)
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If m = "inizio" Then 'prima volta che si passa da questo punto
                            scarica_es()
                            Dim t As Object = "Esegui questa sottrazione con il doppio cambio: esegui 11-7."
                            Dim s As Object = spieg_operaz
                            p_cons8(t, 90, 14, 12, 2, True, s, 1)
                            Dim p, c, g, q, r, l, w
                            Dim lng, alt
                            Dim minp As Object
                            ' The tokens spell 47,01 - 23,67 =, with the comma carried inside the
                            ' '7,' and '3,' tokens so both numbers keep their units at c 3.
                            p = {"4", "7,", "0", "1", "-", "2", "3,", "6", "7", "="}
                            c = {2, 3, 4, 5, 6, 2, 3, 4, 5, 6}
                            g = {2, 2, 2, 2, 2, 3, 3, 3, 3, 3}
                            q = {2}
                            r = {4}
                            l = {5}
                            w = 1
                            minp = 20
                            lng = 7
                            alt = 5
                            p_operaz(150, 200, 40, 40, lng, alt, p, c, g, q, r, l, minp, w)

                            Dim t1 As Object = "Ricorda che lo zero è diventato 9 dopo il cambio."
                            Dim t2 As Object = "Ricorda che il 7 è diventato 6 dopo il cambio."
                            Dim t3 As Object = "Scrivi quante sono diventate le migliaia dopo il doppio cambio."
                            Dim t5 As Object = "Esegui 9 meno 3."
                            Dim t6 As Object = "Esegui 4 meno 2."
                            ' 47,01 - 23,67 = 23,34, listed from the right: 11 - 7 = 4 at c 5, 9 -
                            ' 6 = 3 at c 4, 6 - 3 = 3 at c 3 followed by its ',' at the same c,
                            ' then 4 - 2 = 2 at c 2.
                            p = {"4", "3", "3", ",", "2"}
                            c = {5, 4, 3, 3, 2} 'colonna partenza
                            g = {4, 4, 4, 4, 4} ' colonna arrivo
                            Dim q1, aiuti, s1
                            q1 = {0}
                            aiuti = {t1, t2}
                            ' s1 = {1, 2} points at the 3 from the 0 turned 9 and the 3 from the 7
                            ' turned 6; the comma token comes after both, so it shifts neither.
                            s1 = {1, 2} 'valenza (output in punti !!!!!)
                            lng = 7
                            alt = 5
                            w = 1
                            attiva.att_operaz_virgola(p, c, g, q1, aiuti, s1, lng, alt, w)

                        Else
                        End If
                    Case Is > 1
                        attiva.att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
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
    Public Sub inizio()
        ' BackButton picks the path: hidden means the screen is prepared through
        ' ExercisePrep.p_schermo, shown means n_intervento is reset, everything is unloaded and
        ' ritorno dispatches again on esercx.
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub
    Public Sub prep_int()
        ' The values 2, 2, 1, 1 agree with the number of ActivityStep branches written in
        ' esercizio01 to esercizio04; entries 5 to 12 stay 0 and ult_eserc stops at 4.
        eserc(1) = 2
        eserc(2) = 2
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 4 'mettere indice ultimo esercizio da eseguire
        ' Every counter is reset here, so a new run begins with esercx 1, ActivityStep 1 and
        ' sotto_es 1.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ExercisePrep.prep_intervento()
    End Sub
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' With ult_eserc 4, conta_es reads 3 during esercizio01 and 0 during esercizio04.
        MainForm.conta_es.text = ult_eserc - esercx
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
