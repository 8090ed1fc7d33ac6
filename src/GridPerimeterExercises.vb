''' <summary>
''' Runs six perimeter exercises in which a figure is drawn on a grid and the user fills yellow tags
''' with each side's length and then the perimeter. prep_int loads eserc with each exercise's step
''' count, sets ult_eserc to 6 and resets esercx, ActivityStep, sotto_es, sotto_sotto_es and
''' AttemptCount before calling ExercisePrep.prep_intervento. inizio and ritorno_int both lead to
''' ritorno, which shows how many exercises remain and dispatches on esercx. Each esercizioNN
''' branches on ActivityStep and then sotto_es: step 1 draws the scene, and each later step opens
''' one tag for input once ExerciseEngine.memorizza returns "inizio".
''' </summary>
Module GridPerimeterExercises
    ''' <summary>
    ''' Triangle exercise with vertices A(160,300), B(260,103) and C(360,300) and four tags AB, BC,
    ''' AC and P, whose expected answers are 11, 11, 10 and 32. The drawn lengths agree with these
    ''' at 20 coordinate units per cm: AC spans 360 - 160 = 200 units, which is 10 cm, and AB is
    ''' sqrt(100² + 197²) ≈ 220.9 units, about 11 cm. Moving a vertex therefore also means changing
    ''' the num_tab1 strings of the later steps.
    ''' </summary>
    Private Sub esercizio01()
        ' Five ActivityStep cases, step 1 for the set-up and steps 2 to 5 for the four tags,
        ' matching eserc(1) = 5 set in prep_int; keep the two in agreement when adding or removing
        ' a step.
        Select Case ActivityStep
            Case 1
                ' Only sotto_es = 1 builds the scene. Any larger value takes the Case Is > 1
                ' branch, and a value of 0 or below matches no case, so nothing at all runs for
                ' this step.
                Select Case sotto_es
                    Case 1
                        ' The set-up body runs only when ExerciseEngine.memorizza, called with
                        ' True in its twelfth position and Nothing everywhere else, returns
                        ' "inizio"; any other result skips the whole branch, including the closing
                        ' att_niente call.
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ' ExerciseEngine.scarica_es is called before anything of this exercise
                            ' is created, so whatever it does happens before this exercise's text,
                            ' sheet, grid, figure and tags exist.
                            ExerciseEngine.scarica_es()
                            ' Instruction text telling the user to calculate the perimeter and
                            ' follow the steps shown after pressing 'Continua'; it goes to
                            ' prep_cons.p_cons8 together with an empty testo2 and numeric
                            ' arguments that are the same in all six exercises.
                            Dim testo1 As String = "Calcola il perimetro di questa figura. Per calcolare il perimetro segui passo a passo le istruzioni che appariranno su questo pannello dopo aver premuto il pulsante 'Continua'."
                            Dim testo2 As String = ""
                            prep_cons.p_cons8(testo1, 100, 12, 10, 1, True, testo2, 0)
                            ' The sheet values m = 380 and l = 540 and the origin (10, 110) are
                            ' identical in all six exercises, so a layout change here has to be
                            ' repeated in each of them.
                            Dim m As Integer = 380, l As Integer = 540, distx As Integer = 10, disty As Integer = 110, colore As System.Drawing.Color = Color.LightSeaGreen, bordo As Boolean = True
                            prep_disegno.p_foglio_dis_6(m, l, distx, disty, colore, bordo)
                            ' MainForm.p is repainted after the sheet is placed and before the
                            ' grid, the figure, the letters and the tags are drawn.
                            MainForm.p.Refresh()
                            ' distx and disty are reused rather than redeclared: after placing the
                            ' sheet at (10, 110) they are set to (20, 360) and become the grid
                            ' origin passed to p_reticolo.
                            distx = 20
                            disty = 360
                            ' Grid of 20 columns by 20 rows, spacings 17 and 26, sizes 5 and 5,
                            ' black, style 1; all six exercises pass exactly these values.
                            Dim colonne As Integer = 20, righe As Integer = 20, spess_col As Integer = 17, spess_righ As Integer = 26, dim_col As Integer = 5, dim_righ As Integer = 5, col As System.Drawing.Color = Color.Black, style_icro As Integer = 1
                            prep_disegno.p_reticolo(distx, disty, colonne, righe, spess_col, spess_righ, dim_col, dim_righ, col, style_icro)
                            ' Vertices in drawing coordinates, index 0 = A, 1 = B, 2 = C; element
                            ' i of dx and element i of dy together form one vertex, so the two
                            ' arrays have to keep the same length and order.
                            Dim dx() As Object = {160, 260, 360}, dy() As Object = {300, 103, 300}
                            Dim colore2 As System.Drawing.Color = Color.Red, spess1 As Integer = 3
                            ' The figure is drawn in red with thickness 3, the same colour and
                            ' thickness used by every exercise in this module.
                            prep_disegno.DrawPolylineAlt(dx, dy, colore2, spess1)
                            ' Letter positions are the vertices shifted by fixed offsets, written
                            ' here as literals: A at (160 - 30, 300) = (130, 300), B at (260 - 10,
                            ' 103 - 30) = (250, 73) and C at (360 + 10, 300) = (370, 300). Moving
                            ' a vertex without updating these leaves its letter behind.
                            dx = {130, 250, 370}
                            dy = {300, 73, 300}
                            ' testo follows the same index order as dx and dy, so "A" pairs with
                            ' (130, 300), "B" with (250, 73) and "C" with (370, 300).
                            Dim testo() As String = {"A", "B", "C"}
                            ' Both label and tag font sizes are multiplied by HeightScale, so the 18
                            ' and 12 here are unscaled sizes.
                            Dim carattere() As Font = {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            ' carattere and col_c each hold a single element while testo holds
                            ' three letters.
                            Dim col_c() As Brush = {Brushes.Black}
                            prep_disegno.p_testo3_7(dx, dy, testo, carattere, col_c)
                            ' Single-element size arrays giving the tags a width of 120 and a
                            ' height of 30.
                            Dim dimx() As Integer = {120}, dimy() As Integer = {30}
                            ' dx and dy are reused to hold the tag positions returned by calc_posx
                            ' and calc_posy; the last argument, 4, equals the number of entries in
                            ' testo_tab, and the 130 here pairs with the 120-wide tags of this
                            ' exercise.
                            dx = ExerciseEngine.calc_posx(1, 130, 1, 4)
                            dy = ExerciseEngine.calc_posy(500, 38, 1, 4)
                            ' The order AB, BC, AC, P fixes the 1-based r_c_tab1 used by the later
                            ' steps: 1 = AB, 2 = BC, 3 = AC, 4 = P. Reordering these strings
                            ' without updating r_c_tab1 in steps 2 to 5 would send each answer to
                            ' the wrong tag.
                            Dim colore3() As System.Drawing.Color = {Color.Yellow}, col_bordo() As System.Drawing.Color = {Color.Black}, testo_tab() As String = {"AB = .. cm", "BC = .. cm", "AC = .. cm", "P = .. cm"}
                            Dim carattere1() As Font = {New System.Drawing.Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            ' p_t8 receives dimy before dimx, the reverse of the order in which
                            ' they are declared above.
                            prep_tx.p_t8(dimy, dimx, testo_tab, dx, dy, colore3, col_bordo, carattere1)
                            ' att_niente closes the set-up; this step asks for no value, unlike
                            ' steps 2 to 5, which all call att_scrivi_tab_mezzo_t_6.
                            attiva.att_niente()
                        End If
                    ' Later sotto_es values on step 1 skip memorizza and all drawing and call only
                    ' attiva.att_niente.
                    Case Is > 1

                        attiva.att_niente()
                End Select
            ' Step 2 asks for AB. The prompt's hint, that AB is 1 cm longer than AC, gives 10 + 1
            ' = 11, and it tells the user that the grid lines are 1 cm apart.
            Case 2
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il primo cartellino giallo con la misura del segmento AB . Ti aiuto dicendoti che il lato AB è un cm più lungo del lato AC. (Le righe e le colonne del reticolo tra loro distano di 1 cm)."
                            prep_cons.p_cons2(testo, True)
                            ' MainForm.t_spieg is set to spieg_scrivi_tab_mezzo_t_6 on every input
                            ' step, each time before the tag is opened with
                            ' att_scrivi_tab_mezzo_t_6.
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected answer "11" for tag 1, "AB = .. cm". num_tab1 and r_c_tab1
                            ' are parallel one-element arrays; c_text " cm" matches the unit
                            ' printed in the tag, and testpos {2} and t8_t are the same in every
                            ' input step of this module.
                            Dim num_tab1() As String = {"11"}, r_c_tab1() As Integer = {1}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            ' The final argument is True on every input step; the sotto_es > 1
                            ' branch below passes zeros in its place.
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        ' Repeat visits to this step neither call memorizza nor rebuild the prompt
                        ' or the arrays; att_scrivi_tab_mezzo_t_6 receives 0 in all six positions.
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 3 asks for BC. B's x, 260, is midway between A's 160 and C's 360, and A and C
            ' share y = 300, so BC mirrors AB and also measures 11.
            Case 3
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il secondo cartellino giallo con la misura del segmento BC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected answer "11" for tag 2, "BC = .. cm".
                            Dim num_tab1() As String = {"11"}, r_c_tab1() As Integer = {2}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 4 asks for AC, the horizontal base from x 160 to x 360: 200 units at 20 per cm
            ' gives 10.
            Case 4
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il terzo cartellino giallo con la misura del segmento AC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' r_c_tab1 = 3 selects "AC = .. cm", the third entry of testo_tab.
                            Dim num_tab1() As String = {"10"}, r_c_tab1() As Integer = {3}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 5 asks for the perimeter; the prompt defines P as the sum of the measures of
            ' all the sides.
            Case 5
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del perimetro. Il perimetro 'P' è la somma delle misure di tutti i lati della figura geometrica"
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected P = 11 + 11 + 10 = 32 in tag 4; if any side answer above
                            ' changes, this string has to change with it.
                            Dim num_tab1() As String = {"32"}, r_c_tab1() As Integer = {4}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Rectangle exercise with A(120,300), B(120,100), C(360,100), D(360,300) and five tags AB, BC,
    ''' CD, AD and P. At 20 units per cm the vertical sides span 200 units, 10 cm, and the
    ''' horizontal sides 240 units, 12 cm, so the expected answers are 10, 12, 10, 12 and 44.
    ''' </summary>
    Private Sub esercizio02()
        ' Six ActivityStep cases, one set-up step plus one for each of the five tags, matching
        ' eserc(2) = 6.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ExerciseEngine.scarica_es()
                            Dim testo1 As String = "Calcola il perimetro di questa figura. Per calcolare il perimetro segui passo a passo le istruzioni che appariranno su questo pannello dopo aver premuto il pulsante 'Continua'."
                            Dim testo2 As String = ""
                            prep_cons.p_cons8(testo1, 100, 12, 10, 1, True, testo2, 0)
                            Dim m As Integer = 380, l As Integer = 540, distx As Integer = 10, disty As Integer = 110, colore As System.Drawing.Color = Color.LightSeaGreen, bordo As Boolean = True
                            prep_disegno.p_foglio_dis_6(m, l, distx, disty, colore, bordo)
                            MainForm.p.Refresh()
                            distx = 20
                            disty = 360
                            Dim colonne As Integer = 20, righe As Integer = 20, spess_col As Integer = 17, spess_righ As Integer = 26, dim_col As Integer = 5, dim_righ As Integer = 5, col As System.Drawing.Color = Color.Black, style_icro As Integer = 1
                            prep_disegno.p_reticolo(distx, disty, colonne, righe, spess_col, spess_righ, dim_col, dim_righ, col, style_icro)
                            ' Vertices are held in Object variables so the same names can be
                            ' shifted below to place the letters; the order A, B, C, D goes up the
                            ' left side, across the top and down the right side.
                            Dim x1 As Object = 120, x2 As Object = 120, x3 As Object = 360, x4 As Object = 360, y1 As Object = 300, y2 As Object = 100, y3 As Object = 100, y4 As Object = 300
                            Dim dx() As Object = {x1, x2, x3, x4}, dy() As Object = {y1, y2, y3, y4}
                            Dim colore2 As System.Drawing.Color = Color.Red, spess1 As Integer = 3
                            ' dx and dy built from x1..x4 and y1..y4 give the four corners in that
                            ' order.
                            prep_disegno.DrawPolylineAlt(dx, dy, colore2, spess1)
                            '----------------------------------(scrive nomi punti)------------
                            x1 = x1 - 30
                            ' Label offsets: left vertices move 30 to the left, right vertices 10
                            ' to the right and top vertices 30 up, so B's letter goes from
                            ' (120,100) to (90,70) and C's from (360,100) to (370,70); y1 = y1 and
                            ' y4 = y4 leave A and D at their own heights.
                            x2 = x2 - 30
                            x3 = x3 + 10
                            x4 = x4 + 10
                            y1 = y1
                            y2 = y2 - 30
                            y3 = y3 - 30
                            y4 = y4
                            ' dx and dy are reassigned to new arrays holding the shifted values,
                            ' since the x and y variables changed after the first arrays were
                            ' built.
                            dx = {x1, x2, x3, x4}
                            dy = {y1, y2, y3, y4}
                            Dim testo() As String = {"A", "B", "C", "D"}
                            Dim carattere() As Font = {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim col_c() As Brush = {Brushes.Black}
                            prep_disegno.p_testo3_7(dx, dy, testo, carattere, col_c)
                            ' With five tags the width drops to 105 and calc_posx's spacing to
                            ' 110, against 120 and 130 in the four-tag esercizio01.
                            Dim dimx() As Integer = {105}, dimy() As Integer = {30}
                            ' The last argument of both position calls is 5, one per entry of
                            ' testo_tab.
                            dx = ExerciseEngine.calc_posx(1, 110, 1, 5)
                            dy = ExerciseEngine.calc_posy(500, 38, 1, 5)
                            ' The tag order fixes r_c_tab1 for the later steps: 1 = AB, 2 = BC, 3
                            ' = CD, 4 = AD, 5 = P.
                            Dim colore3() As System.Drawing.Color = {Color.Yellow}, col_bordo() As System.Drawing.Color = {Color.Black}, testo_tab() As String = {"AB = .. cm", "BC = .. cm", "CD = .. cm", "AD = .. cm", "P = .. cm"}
                            Dim carattere1() As Font = {New System.Drawing.Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            prep_tx.p_t8(dimy, dimx, testo_tab, dx, dy, colore3, col_bordo, carattere1)
                            ' As in every exercise, step 1 ends with att_niente and opens no tag.
                            attiva.att_niente()
                        End If
                    Case Is > 1

                        attiva.att_niente()
                End Select
            ' Step 2 asks for AB, the left side from y 300 to y 100: 200 units, which is 10 cm.
            Case 2
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il primo cartellino giallo con la misura del segmento AB ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6
                            ' Expected answer "10" for tag 1, "AB = .. cm".
                            Dim num_tab1() As String = {"10"}, r_c_tab1() As Integer = {1}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If

                    Case Is > 1
                        ' Later sotto_es values repeat the zero-argument att_scrivi_tab_mezzo_t_6
                        ' call without calling memorizza.
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)

                End Select
            ' Step 3 asks for BC, the top side from x 120 to x 360: 240 units, which is 12 cm.
            Case 3
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il secondo cartellino giallo con la misura del segmento BC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"12"}, r_c_tab1() As Integer = {2}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 4 asks for CD, the right side, equal in length to AB at 10.
            Case 4
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il terzo cartellino giallo con la misura del segmento CD ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"10"}, r_c_tab1() As Integer = {3}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 5 asks for AD, the bottom side, equal in length to BC at 12.
            Case 5
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del segmento AD ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"12"}, r_c_tab1() As Integer = {4}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 6 asks for the perimeter, which goes into the fifth tag.
            Case 6
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del perimetro."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected P = 10 + 12 + 10 + 12 = 44, written to tag 5, "P = .. cm".
                            Dim num_tab1() As String = {"44"}, r_c_tab1() As Integer = {5}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Tall triangle with A(160,340), B(240,50), C(320,340) and tags AB, BC, AC, P. AC spans 160
    ''' units, 8 cm; AB is sqrt(80² + 290²) = sqrt(90500) ≈ 300.8 units, about 15 cm; BC mirrors AB
    ''' because B sits midway at x 240. The expected answers are 15, 15, 8 and 38.
    ''' </summary>
    Private Sub esercizio03()
        ' Five ActivityStep cases, matching eserc(3) = 5.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ExerciseEngine.scarica_es()
                            Dim testo1 As String = "Calcola il perimetro di questa figura. Per calcolare il perimetro segui passo a passo le istruzioni che appariranno su questo pannello dopo aver premuto il pulsante 'Continua'."
                            Dim testo2 As String = ""
                            prep_cons.p_cons8(testo1, 100, 12, 10, 1, True, testo2, 0)
                            Dim m As Integer = 380, l As Integer = 540, distx As Integer = 10, disty As Integer = 110, colore As System.Drawing.Color = Color.LightSeaGreen, bordo As Boolean = True
                            prep_disegno.p_foglio_dis_6(m, l, distx, disty, colore, bordo)
                            MainForm.p.Refresh()
                            distx = 20
                            disty = 360
                            Dim colonne As Integer = 20, righe As Integer = 20, spess_col As Integer = 17, spess_righ As Integer = 26, dim_col As Integer = 5, dim_righ As Integer = 5, col As System.Drawing.Color = Color.Black, style_icro As Integer = 1
                            prep_disegno.p_reticolo(distx, disty, colonne, righe, spess_col, spess_righ, dim_col, dim_righ, col, style_icro)
                            ' B at y 50 is the highest vertex in the module, 290 units above the
                            ' base at y 340.
                            Dim x1 As Object = 160, x2 As Object = 240, x3 As Object = 320, y1 As Object = 340, y2 As Object = 50, y3 As Object = 340
                            Dim dx() As Object = {x1, x2, x3}, dy() As Object = {y1, y2, y3}
                            Dim colore2 As System.Drawing.Color = Color.Red, spess1 As Integer = 3
                            prep_disegno.DrawPolylineAlt(dx, dy, colore2, spess1)
                            '----------------------------------(scrive nomi punti)------------
                            x1 = x1 - 30
                            ' Label offsets: A moves 30 to the left, B 15 to the left and 30 up, C
                            ' 10 to the right, so B's letter lands at (225, 20).
                            x2 = x2 - 15
                            x3 = x3 + 10
                            y1 = y1
                            y2 = y2 - 30
                            y3 = y3
                            dx = {x1, x2, x3}
                            dy = {y1, y2, y3}
                            Dim testo() As String = {"A", "B", "C"}
                            Dim carattere() As Font = {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim col_c() As Brush = {Brushes.Black}
                            prep_disegno.p_testo3_7(dx, dy, testo, carattere, col_c)
                            ' Four tags, width 120 and spacing 130, as in esercizio01.
                            Dim dimx() As Integer = {120}, dimy() As Integer = {30}
                            dx = ExerciseEngine.calc_posx(1, 130, 1, 4)
                            dy = ExerciseEngine.calc_posy(500, 38, 1, 4)
                            ' Same tag order as esercizio01: 1 = AB, 2 = BC, 3 = AC, 4 = P.
                            Dim colore3() As System.Drawing.Color = {Color.Yellow}, col_bordo() As System.Drawing.Color = {Color.Black}, testo_tab() As String = {"AB = .. cm", "BC = .. cm", "AC = .. cm", "P = .. cm"}
                            Dim carattere1() As Font = {New System.Drawing.Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            prep_tx.p_t8(dimy, dimx, testo_tab, dx, dy, colore3, col_bordo, carattere1)
                            attiva.att_niente()
                        End If
                    Case Is > 1

                        attiva.att_niente()
                End Select
            ' Step 2 asks for AB; the hint that AB is 7 cm longer than AC gives 8 + 7 = 15.
            Case 2
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il primo cartellino giallo con la misura del segmento AB . Ti aiuto dicendoti che il lato AB è 7 cm più lungo del lato AC. (Le righe e le colonne del reticolo tra loro distano di 1 cm)."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected answer "15" for tag 1.
                            Dim num_tab1() As String = {"15"}, r_c_tab1() As Integer = {1}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 3 asks for BC, equal to AB at 15 because the triangle is symmetric about x 240.
            Case 3
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il secondo cartellino giallo con la misura del segmento BC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"15"}, r_c_tab1() As Integer = {2}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 4 asks for AC, the base from x 160 to x 320: 160 units, 8 cm.
            Case 4
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il terzo cartellino giallo con la misura del segmento AC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"8"}, r_c_tab1() As Integer = {3}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 5 asks for the perimeter in tag 4.
            Case 5
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del perimetro."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected P = 15 + 15 + 8 = 38.
                            Dim num_tab1() As String = {"38"}, r_c_tab1() As Integer = {4}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Square exercise with A(140,300), B(140,140), C(300,140), D(300,300): every side spans 160
    ''' units, 8 cm at 20 units per cm, so tags AB, BC, CD and AD all expect 8 and P expects 32.
    ''' </summary>
    Private Sub esercizio04()
        ' Six ActivityStep cases, matching eserc(4) = 6.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ExerciseEngine.scarica_es()
                            Dim testo1 As String = "Calcola il perimetro di questo quadrato. Per calcolare il perimetro segui passo a passo le istruzioni che appariranno su questo pannello dopo aver premuto il pulsante 'Continua'."
                            Dim testo2 As String = ""
                            prep_cons.p_cons8(testo1, 100, 12, 10, 1, True, testo2, 0)
                            Dim m As Integer = 380, l As Integer = 540, distx As Integer = 10, disty As Integer = 110, colore As System.Drawing.Color = Color.LightSeaGreen, bordo As Boolean = True
                            prep_disegno.p_foglio_dis_6(m, l, distx, disty, colore, bordo)
                            MainForm.p.Refresh()
                            distx = 20
                            disty = 360
                            Dim colonne As Integer = 20, righe As Integer = 20, spess_col As Integer = 17, spess_righ As Integer = 26, dim_col As Integer = 5, dim_righ As Integer = 5, col As System.Drawing.Color = Color.Black, style_icro As Integer = 1
                            prep_disegno.p_reticolo(distx, disty, colonne, righe, spess_col, spess_righ, dim_col, dim_righ, col, style_icro)
                            Dim x1 As Object = 140, x2 As Object = 140, x3 As Object = 300, x4 As Object = 300, y1 As Object = 300, y2 As Object = 140, y3 As Object = 140, y4 As Object = 300
                            Dim dx() As Object = {x1, x2, x3, x4}, dy() As Object = {y1, y2, y3, y4}
                            Dim colore2 As System.Drawing.Color = Color.Red, spess1 As Integer = 3
                            prep_disegno.DrawPolylineAlt(dx, dy, colore2, spess1)
                            '----------------------------------(scrive nomi punti)------------
                            x1 = x1 - 30
                            ' Same offsets as the rectangles: B's letter goes to (110,110) and C's
                            ' to (310,110).
                            x2 = x2 - 30
                            x3 = x3 + 10
                            x4 = x4 + 10
                            y1 = y1
                            y2 = y2 - 30
                            y3 = y3 - 30
                            y4 = y4
                            dx = {x1, x2, x3, x4}
                            dy = {y1, y2, y3, y4}
                            Dim testo() As String = {"A", "B", "C", "D"}
                            Dim carattere() As Font = {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim col_c() As Brush = {Brushes.Black}
                            prep_disegno.p_testo3_7(dx, dy, testo, carattere, col_c)
                            ' Five tags, so width 105 and spacing 110 as in esercizio02.
                            Dim dimx() As Integer = {105}, dimy() As Integer = {30}
                            dx = ExerciseEngine.calc_posx(1, 110, 1, 5)
                            dy = ExerciseEngine.calc_posy(500, 38, 1, 5)
                            ' Tag order fixes r_c_tab1: 1 = AB, 2 = BC, 3 = CD, 4 = AD, 5 = P.
                            Dim colore3() As System.Drawing.Color = {Color.Yellow}, col_bordo() As System.Drawing.Color = {Color.Black}, testo_tab() As String = {"AB = .. cm", "BC = .. cm", "CD = .. cm", "AD = .. cm", "P = .. cm"}
                            Dim carattere1() As Font = {New System.Drawing.Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            prep_tx.p_t8(dimy, dimx, testo_tab, dx, dy, colore3, col_bordo, carattere1)
                            attiva.att_niente()
                        End If
                    Case Is > 1

                        attiva.att_niente()
                End Select
            ' Steps 2 to 5 all expect "8" and differ only in r_c_tab1, from 1 to 4, and in the
            ' side named in the prompt.
            Case 2
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il primo cartellino giallo con la misura del segmento AB ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected answer "8" for tag 1, AB: y 300 to y 140 is 160 units.
                            Dim num_tab1() As String = {"8"}, r_c_tab1() As Integer = {1}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il secondo cartellino giallo con la misura del segmento BC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"8"}, r_c_tab1() As Integer = {2}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il terzo cartellino giallo con la misura del segmento CD ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"8"}, r_c_tab1() As Integer = {3}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del segmento AD ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"8"}, r_c_tab1() As Integer = {4}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 6 asks for the perimeter in the fifth tag.
            Case 6
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del perimetro."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected P = 4 × 8 = 32, written to tag 5.
                            Dim num_tab1() As String = {"32"}, r_c_tab1() As Integer = {5}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Long rectangle with A(60,300), B(60,200), C(460,200), D(460,300): the vertical sides span
    ''' 100 units, 5 cm, and the horizontal sides 400 units, 20 cm, so the answers are 5, 20, 5, 20
    ''' and 50. It reaches further left and right than any other figure in this module.
    ''' </summary>
    Private Sub esercizio05()
        ' Six ActivityStep cases, matching eserc(5) = 6.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ExerciseEngine.scarica_es()
                            Dim testo1 As String = "Calcola il perimetro di questo rettangolo. Per calcolare il perimetro segui passo a passo le istruzioni che appariranno su questo pannello dopo aver premuto il pulsante 'Continua'."
                            Dim testo2 As String = ""
                            prep_cons.p_cons8(testo1, 100, 12, 10, 1, True, testo2, 0)
                            Dim m As Integer = 380, l As Integer = 540, distx As Integer = 10, disty As Integer = 110, colore As System.Drawing.Color = Color.LightSeaGreen, bordo As Boolean = True
                            prep_disegno.p_foglio_dis_6(m, l, distx, disty, colore, bordo)
                            MainForm.p.Refresh()
                            distx = 20
                            disty = 360
                            Dim colonne As Integer = 20, righe As Integer = 20, spess_col As Integer = 17, spess_righ As Integer = 26, dim_col As Integer = 5, dim_righ As Integer = 5, col As System.Drawing.Color = Color.Black, style_icro As Integer = 1
                            prep_disegno.p_reticolo(distx, disty, colonne, righe, spess_col, spess_righ, dim_col, dim_righ, col, style_icro)
                            Dim x1 As Object = 60, x2 As Object = 60, x3 As Object = 460, x4 As Object = 460, y1 As Object = 300, y2 As Object = 200, y3 As Object = 200, y4 As Object = 300
                            Dim dx() As Object = {x1, x2, x3, x4}, dy() As Object = {y1, y2, y3, y4}
                            Dim colore2 As System.Drawing.Color = Color.Red, spess1 As Integer = 3
                            prep_disegno.DrawPolylineAlt(dx, dy, colore2, spess1)
                            '----------------------------------(scrive nomi punti)------------
                            x1 = x1 - 30
                            ' Label offsets as in esercizio02: A's letter goes to (30,300), B's to
                            ' (30,170), C's to (470,170) and D's to (470,300).
                            x2 = x2 - 30
                            x3 = x3 + 10
                            x4 = x4 + 10
                            y1 = y1
                            y2 = y2 - 30
                            y3 = y3 - 30
                            y4 = y4
                            dx = {x1, x2, x3, x4}
                            dy = {y1, y2, y3, y4}
                            Dim testo() As String = {"A", "B", "C", "D"}
                            Dim carattere() As Font = {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim col_c() As Brush = {Brushes.Black}
                            prep_disegno.p_testo3_7(dx, dy, testo, carattere, col_c)
                            ' Five tags, width 105 and spacing 110.
                            Dim dimx() As Integer = {105}, dimy() As Integer = {30}
                            dx = ExerciseEngine.calc_posx(1, 110, 1, 5)
                            dy = ExerciseEngine.calc_posy(500, 38, 1, 5)
                            Dim colore3() As System.Drawing.Color = {Color.Yellow}, col_bordo() As System.Drawing.Color = {Color.Black}, testo_tab() As String = {"AB = .. cm", "BC = .. cm", "CD = .. cm", "AD = .. cm", "P = .. cm"}
                            Dim carattere1() As Font = {New System.Drawing.Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            prep_tx.p_t8(dimy, dimx, testo_tab, dx, dy, colore3, col_bordo, carattere1)
                            attiva.att_niente()
                        End If
                    Case Is > 1

                        attiva.att_niente()
                End Select
            ' Step 2 asks for AB, the short left side: 100 units, 5 cm.
            Case 2
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il primo cartellino giallo con la misura del segmento AB ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"5"}, r_c_tab1() As Integer = {1}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 3 asks for BC, the long top side: 400 units, 20 cm.
            Case 3
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il secondo cartellino giallo con la misura del segmento BC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"20"}, r_c_tab1() As Integer = {2}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 4 asks for CD, equal to AB at 5.
            Case 4
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il terzo cartellino giallo con la misura del segmento CD ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"5"}, r_c_tab1() As Integer = {3}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 5 asks for AD, equal to BC at 20.
            Case 5
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del segmento AD ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"20"}, r_c_tab1() As Integer = {4}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 6 asks for the perimeter in tag 5.
            Case 6
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del perimetro."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected P = 5 + 20 + 5 + 20 = 50.
                            Dim num_tab1() As String = {"50"}, r_c_tab1() As Integer = {5}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Equilateral triangle with A(160,340), B(280,132), C(400,340). AC spans 240 units, 12 cm; AB
    ''' is sqrt(120² + 208²) = sqrt(57664) ≈ 240.1 units, so with y 132 the slanted sides come out
    ''' equal to the base within a fraction of a unit. Tags AB, BC and AC expect 12 each and P
    ''' expects 36.
    ''' </summary>
    Private Sub esercizio06()
        ' Five ActivityStep cases, matching eserc(6) = 5.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            ExerciseEngine.scarica_es()
                            Dim testo1 As String = "Calcola il perimetro di questo triangolo equilatero. Per calcolare il perimetro segui passo a passo le istruzioni che appariranno su questo pannello dopo aver premuto il pulsante 'Continua'."
                            Dim testo2 As String = ""
                            prep_cons.p_cons8(testo1, 100, 12, 10, 1, True, testo2, 0)
                            Dim m As Integer = 380, l As Integer = 540, distx As Integer = 10, disty As Integer = 110, colore As System.Drawing.Color = Color.LightSeaGreen, bordo As Boolean = True
                            prep_disegno.p_foglio_dis_6(m, l, distx, disty, colore, bordo)
                            MainForm.p.Refresh()
                            distx = 20
                            disty = 360
                            Dim colonne As Integer = 20, righe As Integer = 20, spess_col As Integer = 17, spess_righ As Integer = 26, dim_col As Integer = 5, dim_righ As Integer = 5, col As System.Drawing.Color = Color.Black, style_icro As Integer = 1
                            prep_disegno.p_reticolo(distx, disty, colonne, righe, spess_col, spess_righ, dim_col, dim_righ, col, style_icro)
                            Dim x1 As Object = 160, x2 As Object = 280, x3 As Object = 400, y1 As Object = 340, y2 As Object = 132, y3 As Object = 340
                            Dim dx() As Object = {x1, x2, x3}, dy() As Object = {y1, y2, y3}
                            Dim colore2 As System.Drawing.Color = Color.Red, spess1 As Integer = 3
                            prep_disegno.DrawPolylineAlt(dx, dy, colore2, spess1)
                            '----------------------------------(scrive nomi punti)------------
                            x1 = x1 - 30
                            ' Label offsets as in esercizio03: B's letter goes to (265, 102), A's
                            ' to (130, 340) and C's to (410, 340).
                            x2 = x2 - 15
                            x3 = x3 + 10
                            y1 = y1
                            y2 = y2 - 30
                            y3 = y3
                            dx = {x1, x2, x3}
                            dy = {y1, y2, y3}
                            Dim testo() As String = {"A", "B", "C"}
                            Dim carattere() As Font = {New System.Drawing.Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            Dim col_c() As Brush = {Brushes.Black}
                            prep_disegno.p_testo3_7(dx, dy, testo, carattere, col_c)
                            ' Tags are 105 wide here while calc_posx keeps the four-tag spacing of
                            ' 130.
                            Dim dimx() As Integer = {105}, dimy() As Integer = {30}
                            dx = ExerciseEngine.calc_posx(1, 130, 1, 4)
                            dy = ExerciseEngine.calc_posy(500, 38, 1, 4)
                            ' Tag order fixes r_c_tab1: 1 = AB, 2 = BC, 3 = AC, 4 = P.
                            Dim colore3() As System.Drawing.Color = {Color.Yellow}, col_bordo() As System.Drawing.Color = {Color.Black}, testo_tab() As String = {"AB = .. cm", "BC = .. cm", "AC = .. cm", "P = .. cm"}
                            Dim carattere1() As Font = {New System.Drawing.Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            prep_tx.p_t8(dimy, dimx, testo_tab, dx, dy, colore3, col_bordo, carattere1)
                            attiva.att_niente()
                        End If
                    Case Is > 1

                        attiva.att_niente()
                End Select
            ' Step 2 asks for AB; the prompt reminds the user that an equilateral triangle has
            ' three equal sides, so all three answers are 12.
            Case 2
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il primo cartellino giallo con la misura del segmento AB . Ti ricordo che il triangolo equilatero ha 3 lati lunghi uguali."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"12"}, r_c_tab1() As Integer = {1}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 3 asks for BC, expected 12 like AB.
            Case 3
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il secondo cartellino giallo con la misura del segmento BC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"12"}, r_c_tab1() As Integer = {2}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 4 asks for AC, the base: 240 units, 12 cm.
            Case 4
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il terzo cartellino giallo con la misura del segmento AC ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            Dim num_tab1() As String = {"12"}, r_c_tab1() As Integer = {3}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
            ' Step 5 asks for the perimeter in tag 4.
            Case 5
                Select Case sotto_es
                    Case 1
                        If ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                            Dim testo As String = "Ora completa il quarto cartellino giallo con la misura del perimetro ."
                            prep_cons.p_cons2(testo, True)
                            MainForm.t_spieg.Text = spieg_scrivi_tab_mezzo_t_6

                            ' Expected P = 3 × 12 = 36.
                            Dim num_tab1() As String = {"36"}, r_c_tab1() As Integer = {4}, test() As Object = t8_t, c_text() As String = {" cm"}, testpos() As Integer = {2}
                            attiva_scrivi.att_scrivi_tab_mezzo_t_6(num_tab1, r_c_tab1, test, c_text, testpos, True)
                        End If
                    Case Is > 1
                        Call attiva_scrivi.att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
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
    ''' The path taken depends on MainForm.BackButton's visibility: when it is hidden, control goes
    ''' to ExercisePrep.p_schermo; when it is visible, n_intervento is reset,
    ''' ExerciseEngine.scarica_tutto runs and the current exercise is entered again through ritorno.
    ''' </summary>
    Public Sub inizio()

        ' Exit Sub keeps the second check from running in the same call, even if p_schermo leaves
        ' BackButton visible.
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
            Exit Sub
        End If
        If MainForm.BackButton.Visible = True Then

            ' n_intervento is zeroed before scarica_tutto and ritorno, so both run with it at 0.
            n_intervento = 0
            ' scarica_tutto runs first, so ritorno's dispatch to the exercise chosen by esercx
            ' happens after it.
            ExerciseEngine.scarica_tutto()
            Call ritorno()

        End If

    End Sub
    ''' <summary>
    ''' Sets up the whole set of exercises: step counts, the last exercise number and all counters,
    ''' then hands over to ExercisePrep.prep_intervento.
    ''' </summary>
    Public Sub prep_int()

        ' eserc(n) equals the number of ActivityStep cases in esercizioNN: 5, 6, 5, 6, 6 and 5 for
        ' exercises 1 to 6, one set-up step plus one step per tag. Keep the two in agreement when
        ' editing either.
        eserc(1) = 5
        eserc(2) = 6
        eserc(3) = 5
        eserc(4) = 6
        eserc(5) = 6
        eserc(6) = 5
        ' Entries 7 to 12 are set to 0.
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' ult_eserc = 6 is the last exercise with a non-zero eserc entry, and ritorno subtracts
        ' esercx from it to get the count shown in conta_es.
        ult_eserc = 6
        ' Start values are exercise 1, step 1, sotto_es 1 and sotto_sotto_es 1 with AttemptCount
        ' 0, the combination that selects esercizio01's set-up branch.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' All state is reset before ExercisePrep.prep_intervento is called, so it runs with the
        ' start values already in place.
        Call ExercisePrep.prep_intervento()
    End Sub
    ''' <summary>
    ''' Public wrapper that lets code outside the module reach the private ritorno; it changes no
    ''' state of its own.
    ''' </summary>
    Public Sub ritorno_int()

        Call ritorno()
    End Sub
    ''' <summary>
    ''' Dispatches to the exercise chosen by esercx after updating the remaining-exercise counter.
    ''' </summary>
    Private Sub ritorno()
        ' conta_es shows the exercises left after the current one: 6 - 1 = 5 on the first exercise
        ' and 6 - 6 = 0 on the sixth. The Integer result is assigned to text and converted to a
        ' string.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Only the exercise selected by esercx runs; a value outside 1 to 12 matches no case, so
        ' nothing is drawn, though conta_es has already been updated.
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
