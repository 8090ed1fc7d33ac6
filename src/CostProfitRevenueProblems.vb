''' <summary>
''' Runs seven quiz exercises on purchase cost, sale price and profit, and every answer key fits
''' profit = revenue minus cost. prep_int sets the step count of each exercise in eserc and puts
''' esercx, ActivityStep, sotto_es and sotto_sotto_es at 1 and AttemptCount at 0, then calls
''' prep_intervento. inizio and ritorno_int go through ritorno, which picks one esercizioNN routine
''' from the shared esercx, and that routine branches on the shared ActivityStep and sotto_es. Each
''' step builds its prompt, text box, choices or table and answer key only in sub-step 1; every
''' later sub-step just calls the same answer handler again with zero arguments. The counts in
''' prep_int (5, 1, 1, 4, 1, 1, 1) match the number of ActivityStep cases in each routine, so adding
''' or removing a step means changing both.
''' </summary>
Module CostProfitRevenueProblems
    ''' <summary>
    ''' Step 1 shows text probl_83, steps 2 to 4 ask the profit on one carton at three sale prices,
    ''' and step 5 asks the general rule. The keys imply a purchase cost of 0.5 per carton: 0.7
    ''' gives 0.2, 0.5 gives nothing, and 0.4 gives a loss of 0.1.
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' Setup for a step runs only when memorizza returns "inizio"; for any
                        ' other return value this sub-step draws nothing.
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Dopo aver letto questo testo premi il pulsante 'Continua'o 'Invio' e rispondi alle domande che ti verranno poste.", 80, 14, 12, 1, True, "", 3)
                            p_rtb(180, 560, 0, 80, Color.Yellow, "probl_83", "f.i.n.e.83")
                            att_niente()
                        End If
                    ' Later sub-steps do not redraw the text; they only call att_niente again.
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Quanto guadagnerebbe, il papà di Luca,  per ogni cartone di latte se lo vendesse a 0,7 euro ciascuno? Scegli la giusta risposta.", 80, 14, 12, 1, True, "", 3)
                            ' Steps 2 to 4 share this four-item choice list in this order, so the
                            ' keys 1, 3 and 4 point into it. Reordering the strings would silently
                            ' change which answer counts as right.
                            PrepareChoices({30}, {400}, calc_posx(130, 180, 4, 1), calc_posy(350, 40, 4, 1), 14, {"0,2€", "0,7€", "Niente", "Ci perderebbe 0,1€"})
                            ' The key is the 1-based position of the right choice: selling at 0.7
                            ' against a cost of 0.5 gives 0.7 - 0.5 = 0.2, which is item 1.
                            att_risposte_c({1}, True)
                        End If
                    Case Is > 1
                        ' Sub-steps after the first call the handler with zeros and do not rebuild
                        ' the choices or the key.
                        att_risposte_c(0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ' Hides cells 1 to 5 before the next set of choices is built. Step 2
                            ' skips this because step 1 shows no choices. SharedIndex is not
                            ' local, so the loop leaves it at 6.
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            p_cons8("Quanto guadagnerebbe, se lo vendesse a 0,5 euro ciascuno?", 80, 14, 12, 1, True, "", 3)
                            PrepareChoices({40}, {300}, calc_posx(130, 180, 4, 1), calc_posy(350, 40, 4, 1), 14, {"0,2€", "0,7€", "Niente", "Ci perderebbe 0,1€"})
                            ' 0.5 - 0.5 = 0, so the right item is 3, "Niente".
                            att_risposte_c({3}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            p_cons8("Quanto guadagnerebbe, se lo vendesse a 0,4 euro ciascuno?", 80, 14, 12, 1, True, "", 3)
                            PrepareChoices({30}, {300}, calc_posx(130, 180, 4, 1), calc_posy(350, 40, 4, 1), 14, {"0,2€", "0,7€", "Niente", "Ci perderebbe 0,1€"})
                            ' 0.4 - 0.5 = -0.1, a loss of 0.1, so the right item is 4.
                            att_risposte_c({4}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            p_cons8("Un commerciante,per poter guadagnare, a quale prezzo deve vendere un prodotto?", 80, 14, 12, 1, True, "", 3)
                            ' This question has only three choices, and it passes 3 instead of 4
                            ' to calc_posx and calc_posy. Item 1, a price above cost, is the key.
                            PrepareChoices({40}, {500}, calc_posx(30, 180, 3, 1), calc_posy(350, 40, 3, 1), 14, {"a un prezzo maggiore di quello di acquisto", "a un prezzo minore di quello di acquisto", "a un prezzo uguale a quello di acquisto"})
                            att_risposte_c({1}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' A single step in which the pupil writes the profit per unit for the three problems of text
    ''' probl_84 into a three-row table.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Completa le risposte di questi 3 problemi.", 80, 14, 12, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)
                            p_rtb(220, 560, 0, 80, Color.Yellow, "probl_84", "f.i.n.e.84")
                            ' Adds the "Risposte" header label above the answer table.
                            ApplyDefaultLabelLayout({20}, {100}, {200}, {330}, {"Risposte"}, 10, {Color.LightCyan})
                            PrepareTable({30}, {550}, {"Risp 1      Il suo guadagno è di .. per ogni quaderno.", "Risp 2      Il suo guadagno è di .. l'hg.", "Risp 3      Il suo guadagno è di .. il litro."}, calc_posx(5, 68, 3, 1), calc_posy(380, 38, 3, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                            ' Expected answers go in row order 1 to 3. Each suffix string matches
                            ' the ending of the prompt on the same row in PrepareTable, so a
                            ' changed prompt ending needs the same change here.
                            att_scrivi_tab_mezzo_t_6({"0,2 €", "0,4 €", "0,1 €"}, {1, 2, 3}, ResultTable, {" per ogni quaderno.", " l'hg.", " il litro."}, {2, 2, 2}, True)
                        End If
                    Case Is > 1
                        ' Later sub-steps pass zeros and reuse the table and key set up in
                        ' sub-step 1.
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same text probl_84 as esercizio02 but asks for the subtraction. Each operation's
    ''' result equals the answer of the same row in esercizio02: 0.2, 0.4 and 0.1.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Quale operazione devi fare per calcolare il guadagno? Per ogni problema scrivi l'operazione con il risultato (non mettere le marche nel calcolo).", 80, 14, 12, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)
                            p_rtb(220, 560, 0, 80, Color.Yellow, "probl_84", "f.i.n.e.84")
                            ApplyDefaultLabelLayout({20}, {100}, {200}, {230}, {"Operazioni"}, 10, {Color.LightCyan})
                            PrepareTable({30}, {550}, {"Probl. N°1       ", "Probl. N°2       ", "Probl. N°3       "}, calc_posx(5, 68, 3, 1), calc_posy(380, 38, 3, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                            ' Keys are written as "minuend-subtrahend=result" with a decimal comma
                            ' and no euro sign, as the prompt tells the pupil to leave units out
                            ' of the calculation.
                            att_scrivi_tab_t_3({"0,7-0,5=0,2", "2,4-2=0,4", "1,1-1=0,1"}, {1, 2, 3}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Step 1 shows text probl_85 with the layout shifted to 110. Steps 2 to 4 reuse one sale of
    ''' 0.7 bought at 0.5 to ask in turn for the cost (SPESA), the revenue (RICAVO) and the profit
    ''' (GUADAGNO).
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Dopo aver letto questo testo premi il pulsante 'Continua'o 'Invio' e rispondi alle domande che ti verranno poste.", 110, 14, 12, 1, True, "", 3)
                            p_rtb(250, 560, 0, 110, Color.Yellow, "probl_85", "f.i.n.e.85")
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Un tabaccaio vende una rivista a 0,7€ e la paga 0,5€ guadagnando 0,2€. Qual è la SPESA? Scegli la giusta risposta.", 110, 14, 12, 1, True, "", 3)
                            ' Steps 2 to 4 keep the same three choices in the same order: item 1
                            ' is the 0.7 revenue, item 2 the 0.5 cost and item 3 the 0.2 profit.
                            ' That is why the keys are 2, 1 and 3.
                            PrepareChoices({40}, {100}, calc_posx(130, 100, 1, 3), calc_posy(400, 40, 1, 3), 14, {"0,7€", "0,5€", "0,2€"})
                            att_risposte_c({2}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ' Hides the earlier step's cells before its choices are replaced.
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            p_cons8("Un tabaccaio vende una rivista a 0,7€ e la paga 0,5€ guadagnando 0,2€. Qual è il RICAVO? Scegli la giusta risposta.", 110, 14, 12, 1, True, "", 3)
                            PrepareChoices({40}, {100}, calc_posx(130, 100, 1, 3), calc_posy(400, 40, 1, 3), 14, {"0,7€", "0,5€", "0,2€"})
                            att_risposte_c({1}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            For SharedIndex = 1 To 5
                                Cells(SharedIndex).visible = False
                            Next
                            p_cons8("Un tabaccaio vende una rivista a 0,7€ e la paga 0,5€ guadagnando 0,2€. Qual è il GUADAGNO? Scegli la giusta risposta.", 110, 14, 12, 1, True, "", 3)
                            PrepareChoices({40}, {100}, calc_posx(130, 100, 1, 3), calc_posy(400, 40, 1, 3), 14, {"0,7€", "0,5€", "0,2€"})
                            ' 0.7 - 0.5 = 0.2, the third item.
                            att_risposte_c({3}, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' A single step on text probl_86 that asks for revenue, cost and profit in three rows. The key
    ''' fits 1.2 - 1 = 0.2.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema indicando spesa, guadagno e ricavo.", 80, 14, 12, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)
                            p_rtb(110, 560, 0, 80, Color.Yellow, "probl_86", "f.i.n.e.86")
                            PrepareTable({30}, {300}, {" Ricavo          =     ", " Spesa           =     ", " Guadagno   =     "}, calc_posx(130, 68, 3, 1), calc_posy(280, 38, 3, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                            ' Rows are in the order revenue, cost, profit, and the third key is
                            ' always the first minus the second.
                            att_scrivi_tab_t_3({"1,2€", "1€", "0,2€"}, {1, 2, 3}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Same layout as esercizio05, on text probl_87, with 0.4 - 0.3 = 0.1.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema indicando spesa, guadagno e ricavo.", 80, 14, 12, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)
                            p_rtb(110, 560, 0, 80, Color.Yellow, "probl_87", "f.i.n.e.87")
                            PrepareTable({30}, {300}, {" Ricavo          =     ", " Spesa           =     ", " Guadagno   =     "}, calc_posx(130, 68, 3, 1), calc_posy(280, 38, 3, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                            ' Revenue 0.4, cost 0.3, profit 0.1, in row order.
                            att_scrivi_tab_t_3({"0,4€", "0,3€", "0,1€"}, {1, 2, 3}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Same layout again, on text probl_88 with a taller text box (180), and 0.8 - 0.6 = 0.2.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            p_cons8("Risolvi questo problema indicando spesa, guadagno e ricavo.", 80, 14, 12, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)
                            p_rtb(180, 560, 0, 80, Color.Yellow, "probl_88", "f.i.n.e.88")
                            PrepareTable({30}, {300}, {" Ricavo          =     ", " Spesa           =     ", " Guadagno   =     "}, calc_posx(130, 68, 3, 1), calc_posy(280, 38, 3, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                            ' Revenue 0.8, cost 0.6, profit 0.2, in row order.
                            att_scrivi_tab_t_3({"0,8€", "0,6€", "0,2€"}, {1, 2, 3}, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' The body is empty, so dispatching to it does nothing. prep_int gives exercises 8 to 12 zero
    ''' steps and sets ult_eserc to 7.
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
    ''' Entry point with two paths chosen by whether the main form's back button is visible.
    ''' </summary>
    Public Sub inizio()
        ' With the back button hidden, only p_schermo runs. Otherwise n_intervento is reset to 0
        ' and scarica_tutto runs before ritorno rebuilds the current exercise, so the current
        ' exercise is rebuilt only after scarica_tutto has run.
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        Else
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub
    ''' <summary>
    ''' Resets every counter of this module to the first exercise, step and sub-step before
    ''' prep_intervento runs.
    ''' </summary>
    Public Sub prep_int()
        ' Each count equals the number of ActivityStep cases in that exercise: five in esercizio01
        ' and four in esercizio04.
        eserc(1) = 5
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 4
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' Highest exercise number that has steps; ritorno subtracts esercx from it for the counter
        ' shown on the form.
        ult_eserc = 7
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' Called last, after esercx, ActivityStep, sotto_es and AttemptCount are all set.
        prep_intervento()
    End Sub
    ''' <summary>
    ''' Public wrapper so code outside the module can reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' The value is converted to text implicitly. At exercise 1 it shows 7 - 1 = 6, and at
        ' exercise 7 it shows 0.
        MainForm.conta_es.Text = ult_eserc - esercx
        ' Any esercx outside 1 to 12 matches no case and nothing is drawn.
        Select Case esercx
            Case 1
                'sottrazione(ok)
                esercizio01()
            Case 2
                'sottrazione
                esercizio02()
            Case 3
                'sottrazione
                esercizio03()
            Case 4
                'sottrazione
                esercizio04()
            Case 5
                'sottrazione
                esercizio05()
            Case 6
                'sottrazione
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
