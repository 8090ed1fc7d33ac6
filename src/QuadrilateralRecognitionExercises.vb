''' <summary>
''' Screen 20: Quadrilateri - Riconoscere i quadrilateri. Exercise 1 picks the quadrilaterals among
''' the polygon pictures, exercise 2 has the pupil draw them on the sheet, checked by the
''' quadrilateral validators of prep_disegno.
''' </summary>
Module QuadrilateralRecognitionExercises
    ''' <summary>
    ''' Quadrilateral picking among the twenty polygon pictures 321 to 340, the same set as screen
    ''' 19; pictures 3, 9 and 17 are the quadrilaterals.
    ''' </summary>
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            ' The clickable pictures and, in risposte_si, the right ones.
            Dim risposte() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
            Dim risposte_si() As Integer = {3, 9, 17}
            Select Case sotto_es
                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    If paso1 = "inizio" Then
                        Dim perma = "Un quadrilatero è un poligono con 4 lati e 4 angoli. Tra questi poligoni indica con un clic i QUADRILATERI (ce ne sono 3)."
                        Dim spieg = "Se il poligono cliccato è quello giusto, sotto di esso, appare una linea verde se invece non è giusto allora appare una riga rossa."

                        p_cons8(perma, 110, 14, 12, 8, True, spieg, 2)
                        Dim num_color(0) As Integer
                        ' 4 × 5 = 20 pictures, which matches num_im.
                        Dim pos_x_c = calc_posx(10, 110, 4, 5)
                        Dim pos_y_c = calc_posy(200, 120, 4, 5)
                        Dim num_im(19) As Integer
                        For SharedIndex = 0 To 19
                            num_im(SharedIndex) = 321 + SharedIndex
                        Next
                        Dim mis_im(0) As Double
                        mis_im(0) = 0.7
                        p_im2(pos_x_c, pos_y_c, num_im, mis_im, num_color)
                        For SharedIndex = 1 To 20
                            pt(SharedIndex).bringtofront()
                        Next

                        att_risposte_im(risposte, risposte_si, True, True)

                    End If

                Case Is > 1
                    att_risposte_im(risposte, risposte_si, True, True)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' The prompt of each drawing step of esercizio02.
    ''' </summary>
    Private Function testo_disegno()
        If ActivityStep = 1 Then Return "Disegna un quadrilatero qualsiasi, con nessun lato parallelo a un altro: clicca i 4 vertici, chiudi la figura cliccando di nuovo sul primo e poi schiaccia 'Invio'."
        Return "Disegna un quadrilatero con almeno due lati opposti paralleli e poi schiaccia 'Invio'."
    End Function

    ''' <summary>
    ''' Drawing of quadrilaterals: step 1 any quadrilateral with no parallel sides
    ''' (val_fig_quadr_comune), step 2 one with at least one pair of parallel opposite sides
    ''' (val_lati_paralleli). The figure is closed by clicking the first vertex again, so a
    ''' quadrilateral takes five clicks.
    ''' </summary>
    Private Sub esercizio02()
        If ActivityStep = 1 OrElse ActivityStep = 2 Then
            Select Case sotto_es

                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)

                    If paso1 = "inizio" Then
                        scarica_es()
                        Dim spieg = spieg_linea_spezz

                        p_cons8(testo_disegno(), 90, 14, 10, 1, True, spieg, 2)
                        p_foglio_dis_6(510, 560, 0, 91, Color.Yellow, True)
                        att_linea_spezz(3, 3, Color.Black)

                    End If

                Case 2
                    att_linea_spezz(3, 3, Color.Black)
                    Dim paso1 = memorizza(,,,,,,,,,,, True)

                    If paso1 = "ok" Then
                        Dim paso2 As Object

                        ' With fewer than two points nothing is checked.
                        If N_PUNTI > 1 Then
                            ' Closure tolerance 5 (scaled by rs inside), sides parallel within 5
                            ' degrees.
                            If ActivityStep = 1 Then paso2 = val_fig_quadr_comune(5, 5)
                            If ActivityStep = 2 Then
                                Dim lati_par = val_lati_paralleli(CLICCX(0), CLICCY(0), CLICCX(1), CLICCY(1), CLICCX(2), CLICCY(2), CLICCX(3), CLICCY(3), 5) Or
                                    val_lati_paralleli(CLICCX(1), CLICCY(1), CLICCX(2), CLICCY(2), CLICCX(3), CLICCY(3), CLICCX(4), CLICCY(4), 5)
                                If val_fig_polig(5 * rs) = True And N_PUNTI - 1 = 4 And lati_par = True Then paso2 = True Else paso2 = False
                            End If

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
    ''' Sets up the activity descriptor and resets the run to exercise 1, step 1, sub-step 1, with
    ''' no attempts. eserc(k) is the number of steps of exercise k.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1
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
