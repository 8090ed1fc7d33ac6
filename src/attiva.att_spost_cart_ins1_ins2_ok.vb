' Runs a card-sorting exercise as a state machine kept in sotto_es. Step 1 stores the two target
' groups and shapes and tags the cards. Step 2 waits for a card press or the OK button, and step 3
' moves the pressed card with the mouse until it is released. Step 4 waits for the start control.
' Each call reads the latest event through ExerciseEngine.memorizza, so the routine runs once per
' event and keeps its progress in sotto_es and the shared fields. On OK, the cards lying inside
' each shape are checked against the expected group lists, giving esatto or errore.
Partial Module attiva
    ''' <summary>
    ''' Quali1 and quali2 are arrays of CardLabels indexes that belong in the first and second
    ''' shape; they are read only in step 1.
    ''' </summary>
    Sub att_spost_cart_ins1_ins2_ok(Quali1, quali2, scroll)
        Select Case sotto_es
            Case 1
                FirstGroupMembers = Quali1
                SecondGroupMembers = quali2
                CardScrollFlag = scroll
                FirstGroupShape = StripLines(1)
                SecondGroupShape = StripLines(2)
                CardLabels = l1_t
                ' Clears and disables the start control and focuses OK, so the learner confirms
                ' with that button once the cards are placed.
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True
                MainForm.OkButton.Focus()
                Dim tot As Integer
                tot = UBound(FirstGroupMembers)
                ' Tags record the expected group of each card; the OK check compares these tags
                ' with where each card lies.
                For SharedIndex = 0 To tot
                    CardLabels(FirstGroupMembers(SharedIndex)).tag = "dentro1"
                Next
                tot = UBound(SecondGroupMembers)
                For SharedIndex = 0 To tot
                    CardLabels(SecondGroupMembers(SharedIndex)).tag = "dentro2"
                Next
                sotto_es = 2
            Case 2
                ' q1 is compared with control names (l1, ok, inizio), q2 with mouse event names,
                ' and q3 is used as the index of the card involved.
                Dim q1 = ExerciseEngine.memorizza(, , , , , , , , , , , True, , , , , , , )
                Dim q2 = ExerciseEngine.memorizza(, , , , , , , , , , , , , True, , , , , )
                Dim q3 = ExerciseEngine.memorizza(, , , , , , , , True, , , , , , , , , , )
                Dim q4 = ExerciseEngine.memorizza(, , , , , , , , , True, , , , , , , , , )
                Dim q5 = ExerciseEngine.memorizza(, , , , , , , , , , True, , , , , , , , )
                If q1 = "l1" Then
                    If q2 = "mousedown" Then
                        ' Stores the distance between the pointer and the card corner, so the card
                        ' keeps the same grab point while it is dragged in step 3.
                        CardGrabOffsetX = Control.MousePosition.X - CardLabels(q3).Left
                        CardGrabOffsetY = Control.MousePosition.Y - CardLabels(q3).Top
                        DraggedCardIndex = q3
                        CardLabels(DraggedCardIndex).BringToFront()
                        sotto_es = 3
                    End If
                End If
                If q1 = "ok" Then
                    Dim tot As Integer
                    Dim enabled = 0
                    Dim ax, bx As Object
                    tot = UBound(CardLabels)
                    ' Counts visible cards; the checks below examine cards 1 through this count.
                    For SharedIndex = 1 To tot
                        If CardLabels(SharedIndex).visible = True Then enabled = enabled + 1
                    Next
                    tot = UBound(FirstGroupMembers)
                    For SharedIndex = 0 To tot
                        CardLabels(FirstGroupMembers(SharedIndex)).tag = "dentro1"
                    Next
                    ' calc_fuochi gives two points; a card centre is inside when its distances to
                    ' them sum below the shape width, the standard test for an ellipse with those
                    ' foci and that major axis.
                    Dim d6 = ExerciseEngine.calc_fuochi(FirstGroupShape)
                    For SharedIndex = 1 To enabled
                        Dim xa = CardLabels(SharedIndex).Left + (CardLabels(SharedIndex).Width / 2)
                        Dim ya = CardLabels(SharedIndex).Top + (CardLabels(SharedIndex).Height / 2)
                        Dim op1 = Math.Sqrt((xa - d6(0)) ^ 2 + (ya - d6(1)) ^ 2)
                        Dim op2 = Math.Sqrt((xa - d6(2)) ^ 2 + (ya - d6(3)) ^ 2)
                        Dim op3 = op1 + op2
                        ' Each card inside that is tagged dentro1 adds one to ax; any other card
                        ' inside sets ax to -1 and stops the loop, so one wrong card always fails.
                        If op3 < FirstGroupShape.Width Then
                            If CardLabels(SharedIndex).tag = "dentro1" Then ax = ax + 1
                            If Not CardLabels(SharedIndex).tag = "dentro1" Then
                                ax = -1
                                Exit For
                            End If
                        End If
                    Next
                    tot = UBound(SecondGroupMembers)
                    For SharedIndex = 0 To tot
                        CardLabels(SecondGroupMembers(SharedIndex)).tag = "dentro2"
                    Next
                    Dim d7 = ExerciseEngine.calc_fuochi(SecondGroupShape)
                    For SharedIndex = 1 To enabled
                        Dim xa = CardLabels(SharedIndex).Left + (CardLabels(SharedIndex).Width / 2)
                        Dim ya = CardLabels(SharedIndex).Top + (CardLabels(SharedIndex).Height / 2)
                        Dim op4 = Math.Sqrt((xa - d7(0)) ^ 2 + (ya - d7(1)) ^ 2)
                        Dim op5 = Math.Sqrt((xa - d7(2)) ^ 2 + (ya - d7(3)) ^ 2)
                        Dim op6 = op4 + op5
                        If op6 < SecondGroupShape.Width Then
                            If CardLabels(SharedIndex).tag = "dentro2" Then bx = bx + 1
                            If Not CardLabels(SharedIndex).tag = "dentro2" Then
                                bx = -1
                                Exit For
                            End If
                        End If
                    Next
                    ' Passing needs ax and bx to equal the list sizes: with three first-group
                    ' members UBound is 2, so exactly three tagged cards must lie inside the first
                    ' shape.
                    If ax <> UBound(FirstGroupMembers) + 1 Or bx <> UBound(SecondGroupMembers) + 1 Then ExerciseEngine.errore()
                    If ax = UBound(FirstGroupMembers) + 1 And bx = UBound(SecondGroupMembers) + 1 Then
                        ExerciseEngine.esatto()
                        ExercisePrep.p_inizio(4, False)
                    End If
                End If
            Case 3
                Dim q1 = ExerciseEngine.memorizza(, , , , , , , , , , , True, , , , , , , )
                Dim q2 = ExerciseEngine.memorizza(, , , , , , , , , , , , , True, , , , , )
                Dim q3 = ExerciseEngine.memorizza(, , , , , , , , True, , , , , , , , , , )
                Dim q4 = ExerciseEngine.memorizza(, , , , , , , , , True, , , , , , , , , )
                Dim q5 = ExerciseEngine.memorizza(, , , , , , , , , , True, , , , , , , , )
                If q1 = "l1" Then
                    If q2 = "mousemove" Then
                        Dim rua = CardLabels(DraggedCardIndex).Left
                        Dim rup = CardLabels(DraggedCardIndex).Top
                        ' Pointer position minus the stored offset gives the new corner; a pointer
                        ' at 300,200 with offset 20,10 puts the card at 280,190.
                        CardLabels(DraggedCardIndex).location = New Point(Control.MousePosition.X - CardGrabOffsetX, Control.MousePosition.Y - CardGrabOffsetY)
                    End If
                End If
                If q1 = "l1" Then
                    If q2 = "mouseup" Then
                        ' Release returns to step 2, so another card can be grabbed or OK pressed.
                        sotto_es = 2
                    End If
                End If
            Case 4
                Dim q1 = ExerciseEngine.memorizza(, , , , , , , , , , , True, , , , , , , )
                ' In step 4 only the start control reacts, ending the exercise.
                If q1 = "inizio" Then ExerciseEngine.fine()
        End Select
    End Sub
End Module
