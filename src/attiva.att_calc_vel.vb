' Runs a timed typing exercise as a state machine keyed on sotto_es. With sotto_es 1, a call
' records the expected answers and the prefilled box lengths, shows the countdown and moves to
' state 2. In state 2, each call handles one event read back through memorizza. Letters arrive
' either as a keypress in the active box or as a mouse-up on a letter cell; both paths compare the
' letter with the next character of the current answer, append it when right and beep when wrong.
' Finishing the tenth box correctly stops the timer and calls p_inizio(3, False), while running
' the countdown past zero resets sotto_es to 1 so the next call starts over.
Partial Module attiva

#Region "att_calc_vel()"
    ''' <summary>
    ''' tempo is the number of seconds allowed, and dati holds the answers from index 0, where
    ''' answer i belongs to box i + 1 of ResultTable.
    ''' </summary>
    Public Sub att_calc_vel(tempo, dati)
        Dim tipo_op, pressed, tipo, num_field, nEe, flag3, bb1, testo1 As Object
        Select Case sotto_es
            Case 1
                ' 1a FASE -> Inizializzazione:
                TypingAnswers = dati
                TypingBoxes = ResultTable
                TypingKeys = Cells
                TypingBoxesDone = 0
                TypingBoxes(1).Enabled = True
                TypingBoxes(1).Focus()
                TypingBoxes(1).SelectionStart = Len(TypingBoxes(1).Text)
                MainForm.inizio.Text = ""
                TypingSecondsLeft = tempo
                Line2Cells(3).text = tempo
                ' A 1000 ms interval makes each timer event count one second; the timer is not
                ' enabled here but only on the first correct letter.
                MainForm.timer.Interval = 1000
                ' The text already in each box is measured now, before any letter is appended, so
                ' later code can subtract it to get how many letters the user has entered.
                ReDim TypingPrefillLengths(UBound(TypingAnswers))
                For SharedIndex = 0 To UBound(TypingAnswers)
                    TypingPrefillLengths(SharedIndex) = Len(TypingBoxes(SharedIndex + 1).Text)
                Next
                ' Only state 2 handles input, so this block runs once per attempt until a timeout
                ' sets sotto_es back to 1.
                sotto_es = 2
            Case 2
                ' 2a FASE -> attesa scelta:
                ' -------------------------
                tipo_op = memorizza(, , , , , , , , , , , True)
                pressed = memorizza(, , , , , , , , , , , , , , , , , True) 'carattere premuto
                tipo = memorizza(, , , , , , , , , , , , , True) 'evento generato
                num_field = memorizza(, , , , , , , , True) 'numero della casella

                ' Controllando il carattere premuto:
                ' Pressione di un tasto:
                If tipo_op = "t" Then

                    If tipo = "keypress" Then
                        If TypingBoxesDone <= 10 Then
                            ' Only the active box, numbered TypingBoxesDone + 1, accepts keys. A
                            ' keypress in any other box is ignored.
                            If num_field = TypingBoxesDone + 1 Then
                                nEe = Len(TypingBoxes(num_field).Text)  'contenuto della casella
                                ' With prefill "la " (length 3) and box text "la ca" (length 5),
                                ' flag3 is 2, so the next expected letter is the third one of the
                                ' answer.
                                flag3 = nEe - TypingPrefillLengths(TypingBoxesDone)    'lunghezza risposta
                            Else
                                Exit Sub
                            End If

                            ' Mid$ counts from 1, so position flag3 + 1 is the next letter still
                            ' to be typed; past the answer's end it yields an empty string, which
                            ' never matches.
                            bb1 = Mid$(TypingAnswers(TypingBoxesDone), flag3 + 1, 1)  ' lettera digitata l'ennesima volta
                            If bb1 = ChrW(pressed) Then ' caso lettera giusta
                                ' movimento cursore:
                                If num_field = 1 Then
                                    ' The countdown starts only with a correct letter in the first
                                    ' box, so the clock does not run before the user begins.
                                    MainForm.timer.Enabled = True
                                End If
                                ' Placing the selection at the end makes the SelectedText
                                ' assignment append the letter rather than overwrite existing
                                ' text.
                                TypingBoxes(num_field).SelectionStart = nEe + 1
                                TypingBoxes(num_field).SelectedText += bb1   ' aggiornamento casella

                            End If
                            ' condizione error:
                            If bb1 <> ChrW(pressed) Then
                                Beep()
                                MainForm.esatt.Text = "Sbagliato"
                                MainForm.esatt.Visible = True
                                MainForm.temporizz2.Enabled = True
                            End If

                            ' This tests whether the letter just checked was the answer's last
                            ' one; the box only counts as done if that letter was also correct.
                            If flag3 + 1 = Len(TypingAnswers(TypingBoxesDone)) Then

                                If bb1 = ChrW(pressed) Then ' Se la lettera digitata è giusta
                                    TypingBoxesDone = TypingBoxesDone + 1

                                    ' Boxes run from 1 to 10, so focus moves on only while another
                                    ' box remains.
                                    If TypingBoxesDone < 10 Then
                                        ' Avanzamento cursore sulla casella seguente:
                                        TypingBoxes(TypingBoxesDone + 1).Focus()
                                        TypingBoxes(TypingBoxesDone + 1).SelectionStart = Len(TypingBoxes(TypingBoxesDone + 1).Text)

                                    End If
                                    If TypingBoxesDone = 10 Then ' gestione fine esercizio
                                        esatto()
                                        MainForm.timer.Enabled = False
                                        Call p_inizio(3, False)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' pressione del bottone del mouse
                If tipo_op = "c" Then

                    If tipo = "mouseup" Then
                        If TypingBoxesDone <= UBound(TypingAnswers) Then
                            ' Unlike the keypress path, a click always writes into the active box,
                            ' and num_field here identifies the clicked letter cell in TypingKeys.
                            nEe = Len(TypingBoxes(TypingBoxesDone + 1).Text)  'contenuto della casella
                            flag3 = nEe - TypingPrefillLengths(TypingBoxesDone)    'lunghezza risposta
                            bb1 = Mid$(TypingAnswers(TypingBoxesDone), flag3 + 1, 1)

                            If bb1 = TypingKeys(num_field).text Then   ' Se la lettera digitata è giusta
                                ' Avanzamento cursore sulla casella:
                                If TypingBoxesDone = 0 Then
                                    MainForm.timer.Enabled = True
                                End If
                                TypingBoxes(TypingBoxesDone + 1).SelectionStart = nEe + 1
                                TypingBoxes(TypingBoxesDone + 1).SelectedText += bb1   ' Aggiorna il testo della casella
                                ' Clicking a cell takes focus away from the box, so it is given
                                ' back after each click, right or wrong.
                                TypingBoxes(TypingBoxesDone + 1).Focus()
                            End If
                            ' Condizione error:
                            If bb1 <> TypingKeys(num_field).text Then
                                Beep()
                                MainForm.esatt.Text = "Sbagliato"
                                MainForm.esatt.Visible = True
                                MainForm.temporizz2.Enabled = True
                                TypingBoxes(TypingBoxesDone + 1).Focus()
                            End If
                            ' Gestione fine digitazione:
                            If flag3 + 1 = Len(TypingAnswers(TypingBoxesDone)) Then

                                If bb1 = TypingKeys(num_field).text Then
                                    TypingBoxesDone = TypingBoxesDone + 1

                                    If TypingBoxesDone < 10 Then
                                        TypingBoxes(TypingBoxesDone + 1).Focus()
                                        TypingBoxes(TypingBoxesDone + 1).SelectionStart = Len(TypingBoxes(TypingBoxesDone + 1).Text)
                                    End If
                                    If TypingBoxesDone = 10 Then
                                        esatto()
                                        MainForm.timer.Enabled = False
                                        testo1 = "Hai finito in tempo utile, puoi proseguire."
                                        p_cons1(testo1)
                                        Call p_inizio(3, False)

                                    End If
                                End If
                            End If

                        End If
                    End If
                End If

                ' gestione del timer:
                If tipo_op = "timer" Then
                    TypingSecondsLeft -= 1
                    ' With tempo 30 the display shows 29 down to 0 over thirty ticks, and the
                    ' thirty-first tick reaches -1 and ends the attempt.
                    If TypingSecondsLeft = -1 Then
                        errore()
                        testo1 = "Il tempo è scaduto; devi ripartire schiacciando il pulsante 'Continua'"
                        MainForm.inizio.Text = "Continua"
                        MainForm.inizio.Enabled = True
                        p_cons1(testo1)
                        MainForm.timer.Enabled = False
                        ' Returning to state 1 makes the next call rebuild the prefill lengths and
                        ' reset the countdown from tempo.
                        sotto_es = 1
                    End If
                    ' The display is left at 0 after a timeout rather than showing -1.
                    If TypingSecondsLeft >= 0 Then  'aggiornamento del display
                        Line2Cells(3).text = TypingSecondsLeft
                    End If
                End If
            Case 3
                ClickHandlers.v_mouse_up_inizio(4)
            Case 4
                fine()
        End Select
    End Sub
#End Region

End Module
