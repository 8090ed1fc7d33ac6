''' <summary>
''' Runs six polygon exercises, picked by esercx through ritorno and staged by the shared counters
''' ActivityStep and sotto_es. prep_int seeds the eserc slots and these counters, then calls
''' prep_intervento. inizio either calls p_schermo or resets and re-enters ritorno, depending on
''' BackButton visibility. Each exercise lays out its prompt, items and expected answers at sub-step
''' 1 when memorizza reports "inizio", and later sub-steps register the checker again. Exercises 3
''' and 4 judge a drawn polygon by its measured angles and vertex count, and on a wrong answer they
''' keep sotto_es at 2 so the next call checks again.
''' </summary>
Module PolygonExercises
    ''' <summary>
    ''' Counting concave angles runs only at ActivityStep 1; any other step leaves this exercise
    ''' inert.
    ''' </summary>
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    Dim paso2 = memorizza(,,,,,,,,,,,,, True)
                    ' Layout and answer registration happen only when memorizza reports "inizio",
                    ' so repeated calls in sub-step 1 with another result place nothing twice.
                    If paso1 = "inizio" Then
                        Dim stringa = "Osserva gli angoli interni di questi poligoni. Quanti angoli concavi ha ognuno di questi poligoni? Scrivilo nel cartellino giallo che sta sotto ad ognuno di essi (ricorda che un angolo è concavo se è maggiore di 180 gradi cioè maggiore di un angolo piatto)."
                        Dim spieg = spieg_scrivi_tab_t_3
                        p_cons8(stringa, 140, 14, 12, 8, True, spieg, 2)
                        Dim num_color(0) As Integer
                        ' The trailing 2, 4 pair is repeated for the answer boxes below, so items
                        ' and boxes share the same arrangement and should be changed together.
                        Dim pos_x_c = calc_posx(1, 140, 2, 4)
                        Dim pos_y_c = calc_posy(300, 200, 2, 4)
                        Dim num_im(0) As Integer
                        num_im(0) = 1
                        Dim arr_im(7) As Integer
                        ' Eight consecutive values, 321 to 328, one per polygon; arr_parola and
                        ' valori also hold eight entries, so the three counts must agree.
                        arr_im(0) = 321 : arr_im(1) = 322 : arr_im(2) = 323 : arr_im(3) = 324 : arr_im(4) = 325 : arr_im(5) = 326 : arr_im(6) = 327 : arr_im(7) = 328
                        p_im2(pos_x_c, pos_y_c, arr_im, num_im, num_color)
                        Dim arr_color(0) As Color
                        arr_color(0) = Color.Black
                        Dim arr_font(0) As Font
                        arr_font(0) = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                        Dim arr_mis_x(0) As Integer, arr_mis_y(0) As Integer
                        arr_mis_x(0) = 50 : arr_mis_y(0) = 30
                        ' Eight empty strings, so every yellow box starts blank for the student to
                        ' fill.
                        Dim arr_c(0) As Color, arr_parola() As String = {"", "", "", "", "", "", "", ""}
                        ' The boxes start from a shifted origin (30, 310 instead of 1, 300) with
                        ' the same spacing arguments, which puts each yellow box under its polygon
                        ' as the prompt describes.
                        pos_x_c = calc_posx(30, 140, 2, 4)
                        pos_y_c = calc_posy(310, 200, 2, 4)
                        arr_c(0) = Color.Yellow
                        p_t4(arr_mis_y, arr_mis_x, arr_parola, pos_x_c, pos_y_c, arr_c, arr_color, arr_font)

                        ' valori(i) goes with nums(i), giving the concave-angle count the prompt
                        ' asks for in each box: box 6 expects "3", box 3 expects "0".
                        Dim valori() As String = {"1", "2", "0", "0", "2", "3", "0", "0"}
                        Dim nums() As Integer = {1, 2, 3, 4, 5, 6, 7, 8}
                        att_scrivi_tab_t_3(valori, nums, TextSlotGroup4, True)

                    End If

                ' On any later sub-step the call with zeros is made instead of re-sending the
                ' answers.
                Case Is > 1
                    att_scrivi_tab_t_3(0, 0, 0, 0)

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Asks for clicks on the concave polygons among sixteen, only at ActivityStep 1.
    ''' </summary>
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            Select Case sotto_es

                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    Dim paso2 = memorizza(,,,,,,,,,,,,, True)
                    If paso1 = "inizio" Then
                        Dim stringa = "Se un poligono possiede uno o più angoli concavi allora è un poligono concavo; se invece  gli agoli sono tutti convessi allora è un poligono convesso. Quali di questi poligoni sono concavi? Indicalo con un clic."
                        Dim spieg = "Se il poligono cliccato è quello giusto, sotto di esso, appare una linea verde se invece non è giusto allora appare una riga rossa."

                        p_cons8(stringa, 110, 14, 12, 8, True, spieg, 1)
                        Dim num_c As Object = mag_imm_picturebox
                        Dim val_c(0) As Integer
                        Dim pos_x_c = calc_posx(10, 140, 4, 4)
                        Dim pos_y_c = calc_posy(200, 120, 4, 4)
                        Dim num_im(15) As Integer
                        ' Sixteen consecutive values, 321 to 336, the eight used in esercizio01
                        ' plus 329 to 336.
                        num_im(0) = 321 : num_im(1) = 322 : num_im(2) = 323 : num_im(3) = 324 : num_im(4) = 325 : num_im(5) = 326 : num_im(6) = 327 : num_im(7) = 328
                        num_im(8) = 329 : num_im(9) = 330 : num_im(10) = 331 : num_im(11) = 332 : num_im(12) = 333 : num_im(13) = 334 : num_im(14) = 335 : num_im(15) = 336
                        Dim mis_im(0) As Double
                        ' One scale entry, 0.8, is passed for all sixteen items.
                        mis_im(0) = 0.8
                        p_im2(pos_x_c, pos_y_c, num_im, mis_im, val_c)


                        ' pp lists every clickable position from 1 to 16, and pp1 holds the nine
                        ' accepted as correct, so positions 3, 4, 7, 8, 9, 13 and 14 are the wrong
                        ' choices.
                        Dim pp(15) As Integer
                        pp(0) = 1 : pp(1) = 2 : pp(2) = 3 : pp(3) = 4 : pp(4) = 5 : pp(5) = 6 : pp(6) = 7 : pp(7) = 8 : pp(8) = 9 : pp(9) = 10 : pp(10) = 11 : pp(11) = 12 : pp(12) = 13 : pp(13) = 14 : pp(14) = 15 : pp(15) = 16
                        Dim pp1(8) As Integer
                        pp1(0) = 1 : pp1(1) = 2 : pp1(2) = 5 : pp1(3) = 6 : pp1(4) = 10 : pp1(5) = 11 : pp1(6) = 12 : pp1(7) = 15 : pp1(8) = 16
                        att_risposte_im(pp, pp1, True, True)

                    End If
                ' Later sub-steps make the call with zeros rather than passing the answer lists
                ' again.
                Case Is > 1
                    att_risposte_im(0, 0, 0, 0)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Eight drawing steps: sub-step 1 shows the request for the current ActivityStep, sub-step 2
    ''' judges the drawing and sub-step 4 ends the exercise.
    ''' </summary>
    Private Sub esercizio03()

        ' Steps outside 1 to 8 fall through without any action.
        If ActivityStep = 1 OrElse ActivityStep = 2 OrElse ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 OrElse ActivityStep = 7 OrElse ActivityStep = 8 Then
            Select Case sotto_es

                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)

                    If paso1 = "inizio" Then
                        scarica_es()
                        ' The same eight request texts are repeated in the error branch below, so
                        ' a wording change must be made in both places.
                        Dim perma As Object
                        If ActivityStep = 1 Then perma = "Disegna un poligono con un angolo concavo e poi schiaccia 'Invio'."
                        If ActivityStep = 2 Then perma = "Disegna un poligono con due angoli concavi."
                        If ActivityStep = 3 Then perma = "Disegna un poligono con tre angoli concavi."
                        If ActivityStep = 4 Then perma = "Disegna un poligono concavo."
                        If ActivityStep = 5 Then perma = "Disegna un poligono convesso."
                        If ActivityStep = 6 Then perma = "Disegna un poligono convesso con 5 lati."
                        If ActivityStep = 7 Then perma = "Disegna un poligono concavo con 6 lati."
                        If ActivityStep = 8 Then perma = "Disegna un poligono concavo con 7 lati."

                        Dim spieg = spieg_linea_spezz

                        p_cons8(perma, 90, 18, 10, 1, True, spieg, 1)
                        p_foglio_dis_6(510, 560, 0, 91, Color.LightSeaGreen, True)
                        att_linea_spezz(3, 3, Color.Black)


                    End If

                ' The drawing is judged only after memorizza returns "ok".
                Case 2
                    att_linea_spezz(0, 0, 0)
                    Dim paso1 = memorizza(,,,,,,,,,,, True)

                    If paso1 = "ok" Then


                        ' With fewer than two points no verdict is given: neither errore nor
                        ' esatto runs and sotto_es is left unchanged.
                        If N_PUNTI > 1 Then
                            Dim TAma = val_fig_polig(5 * rs)

                            Dim App_ang = calc_fig_ang()
                            Dim somma_ang = calc_fig_somma_ang()
                            Dim TAConv = val_fig_polig_conv(5 * rs)
                            ' num_punti counts the measured angles, one per vertex, which for a
                            ' closed polygon is also the number of sides required in steps 6 to 8.
                            Dim num_punti = UBound(App_ang) + 1
                            Dim verso As Object
                            ' Decides on which side the angles were measured by comparing their
                            ' sum with the interior total (n - 2) * 180, with 2 degrees of
                            ' tolerance. For a pentagon the target is 540, and a sum of 539 gives
                            ' "oraria". If every angle was taken on the outside, each is 360 minus
                            ' the interior one, so the sum is 5 * 360 - 540 = 1260 and "a_oraria"
                            ' is chosen.
                            If Math.Abs(somma_ang - ((UBound(App_ang) + 1 - 2) * 180)) < 2 Then verso = "oraria"
                            ' The two conditions are complements, so exactly one of them applies
                            ' for any finite sum.
                            If Math.Abs(somma_ang - ((UBound(App_ang) + 1 - 2) * 180)) >= 2 Then verso = "a_oraria"
                            Dim conta As Object
                            For SharedIndex = 0 To UBound(App_ang)
                                If verso = "oraria" Then
                                    ' When the angles are interior, an angle of more than 180 counts
                                    ' as concave, while exactly 180 does not.
                                    If App_ang(SharedIndex) > 180 Then conta += 1

                                End If
                            Next
                            ' In the outside-measured case a concave vertex falls below 180: an
                            ' interior angle of 200 appears as 360 - 200 = 160 and is counted
                            ' here.
                            For SharedIndex = 0 To UBound(App_ang)
                                If verso = "a_oraria" Then
                                    If App_ang(SharedIndex) < 180 Then conta += 1

                                End If
                            Next
                            Dim paso2 As Object
                            ' Steps 1 to 3 need a valid polygon (TAma) with exactly 1, 2 or 3
                            ' concave vertices, so a polygon with two concave corners fails step 1
                            ' even though it is concave.
                            If ActivityStep = 1 Then If TAma = True And conta = 1 Then paso2 = True Else paso2 = False
                            If ActivityStep = 2 Then If TAma = True And conta = 2 Then paso2 = True Else paso2 = False
                            If ActivityStep = 3 Then If TAma = True And conta = 3 Then paso2 = True Else paso2 = False
                            ' Steps 4 and 5 rely on TAConv alone: conta and the number of sides
                            ' play no part.
                            If ActivityStep = 4 Then If TAConv = False Then paso2 = True Else paso2 = False
                            If ActivityStep = 5 Then If TAConv = True Then paso2 = True Else paso2 = False
                            ' Steps 6 to 8 add a vertex count: a concave hexagon passes step 7,
                            ' while a concave heptagon fails step 7 but passes step 8.
                            If ActivityStep = 6 Then If TAConv = True And num_punti = 5 Then paso2 = True Else paso2 = False
                            If ActivityStep = 7 Then If TAConv = False And num_punti = 6 Then paso2 = True Else paso2 = False
                            If ActivityStep = 8 Then If TAConv = False And num_punti = 7 Then paso2 = True Else paso2 = False

                            If paso2 <> True Then
                                errore()


                                Dim perma As Object
                                If ActivityStep = 1 Then perma = "Disegna un poligono con un angolo concavo e poi schiaccia 'Invio'."
                                If ActivityStep = 2 Then perma = "Disegna un poligono con due angoli concavi."
                                If ActivityStep = 3 Then perma = "Disegna un poligono con tre angoli concavi."
                                If ActivityStep = 4 Then perma = "Disegna un poligono concavo."
                                If ActivityStep = 5 Then perma = "Disegna un poligono convesso."
                                If ActivityStep = 6 Then perma = "Disegna un poligono convesso con 5 lati."
                                If ActivityStep = 7 Then perma = "Disegna un poligono concavo con 6 lati."
                                If ActivityStep = 8 Then perma = "Disegna un poligono concavo con 7 lati."

                                ' The hint comes first and, after vbCr, the request from sub-step
                                ' 1 is repeated.
                                Dim spieg = "Sbagliato: correggi usando la barra spaziatrice." + vbCr + perma
                                p_cons3_2(spieg, 100, 12)

                                ' Disabling OkButton and leaving sotto_es at 2 keep the exercise
                                ' on the check branch, so the next call judges the corrected
                                ' drawing instead of rebuilding the sheet.
                                MainForm.OkButton.Enabled = False
                                sotto_es = 2

                            End If
                            ' A correct drawing calls esatto and then p_inizio(4, True), and it
                            ' does not change OkButton or sotto_es here.
                            If paso2 = True Then
                                esatto()
                                p_inizio(4, True)

                            End If
                        End If
                    End If

                ' Sub-step 4 closes the exercise with fine once memorizza reports "inizio".
                Case 4
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    If paso1 = "inizio" Then
                        fine()

                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same draw-and-check flow as esercizio03, but the verdict is only a valid polygon with the
    ''' right number of vertices, from triangle to octagon.
    ''' </summary>
    Private Sub esercizio04()
        If ActivityStep = 1 OrElse ActivityStep = 2 OrElse ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then
            Select Case sotto_es
                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    If paso1 = "inizio" Then
                        scarica_es()
                        Dim perma As Object
                        If ActivityStep = 1 Then perma = "Disegna un triangolo qualsiasi e poi schiaccia 'Invio'."
                        If ActivityStep = 2 Then perma = "Disegna un quadrilatero qualsiasi, cioè un poligono con 4 lati."
                        If ActivityStep = 3 Then perma = "Disegna un pentagono qualsiasi, cioè un poligono con 5 lati."
                        If ActivityStep = 4 Then perma = "Disegna un esagono qualsiasi, cioè un poligono con 6 lati."
                        If ActivityStep = 5 Then perma = "Disegna ettagono qualsiasi, cioè un poligono con 7 lati."
                        If ActivityStep = 6 Then perma = "Disegna un ottagono qualsiasi, cioè un poligono con 8 lati."

                        Dim spieg = spieg_linea_spezz

                        p_cons8(perma, 90, 18, 10, 1, True, spieg, 1)
                        p_foglio_dis_6(510, 560, 0, 91, Color.Yellow, True)
                        att_linea_spezz(3, 3, Color.Black)


                    End If
                Case 2
                    ' The check branch passes 3, 3, Color.Black, the same arguments used at
                    ' sub-step 1.
                    att_linea_spezz(3, 3, Color.Black)
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    If paso1 = "ok" Then
                        Dim paso2 As Object

                        If N_PUNTI > 1 Then
                            Dim TAma = val_fig_polig(5 * rs)

                            Dim App_ang = calc_fig_ang()
                            Dim somma_ang = calc_fig_somma_ang()
                            Dim TAConv = val_fig_polig_conv(5 * rs)
                            ' The verdict uses only num_punti and TAma: step k accepts exactly k +
                            ' 2 vertices, so step 4 needs 6.
                            Dim num_punti = UBound(App_ang) + 1
                            Dim verso As Object
                            If Math.Abs(somma_ang - ((UBound(App_ang) + 1 - 2) * 180)) < 2 Then verso = "oraria"
                            If Math.Abs(somma_ang - ((UBound(App_ang) + 1 - 2) * 180)) >= 2 Then verso = "a_oraria"
                            Dim conta As Object
                            For SharedIndex = 0 To UBound(App_ang)
                                If verso = "oraria" Then
                                    If App_ang(SharedIndex) > 180 Then conta += 1

                                End If
                            Next
                            For SharedIndex = 0 To UBound(App_ang)
                                If verso = "a_oraria" Then
                                    If App_ang(SharedIndex) < 180 Then conta += 1

                                End If
                            Next


                            ' A quadrilateral drawn at step 1 fails because 4 is not 3, even
                            ' though TAma holds.
                            If ActivityStep = 1 Then If TAma = True And num_punti = 3 Then paso2 = True Else paso2 = False
                            If ActivityStep = 2 Then If TAma = True And num_punti = 4 Then paso2 = True Else paso2 = False
                            If ActivityStep = 3 Then If TAma = True And num_punti = 5 Then paso2 = True Else paso2 = False
                            If ActivityStep = 4 Then If TAma = True And num_punti = 6 Then paso2 = True Else paso2 = False
                            If ActivityStep = 5 Then If TAma = True And num_punti = 7 Then paso2 = True Else paso2 = False
                            If ActivityStep = 6 Then If TAma = True And num_punti = 8 Then paso2 = True Else paso2 = False

                            If paso2 <> True Then
                                errore()


                                Dim perma As Object
                                If ActivityStep = 1 Then perma = "Disegna un triangolo qualsiasi e poi schiaccia 'Invio'."
                                If ActivityStep = 2 Then perma = "Disegna un quadrilatero qualsiasi, cioè un poligono con 4 lati."
                                If ActivityStep = 3 Then perma = "Disegna un pentagono qualsiasi, cioè un poligono con 5 lati."
                                If ActivityStep = 4 Then perma = "Disegna un esagono qualsiasi, cioè un poligono con 6 lati."
                                If ActivityStep = 5 Then perma = "Disegna ettagono qualsiasi, cioè un poligono con 7 lati."
                                If ActivityStep = 6 Then perma = "Disegna un ottagono qualsiasi, cioè un poligono con 8 lati."

                                Dim spieg = "Sbagliato: correggi usando la barra spaziatrice." + vbCr + perma
                                p_cons3_2(spieg, 100, 12)

                                MainForm.OkButton.Enabled = False
                                sotto_es = 2

                            End If

                        End If
                        ' esatto runs only when a step above set paso2 to True, which can happen
                        ' only when N_PUNTI is above 1.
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
    ''' Six recognition steps over twenty polygons: each ActivityStep names one family and registers
    ''' the positions that belong to it.
    ''' </summary>
    Private Sub esercizio05()

        If ActivityStep = 1 OrElse ActivityStep = 2 OrElse ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then
            Select Case sotto_es
                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    Dim paso2 = memorizza(,,,,,,,,,,,,, True)
                    If paso1 = "inizio" Then

                        Dim perma As Object
                        If ActivityStep = 1 Then perma = "Tra questi poligoni indica i PENTAGONI (ce ne sono 2) e poi schiaccia 'Invio'."
                        If ActivityStep = 2 Then perma = "Tra questi poligoni indica i QUADRILATERI (ce ne sono 3)."
                        If ActivityStep = 3 Then perma = "Tra questi poligoni indica i ESAGONI (ce ne sono 4)."
                        If ActivityStep = 4 Then perma = "Tra questi poligoni indica i TRIANGOLI (ce ne sono 2)."
                        If ActivityStep = 5 Then perma = "Tra questi poligoni indica gli ETTAGONI (ce n'è 1)."
                        ' The count quoted in each prompt (2, 3, 4, 2, 1, 6) matches the size of
                        ' risposte_si for that step, so changing one means changing the other.
                        If ActivityStep = 6 Then perma = "Tra questi poligoni indica i OTTAGONI (ce ne sono 6)."
                        Dim spieg = "Se il poligono cliccato è quello giusto, sotto di esso, appare una linea verde se invece non è giusto allora appare una riga rossa."

                        p_cons8(perma, 110, 14, 12, 8, True, spieg, 1)
                        Dim num_color(0) As Integer
                        ' The trailing 4, 5 pair goes with twenty items, the number of values in
                        ' num_im below.
                        Dim pos_x_c = calc_posx(10, 110, 4, 5)
                        Dim pos_y_c = calc_posy(200, 120, 4, 5)
                        Dim num_im(19) As Integer
                        num_im(0) = 321 : num_im(1) = 322 : num_im(2) = 323 : num_im(3) = 324 : num_im(4) = 325 : num_im(5) = 326 : num_im(6) = 327 : num_im(7) = 328
                        num_im(8) = 329 : num_im(9) = 330 : num_im(10) = 331 : num_im(11) = 332 : num_im(12) = 333 : num_im(13) = 334 : num_im(14) = 335 : num_im(15) = 336
                        num_im(16) = 337 : num_im(17) = 338 : num_im(18) = 339 : num_im(19) = 340
                        Dim mis_im(0) As Double
                        ' One scale entry, 0.7, is passed for all twenty items.
                        mis_im(0) = 0.7
                        p_im2(pos_x_c, pos_y_c, num_im, mis_im, num_color)

                        ' The bound 20 is the same count as num_im and risposte and must stay in
                        ' step with them.
                        For SharedIndex = 1 To 20
                            pt(SharedIndex).bringtofront()
                        Next

                        ' risposte lists every position from 1 to 20, and risposte_si the correct
                        ' ones for the current step. Across the six steps the correct sets do not
                        ' overlap and cover 18 positions, so positions 6 and 11 belong to none.
                        Dim risposte() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
                        Dim risposte_si() As Integer
                        If ActivityStep = 1 Then
                            ReDim risposte_si(1)
                            risposte_si(0) = 1 : risposte_si(1) = 12
                        End If
                        If ActivityStep = 2 Then
                            ReDim risposte_si(2)
                            risposte_si(0) = 3 : risposte_si(1) = 9 : risposte_si(2) = 17
                        End If
                        If ActivityStep = 3 Then
                            ReDim risposte_si(3)
                            risposte_si(0) = 2 : risposte_si(1) = 7 : risposte_si(2) = 8 : risposte_si(3) = 10
                        End If
                        If ActivityStep = 4 Then
                            ReDim risposte_si(1)
                            risposte_si(0) = 4 : risposte_si(1) = 13
                        End If
                        If ActivityStep = 5 Then
                            ReDim risposte_si(0)
                            risposte_si(0) = 18
                        End If

                        If ActivityStep = 6 Then
                            ReDim risposte_si(5)
                            risposte_si(0) = 5 : risposte_si(1) = 14 : risposte_si(2) = 15 : risposte_si(3) = 16 : risposte_si(4) = 19 : risposte_si(5) = 20

                        End If

                        att_risposte_im(risposte, risposte_si, True, True)

                    End If

                ' Later sub-steps rebuild the same answer sets and register them again, so the two
                ' copies of this table must stay identical.
                Case Is > 1
                    Dim risposte() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
                    Dim risposte_si() As Integer
                    If ActivityStep = 1 Then
                        ReDim risposte_si(1)
                        risposte_si(0) = 1 : risposte_si(1) = 12
                    End If
                    If ActivityStep = 2 Then
                        ReDim risposte_si(2)
                        risposte_si(0) = 3 : risposte_si(1) = 9 : risposte_si(2) = 17
                    End If
                    If ActivityStep = 3 Then
                        ReDim risposte_si(3)
                        risposte_si(0) = 2 : risposte_si(1) = 7 : risposte_si(2) = 8 : risposte_si(3) = 10
                    End If
                    If ActivityStep = 4 Then
                        ReDim risposte_si(1)
                        risposte_si(0) = 4 : risposte_si(1) = 13
                    End If
                    If ActivityStep = 5 Then
                        ReDim risposte_si(0)
                        risposte_si(0) = 18
                    End If

                    If ActivityStep = 6 Then
                        ReDim risposte_si(5)
                        risposte_si(0) = 5 : risposte_si(1) = 14 : risposte_si(2) = 15 : risposte_si(3) = 16 : risposte_si(4) = 19 : risposte_si(5) = 20

                    End If

                    att_risposte_im(risposte, risposte_si, True, True)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Asks for the name of each of six polygons, with reference labels as help, only at
    ''' ActivityStep 1.
    ''' </summary>
    Private Sub esercizio06()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    Dim paso1 = memorizza(,,,,,,,,,,, True)
                    Dim paso2 = memorizza(,,,,,,,,,,,,, True)
                    If paso1 = "inizio" Then
                        Dim perma = "Ogni poligono, in base al numero dei lati, viene chiamato in modo diverso. Scrivi nei cartellini gialli il nome di ognuno di questi poligoni. Per aiutarti leggi i cartellini azzurri."
                        Dim spieg = spieg_scrivi_tab_t_3

                        p_cons8(perma, 100, 14, 12, 8, True, spieg, 1)

                        Dim num_lett(0) As Integer
                        Dim arr_pos_l As Object
                        Dim arr_pos_t As Object
                        Dim arr_poss As Object
                        Dim arr_mis_x(0) As Integer, arr_mis_y(0) As Integer
                        num_lett(0) = 2
                        Dim num_pos(0) As Integer
                        num_pos(0) = 1
                        arr_pos_l = New Color() {Color.Red}
                        arr_poss = New Font() {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                        arr_mis_x(0) = 170
                        arr_mis_y(0) = 30
                        Dim pos_x_l, pos_y_l As Object
                        pos_x_l = calc_posx(1, 185, 2, 3)
                        pos_y_l = calc_posy(120, 40, 2, 3)
                        arr_pos_t = New Color() {Color.Cyan}
                        ' Six cyan reference labels pair each name with its side count, ordered by
                        ' side count rather than by the order of the items below.
                        Dim lettere(5) As String
                        lettere(0) = "triangolo = 3 lati"
                        lettere(1) = "quadrilatero = 4 lati"
                        lettere(2) = "pentagono = 5 lati"
                        lettere(3) = "esagono = 6 lati"
                        lettere(4) = "ettagono = 7 lati"
                        lettere(5) = "ottagono = 8 lati"
                        ApplyLabelLayout(arr_mis_y, arr_mis_x, lettere, pos_x_l, pos_y_l, arr_pos_t, arr_poss, num_lett, num_pos, arr_pos_l)

                        num_pos = New Integer(0) {}
                        pos_x_l = calc_posx(30, 180, 2, 3)
                        pos_y_l = calc_posy(350, 200, 2, 3)
                        Dim num_im(1) As Integer
                        num_im(0) = 1
                        num_im(1) = 2
                        Dim arr_im(5) As Integer
                        ' Six values taken from the 321-to-340 range used in the earlier
                        ' exercises, so the same items reappear here.
                        arr_im(0) = 321 : arr_im(1) = 324 : arr_im(2) = 328 : arr_im(3) = 329 : arr_im(4) = 338 : arr_im(5) = 339
                        p_im2(pos_x_l, pos_y_l, arr_im, num_im, num_pos)
                        arr_pos_l = New Color() {Color.Black}
                        arr_poss = New Font() {New Font("arial", 14 * HeightScale, FontStyle.Bold)}

                        arr_mis_x = New Integer() {150}
                        arr_mis_y = New Integer() {30}
                        pos_x_l = calc_posx(20, 180, 2, 3)
                        pos_y_l = calc_posy(360, 200, 2, 3)
                        arr_pos_t = New Color() {Color.Yellow}

                        ' Six blank strings, one per item, so the yellow boxes start empty.
                        lettere = New String() {"", "", "", "", "", ""}

                        p_t4(arr_mis_y, arr_mis_x, lettere, pos_x_l, pos_y_l, arr_pos_t, arr_pos_l, arr_poss)
                        Dim numeri() As Integer = {1, 2, 3, 4, 5, 6}
                        ' scrivi(i) goes with numeri(i): box 1 expects "pentagono" and box 4
                        ' "quadrilatero". The names follow the order of the items above, which
                        ' differs from the reference labels.
                        Dim scrivi() As String = {"pentagono", "triangolo", "esagono", "quadrilatero", "ettagono", "ottagono"}
                        att_scrivi_tab_t_3(scrivi, numeri, TextSlotGroup4, True)
                    End If
                ' Later sub-steps make the call with zeros instead of passing the names again.
                Case Is > 1
                    att_scrivi_tab_t_3(0, 0, 0, 0)

            End Select
        End If
    End Sub

    Private Sub esercizio07()

    End Sub

    Private Sub esercizio08()


    End Sub

    Private Sub esercizio09()

    End Sub

    Private Sub esercizio10()

    End Sub

    Private Sub esercizio11()

    End Sub

    Private Sub esercizio12()

    End Sub


    ''' <summary>
    ''' Takes one of two mutually exclusive paths, chosen by BackButton visibility.
    ''' </summary>
    Public Sub inizio()

        ' Exit Sub ends the call here, so even if p_schermo changes BackButton, the reset branch
        ' below is not reached in the same call.
        If MainForm.BackButton.Visible = False Then
            p_schermo()
            Exit Sub
        End If

        If MainForm.BackButton.Visible = True Then
            ' n_intervento is cleared and scarica_tutto runs before ritorno, so the exercise
            ' selected by esercx is rebuilt after the reset.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub

    ''' <summary>
    ''' Seeds the eserc slots and every stage counter before prep_intervento runs; esercx,
    ''' ActivityStep and sotto_es all start at 1, so the first dispatch lands in esercizio01 at its
    ''' first sub-step.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1            'serve per capire quale studente svolge l'attività
        eserc(2) = 1            'id attività
        eserc(3) = 8
        eserc(4) = 6           'numero totale esercizi
        eserc(5) = 6           'numero esercizio
        eserc(6) = 1           'id autovalutazione per l'esercizio
        eserc(7) = 0           'id compito
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' ult_eserc mirrors the total of 6 in eserc(4), and ritorno subtracts esercx from it for
        ' the counter shown on MainForm.
        ult_eserc = 6
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()

    End Sub

    ''' <summary>
    ''' Public entry through which outside code reaches the private dispatcher.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()           'gestione ritorno esercizi

        ' With ult_eserc 6 the text reads 5 at esercx 1 and 0 at esercx 6.
        MainForm.conta_es.TEXT = ult_eserc - esercx       'esercizio svolto

        ' Values 1 to 12 are routed; any other esercx matches no case and nothing is run.
        Select Case esercx
            Case 1
                esercizio01()
            Case 2
                esercizio02()
            Case 3
                esercizio03()
            Case 4
                esercizio04()
            Case 5
                esercizio05()
            Case 6
                esercizio06()
            Case 7
                esercizio07()
            Case 8
                esercizio08()
            Case 9
                esercizio09()
            Case 10
                esercizio10()
            Case 11
                esercizio11()
            Case 12
                esercizio12()
        End Select
    End Sub

End Module
