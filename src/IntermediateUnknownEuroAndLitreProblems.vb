''' <summary>
''' Runs nine guided word-problem exercises, in three groups of three. One problem is about wine in
''' demijohns (litres) and two are about money spent (euros); each is first solved step by step,
''' then matched to one of four empty diagrams, then written into the chosen diagram. ritorno picks
''' the exercise from esercx, and each exercise branches on the shared counters ActivityStep and
''' sotto_es. A screen is built only when memorizza returns "inizio" while sotto_es is 1. prep_int
''' must seed those counters and the step counts in eserc before ExercisePrep.prep_intervento;
''' inizio later either resumes through ritorno or calls ExercisePrep.p_schermo.
''' </summary>
Module IntermediateUnknownEuroAndLitreProblems
    ''' <summary>
    ''' Solves the demijohn problem in seven steps: step 1 lays out the text and the answer form,
    ''' step 2 asks for the four data, steps 3 to 5 ask for one operation each, step 6 asks for the
    ''' final number of the answer sentence, and step 7 closes. When sotto_es has grown past 1, a
    ''' step re-invokes its input routine without redrawing anything.
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' memorizza is called with only its twelfth argument set. Only the result
                        ' "inizio" triggers the setup below; any other result matches no case, so
                        ' this pass does nothing.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Risolvi questo problema a tre operazioni. Premi 'Continua' o 'Invio' per incominciare."
                                curs_videoxx = ""
                                ' The instruction goes to p_cons8 with an empty curs_videoxx. The
                                ' diagram-filling exercises pass spieg_scrivi_tab_t_3 in that
                                ' place instead.
                                p_cons8(messaggio_videoxx, 110, 14, 12, 9, True, curs_videoxx, 3)

                                ' The pair "probl_77" and "f.i.n.e.77" is also passed to p_rtb by
                                ' esercizio02 and esercizio03, which ties those three exercises to
                                ' one problem text.
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_77", "f.i.n.e.77")

                                ' Captions of the data form: four data rows, then the answer
                                ' sentence whose blank is completed in step 6. Their order is the
                                ' order of the values step 2 expects (8, 20l, 3, 30l).
                                Dim rg1 As String = "Damigiane piccole =  "
                                Dim rg2 As String = "Contenuto di una damigiana piccola = "
                                Dim rg3 As String = "Damigiane grandi = "
                                Dim rg4 As String = "Contenuto di una damigiana grande = "
                                Dim rg5 As String = "In tutte le damigiane ci sono .... litri di vino."
                                Dim coloriF234 As Color() = {Color.Black}
                                Dim fontJJJ2 As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                ' The five entries line up with rg1 to rg5. The answer sentence
                                ' stands apart, with 550 instead of 360 and 540 instead of a place
                                ' in the run 250, 280, 310, 340, which is spaced 30 apart.
                                Dim piantx8 As Integer() = {360, 360, 360, 360, 550}
                                Dim alteam5 As Integer() = {28}
                                Dim corneretto As Integer() = {1, 1, 1, 1, 1}
                                Dim lineTT As Integer() = {250, 280, 310, 340, 540}
                                Dim coloreTe4 As Color() = {Color.Yellow}
                                Dim rig19 As Object() = {rg1, rg2, rg3, rg4, rg5}

                                ' The same variables are then assigned fresh arrays for the next
                                ' two calls. Assignment replaces the variable's array; it does not
                                ' alter the array already handed to PrepareTable.
                                PrepareTable(alteam5, piantx8, rig19, corneretto, lineTT, coloreTe4, coloriF234, fontJJJ2)
                                ' Three white, empty slots at 419, 454 and 489, one per operation.
                                ' That is the same count as the indices 1 to 3 that steps 3 to 5
                                ' pass to att_scrivi_etich_mult_t2_3.
                                piantx8 = {200}
                                alteam5 = {30}
                                corneretto = {1, 1, 1}
                                lineTT = {419, 454, 489}
                                coloreTe4 = {Color.White}
                                rig19 = New String() {"", "", ""}
                                Dim grassii As Integer = 14
                                p_t2_7(piantx8, alteam5, corneretto, lineTT, coloreTe4, rig19, grassii)
                                ' Section headings Dati, Operazioni and Risposta at 230, 400 and
                                ' 520. Each sits just before the data rows (from 250), the
                                ' operation slots (from 419) and the answer sentence (540).
                                piantx8 = {100}
                                alteam5 = {20}
                                corneretto = {1, 1, 1}
                                lineTT = {230, 400, 520}
                                Dim colori_F234 As Color() = {Color.LightCyan}
                                rig19 = New String() {"Dati", "Operazioni", "Risposta"}
                                grassii = 10

                                ApplyDefaultLabelLayout(alteam5, piantx8, corneretto, lineTT, rig19, grassii, colori_F234)
                                ' Step 1 collects no answer. It passes no expected values and
                                ' calls att_niente on the first pass and on every later sotto_es
                                ' pass.
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
            case 2
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca."
                                p_cons3(messaggio_videoxx, spieg_scrivi, 2)
                                ' Expected entries for ResultTable cells 1 to 4, paired by
                                ' position: cell 1 "8", cell 2 "20l", cell 3 "3", cell 4 "30l".
                                ' The unit letter is part of the expected text, as the message
                                ' asks for the number together with its mark.
                                Dim colonneLLL As Integer() = {1, 2, 3, 4}
                                Dim dati As String() = {"8", "20l", "3", "30l"}
                                att_scrivi_tab_ucase_t_3(dati, colonneLLL, ResultTable, True)
                        End Select
                    Case Is > 1
                        ' Later passes call the routine with four zeros, while steps 3 to 6 repeat
                        ' their full arguments.
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            case 3
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' Both orders of the factors are accepted: 20 litres x 8 demijohns
                                ' = 160 litres in the small demijohns, written into slot 1.
                                Dim risposta9 As String() = {"20x8=160", "8x20=160"}
                                att_scrivi_etich_mult_t2_3(risposta9, 1, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"20x8=160", "8x20=160"}
                        att_scrivi_etich_mult_t2_3(risposta9, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' 30 litres x 3 demijohns = 90 litres in the large demijohns, in
                                ' either order, written into slot 2.
                                Dim risposta9 As String() = {"30x3=90", "3x30=90"}
                                att_scrivi_etich_mult_t2_3(risposta9, 2, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"30x3=90", "3x30=90"}
                        att_scrivi_etich_mult_t2_3(risposta9, 2, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel terzo cartellino bianco la terza operazione con il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' Adds the partial totals from steps 3 and 4, 160 + 90 = 250
                                ' litres, in either order, into slot 3.
                                Dim risposta9 As String() = {"160+90=250", "90+160=250"}
                                att_scrivi_etich_mult_t2_3(risposta9, 3, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"160+90=250", "90+160=250"}
                        att_scrivi_etich_mult_t2_3(risposta9, 3, True)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Completa il cartellino con la risposta."
                                curs_videoxx = "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'."
                                p_cons3(messaggio_videoxx, curs_videoxx, 1)
                                ' "250" is the result of step 5. The phrase " litri di vino." ends
                                ' the sentence begun by rg5.
                                att_scrivi_etich_mezzo_t_5("250", 5, " litri di vino.", 4, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mezzo_t_5("250", 5, " litri di vino.", 4, True)
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Il problema  è finito, puoi procedere."
                                p_cons1(messaggio_videoxx)
                                ' The last step only shows the closing message. prep_int gives
                                ' this exercise 7 steps, matching Case 1 to Case 7 here.
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Second exercise on the demijohn problem: it shows the three operations already found as one
    ''' line, plus four candidate diagrams, and waits for a click on the one that fits. It has one
    ''' step, matching eserc(2) = 1.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Questo è il problema che hai appena risolto con le 3 operazioni riportate sotto. " & _
                                 "Tra i diagrammi vuoti che vedi rappresentati, individua con un clic quello giusto, cioè " & _
                                 "quello in cui si possono inserire correttamente le operazioni."
                                curs_videoxx = ""
                                p_cons8(messaggio_videoxx, 110, 12, 12, 9, True, curs_videoxx, 3)

                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_77", "f.i.n.e.77")
                                ' The summary repeats the results of esercizio01, so it must stay
                                ' in step with the answers there and with the cell texts in
                                ' esercizio03.
                                ApplyDefaultLabelLayout({35}, {550}, {5}, {230}, {"20 x 8 = 160       30 x 3 = 90         160 + 90 = 250"}, 16, {Color.LightCyan})

                                ' New Integer(0) {} is a one-element array (index 0 only), left at
                                ' its default 0.
                                Dim rot_immV As Integer() = New Integer(0) {}
                                ' Images 12 to 15 are the candidates the message refers to.
                                ' esercizio05 and esercizio08 pass exactly the same images and
                                ' positions.
                                p_im3_6(calc_posx(10, 350, 2, 2), calc_posy(370, 180, 2, 2), {12, 13, 14, 15}, {0.5}, rot_immV, {True})
                                ' The second array is the only argument that differs between
                                ' exercises 2, 5 and 8 ({3}, {4}, {2}), so it singles out the
                                ' diagram that fits each problem.
                                att_risposte_im({1, 2, 3, 4}, {3}, True, True)
                        End Select
                    Case Is > 1
                        ' Later passes re-arm the click input with four zeros.
                        att_risposte_im(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Third demijohn exercise: draws the chosen diagram and has the student type the missing
    ''' operators and values into its ten cells, pressing Invio after each.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Completa ora il diagramma che hai scelto inserendo dati e risultati. " & _
                                    "Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                curs_videoxx = spieg_scrivi_tab_t_3
                                p_cons8(messaggio_videoxx, 100, 14, 12, 9, True, curs_videoxx, 1)

                                p_rtb(120, 560, 0, 100, Color.Yellow, "probl_77", "f.i.n.e.77")
                                ApplyDefaultLabelLayout({35}, {550}, {5}, {230}, {"20 x 8 = 160       30 x 3 = 90         160 + 90 = 250"}, 16, {Color.LightCyan})

                                Dim rot_immV As Integer() = New Integer(0) {}
                                ' Image 14 is the third of the candidates 12 to 15, matching the
                                ' {3} accepted in esercizio02.
                                p_im2({10}, {550}, {14}, {1}, rot_immV)

                                ' Ten cell captions, grouped 4, 4 and 2. Only cells 1 and 5 are
                                ' pre-filled, with the starting data 20 and 30.
                                Dim eti_pulsantiOO As String() = {"20", "", "", "", _
                                     "30", "", "", "", _
                                     "", ""}
                                p_diagr3(13, 323, 1, Color.Yellow, eti_pulsantiOO, 16)

                                ' SharedIndex is not declared here, so the loops use shared state
                                ' and leave it at 11. The three passes bring cells 1 to 10 in
                                ' front, set BorderStyle 0 (no border) and set their alignment.
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).bringtofront
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).borderstyle = 0
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).textalign = 2
                                Next
                                ' Pairing by position: cells 2 to 4 get x, 8, 160 (20 x 8); cells
                                ' 6 to 8 get x, 3, 90 (30 x 3); cells 9 and 10 get + and 250 (160
                                ' + 90). Cells 1 and 5 are skipped because they are pre-filled.
                                Dim colonne_t7 As Integer() = {2, 3, 4, 6, 7, 8, 9, 10}
                                Dim testo_t7 As String() = {"x", "8", "160", "x", "3", "90", "+", "250"}
                                att_scrivi_tab_t_3b(testo_t7, colonne_t7, Table7Cells, True)
                        End Select
                    Case Is > 1
                        ' Later passes call with zeros, as step 2 of esercizio01 does.
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same seven-step flow as esercizio01, applied to the paper-pack problem. Here the operations
    ''' run multiply, add, multiply, and each result feeds the next operation.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Risolvi questo problema a tre operazioni. Premi 'Continua' o 'Invio' per incominciare."
                                curs_videoxx = ""
                                p_cons8(messaggio_videoxx, 110, 14, 12, 9, True, curs_videoxx, 3)

                                ' The "probl_78" pair is shared with esercizio05 and esercizio06.
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_78", "f.i.n.e.78")

                                ' The data rows are small packs, small-pack cost, large-pack cost
                                ' and months; rg5 asks for the total after nine months.
                                Dim rg1 As String = "Pacchi di fogli piccoli =  "
                                Dim rg2 As String = "Costo in pacco piccolo = "
                                Dim rg3 As String = "Costo di un pacco grande = "
                                Dim rg4 As String = "Mesi = "
                                Dim rg5 As String = " Dopo nove mesi la scuola avrà speso .... euro."
                                Dim coloriF234 As Color() = {Color.Black}
                                Dim fontJJJ2 As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                Dim piantx8 As Integer() = {360, 360, 360, 360, 550}
                                Dim alteam5 As Integer() = {28}
                                Dim corneretto As Integer() = {1, 1, 1, 1, 1}
                                Dim lineTT As Integer() = {250, 280, 310, 340, 540}
                                Dim coloreTe4 As Color() = {Color.Yellow}
                                Dim rig19 As Object() = {rg1, rg2, rg3, rg4, rg5}
                                PrepareTable(alteam5, piantx8, rig19, corneretto, lineTT, coloreTe4, coloriF234, fontJJJ2)

                                piantx8 = {200}
                                alteam5 = {30}
                                corneretto = {1, 1, 1}
                                lineTT = {419, 454, 489}
                                coloreTe4 = {Color.White}
                                rig19 = New String() {"", "", ""}
                                Dim grassii As Integer = 14
                                p_t2_7(piantx8, alteam5, corneretto, lineTT, coloreTe4, rig19, grassii)

                                piantx8 = {100}
                                alteam5 = {20}
                                corneretto = {1, 1, 1}
                                lineTT = {230, 400, 520}
                                Dim colori_F234 As Color() = {Color.LightCyan}
                                rig19 = New String() {"Dati", "Operazioni", "Risposta"}
                                grassii = 10

                                ApplyDefaultLabelLayout(alteam5, piantx8, corneretto, lineTT, rig19, grassii, colori_F234)
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
            case 2
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca."
                                p_cons3(messaggio_videoxx, spieg_scrivi, 2)
                                Dim colonneLLL As Integer() = {1, 2, 3, 4}
                                ' Cells 1 to 4 in caption order: 5 packs, 30€ per small pack, 50€
                                ' per large pack, 9 months. Only the prices carry a unit.
                                Dim dati As String() = {"5", "30€", "50€", "9"}
                                att_scrivi_tab_ucase_t_3(dati, colonneLLL, ResultTable, True)
                        End Select
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' 30 x 5 = 150 euros for the small packs, in either order.
                                Dim risposta9 As String() = {"30x5=150", "5x30=150"}
                                att_scrivi_etich_mult_t2_3(risposta9, 1, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"30x5=150", "5x30=150"}
                        att_scrivi_etich_mult_t2_3(risposta9, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' Adds the large pack to step 3's result: 150 + 50 = 200, in
                                ' either order.
                                Dim risposta9 As String() = {"150+50=200", "50+150=200"}
                                att_scrivi_etich_mult_t2_3(risposta9, 2, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"150+50=200", "50+150=200"}
                        att_scrivi_etich_mult_t2_3(risposta9, 2, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel terzo cartellino bianco la terza operazione con il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' Multiplies step 4's result by the months: 200 x 9 = 1800, in
                                ' either order.
                                Dim risposta9 As String() = {"200x9=1800", "9x200=1800"}
                                att_scrivi_etich_mult_t2_3(risposta9, 3, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"200x9=1800", "9x200=1800"}
                        att_scrivi_etich_mult_t2_3(risposta9, 3, True)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Completa il cartellino con la risposta."
                                curs_videoxx = "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'."
                                p_cons3(messaggio_videoxx, curs_videoxx, 1)
                                ' "1800" matches step 5 and ends the sentence with " euro.". The 5
                                ' and 4 are the same as in esercizio01, whose form has the same
                                ' shape.
                                att_scrivi_etich_mezzo_t_5("1800", 5, " euro.", 4, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mezzo_t_5("1800", 5, " euro.", 4, True)
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Il problema  è finito, puoi procedere."
                                p_cons1(messaggio_videoxx)
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Diagram choice for the paper-pack problem, using the same screen and images as esercizio02.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Questo è il problema che hai appena risolto con le 3 operazioni riportate sotto. " & _
                                 "Tra i diagrammi vuoti che vedi rappresentati, individua con un clic quello giusto, cioè " & _
                                 "quello in cui si possono inserire correttamente le operazioni."
                                curs_videoxx = ""
                                p_cons8(messaggio_videoxx, 110, 12, 12, 9, True, curs_videoxx, 3)

                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_78", "f.i.n.e.78")
                                ' The summary lists 30 x 5 = 150, 150 + 50 = 200 and 200 x 9 =
                                ' 1800 in the order they were solved.
                                ApplyDefaultLabelLayout({35}, {550}, {5}, {230}, {"30 x 5 = 150       150 + 50 = 200         200 x 9 = 1800"}, 16, {Color.LightCyan})

                                Dim rot_immV As Integer() = New Integer(0) {}
                                p_im3_6(calc_posx(10, 350, 2, 2), calc_posy(370, 180, 2, 2), {12, 13, 14, 15}, {0.5}, rot_immV, {True})
                                ' {4} here, against {3} in esercizio02. The fourth image, 15, is
                                ' the one esercizio06 draws.
                                att_risposte_im({1, 2, 3, 4}, {4}, True, True)
                        End Select
                    Case Is > 1
                        att_risposte_im(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Third paper-pack exercise: draws the chosen diagram with p_diagr4 and has the student fill
    ''' nine of its ten cells in order.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Completa ora il diagramma che hai scelto inserendo dati e risultati. " & _
                                    "Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                curs_videoxx = spieg_scrivi_tab_t_3
                                p_cons8(messaggio_videoxx, 100, 14, 12, 9, True, curs_videoxx, 1)

                                p_rtb(120, 560, 0, 100, Color.Yellow, "probl_78", "f.i.n.e.78")
                                ApplyDefaultLabelLayout({35}, {550}, {5}, {230}, {"30 x 5 = 150       150 + 50 = 200         200 x 9 = 1800"}, 16, {Color.LightCyan})

                                Dim rot_immV As Integer() = New Integer(0) {}

                                ' Image 15, the fourth candidate, matching the {4} accepted in
                                ' esercizio05.
                                p_im2({70}, {566}, {15}, {1}, rot_immV)


                                ' Only cell 1 is pre-filled, with 30; every later value, including
                                ' the data 5, 50 and 9, is typed.
                                Dim eti_pulsantiOO As String() = {"30", "", "", "", _
                                                                  "", "", "", "", _
                                                                  "", ""}
                                p_diagr4(73, 282, 1, Color.Yellow, eti_pulsantiOO, 12)

                                ' These are the same three passes as in esercizio03, here counted
                                ' with b.
                                For b = 1 To 10
                                    Table7Cells(b).bringtofront
                                Next
                                For b = 1 To 10
                                    Table7Cells(b).borderstyle = 0
                                Next
                                For b = 1 To 10
                                    Table7Cells(b).textalign = 2
                                Next
                                ' Cells 2 to 10 in order: x, 5, 150 (30 x 5); +, 50, 200 (150 +
                                ' 50); x, 9, 1800 (200 x 9).
                                Dim colonne_t7 As Integer() = {2, 3, 4, 5, 6, 7, 8, 9, 10}
                                Dim testo_t7 As String() = {"x", "5", "150", "+", "50", "200", "x", "9", "1800"}
                                att_scrivi_tab_t_3b(testo_t7, colonne_t7, Table7Cells, True)
                        End Select
                    ' Unlike esercizio03 and esercizio09, later passes repeat the full arguments
                    ' rather than zeros.
                    Case Is > 1
                        Dim colonne_t7 As Integer() = {2, 3, 4, 5, 6, 7, 8, 9, 10}
                        Dim testo_t7 As String() = {"x", "5", "150", "+", "50", "200", "x", "9", "1800"}
                        att_scrivi_tab_t_3b(testo_t7, colonne_t7, Table7Cells, True)


                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Seven-step flow for the computer-lab problem, with two operations instead of three. The
    ''' second multiplication, 1350 x 60, is written without its result in step 4, worked digit by
    ''' digit on a grid in step 5, and shown complete in step 6.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare."
                                curs_videoxx = ""
                                p_cons8(messaggio_videoxx, 110, 14, 12, 9, True, curs_videoxx, 3)

                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_79", "f.i.n.e.79")

                                Dim rg1 As String = "Laboratori = "
                                Dim rg2 As String = "Cpmputer per ogni laboratorio = "
                                Dim rg3 As String = "Costo di un computer ="
                                Dim rg4 As String = "Per allestire i laboratori si spenderanno in tutto ....... euro."

                                Dim coloriF234 As Color() = {Color.Black}
                                Dim fontJJJ2 As Font() = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                ' There are four captions (three data rows and the answer
                                ' sentence), so each array has four entries, with rows 35 apart
                                ' from 280.
                                Dim piantx8 As Integer() = {350, 350, 350, 550}
                                Dim alteam5 As Integer() = {28, 28, 28, 28}
                                Dim corneretto As Integer() = {1, 1, 1, 1}
                                Dim lineTT As Integer() = {280, 315, 350, 540}
                                Dim coloreTe4 As Color() = {Color.Yellow}
                                Dim rig19 As Object() = {rg1, rg2, rg3, rg4}

                                PrepareTable(alteam5, piantx8, rig19, corneretto, lineTT, coloreTe4, coloriF234, fontJJJ2)
                                ' Two operation slots instead of three, at 419 and 464. They use
                                ' 270, 40 and 18 where the three-operation form uses 200, 30 and
                                ' 14.
                                piantx8 = {270}
                                alteam5 = {40}
                                corneretto = {1, 1}
                                lineTT = {419, 464}
                                coloreTe4 = {Color.White}
                                rig19 = New String() {"", ""}
                                Dim grassii As Integer = 18
                                p_t2_7(piantx8, alteam5, corneretto, lineTT, coloreTe4, rig19, grassii)

                                piantx8 = {100}
                                alteam5 = {20}
                                corneretto = {1, 1, 1}
                                lineTT = {230, 400, 520}
                                Dim colori_F234 As Color() = {Color.LightCyan}
                                rig19 = New String() {"Dati", "Operazioni", "Risposta"}
                                grassii = 10

                                ApplyDefaultLabelLayout(alteam5, piantx8, corneretto, lineTT, rig19, grassii, colori_F234)


                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
            case 2
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca."
                                p_cons3(messaggio_videoxx, spieg_scrivi, 2)
                                Dim colonneLLL As Integer() = {1, 2, 3}
                                ' Only three data: 5 labs, 12 computers per lab, 1350€ per
                                ' computer. Only the price carries a unit.
                                Dim dati As String() = {"5", "12", "1350€"}
                                att_scrivi_tab_ucase_t_3(dati, colonneLLL, ResultTable, True)

                        End Select
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' 12 x 5 = 60 computers in all, in either order.
                                Dim risposta9 As String() = {"12x5=60", "5x12=60"}
                                att_scrivi_etich_mult_t2_3(risposta9, 1, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"12x5=60", "5x12=60"}
                        att_scrivi_etich_mult_t2_3(risposta9, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Scrivi nel secondo cartellino bianco la seconda operazione senza il risultato e poi premi 'Invio'."
                                p_cons1(messaggio_videoxx)
                                ' Four forms are accepted: either order, with or without a
                                ' trailing "=". The message asks for no result here; the result is
                                ' worked on the grid in step 5.
                                Dim risposta9 As String() = {"1350x60", "1350x60=", "60x1350", "60x1350="}
                                att_scrivi_etich_mult_t2_3(risposta9, 2, True)
                        End Select
                    Case Is > 1
                        Dim risposta9 As String() = {"1350x60", "1350x60=", "60x1350", "60x1350="}
                        att_scrivi_etich_mult_t2_3(risposta9, 2, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                ' The hint turns 1350 x 60 into 1350 x 6 followed by one zero.
                                messaggio_videoxx = "Esegui l'operazione sul quadrettato (esegui l'operazione come se fosse 1350x6 e " & _
                                    "poi aggiungi lo zero alla fine)."
                                curs_videoxx = spieg_operaz
                                p_cons3(messaggio_videoxx, curs_videoxx, 1)

                                ' "1","3","5","0" and "x" share colonne 2 at linee 3 to 7;
                                ' "6","0","=" share colonne 3 at linee 5 to 7. So the 60 lines up
                                ' under the 50 of 1350, with the sign and "=" both at linee 7.
                                Dim etichette As String() = {"1", "3", "5", "0", "x", "6", "0", "="}
                                Dim linee As Integer() = {3, 4, 5, 6, 7, 5, 6, 7}
                                Dim colonne As Integer() = {2, 2, 2, 2, 2, 3, 3, 3}
                                Dim col_op1 As Integer() = {2}
                                Dim col_op2 As Integer() = {4}
                                Dim col_ris As Integer() = {6}
                                Dim linea_da_pulire As Integer = 1
                                ' The 8 and 5 passed here reappear as the closing arguments of the
                                ' att_operaz_2 call below.
                                p_operaz(280, 350, 30, 30, 8, 5, etichette, linee, colonne, col_op1, col_op2, col_ris, 18, linea_da_pulire)

                                ' Paired by position with col_cal, all with op_cal 4. The digits
                                ' 0, 0, 1, 8 go to columns 5, 4, 3, 2, which is 1350 x 6 = 8100
                                ' written from the units leftwards. The last 0 goes to column 6,
                                ' the appended zero. Read from column 2 to 6 this gives 81000.
                                Dim lin_cal As String() = {"0", "0", "1", "8", "0"}
                                Dim col_cal As Integer() = {5, 4, 3, 2, 6}
                                Dim op_cal As Integer() = {4, 4, 4, 4, 4}

                                Dim rotazi_k As Integer() = New Integer(0) {}
                                ' A single entry, "Calcola 6x5", is passed together with
                                ' non_cancellare {1}.
                                Dim linee_da_pulire As Object() = {"Calcola 6x5"}
                                Dim non_cancellare As Integer() = {1}

                                attiva.att_operaz_2(lin_cal, col_cal, op_cal, rotazi_k, linee_da_pulire, non_cancellare, 8, 5, 1)
                        End Select
                    Case Is > 1
                        ' Later passes call att_operaz_2 with nine zeros.
                        attiva.att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' Only on the first pass of this step: hides op_t 1 to 50, clears
                                ' the tags of StripLines 1 to 10 and hides them, and hides the
                                ' cursor.
                                For SharedIndex = 1 To 50
                                    op_t(SharedIndex).visible = False
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).tag = ""
                                Next
                                For SharedIndex = 1 To 10
                                    StripLines(SharedIndex).visible = False
                                Next
                                MainForm.curs.Visible = False
                                ' Step 4 accepted the second operation without its result, so the
                                ' full line, including the 81000 worked on the grid, is now
                                ' written into TextSlotGroup2(2).
                                TextSlotGroup2(2).Text = "1350 x 60 = 81000"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Completa il cartellino con la risposta."
                                curs_videoxx = "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'."
                                p_cons3(messaggio_videoxx, curs_videoxx, 1)
                                ' Expects "81000" followed by " euro.". It passes 4 and 7 where
                                ' the three-operation forms pass 5 and 4.
                                att_scrivi_etich_mezzo_t_5("81000", 4, " euro.", 7, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mezzo_t_5("81000", 4, " euro.", 7, True)
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                messaggio_videoxx = "Il problema  è finito, puoi procedere."
                                p_cons1(messaggio_videoxx)
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Diagram choice for the computer-lab problem. {2} marks image 13, the one esercizio09 draws.
    ''' </summary>
    Private Sub esercizio08()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Questo è il problema che hai appena risolto con le 2 operazioni riportate sotto. " & _
                                 "Tra i diagrammi vuoti che vedi rappresentati, individua con un clic quello giusto, cioè " & _
                                 "quello in cui si possono inserire correttamente le operazioni."
                                curs_videoxx = ""
                                p_cons8(messaggio_videoxx, 110, 12, 12, 9, True, curs_videoxx, 3)

                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_79", "f.i.n.e.79")
                                ' The summary holds the two operations of esercizio07, 12 x 5 = 60
                                ' and 1350 x 60 = 81000.
                                ApplyDefaultLabelLayout({35}, {550}, {5}, {230}, {"12 x 5 = 60       1350 x 60 = 81000 "}, 16, {Color.LightCyan})

                                Dim rot_immV As Integer() = New Integer(0) {}
                                p_im3_6(calc_posx(10, 350, 2, 2), calc_posy(370, 180, 2, 2), {12, 13, 14, 15}, {0.5}, rot_immV, {True})
                                att_risposte_im({1, 2, 3, 4}, {2}, True, True)
                        End Select
                    Case Is > 1
                        att_risposte_im(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Third computer-lab exercise: draws the chosen two-operation diagram with p_diagr2 and has
    ''' the student fill six of its seven cells.
    ''' </summary>
    Private Sub esercizio09()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim messaggio_videoxx As String
                                Dim curs_videoxx As String
                                messaggio_videoxx = "Completa ora il diagramma che hai scelto inserendo dati e risultati. " & _
                                    "Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                curs_videoxx = spieg_scrivi_tab_t_3
                                p_cons8(messaggio_videoxx, 100, 14, 12, 9, True, curs_videoxx, 1)

                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_79", "f.i.n.e.79")
                                ApplyDefaultLabelLayout({35}, {550}, {5}, {230}, {"12 x 5 = 60       1350 x 60 = 81000 "}, 12, {Color.LightCyan})

                                Dim rot_immV As Integer() = New Integer(0) {}
                                ' Image 13, the second candidate, matching the {2} accepted in
                                ' esercizio08.
                                p_im2({70}, {500}, {13}, {1}, rot_immV)


                                ' Seven cells, grouped 2, 2 and 3. Only cell 1 holds the starting
                                ' 12.
                                Dim eti_pulsantiOO As String() = {"12", "", _
                                                                  "", "", _
                                                                  "", "", ""}
                                p_diagr2(149, 300, 1, Color.Yellow, eti_pulsantiOO, 12)

                                ' The loops stop at 7 because this diagram has seven cells, not
                                ' ten.
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).bringtofront
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).borderstyle = 0
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).textalign = 2
                                Next
                                ' Cells are not filled in ascending order. After cells 2 to 4 (x,
                                ' 5, 60 for 12 x 5), the student types 1350 in cell 6 before the x
                                ' in cell 5, then 81000 in cell 7. Pairing follows position in the
                                ' two arrays, not cell number.
                                Dim colonne_t7 As Integer() = {2, 3, 4, 6, 5, 7}
                                Dim testo_t7 As String() = {"x", "5", "60", "1350", "x", "81000"}
                                att_scrivi_tab_t_3b(testo_t7, colonne_t7, Table7Cells, True)
                        End Select
                    Case Is > 1
                        ' Later passes call with zeros, as esercizio03 does.
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    Private Sub esercizio10()

    End Sub
    Private Sub esercizio11()

    End Sub
    Private Sub esercizio12()

    End Sub

    ''' <summary>
    ''' When the back button is visible, resets n_intervento, calls scarica_tutto and resumes the
    ''' current exercise through ritorno. Otherwise it hands over to ExercisePrep.p_schermo.
    ''' </summary>
    Public Sub inizio()

        If MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()
        Else
            ExercisePrep.p_schermo()
        End If

    End Sub
    ''' <summary>
    ''' eserc(n) holds, for exercises 1 to 9, the number of ActivityStep cases written in that
    ''' exercise: 7 for the solving exercises 1, 4 and 7, and 1 for the diagram exercises. Entries
    ''' 10 to 12 get 0.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 7
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 7
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 7
        eserc(8) = 1
        eserc(9) = 1
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' ult_eserc is the last exercise. ritorno shows ult_eserc - esercx, so the counter reads 8
        ' at the start.
        ult_eserc = 9
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        ' All counters are set before ExercisePrep.prep_intervento runs, so it starts from
        ' exercise 1, step 1, sub-step 1, with AttemptCount at 0.
        AttemptCount = 0
        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' Public entry that lets outside code resume the current exercise through the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()
        ' Shows how many exercises follow the current one; for example, ult_eserc 9 and esercx 4
        ' give 5. The Integer result is converted to String for Text.
        MainForm.conta_es.Text = (ult_eserc - esercx)

        ' Dispatches on esercx. A value outside 1 to 12 matches no case, and nothing runs.
        Select Case esercx
            Case 1
                esercizio01()

            Case 2
                esercizio02()

            case 3
                esercizio03()

            Case 4
                esercizio04()

            Case 5
                esercizio05()

            case 6
                esercizio06()

            Case 7
                esercizio07()

            Case 8
                esercizio08()

            Case 9
                esercizio09()

            case 10
                esercizio10()

            Case 11
                esercizio11()

            Case 12
                esercizio12()

        End Select
    End Sub

End Module
