''' <summary>
''' Each esercizioNN routine runs one exercise as numbered steps: odd ActivityStep values are
''' colouring steps and even ones are typing steps. Each routine is driven by the events read
''' through memorizza, with sotto_es as the sub-step inside a step.
''' </summary>
Module AddRemoveTenthsHundredthsExercises
    ''' <summary>
    ''' Runs the add-one-tenth exercise on tablets split into tenths. Odd steps show a starting
    ''' value as cyan cells and the pupil colours one more tenth. Even steps ask for the resulting
    ''' number to be typed. The eight steps here match eserc(1) = 8 in prep_int.
    ''' </summary>
    Private Sub esercizio01()
        Dim r As Object, s As Object
        ' Each ActivityStep value picks one pair of numbers. The colouring step 2k-1 and the
        ' typing step 2k share the same value, so step 1 prepares what step 2 asks about.
        Select Case ActivityStep
            Case 1, 3, 5, 7
                Select Case sotto_es
                    Case 1
                        ' The event kind compared below ("inizio", "f", "ok") comes from the call
                        ' with the twelfth argument set. The mouse action ("mousemove",
                        ' "mousedown") comes from the call with the fourteenth argument set.
                        r = memorizza(, , , , , , , , , , , True)
                        s = memorizza(, , , , , , , , , , , , , True)
                        ' In sub-step 1 only an "inizio" event builds the screen. Any other event
                        ' leaves sotto_es at 1 and nothing happens.
                        If r = "inizio" Then
                            ' The previous step's controls are cleared before the new tablets and
                            ' labels are drawn. Without this, cells from an earlier step would
                            ' stay on the form and could be counted twice by colour.
                            scarica_es()
                            Dim di, ans
                            ' Only step 1 gets the full sentence explaining what adding a tenth
                            ' means. Steps 3, 5 and 7 get the short form, since the pupil has
                            ' already seen it.
                            If ActivityStep = 1 Then di = "Aggiungi un decimo, cioè colora un altro decimo di tavoletta, e poi schiaccia 'Invio'."
                            If ActivityStep > 1 Then di = "Aggiungi un decimo."
                            ans = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro."
                            ' ans is passed alongside the instruction di and holds the mouse help
                            ' text. Left button colours and right button clears, matching the
                            ' handler in sub-step 2.
                            p_cons8(di, 110, 14, 12, 9, True, ans, 1)
                            Dim laghi
                            ' (ActivityStep + 1) / 2 maps steps 1, 3, 5, 7 onto Choose positions 1
                            ' to 4. For example, step 5 gives (5 + 1) / 2 = 3, which picks 2.
                            laghi = Choose((ActivityStep + 1) / 2, 1.7, 0.9, 2, 3.9)
                            ' The starting value laghi and Color.Cyan are handed to the drawing
                            ' routine. Cyan is exactly the colour the "ok" check counts, so the
                            ' expected totals below are the starting value plus one tenth.
                            p_tavolette_dec(10, 120, 3, 2, 150, 15, 180, 180, laghi, Color.Cyan)
                            ' Line2Cells holds 60 tenth cells here, and the same bound of 60 is
                            ' used in every loop and in the count. The three loops set state that
                            ' the mouse handler relies on.
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).enabled = False
                            Next
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 60
                                ' The "marcato" tag is the gate in sub-step 2. Only controls
                                ' carrying it react to the mouse, so clicks on labels or buttons
                                ' elsewhere on the form never change colour.
                                Line2Cells(SharedIndex).tag = "marcato"
                            Next
                            Dim lag, la5, lac, lab, lal, lat, las, laa, lap, la4, la2, la1
                            ' lat = {lag} puts the starting value laghi into an orange label. The
                            ' pupil therefore sees the number that the tablets show before adding.
                            lag = laghi
                            la5 = {2}
                            la4 = {1}
                            la2 = {Color.Black}
                            la1 = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            lac = {120}
                            lab = {50}
                            lap = {120}
                            laa = {450}
                            lal = {Color.Orange}
                            lat = {lag}
                            ApplyLabelLayout(lab, lac, lat, lap, laa, lal, la1, la5, la4, la2)
                            lac = {120}
                            lab = {50}
                            lap = {250}
                            laa = {450}
                            ' An empty yellow label is placed under the orange one. It is the
                            ' "cartellino giallo" that the even step asks the pupil to write into,
                            ' and it is created here because the even step does not redraw the
                            ' screen.
                            lat = {""}
                            la1 = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            las = {Color.Yellow}
                            la2 = {Color.Black}
                            p_t8(lab, lac, lat, lap, laa, las, la2, la1)
                            ' The start button is blanked and disabled while OkButton is shown and
                            ' focused. Pressing Enter then triggers Ok, which is the 'Invio' the
                            ' instruction asks for.
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' Moving to sub-step 2 sends every later event of this step to the
                            ' colouring and checking branch.
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ver, c, [me], b As Object
                        ' Four values are read for each event. They are the event kind, the mouse
                        ' action, the key of the control under the pointer (used with
                        ' MainForm.Controls.Item) and the mouse button.
                        ver = memorizza(, , , , , , , , , , , True)
                        [me] = memorizza(, , , , , , , , , , , , , True)
                        b = memorizza(, , , , , , , , True)
                        c = memorizza(, , , , , , , True)
                        ' "f" events carry mouse input over the cells. Both mousemove and
                        ' mousedown paint, so dragging with a button held colours every cell the
                        ' pointer crosses.
                        If ver = "f" Then
                            If [me] = "mousemove" Or [me] = "mousedown" Then
                                If MainForm.Controls.Item(b).tag = "marcato" Then
                                    ' The left button paints cyan and the right button resets to
                                    ' white. A plain mousemove with no button pressed matches
                                    ' neither test and changes nothing.
                                    If c = Windows.Forms.MouseButtons.Left Then MainForm.Controls.Item(b).BackColor = Color.Cyan
                                    If c = Windows.Forms.MouseButtons.Right Then MainForm.Controls.Item(b).BackColor = Color.White
                                End If
                            End If
                        End If
                        ' On "ok" the whole grid is judged by count only: which cells are cyan
                        ' does not matter, only how many.
                        If ver = "ok" Then
                            Dim h As Integer, an
                            h = 0
                            ' Each target is the starting value plus 0.1, counted in tenth cells.
                            ' Step 1: 1.7 + 0.1 = 1.8 → 18; step 3: 0.9 → 10; step 5: 2 → 21; step
                            ' 7: 3.9 → 40.
                            If ActivityStep = 1 Then h = 18
                            If ActivityStep = 3 Then h = 10
                            If ActivityStep = 5 Then h = 21
                            If ActivityStep = 7 Then h = 40
                            an = 0
                            ' Only exact Color.Cyan counts, and white or any other colour is
                            ' ignored.
                            For SharedIndex = 1 To 60
                                If Line2Cells(SharedIndex).BackColor = Color.Cyan Then an = an + 1
                            Next
                            ' A wrong count calls errore. Nothing here changes sotto_es, so the
                            ' pupil can keep recolouring and press Ok again.
                            If an <> h Then errore()
                            If an = h Then
                                esatto()
                                ' On success, p_inizio is called with 3, the sub-step whose branch
                                ' below waits for the next "inizio" and then calls fine().
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        Dim per
                        ' Sub-step 3 ignores every event except "inizio", which ends the step
                        ' through fine().
                        per = memorizza(, , , , , , , , , , , True)
                        If per = "inizio" Then fine()
                End Select
            Case 2, 4, 6, 8
                Select Case sotto_es
                    Case 1
                        Dim lag As Object
                        ' The typing step reuses the tablets and the yellow label left on screen
                        ' by the previous odd step. It does not call scarica_es, so the prompt can
                        ' refer to the number the tablets show.
                        lag = memorizza(, , , , , , , , , , , True)
                        If lag = "inizio" Then
                            Dim kg, f2
                            kg = "Scrivi ora nel cartellino giallo il numero rappresentato dalle tavolette e poi schiaccia 'Invio'."
                            f2 = spieg_scrivi_tab_t_3
                            p_cons8(kg, 110, 14, 12, 9, True, f2, 1)
                            Dim ta2
                            ' ActivityStep / 2 maps steps 2, 4, 6, 8 onto positions 1 to 4. The
                            ' strings use a decimal comma and equal the colouring targets divided
                            ' by ten: 18 → "1,8", 10 → "1", 21 → "2,1", 40 → "4".
                            ta2 = Choose(ActivityStep / 2, "1,8", "1", "2,1", "4")
                            ' The expected answer is passed as a one-element array together with
                            ' t8_t and True. This call is made only once, when "inizio" arrives in
                            ' sub-step 1.
                            att_scrivi_tab_t_3({ta2}, {1}, t8_t, True)
                        End If
                    Case > 1
                        ' Every sub-step above 1 is passed to the same routine with zero arguments
                        ' instead of the setup values. This code never advances sotto_es itself in
                        ' the typing step.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same flow as esercizio01, but one tenth is added on a 600-cell hundredths grid coloured
    ''' yellow. There are sixteen steps, matching eserc(2) = 16.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1, 3, 5, 7, 9, 11, 13, 15
                Select Case sotto_es
                    Case 1
                        Dim s As Object, r As Object
                        s = memorizza(, , , , , , , , , , , True)
                        r = memorizza(, , , , , , , , , , , , , True)
                        If s = "inizio" Then
                            scarica_es()
                            Dim di, ans
                            If ActivityStep = 1 Then di = "Aggiungi un decimo, cioè 10 centesimi, e poi schiaccia 'Invio'."
                            If ActivityStep > 1 Then di = "Aggiungi un decimo."
                            ans = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro."
                            p_cons8(di, 110, 14, 12, 9, True, ans, 1)
                            Dim laghi
                            ' Position (ActivityStep + 1) / 2 runs from 1 to 8 over steps 1 to 15.
                            ' Step 9, for example, picks position 5, which is 3.
                            laghi = Choose((ActivityStep + 1) / 2, 1.6, 1.55, 1.66, 2.33, 3, 2.97, 1.94, 1.95)
                            ' Hundredth tablets are drawn in yellow. The count below uses l3_t and
                            ' Color.Yellow instead of Line2Cells and cyan.
                            p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, laghi, Color.Yellow)
                            ' All 600 hundredth cells receive the same disable, bring-to-front and
                            ' "marcato" treatment as the tenth cells in esercizio01.
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Enabled = False
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Tag = "marcato"
                            Next
                            Dim lag, la5, lac, lab, lal, lat, las, laa, lap, la4, la2, la1
                            lag = laghi
                            la5 = {2}
                            la4 = {1}
                            la2 = {Color.Black}
                            la1 = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            lac = {120}
                            lab = {50}
                            lap = {120}
                            laa = {450}
                            lal = {Color.Orange}
                            lat = {lag}
                            ApplyLabelLayout(lab, lac, lat, lap, laa, lal, la1, la5, la4, la2)
                            lac = {120}
                            lab = {50}
                            lap = {250}
                            laa = {450}
                            lat = {""}
                            la1 = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            las = {Color.Yellow}
                            la2 = {Color.Black}
                            p_t8(lab, lac, lat, lap, laa, las, la2, la1)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim lag, d12, a, b, le As Object
                        lag = memorizza(, , , , , , , , , , , True)
                        d12 = memorizza(, , , , , , , , , , , , , True)
                        b = memorizza(, , , , , , , , True)
                        a = memorizza(, , , , , , , True)
                        ' le is the paint colour for the left button. It must stay equal to the
                        ' Color.Yellow used in the count, or painted cells would not be counted.
                        le = Color.Yellow
                        Dim n, hjh
                        n = 600
                        ' Adding a tenth on a hundredths grid means ten more cells. Step 1: 1.6 →
                        ' 1.7 → 170; step 3: 1.55 → 165; step 9: 3 → 310; step 11: 2.97 → 3.07 →
                        ' 307.
                        If ActivityStep = 1 Then hjh = 170
                        If ActivityStep = 3 Then hjh = 165
                        If ActivityStep = 5 Then hjh = 176
                        If ActivityStep = 7 Then hjh = 243
                        If ActivityStep = 9 Then hjh = 310
                        If ActivityStep = 11 Then hjh = 307
                        If ActivityStep = 13 Then hjh = 204
                        If ActivityStep = 15 Then hjh = 205
                        ' The paint handler matches esercizio01: only "marcato" controls change,
                        ' the left button paints yellow and the right button paints white.
                        If lag = "f" Then
                            If d12 = "mousemove" Or d12 = "mousedown" Then
                                If MainForm.Controls.Item(b).tag = "marcato" Then
                                    If a = Windows.Forms.MouseButtons.Left Then MainForm.Controls.Item(b).BackColor = le
                                    If a = Windows.Forms.MouseButtons.Right Then MainForm.Controls.Item(b).BackColor = Color.White
                                End If
                            End If
                        End If
                        If lag = "ok" Then
                            Dim h
                            h = 0
                            ' n is 600, so every hundredth cell is counted.
                            For SharedIndex = 1 To n
                                If l3_t(SharedIndex).BackColor = Color.Yellow Then h = h + 1
                            Next
                            ' For example, at step 7 the start is 2.33 and 243 yellow cells are
                            ' needed. Stopping at 242 gives errore and leaves the grid as it is
                            ' for another try.
                            If h <> hjh Then errore()
                            If h = hjh Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        Dim reh
                        reh = memorizza(, , , , , , , , , , , True)
                        ' The third sub-step closes the colouring step on the next "inizio".
                        If reh = "inizio" Then fine()
                End Select
            Case 2, 4, 6, 8, 10, 12, 14, 16
                Select Case sotto_es
                    Case 1
                        Dim reh As Object
                        reh = memorizza(, , , , , , , , , , , True)
                        If reh = "inizio" Then
                            Dim kg, f2
                            kg = "Scrivi ora nel cartellino giallo il numero rappresentato dalle tavolette e poi schiaccia 'Invio'."
                            f2 = spieg_scrivi_tab_t_3
                            p_cons8(kg, 110, 14, 12, 9, True, f2, 1)
                            Dim ta2
                            ' These answers equal the colouring targets divided by 100 and written
                            ' with a decimal comma. For example, 307 becomes "3,07" and 310
                            ' becomes "3,1", with the trailing zero dropped.
                            ta2 = Choose(ActivityStep / 2, "1,7", "1,65", "1,76", "2,43", "3,1", "3,07", "2,04", "2,05")
                            att_scrivi_tab_t_3({ta2}, {1}, t8_t, True)
                        End If
                    Case > 1
                        ' Later typing events are routed as in esercizio01.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Adds one hundredth, that is a single yellow cell, on the 600-cell grid, over eight steps.
    ''' This matches eserc(3) = 8.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1, 3, 5, 7
                Select Case sotto_es
                    Case 1
                        Dim ver, cd12 As Object
                        ver = memorizza(, , , , , , , , , , , True)
                        cd12 = memorizza(, , , , , , , , , , , , , True)
                        If ver = "inizio" Then
                            scarica_es()
                            Dim di, ans
                            di = "Aggiungi un centesimo e poi schiaccia 'Invio'."
                            ' This exercise passes an empty help text, so no mouse instructions
                            ' are shown.
                            ans = ""
                            p_cons8(di, 110, 14, 12, 9, True, ans, 1)
                            Dim laghi
                            ' Steps 1, 3, 5, 7 start from 1.75, 0.79, 2 and 3.99. The last two
                            ' cross a unit boundary when one hundredth is added.
                            laghi = Choose((ActivityStep + 1) / 2, 1.75, 0.79, 2, 3.99)
                            p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, laghi, Color.Yellow)
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Enabled = False
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Tag = "marcato"
                            Next
                            Dim lag, la5, lac, lab, lal, lat, las, laa, lap, la4, la2, la1
                            lag = laghi
                            la5 = {2}
                            la4 = {1}
                            la2 = {Color.Black}
                            la1 = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            lac = {120}
                            lab = {50}
                            lap = {120}
                            laa = {450}
                            lal = {Color.Orange}
                            lat = {lag}
                            ApplyLabelLayout(lab, lac, lat, lap, laa, lal, la1, la5, la4, la2)
                            lac = {120}
                            lab = {50}
                            lap = {250}
                            laa = {450}
                            lat = {""}
                            la1 = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            las = {Color.Yellow}
                            la2 = {Color.Black}
                            p_t8(lab, lac, lat, lap, laa, las, la2, la1)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim ver, cd12, wasd, c, a As Object
                        ver = memorizza(, , , , , , , , , , , True)
                        cd12 = memorizza(, , , , , , , , , , , , , True)
                        wasd = memorizza(, , , , , , , , True)
                        c = memorizza(, , , , , , , True)
                        ' a is the paint colour and must match the Color.Yellow tested in the
                        ' count.
                        a = Color.Yellow
                        Dim b, p
                        ' b is the number of cells scanned and p is the target count.
                        b = 600
                        ' Each target is the start times 100 plus 1: 1.75 → 176, 0.79 → 80, 2 →
                        ' 201, 3.99 → 400.
                        If ActivityStep = 1 Then p = 176
                        If ActivityStep = 3 Then p = 80
                        If ActivityStep = 5 Then p = 201
                        If ActivityStep = 7 Then p = 400
                        If ver = "f" Then
                            If cd12 = "mousemove" Or cd12 = "mousedown" Then
                                If MainForm.Controls.Item(wasd).tag = "marcato" Then
                                    If c = Windows.Forms.MouseButtons.Left Then MainForm.Controls.Item(wasd).BackColor = a
                                    If c = Windows.Forms.MouseButtons.Right Then MainForm.Controls.Item(wasd).BackColor = Color.White
                                End If
                            End If
                        End If
                        If ver = "ok" Then
                            Dim h
                            h = 0
                            For SharedIndex = 1 To b
                                ' Because only the total of yellow cells is compared, any single
                                ' cell coloured on top of the starting ones gives the right
                                ' answer.
                                If l3_t(SharedIndex).BackColor = Color.Yellow Then h = h + 1
                            Next
                            ' A count one too high or one too low triggers errore. Removing the
                            ' extra colour with the right button and pressing Ok again is then
                            ' judged afresh.
                            If h <> p Then errore()
                            If h = p Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        Dim asd
                        asd = memorizza(, , , , , , , , , , , True)
                        ' Ends the step on "inizio".
                        If asd = "inizio" Then fine()
                End Select
            Case 2, 4, 6, 8
                Select Case sotto_es
                    Case 1
                        Dim a As Object
                        a = memorizza(, , , , , , , , , , , True)
                        If a = "inizio" Then
                            Dim kg, f2
                            kg = "Scrivi ora nel cartellino giallo il numero rappresentato dalle tavolette e poi schiaccia 'Invio'."
                            f2 = spieg_scrivi_tab_t_3
                            p_cons8(kg, 110, 14, 12, 9, True, f2, 1)
                            Dim ta2
                            ' The answers are the targets divided by 100. Note "0,80" keeps its
                            ' trailing zero, while 400 is written "4".
                            ta2 = Choose(ActivityStep / 2, "1,76", "0,80", "2,01", "4")
                            att_scrivi_tab_t_3({ta2}, {1}, t8_t, True)
                        End If
                    Case > 1
                        ' Later typing events go to the zero-argument call, as in the other
                        ' exercises.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Removes one tenth on the 60-cell cyan tenths grid. It follows the same sub-step flow as
    ''' esercizio01, over eight steps, which matches eserc(4) = 8.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1, 3, 5, 7
                Select Case sotto_es
                    Case 1
                        Dim tasto1, tasto2
                        tasto1 = memorizza(, , , , , , , , , , , True)
                        tasto2 = memorizza(, , , , , , , , , , , , , True)
                        If tasto1 = "inizio" Then
                            scarica_es()
                            Dim di, ans
                            ' The instruction asks to remove a tenth. The pupil does this with the
                            ' right button, which repaints a cell white and drops it from the
                            ' count.
                            di = "togli un decimo e poi schiaccia 'Invio'."
                            ans = ""
                            p_cons8(di, 110, 14, 12, 9, True, ans, 1)
                            Dim laghi
                            ' The starting values are 1.7, 4.1, 2 and 5. Both 2 and 5 force a
                            ' borrow from a whole tablet.
                            laghi = Choose((ActivityStep + 1) / 2, 1.7, 4.1, 2, 5)
                            ' The tenth tablets are drawn with the starting value in cyan, the
                            ' colour counted on "ok".
                            p_tavolette_dec(10, 120, 3, 2, 150, 15, 180, 180, laghi, Color.Cyan)
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).enabled = False
                            Next
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).tag = "marcato"
                            Next
                            Dim lag, la5, lac, lab, lal, lat, las, laa, lap, la4, la2, la1
                            lag = laghi
                            la5 = {2}
                            la4 = {1}
                            la2 = {Color.Black}
                            la1 = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            lac = {120}
                            lab = {50}
                            lap = {120}
                            laa = {450}
                            lal = {Color.Orange}
                            lat = {lag}
                            ApplyLabelLayout(lab, lac, lat, lap, laa, lal, la1, la5, la4, la2)
                            lac = {120}
                            lab = {50}
                            lap = {250}
                            laa = {450}
                            lat = {""}
                            la1 = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            las = {Color.Yellow}
                            la2 = {Color.Black}
                            p_t8(lab, lac, lat, lap, laa, las, la2, la1)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim tasto3, dn, v, br As Object
                        tasto3 = memorizza(, , , , , , , , , , , True)
                        dn = memorizza(, , , , , , , , , , , , , True)
                        v = memorizza(, , , , , , , , True)
                        br = memorizza(, , , , , , , True)
                        If tasto3 = "f" Then
                            If dn = "mousemove" Or dn = "mousedown" Then
                                If MainForm.Controls.Item(v).tag = "marcato" Then
                                    ' Removing a tenth means repainting one cyan cell white with
                                    ' the right button. The left button still adds cyan, so the
                                    ' pupil can undo a wrong removal.
                                    If br = Windows.Forms.MouseButtons.Left Then MainForm.Controls.Item(v).BackColor = Color.Cyan
                                    If br = Windows.Forms.MouseButtons.Right Then MainForm.Controls.Item(v).BackColor = Color.White
                                End If
                            End If
                        End If
                        If tasto3 = "ok" Then
                            Dim cv As Integer, an
                            cv = 0
                            ' Each target is the start minus 0.1, counted in tenth cells: 1.7 →
                            ' 16, 4.1 → 40, 2 → 19, 5 → 49.
                            If ActivityStep = 1 Then cv = 16
                            If ActivityStep = 3 Then cv = 40
                            If ActivityStep = 5 Then cv = 19
                            If ActivityStep = 7 Then cv = 49
                            an = 0
                            ' Every one of the 60 cells is scanned, whichever tablet it belongs
                            ' to.
                            For SharedIndex = 1 To 60
                                If Line2Cells(SharedIndex).BackColor = Color.Cyan Then an = an + 1
                            Next
                            ' The check is an exact match, so removing two tenths, or none, calls
                            ' errore.
                            If an <> cv Then errore()
                            If an = cv Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        Dim daa
                        daa = memorizza(, , , , , , , , , , , True)
                        If daa = "inizio" Then fine()
                End Select
            Case 2, 4, 6, 8
                Select Case sotto_es
                    Case 1
                        Dim ff As Object
                        ff = memorizza(, , , , , , , , , , , True)
                        If ff = "inizio" Then
                            Dim kg, f2
                            kg = "Scrivi ora nel cartellino giallo il numero rappresentato dalle tavolette e poi schiaccia 'Invio'."
                            f2 = spieg_scrivi_tab_t_3
                            p_cons8(kg, 110, 14, 12, 9, True, f2, 1)
                            Dim ta2
                            ' The answers equal the targets divided by ten: 16 → "1,6", 40 → "4",
                            ' 19 → "1,9", 49 → "4,9".
                            ta2 = Choose(ActivityStep / 2, "1,6", "4", "1,9", "4,9")
                            att_scrivi_tab_t_3({ta2}, {1}, t8_t, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Removes one tenth, that is ten cells, on the 600-cell hundredths grid. There are sixteen
    ''' steps, matching eserc(5) = 16.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1, 3, 5, 7, 9, 11, 13, 15
                Select Case sotto_es
                    Case 1
                        Dim tasto1, tasto2
                        tasto1 = memorizza(, , , , , , , , , , , True)
                        tasto2 = memorizza(, , , , , , , , , , , , , True)
                        If tasto1 = "inizio" Then
                            scarica_es()
                            Dim di, ans
                            di = "togli un decimo e poi schiaccia 'Invio'."
                            ans = ""
                            p_cons8(di, 110, 14, 12, 9, True, ans, 1)
                            Dim laghi
                            ' Positions 1 to 8 give starts of 1.6 down to 1.05. The last one,
                            ' 1.05, drops below one whole unit after the removal.
                            laghi = Choose((ActivityStep + 1) / 2, 1.6, 1.55, 1.66, 2.33, 4, 2.02, 1.3, 1.05)
                            p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, laghi, Color.Yellow)
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Enabled = False
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Tag = "marcato"
                            Next
                            Dim lag, la5, lac, lab, lal, lat, las, laa, lap, la4, la2, la1
                            lag = laghi
                            la5 = {2}
                            la4 = {1}
                            la2 = {Color.Black}
                            la1 = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            lac = {120}
                            lab = {50}
                            lap = {120}
                            laa = {450}
                            lal = {Color.Orange}
                            lat = {lag}
                            ApplyLabelLayout(lab, lac, lat, lap, laa, lal, la1, la5, la4, la2)
                            lac = {120}
                            lab = {50}
                            lap = {250}
                            laa = {450}
                            lat = {""}
                            la1 = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            las = {Color.Yellow}
                            la2 = {Color.Black}
                            p_t8(lab, lac, lat, lap, laa, las, la2, la1)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim tasto3, dn, v, br, cl As Object
                        tasto3 = memorizza(, , , , , , , , , , , True)
                        dn = memorizza(, , , , , , , , , , , , , True)
                        v = memorizza(, , , , , , , , True)
                        br = memorizza(, , , , , , , True)
                        cl = Color.Yellow
                        Dim hnd, kk
                        ' hnd is the number of cells scanned and kk is the yellow count required.
                        hnd = 600
                        ' Each target is the start minus 0.1, in hundredths: 1.6 → 150, 2.33 →
                        ' 223, 4 → 390, 1.05 → 95.
                        If ActivityStep = 1 Then kk = 150
                        If ActivityStep = 3 Then kk = 145
                        If ActivityStep = 5 Then kk = 156
                        If ActivityStep = 7 Then kk = 223
                        If ActivityStep = 9 Then kk = 390
                        If ActivityStep = 11 Then kk = 192
                        If ActivityStep = 13 Then kk = 120
                        If ActivityStep = 15 Then kk = 95
                        If tasto3 = "f" Then
                            If dn = "mousemove" Or dn = "mousedown" Then
                                If MainForm.Controls.Item(v).tag = "marcato" Then
                                    If br = Windows.Forms.MouseButtons.Left Then MainForm.Controls.Item(v).BackColor = cl
                                    If br = Windows.Forms.MouseButtons.Right Then MainForm.Controls.Item(v).BackColor = Color.White
                                End If
                            End If
                        End If
                        If tasto3 = "ok" Then
                            Dim cv
                            cv = 0
                            ' All 600 cells are scanned, so any ten yellow cells the pupil clears
                            ' bring the count down correctly.
                            For SharedIndex = 1 To hnd
                                If l3_t(SharedIndex).BackColor = Color.Yellow Then cv = cv + 1
                            Next
                            If cv <> kk Then errore()
                            If cv = kk Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        Dim s
                        s = memorizza(, , , , , , , , , , , True)
                        If s = "inizio" Then fine()
                End Select
            Case 2, 4, 6, 8, 10, 12, 14, 16
                Select Case sotto_es
                    Case 1
                        Dim s As Object
                        s = memorizza(, , , , , , , , , , , True)
                        If s = "inizio" Then
                            Dim kg, f2
                            kg = "Scrivi ora nel cartellino giallo il numero rappresentato dalle tavolette e poi schiaccia 'Invio'."
                            f2 = spieg_scrivi_tab_t_3
                            p_cons8(kg, 110, 14, 12, 9, True, f2, 1)
                            Dim ta2
                            ' The answers are the targets divided by 100, for example 95 → "0,95"
                            ' and 390 → "3,9".
                            ta2 = Choose(ActivityStep / 2, "1,5", "1,45", "1,56", "2,23", "3,9", "1,92", "1,2", "0,95")
                            att_scrivi_tab_t_3({ta2}, {1}, t8_t, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Removes one hundredth, a single yellow cell, on the 600-cell grid, over eight steps. This
    ''' matches eserc(6) = 8.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1, 3, 5, 7
                Select Case sotto_es
                    Case 1
                        Dim tasto1, tasto2
                        tasto1 = memorizza(, , , , , , , , , , , True)
                        tasto2 = memorizza(, , , , , , , , , , , , , True)
                        If tasto1 = "inizio" Then
                            scarica_es()
                            Dim di, ans
                            di = "togli un centesimo e poi schiaccia 'Invio'."
                            ans = ""
                            p_cons8(di, 110, 14, 12, 9, True, ans, 1)
                            Dim laghi
                            ' The starts are 1.75, 0.79, 2 and 3.01. Both 2 and 3.01 cross a tenth
                            ' or unit boundary when one hundredth is removed.
                            laghi = Choose((ActivityStep + 1) / 2, 1.75, 0.79, 2, 3.01)
                            p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, laghi, Color.Yellow)
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Enabled = False
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Tag = "marcato"
                            Next
                            Dim lag, la5, lac, lab, lal, lat, las, laa, lap, la4, la2, la1
                            lag = laghi
                            la5 = {2}
                            la4 = {1}
                            la2 = {Color.Black}
                            la1 = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            lac = {120}
                            lab = {50}
                            lap = {120}
                            laa = {450}
                            lal = {Color.Orange}
                            lat = {lag}
                            ApplyLabelLayout(lab, lac, lat, lap, laa, lal, la1, la5, la4, la2)
                            lac = {120}
                            lab = {50}
                            lap = {250}
                            laa = {450}
                            lat = {""}
                            la1 = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            las = {Color.Yellow}
                            la2 = {Color.Black}
                            p_t8(lab, lac, lat, lap, laa, las, la2, la1)
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If
                    Case 2
                        Dim tasto3, dn, v, br, cl As Object
                        tasto3 = memorizza(, , , , , , , , , , , True)
                        dn = memorizza(, , , , , , , , , , , , , True)
                        v = memorizza(, , , , , , , , True)
                        br = memorizza(, , , , , , , True)
                        cl = Color.Yellow
                        Dim hnd, kk
                        hnd = 600
                        ' Each target is the start times 100 minus 1: 1.75 → 174, 0.79 → 78, 2 →
                        ' 199, 3.01 → 300.
                        If ActivityStep = 1 Then kk = 174
                        If ActivityStep = 3 Then kk = 78
                        If ActivityStep = 5 Then kk = 199
                        If ActivityStep = 7 Then kk = 300
                        If tasto3 = "f" Then
                            If dn = "mousemove" Or dn = "mousedown" Then
                                If MainForm.Controls.Item(v).tag = "marcato" Then
                                    If br = Windows.Forms.MouseButtons.Left Then MainForm.Controls.Item(v).BackColor = cl
                                    If br = Windows.Forms.MouseButtons.Right Then MainForm.Controls.Item(v).BackColor = Color.White
                                End If
                            End If
                        End If
                        If tasto3 = "ok" Then
                            Dim cv
                            cv = 0
                            For SharedIndex = 1 To hnd
                                ' Only Color.Yellow cells are counted. A cell cleared with the
                                ' right button is white and therefore leaves the total.
                                If l3_t(SharedIndex).BackColor = Color.Yellow Then cv = cv + 1
                            Next
                            If cv <> kk Then errore()
                            If cv = kk Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        Dim s
                        s = memorizza(, , , , , , , , , , , True)
                        If s = "inizio" Then fine()
                End Select
            Case 2, 4, 6, 8
                Select Case sotto_es
                    Case 1
                        Dim s As Object
                        s = memorizza(, , , , , , , , , , , True)
                        If s = "inizio" Then
                            Dim kg, f2
                            kg = "Scrivi ora nel cartellino giallo il numero rappresentato dalle tavolette e poi schiaccia 'Invio'."
                            f2 = spieg_scrivi_tab_t_3
                            p_cons8(kg, 110, 14, 12, 9, True, f2, 1)
                            Dim ta2
                            ' The answers match the targets divided by 100, for example 199 →
                            ' "1,99" and 300 → "3".
                            ta2 = Choose(ActivityStep / 2, "1,74", "0,78", "1,99", "3")
                            att_scrivi_tab_t_3({ta2}, {1}, t8_t, True)
                        End If
                    Case > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' These bodies are empty, and prep_int sets eserc(7) to eserc(12) to 0. The dispatch in
    ''' ritorno still has a branch for each of them.
    ''' </summary>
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
    ''' With BackButton hidden, p_schermo is called. With BackButton shown, the state is reset and
    ''' the current exercise is re-entered through ritorno.
    ''' </summary>
    Public Sub inizio()
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                ' n_intervento is cleared and every control is removed before the exercise is
                ' dispatched again.
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub
    ''' <summary>
    ''' Sets the per-exercise step counts and resets the position counters to exercise 1, step 1,
    ''' sub-step 1. It does this before handing over to ExercisePrep.prep_intervento.
    ''' </summary>
    Public Sub prep_int()
        'prepara l'intervento
        'ogni intervento può essere composto da più esercizi
        'tutti riguardanti lo stesso argomento
        'e quindi fruibili con lo stesso programma
        '============================================================
        eserc(1) = 8
        ' Each eserc(n) is the number of ActivityStep values exercise n uses. These are 8 or 16,
        ' the same as the odd and even Case lists in esercizio01 to esercizio06.
        eserc(2) = 16
        eserc(3) = 8
        eserc(4) = 8
        eserc(5) = 16
        eserc(6) = 8
        ' Exercises 7 to 12 get zero steps, consistent with their empty routines.
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc marks exercise 6 as the last one. ritorno also uses it to show how many
        ' exercises remain.
        ult_eserc = 6 'questo numero è rilevante ai fini statistici
        ' esercx, ActivityStep, sotto_es, sotto_sotto_es and AttemptCount are all set before
        ' prep_intervento is called. That routine therefore starts from exercise 1, step 1.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        '============================================================
        ExercisePrep.prep_intervento() 'questa routine va sempre chiamata
    End Sub
    ''' <summary>
    ''' Public entry that lets outside code re-enter the current exercise through the private
    ''' dispatcher.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    ''' <summary>
    ''' Every event ends up here and is passed to the routine for the current exercise. That routine
    ''' then reads its own step and sub-step state.
    ''' </summary>
    Private Sub ritorno()
        ' The counter shows the exercises left after the current one. With ult_eserc = 6, exercise
        ' 1 shows 5 and exercise 6 shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx outside 1 to 12 matches no Case, and the event is dropped without any routine
        ' running.
        Select Case esercx
            Case 1 : esercizio01()
            Case 2 : esercizio02()
            Case 3 : esercizio03()
            Case 4 : esercizio04()
            Case 5 : esercizio05()
            Case 6 : esercizio06()
            Case 7 : esercizio07()
            Case 8 : esercizio08()
            Case 9 : esercizio09()
            Case 10 : esercizio10()
            Case 11 : esercizio11()
            Case 12 : esercizio12()
        End Select
    End Sub
End Module
