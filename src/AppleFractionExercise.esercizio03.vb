' Runs an eight-step exercise in which the pupil colours part of a 60-cell strip to match a pair
' of numbers on a card. The shared counters ActivityStep (which strip) and sotto_es (which phase)
' drive it as a state machine. Each call reads the latest stored command, event, control and mouse
' button through memorizza and acts only on the branch those counters select. Step 1 builds the
' whole board once: 480 cells in l3_t, two rows of card labels with bar images between them, and
' framing labels. Later steps just move the "marcato" tag, which gates painting, from the previous
' strip's cells to their own.
Partial Module AppleFractionExercise
    ''' <summary>
    ''' Each step has three phases chosen by sotto_es: 1 prepares the strip, 2 paints cells and
    ''' grades on "ok", and 3 waits for "inizio" to call fine(). The method runs again for every
    ''' stored event, so state carried between calls lives in sotto_es and in each cell's Tag and
    ''' BackColor. ActivityStep is read here but never written.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' Each memorizza call passes True in exactly one position, and the value
                        ' returned depends on that position. Position 12 gives the command string
                        ' that is compared below with "inizio", "f" and "ok".
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        ' The board is built only on the "inizio" command. Any other command
                        ' leaves sotto_es at 1, so setup waits for a later call.
                        If s1 = "inizio" Then
                            Dim testo_es = "Di queste strisce colora la quantità indicata dai cartellini posti a fianco. " & _
                                "Comincia a colorare la prima striscia e poi schiaccia 'Invio' per vedere se è giusto (per colorare le strisce vedi spiegazioni a fianco)."
                            Dim cons = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro."
                            ' Shows the instruction text together with the mouse hint. Steps 2 to
                            ' 8 call p_cons8 again with a short instruction and an empty hint.
                            p_cons8(testo_es, 100, 12, 12, 3, True, cons, 1)
                            Dim n_str = 5, cm_orig = 110, bordo = 8, altezza = 40, n_quadr = 8
                            Dim distanza = 60
                            Dim larg As Integer() = New Integer(n_quadr - 1) {}
                            ' qt holds the same eight values as the second row of card labels
                            ' built further down ({2, 3, 4, 5, 6, 10, 3, 4}).
                            Dim qt() = {2, 3, 4, 5, 6, 10, 3, 4}
                            Dim col_defoult = Color.White
                            Dim col_colorato = Color.Magenta
                            ' Builds the strip cells in l3_t. Every later step addresses them as
                            ' consecutive blocks of 60: cells 1–60 for strip one through 421–480
                            ' for strip eight. That is why the loops below run to 480.
                            p_strisce_fraz60_bis(n_str, cm_orig, bordo, altezza, n_quadr, distanza, larg, qt, col_defoult, col_colorato)
                            ' Raises all 480 cells to the front of the form's z-order, so the
                            ' labels and images created after this point are what get stacked over
                            ' them.
                            For SharedIndex = 1 To 480
                                l3_t(SharedIndex).BringToFront()
                            Next
                            ' The 480 cells and the eight l1_t controls are disabled. Painting in
                            ' phase 2 sets a cell's BackColor directly from the stored event, not
                            ' through the cell's own input.
                            For SharedIndex = 1 To 480
                                l3_t(SharedIndex).Enabled = False
                            Next
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).Enabled = False
                            Next
                            ' At first only strip one (cells 1–60) carries the "marcato" tag.
                            ' Phase 2 requires this tag before it changes a colour, so only that
                            ' strip accepts paint.
                            For SharedIndex = 1 To 60
                                l3_t(SharedIndex).Tag = "marcato"
                            Next
                            ' The card labels come next. Every layout call below takes
                            ' single-element size, font and colour arrays, and takes its positions
                            ' from calc_posx and calc_posy.
                            larg = {32}
                            Dim alt = {22}
                            Dim cm_orig_x = calc_posx(515, 68, 8, 1)
                            Dim cm_orig_y = calc_posy(104, 60, 8, 1)
                            ' Top row of cards. Paired with the second row's {2, 3, 4, 5, 6, 10,
                            ' 3, 4}, these give each strip's target as 60 × top / bottom. For
                            ' example, 60 × 1/2 = 30 for strip one and 60 × 3/4 = 45 for strip
                            ' eight, the values checked in phase 2.
                            Dim ncaratteri = {1, 1, 1, 1, 1, 1, 2, 3}
                            Dim fnt = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            Dim col_foreground = {Color.Yellow}
                            Dim col_background = {Color.Black}
                            PrepareLabels7(alt, larg, ncaratteri, cm_orig_x, cm_orig_y, col_foreground, col_background, fnt)
                            larg = {32}
                            alt = {22}
                            ' The second row uses the same x origin as the first, moved down from
                            ' y 104 to y 130 so it sits below the top row.
                            cm_orig_x = calc_posx(515, 68, 8, 1)
                            cm_orig_y = calc_posy(130, 60, 8, 1)
                            ncaratteri = {2, 3, 4, 5, 6, 10, 3, 4}
                            fnt = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            col_foreground = {Color.Yellow}
                            col_background = {Color.Black}
                            PrepareLabels7(alt, larg, ncaratteri, cm_orig_x, cm_orig_y, col_foreground, col_background, fnt)
                            ' dist is a one-element array of zero here; it is passed to
                            ' PrepareImage and then reused with the value 1 for the framing
                            ' labels.
                            Dim dist(0) As Integer
                            Dim sizemode() = {Windows.Forms.PictureBoxSizeMode.StretchImage}
                            larg = {28}
                            alt = {2}
                            ' Thin 28 × 2 images start at y 127, between the two label rows at 104
                            ' and 130. StretchImage scales the image from mag_imm_picturebox(88)
                            ' down to that strip.
                            cm_orig_x = calc_posx(516, 70, 8, 1)
                            cm_orig_y = calc_posy(127, 60, 8, 1)
                            Dim imm = {mag_imm_picturebox(88).image}
                            PrepareImage(alt, larg, cm_orig_x, cm_orig_y, imm, sizemode, dist)
                            ' Larger 54 × 40 labels with empty text start at (511, 100), a little
                            ' up and to the left of the cards at (515, 104).
                            alt = {54}
                            larg = {40}
                            cm_orig_x = calc_posx(511, 70, 8, 1)
                            cm_orig_y = calc_posy(100, 60, 8, 1)
                            Dim testo = {"", "", "", "", "", "", "", ""}
                            fnt = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            Dim col_font = {2}
                            dist = {1}
                            col_foreground = {Color.Yellow}
                            col_background = {Color.Black}
                            ApplyLabelLayoutWithText(alt, larg, testo, cm_orig_x, cm_orig_y, fnt, col_font, dist, col_foreground, col_background)
                            ' Table7Cells 1 to 16 lose their border and are raised to the front,
                            ' after the card labels and images have been created.
                            For SharedIndex = 1 To 16
                                Table7Cells(SharedIndex).borderstyle = 0
                            Next
                            For SharedIndex = 1 To 16
                                Table7Cells(SharedIndex).BringToFront()
                            Next
                            ' dim_lin is the length of the last cm_orig_x array. As a result, the
                            ' number of StripLines raised follows the number of positions
                            ' calc_posx produced for the framing labels.
                            Dim dim_lin = UBound(cm_orig_x) + 1
                            For SharedIndex = 1 To dim_lin
                                StripLines(SharedIndex).BringToFront()
                            Next
                            ' Hands input over to the OK button: inizio is cleared and disabled,
                            ' and OK is shown and focused. sotto_es moves to 2, so the next call
                            ' paints and grades.
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        ' Phase 2 reads four stored values: the command (position 12), the event
                        ' name (14), the control (9) and the mouse button (8).
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        ' A command of "f" carries a mouse event. Only mousemove and mousedown
                        ' paint. A held button during mousemove keeps colouring cells as the
                        ' pointer passes over them, as the hint text describes.
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                ' Only cells tagged "marcato" change colour. Earlier strips, whose
                                ' tag has been cleared, keep their final colouring, and labels and
                                ' images are ignored. The left button paints Cyan and the right
                                ' button restores White; any other button leaves the colour
                                ' unchanged.
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        ' Grading on "ok" counts only Cyan cells among strip one's 60 cells. White
                        ' cells, and any other colour, do not count.
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            For SharedIndex = 1 To 60
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' With n_zone = 4 around the target of 30 (60 × 1/2), any count from
                            ' 26 to 34 is accepted. For example, 25 calls errore() and 34 calls
                            ' esatto(). The two conditions are exact complements, so each "ok"
                            ' runs exactly one of them.
                            If cont_strisce < (30 - n_zone) Or cont_strisce > (30 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (30 - n_zone) And cont_strisce <= (30 + n_zone) Then
                                ' Only a correct count calls p_inizio(3, True). A wrong count
                                ' leaves sotto_es at 2, so the pupil can repaint and press OK
                                ' again.
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    ' Phase 3 reacts only to "inizio" and then calls fine(). Every other command
                    ' is ignored while it waits.
                    Case 3
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
            Case 2
                Select Case sotto_es
                    ' Phase 1 of steps 2 to 8 has no command check. It runs on the first call made
                    ' while ActivityStep holds the new step and sotto_es is 1.
                    Case 1
                        Dim testo_es = "Colora la seconda striscia."
                        Dim cons = ""
                        ' Repeats the instruction with a different size argument, the final
                        ' argument 3 and no hint.
                        p_cons8(testo_es, 100, 14, 12, 3, True, cons, 3)
                        ' Moves the "marcato" tag from strip one to strip two. New tags are set
                        ' before old ones are cleared, but both happen in the same call, so no
                        ' event can land between them.
                        For SharedIndex = 61 To 120
                            l3_t(SharedIndex).Tag = "marcato"
                        Next
                        For SharedIndex = 1 To 60
                            l3_t(SharedIndex).Tag = ""
                        Next
                        MainForm.inizio.Text = ""
                        MainForm.inizio.Enabled = False
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        sotto_es = 2
                    Case 2
                        ' Painting works exactly as in step 1. Because of the tag moved above,
                        ' only cells 61–120 respond.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            ' Counts Cyan cells in strip two only. Cyan left on strip one does not
                            ' affect this grade.
                            For SharedIndex = 61 To 120
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' Target 20 = 60 × 1/3 from the second card, so counts from 16 to 24
                            ' pass.
                            If cont_strisce < (20 - n_zone) Or cont_strisce > (20 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (20 - n_zone) And cont_strisce <= (20 + n_zone) Then
                                esatto()
                                ' As in step 1, only a correct answer calls p_inizio(3, True). A
                                ' wrong answer keeps this strip open for more painting.
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        ' Waits for "inizio" before calling fine() for strip two.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim testo_es = "Colora la terza striscia."
                        Dim cons = ""
                        ' Same prompt layout as step 2, now naming the third strip.
                        p_cons8(testo_es, 100, 14, 12, 3, True, cons, 3)
                        ' Strip three is cells 121–180. Clearing 61–120 freezes strip two with
                        ' whatever colouring passed its check.
                        For SharedIndex = 121 To 180
                            l3_t(SharedIndex).Tag = "marcato"
                        Next
                        For SharedIndex = 61 To 120
                            l3_t(SharedIndex).Tag = ""
                        Next
                        MainForm.inizio.Text = ""
                        MainForm.inizio.Enabled = False
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        sotto_es = 2
                    Case 2
                        ' The same four memorizza reads as the earlier steps: command, event,
                        ' control and mouse button.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            ' Only cells 121–180 are counted. Cells already painted in strips one
                            ' and two are outside this range.
                            For SharedIndex = 121 To 180
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' Target 15 = 60 × 1/4 from the third card, so counts from 11 to 19
                            ' pass.
                            If cont_strisce < (15 - n_zone) Or cont_strisce > (15 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (15 - n_zone) And cont_strisce <= (15 + n_zone) Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        ' Phase 3 of step 3 again ends only on "inizio".
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        Dim testo_es = "Colora la quarta striscia."
                        Dim cons = ""
                        ' Fourth-strip prompt, with the same arguments as steps 2 and 3.
                        p_cons8(testo_es, 100, 14, 12, 3, True, cons, 3)
                        ' Strip four is cells 181–240. Untagging 121–180 stops further paint on
                        ' strip three.
                        For SharedIndex = 181 To 240
                            l3_t(SharedIndex).Tag = "marcato"
                        Next
                        For SharedIndex = 121 To 180
                            l3_t(SharedIndex).Tag = ""
                        Next
                        MainForm.inizio.Text = ""
                        MainForm.inizio.Enabled = False
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        sotto_es = 2
                    Case 2
                        ' Painting for strip four follows the same rules. Left and right buttons
                        ' act only on tagged cells, during mousemove or mousedown.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            ' The counting window moves to cells 181–240.
                            For SharedIndex = 181 To 240
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' Target 12 = 60 × 1/5 from the fourth card, so counts from 8 to 16
                            ' pass. For example, 12 painted cells pass and 17 fail.
                            If cont_strisce < (12 - n_zone) Or cont_strisce > (12 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (12 - n_zone) And cont_strisce <= (12 + n_zone) Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        ' Strip four finishes when "inizio" arrives.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim testo_es = "Colora la quinta striscia."
                        Dim cons = ""
                        ' Fifth-strip prompt with an empty hint.
                        p_cons8(testo_es, 100, 14, 12, 3, True, cons, 3)
                        ' Strip five is cells 241–300. Cells 181–240 lose the tag and keep their
                        ' colour.
                        For SharedIndex = 241 To 300
                            l3_t(SharedIndex).Tag = "marcato"
                        Next
                        For SharedIndex = 181 To 240
                            l3_t(SharedIndex).Tag = ""
                        Next
                        MainForm.inizio.Text = ""
                        MainForm.inizio.Enabled = False
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        sotto_es = 2
                    Case 2
                        ' Same event handling as before, now reaching only cells 241–300.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            ' Only cells 241–300 are counted.
                            For SharedIndex = 241 To 300
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' Target 10 = 60 × 1/6 from the fifth card, so counts from 6 to 14
                            ' pass.
                            If cont_strisce < (10 - n_zone) Or cont_strisce > (10 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (10 - n_zone) And cont_strisce <= (10 + n_zone) Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        ' Strip five ends on "inizio" through fine().
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        Dim testo_es = "Colora la sesta striscia."
                        Dim cons = ""
                        ' Sixth-strip prompt.
                        p_cons8(testo_es, 100, 14, 12, 3, True, cons, 3)
                        ' Strip six is cells 301–360. Strip five's cells 241–300 are untagged.
                        For SharedIndex = 301 To 360
                            l3_t(SharedIndex).Tag = "marcato"
                        Next
                        For SharedIndex = 241 To 300
                            l3_t(SharedIndex).Tag = ""
                        Next
                        MainForm.inizio.Text = ""
                        MainForm.inizio.Enabled = False
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        sotto_es = 2
                    Case 2
                        ' Painting rules are unchanged, and the tag now limits them to cells
                        ' 301–360.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            ' The count covers cells 301–360 only.
                            For SharedIndex = 301 To 360
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' Target 6 = 60 × 1/10 from the sixth card. The same ±4 band here
                            ' accepts any count from 2 to 10.
                            If cont_strisce < (6 - n_zone) Or cont_strisce > (6 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (6 - n_zone) And cont_strisce <= (6 + n_zone) Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        ' Waits for "inizio" before fine() closes strip six.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
            Case 7
                Select Case sotto_es
                    Case 1
                        Dim testo_es = "Colora la settima striscia."
                        Dim cons = ""
                        ' Seventh-strip prompt.
                        p_cons8(testo_es, 100, 14, 12, 3, True, cons, 3)
                        ' Strip seven is cells 361–420. Clearing 301–360 freezes strip six.
                        For SharedIndex = 361 To 420
                            l3_t(SharedIndex).Tag = "marcato"
                        Next
                        For SharedIndex = 301 To 360
                            l3_t(SharedIndex).Tag = ""
                        Next
                        MainForm.inizio.Text = ""
                        MainForm.inizio.Enabled = False
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        sotto_es = 2
                    Case 2
                        ' Same four reads and the same tag-gated painting, now on cells 361–420.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            ' Counts Cyan cells in strip seven.
                            For SharedIndex = 361 To 420
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' Target 40 = 60 × 2/3 from the seventh card, the first with a top
                            ' number above 1, so counts from 36 to 44 pass.
                            If cont_strisce < (40 - n_zone) Or cont_strisce > (40 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (40 - n_zone) And cont_strisce <= (40 + n_zone) Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        ' Strip seven closes on "inizio".
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
            Case 8
                Select Case sotto_es
                    Case 1
                        Dim testo_es = "Colora la ottava striscia."
                        Dim cons = ""
                        ' Prompt for the eighth and last strip.
                        p_cons8(testo_es, 100, 14, 12, 3, True, cons, 3)
                        ' Strip eight is cells 421–480, the last block, which ends at the 480
                        ' cells raised and disabled in step 1. Cells 361–420 are untagged.
                        For SharedIndex = 421 To 480
                            l3_t(SharedIndex).Tag = "marcato"
                        Next
                        For SharedIndex = 361 To 420
                            l3_t(SharedIndex).Tag = ""
                        Next
                        MainForm.inizio.Text = ""
                        MainForm.inizio.Enabled = False
                        MainForm.OkButton.Visible = True
                        MainForm.OkButton.Enabled = True
                        MainForm.OkButton.Focus()
                        sotto_es = 2
                    Case 2
                        ' Painting works as before, limited to cells 421–480.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim evento, mousebutton, controllo
                        evento = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        controllo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        mousebutton = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "f" Then
                            If evento = "mousemove" Or evento = "mousedown" Then
                                If MainForm.Controls.Item(controllo).tag = "marcato" Then
                                    If mousebutton = MouseButtons.Left Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.Cyan
                                    End If
                                    If mousebutton = MouseButtons.Right Then
                                        MainForm.Controls.Item(controllo).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If
                        If s1 = "ok" Then
                            Dim cont_strisce = 0, n_zone = 4
                            ' Counts only the final 60 cells.
                            For SharedIndex = 421 To 480
                                If l3_t(SharedIndex).BackColor = Color.Cyan Then
                                    cont_strisce += 1
                                End If
                            Next
                            ' Target 45 = 60 × 3/4 from the eighth card, so counts from 41 to 49
                            ' pass.
                            If cont_strisce < (45 - n_zone) Or cont_strisce > (45 + n_zone) Then
                                errore()
                            End If
                            If cont_strisce >= (45 - n_zone) And cont_strisce <= (45 + n_zone) Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        ' After the last strip, "inizio" calls fine() as in every other step. No
                        ' ActivityStep value beyond 8 has a branch here, so such a call does
                        ' nothing.
                        Dim s1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If s1 = "inizio" Then
                            fine()
                        End If
                End Select
        End Select
    End Sub

End Module
