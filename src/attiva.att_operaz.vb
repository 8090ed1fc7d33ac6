' Runs a typing exercise as a three-stage machine driven by the shared sotto_es value, with each
' call doing one stage's work. Stage 1 stores the expected characters and trigger lists, turns
' grid coordinates into cell numbers and focuses the t input. Stage 2 checks each keypress against
' the next expected character, writes correct ones into their cells, and reveals strip lines or
' shows remarks when the typed count reaches their triggers. Stage 3 waits for an "inizio" action
' before calling fine. Progress is kept in Static locals that persist between calls and are reset
' only in stage 1.
Partial Module attiva
    Public Sub att_operaz(cifr, posx, posy, quando_l, comm, quando_comm, col, rig, l_v)
        Static CharsToType
        Static LinesShown
        Static CharsTyped, CharCellNumbers
        Static LineTriggers, RemarkTriggers, RemarkTexts
        Static CharCells, LineOffset
        Static LineBase
        Static RemarksShown
        Select Case sotto_es
            Case 1
                CharsToType = cifr 'il testo inserito (seguenza di caratteri
                LinesShown = 0
                CharsTyped = 0
                RemarksShown = 0
                LineTriggers = quando_l
                RemarkTriggers = quando_comm
                RemarkTexts = comm
                CharCells = op_t
                LineOffset = l_v
                ' Cells are numbered row by row over a grid col wide with a 1-based posy, e.g. col
                ' 10, posx 3, posy 2 gives 10*1+3 = 13, which indexes op_t; posy needs at least as
                ' many entries as posx.
                ReDim CharCellNumbers(UBound(posx))
                For SharedIndex = 0 To UBound(CharCellNumbers)
                    CharCellNumbers(SharedIndex) = col * (posy(SharedIndex) - 1) + posx(SharedIndex)
                Next
                ' Counts how many of StripLines 1 to 10 are tagged "attiva", which anchors where
                ' the revealed lines are taken from.
                Dim y = 0
                For SharedIndex = 1 To 10
                    If StripLines(SharedIndex).tag = "attiva" Then y = y + 1
                Next
                LineBase = y - 1 - UBound(LineTriggers) - 1
                ' The t input is placed at 800 scaled by rs and focused so that its keypresses
                ' reach stage 2.
                MainForm.t.Top = 800 * rs
                MainForm.t.Visible = True
                MainForm.t.Enabled = True
                MainForm.t.Focus()
                MainForm.curs.Top = CharCells(CharCellNumbers(0)).top
                MainForm.curs.Left = CharCells(CharCellNumbers(0)).Left
                MainForm.curs.BringToFront()
                MainForm.curs.Visible = True
                MainForm.inizio.Text = ""
                ' From the next call on, keypresses are processed.
                sotto_es = 2 'per introdurre il testo


            Case 2


                ' The three memorizza reads give the source control, the event kind and the key
                ' code that the checks below use.
                Dim c_t = memorizza(, , , , , , , , , , , True)
                Dim lin = memorizza(, , , , , , , , , , , , , True)
                Dim cif = memorizza(, , , , , , , , , , , , , , , , , True)
                ' Events other than keypresses on t are ignored.
                If c_t = "t" And lin = "keypress" Then


                    ' Keys pressed after the last expected character are ignored, avoiding an
                    ' out-of-range index.
                    If CharsTyped <= UBound(CharsToType) Then

                        ' A wrong key calls errore and leaves CharsTyped unchanged, so the same
                        ' character must be typed again.
                        If ChrW(cif) <> CharsToType(CharsTyped) Then errore()
                        If ChrW(cif) = CharsToType(CharsTyped) Then
                            CharCells(CharCellNumbers(CharsTyped)).text = CharCells(CharCellNumbers(CharsTyped)).text + CharsToType(CharsTyped)

                            CharsTyped = CharsTyped + 1
                            ' The cursor moves only while a next cell exists; the cell list
                            ' follows posx, whose length can differ from the character list.
                            If CharsTyped <= UBound(CharCellNumbers) Then
                                MainForm.curs.Left = CharCells(CharCellNumbers(CharsTyped)).Left
                                MainForm.curs.Top = CharCells(CharCellNumbers(CharsTyped)).top

                            End If

                            If LinesShown <= UBound(LineTriggers) Then


                                ' Only the next pending trigger is compared, so each line appears
                                ' once and triggers must be ascending; an out-of-order value
                                ' blocks every trigger after it.
                                If CharsTyped = LineTriggers(LinesShown) Then
                                    StripLines(LineBase + LinesShown + 1 + LineOffset).Visible = True
                                    StripLines(LineBase + LinesShown + 1 + LineOffset).BringToFront()
                                    LinesShown = LinesShown + 1

                                End If

                            End If

                            If RemarksShown <= UBound(RemarkTriggers) Then

                                ' Remarks follow the same one-at-a-time, ascending rule, passing
                                ' their text to prep_cons.p_cons1.
                                If CharsTyped = RemarkTriggers(RemarksShown) Then
                                    prep_cons.p_cons1(RemarkTexts(RemarksShown))
                                    RemarksShown = RemarksShown + 1
                                End If
                            End If

                        End If

                        ' Once every character is typed, the cursor is hidden and
                        ' ExercisePrep.p_inizio(3, True) is called.
                        If CharsTyped > UBound(CharsToType) Then

                            MainForm.curs.Visible = False

                            ExercisePrep.p_inizio(3, True)


                        End If

                    End If

                End If

            Case 3

                Dim azione = memorizza(, , , , , , , , , , , True)
                ' The exercise ends only when the recorded action is "inizio"; any other action
                ' leaves this stage waiting.
                If azione = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' Follows the same stage flow as att_operaz with its own Static state, but marks the current
    ''' cell with a cyan background instead of the curs control.
    ''' </summary>
    Public Sub att_operaz_virgola(cifr, posx, posy, quando_l, comm, quando_comm, col, rig, l_v)
        Static DecimalCharsToType
        Static DecimalLinesShown
        Static DecimalCharsTyped, DecimalCellNumbers
        Static DecimalLineTriggers, DecimalRemarkTriggers, DecimalRemarkTexts
        Static DecimalCells, DecimalLineOffset
        Static DecimalLineBase
        Static DecimalRemarksShown
        Select Case sotto_es
            Case 1
                DecimalCharsToType = cifr 'il testo inserito (seguenza di caratteri
                DecimalLinesShown = 0
                DecimalCharsTyped = 0
                DecimalRemarksShown = 0
                DecimalLineTriggers = quando_l
                DecimalRemarkTriggers = quando_comm
                DecimalRemarkTexts = comm
                DecimalCells = op_t
                DecimalLineOffset = l_v
                ReDim DecimalCellNumbers(UBound(posx))
                For SharedIndex = 0 To UBound(DecimalCellNumbers)
                    DecimalCellNumbers(SharedIndex) = col * (posy(SharedIndex) - 1) + posx(SharedIndex)
                Next
                Dim y = 0
                For SharedIndex = 1 To 10
                    If StripLines(SharedIndex).tag = "attiva" Then y = y + 1
                Next
                ' Same base as in att_operaz: with y tagged lines the last revealed line is y - 1
                ' + DecimalLineOffset.
                DecimalLineBase = y - 1 - UBound(DecimalLineTriggers) - 1
                MainForm.t.Top = 800 * rs
                MainForm.t.Visible = True
                MainForm.t.Enabled = True
                MainForm.t.Focus()
                ' Highlights the first cell as the place for the first character.
                DecimalCells(DecimalCellNumbers(0)).backcolor = Color.Cyan
                MainForm.inizio.Text = ""
                sotto_es = 2 'per introdurre il testo


            Case 2


                Dim c_t = memorizza(, , , , , , , , , , , True)
                Dim lin = memorizza(, , , , , , , , , , , , , True)
                Dim cif = memorizza(, , , , , , , , , , , , , , , , , True)
                If c_t = "t" And lin = "keypress" Then


                    If DecimalCharsTyped <= UBound(DecimalCharsToType) Then

                        ' A wrong key calls errore and keeps the position, so the character must
                        ' be retried.
                        If ChrW(cif) <> DecimalCharsToType(DecimalCharsTyped) Then errore()
                        If ChrW(cif) = DecimalCharsToType(DecimalCharsTyped) Then
                            DecimalCells(DecimalCellNumbers(DecimalCharsTyped)).text = DecimalCells(DecimalCellNumbers(DecimalCharsTyped)).text + DecimalCharsToType(DecimalCharsTyped)

                            DecimalCharsTyped = DecimalCharsTyped + 1
                            If DecimalCharsTyped <= UBound(DecimalCellNumbers) Then
                                ' The highlight moves from the filled cell to the next one; after
                                ' the last cell this branch is skipped, so that cell keeps its
                                ' cyan background.
                                DecimalCells(DecimalCellNumbers(DecimalCharsTyped - 1)).backcolor = Color.Transparent
                                DecimalCells(DecimalCellNumbers(DecimalCharsTyped)).backcolor = Color.Cyan

                            End If

                            If DecimalLinesShown <= UBound(DecimalLineTriggers) Then


                                ' As in att_operaz, only the next pending trigger is checked, so
                                ' triggers must be ascending.
                                If DecimalCharsTyped = DecimalLineTriggers(DecimalLinesShown) Then
                                    StripLines(DecimalLineBase + DecimalLinesShown + 1 + DecimalLineOffset).Visible = True
                                    StripLines(DecimalLineBase + DecimalLinesShown + 1 + DecimalLineOffset).BringToFront()
                                    DecimalLinesShown = DecimalLinesShown + 1

                                End If

                            End If

                            If DecimalRemarksShown <= UBound(DecimalRemarkTriggers) Then

                                If DecimalCharsTyped = DecimalRemarkTriggers(DecimalRemarksShown) Then
                                    prep_cons.p_cons1(DecimalRemarkTexts(DecimalRemarksShown))
                                    DecimalRemarksShown = DecimalRemarksShown + 1
                                End If
                            End If

                        End If

                        ' Completion hands over through ExercisePrep.p_inizio(3, True), as in
                        ' att_operaz.
                        If DecimalCharsTyped > UBound(DecimalCharsToType) Then

                            MainForm.curs.Visible = False

                            ExercisePrep.p_inizio(3, True)


                        End If

                    End If

                End If

            Case 3

                Dim azione = memorizza(, , , , , , , , , , , True)
                ' Only an "inizio" action ends the exercise.
                If azione = "inizio" Then fine()
        End Select
    End Sub
End Module
