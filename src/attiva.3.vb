Partial Module attiva

#Region "att_calc_vel()"
    Public Sub att_calc_vel(tempo, dati)
        Dim tipo_op, pressed, tipo, num_field, nEe, flag3, bb1, testo1 As Object
        Select Case sotto_es
            Case 1
                ' 1a FASE -> Inizializzazione:
                CachedText = dati
                CachedItem = ResultTable
                CachedTimer = Cells
                CachedRow = 0
                CachedItem(1).Enabled = True
                CachedItem(1).Focus()
                CachedItem(1).SelectionStart = Len(CachedItem(1).Text)
                MainForm.inizio.Text = ""
                CachedColor = tempo
                Line2Cells(3).text = tempo
                MainForm.timer.Interval = 1000
                ReDim CachedColumn(UBound(CachedText))
                For SharedIndex = 0 To UBound(CachedText)
                    ' Records each box's length before typing starts, so prefilled text is never
                    ' counted as part of the answer.
                    CachedColumn(SharedIndex) = Len(CachedItem(SharedIndex + 1).Text)
                Next
                ' Later calls handle key, click and timer events.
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
                        If CachedRow <= 10 Then
                            ' Only the active box, numbered CachedRow + 1, accepts keys. A
                            ' keypress in any other box is ignored.
                            If num_field = CachedRow + 1 Then
                                nEe = Len(CachedItem(num_field).Text)  'contenuto della casella
                                ' Characters typed so far are the box length minus its prefilled
                                ' length. With a 3-character prefix and 5 characters now shown,
                                ' flag3 is 2, so the third answer character is expected next.
                                flag3 = nEe - CachedColumn(CachedRow)    'lunghezza risposta
                            Else
                                Exit Sub
                            End If

                            bb1 = Mid$(CachedText(CachedRow), flag3 + 1, 1)  ' lettera digitata l'ennesima volta
                            If bb1 = ChrW(pressed) Then ' caso lettera giusta
                                ' movimento cursore:
                                If num_field = 1 Then
                                    ' The countdown starts only when a correct character lands in
                                    ' the first box, so time spent before typing is not counted.
                                    MainForm.timer.Enabled = True
                                End If
                                ' The expected character is added at the end of the box.
                                CachedItem(num_field).SelectionStart = nEe + 1
                                CachedItem(num_field).SelectedText += bb1   ' aggiornamento casella

                            End If
                            ' condizione error:
                            If bb1 <> ChrW(pressed) Then
                                Beep()
                                MainForm.esatt.Text = "Sbagliato"
                                MainForm.esatt.Visible = True
                                MainForm.temporizz2.Enabled = True
                            End If

                            If flag3 + 1 = Len(CachedText(CachedRow)) Then

                                If bb1 = ChrW(pressed) Then ' Se la lettera digitata è giusta
                                    ' A box counts as done only when its last character is typed
                                    ' correctly. The row then moves to the next box.
                                    CachedRow = CachedRow + 1

                                    If CachedRow < 10 Then
                                        ' Avanzamento cursore sulla casella seguente:
                                        CachedItem(CachedRow + 1).Focus()
                                        CachedItem(CachedRow + 1).SelectionStart = Len(CachedItem(CachedRow + 1).Text)

                                    End If
                                    ' After the tenth box the countdown stops and the exercise
                                    ' ends.
                                    If CachedRow = 10 Then ' gestione fine esercizio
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
                        If CachedRow <= UBound(CachedText) Then
                            nEe = Len(CachedItem(CachedRow + 1).Text)  'contenuto della casella
                            flag3 = nEe - CachedColumn(CachedRow)    'lunghezza risposta
                            bb1 = Mid$(CachedText(CachedRow), flag3 + 1, 1)

                            ' Here num_field indexes the on-screen key whose caption is compared.
                            ' The character always goes into the active box, whichever control was
                            ' clicked.
                            If bb1 = CachedTimer(num_field).text Then   ' Se la lettera digitata è giusta
                                ' Avanzamento cursore sulla casella:
                                If CachedRow = 0 Then
                                    ' As with the keyboard, the countdown starts only on a correct
                                    ' character in the first box.
                                    MainForm.timer.Enabled = True
                                End If
                                CachedItem(CachedRow + 1).SelectionStart = nEe + 1
                                CachedItem(CachedRow + 1).SelectedText += bb1   ' Aggiorna il testo della casella
                                CachedItem(CachedRow + 1).Focus()
                            End If
                            ' Condizione error:
                            If bb1 <> CachedTimer(num_field).text Then
                                Beep()
                                MainForm.esatt.Text = "Sbagliato"
                                MainForm.esatt.Visible = True
                                MainForm.temporizz2.Enabled = True
                                ' Focus returns to the active box so typing can continue from the
                                ' keyboard after a click.
                                CachedItem(CachedRow + 1).Focus()
                            End If
                            ' Gestione fine digitazione:
                            If flag3 + 1 = Len(CachedText(CachedRow)) Then

                                If bb1 = CachedTimer(num_field).text Then
                                    CachedRow = CachedRow + 1

                                    If CachedRow < 10 Then
                                        CachedItem(CachedRow + 1).Focus()
                                        CachedItem(CachedRow + 1).SelectionStart = Len(CachedItem(CachedRow + 1).Text)
                                    End If
                                    If CachedRow = 10 Then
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
                    ' Counts down once per 1000 ms tick. Starting from 60, the display reaches 0
                    ' after 60 ticks, and the 61st tick ends the exercise.
                    CachedColor -= 1
                    If CachedColor = -1 Then
                        errore()
                        testo1 = "Il tempo è scaduto; devi ripartire schiacciando il pulsante 'Continua'"
                        MainForm.inizio.Text = "Continua"
                        MainForm.inizio.Enabled = True
                        p_cons1(testo1)
                        MainForm.timer.Enabled = False
                        ' Back to phase 1, so the next call repeats the setup with the full time.
                        sotto_es = 1
                    End If
                    If CachedColor >= 0 Then  'aggiornamento del display
                        Line2Cells(3).text = CachedColor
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
