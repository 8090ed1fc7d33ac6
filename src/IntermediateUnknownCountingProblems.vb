''' <summary>
''' Runs the nine exercises of this module: three word problems, each worked step by step, then
''' matched to an empty diagram, then the diagram completed. Inside each esercizioNN, ActivityStep
''' picks the step and sotto_es picks the sub-step.
''' </summary>
Module IntermediateUnknownCountingProblems
    ''' <summary>
    ''' Works through the first problem (120 pages of 16 cards plus 90 pages of 12 cards) in ten
    ''' steps: draw the board, fill in the four data, write and compute 120x16, write and compute
    ''' 90x12, write and compute 1920+1080, then complete the answer sentence. Every step has the
    ''' same shape. Sub-step 1 builds its screen only when memorizza returns "inizio", and any later
    ''' sub-step calls the same handler again so the interaction goes on. The ten branches must stay
    ''' equal in number to eserc(1) in prep_int.
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1 'diagrammi
                Select Case sotto_es
                    Case 1
                        ' memorizza is called with only its twelfth argument set. The step's
                        ' screen is built only when the call returns "inizio", so any other return
                        ' value on sub-step 1 leaves the board unchanged.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Risolvi questo problema a tre operazioni. Premi 'Continua' per incominciare."
                                note = ""
                                ' The second argument, 90, is the same value p_rtb gets as its
                                ' last argument below. Exercises 1 to 9 always keep this pair
                                ' equal (90, 100 or 110), so change them together.
                                p_cons8(testo, 90, 14, 12, 9, True, note, 3) 'console
                                ' esercizio02 and esercizio03 pass the same pair of string keys,
                                ' and they show this same problem again.
                                p_rtb(120, 560, 0, 90, Color.Yellow, "probl_80", "f.i.n.e.80") 'problema
                                ' test holds five labels, so it is declared with upper bound 4.
                                ' Each per-label array given to PrepareTable has five entries. The
                                ' y values for the four data rows go from 250 to 340 in steps of
                                ' 30, and the answer sentence sits lower at 540.
                                Dim test(4) As Object
                                ' The colour and font arrays hold one entry each, while the
                                ' per-label arrays hold five.
                                Dim test_col(0) As Color
                                Dim test_size(0) As Font
                                test(0) = "Figurine per pag. del 1^ album =  "
                                test(1) = "Pagine del 1^ album = "
                                test(2) = "Figurine per pag. del 2^ album = "
                                test(3) = "Pagine del 2^ album = "
                                test(4) = "In tutto possiedo ....... figurine."
                                test_col(0) = Color.Black
                                ' The font size is multiplied by HeightScale, in the same way as
                                ' the console font in esercizio07.
                                test_size(0) = New Font("arial", 12 * HeightScale, FontStyle.Bold)
                                PrepareTable({28}, {320, 320, 320, 320, 550}, test, {1, 1, 1, 1, 1}, {250, 280, 310, 340, 540}, {Color.Yellow}, test_col, test_size) 'testo
                                ' Three blank cards, one per operation. Steps 5, 7 and 9 write the
                                ' finished operations into TextSlotGroup2(1) to TextSlotGroup2(3).
                                p_t2_7({250}, {30}, {1, 1, 1}, {419, 454, 489}, {Color.White}, {"", "", ""}, 14)
                                ' The three headings sit at y 230, 400 and 520. They come just
                                ' above the data rows (250 to 340), the white cards (419 to 489)
                                ' and the answer sentence (540).
                                ApplyDefaultLabelLayout({20}, {100}, {1, 1, 1}, {230, 400, 520}, {"Dati", "Operazioni", "Risposta"}, 10, {Color.LightCyan}) 'etichetta
                                ' Step 1 takes no input, so att_niente is called both when the
                                ' screen is drawn and on later sub-steps.
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
            Case 2 'dati
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Completa la sezione dati scrivendo il numero relativo a quel dato."
                                note = spieg_scrivi
                                p_cons3(testo, note, 2)
                                ' The expected values follow the label order: 16 cards per page
                                ' and 120 pages for the first album, then 12 and 90 for the
                                ' second. Indices 1 to 4 tie each value to its row in ResultTable.
                                ' Row 5 is not listed; step 9 uses it for the answer sentence.
                                att_scrivi_tab_t_3({"16", "120", "12", "90"}, {1, 2, 3, 4}, ResultTable, True)
                        End Select
                    Case Is > 1
                        ' On later sub-steps the handler gets zeros, because the expected values
                        ' are passed only when the screen is first drawn.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
            Case 3 'operazioni
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Scrivi nel cartellino bianco la prima operazione senza risultato e poi premi 'Invio'(calcola prima le figurine del primo album)."
                                p_cons1(testo)
                                ' Both factor orders are accepted, each with and without a
                                ' trailing "=", because the prompt asks for the operation without
                                ' its result. The final 1 picks the first white card.
                                att_scrivi_etich_mult_t2_2({"120x16", "120x16=", "16x120", "16x120="}, 1)
                        End Select
                    Case Is > 1
                        ' Zeros again on later sub-steps, with the argument count cut to two, the
                        ' same as the call above.
                        att_scrivi_etich_mult_t2_2(0, 0)
                End Select
            Case 4 'aggiungi x ---> es. "Scrivi il risultato"
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                note = spieg_operaz
                                p_cons3(testo, note, 1)
                                ' The grid is given as parallel arrays: str(i) goes to column
                                ' col(i), row r1(i). Here 120 takes columns 3 to 5 of row 2 with x
                                ' in column 6, and 16 takes columns 4 and 5 of row 3. This way the
                                ' units of both factors line up in column 5 and = lands under x.
                                Dim str, col, r1, r2, r3, rn, rbar As Object
                                Dim fin As Integer = 18
                                str = {"1", "2", "0", "x", "1", "6", "="}
                                col = {3, 4, 5, 6, 4, 5, 6}
                                r1 = {2, 2, 2, 2, 3, 3, 3}
                                r2 = {3, 2}
                                r3 = {4, 6}
                                rn = {4, 4}
                                rbar = 1
                                ' The pair 7, 7 is one more than the highest column (6) and the
                                ' highest row (6) used in this step. The same pair goes to
                                ' att_operaz_2 below, so a grid that grows must change both calls.
                                p_operaz(280, 350, 30, 30, 7, 7, str, col, r1, r2, r3, rn, fin, rbar)
                                Dim rf1(0), tf1(0) As Integer
                                Dim str_f1(0) As Object
                                str_f1(0) = "Scrivi il risultato"
                                ' The expected digits are listed right to left in each row. Row 4:
                                ' 0,2,7 is 120x6=720. Row 5: "-" in the units column, then 0,2,1,
                                ' which is 120x1 moved one place, 1200. Row 6: 0,2,9,1 is
                                ' 720+1200=1920.
                                str = {"0", "2", "7", "-", "0", "2", "1", "0", "2", "9", "1"}
                                col = {5, 4, 3, 5, 4, 3, 2, 5, 4, 3, 2}
                                r1 = {4, 4, 4, 5, 5, 5, 5, 6, 6, 6, 6}
                                ' rf1(0)=7 is the index in str of the first row-6 entry, since
                                ' indices 0 to 6 cover rows 4 and 5. The prompt in str_f1(0) goes
                                ' with it.
                                rf1(0) = 7
                                tf1(0) = 0
                                att_operaz_2(str, col, r1, rf1, str_f1, tf1, 7, 7, rbar)
                        End Select
                    Case Is > 1
                        ' Nine zeros keep the same argument count as the full call made on
                        ' sub-step 1.
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 5 'scrivi
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                ' SharedIndex is a shared counter, not a local variable, so it is
                                ' set back to 1 before each loop. Each loop leaves it one past its
                                ' bound.
                                SharedIndex = 1
                                Do While SharedIndex <= 50
                                    ' Hides grid cells 1 to 50 left from step 4 before the
                                    ' finished operation is written on the card.
                                    op_t(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'solo per le linee aggiuntive sotto
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    ' The lines below the grid are reset in two passes over
                                    ' indices 1 to 10: this one clears each tag, and the next one
                                    ' hides each line.
                                    StripLines(SharedIndex).tag = ""
                                    SharedIndex = SharedIndex + 1
                                Loop
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'fine solo per le linee aggiuntive sotto
                                MainForm.curs.Visible = False
                                ' The first card now shows the whole operation with its result,
                                ' 120 x 16 = 1920. It is written by code, not typed by the
                                ' learner.
                                TextSlotGroup2(1).Text = "120 x 16 = 1920"
                                Dim testo, note As String
                                testo = "Scrivi nel secondo cartellino bianco la seconda operazione senza il risultato e poi premi 'Invio'."
                                note = ""
                                p_cons3(testo, note, 3) 'console
                                ' The 2 points at the second card. Both factor orders are
                                ' accepted, with or without "=", as in step 3.
                                att_scrivi_etich_mult_t2_3({"90x12", "90x12=", "12x90", "12x90="}, 2, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3(0, 0, 0)
                End Select
            Case 6 'aggiungi y ---> es. "Scrivi il risultato"
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                note = spieg_operaz
                                p_cons3(testo, note, 1)
                                Dim str, col, r1, r2, r3, rn, rbar As Object
                                Dim fin As Integer = 18
                                ' 90 takes columns 4 and 5 of row 2 and x takes column 6. 12 takes
                                ' columns 4 and 5 of row 3, so the units line up in column 5.
                                str = {"9", "0", "x", "1", "2", "="}
                                col = {4, 5, 6, 4, 5, 6}
                                r1 = {2, 2, 2, 3, 3, 3}
                                r2 = {3, 2}
                                r3 = {4, 6}
                                rn = {4, 4}
                                rbar = 1
                                ' The grid is drawn at 310, 320 instead of 280, 350, while the
                                ' size pair stays 7, 7 because the rows and columns reach the same
                                ' limits.
                                p_operaz(310, 320, 30, 30, 7, 7, str, col, r1, r2, r3, rn, fin, rbar)
                                Dim rf1(0), tf1(0) As Integer
                                Dim str_f1(0) As Object
                                str_f1(0) = "Scrivi il risultato"
                                ' Row 4: 0,8,1 is 90x2=180. Row 5: "-",0,9 is 90x1 moved one
                                ' place, 900. Row 6: 0,8,0,1 is 180+900=1080. rf1(0)=6 again marks
                                ' where row 6 starts in str.
                                str = {"0", "8", "1", "-", "0", "9", "0", "8", "0", "1"}
                                col = {5, 4, 3, 5, 4, 3, 5, 4, 3, 2}
                                r1 = {4, 4, 4, 5, 5, 5, 6, 6, 6, 6}
                                rf1(0) = 6
                                tf1(0) = 0
                                att_operaz_2(str, col, r1, rf1, str_f1, tf1, 7, 7, rbar)
                        End Select
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 7 'scrivi
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                SharedIndex = 1
                                ' This pass hides grid cells 1 to 60; the same clean-up then
                                ' resets the lines below the grid.
                                Do While SharedIndex <= 60
                                    op_t(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'solo per le linee aggiuntive sotto
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).tag = ""
                                    SharedIndex = SharedIndex + 1
                                Loop
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'fine solo per le linee aggiuntive sotto
                                MainForm.curs.Visible = False
                                ' The second card gets the finished 90 x 12 = 1080 before the
                                ' third operation is asked for.
                                TextSlotGroup2(2).Text = "90 x 12 = 1080"
                                Dim testo, note As String
                                testo = "Scrivi nel terzo cartellino bianco la terza operazione senza il risultato e poi premi 'Invio'."
                                note = ""
                                p_cons3(testo, note, 3) 'console
                                ' The addition is accepted in either order, with or without "=".
                                ' Its addends are the two results now shown on cards 1 and 2.
                                att_scrivi_etich_mult_t2_3({"1920+1080", "1920+1080=", "1080+1920", "1080+1920="}, 3, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3(0, 0, 0)
                End Select
            Case 8 'aggiungi z ---> es. "Scrivi il risultato"
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                note = spieg_operaz
                                p_cons3(testo, note, 1)
                                Dim str, col, r1, r2, r3, rn, rbar As Object
                                Dim fin As Integer = 18
                                ' The addends take columns 2 to 5 in rows 2 and 3, so 1920 and
                                ' 1080 line up digit by digit, with + and = in column 6.
                                str = {"1", "9", "2", "0", "+", "1", "0", "8", "0", "="}
                                col = {2, 3, 4, 5, 6, 2, 3, 4, 5, 6}
                                r1 = {2, 2, 2, 2, 2, 3, 3, 3, 3, 3}
                                ' r2, r3 and rn each hold one entry here, against two in the
                                ' multiplication grids. r3 names row 4, the only result row used
                                ' below.
                                r2 = {2}
                                r3 = {4}
                                rn = {5}
                                rbar = 1
                                ' The size pair becomes 7, 5: the columns still reach 6, but the
                                ' rows now stop at 4.
                                p_operaz(300, 380, 30, 30, 7, 5, str, col, r1, r2, r3, rn, fin, rbar)
                                Dim rf1(0), tf1(0) As Integer
                                Dim str_f1(0) As Object
                                str_f1(0) = "Scrivi il risultato"
                                ' The sum 3000 is expected right to left in row 4: 0, 0, 0 in
                                ' columns 5 to 3, then 3 in column 2.
                                str = {"0", "0", "0", "3"}
                                col = {5, 4, 3, 2}
                                r1 = {4, 4, 4, 4}
                                rf1(0) = 10
                                tf1(0) = 0
                                att_operaz_2(str, col, r1, rf1, str_f1, tf1, 7, 5, rbar)
                        End Select
                    Case Is > 1
                        att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 9 'scrivi
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                SharedIndex = 1
                                Do While SharedIndex <= 60
                                    op_t(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'solo per le linee aggiuntive sotto
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).tag = ""
                                    SharedIndex = SharedIndex + 1
                                Loop
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'fine solo per le linee aggiuntive sotto
                                MainForm.curs.Visible = False
                                ' The third card gets 1920 + 1080 = 3000, so all three operations
                                ' are in view for the answer.
                                TextSlotGroup2(3).Text = "1920 + 1080 = 3000"
                                Dim testo, note As String
                                testo = "Completa il cartellino con la risposta."
                                note = spieg_scrivi_etich_mezzo_t
                                p_cons3(testo, note, 1)
                                ' ResultTable(5) is the answer-sentence row, the one index left
                                ' out in step 2. The expected number is 3000, and " figurine." is
                                ' the text after it.
                                att_scrivi_etich_mezzo_t("3000", ResultTable(5), " figurine.", 7, False)
                        End Select
                    Case Is > 1
                        ' In this step, later sub-steps repeat the full arguments instead of
                        ' passing zeros.
                        att_scrivi_etich_mezzo_t("3000", ResultTable(5), " figurine.", 7, False)
                End Select
            Case 10 'finito
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Il problema  è finito, puoi procedere."
                                p_cons1(testo)
                                ' Step 10 is the last branch, which matches eserc(1)=10.
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Shows the problem just solved, with its three operations and four empty diagrams (images 12
    ''' to 15), and asks for the diagram that fits them.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1 'identifica
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Questo è il problema che hai appena risolto con le 3 operazioni riportate sotto. Tra i diagrammi vuoti che vedi rappresentati, individua con un clic quello giusto, cioè quello in cui si possono inserire correttamente le operazioni."
                                note = ""
                                p_cons8(testo, 110, 12, 12, 9, True, note, 3) 'console
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_80", "f.i.n.e.80") 'problema
                                ' The three finished operations appear as one label, separated by
                                ' runs of blanks.
                                ApplyDefaultLabelLayout({32}, {560}, {0}, {230}, {"120x16=1920         90x12=1080          1920+1080=3000"}, 14, {Color.LightCyan}) 'etichetta
                                Dim x2, y2 As Object
                                ' The positions from calc_posx and calc_posy go straight to
                                ' p_im3_6 along with images 12 to 15 and scale 0.5.
                                x2 = calc_posx(30, 350, 2, 2)
                                y2 = calc_posy(380, 170, 2, 2)
                                Dim size1() As Double = {0.5}
                                p_im3_6(x2, y2, {12, 13, 14, 15}, size1, {0}, {True})
                                ' The choices are numbered 1 to 4 in the order of images 12 to 15.
                                ' The second list, {3}, points at the third choice, image 14,
                                ' which is the image esercizio03 draws with p_im2.
                                att_risposte_im({1, 2, 3, 4}, {3}, True, True)
                        End Select
                    Case Is > 1
                        att_risposte_im(0, 0, 0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Has the learner fill in the diagram chosen in esercizio02 with operators, data and results,
    ''' moving to the next cell with 'Invio'.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1 'completa
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Completa ora il diagramma che hai scelto inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                note = spieg_scrivi_tab_t_3
                                p_cons8(testo, 100, 14, 12, 9, True, note, 1) 'console
                                p_rtb(120, 560, 0, 100, Color.Yellow, "probl_80", "f.i.n.e.80") 'problema
                                ApplyDefaultLabelLayout({32}, {560}, {0}, {220}, {"120x16=1920         90x12=1080          1920+1080=3000"}, 14, {Color.LightCyan}) 'etichetta
                                ' Image 14 is the third image offered in esercizio02, the one its
                                ' answer list points at.
                                p_im2({10}, {550}, {14}, {1}, {0})
                                Dim trot(9) As String
                                ' trot fills the ten cells before any input. Cell 1 gets 120 and
                                ' cell 5 gets 90, the first factor of each multiplication.
                                trot = {"120", "", "", "", "90", "", "", "", "", ""}
                                p_diagr3(13, 323, 1, Color.Yellow, trot, 16)
                                ' These three loops bring the ten cells to the front, remove their
                                ' borders and set text alignment 2. The bound 10 must match the
                                ' ten entries of trot.
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).bringtofront()
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).borderstyle = 0
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).textalign = 2
                                Next
                                ' Expected text by cell: 2 x, 3 16, 4 1920, 6 x, 7 12, 8 1080, 9
                                ' +, 10 3000. Cells 1 and 5 are left out of the index list because
                                ' trot already fills them.
                                att_scrivi_tab_t_3b({"x", "16", "1920", "x", "12", "1080", "+", "3000"}, {2, 3, 4, 6, 7, 8, 9, 10}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Second problem, in seven steps: board, data, three operations each typed with its result,
    ''' then the answer. Unlike esercizio01 it has no grid steps, so no clean-up loops are needed.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Risolvi questo problema a tre operazioni. Premi 'Continua' o 'Invio' per incominciare."
                                note = ""
                                p_cons8(testo, 110, 14, 12, 9, True, note, 3) 'console
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_81", "f.i.n.e.81") 'problema
                                Dim test(4) As Object
                                Dim test_col(0) As Color
                                Dim test_size(0) As Font
                                test(0) = "Corriere =  "
                                test(1) = "Tifosi per ogni corriera = "
                                test(2) = "Automobili = "
                                test(3) = "Tifosi per ogni automobile = "
                                test(4) = "I tifosi che hanno accompagnato la squadra sono ....."
                                test_col(0) = Color.Black
                                test_size(0) = New Font("arial", 12 * HeightScale, FontStyle.Bold)
                                ' The layout is the same as in esercizio01 except for the second x
                                ' value, 360 instead of 320.
                                PrepareTable({28}, {320, 360, 320, 320, 550}, test, {1, 1, 1, 1, 1}, {250, 280, 310, 340, 540}, {Color.Yellow}, test_col, test_size) 'testo
                                ' Three white cards as in esercizio01, with a first value of 220
                                ' instead of 250.
                                p_t2_7({220}, {30}, {1, 1, 1}, {419, 454, 489}, {Color.White}, {"", "", ""}, 14)
                                ApplyDefaultLabelLayout({20}, {100}, {1, 1, 1}, {230, 400, 520}, {"Dati", "Operazioni", "Risposta"}, 10, {Color.LightCyan}) 'etichetta
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Completa la sezione dati scrivendo il numero relativo a quel dato con l'eventuale marca."
                                note = spieg_scrivi
                                p_cons3(testo, note, 2)
                                ' This call uses the _ucase handler, and the prompt mentions an
                                ' optional marca after each number. The values in label order are
                                ' 8 coaches, 60 fans per coach, 50 cars and 4 fans per car.
                                att_scrivi_tab_ucase_t_3({"8", "60", "50", "4"}, {1, 2, 3, 4}, ResultTable, True)
                        End Select
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Scrivi nel primo cartellino bianco la prima operazione con il risultato e poi premi 'Invio'."
                                p_cons1(testo)
                                ' Only whole operations with their result are accepted, in either
                                ' factor order: 60x8=480 gives the fans on the coaches.
                                att_scrivi_etich_mult_t2_3({"60x8=480", "8x60=480"}, 1, True)
                        End Select
                    Case Is > 1
                        ' Later sub-steps pass the same list again instead of zeros, and the same
                        ' holds for steps 4 and 5.
                        att_scrivi_etich_mult_t2_3({"60x8=480", "8x60=480"}, 1, True)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Scrivi nel secondo cartellino bianco la seconda operazione con il risultato e poi premi 'Invio'."
                                p_cons1(testo)
                                ' 50 cars times 4 fans gives 200, the second partial total.
                                att_scrivi_etich_mult_t2_3({"50x4=200", "4x50=200"}, 2, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"50x4=200", "4x50=200"}, 2, True)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Scrivi nel terzo cartellino bianco la terza operazione con il risultato e poi premi 'Invio'."
                                p_cons1(testo)
                                ' 480+200=680 adds the two partial totals, and 680 is the number
                                ' step 6 expects.
                                att_scrivi_etich_mult_t2_3({"480+200=680", "200+480=680"}, 3, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"480+200=680", "200+480=680"}, 3, True)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Completa il cartellino con la risposta."
                                note = "Completare la risposta digitando i caratteri appropriati. Ogni errore di battitura viene registrato. Alla fine premere 'Invio'."
                                p_cons3(testo, note, 1)
                                ' The expected answer is 680 and the sentence ends with ".". The
                                ' row is given as the number 5, the fifth label, instead of
                                ' ResultTable(5) as in esercizio01.
                                att_scrivi_etich_mezzo_t_5("680", 5, ".", 4, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mezzo_t_5("680", 5, ".", 4, True)
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Il problema  è finito, puoi procedere."
                                p_cons1(testo)
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' The same identify screen as esercizio02, now for the coach problem. The answer list is again
    ''' {3}, the third image.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1 'identifica
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Questo è il problema che hai appena risolto con le 3 operazioni riportate sotto. Tra i diagrammi vuoti che vedi rappresentati, individua con un clic quello giusto, cioè quello in cui si possono inserire correttamente le operazioni."
                                note = ""
                                p_cons8(testo, 110, 12, 12, 9, True, note, 3) 'console
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_81", "f.i.n.e.81") 'problema
                                ' The operations label shows 60x8=480, 50x4=200 and 480+200=680 on
                                ' one line.
                                ApplyDefaultLabelLayout({32}, {560}, {0}, {230}, {"60x8=480         50x4=200          480+200=680"}, 14, {Color.LightCyan}) 'etichetta
                                Dim x2, y2 As Object
                                x2 = calc_posx(30, 350, 2, 2)
                                y2 = calc_posy(380, 170, 2, 2)
                                Dim size1() As Double = {0.5}
                                p_im3_6(x2, y2, {12, 13, 14, 15}, size1, {0}, {True})
                                att_risposte_im({1, 2, 3, 4}, {3}, True, True)
                        End Select
                    Case Is > 1
                        att_risposte_im(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Fills in the chosen diagram for the coach problem. The layout and control flow are the same
    ''' as in esercizio03; only the values change.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1 'completa
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Completa ora il diagramma che hai scelto inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                note = spieg_scrivi_tab_t_3
                                p_cons8(testo, 100, 14, 12, 9, True, note, 1) 'console
                                p_rtb(120, 560, 0, 100, Color.Yellow, "probl_81", "f.i.n.e.81") 'problema
                                ApplyDefaultLabelLayout({32}, {560}, {0}, {220}, {"60x8=480         50x4=200          480+200=680"}, 14, {Color.LightCyan}) 'etichetta
                                p_im2({10}, {550}, {14}, {1}, {0})
                                Dim trot(9) As String
                                ' Cell 1 gets 60 and cell 5 gets 50, the first factor of each
                                ' multiplication.
                                trot = {"60", "", "", "", "50", "", "", "", "", ""}
                                p_diagr3(13, 323, 1, Color.Yellow, trot, 16)
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).bringtofront()
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).borderstyle = 0
                                Next
                                For SharedIndex = 1 To 10
                                    Table7Cells(SharedIndex).textalign = 2
                                Next
                                ' Expected text by cell: 2 x, 3 8, 4 480, 6 x, 7 4, 8 200, 9 +, 10
                                ' 680.
                                att_scrivi_tab_t_3b({"x", "8", "480", "x", "4", "200", "+", "680"}, {2, 3, 4, 6, 7, 8, 9, 10}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Third problem, with two operations, in eight steps that match eserc(7)=8: board, data, 25x13
    ''' on a grid, 840-325 on a grid, then the answer sentence.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Risolvi questo problema a due operazioni. Premi 'Continua' o 'Invio' per incominciare."
                                note = ""
                                p_cons8(testo, 110, 18, 12, 9, True, note, 3) 'console
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_82", "f.i.n.e.82") 'problema
                                Dim test(3) As Object
                                Dim test_col(0) As Color
                                Dim test_size(0) As Font
                                test(0) = "Tulipani nell'aiuola =  "
                                test(1) = "Mazzi di tulipani = "
                                test(2) = "Tulipani per mazzo = "
                                test(3) = "Nell'aiuola sono rimasti ....... tulipani."
                                test_col(0) = Color.Black
                                test_size(0) = New Font("arial", 12 * HeightScale, FontStyle.Bold)
                                ' This problem has four labels, so test has upper bound 3 and each
                                ' per-label array has four entries. The answer sentence stays at y
                                ' 540.
                                PrepareTable({28}, {320, 320, 320, 550}, test, {1, 1, 1, 1}, {250, 280, 310, 540}, {Color.Yellow}, test_col, test_size) 'testo
                                ' Two cards because this problem has two operations.
                                ' TextSlotGroup2(1) and TextSlotGroup2(2) are filled in steps 5 and 7.
                                p_t2_7({230}, {40}, {1, 1}, {419, 464}, {Color.White}, {"", ""}, 18) 'testo
                                ' The first heading moves down to y 260, while the other two stay
                                ' at 400 and 520.
                                ApplyDefaultLabelLayout({20}, {100}, {1, 1, 1}, {260, 400, 520}, {"Dati", "Operazioni", "Risposta"}, 10, {Color.LightCyan}) 'etichetta
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Completa la sezione dati scrivendo il numero relativo a quel dato."
                                note = spieg_scrivi
                                p_cons3(testo, note, 2)
                                ' The values in label order are 840 tulips in the bed, 13 bunches
                                ' and 25 tulips per bunch.
                                att_scrivi_tab_ucase_t_3({"840", "13", "25"}, {1, 2, 3}, ResultTable, True)
                        End Select
                    Case Is > 1
                        att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Scrivi nel cartellino bianco la prima operazione senza risultato e poi premi 'Invio'."
                                ' The console font is set to bold 14 times HeightScale before the
                                ' prompt is printed.
                                MainForm.porta_cons.Font = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                                p_cons1(testo)
                                ' Both factor orders are accepted, with or without "=". Later
                                ' sub-steps pass the same list again.
                                att_scrivi_etich_mult_t2_3({"25x13", "25x13=", "13x25", "13x25="}, 1, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3({"25x13", "25x13=", "13x25", "13x25="}, 1, True)
                End Select
            Case 4 'aggiungi x ---> es. "Scrivi il risultato"
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                note = spieg_operaz
                                p_cons3(testo, note, 1)
                                Dim str, col, r1, r2, r3, rn, rbar As Object
                                Dim fin As Integer = 18
                                ' 25 and 13 take columns 3 and 4, with x and = in column 5, so the
                                ' units line up in column 4.
                                str = {"2", "5", "x", "1", "3", "="}
                                col = {3, 4, 5, 3, 4, 5}
                                r1 = {2, 2, 2, 3, 3, 3}
                                r2 = {3, 2}
                                r3 = {4, 6}
                                rn = {3, 3}
                                rbar = 1
                                ' The size pair 6, 7 is one more than the highest column (5) and
                                ' the highest row (6). The same pair goes to att_operaz below.
                                p_operaz(330, 280, 30, 30, 6, 7, str, col, r1, r2, r3, rn, fin, rbar)
                                Dim rf1(0), tf1(0) As Integer
                                Dim str_f1(0) As Object
                                str_f1(0) = "Scrivi il risultato"
                                ' Row 4: 5,7 is 25x3=75. Row 5: "-",5,2 is 25x1 moved one place,
                                ' 250. Row 6: 5,2,3 is 75+250=325. rf1(0)=5 is the index of the
                                ' first row-6 entry.
                                str = {"5", "7", "-", "5", "2", "5", "2", "3"}
                                col = {4, 3, 4, 3, 2, 4, 3, 2}
                                r1 = {4, 4, 5, 5, 5, 6, 6, 6}
                                rf1(0) = 5
                                tf1(0) = 0
                                ' This grid is checked by att_operaz, not att_operaz_2 as in
                                ' esercizio01, with the same nine arguments.
                                att_operaz(str, col, r1, rf1, str_f1, tf1, 6, 7, rbar)
                        End Select
                    Case Is > 1
                        att_operaz(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 5 'scrivi
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                SharedIndex = 1
                                ' Hides grid cells 1 to 50. Here the strip lines are hidden before
                                ' their tags are cleared, the opposite order from esercizio01.
                                Do While SharedIndex <= 50
                                    op_t(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'solo per le linee aggiuntive sotto
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).tag = ""
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'fine solo per le linee aggiuntive sotto
                                MainForm.curs.Visible = False
                                TextSlotGroup2(1).Text = "25 x 13 = 325"
                                Dim testo, note As String
                                testo = "Scrivi nel secondo cartellino bianco la seconda operazione senza il risultato e poi premi 'Invio'."
                                note = ""
                                p_cons3(testo, note, 3) 'console
                                ' Subtraction is not commutative, so only 840-325 is listed, with
                                ' and without "=". Each form appears twice to keep the four-entry
                                ' shape of the other calls.
                                att_scrivi_etich_mult_t2_3({"840-325", "840-325=", "840-325", "840-325="}, 2, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mult_t2_3(0, 0, 0)
                End Select
            Case 6 'aggiungi y ---> es. "Scrivi il risultato"
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                note = spieg_operaz
                                p_cons3(testo, note, 1)
                                Dim str, col, r1, r2, r3, rn, rbar As Object
                                Dim fin As Integer = 18
                                ' 840 and 325 take columns 2 to 4, with minus and = in column 5.
                                str = {"8", "4", "0", "-", "3", "2", "5", "="}
                                col = {2, 3, 4, 5, 2, 3, 4, 5}
                                r1 = {2, 2, 2, 2, 3, 3, 3, 3}
                                r2 = {2}
                                r3 = {4}
                                rn = {3}
                                rbar = 1
                                ' The size pair 6, 5: the columns reach 5 and the rows stop at 4.
                                p_operaz(330, 320, 30, 30, 6, 5, str, col, r1, r2, r3, rn, fin, rbar)
                                Dim rf1(0), tf1(0) As Integer
                                Dim str_f1(0) As Object
                                str_f1(0) = "Scrivi il risultato"
                                ' 515 is expected right to left in row 4: 5, 1, 5 in columns 4, 3
                                ' and 2.
                                str = {"5", "1", "5"}
                                col = {4, 3, 2}
                                r1 = {4, 4, 4}
                                rf1(0) = 6
                                tf1(0) = 0
                                rbar = 1
                                att_operaz(str, col, r1, rf1, str_f1, tf1, 6, 5, rbar)
                        End Select
                    Case Is > 1
                        att_operaz(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case 7 'scrivi
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                SharedIndex = 1
                                ' This pass hides grid cells 1 to 35, and the strip lines are then
                                ' hidden without their tags being cleared.
                                Do While SharedIndex <= 35
                                    op_t(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'solo per le linee aggiuntive sotto

                                SharedIndex = 1
                                Do While SharedIndex <= 10
                                    StripLines(SharedIndex).visible = False
                                    SharedIndex = SharedIndex + 1
                                Loop
                                'fine solo per le linee aggiuntive sotto
                                MainForm.curs.Visible = False
                                ' The second card gets 840 - 325 = 515, the number the answer
                                ' needs.
                                TextSlotGroup2(2).Text = "840 - 325 = 515"
                                Dim testo, note As String
                                testo = "Completa il cartellino con la risposta."
                                note = spieg_scrivi_etich_mezzo_t
                                p_cons3(testo, note, 1)
                                ' The expected answer is 515, with index 4 as the row. With four
                                ' labels, 4 is the answer-sentence row, just as 5 was in the
                                ' five-label esercizio04. The sentence ends with " tulipani.".
                                att_scrivi_etich_mezzo_t_5("515", 4, " tulipani.", 7, True)
                        End Select
                    Case Is > 1
                        att_scrivi_etich_mezzo_t_5(0, 0, 0, 0, 0)
                End Select
            Case 8 'finito
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo As String
                                testo = "Il problema  è finito, puoi procedere."
                                p_cons1(testo)
                                att_niente()
                        End Select
                    Case Is > 1
                        att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' The identify screen for the tulip problem. The answer list is {2}, the second choice, which
    ''' is image 13. That is the image esercizio09 draws with p_im2.
    ''' </summary>
    Private Sub esercizio08()
        Select Case ActivityStep
            Case 1 'identifica
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Questo è il problema che hai appena risolto con le 2 operazioni riportate sotto. Tra i diagrammi vuoti che vedi rappresentati, individua con un clic quello giusto, cioè quello in cui si possono inserire correttamente le operazioni."
                                note = ""
                                p_cons8(testo, 110, 12, 12, 9, True, note, 3) 'console
                                p_rtb(120, 560, 0, 110, Color.Yellow, "probl_82", "f.i.n.e.82") 'problema
                                ApplyDefaultLabelLayout({32}, {560}, {0}, {230}, {"25 x 13 = 325           840 - 325 = 515"}, 14, {Color.LightCyan}) 'etichetta
                                Dim x2, y2 As Object
                                ' x starts at 10 here, not 30, while y keeps the same values as in
                                ' the other identify screens.
                                x2 = calc_posx(10, 350, 2, 2)
                                y2 = calc_posy(380, 170, 2, 2)
                                Dim size1() As Double = {0.5}
                                p_im3_6(x2, y2, {12, 13, 14, 15}, size1, {0}, {True})
                                att_risposte_im({1, 2, 3, 4}, {2}, True, True)
                        End Select
                    Case Is > 1
                        att_risposte_im(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Fills in the seven-cell diagram drawn by p_diagr2 for 25x13 and 840-325.
    ''' </summary>
    Private Sub esercizio09()
        Select Case ActivityStep
            Case 1 'completa
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim testo, note As String
                                testo = "Completa ora il diagramma che hai scelto inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                note = spieg_scrivi_tab_t_3
                                p_cons8(testo, 100, 14, 12, 9, True, note, 1) 'console
                                p_rtb(120, 560, 0, 100, Color.Yellow, "probl_82", "f.i.n.e.82") 'problema
                                ApplyDefaultLabelLayout({32}, {560}, {0}, {220}, {"25 x 13 = 325           840 - 325 = 515"}, 14, {Color.LightCyan}) 'etichetta
                                p_im2({100}, {500}, {13}, {1}, {0})
                                Dim trot(6) As String
                                ' Only cell 1 is filled in beforehand, with 25. The learner must
                                ' type 840 into cell 6 after the minus sign.
                                trot = {"25", "", "", "", "", "", ""}
                                p_diagr2(179, 300, 1, Color.Yellow, trot, 12)
                                ' These loops run to 7, one pass per cell of this smaller diagram.
                                ' The bound must match the seven entries of trot.
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).bringtofront()
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).borderstyle = 0
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).textalign = 2
                                Next
                                ' Expected text by cell: 2 x, 3 13, 4 325, 5 -, 6 840, 7 515.
                                att_scrivi_tab_t_3b({"x", "13", "325", "-", "840", "515"}, {2, 3, 4, 5, 6, 7}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Empty. eserc(10) is 0 and ult_eserc stops at 9, so this exercise is not counted in the run.
    ''' </summary>
    Private Sub esercizio10()

    End Sub
    ''' <summary>
    ''' Empty, like esercizio10. eserc(11) is 0.
    ''' </summary>
    Private Sub esercizio11()

    End Sub
    ''' <summary>
    ''' Empty, like esercizio10. eserc(12) is 0.
    ''' </summary>
    Private Sub esercizio12()

    End Sub
    ''' <summary>
    ''' Entry point, chosen by whether BackButton is visible. If it is visible, n_intervento is
    ''' reset, scarica_tutto runs and ritorno redraws the current exercise from esercx and the step
    ''' counters. Otherwise only p_schermo is called.
    ''' </summary>
    Public Sub inizio()
        Select Case MainForm.BackButton.Visible
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
            Case False
                p_schermo()
        End Select
    End Sub
    ''' <summary>
    ''' Sets the module back to exercise 1, step 1, records how many steps each exercise has, then
    ''' calls prep_intervento.
    ''' </summary>
    Public Sub prep_int()
        ' Each value equals the number of ActivityStep branches in the matching esercizioNN: 10 in
        ' esercizio01, 7 in esercizio04, 8 in esercizio07 and 1 in each identify or complete
        ' exercise. Change it whenever a step is added or removed.
        eserc(1) = 10
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 7
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 8
        eserc(8) = 1
        eserc(9) = 1
        ' Exercises 10 to 12 have no steps, which matches their empty bodies.
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc counts nine exercises, even though ritorno can dispatch up to 12.
        ult_eserc = 9 'numero esercizi totali
        esercx = 1 'numero es.
        ' These counters are reset so that the next dispatch lands on step 1, sub-step 1 of
        ' esercizio01. AttemptCount also starts at zero.
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' Called only after every counter and step count above is set.
        prep_intervento()
    End Sub
    ''' <summary>
    ''' A public wrapper, so code outside the module can redraw the current exercise through the
    ''' private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one. With ult_eserc 9 and esercx 1 it
        ' shows 8, and on esercizio09 it shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Dispatches on esercx. A value outside 1 to 12 matches no case, so nothing is drawn.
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
