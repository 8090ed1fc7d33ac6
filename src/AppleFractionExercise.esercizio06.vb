' Runs a fourteen-step activity in which the pupil colours a stated fraction of a grid of candle
' images and then confirms with OK. The method is entered again for each event. ActivityStep
' chooses the step and sotto_es chooses the phase inside it. Phase 1 waits for an "inizio" event,
' calls scarica_es, and lays out the instructions, the image grid and the two fraction cells
' before moving to phase 2. In phase 2, mouse events recolour tagged images, and an "ok" event
' counts the cyan ones against the step's target, calling errore or esatto followed by p_inizio(3,
' True). In phase 3 an "inizio" event is handed to fine; every event value comes from memorizza,
' picked by which optional parameter is passed True.
Partial Module AppleFractionExercise


    ''' <summary>
    ''' All fourteen steps share one shape and differ only in grid size, image count N, the pair t1
    ''' and t2, and the literal target checked on OK. In every step the target equals N × t1 / t2.
    ''' For example, step 7 uses 12 images and "2" over "3", so 12 × 2 / 3 = 8. Keep this relation
    ''' when adding or editing a step, or a correct colouring will be rejected.
    ''' </summary>
    Private Sub esercizio06()
        ' An ActivityStep outside 1 to 14 matches no branch, so the call returns without touching
        ' the form or sotto_es.
        Select Case ActivityStep

            'marcatura etichette 
            Case 1
                ' A sotto_es value other than 1, 2 or 3 matches nothing here, so events are
                ' ignored until it is set back into range.
                Select Case sotto_es
                    Case 1
                        ' The value read with the twelfth optional argument set to True is
                        ' compared with "inizio", "f" and "ok" across the phases, so it acts as
                        ' the event kind for every branch.
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        ' Any event other than "inizio" leaves sotto_es at 1. The whole layout is
                        ' therefore built once, on the first "inizio", and earlier clicks or moves
                        ' do nothing.
                        If e = "inizio" Then
                            ' scarica_es is called before any control of this step is created, and
                            ' it runs only on the "inizio" path.
                            scarica_es()
                            ' The note about fourteen repetitions matches the fourteen
                            ' ActivityStep branches of this method. Only step 1's instruction
                            ' carries it; steps 2 to 14 use the shorter text.
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino (14 volte la stessa consegna)."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            ' Step 1 passes 12 as the third argument where every later step passes
                            ' 14. The other arguments, including the help text aiut and the final
                            ' 2, are the same in all steps.
                            p_cons8(testo, 80, 12, 12, 1, True, aiut, 2)
                            ' imm, scala and num_im are parallel one-element arrays handed
                            ' together to p_im2, with one scale factor for the one image number.
                            Dim imm = New Integer(0) {}
                            ' The last two arguments, 2 and 6, multiply to 12, which is the bound
                            ' of the loops that prepare pt below. Every step keeps this product
                            ' equal to its loop bound and to the N used in its target.
                            Dim x = calc_posx(50, 60, 2, 6)
                            Dim y = calc_posy(200, 120, 2, 6)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            ' These loops assume pt(1) to pt(12) exist once p_im2 returns. White
                            ' is both the starting colour and what the right button restores, so a
                            ' freshly built grid counts zero cyan.
                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            ' Only controls tagged "marcato" react to painting in phase 2, so this
                            ' loop defines exactly which images the pupil can colour.
                            For b = 1 To 12
                                pt(b).Tag = "marcato"
                            Next
                            ' Nothing in this method re-enables these images. Their colour changes
                            ' only through the tag-checked branch in phase 2, which addresses them
                            ' through MainForm.Controls.
                            For c = 1 To 12
                                pt(c).enabled = False
                            Next
                            ' x and y are reused for the fraction cells at a fixed 450, 350 in
                            ' every step, unlike the grid, whose position comes from calc_posx and
                            ' calc_posy.
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' t1 and t2 are the two numbers given to p_fraz_t7. The OK check below
                            ' expects 12 × 1 / 2 = 6 cyan images, which is consistent with reading
                            ' them as 1 over 2.
                            Dim t1 = "1"
                            Dim t2 = "2"
                            Dim backc = Color.Yellow
                            ' The font size scales with HeightScale, so the 18 is the base size.
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            ' Blanking and disabling the start control while showing, enabling and
                            ' focusing OK moves the pupil from starting to answering. Focus also
                            ' puts keyboard focus on the OK button.
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' sotto_es is set only after the layout is complete, so phase 2 never
                            ' handles events against a partly built screen.
                            sotto_es = 2
                        End If
                    Case 2
                        ' Phase 2 reads four values per event: the event kind, a sub-kind compared
                        ' with mouse event names, a control key, and a mouse button value.
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        ' "f" events carry the mouse activity. Both "mousemove" and "mousedown"
                        ' are accepted, so sweeping across the grid with a button held recolours
                        ' every image passed over, not only the one first pressed.
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' tg is used as the key into MainForm.Controls. A control whose
                                ' Tag is not "marcato", such as anything not prepared by the loops
                                ' above, is left unchanged.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    ' The left button sets cyan and the right button restores
                                    ' white. A button value matching neither, such as the middle
                                    ' button or a plain move with no button held, changes nothing.
                                    ' Repainting an image already cyan is harmless.
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        ' OK recounts the grid from scratch each time. Only the final colours
                        ' matter, not how often an image was painted or cleared.
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 12
                                ' Only a BackColor equal to Color.Cyan adds to mat. White, or any
                                ' other colour an image might carry, adds nothing.
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly one of the two tests holds. With 5 or 7 cyan images errore
                            ' runs and sotto_es stays 2, so the pupil can adjust the grid and
                            ' press OK again. With exactly 6, esatto runs and then p_inizio(3,
                            ' True).
                            If mat <> 6 Then errore()
                            If mat = 6 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        ' Phase 3 looks only at the event kind. An "inizio" passes control to
                        ' fine, and any other event, including stray mouse activity, is ignored.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 2 uses a 4 by 5 grid of 20 images, the largest in this method, with the pair 1
            ' and 2, so it wants 20 × 1 / 2 = 10 cyan images.
            Case 2

                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        ' As in step 1, only "inizio" builds this screen. The instruction text
                        ' drops the repetition note, and p_cons8 receives 14 as its third
                        ' argument.
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' Here 4 × 5 = 20, which matches the bound of 20 used by the three
                            ' preparation loops and by the counting loop.
                            Dim x = calc_posx(50, 60, 4, 5)
                            Dim y = calc_posy(200, 120, 4, 5)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            ' pt(1) to pt(20) are whitened, tagged and disabled. Steps with
                            ' smaller grids touch fewer entries, so anything above their bound
                            ' keeps whatever state it already had.
                            For SharedIndex = 1 To 20
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 20
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 20
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' The pair is again 1 and 2. Only the grid differs from step 1, so the
                            ' target doubles with the image count, from 6 to 10.
                            Dim t1 = "1"
                            Dim t2 = "2"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            ' Only this step brings Table7Cells(1) and Table7Cells(2) to the front
                            ' of the z-order, so they draw above any control that overlaps them.
                            Table7Cells(1).bringtofront()
                            Table7Cells(2).bringtofront()
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        ' Painting follows the same rules as every step: only "f" events with a
                        ' mouse sub-kind, on a control tagged "marcato", change colour.
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            ' The count runs over all 20 entries, so an image outside the first 20
                            ' never counts even if it were cyan.
                            For SharedIndex = 1 To 20
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' With 9 or 11 cyan images errore is called and phase 2 continues.
                            ' Exactly 10 gives esatto and then p_inizio(3, True).
                            If mat <> 10 Then errore()
                            If mat = 10 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        ' Once p_inizio(3, True) has run, this step's grid and cells stay on the
                        ' form until the next "inizio" reaches fine.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 3 returns to the 2 by 6 grid of 12 images but uses the pair 1 and 3, so it
            ' wants 12 × 1 / 3 = 4 cyan images.
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' The arguments match step 1, 2 and 6, so the grid has 12 images and
                            ' the loops below stop at 12.
                            Dim x = calc_posx(50, 60, 2, 6)
                            Dim y = calc_posy(200, 120, 2, 6)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            ' Whitening here also clears any cyan left over from an earlier step
                            ' on the same pt entries, because the count only looks at colours.
                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 12
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 12
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            Dim t1 = "1"
                            ' Only the second number changes from step 1: "3" instead of "2",
                            ' which turns the target from 6 into 4 on the same twelve images.
                            Dim t2 = "3"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        ' An event whose kind is not "f" or "ok" falls through both tests, so
                        ' phase 2 simply waits for the next one.
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 12
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 4 of the 12 images must be cyan. For example, colouring one
                            ' full column of the 2 by 6 grid gives 2 and fails, while two full
                            ' columns give 4 and pass.
                            If mat <> 4 Then errore()
                            If mat = 4 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        ' Phase 3 is the same in every step: only an "inizio" event matters.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 4 uses a 3 by 6 grid of 18 images with the pair 1 and 3, so it wants 18 × 1 / 3
            ' = 6 cyan images.
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' Here 3 × 6 = 18, the bound shared by all four loops of this step.
                            Dim x = calc_posx(50, 60, 3, 6)
                            Dim y = calc_posy(200, 120, 3, 6)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            ' Eighteen entries are prepared, six more than in step 3 with the same
                            ' fraction, so the target rises from 4 to 6.
                            For SharedIndex = 1 To 18
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 18
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 18
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            Dim t1 = "1"
                            ' The pair 1 and 3 repeats step 3's fraction on a larger grid.
                            Dim t2 = "3"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' The Tag check uses the entry found by tg, so an image outside
                                ' pt(1) to pt(18) changes colour only if its Tag is already
                                ' "marcato".
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 18
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 6 of 18 cyan images pass. Colouring one full row of the 3 by
                            ' 6 grid gives 6, and any other count calls errore and keeps phase 2
                            ' open.
                            If mat <> 6 Then errore()
                            If mat = 6 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        ' A correct step 4 still waits for an "inizio" here before fine is called.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 5 uses a 2 by 8 grid of 16 images with the pair 1 and 4, so it wants 16 × 1 / 4
            ' = 4 cyan images.
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' Here 2 × 8 = 16, matching the loop bound of 16 below. Step 6 reaches
                            ' the same count with 4 and 4.
                            Dim x = calc_posx(50, 60, 2, 8)
                            Dim y = calc_posy(200, 120, 2, 8)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            ' These loops cover pt(1) to pt(16), so this grid and the 4 by 4 grid
                            ' of step 6 share the same entries.
                            For SharedIndex = 1 To 16
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 16
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 16
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            Dim t1 = "1"
                            ' The second number becomes "4", giving the first quarter in the
                            ' activity.
                            Dim t2 = "4"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            ' Any event sub-kind other than the two mouse names, even with kind
                            ' "f", leaves every colour untouched.
                            If cc = "mousemove" Or cc = "mousedown" Then
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 16
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 4 of 16 passes. For example, half of one row of eight gives
                            ' 4 and passes, while a full row of eight fails.
                            If mat <> 4 Then errore()
                            If mat = 4 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 6 uses a 4 by 4 grid of 16 images with the pair 1 and 4. The target stays 16 ×
            ' 1 / 4 = 4, the same as step 5 in a different arrangement.
            Case 6
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' The arguments 4 and 4 give 16 images, the same count as step 5's 2
                            ' and 8, so the loop bounds are unchanged.
                            Dim x = calc_posx(50, 60, 4, 4)
                            Dim y = calc_posy(200, 120, 4, 4)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 16
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 16
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 16
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            Dim t1 = "1"
                            ' The pair 1 and 4 is the same as in step 5, so only the layout
                            ' changes between the two steps.
                            Dim t2 = "4"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' The right button on a tagged image resets it to white, which is
                                ' how a pupil undoes extra colouring before pressing OK.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 16
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 4 cyan images pass, for example one full row of the 4 by 4
                            ' grid. Five or more fail.
                            If mat <> 4 Then errore()
                            If mat = 4 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 7 uses the 2 by 6 grid of 12 images with the pair 2 and 3, so it wants 12 × 2 /
            ' 3 = 8 cyan images. It is the first step where the first number is above 1.
            Case 7
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' These are the same arguments as steps 1, 3 and 11, giving 12 images.
                            Dim x = calc_posx(50, 60, 2, 6)
                            Dim y = calc_posy(200, 120, 2, 6)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 12
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 12
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' t1 becomes "2", which doubles the step 3 target of 4 on the same
                            ' grid to 8.
                            Dim t1 = "2"
                            Dim t2 = "3"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' Painting is unchanged here. Any count of presses or sweeps ends
                                ' in the same state, since each image is simply cyan or white.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 12
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 8 of 12 passes, leaving 4 white. Colouring all 12 gives 12
                            ' and fails, just as 4 would.
                            If mat <> 8 Then errore()
                            If mat = 8 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        ' After a correct answer, phase 3 of step 7 behaves exactly like that of
                        ' every other step.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 8 uses the 3 by 6 grid of 18 images with the pair 2 and 3, so it wants 18 × 2 /
            ' 3 = 12 cyan images.
            Case 8
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' Here 3 and 6 give 18 images, as in steps 4 and 12.
                            Dim x = calc_posx(50, 60, 3, 6)
                            Dim y = calc_posy(200, 120, 3, 6)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 18
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 18
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 18
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' The pair 2 and 3 repeats step 7's fraction on a grid half as large
                            ' again, so the target goes from 8 to 12.
                            Dim t1 = "2"
                            Dim t2 = "3"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' Each event recolours at most one control, the one named by tg.
                                ' Sweeping fills a region one event at a time.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 18
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 12 of 18 passes, which is four of the six columns of the 3
                            ' by 6 grid. The same literal 12 is the target in steps 9, 10 and 11,
                            ' reached from different counts and fractions.
                            If mat <> 12 Then errore()
                            If mat = 12 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 9 uses the 2 by 8 grid of 16 images with the pair 3 and 4, so it wants 16 × 3 /
            ' 4 = 12 cyan images.
            Case 9
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' The same 2 and 8 as step 5 give 16 images and a loop bound of 16.
                            Dim x = calc_posx(50, 60, 2, 8)
                            Dim y = calc_posy(200, 120, 2, 8)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 16
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 16
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 16
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' t1 "3" and t2 "4" ask for three quarters, leaving 16 − 12 = 4 images
                            ' white.
                            Dim t1 = "3"
                            Dim t2 = "4"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' Only pt entries tagged by the loops above qualify, so the
                                ' fraction cells created by p_fraz_t7 are not painted unless their
                                ' Tag is also "marcato".
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 16
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 12 of 16 passes. Colouring everything (16) or leaving two
                            ' white (14) both call errore.
                            If mat <> 12 Then errore()
                            If mat = 12 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 10 uses the 4 by 4 grid of 16 images with the pair 3 and 4, so it wants 16 × 3
            ' / 4 = 12 cyan images, as in step 9.
            Case 10
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' The arguments 4 and 4 repeat step 6's layout with the same 16-entry
                            ' loops.
                            Dim x = calc_posx(50, 60, 4, 4)
                            Dim y = calc_posy(200, 120, 4, 4)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 16
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 16
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 16
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' The pair 3 and 4 matches step 9, so steps 9 and 10 differ only in
                            ' arrangement.
                            Dim t1 = "3"
                            Dim t2 = "4"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' A move without a matching button value does nothing, so the
                                ' pupil can cross the grid freely between strokes.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 16
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 12 of 16 passes, for example three full rows of the 4 by 4
                            ' grid.
                            If mat <> 12 Then errore()
                            If mat = 12 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 11 uses the 2 by 6 grid of 12 images with the pair 3 and 3, so every image must
            ' be cyan: 12 × 3 / 3 = 12.
            Case 11
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' These arguments give the same 12-image grid as steps 1, 3 and 7.
                            Dim x = calc_posx(50, 60, 2, 6)
                            Dim y = calc_posy(200, 120, 2, 6)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 12
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 12
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' Both numbers are "3", so the whole grid is the answer.
                            Dim t1 = "3"
                            Dim t2 = "3"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' In this step the left button is the only way to reach the
                                ' target, and a single right-button touch on any image makes OK
                                ' fail.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 12
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' mat must equal all 12 entries. One image left white gives 11 and
                            ' calls errore.
                            If mat <> 12 Then errore()
                            If mat = 12 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 12 uses the 3 by 6 grid of 18 images with the pair 3 and 3, so all 18 must be
            ' cyan.
            Case 12
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' Here 3 and 6 give 18, the same grid as steps 4 and 8.
                            Dim x = calc_posx(50, 60, 3, 6)
                            Dim y = calc_posy(200, 120, 3, 6)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 18
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 18
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 18
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' Equal numbers again: 18 × 3 / 3 = 18.
                            Dim t1 = "3"
                            Dim t2 = "3"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' Painting follows the same rules as every step, so covering all
                                ' 18 images takes sweeps over all three rows.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 18
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' The target is the full 18. Any count below that calls errore and
                            ' keeps phase 2 open.
                            If mat <> 18 Then errore()
                            If mat = 18 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 13 uses the 2 by 8 grid of 16 images with the pair 4 and 4, so all 16 must be
            ' cyan.
            Case 13
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' These are the same 2 and 8 as steps 5 and 9, giving the 16-entry
                            ' loops below.
                            Dim x = calc_posx(50, 60, 2, 8)
                            Dim y = calc_posy(200, 120, 2, 8)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 16
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 16
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 16
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' "4" over "4" makes the whole grid the answer, as 3 over 3 did in
                            ' steps 11 and 12.
                            Dim t1 = "4"
                            Dim t2 = "4"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' Only tagged images change, so the count can never exceed the 16
                                ' entries prepared above.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 16
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' The target equals the full count of 16, so the check fails unless
                            ' every prepared image is cyan.
                            If mat <> 16 Then errore()
                            If mat = 16 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

            ' Step 14 is the last branch. It uses the 4 by 4 grid of 16 images with the pair 4 and
            ' 4, so all 16 must be cyan.
            Case 14
                Select Case sotto_es
                    Case 1
                        Dim e = memorizza(, , , , , , , , , , , True)
                        Dim s = memorizza(, , , , , , , , , , , , , True)
                        If e = "inizio" Then
                            scarica_es()
                            Dim testo = "Cambia lo sfondo a quella parte di candeline indicata dal cartellino."
                            Dim aiut = "Per cambiare lo sfondo delle candeline  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(testo, 80, 14, 12, 1, True, aiut, 2)
                            Dim imm = New Integer(0) {}
                            ' The arguments 4 and 4 give the same 16 images as steps 6 and 10.
                            Dim x = calc_posx(50, 60, 4, 4)
                            Dim y = calc_posy(200, 120, 4, 4)
                            Dim scala() As Double = {0.75}
                            Dim num_im() As Integer = {367}
                            p_im2(x, y, num_im, scala, imm)
                            For SharedIndex = 1 To 16
                                pt(SharedIndex).backcolor = Color.White
                            Next
                            For b = 1 To 16
                                pt(b).Tag = "marcato"
                            Next
                            For c = 1 To 16
                                pt(c).enabled = False
                            Next
                            x = 450
                            y = 350
                            Dim wd = 50
                            Dim ht = 30
                            ' With both numbers "4", the target is the full 16, as in step 13.
                            Dim t1 = "4"
                            Dim t2 = "4"
                            Dim backc = Color.Yellow
                            Dim fnt = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim forec = Color.Black
                            p_fraz_t7(x, y, wd, ht, t1, t2, backc, fnt, forec)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ev = memorizza(, , , , , , , , , , , True)
                        Dim cc = memorizza(, , , , , , , , , , , , , True)
                        Dim tg = memorizza(, , , , , , , , True)
                        Dim mouseb = memorizza(, , , , , , , True)
                        If ev = "f" Then
                            If cc = "mousemove" Or cc = "mousedown" Then
                                ' As in every step, only "mousemove" or "mousedown" on a tagged
                                ' control changes a colour.
                                If MainForm.Controls.Item(tg).tag = "marcato" Then
                                    If mouseb = MouseButtons.Left Then MainForm.Controls.Item(tg).BackColor = Color.Cyan
                                    If mouseb = MouseButtons.Right Then MainForm.Controls.Item(tg).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ev = "ok" Then
                            Dim mat = 0

                            For SharedIndex = 1 To 16
                                Select Case CType(pt(SharedIndex).BackColor, Color)
                                    Case Color.Cyan
                                        mat += 1
                                End Select
                            Next
                            ' Exactly 16 passes. The literal repeats step 13's target because both
                            ' use 16 images and an equal pair.
                            If mat <> 16 Then errore()
                            If mat = 16 Then
                                esatto()
                                p_inizio(3, True)
                            End If

                        End If
                    Case 3
                        ' This is the final phase 3 in the method. An "inizio" here calls fine,
                        ' and no higher ActivityStep branch follows.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                fine()
                        End Select
                End Select

        End Select
    End Sub

End Module
