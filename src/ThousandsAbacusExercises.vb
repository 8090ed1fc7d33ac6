''' <summary>
''' Runs a sequence of place-value exercises on a four-rod abacus, covering units up to thousands.
''' The exercises ask what a ten, a hundred or a thousand is made of, then have the pupil place
''' beads, read and name numbers, and write numbers in words and in digits. prep_int fills eserc
''' with each exercise's step count and resets esercx, ActivityStep, sotto_es and the attempt
''' counter, and ritorno then dispatches on esercx to one esercizio routine. Each routine branches
''' on ActivityStep and sotto_es: on the first sub-step, when memorizza returns "inizio", it builds
''' the screen and hands the expected answer to a checking routine, and on later sub-steps it calls
''' that checker again. The routines share module-level state such as num, SharedIndex and the
''' label, text slot and cell arrays.
''' </summary>
Module ThousandsAbacusExercises

    ''' <summary>
    ''' Three-step multiple choice: step 1, 2 or 3 asks what a ten, a hundred or a thousand is made
    ''' of, shows 10, 100 or 1000 on the abacus and offers three buttons, and the 1-based position
    ''' of the right button equals ActivityStep.
    ''' </summary>
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1, 2, 3
                Select Case sotto_es
                    Case 1
                        ' memorizza with only its twelfth argument True gives the status tested
                        ' below, and the screen is built only when that status is "inizio"; the
                        ' call with the fourteenth argument True gives att_cons.
                        Dim ril As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Dim att_cons As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If ril = "inizio" Then
                            scarica_es()
                            Dim txt As Object
                            ' Only steps 1 to 3 reach this point, so exactly one of these three
                            ' lines sets txt.
                            If ActivityStep = 1 Then txt = "Da che cosa è composta una decina?"
                            If ActivityStep = 2 Then txt = "Da che cosa è composto un centinaio?"
                            If ActivityStep = 3 Then txt = "Da che cosa è composto un migliaio?"
                            Dim testo_a_dest As Object = "Indica con un 'clic' la risposta esatta scritta nei pulsanti in fondo."
                            p_cons8(txt, 70, 18, 12, 1, True, testo_a_dest, 3)


                            ' prepara colonne dell'abaco
                            Dim num As Object = Choose(ActivityStep, 10, 100, 1000) 'numero da visualizzare sull'abaco
                            ' Choose is 1-based, so step 2 picks 100 and the abacus opens showing
                            ' the number the question is about; every exercise that draws the
                            ' abacus uses the same 540, 350, 10, 450, 4, 0 arguments.
                            p_abaco(540, 350, 10, 450, 4, 0, num)

                            Dim lc(0) As System.Drawing.Font
                            ' Font size is scaled by HeightScale, so with HeightScale 1.5 the
                            ' 14-point base becomes 21.
                            lc(0) = New Font("arial", 14 * HeightScale, FontStyle.Bold)
                            Dim width_l(0) As Integer
                            Dim height_l(0) As Integer
                            width_l(0) = 180
                            height_l(0) = 45
                            Dim posx_l As Object = calc_posx(1, 180, 1, 3)
                            ' The vertical start is 598 minus the button height, which is 553 for
                            ' the 45-pixel buttons, so changing height_l(0) moves this value with
                            ' it.
                            Dim posy_l As Object = calc_posy(598 - height_l(0), 50, 1, 3)
                            Dim b_col_l(0) As System.Drawing.Color
                            b_col_l(0) = Color.DarkGray
                            ' The order must stay units, tens, hundreds, because the checker
                            ' receives the 1-based position of the right text and that position is
                            ' tied to ActivityStep.
                            Dim testo_l(2) As String
                            testo_l(0) = "Da dieci unità"
                            testo_l(1) = "Da dieci decine"
                            testo_l(2) = "Da dieci centinaia"
                            p_c(height_l, width_l, testo_l, posx_l, posy_l, b_col_l, lc)
                            ' Choose(ActivityStep, 1, 2, 3) equals ActivityStep for every
                            ' reachable step; for example, step 3 gives 3, the "Da dieci
                            ' centinaia" button.
                            Dim risp As Object = Choose(ActivityStep, 1, 2, 3)
                            att_risposta_c(risp, False)
                        End If
                    Case Is > 1
                        Dim esito As Object
                        ' esito is never assigned, so on later sub-steps the checker is called
                        ' with Nothing as its answer argument.
                        att_risposta_c(esito, False)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Four steps, one per rod: the pupil places one bead on the units, tens, hundreds or thousands
    ''' rod, and the abacus is checked against 1, 10, 100 or 1000.
    ''' </summary>
    Private Sub esercizio02()
        ' Unlike esercizio01, both status reads come before the step test, so they run on every
        ' call, whatever the sub-step.
        Dim ril As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        Dim att_cons As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
        Select Case ActivityStep
            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        If ril = "inizio" Then
                            scarica_es()
                            Dim txt As Object
                            If ActivityStep = 1 Then txt = "Metti una pallina sull'asta delle unità e poi premi il tasto 'Invio' (leggere le istruzioni a fianco)."
                            If ActivityStep = 2 Then txt = "Metti una pallina sull'asta delle decine."
                            If ActivityStep = 3 Then txt = "Metti una pallina sull'asta delle centinaia."
                            If ActivityStep = 4 Then txt = "Metti una pallina sull'asta delle migliaia."
                            Dim testo_a_dest As Object = spieg_abaco
                            p_cons8(txt, 90, 18, 12, 9, True, testo_a_dest, 3)
                            ' prepara colonne dell'abaco
                            p_abaco(540, 350, 10, 450, 4, 0, 0)
                            ' m is the value the abacus must hold once the bead is on this step's
                            ' rod; for example, step 3 gives 100 for the hundreds rod.
                            Dim m As Object
                            If ActivityStep = 1 Then m = 1
                            If ActivityStep = 2 Then m = 10
                            If ActivityStep = 3 Then m = 100
                            If ActivityStep = 4 Then m = 1000
                            att_abaco_mod_ok(m, 4, 0)
                        End If
                    Case Is > 1
                        ' Later sub-steps pass the module-level num instead of m; esercizio05 also
                        ' assigns num.
                        att_abaco_mod_ok(num, 4, 0)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Eight steps of reading the abacus: a number is drawn on the rods and the pupil types it into
    ''' one white text slot, which att_scrivi_etich_t_3 checks against num.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case sotto_es
                    Case 1
                        Dim ril As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If ril = "inizio" Then
                            Dim txt As Object
                            If ActivityStep = 1 Then txt = "Scrivi il numero rappresentato sull'abaco (8 volte) e poi premi 'Invio'."
                            If ActivityStep > 1 Then txt = "Scrivi il numero rappresentato sull'abaco e poi premi 'Invio'."
                            Dim testo_a_dest As Object = ""
                            p_cons8(txt, 70, 18, 12, 8, True, testo_a_dest, 2)
                            ' The step values are 27, 20, 200, 210, 2000, 2100, 2010 and 2001, and
                            ' seven of the eight contain zeros; for example, step 4 gives 210.
                            ' esercizio04 uses the same list.
                            Dim num As Object = Choose(ActivityStep, 27, 20, 200, 210, 2000, 2100, 2010, 2001)
                            ' Only step 1 builds the abacus with p_abaco, and from step 2 on
                            ' abaco_rappr_num just redraws the number, so the steps depend on
                            ' starting at 1 and running in order.
                            If ActivityStep = 1 Then p_abaco(540, 350, 10, 450, 4, 0, num)
                            If ActivityStep > 1 Then abaco_rappr_num(pt, 4, 0, num)
                            LabelSlots(5).Visible = False
                            ' The answer slot is emptied and set back to white before the new
                            ' step, so a previous answer or its colour does not carry over.
                            TextSlotGroup1(1).text = ""
                            TextSlotGroup1(1).backcolor = Color.White
                            Dim b_col_t(0) As System.Drawing.Color
                            b_col_t(0) = Color.Black
                            Dim t_t(0) As System.Drawing.Font
                            t_t(0) = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim height_t(0) As Integer
                            Dim width_t(0) As Integer
                            Dim posy_t(0) As Integer
                            Dim posx_t(0) As Integer
                            Dim b_col_tt(0) As System.Drawing.Color
                            b_col_tt(0) = Color.White
                            Dim testo_t(0) As String
                            testo_t(0) = ""
                            height_t(0) = 80
                            width_t(0) = 40
                            posy_t(0) = 200
                            posx_t(0) = 550
                            p_t1_10(width_t, height_t, testo_t, posy_t, posx_t, b_col_tt, b_col_t, t_t)
                            ' Focus is set before the checker starts, so typing goes straight into
                            ' the slot.
                            TextSlotGroup1(1).Focus()
                            att_scrivi_etich_t_3(num, False, TextSlotGroup1(1))
                        End If
                    Case Is > 1
                        Dim esito As Object
                        ' On later sub-steps esito is unassigned, so the checker gets Nothing as
                        ' the expected value.
                        att_scrivi_etich_t_3(esito, False, TextSlotGroup1(1))
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Eight steps of naming the number on the abacus: three Italian number words appear as
    ''' buttons, and the pupil clicks the one that reads the number.
    ''' </summary>
    Private Sub esercizio04() '- leggere numeri con 0
        Select Case ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case sotto_es
                    Case 1
                        Dim ril As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If ril = "inizio" Then
                            Dim txt As Object = "Come si legge il numero rappresentato sull'abaco? Scegli una delle 3 risposte scritte in fondo (per 8 volte)."
                            Dim testo_a_dest As Object = ""
                            ' The instruction panel is drawn only at step 1, while the abacus
                            ' number changes at every step.
                            If ActivityStep = 1 Then p_cons8(txt, 80, 16, 12, 4, True, testo_a_dest, 2)
                            Dim num As Object = Choose(ActivityStep, 27, 20, 200, 210, 2000, 2100, 2010, 2001)
                            If ActivityStep = 1 Then p_abaco(540, 350, 10, 450, 4, 0, num)
                            If ActivityStep > 1 Then abaco_rappr_num(pt, 4, 0, num)
                            LabelSlots(5).Visible = False
                            ' SharedIndex is not declared in this routine, so the loop writes a
                            ' variable shared beyond it and leaves it at 81; only Cells 1 to 80
                            ' are hidden.
                            For SharedIndex = 1 To 80
                                Cells(SharedIndex).visible = False
                            Next
                            ' n1 is always the correct reading of the same step's num (for
                            ' example, step 6 gives 2100 and "duemilacento"), while n2 and n3 are
                            ' distractors.
                            Dim n1 As Object = Choose(ActivityStep, "ventisette", "venti", "duecento", "duecentodieci", "duemila", "duemilacento", "duemiladieci", "duemilauno")
                            Dim n2 As Object = Choose(ActivityStep, "duecentosettanta", "due", "venti", "duecentouno", "duecento", "duemilauno", "duemilacento", "duemiladieci")
                            Dim n3 As Object = Choose(ActivityStep, "settantadue", "duecento", "due", "duemiladieci", "venti", "duemiladieci", "duemilauno", "duemilacento")
                            Dim num2 As Object
                            ' Each ordering places n1 at the position that risp must name; for
                            ' example, step 4 uses {n2, n1, n3}, so the right word is on button 2,
                            ' and Choose gives 2 for step 4.
                            If ActivityStep = 1 Then num2 = {n1, n2, n3}
                            If ActivityStep = 2 Then num2 = {n2, n3, n1}
                            If ActivityStep = 3 Then num2 = {n2, n1, n3}
                            If ActivityStep = 4 Then num2 = {n2, n1, n3}
                            If ActivityStep = 5 Then num2 = {n1, n2, n3}
                            If ActivityStep = 6 Then num2 = {n2, n3, n1}
                            If ActivityStep = 7 Then num2 = {n2, n1, n3}
                            If ActivityStep = 8 Then num2 = {n1, n2, n3}

                            Dim lc(0) As System.Drawing.Font
                            lc(0) = New Font("arial", 12 * HeightScale, FontStyle.Bold)
                            Dim width_l(0) As Integer
                            Dim height_l(0) As Integer
                            Dim b_col_l(0) As System.Drawing.Color
                            Dim posx_l As Object = calc_posx(1, 185, 1, 3)
                            Dim posy_l As Object = calc_posy(535, 60, 1, 3)
                            height_l(0) = 60
                            width_l(0) = 185
                            b_col_l(0) = Color.DarkGray
                            Dim testo_l As Object = num2
                            p_c(height_l, width_l, testo_l, posx_l, posy_l, b_col_l, lc)
                            ' This list must equal n1's position in num2 for every step: 1, 3, 2,
                            ' 2, 1, 3, 2, 1.
                            Dim risp As Object = Choose(ActivityStep, 1, 3, 2, 2, 1, 3, 2, 1)
                            att_risposta_c(risp, False)
                        End If
                    Case Is > 1
                        ' Locals from the first sub-step do not survive the call, so the answer
                        ' position is recomputed from ActivityStep with the same list.
                        Dim risp As Object = Choose(ActivityStep, 1, 3, 2, 2, 1, 3, 2, 1)
                        att_risposta_c(risp, False)

                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The reverse of esercizio03: a number appears in a white label, and the pupil builds it on
    ''' the abacus and presses Invio.
    ''' </summary>
    Private Sub esercizio05()
        Dim ril As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        Dim att_cons As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
        Select Case ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case sotto_es
                    Case 1
                        If ril = "inizio" Then
                            Dim txt As Object = "Rappresenta sull'abaco il numero scritto nell'etichetta bianca e poi premi 'Invio'."
                            Dim testo_a_dest As Object = spieg_abaco
                            If ActivityStep = 1 Then p_cons8(txt, 70, 18, 12, 5, True, testo_a_dest, 3)
                            If ActivityStep = 1 Then p_abaco(540, 350, 10, 450, 4, 0, 0)
                            ' From step 2 on, the abacus built at step 1 is redrawn with 0 instead
                            ' of being rebuilt.
                            If ActivityStep > 1 Then abaco_rappr_num(pt, 4, 0, 0)
                            MainForm.OkButton.Visible = True
                            ' num is module-level, so the target (for example, 3030 at step 7)
                            ' outlives this call and is also what esercizio02 later passes.
                            num = Choose(ActivityStep, 46, 40, 400, 310, 3000, 1200, 3030, 3003)
                            LabelSlots(6).visible = False

                            Dim opz1_l(0) As Integer
                            opz1_l(0) = 2
                            Dim opz2_l(0) As Integer
                            opz2_l(0) = 1
                            Dim f_col_l(0) As System.Drawing.Color
                            f_col_l(0) = Color.Black
                            Dim lc(0) As System.Drawing.Font
                            lc(0) = New Font("arial", 18 * HeightScale, FontStyle.Bold)
                            Dim width_l(0) As Integer
                            Dim height_l(0) As Integer
                            Dim posy_l(0) As Integer
                            Dim posx_l(0) As Integer
                            Dim b_col_l(0) As System.Drawing.Color
                            height_l(0) = 70
                            width_l(0) = 45
                            posy_l(0) = 200
                            posx_l(0) = 530
                            b_col_l(0) = Color.White
                            ' testo_l is Integer, so the Object value of num is converted to a
                            ' number when it is stored here.
                            Dim testo_l(0) As Integer
                            testo_l(0) = num
                            ApplyLabelLayout(width_l, height_l, testo_l, posy_l, posx_l, b_col_l, lc, opz1_l, opz2_l, f_col_l)

                            LabelSlots(5).BringToFront()

                            att_abaco_mod_ok(num, 4, 0)
                        End If
                    Case Is > 1
                        Dim esito As Object
                        ' Later sub-steps call the checker with esito unassigned, that is, with
                        ' Nothing.
                        att_abaco_mod_ok(esito, 4, 0)
                End Select


        End Select
    End Sub

    ''' <summary>
    ''' Single-step table: ten yellow rows of the form "number=" are shown, the first already filled
    ''' in as an example, and the pupil types each number in Italian words, checked row by row by
    ''' att_scrivi_tab_t_3.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim ril As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If ril = "inizio" Then
                            Dim txt As Object = "Scrivi il numero in lettere come nell'esempio. Premere 'Invio' per passare al cartellino successivo."
                            Dim testo_a_dest As Object = "Bisogna porre molta attenzione nello schiacciare le lettere giuste sulla tastiera perchè ogni errore di battitura viene registrato immediatamente e la scrittura non procede fino a quando non si schiaccia il carattere richiesto. Quando si è completato un cartellino bisogna premere 'Invio' per passare al successivo."
                            p_cons8(txt, 90, 18, 12, 6, True, testo_a_dest, 1)

                            Dim p_tx(0) As System.Drawing.Color
                            p_tx(0) = Color.Black
                            Dim t_t(0) As System.Drawing.Font
                            t_t(0) = New Font("courier new", 16 * HeightScale, FontStyle.Bold)
                            Dim width_t(0) As Integer
                            Dim height_t(0) As Integer
                            height_t(0) = 30
                            width_t(0) = 430
                            Dim posx_t As Object = calc_posx(43, 68, 10, 1)
                            Dim posy_t As Object = calc_posy(100, 50, 10, 1)
                            Dim b_col_t(0) As System.Drawing.Color
                            b_col_t(0) = Color.Yellow
                            ' There are ten rows, and index 0 is the worked example, so only rows
                            ' 1 to 9 expect an answer.
                            Dim testo_t(9) As String
                            testo_t(0) = "4=quattro"
                            testo_t(1) = "132="
                            testo_t(2) = "300="
                            testo_t(3) = "410="
                            testo_t(4) = "7000="
                            testo_t(5) = "1415="
                            testo_t(6) = "2200="
                            testo_t(7) = "6010="
                            testo_t(8) = "3007="
                            testo_t(9) = "6501="
                            PrepareTable(height_t, width_t, testo_t, posx_t, posy_t, b_col_t, p_tx, t_t)


                            ' res_att(k) is the expected text for testo_t(k+1); for example,
                            ' res_att(4) is "millequattrocentoquindici" for "1415=".
                            Dim res_att(8) As String
                            res_att(0) = "centotrentadue"
                            res_att(1) = "trecento"
                            res_att(2) = "quattrocentodieci"
                            res_att(3) = "settemila"
                            res_att(4) = "millequattrocentoquindici"
                            res_att(5) = "duemiladuecento"
                            res_att(6) = "seimiladieci"
                            res_att(7) = "tremilasette"
                            res_att(8) = "seimilacinquecentouno"
                            ' Its nine entries, 2 to 10, pair one-to-one with res_att and leave
                            ' out 1, which is the example row when rows are counted from 1.
                            Dim ris_v() As Integer = {2, 3, 4, 5, 6, 7, 8, 9, 10}
                            att_scrivi_tab_t_3(res_att, ris_v, ResultTable, True)
                        End If

                    Case Is > 1
                        ' Later sub-steps call the checker again with 0 for every argument.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors esercizio06 the other way round: the rows give numbers in words and the pupil types
    ''' the digits, with the same table layout, the same example row and the same 2 to 10 numbering.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim ril As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If ril = "inizio" Then
                            Dim txt As Object = "Scrivi il numero in cifre come nell'esempio."
                            Dim testo_a_dest As Object = ""
                            p_cons8(txt, 90, 18, 12, 7, True, testo_a_dest, 1)

                            Dim p_tx(0) As System.Drawing.Color
                            p_tx(0) = Color.Black
                            Dim t_t(0) As System.Drawing.Font
                            t_t(0) = New Font("courier new", 16 * HeightScale, FontStyle.Bold)
                            Dim width_t(0) As Integer
                            Dim height_t(0) As Integer
                            height_t(0) = 30
                            width_t(0) = 430
                            Dim posx_t As Object = calc_posx(43, 68, 10, 1)
                            Dim posy_t As Object = calc_posy(100, 50, 10, 1)
                            Dim b_col_t(0) As System.Drawing.Color
                            b_col_t(0) = Color.Yellow
                            Dim testo_t(9) As String
                            testo_t(0) = "due=2"
                            testo_t(1) = "centoventitrè="
                            testo_t(2) = "cento="
                            testo_t(3) = "centodieci="
                            testo_t(4) = "seimila="
                            testo_t(5) = "duemilatrecentodiciannove="
                            testo_t(6) = "tremilaquattrocento="
                            testo_t(7) = "quattromilaventi="
                            testo_t(8) = "duemilasei="
                            testo_t(9) = "quattromilatrecentotrè="
                            PrepareTable(height_t, width_t, testo_t, posx_t, posy_t, b_col_t, p_tx, t_t)

                            ' res_att(k) answers testo_t(k+1); for example, "2319" answers
                            ' "duemilatrecentodiciannove=".
                            Dim res_att(8) As String
                            res_att(0) = "123"
                            res_att(1) = "100"
                            res_att(2) = "110"
                            res_att(3) = "6000"
                            res_att(4) = "2319"
                            res_att(5) = "3400"
                            res_att(6) = "4020"
                            res_att(7) = "2006"
                            res_att(8) = "4303"
                            Dim ris_v() As Integer = {2, 3, 4, 5, 6, 7, 8, 9, 10}
                            att_scrivi_tab_t_3(res_att, ris_v, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Exercises 8 to 12 have no body; prep_int gives each of them 0 steps, and ult_eserc is 7.
    ''' </summary>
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
    ''' When the back button is hidden, p_schermo is called. When it is shown, n_intervento is
    ''' zeroed, scarica_tutto runs, and the exercise chosen by esercx is entered again through
    ''' ritorno.
    ''' </summary>
    Public Sub inizio()
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub

    ''' <summary>
    ''' eserc(i) holds the step count of exercise i and must match the Case list in that routine: 3
    ''' for esercizio01, 4 for esercizio02, 8 for exercises 3 to 5 and 1 for the two tables, so
    ''' changing a step count means changing both places.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 3
        eserc(2) = 4
        eserc(3) = 8
        eserc(4) = 8
        eserc(5) = 8
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc is the last exercise that has steps, and the counters are set to exercise 1,
        ' step 1, sub-step 1 with no attempts before prep_intervento runs.
        ult_eserc = 7
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub

    Private Sub ritorno()
        ' Shows how many exercises remain after the current one; for example, with esercx 3 and
        ' ult_eserc 7 it shows 4.
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx outside 1 to 12 matches no case, so nothing runs.
        Select Case esercx
            Case 1
                esercizio01() '- que decina è composta da ? (scegli 1 elemento tra 3) (mezz'ora)
            Case 2
                esercizio02() '- mettere 1 10 100 1000 sull'abaco /comp (mezz'ora)
            Case 3
                esercizio03() ' rappresenta numeri sull'abaco fino ad un migl
            Case 4
                esercizio04() ' - legge numeri (metz)
            Case 5
                esercizio05() ' rappresenta il num sull'abaco 3-4 cifre
            Case 6
                esercizio06() ' scrive i num 3-4 cifre
            Case 7
                esercizio07() ' scrive le cifre del numero 3-4 cifre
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

    ''' <summary>
    ''' Public entry point that lets code outside the module reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

End Module
