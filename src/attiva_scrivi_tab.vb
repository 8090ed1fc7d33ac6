''' <summary>
''' Module-level fields keep the exercise state between the repeated calls, and the shared sotto_es
''' value selects which stage each call runs.
''' </summary>
Module attiva_scrivi_tab
    ''' <summary>
    ''' Holds one expected answer string per box, in the same order as PV, so Ps(n) is checked
    ''' against the box named by PV(n).
    ''' </summary>
    Private Ps 'stringhe singole
    Private PU 'oggetti (pagina, text box, label, ...)
    Private PV 'indici (lista degli indici,numero,stringa,...)
    ''' <summary>
    ''' Holds the position in PV of the box now being filled; it grows past UBound(PV) once the last
    ''' box is done.
    ''' </summary>
    Private PW 'posizione stringa e cursore
    ''' <summary>
    ''' Is set to True only when the current box's final character was typed correctly, and it gates
    ''' the OK button.
    ''' </summary>
    Private Px '
    ''' <summary>
    ''' Holds each box's text length at start, so any text already in a box is not counted against
    ''' the answer.
    ''' </summary>
    Private PY 'Lunghezza stringa
    Private PZ 'Scroll
    'ATT_SCRIVI_TAB_T_3b

    Public Sub att_scrivi_tab_t_3b(ByVal Dati, ByVal Indici, ByVal Contr, ByVal Scroll)
        'stato = 1 - Inizializza
        'stato = 2 - Aspetta evento
        'stato = 3 - mouse neg.
        'stato = 4 - fine

        Dim A, B, BB, I, K

        ' The caller sets sotto_es to 1 first; stage 1 then moves itself to stage 2, which handles
        ' one event on each later call.
        Select Case sotto_es
            Case 1  'stato inizializza
                PV = Indici 'Mette Indici in PV
                Ps = Dati   'Mette Dati in PS

                PU = Contr  'Mette il controllo in PU
                PZ = Scroll

                Px = False  'errore trovato
                PW = 0
                PU(Indici(0)).Enabled = True 'modificato 18he45 05nov2020
                PU(PV(0)).Focus() 'il focus subito sulla prima casella
 
                ' Puts the caret after any existing text, so typed characters are added at the
                ' end.
                PU(PV(0)).SelectionStart = Len(PU(PV(PW)).Text)
                MainForm.inizio.Text = ""
                MainForm.AcceptButton = MainForm.OkButton  'imposta accept button 

                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True  'aggiunto 18he51 05nov2020
                '-------------------------------------------------
                ' creo variabile PY gemella PV, in cui metto la 
                ' lunghezza di partenza di ogni casella
                ReDim PY(UBound(PV))
                '
                For CurrentIndex = 0 To UBound(PV)
                    ' For example, a box that starts with "3" gets PY = 1.
                    PY(CurrentIndex) = Len(PU(PV(CurrentIndex)).Text)
                Next
                sotto_es = 2
            Case 2   'stato aspetta evento
                'stato = 2 - Aspetta evento

                K = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, _
                           Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                I = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, _
                        Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing)
                '
                B = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, _
                       Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                '
                'P,BIANCO,RIENTRA PRIMA PER MOSTRARE ACCETTATO PRIMA CARATTERE POI
                ' IL PASSAGGIO SUCCESSIVO A CASELLA SUCCESSIVA. PRIMA CARATTERE.
                '
                BB = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, _
                       Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                '
                'PAGINE T,T7,T8
                If K = "t" Or K = "t7" Or K = "t8" Then
                    If B = "keypress" Then
                        If PW <= UBound(PV) Then
                            ' Keys typed in any box other than the current one are ignored.
                            If BB = PV(PW) Then  'UN CARATTERE RICEVUTO
                                A = Len(PU(PV(PW)).Text)
                                Dim M, X
                                ' X counts the characters accepted so far. With PY = 1 and the
                                ' text "34", A = 2 and X = 1, so M is the second character of the
                                ' answer.
                                X = A - PY(PW)
                                M = Mid(Ps(PW), X + 1, 1) 'estrae singolo carattere estratto


                                ' The correct character is written into the box here, so the box
                                ' text grows by one accepted character at a time.
                                If M = ChrW(I) Then
                                    'controlla carattere ok


                                    'mette il cursore alla fine
                                    PU(PV(PW)).SelectionStart = A + 1
                                    PU(PV(PW)).SelectedText = PU(PV(PW)).SelectedText + M

                                End If
                                If M <> ChrW(I) Then ExerciseEngine.errore() 'aggiunto 19he51 05nov2020
                                ' A correct final character marks the box complete and moves PW
                                ' on, so later keystrokes in this box no longer match BB.
                                If X + 1 = Len(Ps(PW)) Then
                                    If M = ChrW(I) Then 'richiesto carattere giusto
                                        Px = True
                                        PW += 1
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
                If K = "ok" Then
                    If PW <= UBound(Ps) Then
                        ' Pressing OK before the current box is complete is reported as an error.
                        If Px = False Then ExerciseEngine.errore() 'nessun carattere inserito

                        If Px = True Then
                            ' PW has already moved on, so PW - 1 is the box that was just
                            ' completed.
                            PU(PV(PW - 1)).forecolor = Color.Blue  'restore

                            PU(PV(PW)).Focus()
                            PU(PV(PW)).SelectionStart = Len(PU(PV(PW)).Text)
                            ' Clearing the flag means the next OK needs the next box to be
                            ' completed first.
                            Px = False
                            'salta in avanti
                        End If
                    End If
                End If
                '
                '
                If K = "ok" Then 'fine tabella (vedi "ok" sopra per l'altra casistica)
                    ' This is reached only after the last box is completed, because PW has then
                    ' passed the end of the list.
                    If PW > UBound(Ps) Then

                        PU(PV(PW - 1)).forecolor = Color.Blue  'restore
                        'senza errore termina operazione 
                        p_inizio(3, PZ)

                    End If
                End If

            ' Stages 3 and 4 take no part in the typing checks.
            Case 3   'stato mouse neg.
                v_mouse_up_inizio(4)   'Vai a stato 4

            Case 4 'stato fine
                 ExerciseEngine.fine()
        End Select
    End Sub

End Module
