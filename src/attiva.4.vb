Partial Module attiva

    Sub att_calc_vel2(Optional tempo As Object = Nothing, Optional dati As Object = Nothing) 'finale, velocità
        Select Case sotto_es
            Case 1
                CachedState = dati
                PendingObject = ResultTable
                PendingFlag = Cells
                PendingIndex = 1
                PendingObject(2).Enabled = True : PendingObject(2).Focus() : PendingObject(2).SelectionStart = Len(PendingObject(2).Text) : MainForm.inizio.Text = ""
                PendingHandle = tempo
                Line2Cells(3).text = tempo
                MainForm.timer.Interval = 1000
                ReDim PendingOffset(UBound(CachedState))
                For SharedIndex = 0 To UBound(CachedState)
                    ' Offsets are taken once, before anything is typed, so later keystrokes and
                    ' clicks are measured from the prefilled text. Answer i lives in field i + 1.
                    PendingOffset(SharedIndex) = Len(PendingObject(SharedIndex + 1).Text)
                Next SharedIndex
                sotto_es = 2
            Case 2
                Dim azio As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                Dim letto As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , , , , , True)
                Dim pos As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                Dim latch As Object = ExerciseEngine.memorizza(, , , , , , , , True)

                If azio = "t" Then
                    If pos = "keypress" Then
                        If PendingIndex <= 10 Then
                            ' A keypress counts only if it comes from the field of the current
                            ' answer. Keys typed into any other field are ignored.
                            If latch = (PendingIndex + 1) Then
                                Dim pre As Object = Len(PendingObject(latch).Text)
                                ' precur counts only characters the student has added. For
                                ' example, a field prefilled with 4 characters that now holds 6
                                ' gives precur 2, so the expected character is the 3rd of the
                                ' answer.
                                Dim precur As Object = pre - PendingOffset(PendingIndex)
                                Dim legge As Object = Mid(CachedState(PendingIndex), precur + 1, 1)
                                ' letto is a character code. A wrong key appends nothing, so the
                                ' same character stays expected until it is typed correctly.
                                If legge = ChrW(letto) Then
                                    ' The countdown starts only on the first correct character of
                                    ' the first answer, not at setup.
                                    If latch = 2 Then MainForm.timer.Enabled = True
                                    PendingObject(latch).SelectionStart = pre + 1
                                    PendingObject(latch).SelectedText = PendingObject(latch).SelectedText + legge
                                End If
                                If legge <> ChrW(letto) Then Beep() : MainForm.esatt.Text = "Sbagliato" : MainForm.esatt.Visible = True : MainForm.temporizz2.Enabled = True
                                ' The index advances only when the final character is right. A
                                ' wrong last character leaves the student on the same answer.
                                If precur + 1 = Len(CachedState(PendingIndex)) Then
                                    If legge = ChrW(letto) Then
                                        PendingIndex = PendingIndex + 1
                                        If PendingIndex < 10 Then PendingObject(PendingIndex + 1).Focus() : PendingObject(PendingIndex + 1).SelectionStart = Len(PendingObject(PendingIndex + 1).Text)
                                        If PendingIndex = 10 Then ExerciseEngine.esatto() : MainForm.timer.Enabled = False : ExercisePrep.p_inizio(3, False)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If azio = "c" Then 'click
                    If pos = "mouseup" Then
                        ' A click has no field check; it always writes into the current answer's
                        ' field. Here latch picks the clicked cell in the cell grid.
                        If PendingIndex <= UBound(CachedState) Then
                            Dim pre As Object = Len(PendingObject(PendingIndex + 1).Text)
                            Dim precur As Object = pre - PendingOffset(PendingIndex)
                            Dim cur As Object = Mid(CachedState(PendingIndex), precur + 1, 1)
                            If cur = PendingFlag(latch).text Then
                                If PendingIndex = 1 Then MainForm.timer.Enabled = True
                                PendingObject(PendingIndex + 1).SelectionStart = pre + 1 : PendingObject(PendingIndex + 1).SelectedText = PendingObject(PendingIndex + 1).SelectedText + cur : PendingObject(PendingIndex + 1).Focus()
                            End If
                            If cur <> PendingFlag(latch).text Then Beep() : MainForm.esatt.Text = "Sbagliato" : MainForm.esatt.Visible = True : MainForm.temporizz2.Enabled = True : PendingObject(PendingIndex + 1).Focus()
                            If precur + 1 = Len(CachedState(PendingIndex)) Then
                                If cur = PendingFlag(latch).text Then
                                    PendingIndex = PendingIndex + 1
                                    If PendingIndex < 10 Then
                                        PendingObject(PendingIndex + 1).Focus()
                                        PendingObject(PendingIndex + 1).SelectionStart = Len(PendingObject(PendingIndex + 1).Text)
                                    End If
                                    If PendingIndex = 10 Then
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
                    ' Each tick is one second (Interval 1000). Reaching -1 rather than 0 gives the
                    ' student the full last second.
                    PendingHandle = PendingHandle - 1
                    If PendingHandle = -1 Then
                        ExerciseEngine.errore()
                        Dim messaggio As Object = "Il tempo è scaduto; devi ripartire schiacciando il pulsante 'Continua'"
                        MainForm.inizio.Text = "Continua" : MainForm.inizio.Enabled = True
                        prep_cons.p_cons1(messaggio)
                        ' Setting sotto_es back to 1 makes the next call rerun setup, which
                        ' reloads the countdown from tempo.
                        MainForm.timer.Enabled = False : sotto_es = 1
                    End If
                    ' This guard keeps -1 off the display.
                    If PendingHandle >= 0 Then Line2Cells(3).text = PendingHandle

                End If
            Case 3
                ClickHandlers.v_mouse_up_inizio(4)
            Case 4
                ExerciseEngine.fine()
        End Select
    End Sub

    Sub att_niente()
        Select Case sotto_es

            Case 1 : ExercisePrep.p_inizio(2, False)
            Case 2
                Dim azio As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                If azio = "inizio" Then ExerciseEngine.fine() : Exit Sub
        End Select
    End Sub
End Module
