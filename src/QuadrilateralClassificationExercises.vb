''' <summary>
''' Screen 29: Quadrilateri - Classificare i quadrilateri. The pupil draws on the sheet the
''' quadrilateral each step names; the validators of prep_disegno check the drawing. Exercise 1:
''' trapezio and parallelogramma; exercise 2: rettangolo and quadrato.
''' </summary>
Module QuadrilateralClassificationExercises
    ''' <summary>
    ''' The prompt of the step: esercx and ActivityStep pick the quadrilateral.
    ''' </summary>
    Private Function testo_disegno()
        If esercx = 1 And ActivityStep = 1 Then Return "Il TRAPEZIO è un quadrilatero con una sola coppia di lati opposti paralleli. Disegnane uno: clicca i 4 vertici, chiudi la figura cliccando di nuovo sul primo e poi schiaccia 'Invio'."
        If esercx = 1 And ActivityStep = 2 Then Return "Il PARALLELOGRAMMA ha i lati opposti paralleli a due a due. Disegnane uno e poi schiaccia 'Invio'."
        If esercx = 2 And ActivityStep = 1 Then Return "Il RETTANGOLO è un parallelogramma con 4 angoli retti. Disegna un rettangolo che non sia un quadrato e poi schiaccia 'Invio'."
        Return "Il QUADRATO è un rettangolo con i 4 lati uguali. Disegna un quadrato e poi schiaccia 'Invio'."
    End Function

    ''' <summary>
    ''' Checks the drawing against the quadrilateral of the step. Tolerances: closure 5 (scaled by
    ''' rs inside), angles and parallel sides 5 degrees, side lengths 10 * rs.
    ''' </summary>
    Private Function verifica_disegno()
        If esercx = 1 And ActivityStep = 1 Then Return val_fig_trap_comune(5, 5)
        If esercx = 1 And ActivityStep = 2 Then Return val_fig_parall_comune(5, 5)
        If esercx = 2 And ActivityStep = 1 Then Return val_fig_rett_comune(5, 5, 10 * rs)
        Return val_fig_quadrato(5, 5, 10 * rs)
    End Function

    ''' <summary>
    ''' Drawing step shared by both exercises. A quadrilateral takes five clicks, the last one on
    ''' the first vertex.
    ''' </summary>
    Private Sub disegna_quadrilatero()
        If ActivityStep = 1 OrElse ActivityStep = 2 Then
            Select Case sotto_es

                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)

                    If paso1 = "inizio" Then
                        scarica_es()
                        Dim spieg = spieg_linea_spezz

                        p_cons8(testo_disegno(), 90, 14, 10, 1, True, spieg, 2)
                        p_foglio_dis_6(510, 560, 0, 91, Color.LightSeaGreen, True)
                        att_linea_spezz(3, 3, Color.Black)

                    End If

                Case 2
                    att_linea_spezz(3, 3, Color.Black)
                    Dim paso1 = memorizza(,,,,,,,,,,, True)

                    If paso1 = "ok" Then
                        Dim paso2 As Object

                        ' With fewer than two points nothing is checked.
                        If N_PUNTI > 1 Then
                            paso2 = verifica_disegno()

                            If paso2 <> True Then
                                errore()

                                Dim spieg = "Sbagliato: correggi usando la barra spaziatrice." + vbCr + testo_disegno()
                                p_cons3_2(spieg, 100, 12)

                                MainForm.OkButton.Enabled = False
                                sotto_es = 2

                            End If

                        End If
                        If paso2 = True Then
                            esatto()
                            p_inizio(4, True)

                        End If

                    End If

                Case 4
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    If paso1 = "inizio" Then
                        fine()

                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Trapezio (step 1) and parallelogramma (step 2).
    ''' </summary>
    Private Sub esercizio01()
        disegna_quadrilatero()
    End Sub

    ''' <summary>
    ''' Rettangolo (step 1) and quadrato (step 2).
    ''' </summary>
    Private Sub esercizio02()
        disegna_quadrilatero()
    End Sub

    ''' <summary>
    ''' Sets up the activity descriptor and resets the run to exercise 1, step 1, sub-step 1, with
    ''' no attempts. eserc(k) is the number of steps of exercise k.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 2
        eserc(2) = 2
        eserc(3) = 0
        eserc(4) = 0
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ult_eserc = 2
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()

    End Sub

    Public Sub ritorno_int()
        ritorno()
    End Sub

    ''' <summary>
    ''' Shows the counter, then dispatches to the exercise for esercx. Other values run
    ''' nothing.
    ''' </summary>
    Private Sub ritorno()           'gestione ritorno esercizi

        MainForm.conta_es.TEXT = ult_eserc - esercx       'esercizio svolto

        Select Case esercx
            Case 1
                esercizio01()
            Case 2
                esercizio02()
        End Select
    End Sub

End Module
