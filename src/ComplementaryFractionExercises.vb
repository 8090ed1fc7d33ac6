''' <summary>
''' Runs a sequence of exercises on complementary fractions, where pupils find the part that
''' completes a whole. ritorno picks the exercise from esercx, and each exercise then branches on
''' the shared ActivityStep and sotto_es values. On the first sub-step, when memorizza yields
''' "inizio", an exercise clears the screen and writes its prompt. It then draws its circles, tags
''' and labels and hands the expected answers to att_scrivi_tab_t_3 or att_risposta_c. On later
''' sub-steps it only calls the checker again. prep_int sets up the module-wide counters for
''' exercise 1 step 1, and inizio either shows the start screen or returns to the current exercise.
''' </summary>
Module ComplementaryFractionExercises
    ''' <summary>
    ''' Multiple choice over four steps: a circle with quadri sectors has lati of them coloured, and
    ''' the pupil picks the uncoloured part from three labels.
    ''' </summary>
    Private Sub esercizio01()

        Select Case ActivityStep
            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        ' The screen is rebuilt only when the twelve-argument call yields
                        ' "inizio"; any other value leaves the current drawing as it is.
                        Dim tasto = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim scrivereb = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If tasto = "inizio" Then
                            ' scarica_es runs before any control for this step is created, so the
                            ' new prompt, sheet and choices are the only ones added here.
                            scarica_es()
                            Dim stringa As String
                            ' The outer Case already limits ActivityStep to 1 through 4, so
                            ' exactly one of these four assignments sets stringa.
                            If ActivityStep = 1 Then
                                stringa = "Di questo cerchio sono colorati 2/5 (due quinti). Quanto rimane ancora da " & _
                                    "colorare? Scegli la giusta risposta."
                            End If
                            If ActivityStep = 2 Then
                                stringa = "Di questo cerchio sono colorati 4/7 . Quanto rimane ancora da " & _
                                    "colorare? Scegli la giusta risposta."
                            End If
                            If ActivityStep = 3 Then
                                stringa = "Di questo cerchio sono colorati 3/8 . Quanto rimane ancora da " & _
                                    "colorare? Scegli la giusta risposta."
                            End If
                            If ActivityStep = 4 Then
                                stringa = "Di questo cerchio sono colorati 6/10 . Quanto rimane ancora da " & _
                                    "colorare? Scegli la giusta risposta."
                            End If
                            Dim stringa_cen = ""

                            p_cons8(stringa, 110, 14, 12, 9, True, stringa_cen, 1)
                            Dim pos_x, pos_y, off_x, off_y, bordi
                            pos_x = 490
                            pos_y = 560
                            off_x = 0
                            off_y = 110
                            bordi = True
                            p_foglio_dis_6(pos_x, pos_y, off_x, off_y, Color.White, bordi)
                            ' The panel is repainted right after the sheet is drawn and before the
                            ' sectored circle is added on top of it.
                            MainForm.p.Refresh()

                            Dim quadri, lati
                            ' Both lists follow the step order and must match the prompt, e.g.
                            ' step 3 gives 8 sectors with 3 coloured, the 3/8 of its text.
                            quadri = Choose(ActivityStep, 5, 7, 8, 10)
                            lati = Choose(ActivityStep, 2, 4, 3, 6)
                            Dim dim_cx, dim_cy, x, y, dim_cb
                            dim_cx = 270
                            dim_cy = 120
                            x = 100
                            y = quadri
                            dim_cb = lati
                            p_cerchio_sett(dim_cx, dim_cy, x, y, dim_cb)

                            ' stringa0 holds the correct complement, quadri minus lati over
                            ' quadri: at step 1, 5 - 2 = 3 gives "3 / 5". The other two strings
                            ' are distractors.
                            Dim stringa0 = Choose(ActivityStep, "3 / 5", "3 / 7", "5 / 8", "4 / 10")
                            Dim stringa1 = Choose(ActivityStep, "3 / 3", "3 / 3", "5 / 5", "4 / 4")
                            Dim stringa2 = Choose(ActivityStep, "3", "3", "5", "4")
                            Dim st_e
                            ' The order moves the correct label stringa0 to position 1, 2, 3 and 1
                            ' for steps 1 to 4, so the pupil cannot learn a fixed slot.
                            If ActivityStep = 1 Then
                                st_e = {stringa0, stringa1, stringa2}
                            End If
                            If ActivityStep = 2 Then
                                st_e = {stringa1, stringa0, stringa2}
                            End If
                            If ActivityStep = 3 Then
                                st_e = {stringa2, stringa1, stringa0}
                            End If
                            If ActivityStep = 4 Then
                                st_e = {stringa0, stringa1, stringa2}
                            End If
                            ' These variables are untyped, so they can change from the numbers
                            ' used for the sheet to the one-element arrays PrepareChoices
                            ' receives.
                            pos_y = {180}
                            pos_x = {60}
                            off_x = calc_posx(5, 180, 1, 3)
                            off_y = calc_posy(530, 60, 1, 3)
                            Dim altezza = 18
                            Dim labels = st_e

                            PrepareChoices(pos_x, pos_y, off_x, off_y, altezza, labels)

                            ' SharedIndex is a module-wide variable. The three choice cells are
                            ' raised so they sit above the circle drawn before them.
                            For SharedIndex = 1 To 3
                                Cells(SharedIndex).BringToFront()
                            Next

                            ' This index must agree with the st_e order above: 1, 2, 3, 1.
                            ' Changing one without the other marks a wrong label as correct.
                            Dim rispposta_esatta = Choose(ActivityStep, 1, 2, 3, 1)
                            att_risposta_c(rispposta_esatta, True)
                        End If
                    ' On later sub-steps nothing is redrawn; the checker is armed again with the
                    ' same correct index.
                    Case Is > 1
                        Dim rispposta_esatta = Choose(ActivityStep, 1, 2, 3, 1)
                        att_risposta_c(rispposta_esatta, True)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Each step shows a circle with lati of quadri sectors coloured, and the pupil writes the
    ''' missing fraction in one yellow tag. At step 2, for example, 2 of 7 are coloured and 5/7 is
    ''' expected.
    ''' </summary>
    Private Sub esercizio02()

        Select Case ActivityStep
            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        Dim tasto = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim scrivereb = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If tasto = "inizio" Then
                            scarica_es()
                            Dim stringa As String = "Scrivi nel cartellino la frazione che manca per completare l'intero."

                            ' spieg_scrivi_tab_t_3_fraz is passed to p_cons8 next to the prompt,
                            ' the same text the other written-answer exercises use.
                            Dim stringa_cen = spieg_scrivi_tab_t_3_fraz

                            p_cons8(stringa, 110, 14, 12, 9, True, stringa_cen, 1)
                            Dim pos_x, pos_y, off_x, off_y, bordi
                            pos_x = 390
                            pos_y = 560
                            off_x = 0
                            off_y = 110
                            bordi = True
                            p_foglio_dis_6(pos_x, pos_y, off_x, off_y, Color.White, bordi)
                            MainForm.p.Refresh()

                            Dim quadri, lati
                            quadri = Choose(ActivityStep, 5, 7, 8, 10)
                            lati = Choose(ActivityStep, 4, 2, 7, 8)
                            Dim dim_cx, dim_cy, x, y, dim_cb
                            dim_cx = 280
                            dim_cy = 150
                            x = 130
                            y = quadri
                            dim_cb = lati
                            p_cerchio_sett(dim_cx, dim_cy, x, y, dim_cb)

                            ' The variables used for the sheet and the circle are reused here to
                            ' place and size the single answer tag.
                            off_x = 250
                            off_y = 520
                            dim_cx = 50
                            dim_cy = 30
                            Dim colore_tasto As Color = Color.Yellow
                            ' Despite its name, altezza holds a Font here, whose size is scaled by
                            ' HeightScale.
                            Dim altezza = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim coloreb As Color = Color.Black
                            p_fraz_t7(off_x, off_y, dim_cx, dim_cy, "", "", colore_tasto, altezza, coloreb)
                            ' The expected fraction is quadri minus lati over quadri, e.g. step 4:
                            ' 10 - 8 = 2 gives 2/10.
                            Dim num = Choose(ActivityStep, "1", "5", "1", "2")
                            Dim den = Choose(ActivityStep, "5", "7", "8", "10")
                            ' pos and testi are paired by index, so position 1 expects num and
                            ' position 2 expects den.
                            Dim pos = {1, 2}
                            Dim testi = {num, den}
                            att_scrivi_tab_t_3(testi, pos, Table7Cells, True)
                        End If
                    Case Is > 1
                        ' Later sub-steps pass zeros, so no new expected texts are supplied from
                        ' here.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Each step shows a circle and a tag equation: a filled tag lati/quadri, a blank tag, and the
    ''' text "+ = 1". The pupil completes the blank tag.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        Dim tasto = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim scrivereb = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If tasto = "inizio" Then
                            scarica_es()
                            Dim stringa As String
                            If ActivityStep = 1 Then
                                stringa = "Quale frazione devo aggiungere per ottenere l'intero? Completa " & _
                                    "l'operazione del cartellino giallo."
                            End If
                            If ActivityStep > 1 Then
                                stringa = "Completa il cartellino."
                            End If
                            Dim stringa_cen = spieg_scrivi_tab_t_3_fraz

                            p_cons8(stringa, 110, 14, 12, 9, True, stringa_cen, 1)
                            Dim pos_x, pos_y, off_x, off_y, bordi
                            pos_x = 390
                            pos_y = 560
                            off_x = 0
                            off_y = 110
                            bordi = True
                            p_foglio_dis_6(pos_x, pos_y, off_x, off_y, Color.White, bordi)
                            MainForm.p.Refresh()

                            Dim quadri, lati
                            ' Step 1, for example, gives 7 sectors with 5 coloured, so the first
                            ' tag reads 5/7 and the answer is 2/7.
                            quadri = Choose(ActivityStep, 7, 7, 8, 8)
                            lati = Choose(ActivityStep, 5, 6, 6, 7)
                            Dim dim_cx, dim_cy, x, y, dim_cb
                            dim_cx = 270
                            dim_cy = 120
                            x = 100
                            y = quadri
                            dim_cb = lati
                            p_cerchio_sett(dim_cx, dim_cy, x, y, dim_cb)
                            off_x = 200
                            off_y = 504
                            dim_cx = 40
                            dim_cy = 25
                            Dim tes1, tes2
                            tes1 = lati
                            tes2 = quadri
                            Dim colore_tasto As Color = Color.Yellow
                            Dim altezza = New Font("courier new", 14 * HeightScale, FontStyle.Bold)
                            Dim coloreb As Color = Color.Black
                            ' The first tag is prefilled with lati over quadri. It only shows the
                            ' given fraction, and no answer position points at it.
                            p_fraz_t7_2(off_x, off_y, dim_cx, dim_cy, tes1, tes2, colore_tasto, altezza, coloreb)

                            ' The second tag starts empty and takes the answer; it lies 80 to the
                            ' right of the first, leaving room for the "+" of the label.
                            off_x = 280
                            off_y = 504
                            dim_cx = 40
                            dim_cy = 25
                            tes1 = ""
                            tes2 = ""
                            colore_tasto = Color.Yellow
                            altezza = New Font("courier new", 14 * HeightScale, FontStyle.Bold)
                            coloreb = Color.Black
                            p_fraz_t7_2(off_x, off_y, dim_cx, dim_cy, tes1, tes2, colore_tasto, altezza, coloreb)


                            ' Cells 3 and 4 are the positions passed as answers below, the fields
                            ' of the blank tag.
                            Table7Cells(3).textalign = 2
                            Table7Cells(4).textalign = 2
                            ' Two labels are built: the first carries the text, and the second is
                            ' empty and gets con_linea 1.
                            pos_y = {40, 60}
                            pos_x = {200, 202}
                            off_x = {190, 189}
                            off_y = {510, 500}
                            ' The blank spaces in the text leave room for the tags, so "+" falls
                            ' between them and "= 1" after the second.
                            Dim labels = {"   +   = 1", ""}
                            Dim altezza1 = {New Font("courier new", 20 * HeightScale, FontStyle.Bold)}
                            Dim font_lab = {2}
                            Dim con_linea = {0, 1}
                            Dim colore_fondo As Color() = {Color.Yellow}
                            Dim coloreb1 As Color() = {Color.Black}
                            ApplyLabelLayoutWithText(pos_y, pos_x, labels, off_x, off_y, altezza1, font_lab, con_linea, colore_fondo, coloreb1)

                            ' Cells are raised first and strip lines after, so the lines end up
                            ' above the cells, because each BringToFront puts its control on top.
                            For SharedIndex = 1 To 4
                                Table7Cells(SharedIndex).bringtofront()
                            Next

                            For SharedIndex = 1 To 2
                                StripLines(SharedIndex).bringtofront()
                            Next
                            ' The cell borders are removed so the tags blend with the yellow label
                            ' behind them.
                            For SharedIndex = 1 To 4
                                Table7Cells(SharedIndex).BorderStyle = BorderStyle.None
                            Next
                            Dim pos As Integer()
                            pos = {3, 4}
                            ' The answers are quadri minus lati: 7-5=2, 7-6=1, 8-6=2, 8-7=1, over
                            ' 7, 7, 8, 8.
                            Dim num = Choose(ActivityStep, "2", "1", "2", "1")
                            Dim den = Choose(ActivityStep, "7", "7", "8", "8")

                            Dim testi = {num, den}
                            att_scrivi_tab_t_3(testi, pos, Table7Cells, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Six equations with no drawing: a left column of filled tags, a right column of blank tags,
    ''' and "+ = 1" labels. Each blank must complete its filled partner.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        Dim tasto = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim scrivereb = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If tasto = "inizio" Then
                            scarica_es()
                            Dim stringa As String
                            If ActivityStep = 1 Then
                                stringa = "Quale frazione si deve aggiungere per ottenere l'intero? Completa " & _
                                    "l'operazione del cartellino giallo senza l'aiuto del disegno."
                            End If
                            If ActivityStep > 1 Then
                                stringa = "Completa il cartellino."
                            End If
                            Dim stringa_cen = spieg_scrivi_tab_t_3_fraz

                            p_cons8(stringa, 110, 14, 12, 9, True, stringa_cen, 1)


                            Dim den, num
                            Dim off_x, off_y
                            ' b counts from 1 for Choose, while the offset arrays are read at b -
                            ' 1 because they are zero-based.
                            For b = 1 To 6 'cartellini con risposte
                                den = Choose(b, "2", "3", "3", "4", "4", "8")
                                num = Choose(b, "1", "1", "2", "1", "3", "5")
                                ' The offsets are recomputed on every pass with the same
                                ' arguments, so each pass reads a different element of identical
                                ' arrays.
                                off_x = calc_posx(138, 68, 6, 1)
                                off_y = calc_posy(124, 70, 6, 1)
                                p_fraz_t7_2(off_x(b - 1), off_y(b - 1), 40, 25, num, den, Color.Yellow, New Font("courier new", 12 * HeightScale, FontStyle.Bold), Color.Black)
                            Next b
                            ' This second column, 72 to the right of the first, holds the tags the
                            ' pupil fills in.
                            For c = 1 To 6 'cartellini senza risposte
                                off_x = calc_posx(210, 68, 6, 1)
                                off_y = calc_posy(124, 70, 6, 1)
                                p_fraz_t7_2(off_x(c - 1), off_y(c - 1), 40, 25, "", "", Color.Yellow, New Font("courier new", 12 * HeightScale, FontStyle.Bold), Color.Black)
                            Next c

                            Dim a_or = {40}
                            Dim a_of = {208}

                            off_x = calc_posx(121, 68, 6, 1)
                            off_y = calc_posy(130, 70, 6, 1)
                            Dim labels = {"   +   = 1", "   +   = 1", "   +   = 1", "   +   = 1", "   +   = 1", "   +   = 1"}
                            Dim altezza1 = {New Font("courier new", 20 * HeightScale, FontStyle.Bold)}
                            Dim font_lab = {2}
                            Dim con_linea = {0}
                            Dim coloreb1 As Color() = {Color.Black}
                            Dim colore_fondo As Color() = {Color.Yellow}


                            ApplyLabelLayoutWithText(a_or, a_of, labels, off_x, off_y, altezza1, font_lab, con_linea, colore_fondo, coloreb1)

                            ' A second call adds one empty label with con_linea 1, the same
                            ' pairing esercizio03 uses for its second label.
                            a_or = {60}
                            a_of = {210}
                            off_x = calc_posx(120, 68, 6, 1)
                            off_y = calc_posy(120, 70, 6, 1)
                            labels = {""}
                            altezza1 = {New Font("courier new", 20 * HeightScale, FontStyle.Bold)}
                            font_lab = {2}
                            con_linea = {1}
                            coloreb1 = {Color.Black}
                            colore_fondo = {Color.Yellow}

                            ApplyLabelLayoutWithText(a_or, a_of, labels, off_x, off_y, altezza1, font_lab, con_linea, colore_fondo, coloreb1)


                            ' As in esercizio03, cells are raised before strip lines so the lines
                            ' stay on top.
                            For SharedIndex = 1 To 30
                                Table7Cells(SharedIndex).bringtofront()
                            Next

                            For SharedIndex = 1 To 12
                                StripLines(SharedIndex).bringtofront()
                            Next

                            For SharedIndex = 1 To 30
                                Table7Cells(SharedIndex).borderstyle = BorderStyle.None
                            Next
                            For SharedIndex = 1 To 30
                                Table7Cells(SharedIndex).textalign = 2
                            Next


                            ' r interleaves each numerator with its denominator, giving pairs that
                            ' complete the shown tags: 1/2+1/2, 1/3+2/3, 2/3+1/3, 1/4+3/4,
                            ' 3/4+1/4, 5/8+3/8.
                            Dim numeratori, denominatori, r, e
                            numeratori = {"1", "2", "1", "3", "1", "3"}
                            denominatori = {"2", "3", "3", "4", "4", "8"}
                            r = {numeratori(0), denominatori(0), numeratori(1), denominatori(1), numeratori(2), denominatori(2), numeratori(3), denominatori(3), numeratori(4), denominatori(4), numeratori(5), denominatori(5)}
                            ' The positions start at 13, after the twelve cells of the six
                            ' prefilled tags, so the answers target the blank column created
                            ' second. This matches positions 3 and 4 for the second tag in
                            ' esercizio03.
                            e = {13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}

                            att_scrivi_tab_t_3(r, e, Table7Cells, True)

                            att_scrivi_tab_t_3(0, 0, 0, 0)
                        End If
                    Case Is > 1
                        ' Later sub-steps call the checker with Table7Cells but no answer texts or
                        ' positions.
                        att_scrivi_tab_t_3(0, 0, Table7Cells, 0)
                End Select

        End Select


    End Sub
    ''' <summary>
    ''' There is a single step: eight written questions ask for the complement of a given fraction,
    ''' each with an empty tag beside it.
    ''' </summary>
    Private Sub esercizio05()

        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim tasto = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        Dim scrivereb = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
                        If tasto = "inizio" Then
                            scarica_es()
                            Dim stringa As String = "La frazione che si deve aggiungere per completare un intero " _
                                & "si chiama frazione COMPLEMENTARE. Rispondi alle domande con una frazione."

                            Dim stringa_cen = spieg_scrivi_tab_t_3_fraz

                            ' Unlike the other exercises, p_cons8 gets 90 and 1 here instead of
                            ' 110 and 9.
                            p_cons8(stringa, 90, 14, 12, 1, True, stringa_cen, 1)

                            Dim Qd1 = "Qual è la frazione complementare di 5/7"
                            Dim Qd2 = "Qual è la frazione complementare di 6/8"
                            Dim Qd3 = "Qual è la frazione complementare di 9/11"
                            Dim Qd4 = "Qual è la frazione complementare di 14/15"
                            Dim Qd5 = "Qual è la frazione complementare di 10/20"
                            Dim Qd6 = "Qual è la frazione complementare di 11/13"
                            Dim Qd7 = "Qual è la frazione complementare di 2/100"
                            Dim Qd8 = "Qual è la frazione complementare di 1/100"

                            Dim n_l, n_c
                            Dim pos_x, pos_y, off_x, off_y
                            Dim labels, lab_font, cb
                            Dim colore_fondo() As Color
                            n_l = {1}
                            n_c = {0}
                            cb = {Color.Black}
                            lab_font = {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                            pos_y = {450}
                            pos_x = {40}
                            ' The eight questions go into one labels array and are placed by one
                            ' ApplyCompactLabelLayout call, with offsets for 8 rows.
                            labels = {Qd1, Qd2, Qd3, Qd4, Qd5, Qd6, Qd7, Qd8}
                            off_x = calc_posx(5, 200, 8, 1)
                            off_y = calc_posy(110, 62, 8, 1)
                            colore_fondo = {Color.Transparent}

                            ApplyCompactLabelLayout(pos_x, pos_y, labels, off_x, off_y, lab_font, n_l, n_c, cb, colore_fondo)
                            Dim alt
                            ' One blank tag is added per question, in the same order, so tag b
                            ' belongs to question b.
                            For b = 1 To 8 'numeri
                                off_x = calc_posx(460, 68, 8, 1)
                                off_y = calc_posy(100, 62, 8, 1)
                                alt = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                                p_fraz_t7(off_x(b - 1), off_y(b - 1), 46, 25, "", "", Color.Yellow, alt, Color.Black)

                            Next
                            Dim testo1
                            ' Each answer is denominator minus numerator over the same
                            ' denominator: 7-5=2 gives 2/7, 20-10=10 gives 10/20 unreduced, and
                            ' 100-1=99 gives 99/100.
                            testo1 = {"2", "2", "2", "1", "10", "2", "98", "99"}
                            Dim testo2
                            testo2 = {"7", "8", "11", "15", "20", "13", "100", "100"}
                            Dim pos, testi
                            ' The sixteen positions cover two cells per tag, and testi interleaves
                            ' numerator and denominator to match them.
                            pos = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16}
                            testi = {testo1(0), testo2(0), testo1(1), testo2(1), testo1(2), testo2(2), testo1(3), testo2(3), _
                                       testo1(4), testo2(4), testo1(5), testo2(5), testo1(6), testo2(6), testo1(7), testo2(7)}
                            att_scrivi_tab_t_3(testi, pos, Table7Cells, True)


                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' This body is empty, so when ritorno reaches esercx 8 nothing is drawn or checked. The same
    ''' holds for esercizio09 to esercizio12.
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
    ''' A hidden back button leads to p_schermo. A visible one resets n_intervento, clears
    ''' everything with scarica_tutto, then redraws the exercise held in esercx through ritorno.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then 'azioni quando si torna all'home page
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub


    ''' <summary>
    ''' Resets the exercise table and the position counters to exercise 1, step 1, sub-step 1 before
    ''' prep_intervento runs. Slots 6 to 12 are set to 0.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 4
        eserc(2) = 4
        eserc(3) = 4
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' ult_eserc is 5, the last exercise with a body, and ritorno uses it for the
        ' remaining-count display.
        ult_eserc = 5
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' prep_intervento is called only after every counter above is reset, so it starts from
        ' exercise 1.
        prep_intervento()
    End Sub

    ''' <summary>
    ''' A public entry point to the private ritorno, for redrawing the current exercise.
    ''' </summary>
    Public Sub ritorno_int()

        ritorno()
    End Sub

    Private Sub ritorno()

        ' Shows how many exercises are left after the current one: with ult_eserc 5 and esercx 2
        ' it shows 3, and at exercise 5 it shows 0.
        MainForm.conta_es.Text = ult_eserc - esercx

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
            ' For esercx 6 and 7 no exercise is called, so nothing is drawn.
            Case 6

            Case 7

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
