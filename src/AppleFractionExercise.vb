' Runs two fraction exercises built on strip diagrams, chosen by ActivityStep and the sub-step
' sotto_es. On the first sub-step, when ExerciseEngine.memorizza returns "inizio", each routine
' shows an instruction, draws strips, places yellow fraction cards with a fraction-bar image, and
' registers the expected answers. Later sub-steps only repeat the answer call. esercizio01 has the
' learner type the fraction for each of eight strips, and esercizio02 has them pick the strip that
' matches a shown fraction. Both use SharedIndex as their loop counter.
Partial Module AppleFractionExercise

    ''' <summary>
    ''' Only ActivityStep 1 is handled here, so any other step draws and checks nothing.
    ''' </summary>
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                    Case "inizio"
                        p_cons8("Osserva queste strisce e scrivi nei cartellini a fianco quanta parte di striscia è colorata (il primo cartellino è già stato completato come esempio).", 95, 14, 12, 0, True, "Dopo ogni cifra inserita premere 'Invio'.", 1)
                        ' The second array is the coloured parts and the first is the parts per
                        ' strip, so strip 3 shows 2 of 4 parts.
                        p_strisce_fraz(1, 110, 8, 30, 500, 60, {2, 3, 4, 5, 2, 3, 4, 9}, {1, 1, 2, 4, 2, 2, 3, 3}, Color.White, Color.Magenta)

                        ' This is the numerator row, and only its first card is pre-filled, as the
                        ' worked example 1/2 for strip 1.
                        PrepareLabels7({22}, {32}, {"1", "", "", "", "", "", "", ""}, ExerciseEngine.calc_posx(515, 68, 8, 1), ExerciseEngine.calc_posy(104, 60, 8, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})

                        PrepareLabels7({22}, {32}, {"2", "", "", "", "", "", "", ""}, ExerciseEngine.calc_posx(515, 68, 8, 1), ExerciseEngine.calc_posy(130, 60, 8, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                        PrepareImage({1}, {20}, ExerciseEngine.calc_posx(516, 70, 8, 1), ExerciseEngine.calc_posy(127, 60, 8, 1), {mag_imm_picturebox(88).image}, {PictureBoxSizeMode.StretchImage}, New Integer(0) {})
                        Dim pos_x As Object = ExerciseEngine.calc_posx(511, 70, 8, 1)
                        ApplyLabelLayoutWithText({54}, {40}, {"", "", "", "", "", "", "", ""}, pos_x, ExerciseEngine.calc_posy(100, 60, 8, 1), {New Font("arial", 12 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Yellow}, {Color.Black})

                        ' Cells 1–8 are the numerator cards and cells 9–16 the denominator cards,
                        ' so all sixteen are borderless and drawn above the strips.
                        For SharedIndex = 1 To 16
                            Table7Cells(SharedIndex).borderstyle = 0
                        Next SharedIndex
                        For SharedIndex = 1 To 16
                            Table7Cells(SharedIndex).BringToFront()

                        Next

                        ' pos_x holds eight positions, so UBound plus one raises exactly the eight
                        ' fraction-bar lines.
                        For SharedIndex = 1 To UBound(pos_x) + 1
                            StripLines(SharedIndex).BringToFront()
                        Next
                        ' Answers and cells pair by position: "1" goes to cell 2 and "3" to cell
                        ' 10, giving 1/3 for strip 2. Cells 1 and 9 are left out because they hold
                        ' the example.
                        att_scrivi_tab_mezzo_t_6({"1", "3", "2", "4", "4", "5", "2", "2", "2", "3", "3", "4", "3", "9"}, {2, 10, 3, 11, 4, 12, 5, 13, 6, 14, 7, 15, 8, 16}, Table7Cells, {"", "", "", "", "", "", "", "", "", "", "", "", "", ""}, New Integer(13) {}, True)


                End Select
            ElseIf sotto_es > 1 Then
                ' Later sub-steps call the routine with all-zero arguments instead of a new answer
                ' set.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If

    End Sub
    Private Sub esercizio02()
        ' The condition is true for ActivityStep 1 through 8. Each Choose list below has eight
        ' entries, one per step.
        If Not (ActivityStep <> 1 AndAlso ActivityStep <> 2 AndAlso ActivityStep <> 3 AndAlso ActivityStep <> 4 AndAlso ActivityStep <> 5 AndAlso ActivityStep <> 6 AndAlso ActivityStep <> 7) OrElse ActivityStep = 8 Then
            If sotto_es = 1 Then
                Select Case ExerciseEngine.memorizza(, , , , , , , , , , , True)
                    Case "inizio"
                        ExerciseEngine.scarica_es()
                        If ActivityStep = 1 Then
                            Call p_cons8("Tra queste strisce, che non sono suddivise, trova quella  che rappresenta la frazione scritta nel cartellino giallo ed indicala schiacciando il pulante che c'è a fianco di ogni striscia.", 95, 14, 12, 0, True, "", 1)
                        ElseIf ActivityStep > 1 Then
                            Call p_cons8("Individua la stricia giusta.", 95, 14, 12, 0, True, "", 1)
                        End If
                        ' Here the first array gives the coloured parts and the second the parts
                        ' per strip. At step 2 the fifth strip gets 1 and 3, which matches the
                        ' card fraction 1/3 and the expected answer 5.
                        p_strisce_fraz60_bis(50, 110, 6, 40, 8, 70, {Choose(ActivityStep, 1, 8, 6, 1, 2, 2, 7, 1), Choose(ActivityStep, 1, 3, 4, 1, 3, 1, 6, 1), Choose(ActivityStep, 1, 1, 3, 1, 1, 3, 2, 1), Choose(ActivityStep, 1, 1, 3, 2, 4, 3, 7, 9), Choose(ActivityStep, 4, 1, 1, 3, 3, 1, 7, 2), Choose(ActivityStep, 1, 1, 1, 3, 2, 3, 1, 2)}, {Choose(ActivityStep, 2, 9, 8, 8, 5, 3, 10, 10), Choose(ActivityStep, 4, 4, 7, 9, 5, 3, 10, 9), Choose(ActivityStep, 3, 2, 5, 4, 5, 3, 5, 8), Choose(ActivityStep, 6, 10, 4, 4, 5, 4, 8, 10), Choose(ActivityStep, 5, 3, 3, 5, 10, 10, 9, 3), Choose(ActivityStep, 10, 7, 7, 4, 2, 10, 5, 9)}, Color.White, Color.Magenta)

                        For SharedIndex = 1 To 360
                            l3_t(SharedIndex).BringToFront()
                        Next


                        PrepareLabels7({22}, {32}, {Choose(ActivityStep, 1, 1, 1, 1, 2, "1", 1, 2)}, ExerciseEngine.calc_posx(102, 68, 1, 1), ExerciseEngine.calc_posy(532, 60, 1, 1), {Color.Yellow}, {Color.Black}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                        PrepareLabels7({22}, {32}, {Choose(ActivityStep, 2, 3, 7, 4, 2, 10, 5, 3)}, ExerciseEngine.calc_posx(102, 68, 1, 1), ExerciseEngine.calc_posy(560, 60, 1, 1), {Color.Yellow}, {Color.Black}, New Font() {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
                        PrepareImage({2}, {28}, ExerciseEngine.calc_posx(105, 70, 1, 1), ExerciseEngine.calc_posy(556, 60, 1, 1), {mag_imm_picturebox(88).image}, {PictureBoxSizeMode.StretchImage}, New Integer(0) {})
                        Dim pos_x As Object = ExerciseEngine.calc_posx(98, 70, 1, 1)
                        ApplyLabelLayoutWithText({54}, {40}, {""}, pos_x, ExerciseEngine.calc_posy(530, 60, 1, 1), {New Font("arial", 12 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Yellow}, {Color.Black})

                        For SharedIndex = 1 To 1
                            Table7Cells(SharedIndex).borderstyle = 0
                        Next SharedIndex
                        For SharedIndex = 1 To 1
                            Table7Cells(SharedIndex).BringToFront()

                        Next
                        For SharedIndex = 1 To UBound(pos_x) + 1
                            StripLines(SharedIndex).BringToFront()
                        Next

                        ' Six answer buttons start at the strips' vertical position 110, and their
                        ' values 1 to 6 name the strip beside each one.
                        PrepareChoices({40}, {40}, ExerciseEngine.calc_posx(1, 180, 6, 1), ExerciseEngine.calc_posy(110, 70, 6, 1), 18, {1, 2, 3, 4, 5, 6})
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        ' The expected value is the index of the strip with the card's fraction.
                        ' At step 1 it is 1, because strip 1 is 1 of 2 parts and the card reads
                        ' 1/2.
                        att_risposte_c({Choose(ActivityStep, 1, 5, 6, 3, 6, 5, 6, 5)}, True)
                End Select
            ElseIf sotto_es > 1 Then
                ' Later sub-steps register the same expected strip again without redrawing
                ' anything.
                att_risposte_c({Choose(ActivityStep, 1, 5, 6, 3, 6, 5, 6, 5)}, True)
            End If
        End If

    End Sub
End Module
