Partial Module attiva
    ''' <summary>
    ''' Called once per event. sotto_es steps from setup (1) to typing (2) to waiting for the end
    ''' (3). The Static variables keep the exercise between calls and are reset only in step 1.
    ''' </summary>
    Public Sub att_operaz(cifr, posx, posy, quando_l, comm, quando_comm, col, rig, l_v)
        Static PendingSize
        Static PendingItem
        Static PendingText, PendingPoint
        Static PendingColumn, PendingColor, PendingState
        Static PendingCount, PendingTimer
        Static PendingRow
        Static LastObject
        Select Case sotto_es
            Case 1
                PendingSize = cifr 'il testo inserito (seguenza di caratteri
                PendingItem = 0
                PendingText = 0
                LastObject = 0
                PendingColumn = quando_l
                PendingColor = quando_comm
                PendingState = comm
                PendingCount = op_t
                PendingTimer = l_v
                ReDim PendingPoint(UBound(posx))
                For SharedIndex = 0 To UBound(PendingPoint)
                    ' cells are numbered row by row from 1-based positions: with col 10, posx 3
                    ' and posy 2 give cell 13. posx and posy need one entry per character of cifr.
                    PendingPoint(SharedIndex) = col * (posy(SharedIndex) - 1) + posx(SharedIndex)
                Next
                Dim y = 0
                For SharedIndex = 1 To 10
                    If StripLines(SharedIndex).tag = "attiva" Then y = y + 1
                Next
                ' with 5 active strip lines and two guide steps (UBound 1) this gives 2, so the
                ' guide lines used are 3 + l_v and 4 + l_v.
                PendingRow = y - 1 - UBound(PendingColumn) - 1
                MainForm.t.Top = 800 * rs
                MainForm.t.Visible = True
                MainForm.t.Enabled = True
                MainForm.t.Focus()
                MainForm.curs.Top = PendingCount(PendingPoint(0)).top
                MainForm.curs.Left = PendingCount(PendingPoint(0)).Left
                MainForm.curs.BringToFront()
                MainForm.curs.Visible = True
                MainForm.inizio.Text = ""
                sotto_es = 2 'per introdurre il testo


            Case 2


                Dim c_t = memorizza(, , , , , , , , , , , True)
                Dim lin = memorizza(, , , , , , , , , , , , , True)
                Dim cif = memorizza(, , , , , , , , , , , , , , , , , True)
                If c_t = "t" And lin = "keypress" Then


                    If PendingText <= UBound(PendingSize) Then

                        ' a wrong key only calls errore. The index does not move, so the same
                        ' character is expected again.
                        If ChrW(cif) <> PendingSize(PendingText) Then errore()
                        If ChrW(cif) = PendingSize(PendingText) Then
                            ' the character is appended, so a cell listed twice in the positions
                            ' collects both characters.
                            PendingCount(PendingPoint(PendingText)).text = PendingCount(PendingPoint(PendingText)).text + PendingSize(PendingText)

                            PendingText = PendingText + 1
                            ' after the last character there is no next cell, so the cursor stays
                            ' where it is.
                            If PendingText <= UBound(PendingPoint) Then
                                MainForm.curs.Left = PendingCount(PendingPoint(PendingText)).Left
                                MainForm.curs.Top = PendingCount(PendingPoint(PendingText)).top

                            End If

                            If PendingItem <= UBound(PendingColumn) Then


                                ' compared after the increment, so quando_l values count typed
                                ' characters. They must be ascending, since only the next entry is
                                ' checked, and at most one line shows per key.
                                If PendingText = PendingColumn(PendingItem) Then
                                    StripLines(PendingRow + PendingItem + 1 + PendingTimer).Visible = True
                                    StripLines(PendingRow + PendingItem + 1 + PendingTimer).BringToFront()
                                    PendingItem = PendingItem + 1

                                End If

                            End If

                            If LastObject <= UBound(PendingColor) Then

                                ' same rule for remarks: quando_comm ascending, at most one remark
                                ' per key.
                                If PendingText = PendingColor(LastObject) Then
                                    prep_cons.p_cons1(PendingState(LastObject))
                                    LastObject = LastObject + 1
                                End If
                            End If

                        End If

                        ' checked on the key that completes the text, so the end step starts
                        ' without waiting for another key.
                        If PendingText > UBound(PendingSize) Then

                            MainForm.curs.Visible = False

                            ExercisePrep.p_inizio(3, True)


                        End If

                    End If

                End If

            Case 3

                Dim azione = memorizza(, , , , , , , , , , , True)
                ' once the text is done, only the "inizio" action ends the exercise. Other events
                ' are ignored.
                If azione = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' same drill, but the current cell is marked in cyan instead of being shown by the cursor.
    ''' </summary>
    Public Sub att_operaz_virgola(cifr, posx, posy, quando_l, comm, quando_comm, col, rig, l_v)
        Static LastIndex
        Static LastSize
        Static LastHandle, LastOffset
        Static LastCount, LastItem, LastRow
        Static LastFlag, LastText
        Static LastPoint
        Static LastColumn
        Select Case sotto_es
            Case 1
                LastIndex = cifr 'il testo inserito (seguenza di caratteri
                LastSize = 0
                LastHandle = 0
                LastColumn = 0
                LastCount = quando_l
                LastItem = quando_comm
                LastRow = comm
                LastFlag = op_t
                LastText = l_v
                ReDim LastOffset(UBound(posx))
                For SharedIndex = 0 To UBound(LastOffset)
                    LastOffset(SharedIndex) = col * (posy(SharedIndex) - 1) + posx(SharedIndex)
                Next
                Dim y = 0
                For SharedIndex = 1 To 10
                    If StripLines(SharedIndex).tag = "attiva" Then y = y + 1
                Next
                LastPoint = y - 1 - UBound(LastCount) - 1
                MainForm.t.Top = 800 * rs
                MainForm.t.Visible = True
                MainForm.t.Enabled = True
                MainForm.t.Focus()
                LastFlag(LastOffset(0)).backcolor = Color.Cyan
                MainForm.inizio.Text = ""
                sotto_es = 2 'per introdurre il testo


            Case 2


                Dim c_t = memorizza(, , , , , , , , , , , True)
                Dim lin = memorizza(, , , , , , , , , , , , , True)
                Dim cif = memorizza(, , , , , , , , , , , , , , , , , True)
                If c_t = "t" And lin = "keypress" Then


                    If LastHandle <= UBound(LastIndex) Then

                        If ChrW(cif) <> LastIndex(LastHandle) Then errore()
                        If ChrW(cif) = LastIndex(LastHandle) Then
                            LastFlag(LastOffset(LastHandle)).text = LastFlag(LastOffset(LastHandle)).text + LastIndex(LastHandle)

                            LastHandle = LastHandle + 1
                            If LastHandle <= UBound(LastOffset) Then
                                ' moves the highlight only while a next cell exists.
                                LastFlag(LastOffset(LastHandle - 1)).backcolor = Color.Transparent
                                LastFlag(LastOffset(LastHandle)).backcolor = Color.Cyan

                            End If

                            If LastSize <= UBound(LastCount) Then


                                ' same ascending rule as above for quando_l and quando_comm.
                                If LastHandle = LastCount(LastSize) Then
                                    StripLines(LastPoint + LastSize + 1 + LastText).Visible = True
                                    StripLines(LastPoint + LastSize + 1 + LastText).BringToFront()
                                    LastSize = LastSize + 1

                                End If

                            End If

                            If LastColumn <= UBound(LastItem) Then

                                If LastHandle = LastItem(LastColumn) Then
                                    prep_cons.p_cons1(LastRow(LastColumn))
                                    LastColumn = LastColumn + 1
                                End If
                            End If

                        End If

                        If LastHandle > UBound(LastIndex) Then

                            MainForm.curs.Visible = False

                            ExercisePrep.p_inizio(3, True)


                        End If

                    End If

                End If

            Case 3

                Dim azione = memorizza(, , , , , , , , , , , True)
                If azione = "inizio" Then fine()
        End Select
    End Sub
End Module
