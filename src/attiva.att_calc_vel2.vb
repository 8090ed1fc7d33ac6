' Runs a timed exercise as a state machine keyed on the shared sotto_es value. A setup pass stores
' the expected answers, the answer boxes and the keypad cells, and later calls read the current
' event through ExerciseEngine.memorizza. Each typed or clicked character is checked against the
' next expected character. Correct characters are appended after the box's prefilled text, and
' wrong ones beep and show a warning. Timer ticks count the allotted seconds down, and both
' finishing and running out of time hand control back through ExerciseEngine, ExercisePrep and
' prep_cons.
Partial Module attiva

    ''' <summary>
    ''' Only case 1 uses tempo and dati; the later stages ignore both and take the event from
    ''' memorizza instead.
    ''' </summary>
    Sub att_calc_vel2(Optional tempo As Object = Nothing, Optional dati As Object = Nothing) 'finale, velocità
        Select Case sotto_es
            Case 1
                SumAnswers = dati
                SumBoxes = ResultTable
                SumKeys = Cells
                SumAnswersDone = 1
                SumBoxes(2).Enabled = True : SumBoxes(2).Focus() : SumBoxes(2).SelectionStart = Len(SumBoxes(2).Text) : MainForm.inizio.Text = ""
                SumSecondsLeft = tempo
                Line2Cells(3).text = tempo
                MainForm.timer.Interval = 1000
                ' Prefill lengths are measured before any input so later code can tell how many
                ' answer characters are already entered; entry i belongs to box i+1, the same
                ' offset used below.
                ReDim SumPrefillLengths(UBound(SumAnswers))
                For SharedIndex = 0 To UBound(SumAnswers)
                    SumPrefillLengths(SharedIndex) = Len(SumBoxes(SharedIndex + 1).Text)
                Next SharedIndex
                sotto_es = 2
            Case 2
                ' Each flag position makes memorizza return a different part of the current event,
                ' used below as its kind, the key code, the event name and the index of the
                ' control that raised it.
                Dim azio As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                Dim letto As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , , , , , True)
                Dim pos As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                Dim latch As Object = ExerciseEngine.memorizza(, , , , , , , , True)

                If azio = "t" Then
                    If pos = "keypress" Then
                        If SumAnswersDone <= 10 Then
                            ' Only keystrokes in the box of the current answer count; keys typed
                            ' into any other box are ignored.
                            If latch = (SumAnswersDone + 1) Then
                                Dim pre As Object = Len(SumBoxes(latch).Text)
                                ' precur counts answer characters already typed: a box prefilled
                                ' with 4 characters that now holds 6 gives precur 2, so the third
                                ' answer character is expected.
                                Dim precur As Object = pre - SumPrefillLengths(SumAnswersDone)
                                Dim legge As Object = Mid(SumAnswers(SumAnswersDone), precur + 1, 1)
                                If legge = ChrW(letto) Then
                                    ' Box 2 holds the first answer, so the countdown starts on the
                                    ' first correct character rather than at setup.
                                    If latch = 2 Then MainForm.timer.Enabled = True
                                    SumBoxes(latch).SelectionStart = pre + 1
                                    SumBoxes(latch).SelectedText = SumBoxes(latch).SelectedText + legge
                                End If
                                If legge <> ChrW(letto) Then Beep() : MainForm.esatt.Text = "Sbagliato" : MainForm.esatt.Visible = True : MainForm.temporizz2.Enabled = True
                                ' The counter advances only when the final character was correct;
                                ' a wrong last key leaves the same answer open for retry.
                                If precur + 1 = Len(SumAnswers(SumAnswersDone)) Then
                                    If legge = ChrW(letto) Then
                                        SumAnswersDone = SumAnswersDone + 1
                                        If SumAnswersDone < 10 Then SumBoxes(SumAnswersDone + 1).Focus() : SumBoxes(SumAnswersDone + 1).SelectionStart = Len(SumBoxes(SumAnswersDone + 1).Text)
                                        ' When the counter reaches 10, success is recorded, the
                                        ' countdown stops and the next stage is prepared.
                                        If SumAnswersDone = 10 Then ExerciseEngine.esatto() : MainForm.timer.Enabled = False : ExercisePrep.p_inizio(3, False)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If azio = "c" Then 'click
                    If pos = "mouseup" Then
                        If SumAnswersDone <= UBound(SumAnswers) Then
                            Dim pre As Object = Len(SumBoxes(SumAnswersDone + 1).Text)
                            Dim precur As Object = pre - SumPrefillLengths(SumAnswersDone)
                            Dim cur As Object = Mid(SumAnswers(SumAnswersDone), precur + 1, 1)
                            ' For mouse input, latch indexes the keypad cell clicked, and its text
                            ' is compared with the expected character.
                            If cur = SumKeys(latch).text Then
                                If SumAnswersDone = 1 Then MainForm.timer.Enabled = True
                                SumBoxes(SumAnswersDone + 1).SelectionStart = pre + 1 : SumBoxes(SumAnswersDone + 1).SelectedText = SumBoxes(SumAnswersDone + 1).SelectedText + cur : SumBoxes(SumAnswersDone + 1).Focus()
                            End If
                            If cur <> SumKeys(latch).text Then Beep() : MainForm.esatt.Text = "Sbagliato" : MainForm.esatt.Visible = True : MainForm.temporizz2.Enabled = True : SumBoxes(SumAnswersDone + 1).Focus()
                            If precur + 1 = Len(SumAnswers(SumAnswersDone)) Then
                                If cur = SumKeys(latch).text Then
                                    SumAnswersDone = SumAnswersDone + 1
                                    If SumAnswersDone < 10 Then
                                        SumBoxes(SumAnswersDone + 1).Focus()
                                        SumBoxes(SumAnswersDone + 1).SelectionStart = Len(SumBoxes(SumAnswersDone + 1).Text)
                                    End If
                                    If SumAnswersDone = 10 Then
                                        ExerciseEngine.esatto() : MainForm.timer.Enabled = False
                                        Dim messaggio As Object = "Hai finito in tempo utile, puoi proseguire."
                                        prep_cons.p_cons1(messaggio)
                                        ExercisePrep.p_inizio(3, False)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If azio = "timer" Then 'timer
                    SumSecondsLeft = SumSecondsLeft - 1
                    ' The check is against -1 so the display can reach 0 and keep that last
                    ' second: with tempo 3, the ticks show 2, 1 and 0, and the fourth tick
                    ' expires.
                    If SumSecondsLeft = -1 Then
                        ExerciseEngine.errore()
                        Dim messaggio As Object = "Il tempo è scaduto; devi ripartire schiacciando il pulsante 'Continua'"
                        MainForm.inizio.Text = "Continua" : MainForm.inizio.Enabled = True
                        prep_cons.p_cons1(messaggio)
                        ' Setting sotto_es back to 1 makes the next call rerun setup, which reads
                        ' answers and time from its arguments again.
                        MainForm.timer.Enabled = False : sotto_es = 1
                    End If
                    If SumSecondsLeft >= 0 Then Line2Cells(3).text = SumSecondsLeft

                End If
            Case 3
                ' Stages 3 and 4 only forward to the start-button handler and to
                ' ExerciseEngine.fine.
                ClickHandlers.v_mouse_up_inizio(4)
            Case 4
                ExerciseEngine.fine()
        End Select
    End Sub

    ''' <summary>
    ''' The first stage only calls p_inizio with 2; the second ends the exercise on an "inizio"
    ''' event and ignores every other event.
    ''' </summary>
    Sub att_niente()
        Select Case sotto_es

            Case 1 : ExercisePrep.p_inizio(2, False)
            Case 2
                Dim azio As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                If azio = "inizio" Then ExerciseEngine.fine() : Exit Sub
        End Select
    End Sub
End Module
