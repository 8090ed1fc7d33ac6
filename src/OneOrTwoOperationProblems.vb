' Runs a series of word-problem exercises, each written as a state machine keyed on the shared
' counters ActivityStep and sotto_es. prep_int sets the number of steps for each exercise, marks
' exercise 3 as the last one, puts the position back to exercise 1, step 1, sub-step 1, and then
' calls ExercisePrep.prep_intervento. ritorno reads esercx and calls the matching esercizioNN
' routine. On sub-step 1, when memorizza returns "inizio", that routine builds the screen and arms
' the expected answer; on later sub-steps it re-arms the same check. Exercises 1 and 2 take a
' two-operation problem through six steps, and exercise 3 asks which operation solves each of ten
' problems.
Imports MathExercises.variabili_public
Imports MathExercises.ExerciseEngine
Imports MathExercises.attiva

Module OneOrTwoOperationProblems

    ''' <summary>
    ''' Two-operation problem: 500 € per armchair × 4 armchairs = 2000, then 5000 − 2000 = 3000 euro
    ''' left. The six steps are introduction, data entry, first operation, second operation, answer
    ''' and end. In each step, sub-step 1 does the setup and higher sub-steps only repeat the answer
    ''' call.
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        ' The setup below runs only when memorizza returns "inizio"; with any
                        ' other value this call does nothing for the step.
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare."
                            Dim titolo As Object = ""
                            p_cons8(msg1, 110, 18, 12, 9, True, titolo, 3)
                            ' Shows the problem text between the keys "probl_01" and "f.i.n.e.01"
                            ' in a yellow box. Exercises 2 and 3 reuse the same geometry arguments
                            ' (120, 560, 0, 110) with their own keys.
                            p_rtb(120, 560, 0, 110, Color.Yellow, "probl_01", "f.i.n.e.01")
                            ' Four yellow rows: three data prompts at y 280, 315 and 350, and the
                            ' answer sentence at y 540. Step 5 passes 4 when it completes the
                            ' answer row.
                            Dim ap2() As Object = {"Costo di una poltrona = ", "Poltrone acquistate = ", "Soldi posseduti dal sig. Rossi =", "Al signor Rossi dopo aver pagato gli rimangono .... euro."}
                            Dim ff As Object = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            Dim nro As Object = {350, 350, 350, 550}
                            Dim x As Object = {28, 28, 28, 28}
                            Dim b As Object = {1, 1, 1, 1}
                            Dim h As Object = {280, 315, 350, 540}
                            Dim c As Object = {Color.Yellow}
                            Dim testi As Object = ap2
                            Dim txs As Object = {Color.Black}
                            PrepareTable(x, nro, testi, b, h, c, txs, ff)
                            ' Two blank white labels at y 419 and 464, which sit inside the
                            ' Operazioni band that starts at y 400. Steps 3 and 4 pass 1 and 2 to
                            ' fill them.
                            Dim nro2 As Object = {200}
                            Dim x2 As Object = {40}
                            Dim b2 As Object = {1, 1}
                            Dim h2 As Object = {419, 464}
                            Dim c2 As Object = {Color.White}
                            Dim testi2() As String = {"", ""}
                            Dim mx As Integer = 18
                            p_t2_7(nro2, x2, b2, h2, c2, testi2, mx)


                            ' The headings at y 260, 400 and 520 sit just above the data rows
                            ' (280–350), the operation labels (419–464) and the answer row (540).
                            Dim nrl As Object = {100}
                            Dim xl As Object = {20}
                            Dim bl As Object = {1, 1, 1}
                            Dim hl As Object = {260, 400, 520}
                            Dim ch As Object = {Color.LightCyan}
                            Dim tes() As String = {"Dati", "Operazioni", "Risposta"}
                            Dim tf As Integer = 10
                            ApplyDefaultLabelLayout(xl, nrl, bl, hl, tes, tf, ch)

                            ' Step 1 calls att_niente on every sub-step instead of an answer
                            ' check, because its message only asks the pupil to press 'Continua'
                            ' or 'Invio'.
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca."
                            p_cons3(msg1, spieg_scrivi, 2)
                            ' Expected data for table rows 1–3, in the order of the step 1
                            ' prompts: price with its € mark, quantity, then money held with its €
                            ' mark.
                            Dim temp1 As Object = {"500€", "4", "5000€"}
                            Dim num1 = {1, 2, 3}
                            att_scrivi_tab_ucase_t_3(temp1, num1, ResultTable, True)
                        End If
                    Case Is > 1
                        ' Later sub-steps call it with every argument left out, whereas steps 3–5
                        ' pass their expected values again on each sub-step.
                        att_scrivi_tab_ucase_t_3(, , , )
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'."
                            p_cons1(msg1)
                            ' Both orders of the product are accepted for label 1: 500x4=2000 or
                            ' 4x500=2000.
                            Dim temp4 As Object = {"500x4=2000", "4x500=2000"}
                            att_scrivi_etich_mult_t2_3(temp4, 1, True)
                        End If
                    Case Is > 1
                        ' Same two accepted forms as sub-step 1, so every later attempt is checked
                        ' against both orders.
                        Dim temp4 As Object = {"500x4=2000", "4x500=2000"}
                        att_scrivi_etich_mult_t2_3(temp4, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'."
                            p_cons1(msg1)
                            ' Subtraction has only one valid order, so the same string fills both
                            ' entries of the list. The 2000 it uses is the result checked in step
                            ' 3.
                            Dim temp4 As Object = {"5000-2000=3000", "5000-2000=3000"}
                            att_scrivi_etich_mult_t2_3(temp4, 2, True)
                        End If
                    Case Is > 1
                        Dim temp4 As Object = {"5000-2000=3000", "5000-2000=3000"}
                        att_scrivi_etich_mult_t2_3(temp4, 2, True)
                End Select

            Case 5
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg4 As Object = "Completa il cartellino con la risposta."
                            Dim msg3 As Object = "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'."
                            p_cons3(msg4, msg3, 1)
                            ' Row 4 expects 3000, the result of step 4, typed ahead of the fixed
                            ' suffix " euro.".
                            Dim temp5 As Object = "3000"
                            Dim temp7 As Object = " euro."
                            att_scrivi_etich_mezzo_t_5(temp5, 4, temp7, 4, True)
                        End If
                    Case Is > 1
                        Dim temp5 As Object = "3000"
                        Dim temp7 As Object = " euro."
                        att_scrivi_etich_mezzo_t_5(temp5, 4, temp7, 4, True)
                End Select

            Case 6
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            ' Last step: it shows a message and arms no answer check.
                            Dim msg1 As Object = "Il problema  è finito, puoi procedere."
                            p_cons1(msg1)
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' Same six-step flow and layout as esercizio01, with a class-count problem: 13 girls + 12 boys
    ''' = 25, and 25 − 6 sick = 19. Only the texts, resource keys and expected answers differ.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare."
                            Dim titolo As Object = ""
                            p_cons8(msg1, 110, 18, 12, 9, True, titolo, 3)
                            p_rtb(120, 560, 0, 110, Color.Yellow, "probl_02", "f.i.n.e.02")
                            Dim ap2() As Object = {"Femmine = ", "Maschi = ", "Ammalati =", "In classe ci sono .... bambini."}

                            Dim ff As Object = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            Dim nro As Object = {350, 350, 350, 550}
                            Dim x As Object = {28, 28, 28, 28}
                            Dim b As Object = {1, 1, 1, 1}
                            Dim h As Object = {280, 315, 350, 540}
                            Dim c As Object = {Color.Yellow}
                            Dim testi As Object = ap2
                            Dim txs As Object = {Color.Black}
                            PrepareTable(x, nro, testi, b, h, c, txs, ff)
                            Dim nro2 As Object = {200}
                            Dim x2 As Object = {40}
                            Dim b2 As Object = {1, 1}
                            Dim h2 As Object = {419, 464}
                            Dim c2 As Object = {Color.White}
                            Dim testi2() As String = {"", ""}
                            Dim mx As Integer = 18
                            p_t2_7(nro2, x2, b2, h2, c2, testi2, mx)


                            Dim nrl As Object = {100}
                            Dim xl As Object = {20}
                            Dim bl As Object = {1, 1, 1}
                            Dim hl As Object = {260, 400, 520}
                            Dim ch As Object = {Color.LightCyan}
                            Dim tes() As String = {"Dati", "Operazioni", "Risposta"}
                            Dim tf As Integer = 10
                            ApplyDefaultLabelLayout(xl, nrl, bl, hl, tes, tf, ch)
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca."
                            p_cons3(msg1, spieg_scrivi, 2)
                            ' 13 girls, 12 boys and 6 sick, in the order of the step 1 prompts.
                            ' Unlike exercise 1, these data carry no unit marks.
                            Dim temp1 As Object = {"13", "12", "6"}
                            Dim num1 = {1, 2, 3}
                            att_scrivi_tab_ucase_t_3(temp1, num1, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(, , , )
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'."
                            p_cons1(msg1)
                            ' The addition accepts either order of the two addends.
                            Dim temp4 As Object = {"13+12=25", "12+13=25"}
                            att_scrivi_etich_mult_t2_3(temp4, 1, True)
                        End If
                    Case Is > 1
                        Dim temp4 As Object = {"13+12=25", "12+13=25"}
                        att_scrivi_etich_mult_t2_3(temp4, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'."
                            p_cons1(msg1)
                            ' The subtraction starts from 25, the sum checked in step 3. It has
                            ' one order only, so the string is listed twice.
                            Dim temp4 As Object = {"25-6=19", "25-6=19"}
                            att_scrivi_etich_mult_t2_3(temp4, 2, True)
                        End If
                    Case Is > 1
                        Dim temp4 As Object = {"25-6=19", "25-6=19"}
                        att_scrivi_etich_mult_t2_3(temp4, 2, True)
                End Select

            Case 5
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg4 As Object = "Completa il cartellino con la risposta."
                            Dim msg3 As Object = "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'."
                            p_cons3(msg4, msg3, 1)
                            ' Row 4 expects 19 ahead of the fixed suffix " bambini.".
                            Dim temp5 As Object = "19"
                            Dim temp7 As Object = " bambini."
                            att_scrivi_etich_mezzo_t_5(temp5, 4, temp7, 4, True)
                        End If
                    Case Is > 1
                        Dim temp5 As Object = "19"
                        Dim temp7 As Object = " bambini."
                        att_scrivi_etich_mezzo_t_5(temp5, 4, temp7, 4, True)
                End Select

            Case 6
                Select Case sotto_es
                    Case 1
                        Dim com As Object
                        com = memorizza(, , , , , , , , , , , True, , , , , , , )
                        If com = "inizio" Then
                            Dim msg1 As Object = "Il problema  è finito, puoi procedere."
                            p_cons1(msg1)
                            att_niente()
                        End If
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' Ten one-click problems, one for each ActivityStep from 1 to 10; any other step value does
    ''' nothing. Each step uses Choose with ActivityStep to pick its problem text and its correct
    ''' button.
    ''' </summary>
    Private Sub esercizio03()

        If ActivityStep = 1 OrElse ActivityStep = 2 OrElse ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 OrElse ActivityStep = 7 OrElse ActivityStep = 8 OrElse ActivityStep = 9 OrElse ActivityStep = 10 Then
            Select Case sotto_es
                Case 1

                    Dim com As Object
                    com = memorizza(, , , , , , , , , , , True, , , , , , , )
                    If com = "inizio" Then
                        ' scarica_es is called before each problem is laid out, because every one
                        ' of the ten steps builds its text box and choice buttons again.
                        scarica_es()
                        Dim msg1 As Object = Nothing
                        ' Only the first problem gets the full instruction; steps 2–10 get the
                        ' short prompt. msg1 stays Nothing only for step values below 1, which the
                        ' outer If already excludes.
                        If ActivityStep = 1 Then
                            msg1 = "Indica quale operazione è necessaria per risolvere ognuno di questi 10 problemi. Scegliere con un clic la giusta risposta."
                        End If
                        If ActivityStep > 1 Then
                            msg1 = "Indica l'operazione."
                        End If
                        Dim titolo As Object = ""
                        p_cons8(msg1, 110, 18, 12, 9, True, titolo, 3)


                        ' Choose is 1-based, so the resource number is the step plus 2: step 1
                        ' gives probl_03 / f.i.n.e.03 and step 10 gives probl_12 / f.i.n.e.12.
                        Dim vr As Object = Choose(ActivityStep, "probl_03", "probl_04", "probl_05", "probl_06", "probl_07", "probl_08", "probl_09", "probl_10", "probl_11", "probl_12")
                        Dim vk As Object = Choose(ActivityStep, "f.i.n.e.03", "f.i.n.e.04", "f.i.n.e.05", "f.i.n.e.06", "f.i.n.e.07", "f.i.n.e.08", "f.i.n.e.09", "f.i.n.e.10", "f.i.n.e.11", "f.i.n.e.12")
                        p_rtb(120, 560, 0, 110, Color.Yellow, vr, vk)
                        Dim ff As Object = {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                        Dim nrc As Object = {250}
                        Dim xc As Object = {40}
                        ' calc_posx(150, 70, 5) and calc_posy(300, 40, 5) give the positions for
                        ' the five buttons, one for each entry of nomi.
                        Dim posx As Object = calc_posx(150, 70, 5)
                        Dim posy As Object = calc_posy(300, 40, 5)
                        Dim cho As Object = {Color.DarkGray}
                        ' The order of nomi fixes the answer numbers used below: 1 Addizione, 2
                        ' Sottrazione, 3 Moltiplicazione, 4 Divisione, 5 Equivalenza.
                        Dim nomi As Object = {"Addizione", "Sottrazione", "Moltiplicazione", "Divisione", "Equivalenza"}
                        p_c(xc, nrc, nomi, posx, posy, cho, ff)
                        ' The correct button for each step, as a 1-based index into nomi. For
                        ' example, step 3 gives 4 (Divisione), step 4 gives 3 (Moltiplicazione),
                        ' and steps 9 and 10 give 5 (Equivalenza).
                        Dim numero As Object = Choose(ActivityStep, 1, 2, 4, 3, 4, 3, 1, 2, 5, 5)
                        att_risposta_c(numero)
                    End If
                Case Is > 1
                    att_risposta_c(4)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Exercises 4 to 12 have empty bodies. prep_int gives each of them a count of 0 and sets
    ''' ult_eserc to 3.
    ''' </summary>
    Private Sub esercizio04()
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

    ''' <summary>
    ''' Takes one of two paths depending on BackButton.Visible. When the button is hidden it only
    ''' calls p_schermo. When it is visible it sets n_intervento to 0, calls
    ''' ExerciseEngine.scarica_tutto, and then resumes at the current esercx, ActivityStep and
    ''' sotto_es through ritorno.
    ''' </summary>
    Public Sub inizio()

        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                ExerciseEngine.scarica_tutto()
                ritorno()

        End Select
    End Sub


    ''' <summary>
    ''' Puts the series back at its start, so a later ritorno goes to esercizio01 at step 1,
    ''' sub-step 1.
    ''' </summary>
    Public Sub prep_int()
        ' The counts match the steps each routine handles: Cases 1–6 in exercises 1 and 2, and
        ' ActivityStep 1–10 in exercise 3.
        eserc(1) = 6 ' quanti esercizi tocca fare prima di passare alla verifica
        eserc(2) = 6
        eserc(3) = 10
        eserc(4) = 0
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 3 ' L'ultimo esercizio della serie
        esercx = 1 ' esercx: numero dell'esercizio in corso
        ActivityStep = 1 ' ActivityStep: numero del passo dell'esercizio in corso
        sotto_es = 1 ' sotto_es: numero del sotto esercizio in corso
        sotto_sotto_es = 1
        AttemptCount = 0
        ' Called last, so prep_intervento sees every counter already at its starting value.
        ExercisePrep.prep_intervento()
    End Sub

    ''' <summary>
    ''' Public entry for resuming the current exercise, which forwards to the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()

        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one: esercx 1 shows 2, esercx 3 shows
        ' 0. The Integer result is converted to text when assigned.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Only esercx values 1–12 call a routine; any other value leaves the screen as it is. The
        ' routine chosen then branches on ActivityStep and sotto_es.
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
