''' <summary>
''' Twelve perimeter exercises, driven by shared globals: esercx picks the exercise, ActivityStep
''' picks the stage within it and sotto_es picks the sub-pass. prep_int resets these counters,
''' stores in eserc how many stages each exercise has, and sets ult_eserc to 12. inizio either calls
''' p_schermo or, when the back button is visible, unloads everything and calls ritorno. ritorno
''' updates the remaining-count label and dispatches to the matching esercizioNN. Each exercise
''' draws its figure and prompt only on the first sub-pass, when memorizza returns "inizio", then
''' arms an answer check with the expected value; later sub-passes repeat the check call with zeros.
''' Exercises 1 to 7 ask for one number; exercises 8 to 12 first ask for the written operation, then
''' the column calculation on a grid, and finally hide the grid and write the finished operation
''' into the label.
''' </summary>
Module PerimeterExercises
    ''' <summary>
    ''' Single-stage exercise on a 10 cm by 8 cm rectangle. The expected answer armed at the end is
    ''' 36, because 2 × (10 + 8) = 36. Only ActivityStep 1 is handled, which matches eserc(1) = 1 in
    ''' prep_int.
    ''' </summary>
    Private Sub esercizio01()
        '-------------------------------------------------------------------------------------------------
        '*** CALCOLARE IL PERIMETRO DI UN RETTANGOLO (2) ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            ' The full setup runs only on the first sub-pass. Any later sotto_es skips all drawing
            ' and goes to the reduced activation call at the bottom.
            If sotto_es = 1 Then
                ' memorizza is called with only its twelfth argument set, to True. Setup continues
                ' only when the result is the string "inizio". Any other result leaves the screen
                ' untouched on this pass, and no answer is armed.
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Unloads what the previous exercise left before anything new is drawn. Every
                    ' exercise calls it as the first step of its first stage. Stages 2 and 3 of
                    ' exercises 8 to 12 never call it, so nothing in this module clears the stage
                    ' 1 sheet before they add to it.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Quanto misura il perimetro di questo rettangolo? " +
                            "Osserva la lunghezza dei lati e dopo aver calcolato il perimetro scrivilo nel cartellino giallo.", 90, 14, 10, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    ' Exercises 1 to 7 all prepare the sheet with these 380, 540, 10, 110 values.
                    ' Exercises 8 to 12 switch to a 340 by 290 sheet.
                    p_foglio_dis_6(380, 540, 10, 110, Color.Transparent, False)
                    ' Refresh forces an immediate repaint of p. This way the sheet repaint happens
                    ' before the figure and labels are drawn onto it, not after them.
                    MainForm.p.Refresh()

                    '*** preparo i pezzi
                    DrawPolyline({130, 330, 330, 130}, {70 * RPV, 70 * RPV, 230 * RPV, 230 * RPV}, Color.Red, Color.Black, 4)

                    ' Takes exactly the same corner arrays as the DrawPolyline call above:
                    ' (130,70), (330,70), (330,230), (130,230), with every y multiplied by RPV.
                    ' That is a 200 by 160 box, in the 10:8 ratio of the side labels. If the
                    ' figure moves, both calls must be edited together. Only y values and the 160
                    ' radius are scaled (by RPV and rs); x values are used as they are.
                    p_sett_circ_pol({130, 330, 330, 130}, {70 * RPV, 70 * RPV, 230 * RPV, 230 * RPV}, 160 * rs, 1, Color.GreenYellow, -1)


                    '*** preparo il testo
                    p_testo3_8({200, 110}, {70 * RPV, 145 * RPV}, {"10 cm", "8 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})


                    '*** preparo le spiegazioni
                    p_t_7({40}, {150}, {200}, {500}, New String() {"P = .. cm"}, 18, New Color() {Color.Yellow})

                    '*** attiva
                    att_scrivi_tab_mezzo_t_6({"36"}, {1}, ResultTable, {" cm"}, {2}, True)

                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-passes call the same activation routine with six zeros. The expected
                ' "36", the " cm" suffix and the ResultTable reference are passed only on the
                ' first pass.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Square with a 9 cm side. The expected perimeter is 9 × 4 = 36, the same number as exercise 1
    ''' but with a different figure. There is one stage, as eserc(2) records.
    ''' </summary>
    Private Sub esercizio02()
        '-------------------------------------------------------------------------------------------------
        '*** CALCOLARE IL PERIMETRO DI UN QUADRATO (2) ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            ' Same gate as exercise 1: the setup below runs only when sotto_es is 1 and memorizza
            ' answers "inizio".
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Quanto misura il perimetro di questo quadrato?", 90, 14, 10, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)

                    ' Same sheet and repaint order as exercise 1. After the repaint, p_pol_reg
                    ' draws the figure. Across the module its seventh argument always matches the
                    ' number of sides named in the prompt: 4 here, 3 for triangles, 5 for
                    ' pentagons, 6 for the hexagon.
                    p_foglio_dis_6(380, 540, 10, 110, Color.Transparent, False)
                    MainForm.p.Refresh()

                    '*** preparo i pezzi
                    p_pol_reg(250, 120, Color.Black, Color.Cyan, 3, 150, 4, 0)
                    '*** preparo il testo
                    p_testo3_8({210}, {230 * RPV}, {"9 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})

                    ' Same yellow "P = .. cm" box as exercises 1, 3 and 4, with width 200. The
                    ' side-length exercises 5 to 7 pass 100 in that position instead.
                    p_t_7({40}, {150}, {200}, {500}, New String() {"P = .. cm"}, 18, New Color() {Color.Yellow})

                    '*** attiva
                    att_scrivi_tab_mezzo_t_6({"36"}, {1}, ResultTable, {" cm"}, {2}, True)

                End If
            ElseIf sotto_es > 1 Then
                ' Re-arms with zeros on later sub-passes, without drawing again.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Equilateral triangle with a 7 cm side. Only one side is labelled, and the expected perimeter
    ''' is 7 × 3 = 21.
    ''' </summary>
    Private Sub esercizio03()
        '-------------------------------------------------------------------------------------------------
        '*** CALCOLARE IL PERIMETRO D UN TRIANGOLO ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Clears the previous exercise's pieces before this exercise draws anything.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Quanto misura il perimetro di questo triangolo equilatero?", 90, 14, 10, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    p_foglio_dis_6(380, 540, 10, 110, Color.Transparent, False)
                    ' The triangle is drawn right after this repaint, with 3 as the side count and
                    ' 120 as the size argument.
                    MainForm.p.Refresh()


                    '*** preparo i pezzi
                    p_pol_reg(250, 150, Color.Black, Color.Yellow, 3, 120, 3, 0)

                    '*** preparo il testo
                    p_testo3_8({210}, {210 * RPV}, {"7 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})


                    '*** preparo le spiegazioni
                    p_t_7({40}, {150}, {200}, {500}, New String() {"P = .. cm"}, 18, New Color() {Color.Yellow})


                    '*** attiva
                    att_scrivi_tab_mezzo_t_6({"21"}, {1}, ResultTable, {" cm"}, {2}, True)

                End If
            ElseIf sotto_es > 1 Then
                ' The "21" answer is passed only on the first sub-pass; later passes send zeros.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Regular pentagon with a 5 cm side. The prompt reminds the student that every side is equal,
    ''' which is what makes 5 × 5 = 25 the answer.
    ''' </summary>
    Private Sub esercizio04()
        '-------------------------------------------------------------------------------------------------
        '*** CALCOLARE IL PERIMETRO DI UN PENTAGONO ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Like every first stage, this starts by unloading the previous exercise.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Quanto misura il perimetro di questo pentagono regolare? " +
                            "Ricorda che i poligoni regolari hanno tutti i lati della stessa lunghezza.", 90, 14, 10, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    p_foglio_dis_6(380, 540, 10, 110, Color.Transparent, False)
                    MainForm.p.Refresh()

                    '*** preparo i pezzi
                    p_pol_reg(250, 150, Color.Black, Color.Cyan, 3, 80, 5, 0)

                    '*** preparo il testo
                    p_testo3_8({210}, {210 * RPV}, {"5 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})

                    ' The figure carries only one label, "5 cm". The answer therefore depends on
                    ' the student applying the equal-sides rule stated in the prompt.
                    p_t_7({40}, {150}, {200}, {500}, New String() {"P = .. cm"}, 18, New Color() {Color.Yellow})

                    '*** attiva
                    att_scrivi_tab_mezzo_t_6({"25"}, {1}, ResultTable, {" cm"}, {2}, True)

                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-passes re-arm the checker with zeros and skip the drawing.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The inverse problem: the label gives P = 28 cm for a square, and the side is 28 : 4 = 7.
    ''' That 7 is the expected answer.
    ''' </summary>
    Private Sub esercizio05()
        '-------------------------------------------------------------------------------------------------
        '*** CALCOLARE IL LATO DI UN QUADRATO ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            ' The first sub-pass builds the screen; later ones only re-arm the check.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Calcola la misura del lato di questo quadrato " +
                            "conoscendo il perimetro.", 90, 14, 10, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    ' Uses the same sheet values as the perimeter exercises. The figure below is a
                    ' four-sided p_pol_reg with size 80, and the label holds the perimeter instead
                    ' of a side length.
                    p_foglio_dis_6(380, 540, 10, 110, Color.Transparent, False)
                    MainForm.p.Refresh()

                    '*** preparo i pezzi
                    p_pol_reg(250, 150, Color.Black, Color.Cyan, 3, 80, 4, 0)

                    '*** preparo il testo
                    p_testo3_8({210}, {210 * RPV}, {"P = 28 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})


                    '*** preparo le spiegazioni
                    p_t_7({40}, {150}, {100}, {500}, New String() {"lato = .. cm"}, 18, New Color() {Color.Yellow})

                    '*** attiva
                    att_scrivi_tab_mezzo_t_6({"7"}, {1}, ResultTable, {" cm"}, {2}, True)

                End If
            ElseIf sotto_es > 1 Then
                ' Zero-argument re-arm for sub-passes after the first.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Equilateral triangle with P = 27 cm, so the side is 27 : 3 = 9. This is the expected answer,
    ''' written into the "lato = .. cm" box.
    ''' </summary>
    Private Sub esercizio06()
        '-------------------------------------------------------------------------------------------------
        '*** CALCOLARE IL LATO DI UN TRIANGOLO EQUILATERO ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Unloads the previous exercise before drawing.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Quanto misura il lato di questo triangolo equilatero?", 90, 14, 10, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    p_foglio_dis_6(380, 540, 10, 110, Color.Transparent, False)
                    ' Repaints before the orange triangle (side count 3, size 85) is drawn.
                    MainForm.p.Refresh()

                    '*** preparo i pezzi
                    p_pol_reg(250, 150, Color.Black, Color.Orange, 3, 85, 3, 0)

                    '*** preparo il testo
                    p_testo3_8({210}, {210 * RPV}, {"P = 27 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})


                    '*** preparo le spiegazioni
                    p_t_7({40}, {150}, {100}, {500}, New String() {"lato = .. cm"}, 18, New Color() {Color.Yellow})


                    '*** attiva
                    att_scrivi_tab_mezzo_t_6({"9"}, {1}, ResultTable, {" cm"}, {2}, True)

                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-passes send only zeros to the checker.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Regular pentagon with P = 30 cm, so the side is 30 : 5 = 6. The perimeter label is placed at
    ''' x 180, further left than in the other exercises, to fit the longer text.
    ''' </summary>
    Private Sub esercizio07()
        '-------------------------------------------------------------------------------------------------
        '*** CALCOLARE IL LATO DI UN PENTAGONO ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Clears pieces left by the previous exercise.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Quanto misura il lato di questo pentagono regolare?", 90, 14, 10, 1, True, spieg_scrivi_tab_mezzo_t_6, 3)

                    p_foglio_dis_6(380, 540, 10, 110, Color.Transparent, False)
                    ' The figure drawn after this repaint has 5 sides and size 85.
                    MainForm.p.Refresh()

                    '*** preparo i pezzi
                    p_pol_reg(250, 150, Color.Black, Color.Orange, 3, 85, 5, 0)

                    '*** preparo il testo
                    p_testo3_8({180}, {240 * RPV}, {"P = 30 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})


                    '*** preparo le spiegazioni
                    p_t_7({40}, {150}, {100}, {500}, New String() {"lato = .. cm"}, 18, New Color() {Color.Yellow})

                    '*** attiva
                    att_scrivi_tab_mezzo_t_6({"6"}, {1}, ResultTable, {" cm"}, {2}, True)

                End If
            ElseIf sotto_es > 1 Then
                ' Re-arm with zeros on any sub-pass after the first.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Three-stage exercise on an 85 m by 65 m field. Stage 1 asks for the operation as text, stage
    ''' 2 for the column addition on a grid, and stage 3 hides the grid and shows the completed
    ''' line. The total is 85 + 85 + 65 + 65 = 300. eserc(8) = 3 matches the three ActivityStep
    ''' branches.
    ''' </summary>
    Private Sub esercizio08()
        '-------------------------------------------------------------------------------------------------
        '*** op A+A+B+B ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Only stage 1 unloads the previous exercise; stages 2 and 3 build on this
                    ' screen.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Questo è un campo di forma rettangolare che misura 85 m di lunghezza e 65 m di larghezza." + vbCr + "Quanto " +
                            "misura il perimetro?" + vbCr +
                            "Scrivi l'operazione (in riga) nell'etichetta, senza scrivere il risultato.", 110, 12, 10, 9, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    ' Exercises 8 to 12 all use this 340 by 290 sheet. Only the fourth value
                    ' changes: 110 here, 120 in exercises 9 to 12.
                    p_foglio_dis_6(340, 290, 10, 110, Color.Transparent, False)
                    MainForm.p.Refresh()

                    '*** preparo i pezzi
                    DrawPolyline({30, 230, 230, 30}, {20 * RPV, 20 * RPV, 180 * RPV, 180 * RPV}, Color.Red, Color.Black, 4)

                    ' The same corner arrays as the DrawPolyline just above: (30,20) to (230,180),
                    ' a 200 by 160 box the size of exercise 1's rectangle but placed higher and
                    ' further left. Keep both calls in step.
                    p_sett_circ_pol({30, 230, 230, 30}, {20 * RPV, 20 * RPV, 180 * RPV, 180 * RPV}, 160 * rs, 1, Color.GreenYellow, -1)

                    '*** preparo il testo
                    p_testo3_8({90, 10}, {15 * RPV, 85 * RPV}, {"85 m", "65 m"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})

                    ' Creates one empty white text slot at x 250, where the student types the
                    ' operation. No yellow answer box is used in this stage.
                    p_t2_7({250}, {40}, {60}, {500}, New Color() {Color.White}, New String() {""}, 18)

                    ' Accepts every order of two 85s and two 65s: 4! / (2! × 2!) = 6 strings, each
                    ' ending in "=". A sum typed without the trailing "=", or with spaces, is not
                    ' one of these strings.
                    att_scrivi_etich_mult_t2_2(New String() {"85+85+65+65=", "85+65+85+65=", "85+65+65+85=",
                                                             "65+65+85+85=", "65+85+65+85=", "65+85+85+65="}, 1)


                End If
            ElseIf sotto_es > 1 Then
                ' On later sub-passes the label check is called with two zeros instead of the
                ' answer list.
                att_scrivi_etich_mult_t2_2(0, 0)
            End If

        ElseIf ActivityStep = 2 Then
            ' Stage 2: the column addition. There is no scarica_es call here, so this code does
            ' not remove the rectangle or the typed operation before the grid is added.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*** preparo il testo
                    p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)


                    'op +
                    p_operaz(370, 230, 30, 30, 6, 7,
                             New String() {"8", "5", "+", "8", "5", "+", "6", "5", "+", "6", "5", "="},
                             New Integer() {3, 4, 5, 3, 4, 5, 3, 4, 5, 3, 4, 5},
                             New Integer() {2, 2, 2, 3, 3, 3, 4, 4, 4, 5, 5, 5},
                             {2}, {6}, {4}, 18, 1)


                    ' The grid above is 6 by 7, the same 6, 7 pair passed here. The operands 85,
                    ' 85, 65, 65 fill columns 3–4 of rows 2–5, with "+" or "=" in column 5. The
                    ' expected digits 0, 0, 3 go in columns 4, 3, 2 of row 6 (rightmost first),
                    ' reading 300. The trailing 1 matches p_operaz's last argument. The sixth
                    ' argument is {0}, whereas in exercises 9 to 12 that value equals the comma's
                    ' zero-based position.
                    att_operaz_virgola(New String() {"0", "0", "3"}, New Integer() {4, 3, 2}, New Integer() {6, 6, 6}, {0}, New Object() {"Scrivi il risultato"}, {0}, 6, 7, 1)

                End If

            ElseIf sotto_es > 1 Then
                ' Nine zeros on later sub-passes; the digit list and positions are sent only once.
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If

        ElseIf ActivityStep = 3 Then
            ' Stage 3: hides the calculation grid and writes the finished operation into the text
            ' slot.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*************************************************
                    '*** SCARICO IL RISULTATO  E LO SPOSTO SULLA GUI
                    '*************************************************
                    For SharedIndex = 1 To 42
                        ' SharedIndex is a shared variable, not a local. Cells 1 to 42 are hidden;
                        ' 42 equals the 6 × 7 grid passed to p_operaz in stage 2.
                        op_t(SharedIndex).visible = False
                    Next
                    For SharedIndex = 1 To 10
                        ' Clears the tags of the first ten StripLines before the next loop hides
                        ' them.
                        StripLines(SharedIndex).tag = ""
                    Next
                    For SharedIndex = 1 To 10
                        StripLines(SharedIndex).visible = False
                    Next

                    '*** scarico elementi vari senza tag
                    MainForm.curs.Visible = False

                    ' The slot always ends up showing 85+85+65+65=300, whichever of the six
                    ' accepted orders was typed in stage 1. The 300 matches the digits checked in
                    ' stage 2.
                    TextSlotGroup2(1).Text = "85+85+65+65=" + "300"

                    ' Final message; there is nothing left to answer.
                    p_cons1("L'esecizio è finito, puoi procedere.")


                    ' No expected answer is passed in this stage. att_niente takes no arguments
                    ' and is called on every sub-pass of stage 3 alike.
                    att_niente()

                End If
            ElseIf sotto_es > 1 Then
                ' Same call on later sub-passes, so stage 3 behaves the same however many times it
                ' is re-entered.
                att_niente()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Square field with a 44,5 m side, using a decimal comma throughout. The perimeter is 44,5 × 4
    ''' = 178, asked for as a multiplication in stage 1, worked in columns in stage 2 and shown in
    ''' stage 3.
    ''' </summary>
    Private Sub esercizio09()
        '-------------------------------------------------------------------------------------------------
        '*** op A+A+A+A ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Unloads the previous exercise, so the field drawing starts on a clear sheet.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Questo è un campo di forma quadrata che misura 44,5 m di lato." + vbCr +
                            "Quanto misura il perimetro?" + vbCr +
                            "Scrivi l'operazione in riga nell'etichetta(una moltiplicazione), senza scrivere il risultato.", 110, 12, 10, 9,
                            True, spieg_scrivi_tab_mezzo_t_6, 3)


                    p_foglio_dis_6(340, 290, 10, 120, Color.Transparent, False)
                    MainForm.p.Refresh()

                    ' The square is drawn at x 150 with size 140, leaving x 250 free for the text
                    ' slot created below.
                    p_pol_reg(150, 110, Color.Black, Color.Orange, 3, 140, 4, 0)


                    '*** preparo il testo
                    p_testo3_8({90}, {320 * RPV}, {"44,5 m"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})

                    ' The empty white slot that receives the typed multiplication.
                    p_t2_7({250}, {40}, {60}, {500}, New Color() {Color.White}, New String() {""}, 18)


                    ' Accepts only multiplication forms, in either factor order and with or
                    ' without the trailing "=". The repeated sum 44,5+44,5+44,5+44,5 and any form
                    ' written with a decimal point are not in the list.
                    att_scrivi_etich_mult_t2_2(New String() {"44,5x4", "44,5x4=", "4x44,5", "4x44,5="}, 1)

                End If

            ElseIf sotto_es > 1 Then
                ' Zero arguments on later sub-passes.
                att_scrivi_etich_mult_t2_2(0, 0)
            End If

        ElseIf ActivityStep = 2 Then
            ' Stage 2: column multiplication on the grid, with the stage 1 screen still in place.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*** preparo il testo
                    p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)


                    'op *
                    p_operaz(370, 230, 30, 30, 7, 5,
                             New String() {"4", "4,", "5", "x", "4", "="},
                             New Integer() {3, 4, 5, 6, 5, 6},
                             New Integer() {2, 2, 2, 2, 3, 3},
                             {2}, {4}, {4}, 14, 1)


                    ' Both calls use a 7 by 5 grid. The multiplicand 44,5 takes columns 3–5 of row
                    ' 2, with the comma inside the "4," cell. The expected product digits 0, 8, 7,
                    ' 1 go in columns 5, 4, 3, 2 of row 4, and the comma entry goes in column 4,
                    ' under the multiplicand's comma, giving 178,0. The {4} equals the zero-based
                    ' position of "," in the answer array.
                    att_operaz_virgola(New String() {"0", "8", "7", "1", ","},
                                             New Integer() {5, 4, 3, 2, 4}, New Integer() {4, 4, 4, 4, 4}, {0},
                                             New Object() {"Metti la virgola"}, {4}, 7, 5, 1)
                End If
            ElseIf sotto_es > 1 Then
                ' Nine zeros re-arm the grid check on later sub-passes.
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If

        ElseIf ActivityStep = 3 Then
            ' Stage 3: hides the grid and shows the worked line.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*************************************************
                    '*** SCARICO IL RISULTATO  E LO SPOSTO SULLA GUI
                    '*************************************************
                    For SharedIndex = 1 To 42
                        ' The 42 bound covers the 7 × 5 = 35 cells of this exercise's grid.
                        op_t(SharedIndex).visible = False
                    Next
                    For SharedIndex = 1 To 10
                        ' Clears the strip-line tags before hiding those lines.
                        StripLines(SharedIndex).tag = ""
                    Next
                    For SharedIndex = 1 To 10
                        StripLines(SharedIndex).visible = False
                    Next

                    '*** scarico elementi vari senza tag
                    MainForm.curs.Visible = False
                    ' Shows 178 without the trailing zero of the 178,0 entered on the grid.
                    TextSlotGroup2(1).Text = "44,5 x 4 = 178"

                    p_cons1("L'esecizio è finito, puoi procedere.")


                    ' No answer is expected; the student only moves on.
                    att_niente()
                End If
            ElseIf sotto_es > 1 Then
                ' Repeated on every later sub-pass of stage 3.
                att_niente()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Regular pentagonal table with a 56,5 cm side. The perimeter is 56,5 × 5 = 282,5. It follows
    ''' the same three stages as exercise 9, with 5 in place of 4.
    ''' </summary>
    Private Sub esercizio10()
        '-------------------------------------------------------------------------------------------------
        '*** op A+A+A+A+A ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Unloads the previous exercise before drawing the pentagon.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Questo tavolino ha la forma di un pentagono regolare che misura 56,5 cm di lato." + vbCr +
                            "Quanto misura il perimetro?" + vbCr +
                            "Scrivi l'operazione senza risultato.", 110, 12, 10, 9, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    p_foglio_dis_6(340, 290, 10, 120, Color.Transparent, False)
                    MainForm.p.Refresh()


                    ' A green figure with 5 sides and size 100, at the same position as exercise
                    ' 9's square.
                    p_pol_reg(150, 110, Color.Black, Color.Green, 3, 100, 5, 0)


                    '*** preparo il testo
                    p_testo3_8({90}, {320 * RPV}, {"56,5 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})

                    ' The white text slot for the typed multiplication, at the same place as in
                    ' exercises 8 and 9.
                    p_t2_7({250}, {40}, {60}, {500}, New Color() {Color.White}, New String() {""}, 18)


                    ' Accepts the multiplication in either factor order, with or without "=", in
                    ' decimal-comma notation only.
                    att_scrivi_etich_mult_t2_2(New String() {"56,5x5", "56,5x5=", "5x56,5", "5x56,5="}, 1)

                End If

            ElseIf sotto_es > 1 Then
                ' Zeros on later sub-passes.
                att_scrivi_etich_mult_t2_2(0, 0)
            End If

        ElseIf ActivityStep = 2 Then
            ' Stage 2 reuses exercise 9's layout, with the 5,6 and 5 cells changed.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*** preparo il testo
                    p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)


                    'op *
                    p_operaz(370, 230, 30, 30, 7, 5,
                             New String() {"5", "6,", "5", "x", "5", "="},
                             New Integer() {3, 4, 5, 6, 5, 6},
                             New Integer() {2, 2, 2, 2, 3, 3},
                             {2}, {4}, {4}, 14, 1)


                    ' Same 7 by 5 grid as exercise 9. The expected entries 5, 2, 8, 2 go in
                    ' columns 5 to 2 of row 4, and the comma goes in column 4, giving 282,5
                    ' because 56,5 × 5 = 282,5. The {4} again marks the comma's zero-based
                    ' position in the array.
                    att_operaz_virgola(New String() {"5", "2", "8", "2", ","},
                                             New Integer() {5, 4, 3, 2, 4}, New Integer() {4, 4, 4, 4, 4}, {0},
                                             New Object() {"Metti la virgola"}, {4}, 7, 5, 1)

                End If

            ElseIf sotto_es > 1 Then
                ' Re-arm with zeros on later sub-passes.
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If

        ElseIf ActivityStep = 3 Then
            ' Stage 3 hides the grid, exactly as in exercise 9.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*************************************************
                    '*** SCARICO IL RISULTATO  E LO SPOSTO SULLA GUI
                    '*************************************************
                    For SharedIndex = 1 To 42
                        ' The 42 cells cover this 35-cell grid.
                        op_t(SharedIndex).visible = False
                    Next
                    For SharedIndex = 1 To 10
                        StripLines(SharedIndex).tag = ""
                    Next
                    For SharedIndex = 1 To 10
                        StripLines(SharedIndex).visible = False
                    Next

                    '*** scarico elementi vari senza tag
                    MainForm.curs.Visible = False
                    ' The grid result already has one decimal, so it is shown as entered.
                    TextSlotGroup2(1).Text = "56,5 x 5 = 282,5"

                    p_cons1("L'esecizio è finito, puoi procedere.")

                    ' Nothing left to check; the exercise waits for the student to proceed.
                    att_niente()
                End If
            ElseIf sotto_es > 1 Then
                ' Same as the first pass of stage 3.
                att_niente()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Equilateral triangle with P = 68,4 cm, so the side is 68,4 : 3 = 22,8. Stage 1 asks for the
    ''' division as text (the prompt says to press Invio), stage 2 works it as a long division, and
    ''' stage 3 shows the result.
    ''' </summary>
    Private Sub esercizio11()
        '-------------------------------------------------------------------------------------------------
        '*** op P:3 ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' First stage only: unload the previous exercise.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Questo è un triangolo equilatero il cui perimetro misura 68,4 cm." + vbCr +
                            "Quanto misura il lato?" + vbCr +
                            "Scrivi l'operazione che si deve fare per calcolare il lato e poi premi 'Invio'.", 110, 12, 10, 9, True, spieg_scrivi_tab_mezzo_t_6, 3)


                    p_foglio_dis_6(340, 290, 10, 120, Color.Transparent, False)
                    MainForm.p.Refresh()


                    ' A green triangle, side count 3, size 100.
                    p_pol_reg(150, 110, Color.Black, Color.Green, 3, 100, 3, 0)

                    '*** preparo il testo
                    p_testo3_8({90}, {320 * RPV}, {"P = 68,4 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})

                    ' The slot for the typed division.
                    p_t2_7({250}, {40}, {60}, {500}, New Color() {Color.White}, New String() {""}, 18)


                    ' Accepts only the division with ":" as the sign, with or without "=". The
                    ' same division written with spaces or with "/" is not in the list.
                    att_scrivi_etich_mult_t2_2(New String() {"68,4:3", "68,4:3="}, 1)

                End If

            ElseIf sotto_es > 1 Then
                ' Zeros on later sub-passes.
                att_scrivi_etich_mult_t2_2(0, 0)
            End If

        ElseIf ActivityStep = 2 Then
            ' Stage 2: long division, drawn further left than the multiplication grids (x 270
            ' instead of 370) to make room for the quotient.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*** preparo il testo
                    p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)


                    'op :
                    p_operaz(270, 230, 30, 30, 11, 5,
                             New String() {"6", "8,", "4", ":", "3", "="},
                             New Integer() {2, 3, 4, 5, 6, 7},
                             New Integer() {2, 2, 2, 2, 2, 2},
                             {2}, {4}, {4}, 14, 0)


                    ' Both calls use an 11 by 5 grid and a last argument of 0, whereas exercises 8
                    ' to 10 use 1. The quotient digits 2, 2, 8 fill columns 8 to 10 of row 2, with
                    ' the comma in column 9, giving 22,8. The working entries record the
                    ' divisions: 6 : 3 = 2 with nothing left, then "8" in row 3 column 3; 8 : 3 =
                    ' 2 remainder 2, then "24" in row 4 columns 3–4; 24 : 3 = 8. The array follows
                    ' that solving order, not column order. The {5} equals the comma's position.
                    att_operaz_virgola(New String() {"2", "8", "2", "2", "4", ",", "8"},
                                             New Integer() {8, 3, 9, 3, 4, 9, 10}, New Integer() {2, 3, 2, 4, 4, 2, 2}, {0},
                                             New Object() {"Metti la virgola"}, {5}, 11, 5, 0)

                End If

            ElseIf sotto_es > 1 Then
                ' Nine zeros re-arm the division check on later sub-passes.
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If

        ElseIf ActivityStep = 3 Then
            ' Stage 3: tear down the grid and show the result.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    '*************************************************
                    '*** SCARICO IL RISULTATO  E LO SPOSTO SULLA GUI
                    '*************************************************
                    For SharedIndex = 1 To 60
                        ' Hides cells up to 60 rather than 42, since this grid has 11 × 5 = 55
                        ' cells.
                        op_t(SharedIndex).visible = False
                    Next
                    For SharedIndex = 1 To 10
                        ' Clears the strip-line tags before they are hidden.
                        StripLines(SharedIndex).tag = ""
                    Next
                    For SharedIndex = 1 To 10
                        StripLines(SharedIndex).visible = False
                    Next

                    '*** scarico elementi vari senza tag
                    MainForm.curs.Visible = False
                    ' The finished division, matching the 22,8 checked in stage 2.
                    TextSlotGroup2(1).Text = "68,4 :3 = 22,8"

                    p_cons1("L'esecizio è finito, puoi procedere.")

                    ' No answer expected.
                    att_niente()
                End If
            ElseIf sotto_es > 1 Then
                ' Repeated unchanged on later sub-passes.
                att_niente()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Regular hexagon with P = 140,4 cm, so the side is 140,4 : 6 = 23,4. It follows the same
    ''' three stages as exercise 11, with a larger grid.
    ''' </summary>
    Private Sub esercizio12()
        '-------------------------------------------------------------------------------------------------
        '*** op P:6 ***
        '*** muovo l'eventuale pezzo fuori tabella
        '*** preparo il foglio
        '*** preparo la tabella
        '*** preparo i pezzi
        '*** preparo il testo
        '*** preparo le spiegazioni
        '*** scarico eventuali azioni precedenti
        '-------------------------------------------------------------------------------------------------
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    ' Unload the previous exercise first.
                    scarica_es()

                    '*** preparo il testo
                    p_cons8("Questo è un esagono regolare il cui perimetro misura 140,4 cm." + vbCr +
                            "Quanto misura il lato?" + vbCr +
                            "Scrivi l'operazione che si deve fare per calcolare il lato e poi premi 'Invio'.", 110, 12, 10, 9, True, spieg_scrivi_tab_mezzo_t_6, 3)

                    p_foglio_dis_6(340, 290, 10, 120, Color.Transparent, False)
                    MainForm.p.Refresh()

                    ' The only exercise that draws its figure with p_pol_reg_vuoto rather than
                    ' p_pol_reg. The arguments follow the same pattern, with 6 as the side count.
                    p_pol_reg_vuoto(150, 110, Color.Black, Color.Green, 3, 100, 6, 0)

                    '*** preparo il testo
                    p_testo3_8({90}, {320 * RPV}, {"P = 140,4 cm"}, {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}, {Brushes.Black})


                    ' The text slot for the typed division.
                    p_t2_7({250}, {40}, {60}, {500}, New Color() {Color.White}, New String() {""}, 18)


                    ' The division with ":" is accepted with or without the trailing "=".
                    att_scrivi_etich_mult_t2_2(New String() {"140,4:6", "140,4:6="}, 1)

                End If

            ElseIf sotto_es > 1 Then
                ' Zeros on later sub-passes.
                att_scrivi_etich_mult_t2_2(0, 0)
            End If

        ElseIf ActivityStep = 2 Then
            ' Stage 2: long division on a 12 by 5 grid, one column wider than exercise 11 because
            ' the dividend has one more digit.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*** preparo il testo
                    p_cons3("Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco).", spieg_operaz, 1)


                    'op :
                    p_operaz(270, 230, 30, 30, 12, 5,
                             New String() {"1", "4", "0,", "4", ":", "6", "="},
                             New Integer() {2, 3, 4, 5, 6, 7, 8},
                             New Integer() {2, 2, 2, 2, 2, 2, 2},
                             {2}, {4}, {4}, 14, 0)

                    ' The dividend 1, 4, 0, 4 takes columns 2 to 5, with the comma in the "0,"
                    ' cell; ":" is in column 6, "6" in 7 and "=" in 8. The quotient 2, 3, 4 fills
                    ' columns 9 to 11 of row 2, with the comma at 10, giving 23,4. Row 3 holds
                    ' "20" in columns 3–4 (14 : 6 = 2 remainder 2, then the 0 brought down). Row 4
                    ' holds "24" in columns 4–5 (20 : 6 = 3 remainder 2, then the 4). 24 : 6 = 4
                    ' finishes. The {6} equals the comma's position.
                    att_operaz_virgola(New String() {"2", "2", "0", "3", "2", "4", ",", "4"},
                                             New Integer() {9, 3, 4, 10, 4, 5, 10, 11}, New Integer() {2, 3, 3, 2, 4, 4, 2, 2}, {0},
                                             New Object() {"Metti la virgola"}, {6}, 12, 5, 0)


                End If

            ElseIf sotto_es > 1 Then
                ' Nine zeros re-arm the check on later sub-passes.
                att_operaz_virgola(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If

        ElseIf ActivityStep = 3 Then
            ' Stage 3 hides the grid and writes the worked line.
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then

                    '*************************************************
                    '*** SCARICO IL RISULTATO  E LO SPOSTO SULLA GUI
                    '*************************************************
                    For SharedIndex = 1 To 60
                        ' The 60 cells cover the 12 × 5 = 60 cells of this grid exactly.
                        op_t(SharedIndex).visible = False
                    Next
                    For SharedIndex = 1 To 10
                        ' Clears strip-line tags before hiding them.
                        StripLines(SharedIndex).tag = ""
                    Next
                    For SharedIndex = 1 To 10
                        StripLines(SharedIndex).visible = False
                    Next

                    '*** scarico elementi vari senza tag
                    MainForm.curs.Visible = False
                    ' Shows the finished division with the 23,4 checked in stage 2.
                    TextSlotGroup2(1).Text = "140,4 :6 = 23,4"

                    p_cons1("L'esecizio è finito, puoi procedere.")

                    ' Nothing to answer in this last stage.
                    att_niente()
                End If
            ElseIf sotto_es > 1 Then
                ' Same behaviour on every later sub-pass.
                att_niente()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Public entry point. The back button's visibility chooses the path. When it is hidden, only
    ''' p_schermo runs. When it is visible, the current exercise is redrawn from scratch. esercx and
    ''' ActivityStep are not changed here, so the redraw shows the same exercise and stage.
    ''' </summary>
    Public Sub inizio()

        If MainForm.BackButton.Visible = False Then


            p_schermo()

        ElseIf MainForm.BackButton.Visible = True Then

            ' Resets n_intervento before everything is unloaded and the current exercise is
            ' rebuilt.
            n_intervento = 0

            ' Must run before ritorno, so the exercise redraws on an emptied screen.
            scarica_tutto()

            ' Redraws whichever exercise esercx currently selects.
            ritorno()

        End If
    End Sub

    ''' <summary>
    ''' Sets up the sequence before the first exercise runs: stage counts, the last exercise number
    ''' and the starting counters.
    ''' </summary>
    Public Sub prep_int()

        '********************************************************************************
        '*** ARRAY PER TOPIC - STEP  (TOPIC = intervento, gioco, incontro, esperimento ecc., 
        '*** STEP = ogni azione di una procedura come ESERCIZIO)
        '****************************************************************************

        eserc(1) = 1
        ' eserc(n) is the number of stages exercise n has. Adding an exercise needs an entry here,
        ' a higher ult_eserc and a new Case in ritorno.
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        ' Exercises 8 to 12 have three stages, matching their ActivityStep branches 1, 2 and 3.
        eserc(8) = 3
        eserc(9) = 3
        eserc(10) = 3
        eserc(11) = 3
        eserc(12) = 3


        ' Equals the highest Case in ritorno; conta_es displays ult_eserc − esercx.
        ult_eserc = 12

        ' Start at exercise 1.
        esercx = 1
        ' First stage of that exercise.
        ActivityStep = 1
        ' First sub-pass, the one that triggers the full setup in each exercise.
        sotto_es = 1
        sotto_sotto_es = 1
        ' The attempt count starts at zero. All counters are set before
        ' ExercisePrep.prep_intervento is called.
        AttemptCount = 0


        '*** prepara il tipo di opzione per ogni intervento
        ExercisePrep.prep_intervento()

    End Sub
    ''' <summary>
    ''' Public wrapper that lets other modules reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    ''' <summary>
    ''' Updates the remaining-exercise count, then runs the exercise that esercx selects. With
    ''' esercx = 1 the label shows 12 − 1 = 11; with esercx = 12 it shows 0. The integer difference
    ''' is assigned straight to the text property.
    ''' </summary>
    Private Sub ritorno()


        '*****************************
        '*** genera i singoli step ***
        '*****************************


        MainForm.conta_es.text = ult_eserc - esercx

        ' Any esercx outside 1 to 12 matches no Case: nothing is drawn, although conta_es has
        ' already been updated above.
        Select Case esercx

            ' Case values map one to one onto esercizio01 to esercizio12.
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
                ' The last case, matching ult_eserc = 12.
                esercizio12()
        End Select


    End Sub
End Module
