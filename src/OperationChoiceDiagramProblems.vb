''' <summary>
''' Runs a set of guided arithmetic word-problem exercises. The first asks the learner to pick the
''' operation that solves each of eight problems. Exercises 2 to 5 each take one two-operation
''' problem through a seven-cell diagram, alternating between steps that fill diagram cells and
''' steps that work an operation on a grid. prep_int sets the step count for each exercise and
''' resets the position, and ritorno dispatches on esercx to the matching esercizioNN. Each
''' esercizioNN selects on the module-level ActivityStep and then sotto_es: at sotto_es 1 it builds
''' the screen when memorizza returns "inizio", and at higher sotto_es it only calls the answer
''' routine again with placeholder arguments. The steps share Table7Cells, op_t, StripLines and the
''' loop variable SharedIndex as global state.
''' </summary>
Module OperationChoiceDiagramProblems
    ''' <summary>
    ''' Handles the operation-choice exercise. One layout serves ActivityStep 1 to 8, and only the
    ''' problem text and the expected answer code picked by Choose change between steps. prep_int
    ''' sets eserc(1) to 8, the same as the number of steps handled here.
    ''' </summary>
    Private Sub esercizio01()
        ' The Case lists eight separate values, so an ActivityStep outside 1 to 8 matches nothing
        ' and the call does nothing.
        Select Case ActivityStep
            Case Is = 1, 2, 3, 4, 5, 6, 7, 8
                ' sotto_es 1 is the first pass at a step and the only one that builds the screen.
                ' Any larger sotto_es goes straight to att_risposta_c.
                Select Case sotto_es
                    Case Is = 1
                        ' The setup below runs only when memorizza returns "inizio"; any other
                        ' return value leaves this pass with nothing done. Every argument is
                        ' Nothing except the twelfth, True, and this same call opens every step in
                        ' the module.
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                ' Only this exercise calls scarica_es before building its screen;
                                ' exercises 2 to 5 go straight to their layout.
                                Call scarica_es()
                                Dim testo As Object
                                ' Both assignments are guarded, and the Case above limits
                                ' ActivityStep to 1 to 8, so testo always gets one of the two
                                ' texts. Step 1 gets the full instruction (say which operation
                                ' each of the 10 problems needs, answering with a click), and
                                ' later steps get the short prompt.
                                If ActivityStep = 1 Then testo = "Indica quale operazione è necessaria per risolvere ognuno di questi 10 problemi. Scegliere con un clic la giusta risposta."
                                If ActivityStep > 1 Then testo = "Indica l'operazione."
                                Call p_cons8(testo, 110, 18, 12, 9, True, "", 3)
                                ' Choose is 1-based on ActivityStep: step 1 picks "probl_21" and
                                ' step 8 picks "probl_28". The next Choose pairs each name with
                                ' its "f.i.n.e.NN" marker, so the two lists must keep the same
                                ' order and length.
                                Dim item As Object = Choose(ActivityStep, "probl_21", "probl_22", "probl_23", "probl_24", "probl_25", "probl_26", "probl_27", "probl_28")
                                Dim testo1 As Object = Choose(ActivityStep, "f.i.n.e.21", "f.i.n.e.22", "f.i.n.e.23", "f.i.n.e.24", "f.i.n.e.25", "f.i.n.e.26", "f.i.n.e.27", "f.i.n.e.28")
                                Call p_rtb(120, 560, 0, 100, Color.Yellow, item, testo1)
                                Dim tipo_caratt(0) As Font
                                ' The font size scales with HeightScale; for example, a
                                ' HeightScale of 1.5 gives 14 × 1.5 = 21 points of bold Arial.
                                tipo_caratt(0) = New Font("arial", 14 * HeightScale, Drawing.FontStyle.Bold)
                                ' The five operation names are listed in a fixed order. The
                                ' expected answer codes below all fall between 1 and 5, one value
                                ' for each name.
                                Call p_c({40}, {250}, {"Addizione", "Sottrazione", "Moltiplicazione", "Divisione", "Equivalenza"}, _
                                         calc_posx(150, 70, 5, 1), calc_posy(300, 40, 5, 1), {Color.DarkGray}, tipo_caratt)
                                ' Expected code per step: 1→4, 2→5, 3→1, 4→3, 5→2, 6→1, 7→4, 8→4.
                                ' The same list is repeated in the sotto_es > 1 branch, so an edit
                                ' to one list must be copied to the other, or later passes would
                                ' send a different code from the first.
                                Dim item7 As Object = Choose(ActivityStep, 4, 5, 1, 3, 2, 1, 4, 4)
                                Call att_risposta_c(item7, True)
                        End Select
                    ' Later passes at the same step skip all layout and send the answer code
                    ' again, with True as on the first pass.
                    Case Is > 1
                        Dim item3 As Object = Choose(ActivityStep, 4, 5, 1, 3, 2, 1, 4, 4)
                        Call att_risposta_c(item3, True)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Takes one word problem through six steps, with 400 as the given start value. Step 1: enter
    ''' "x" and 6. Step 2: work 400 × 6 = 2400 on the grid. Step 3: write 2400, "-" and 1280 into
    ''' the diagram. Step 4: work 2400 − 1280 = 1120. Step 5: enter 1120 as the result. Step 6:
    ''' report the end.
    ''' </summary>
    Private Sub esercizio02()
        ' item carries the instruction for the current step. item1 carries the second text for
        ' p_cons8 or p_cons3: spieg_scrivi_tab_t_3 on diagram steps and spieg_operaz on grid
        ' steps.
        Dim item As Object
        Dim item1 As Object
        ' Steps 1, 3 and 5 fill diagram cells through att_scrivi_tab_t_3b, steps 2 and 4 work an
        ' operation through p_operaz and att_operaz_2, and step 6 closes the problem. esercizio03
        ' to esercizio05 follow the same pattern.
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                ' The instruction reads roughly: solve this problem with a
                                ' diagram, completing it with data and results, and press Enter
                                ' after each entry to move to the next card.
                                item = "Risolvi questo problema con un diagramma: completalo, inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons8(item, 100, 14, 12, 9, True, item1, 1)
                                Call p_rtb(120, 560, 0, 100, Color.Yellow, "probl_29", "f.i.n.e.29")
                                ' Each name is a one-element Integer array; only index 0 is set,
                                ' and num(0) keeps its default of 0.
                                Dim pos_y(0), pic_y(0), posiz_x(0), pic_x(0), num(0) As Integer
                                pic_x(0) = 70
                                posiz_x(0) = 450
                                pic_y(0) = 1
                                pos_y(0) = 12
                                Call p_im2(pic_x, posiz_x, pos_y, pic_y, num)
                                ' Seven strings, one for each of Table7Cells 1 to 7 used below.
                                ' Only the first holds the given 400; the rest start empty and are
                                ' filled across steps 1, 3 and 5 (cells 2–3, then 4–6, then 7).
                                Dim testo(6) As String
                                testo(0) = "400" : testo(1) = "" : testo(2) = "" : testo(3) = ""
                                testo(4) = "" : testo(5) = "" : testo(6) = ""
                                Call p_diagr1(73, 252, 1, Color.Yellow, testo, 16)
                                ' SharedIndex is module-level, not local, so each of these loops
                                ' overwrites it and leaves it at 8. Raising the cells in z-order
                                ' happens after p_diagr1 so that it applies to the finished
                                ' layout.
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BringToFront()
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BorderStyle = BorderStyle.None
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).TextAlign = HorizontalAlignment.Center
                                Next
                                ' The answer list and the cell list pair by position: "x" is
                                ' expected in Table7Cells(2) and "6" in Table7Cells(3).
                                Call att_scrivi_tab_t_3b({"x", "6"}, {2, 3}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        ' Later passes send only zeros, so the expected answers and target cells
                        ' come solely from the sotto_es = 1 call.
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                ' The instruction asks the learner to work the operation on the
                                ' squared grid and read the explanations beside it.
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                ' risp, riga and calc_col are parallel arrays: entry k places the
                                ' text risp(k) at riga(k) and calc_col(k). Only risp is String.
                                ' Every other name here, including the scalar virgola, is Integer
                                ' because the trailing As Integer applies to each name without its
                                ' own As clause.
                                Dim risp(5) As String, riga(5), calc_col(5), mult(0), mult_y(0), mult_x(0), virgola As Integer
                                ' The table lays out 400 × 6. calc_col 2 holds 4, 0 and 0 at riga
                                ' 3, 4 and 5, with "x" at riga 6. calc_col 3 holds 6 at riga 5 and
                                ' "=" at riga 6, so units digits share riga 5.
                                risp(0) = "4" : riga(0) = 3 : calc_col(0) = 2
                                risp(1) = "0" : riga(1) = 4 : calc_col(1) = 2
                                risp(2) = "0" : riga(2) = 5 : calc_col(2) = 2
                                risp(3) = "x" : riga(3) = 6 : calc_col(3) = 2
                                risp(4) = "6" : riga(4) = 5 : calc_col(4) = 3
                                risp(5) = "=" : riga(5) = 6 : calc_col(5) = 3
                                mult(0) = 2
                                mult_y(0) = 4
                                mult_x(0) = 5
                                virgola = 1
                                ' imp_barra is 18 in every operation in this module.
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 7
                                Dim pic_x As Integer = 5
                                ' p_operaz receives the operand and operator table built above.
                                ' The answer table for att_operaz_2 is then built in the same
                                ' variables.
                                Call p_operaz(380, 400, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ' ReDim without Preserve gives risp, riga and calc_col new, empty
                                ' four-element arrays. The arrays already passed to p_operaz are
                                ' separate objects and keep their contents.
                                ReDim risp(3), riga(3), calc_col(3)
                                ' The expected product 2400 goes in calc_col 4, listed from the
                                ' units upward: "0" at riga 5, "0" at riga 4, "4" at riga 3 and
                                ' "2" at riga 2. Read from riga 2 down to riga 5, the digits give
                                ' 2, 4, 0, 0.
                                risp(0) = "0" : riga(0) = 5 : calc_col(0) = 4
                                risp(1) = "0" : riga(1) = 4 : calc_col(1) = 4
                                risp(2) = "4" : riga(2) = 3 : calc_col(2) = 4
                                risp(3) = "2" : riga(3) = 2 : calc_col(3) = 4
                                ' messaggio holds one text asking for a dash. risp_barrate(0) and
                                ' num_secondi(0) stay at their default of 0.
                                messaggio(0) = "Metti un trattino"
                                ' pic_y, pic_x and virgola are passed with the same values given
                                ' to p_operaz above.
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        ' Later passes send zeros for all nine arguments, so the answer table
                        ' comes only from the first pass.
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                ' The prompt asks for the result and for the diagram to be
                                ' continued.
                                item = "Inserisci il risultato e prosegui con il diagramma."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                ' Cells 4, 5 and 6 expect the product 2400 from step 2, the
                                ' operator "-" and the given 1280. Together they set up the
                                ' subtraction worked in step 4.
                                Call att_scrivi_tab_t_3b({"2400", "-", "1280"}, {4, 5, 6}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 4
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                ' Step 2 laid out an operation through the same routines. These
                                ' three statements reset op_t entries 1 to 40, the StripLines tags
                                ' and the cursor before the subtraction is laid out, so op_t must
                                ' hold at least 40 entries.
                                For SharedIndex = 1 To 40 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Tag = "" : Next                  '426. si ripulisce da tutte le possibili risposte date in precedenza.
                                MainForm.curs.Visible = False
                                ' 2400 − 1280 is laid out with both numbers four digits wide. The
                                ' digits 2, 4, 0, 0 sit at riga 2–5 in calc_col 2, and 1, 2, 8, 0
                                ' sit at riga 2–5 in calc_col 3. "-" and "=" are at riga 6.
                                Dim risp(9) As String, riga(9), calc_col(9), mult(0), mult_y(0), mult_x(0), virgola As Integer
                                risp(0) = "2" : riga(0) = 2 : calc_col(0) = 2
                                risp(1) = "4" : riga(1) = 3 : calc_col(1) = 2
                                risp(2) = "0" : riga(2) = 4 : calc_col(2) = 2
                                risp(3) = "0" : riga(3) = 5 : calc_col(3) = 2
                                risp(4) = "-" : riga(4) = 6 : calc_col(4) = 2
                                risp(5) = "1" : riga(5) = 2 : calc_col(5) = 3
                                risp(6) = "2" : riga(6) = 3 : calc_col(6) = 3
                                risp(7) = "8" : riga(7) = 4 : calc_col(7) = 3
                                risp(8) = "0" : riga(8) = 5 : calc_col(8) = 3
                                risp(9) = "=" : riga(9) = 6 : calc_col(9) = 3
                                mult(0) = 2
                                mult_y(0) = 4
                                mult_x(0) = 5
                                virgola = 1
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 7
                                Dim pic_x As Integer = 5
                                Call p_operaz(380, 400, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ReDim risp(3), riga(3), calc_col(3)
                                ' The expected answer 1120 is listed units first: "0" at riga 5,
                                ' "2" at 4, "1" at 3 and "1" at 2. Check: 2400 − 1280 = 1120.
                                risp(0) = "0" : riga(0) = 5 : calc_col(0) = 4
                                risp(1) = "2" : riga(1) = 4 : calc_col(1) = 4
                                risp(2) = "1" : riga(2) = 3 : calc_col(2) = 4
                                risp(3) = "1" : riga(3) = 2 : calc_col(3) = 4
                                messaggio(0) = "Metti un trattino"
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 5
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                ' The prompt asks for the result followed by the Enter key.
                                item = "Inserisci il risultato e schiaccia 'Invio'."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                ' The final result 1120 goes in cell 7, the last diagram cell
                                ' still empty.
                                Call att_scrivi_tab_t_3b({"1120"}, {7}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 6
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                ' The message says the problem is finished and the learner may go
                                ' on; the text contains a double space.
                                Dim testo As Object = "Il problema  è finito, puoi procedere."
                                Call p_cons1(testo)
                                ' This step hides StripLines 1 to 10 rather than only clearing
                                ' their tags as step 4 does. att_niente takes no arguments and is
                                ' called on every pass of this step.
                                For SharedIndex = 1 To 40 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Visible = False : Next
                                MainForm.curs.Visible = False
                                Call att_niente()
                        End Select
                    Case Is > 1
                        Call att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Six steps in the same pattern as esercizio02, with 54 as the start value. Enter "+" and 24,
    ''' work 54 + 24 = 78, write 78, ":" and 2 into the diagram, work 78 : 2 = 39 as a long
    ''' division, and enter 39.
    ''' </summary>
    Private Sub esercizio03()
        Dim item As Object
        Dim item1 As Object
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Risolvi questo problema con un diagramma: completalo, inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons8(item, 100, 14, 12, 9, True, item1, 1)
                                ' Apart from the "probl_30"/"f.i.n.e.30" pair and the start value
                                ' "54", the step 1 layout numbers are the same as in esercizio02.
                                Call p_rtb(120, 560, 0, 100, Color.Yellow, "probl_30", "f.i.n.e.30")
                                Dim pos_y(0), pic_y(0), posiz_x(0), pic_x(0), num(0) As Integer
                                pic_x(0) = 70
                                posiz_x(0) = 450
                                pic_y(0) = 1
                                pos_y(0) = 12
                                Call p_im2(pic_x, posiz_x, pos_y, pic_y, num)
                                Dim testo(6) As String
                                testo(0) = "54" : testo(1) = "" : testo(2) = "" : testo(3) = ""
                                testo(4) = "" : testo(5) = "" : testo(6) = ""
                                Call p_diagr1(73, 252, 1, Color.Yellow, testo, 16)
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BringToFront()
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BorderStyle = BorderStyle.None
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).TextAlign = HorizontalAlignment.Center
                                Next
                                Call att_scrivi_tab_t_3b({"+", "24"}, {2, 3}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                ' 54 + 24 is laid out in two-digit columns. Tens 5 and 2 are at
                                ' riga 2, units 4 and 4 at riga 3, and "+" and "=" at riga 4.
                                Dim risp(5) As String, riga(5), calc_col(5), mult(0), mult_y(0), mult_x(0), virgola As Integer
                                risp(0) = "5" : riga(0) = 2 : calc_col(0) = 2
                                risp(1) = "4" : riga(1) = 3 : calc_col(1) = 2
                                risp(2) = "+" : riga(2) = 4 : calc_col(2) = 2
                                risp(3) = "2" : riga(3) = 2 : calc_col(3) = 3
                                risp(4) = "4" : riga(4) = 3 : calc_col(4) = 3
                                risp(5) = "=" : riga(5) = 4 : calc_col(5) = 3
                                mult(0) = 2
                                mult_y(0) = 4
                                ' mult_x(0) is 3 and pic_y is 5 here, against 5 and 7 in the
                                ' four-digit multiplication; the highest riga used is 4 instead of
                                ' 6.
                                mult_x(0) = 3
                                virgola = 1
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 5
                                Dim pic_x As Integer = 5
                                Call p_operaz(380, 400, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ReDim risp(1), riga(1), calc_col(1)
                                ' The expected answer 78 is listed units first: "8" at riga 3,
                                ' then "7" at riga 2.
                                risp(0) = "8" : riga(0) = 3 : calc_col(0) = 4
                                risp(1) = "7" : riga(1) = 2 : calc_col(1) = 4
                                messaggio(0) = "Metti un trattino"
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Inserisci il risultato e prosegui con il diagramma."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                ' Cells 4, 5 and 6 expect the sum 78, the division sign ":" and
                                ' the divisor 2.
                                Call att_scrivi_tab_t_3b({"78", ":", "2"}, {4, 5, 6}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 4
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                ' These statements reset op_t 1 to 40, the StripLines tags and the
                                ' cursor left over from step 2's grid before the division is laid
                                ' out.
                                For SharedIndex = 1 To 40 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Tag = "" : Next                  '426. si ripulisce da tutte le possibili risposte date in precedenza.
                                MainForm.curs.Visible = False
                                ' In the division layout the dividend 7 and 8, the ":" sign, the
                                ' divisor 2 and "=" all go in calc_col 2 at riga 2 to 6. In the
                                ' other operations the second number has its own calc_col.
                                Dim risp(4) As String, riga(4), calc_col(4), mult(0), mult_y(0), mult_x(0), virgola As Integer
                                risp(0) = "7" : riga(0) = 2 : calc_col(0) = 2
                                risp(1) = "8" : riga(1) = 3 : calc_col(1) = 2
                                risp(2) = ":" : riga(2) = 4 : calc_col(2) = 2
                                risp(3) = "2" : riga(3) = 5 : calc_col(3) = 2
                                risp(4) = "=" : riga(4) = 6 : calc_col(4) = 2
                                mult(0) = 2
                                mult_y(0) = 4
                                mult_x(0) = 5
                                ' virgola is 0 only in this division; every other operation in the
                                ' module passes 1.
                                virgola = 0
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 8
                                Dim pic_x As Integer = 4
                                ' The grid is placed at 300, 460 instead of the 380, 400 or 340,
                                ' 400 used elsewhere, with pic_y 8 and pic_x 4.
                                Call p_operaz(300, 460, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ReDim risp(3), riga(3), calc_col(3)
                                ' The answers follow long-division order. First the quotient digit
                                ' 3 (7 : 2 = 3, remainder 1) goes at riga 7 of calc_col 2. Next
                                ' the remainder 1 and the brought-down 8, forming 18, go at riga 2
                                ' and 3 of calc_col 3. Last the quotient digit 9 (18 : 2 = 9) goes
                                ' at riga 8, so 39 reads down riga 7–8.
                                risp(0) = "3" : riga(0) = 7 : calc_col(0) = 2
                                risp(1) = "1" : riga(1) = 2 : calc_col(1) = 3
                                risp(2) = "8" : riga(2) = 3 : calc_col(2) = 3
                                risp(3) = "9" : riga(3) = 8 : calc_col(3) = 2
                                messaggio(0) = "Metti un trattino"
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 5
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Inserisci il risultato e schiaccia 'Invio'."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                ' The quotient 39 from step 4 is the final result for cell 7.
                                Call att_scrivi_tab_t_3b({"39"}, {7}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 6
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                Dim testo As Object = "Il problema  è finito, puoi procedere."
                                Call p_cons1(testo)
                                For SharedIndex = 1 To 40 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Visible = False : Next
                                MainForm.curs.Visible = False
                                Call att_niente()
                        End Select
                    Case Is > 1
                        Call att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Six steps with 38 as the start value, using p_diagr2 at 103, 302 and a picture at 24, 502.
    ''' Enter "+" and 24, work 38 + 24 = 62, write 62, 100 and "-", work 100 − 62 = 38, and enter
    ''' 38.
    ''' </summary>
    Private Sub esercizio04()
        Dim item As Object
        Dim item1 As Object
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Risolvi questo problema con un diagramma."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons8(item, 100, 14, 12, 9, True, item1, 1)
                                Call p_rtb(120, 560, 0, 100, Color.Yellow, "probl_31", "f.i.n.e.31")
                                Dim pos_y(0), pic_y(0), posiz_x(0), pic_x(0), num(0) As Integer
                                pic_x(0) = 24
                                posiz_x(0) = 502
                                pic_y(0) = 1
                                pos_y(0) = 13
                                Call p_im2(pic_x, posiz_x, pos_y, pic_y, num)
                                Dim testo(6) As String
                                testo(0) = "38" : testo(1) = "" : testo(2) = "" : testo(3) = ""
                                testo(4) = "" : testo(5) = "" : testo(6) = ""
                                Call p_diagr2(103, 302, 1, Color.Yellow, testo, 16)
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BringToFront()
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BorderStyle = BorderStyle.None
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).TextAlign = HorizontalAlignment.Center
                                Next
                                ' As in esercizio03, step 1 expects "+" in cell 2 and "24" in cell
                                ' 3.
                                Call att_scrivi_tab_t_3b({"+", "24"}, {2, 3}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                Dim risp(5) As String, riga(5), calc_col(5), mult(0), mult_y(0), mult_x(0), virgola As Integer
                                ' 38 + 24 has tens 3 and 2 at riga 2 and units 8 and 4 at riga 3.
                                ' The answers below give "2" and then "6", that is 62.
                                risp(0) = "3" : riga(0) = 2 : calc_col(0) = 2
                                risp(1) = "8" : riga(1) = 3 : calc_col(1) = 2
                                risp(2) = "+" : riga(2) = 4 : calc_col(2) = 2
                                risp(3) = "2" : riga(3) = 2 : calc_col(3) = 3
                                risp(4) = "4" : riga(4) = 3 : calc_col(4) = 3
                                risp(5) = "=" : riga(5) = 4 : calc_col(5) = 3
                                mult(0) = 2
                                mult_y(0) = 4
                                mult_x(0) = 3
                                virgola = 1
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 5
                                Dim pic_x As Integer = 5
                                Call p_operaz(380, 400, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ReDim risp(1), riga(1), calc_col(1)
                                risp(0) = "2" : riga(0) = 3 : calc_col(0) = 4
                                risp(1) = "6" : riga(1) = 2 : calc_col(1) = 4
                                messaggio(0) = "Metti un trattino"
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Inserisci il risultato e prosegui con il diagramma."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                ' Answers pair with cells by index, not by cell order: "62" goes
                                ' to cell 4, "100" to cell 6 and "-" to cell 5. Reordering one
                                ' list without the other would expect the wrong text in a cell.
                                Call att_scrivi_tab_t_3b({"62", "100", "-"}, {4, 6, 5}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 4
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                ' These statements reset op_t 1 to 40, the StripLines tags and the
                                ' cursor before the subtraction is laid out.
                                For SharedIndex = 1 To 40 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Tag = "" : Next                  '426. si ripulisce da tutte le possibili risposte date in precedenza.
                                MainForm.curs.Visible = False
                                ' In 100 − 62, the three-digit 100 takes riga 2–4 of calc_col 2.
                                ' The 62 starts one riga lower, at riga 3–4 of calc_col 3, keeping
                                ' all units at riga 4. "-" and "=" are at riga 5.
                                Dim risp(6) As String, riga(6), calc_col(6), mult(0), mult_y(0), mult_x(0), virgola As Integer
                                risp(0) = "1" : riga(0) = 2 : calc_col(0) = 2
                                risp(1) = "0" : riga(1) = 3 : calc_col(1) = 2
                                risp(2) = "0" : riga(2) = 4 : calc_col(2) = 2
                                risp(3) = "-" : riga(3) = 5 : calc_col(3) = 2
                                risp(4) = "6" : riga(4) = 3 : calc_col(4) = 3
                                risp(5) = "2" : riga(5) = 4 : calc_col(5) = 3
                                risp(6) = "=" : riga(6) = 5 : calc_col(6) = 3
                                mult(0) = 2
                                mult_y(0) = 4
                                mult_x(0) = 4
                                virgola = 1
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 6
                                Dim pic_x As Integer = 5
                                ' The grid is placed at 340, 400 with pic_y 6, one less than the 7
                                ' used for the four-digit subtraction in esercizio02.
                                Call p_operaz(340, 400, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ReDim risp(1), riga(1), calc_col(1)
                                ' The expected 38 is listed units first: "8" at riga 4, then "3"
                                ' at riga 3. Since 100 − 62 = 38 matches the start value, step 5
                                ' expects "38" again.
                                risp(0) = "8" : riga(0) = 4 : calc_col(0) = 4
                                risp(1) = "3" : riga(1) = 3 : calc_col(1) = 4
                                messaggio(0) = "Metti un trattino"
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 5
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Inserisci il risultato e schiaccia 'Invio'."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                Call att_scrivi_tab_t_3b({"38"}, {7}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 6
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                Dim testo As Object = "Il problema  è finito, puoi procedere."
                                Call p_cons1(testo)
                                For SharedIndex = 1 To 40 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Visible = False : Next
                                MainForm.curs.Visible = False
                                Call att_niente()
                        End Select
                    Case Is > 1
                        Call att_niente()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Six steps with 12 as the start value. Enter "x" and 12, work 12 × 12 = 144 with two partial
    ''' products, write 144, 300 and "-", work 300 − 144 = 156, and enter 156.
    ''' </summary>
    Private Sub esercizio05()
        Dim item As Object
        Dim item1 As Object
        Select Case ActivityStep
            Case Is = 1
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Risolvi questo problema con un diagramma."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons8(item, 100, 14, 12, 9, True, item1, 1)
                                Call p_rtb(120, 560, 0, 100, Color.Yellow, "probl_32", "f.i.n.e.32")
                                Dim pos_y(0), pic_y(0), posiz_x(0), pic_x(0), num(0) As Integer
                                pic_x(0) = 24
                                posiz_x(0) = 502
                                pic_y(0) = 1
                                pos_y(0) = 13
                                Call p_im2(pic_x, posiz_x, pos_y, pic_y, num)
                                Dim testo(6) As String
                                testo(0) = "12" : testo(1) = "" : testo(2) = "" : testo(3) = ""
                                testo(4) = "" : testo(5) = "" : testo(6) = ""
                                Call p_diagr2(103, 302, 1, Color.Yellow, testo, 16)
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BringToFront()
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).BorderStyle = BorderStyle.None
                                Next
                                For SharedIndex = 1 To 7
                                    Table7Cells(SharedIndex).TextAlign = HorizontalAlignment.Center
                                Next
                                Call att_scrivi_tab_t_3b({"x", "12"}, {2, 3}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 2
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                ' mult, mult_y and mult_x have two entries here, (3, 4, 3) and (2,
                                ' 6, 3), where every other operation in the module has one.
                                Dim risp(5) As String, riga(5), calc_col(5), mult(1), mult_y(1), mult_x(1), virgola As Integer
                                ' 12 × 12 is laid out with units at riga 4. The first 12 sits at
                                ' riga 3–4 of calc_col 2 and the second at riga 3–4 of calc_col 3.
                                ' "x" and "=" are at riga 5.
                                risp(0) = "1" : riga(0) = 3 : calc_col(0) = 2
                                risp(1) = "2" : riga(1) = 4 : calc_col(1) = 2
                                risp(2) = "x" : riga(2) = 5 : calc_col(2) = 2
                                risp(3) = "1" : riga(3) = 3 : calc_col(3) = 3
                                risp(4) = "2" : riga(4) = 4 : calc_col(4) = 3
                                risp(5) = "=" : riga(5) = 5 : calc_col(5) = 3
                                mult(0) = 3
                                mult_y(0) = 4
                                mult_x(0) = 3
                                mult(1) = 2
                                mult_y(1) = 6
                                mult_x(1) = 3
                                virgola = 1
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 6
                                Dim pic_x As Integer = 7
                                Call p_operaz(380, 400, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ReDim risp(7), riga(7), calc_col(7)
                                ' The expected answers fill three lines, each listed units first.
                                ' calc_col 4 gets 24 (12 × 2). calc_col 5 gets "-" in the units
                                ' place, then 2 and 1, which is 12 × 1 shifted one place. calc_col
                                ' 6 gets the sum 144 (24 + 120) as 4, 4, 1.
                                risp(0) = "4" : riga(0) = 4 : calc_col(0) = 4
                                risp(1) = "2" : riga(1) = 3 : calc_col(1) = 4
                                risp(2) = "-" : riga(2) = 4 : calc_col(2) = 5
                                risp(3) = "2" : riga(3) = 3 : calc_col(3) = 5
                                risp(4) = "1" : riga(4) = 2 : calc_col(4) = 5
                                risp(5) = "4" : riga(5) = 4 : calc_col(5) = 6
                                risp(6) = "4" : riga(6) = 3 : calc_col(6) = 6
                                risp(7) = "1" : riga(7) = 2 : calc_col(7) = 6
                                ' risp_barrate(0) is set, to 5, only in this exercise's steps 2
                                ' and 4; everywhere else it stays 0.
                                risp_barrate(0) = 5
                                messaggio(0) = "Metti un trattino"
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 3
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Inserisci il risultato e prosegui con il diagramma."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                ' As in esercizio04, entries pair by index: "144" to cell 4, "300"
                                ' to cell 6 and "-" to cell 5.
                                Call att_scrivi_tab_t_3b({"144", "300", "-"}, {4, 6, 5}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 4
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                                item1 = spieg_operaz
                                Call p_cons3(item, item1, 1)
                                ' This reset hides op_t up to 42, two entries more than any other
                                ' reset in the module, so op_t must hold at least 42 entries here.
                                For SharedIndex = 1 To 42 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Tag = "" : Next                  '426. si ripulisce da tutte le possibili risposte date in precedenza.
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Visible = False : Next          '436. spegne le parentesi
                                MainForm.curs.Visible = False
                                Dim risp(7) As String, riga(7), calc_col(7), mult(0), mult_y(0), mult_x(0), virgola As Integer
                                ' In 300 − 144, both numbers are three digits wide at riga 2–4, in
                                ' calc_col 2 and 3. "-" and "=" are at riga 5.
                                risp(0) = "3" : riga(0) = 2 : calc_col(0) = 2
                                risp(1) = "0" : riga(1) = 3 : calc_col(1) = 2
                                risp(2) = "0" : riga(2) = 4 : calc_col(2) = 2
                                risp(3) = "-" : riga(3) = 5 : calc_col(3) = 2
                                risp(4) = "1" : riga(4) = 2 : calc_col(4) = 3
                                risp(5) = "4" : riga(5) = 3 : calc_col(5) = 3
                                risp(6) = "4" : riga(6) = 4 : calc_col(6) = 3
                                risp(7) = "=" : riga(7) = 5 : calc_col(7) = 3
                                mult(0) = 2
                                mult_y(0) = 4
                                mult_x(0) = 4
                                virgola = 1
                                Dim imp_barra As Integer = 18
                                Dim pic_y As Integer = 6
                                Dim pic_x As Integer = 5
                                Call p_operaz(340, 400, 30, 30, pic_y, pic_x, risp, riga, calc_col, mult, mult_y, mult_x, imp_barra, virgola)
                                Dim risp_barrate(0) As Integer
                                Dim messaggio(0) As Object
                                Dim num_secondi(0) As Integer
                                ReDim risp(2), riga(2), calc_col(2)
                                ' The expected 156 is listed units first: "6" at riga 4, "5" at 3
                                ' and "1" at 2. Check: 300 − 144 = 156.
                                risp(0) = "6" : riga(0) = 4 : calc_col(0) = 4
                                risp(1) = "5" : riga(1) = 3 : calc_col(1) = 4
                                risp(2) = "1" : riga(2) = 2 : calc_col(2) = 4
                                risp_barrate(0) = 5
                                messaggio(0) = "Metti un trattino"
                                Call att_operaz_2(risp, riga, calc_col, risp_barrate, messaggio, num_secondi, pic_y, pic_x, virgola)
                        End Select
                    Case Is > 1
                        Call att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
                End Select
            Case Is = 5
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                item = "Inserisci il risultato e schiaccia 'Invio'."
                                item1 = spieg_scrivi_tab_t_3
                                Call p_cons3(item, item1, 1)
                                ' 156 completes the diagram in cell 7.
                                Call att_scrivi_tab_t_3b({"156"}, {7}, Table7Cells, True)
                        End Select
                    Case Is > 1
                        Call att_scrivi_tab_t_3b(0, 0, 0, 0)
                End Select
            Case Is = 6
                Select Case sotto_es
                    Case Is = 1
                        Select Case memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                            Case Is = "inizio"
                                Dim testo As Object = "Il problema  è finito, puoi procedere."
                                Call p_cons1(testo)
                                For SharedIndex = 1 To 40 : op_t(SharedIndex).Visible = False : Next
                                For SharedIndex = 1 To 10 : StripLines(SharedIndex).Visible = False : Next
                                MainForm.curs.Visible = False
                                Call att_niente()
                        End Select
                    Case Is > 1
                        Call att_niente()
                End Select
        End Select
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
    ''' When the back button is hidden, only p_schermo is called. When it is visible, n_intervento
    ''' is cleared and scarica_tutto runs before ritorno dispatches to the exercise chosen by
    ''' esercx, which picks up at the current ActivityStep and sotto_es.
    ''' </summary>
    Public Sub inizio()
        Select Case MainForm.BackButton.Visible
            Case Is = False
                Call p_schermo()
            Case Is = True
                n_intervento = False
                Call scarica_tutto()
                Call ritorno()
        End Select
    End Sub
    ''' <summary>
    ''' Sets each exercise's step count: 8 for exercise 1, 6 for exercises 2 to 5 and 0 for 6 to 12.
    ''' These equal the highest ActivityStep that each esercizioNN handles. It then makes 5 the last
    ''' exercise and resets the position to exercise 1, step 1, first sub-step and no attempts
    ''' before calling prep_intervento.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 8
        eserc(2) = 6
        eserc(3) = 6
        eserc(4) = 6
        eserc(5) = 6
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc is also the base of the count that ritorno shows: ult_eserc − esercx.
        ult_eserc = 5
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        Call prep_intervento()
    End Sub
    ''' <summary>
    ''' This public entry lets outside code reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        Call ritorno()
    End Sub
    ''' <summary>
    ''' Puts ult_eserc − esercx into conta_es, for example 4 on exercise 1 and 0 on exercise 5, and
    ''' then calls the exercise matching esercx. A value outside 1 to 12 calls nothing. The Integer
    ''' result reaches the Text property through Visual Basic's implicit conversion.
    ''' </summary>
    Private Sub ritorno()
        MainForm.conta_es.Text = ult_eserc - esercx
        Select Case esercx
            Case Is = 1 : Call esercizio01()
            Case Is = 2 : Call esercizio02()
            Case Is = 3 : Call esercizio03()
            Case Is = 4 : Call esercizio04()
            Case Is = 5 : Call esercizio05()
            Case Is = 6 : Call esercizio06()
            Case Is = 7 : Call esercizio07()
            Case Is = 8 : Call esercizio08()
            Case Is = 9 : Call esercizio09()
            Case Is = 10 : Call esercizio10()
            Case Is = 11 : Call esercizio11()
            Case Is = 12 : Call esercizio12()
        End Select
    End Sub
End Module
