' Two exercises run as state machines, each called once per event and branching on the shared step
' variable sotto_es. Step 1 sets up the controls and module-level state. Middle steps handle one
' recorded event per call, whose fields are read back through memorizza. A last step calls fine
' when the source is "inizio". att_operaz_2 has the student type a fixed character sequence into
' grid cells, revealing guide lines and hints at set counts. att_spost_im_ins1_ok has the student
' drag pictures, and on OK checks that exactly the listed ones lie inside the oval strip line.
Partial Module attiva

    Public Sub att_operaz_2(cifr As Object, posx As Object, posy As Object, quando_l As Object, comm As Object, quando_comm As Object, col As Object, rig As Object, l_v As Object)
        ' Step 1 prepares the exercise, step 2 handles each keypress, and step 3 waits for
        ' "inizio".
        Select Case variabili_public.sotto_es
            Case 1
                DigitsToType = cifr
                DigitsTyped = 0
                GuideLinesShown = 0
                HintsShown = 0
                GuideLineTriggers = quando_l
                HintTriggers = quando_comm
                HintTexts = comm
                DigitCells = variabili_public.op_t
                DigitCellNumbers = New Object(UBound(posx)) {}
                Dim count As Integer
                For variabili_public.SharedIndex = 0 To UBound(DigitCellNumbers)
                    DigitCellNumbers(variabili_public.SharedIndex) = col * (posy(variabili_public.SharedIndex) - 1) + posx(variabili_public.SharedIndex)
                Next
                count = 0
                For variabili_public.SharedIndex = 1 To 10
                    If variabili_public.StripLines(variabili_public.SharedIndex).tag = "attiva" Then count = count + 1
                Next
                GuideLineBase = count - UBound(GuideLineTriggers) - 1
                My.Forms.MainForm.t.Top = 800 * variabili_public.rs
                My.Forms.MainForm.t.Visible = True
                My.Forms.MainForm.t.Enabled = True
                ' Focus goes to t so that the keypresses step 2 expects arrive with source "t".
                My.Forms.MainForm.t.Focus()
                My.Forms.MainForm.t.BringToFront()
                My.Forms.MainForm.curs.Top = DigitCells(DigitCellNumbers(0)).top
                My.Forms.MainForm.curs.Left = DigitCells(DigitCellNumbers(0)).Left
                My.Forms.MainForm.curs.Visible = True
                My.Forms.MainForm.inizio.Text = ""
                variabili_public.sotto_es = 2
            Case 2
                ' Each memorizza call sets a different optional flag and returns one field of the
                ' recorded event: source, event name and, here, key code.
                Dim sourceName As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                Dim eventName As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                Dim keyCode As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , , , , , True)
                If sourceName = "t" And eventName = "keypress" Then
                    ' Once every character has been typed, further keypresses are ignored.
                    If DigitsTyped <= UBound(DigitsToType) Then
                        ' A wrong key reports an error and does not advance, so the same character
                        ' is expected again.
                        If ChrW(keyCode) <> DigitsToType(DigitsTyped) Then ExerciseEngine.errore()
                        If ChrW(keyCode) = DigitsToType(DigitsTyped) Then
                            My.Forms.MainForm.curs.Visible = True
                            If DigitsTyped < UBound(DigitsToType) Then
                                ' The cursor is hidden while the next expected character is a
                                ' comma. The next correct key shows it again.
                                If DigitsToType(DigitsTyped + 1) = "," Then My.Forms.MainForm.curs.Visible = False
                            End If
                            ' The character is appended to whatever text the cell already holds.
                            DigitCells(DigitCellNumbers(DigitsTyped)).text = DigitCells(DigitCellNumbers(DigitsTyped)).text + DigitsToType(DigitsTyped)
                            DigitsTyped = DigitsTyped + 1
                            ' After the last character there is no next cell, so the cursor stays
                            ' put.
                            If DigitsTyped <= UBound(DigitCellNumbers) Then
                                My.Forms.MainForm.curs.Left = DigitCells(DigitCellNumbers(DigitsTyped)).Left
                                My.Forms.MainForm.curs.Top = DigitCells(DigitCellNumbers(DigitsTyped)).top
                            End If
                            ' Triggers are compared with the count after the increment, so a
                            ' trigger of k fires right after the k-th correct character. Only one
                            ' guide line and one hint can fire per keypress, and each list is
                            ' checked in order, so triggers must be ascending for all of them to
                            ' fire.
                            If GuideLinesShown <= UBound(GuideLineTriggers) Then
                                If DigitsTyped = GuideLineTriggers(GuideLinesShown) Then
                                    variabili_public.StripLines(GuideLineBase + GuideLinesShown + 1).Visible = True
                                    variabili_public.StripLines(GuideLineBase + GuideLinesShown + 1).BringToFront()
                                    GuideLinesShown = GuideLinesShown + 1
                                End If
                            End If
                            If HintsShown <= UBound(HintTriggers) Then
                                If DigitsTyped = HintTriggers(HintsShown) Then
                                    prep_cons.p_cons1(HintTexts(HintsShown))
                                    HintsShown = HintsShown + 1
                                End If
                            End If
                        End If
                        ' When the count passes the last index, the cursor is hidden and control
                        ' passes to p_inizio(3, True).
                        If DigitsTyped > UBound(DigitsToType) Then
                            My.Forms.MainForm.curs.Visible = False
                            ExercisePrep.p_inizio(3, True)
                        End If
                    End If
                End If
            Case 3
                Dim sourceName As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                If sourceName = "inizio" Then ExerciseEngine.fine()
        End Select
    End Sub

    Public Sub att_spost_im_ins1_ok(quali As Object, totale_blocc_logici As Object)
        Select Case variabili_public.sotto_es
            Case 1
                ' quali holds indexes into pt of the pictures that belong inside the oval. The
                ' loop below tags them "dentro", and the OK check relies on that tag.
                OvalMembers = quali
                OvalShape = variabili_public.StripLines(1)
                OvalPictures = variabili_public.pt
                My.Forms.MainForm.inizio.Text = ""
                My.Forms.MainForm.inizio.Enabled = False
                My.Forms.MainForm.OkButton.Visible = True
                My.Forms.MainForm.OkButton.Enabled = True
                My.Forms.MainForm.OkButton.Focus()
                For variabili_public.SharedIndex = 0 To UBound(quali)
                    OvalPictures(quali(variabili_public.SharedIndex)).tag = "dentro"
                Next
                variabili_public.sotto_es = 2
            Case 2
                Dim sourceName, eventName, imageIndex, pointX, pointY, foci, totalDistance, distance1, distance2 As Object
                Dim insideCount As Integer
                sourceName = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                eventName = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                imageIndex = ExerciseEngine.memorizza(, , , , , , , , True)
                pointX = ExerciseEngine.memorizza(, , , , , , , , , True)
                pointY = ExerciseEngine.memorizza(, , , , , , , , , , True)
                If sourceName = "im" Then
                    If eventName = "mousedown" Then
                        ' The offset mixes the pointer's screen position with the picture's
                        ' Left/Top. Step 3 subtracts the same offset, so the mismatch cancels and
                        ' the picture follows the pointer, keeping the grab point under it.
                        OvalGrabOffsetX = Control.MousePosition.X - OvalPictures(imageIndex).Left
                        OvalGrabOffsetY = Control.MousePosition.Y - OvalPictures(imageIndex).top
                        DraggedOvalIndex = imageIndex
                        OvalPictures(DraggedOvalIndex).BringToFront()
                        variabili_public.sotto_es = 3
                    End If
                End If
                If sourceName = "ok" Then
                    insideCount = 0
                    ' Elements 0–1 and 2–3 of the result are used as the x/y of the two foci.
                    foci = ExerciseEngine.calc_fuochi(OvalShape)
                    ' Only pictures 1 to totale_blocc_logici are tested; index 0 is skipped.
                    For variabili_public.SharedIndex = 1 To totale_blocc_logici
                        pointX = OvalPictures(variabili_public.SharedIndex).Left + OvalPictures(variabili_public.SharedIndex).Width / 2
                        pointY = OvalPictures(variabili_public.SharedIndex).Top + OvalPictures(variabili_public.SharedIndex).Height / 2
                        distance1 = Math.Sqrt((pointX - foci(0)) ^ 2 + (pointY - foci(1)) ^ 2)
                        distance2 = Math.Sqrt((pointX - foci(2)) ^ 2 + (pointY - foci(3)) ^ 2)
                        totalDistance = distance1 + distance2
                        ' A point is inside an ellipse when its distances to the two foci sum to
                        ' less than the major axis, taken here as the shape's Width. For example,
                        ' with foci (100,50) and (200,50) and width 160, the centre (150,50) sums
                        ' to 100, so it counts as inside.
                        If totalDistance < OvalShape.Width Then
                            If OvalPictures(variabili_public.SharedIndex).tag = "dentro" Then insideCount = insideCount + 1
                            If OvalPictures(variabili_public.SharedIndex).tag <> "dentro" Then
                                ' A non-member inside the oval sets -1, which can never match, and
                                ' stops the scan.
                                insideCount = -1
                                Exit For
                            End If
                        End If
                    Next
                    ' Members left outside are simply not counted, so success requires every
                    ' member inside and no other picture inside; with 3 members and only 2 inside,
                    ' 2 ≠ 3 and an error is reported.
                    If Not insideCount = UBound(OvalMembers) + 1 Then ExerciseEngine.errore()
                    If insideCount = UBound(OvalMembers) + 1 Then
                        ExerciseEngine.esatto()
                        ExercisePrep.p_inizio(4, False)
                    End If
                End If
            Case 3
                Dim previousLeft, previousTop As Object
                Dim sourceName As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                Dim eventName As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                Dim imageIndex As Object = ExerciseEngine.memorizza(, , , , , , , , True)
                Dim pointX As Object = ExerciseEngine.memorizza(, , , , , , , , , True)
                Dim pointY As Object = ExerciseEngine.memorizza(, , , , , , , , , , True)
                If sourceName = "im" Then
                    If eventName = "mousemove" Then
                        previousLeft = OvalPictures(DraggedOvalIndex).Left
                        previousTop = OvalPictures(DraggedOvalIndex).Top
                        ' The new location is the pointer position minus the grab offset from
                        ' mousedown.
                        OvalPictures(DraggedOvalIndex).location = New Point(Control.MousePosition.X - OvalGrabOffsetX, Control.MousePosition.Y - OvalGrabOffsetY)
                    End If
                End If
                If sourceName = "im" Then
                    ' Releasing the mouse ends the drag and returns to waiting for a new grab or
                    ' OK.
                    If eventName = "mouseup" Then variabili_public.sotto_es = 2
                End If
            Case 4
                Dim sourceName As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                ' Step 4 is reached after a correct check and ends the exercise on "inizio".
                If sourceName = "inizio" Then ExerciseEngine.fine()
        End Select
    End Sub

End Module
