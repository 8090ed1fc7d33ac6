''' <summary>
''' Runs a sequence of decimal place-value exercises on an on-screen abacus, each made of several
''' numbered steps. prep_int sets the step count of each exercise and resets the shared counters
''' esercx, ActivityStep, sotto_es and AttemptCount. ritorno then dispatches on esercx to one
''' esercizio routine, and inizio either prepares the screen or clears it and re-enters ritorno.
''' Each esercizio reads ActivityStep to pick its per-step text, number and expected answer, usually
''' through Choose. When sotto_es is 1 and memorizza returns "inizio", it builds the screen and arms
''' a checking routine with the expected answer. When sotto_es is above 1, it calls that same
''' checking routine again with zero or placeholder arguments.
''' </summary>
Module DecimalAbacusExercises
    Private Sub esercizio01()
        Dim c, ts, ne2, kris
        Dim txt_concl
        ' Steps outside 1 to 4 jump to label 100, so nothing is drawn or checked. This also keeps
        ' every Choose below in range, since Choose returns Nothing for an index outside its list.
        If Not (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3 Or ActivityStep = 4) Then
            GoTo 100
        End If

        Select Case sotto_es
            Case 1

                ' Both memorizza calls differ only in which argument is True. Only the result in c
                ' decides whether the screen is built.
                c = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                ts = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

                If c = "inizio" Then
                    Call scarica_es()
                    If ActivityStep = 1 Then
                        txt_concl = "Da che cosa è composto un centinaio?"
                    End If
                    If ActivityStep = 2 Then
                        txt_concl = "Da che cosa è composta una decina?"
                    End If
                    If ActivityStep = 3 Then
                        txt_concl = "Da che cosa è composta un'unità?"
                    End If
                    If ActivityStep = 4 Then
                        txt_concl = "Da che cosa è composto un decimo?"
                    End If
                    Dim spieg_1 = "Indica con un 'clic' la risposta esatta scritta nei pulsanti in fondo."
                    p_cons8(txt_concl, 70, 18, 12, 1, True, spieg_1, 3)
                    ' Picks the place value shown on the abacus: step 1 gives 100, step 4 gives
                    ' 0.1. The value lines up with the question text chosen above.
                    ne2 = Choose(ActivityStep, 100, 10, 1, 0.1)
                    p_abaco(540, 350, 10, 430, 3, 2, ne2)

                    Dim n_bot = New Integer() {40}
                    Dim pos_y_bot = New Integer() {270}
                    Dim pos_x_bot = calc_posx(10, 270, 2, 2)
                    Dim pos_y_bot1 = calc_posy(500, 40, 2, 2)
                    pos_y_bot = New Integer() {270}
                    Dim c_bot = New Color() {Color.DarkGray}
                    ' The button order matches the step order, so the right answer for step n is
                    ' button n. For example, step 2 asks about a decina, and button 2 reads "Da
                    ' dieci unità".
                    Dim txt_bot = New String() {"Da dieci decine", "Da dieci unità", "Da dieci decimi", "Da dieci centesimi"}
                    Dim font_bot = New Font() {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                    Call p_c(n_bot, pos_y_bot, txt_bot, pos_x_bot, pos_y_bot1, c_bot, font_bot)

                    ' Choose(ActivityStep, 1, 2, 3, 4) equals ActivityStep, so the expected button
                    ' index is the step number. This relies on the order of txt_bot above.
                    kris = Choose(ActivityStep, 1, 2, 3, 4)
                    Call att_risposta_c(kris, False)

                End If
            Case Is > 1
                ' Later sub-steps re-enter the answer check without arguments. The expected index
                ' was already passed when the screen was built.
                Call att_risposta_c(0, 0)
        End Select

100:
    End Sub
    Private Sub esercizio02()
        Dim c As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        Dim comp As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' Valid steps are 1 to 4, one for each rod: decine, unità, decimi and centesimi.
        If Not (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3 Or ActivityStep = 4) Then
            GoTo 100
        End If

        Select Case sotto_es
            Case 1
                If c = "inizio" Then

                    Call scarica_es()

                    Dim txt_concl As Object
                    If ActivityStep = 1 Then
                        txt_concl = "Metti una pallina sull'asta delle decine e poi premi il tasto 'Invio'(leggere le istruzioni a fianco)."
                    End If
                    If ActivityStep = 2 Then
                        txt_concl = "Metti una pallina sull'asta delle unità."
                    End If
                    If ActivityStep = 3 Then
                        txt_concl = "Metti una pallina sull'asta dei decimi."
                    End If
                    If ActivityStep = 4 Then
                        txt_concl = "Metti una pallina sull'asta deli centesimi."
                    End If

                    Dim spieg_abaco_cc As Object = prep_testo.spieg_abaco
                    p_cons8(txt_concl, 100, 14, 12, 9, True, spieg_abaco_cc, 3)
                    ' The abacus starts empty (last argument 0), and its layout values 4 and 2
                    ' match those given to att_abaco_mod_ok below. Changing one set without the
                    ' other would check a differently shaped abacus.
                    p_abaco(540, 350, 10, 450, 4, 2, 0)

                    ' agg_xy is the value one bead is worth on the rod named in the prompt. For
                    ' example, step 3 asks for the decimi rod and expects 0.1.
                    Dim agg_xy As Object
                    If ActivityStep = 1 Then
                        agg_xy = 10
                    End If
                    If ActivityStep = 2 Then
                        agg_xy = 1
                    End If
                    If ActivityStep = 3 Then
                        agg_xy = 0.1
                    End If
                    If ActivityStep = 4 Then
                        agg_xy = 0.01
                    End If

                    att_abaco_mod_ok(agg_xy, 4, 2)
                End If
            Case Is > 1

                ' This table of expected values repeats the agg_xy table above, so the two must
                ' stay in the same order. The sotto_es > 1 path rebuilds the expected value
                ' instead of reusing agg_xy.
                Dim kris As Object
                If ActivityStep = 1 Then
                    kris = 10
                End If
                If ActivityStep = 2 Then
                    kris = 1
                End If
                If ActivityStep = 3 Then
                    kris = 0.1
                End If
                If ActivityStep = 4 Then
                    kris = 0.01
                End If

                att_abaco_mod_ok(kris, 4, 2)
        End Select

100:
    End Sub
    Private Sub esercizio03()

        Dim c

        ' This exercise has 8 steps, which matches eserc(3) = 8 in prep_int.
        If Not (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3 Or ActivityStep = 4 Or ActivityStep = 5 Or ActivityStep = 6 _
            Or ActivityStep = 7 Or ActivityStep = 8) Then
            GoTo 100
        End If

        Select Case sotto_es
            Case 1
                c = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If c = "inizio" Then
                    Dim txt_concl
                    If ActivityStep = 1 Then
                        txt_concl = "Scrivi il numero rappresentato sull'abaco e poi premi 'Invio' (stessa consegna per 8 volte)."
                    End If
                    If ActivityStep > 1 Then
                        txt_concl = "Scrivi il numero rappresentato sull'abaco."
                    End If

                    Dim spieg_t3 As Object = prep_testo.spieg_scrivi_tab_t_3
                    p_cons8(txt_concl, 70, 16, 12, 8, True, spieg_t3, 2)

                    ' The numbers are strings with a comma as the decimal separator. The same
                    ' string is drawn on the abacus and given as the expected written answer, so a
                    ' typed answer is compared against this form, for example "22,6".
                    Dim num8 As Object = "27"
                    Dim num8_2 As Object = "450"
                    Dim num8_3 As Object = "22,6"
                    Dim num8_4 As Object = "214,3"
                    Dim num8_5 As Object = "32,14"
                    Dim num8_6 As Object = "21,06"
                    Dim num8_7 As Object = "200,07"
                    Dim num8_8 As Object = "200,1"
                    Dim n8 = Choose(ActivityStep, num8, num8_2, num8_3, num8_4, num8_5, num8_6, num8_7, num8_8)

                    ' Step 1 creates the abacus. Later steps only redraw the number on the
                    ' existing one, through pt.
                    If ActivityStep = 1 Then
                        p_abaco(540, 350, 10, 450, 4, 2, n8)
                    End If
                    If ActivityStep > 1 Then
                        abaco_rappr_num(pt, 4, 2, n8)
                    End If

                    ' Hides label slot 7 and the first t8_t entry before p_t8 lays out the single
                    ' yellow answer box at x 550, y 200.
                    LabelSlots(7).Visible = False
                    t8_t(1).visible = False

                    Dim n_font = New Integer() {100}
                    Dim n_colore = New Integer() {40}
                    Dim font = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                    Dim c_font = New Color() {Color.Yellow}
                    Dim txt = New String() {""}

                    Dim pos_y_t8 = New Integer() {200}
                    Dim pos_x_t8 = New Integer() {550}
                    Call p_t8(n_colore, n_font, txt, pos_y_t8, pos_x_t8, c_font, New Color() {Color.Black}, font)

                    ' Position {1} ties the expected answer n8 to the first answer box.
                    Dim pos_t8 = New Integer() {1}
                    Dim risp_t8 = New Object() {n8}
                    att_scrivi_tab_t_3(risp_t8, pos_t8, t8_t, True)
                End If
            Case Is > 1
                ' Placeholder zeros are passed on later sub-steps.
                att_scrivi_tab_t_3(0, 0, 0, 0)
        End Select

100:
    End Sub
    Private Sub esercizio04()

        Dim c As Object

        If Not (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3 Or ActivityStep = 4 Or ActivityStep = 5 Or ActivityStep = 6 _
            Or ActivityStep = 7 Or ActivityStep = 8) Then
            GoTo 100
        End If

        Select Case sotto_es
            Case 1
                c = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If c = "inizio" Then
                    Dim txt_concl As Object
                    If ActivityStep = 1 Then
                        txt_concl = "Come si legge il numero rappresentato sull'abaco? Scegli una delle 3 risposte scritte in fondo (per 8 volte)."
                    End If
                    If ActivityStep > 1 Then
                        txt_concl = "Come si legge questo numero?"
                    End If

                    Dim spieg_arg_concl = ""
                    p_cons8(txt_concl, 80, 16, 12, 2, True, spieg_arg_concl, 2)

                    ' These are numeric values, unlike the comma strings in esercizio03, and they
                    ' go straight to the abacus drawing routines.
                    Dim num8 = Choose(ActivityStep, 0.5, 0.2, 2.1, 4, 0.31, 3.02, 2.41, 2.99)

                    If ActivityStep = 1 Then
                        p_abaco(540, 350, 10, 430, 4, 2, num8)
                    End If
                    If ActivityStep > 1 Then
                        abaco_rappr_num(pt, 4, 2, num8)
                    End If

                    LabelSlots(7).Visible = False
                    'ultimo l. per scrivere l'ultimo num
                    For SharedIndex = 1 To 3
                        Cells(SharedIndex).visible = False
                    Next

                    Dim risp1
                    Dim risp2
                    Dim risp3
                    Dim pos_3_risp As Object

                    ' risp1 is always the correct reading of num8, for example step 1 gives 0.5 →
                    ' "zeroecinquedecimi". risp2 drops the decimal point, and risp3 reads the
                    ' digits with the wrong place unit.
                    risp1 = Choose(ActivityStep, "zeroecinquedecimi", "zeroeduedecimi", "dueeundecimo", "quattro", "zeroetrentuno centesimi", "treeduecentesimi", "dueequarantunocentesimi", "dueenovantanovecentesimi")
                    risp2 = Choose(ActivityStep, "cinque", "due", "ventuno", "quaranta", "trentuno", "trecentodue", "duecentoquarantuno", "duecentonovantanove")
                    risp3 = Choose(ActivityStep, "zeroecinquecentesimi", "zeroeduecentesimi", "dueeuncentesimo", "quattrocento", "zeroetrentuno decimi", "treeduedecimi", "dueequarantunodecimi", "dueenovantanovedecimi")

                    ' Shuffles the three readings into button order for each step. The correct
                    ' reading must land where pos_3_risp1 says.
                    If ActivityStep = 1 Then
                        pos_3_risp = New Object() {risp1, risp2, risp3}
                    End If
                    If ActivityStep = 2 Then
                        pos_3_risp = New Object() {risp2, risp3, risp1}
                    End If
                    If ActivityStep = 3 Then
                        pos_3_risp = New Object() {risp2, risp1, risp3}
                    End If
                    If ActivityStep = 4 Then
                        pos_3_risp = New Object() {risp2, risp1, risp3}
                    End If
                    If ActivityStep = 5 Then
                        pos_3_risp = New Object() {risp1, risp2, risp3}
                    End If
                    If ActivityStep = 6 Then
                        pos_3_risp = New Object() {risp2, risp3, risp1}
                    End If
                    If ActivityStep = 7 Then
                        pos_3_risp = New Object() {risp2, risp1, risp3}
                    End If
                    If ActivityStep = 8 Then
                        pos_3_risp = New Object() {risp1, risp2, risp3}
                    End If
                    Dim n_font = New Integer() {30}
                    Dim n_colore = New Integer() {400}
                    ' The three buttons are placed with calc_posx and calc_posy using a count of
                    ' 3.
                    Dim pos_v_1 = calc_posx(80, 185, 3, 1)
                    Dim pos_v_2 = calc_posy(505, 30, 3, 1)
                    ' This gives the 1-based button position of risp1 in pos_3_risp for each step.
                    ' For example, step 2 uses {risp2, risp3, risp1}, so the value is 3. Step 7
                    ' uses {risp2, risp1, risp3}, so the value is 2.
                    Dim pos_3_risp1 = Choose(ActivityStep, 1, 3, 2, 2, 1, 3, 2, 1)

                    n_colore = New Integer() {270}
                    Dim font = New Font() {New Font("arial", 14 * HeightScale, FontStyle.Bold)}

                    Dim col_bot = New Color() {Color.DarkGray}
                    p_c(n_font, n_colore, pos_3_risp, pos_v_1, pos_v_2, col_bot, font)

                    ' The expected button index is passed with False on the first sub-step. Later
                    ' sub-steps pass zeros.
                    Call att_risposta_c(pos_3_risp1, False)
                End If
            Case Is > 1
                att_risposta_c(0, 0)
        End Select

100:
    End Sub
    Private Sub esercizio05()
        Dim c1 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        Dim comp As Object = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)

        If Not (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3 Or ActivityStep = 4 Or ActivityStep = 5 Or ActivityStep = 6 _
            Or ActivityStep = 7 Or ActivityStep = 8) Then
            GoTo 100
        End If
        ' sotto_es is copied into a local before branching, and the comparisons below use the
        ' copy.
        Dim sotto_es_c1 As Object = sotto_es
        Select Case sotto_es_c1
            Case 1
                If c1 = "inizio" Then
                    Dim txt_concl = "Rappresenta sull'abaco il numero scritto nell'etichetta bianca e poi premi 'Invio'."
                    Dim sp_concl As Object = prep_testo.spieg_abaco
                    ' The instruction panel is only built on step 1. Later steps keep the abacus
                    ' through abaco_rappr_num with 0, so the previous beads are cleared.
                    If ActivityStep = 1 Then
                        p_cons8(txt_concl, 70, 18, 12, 5, True, sp_concl, 3)
                    End If
                    'abaco
                    If ActivityStep = 1 Then
                        p_abaco(540, 350, 10, 450, 4, 2, 0)
                    End If
                    If ActivityStep > 1 Then
                        abaco_rappr_num(pt, 4, 2, 0)
                    End If

                    My.Forms.MainForm.OkButton.Visible = True

                    ' num1 is the text shown in the white label, with a decimal comma. num1r below
                    ' must hold the same values as numbers, in the same step order, or the check
                    ' would expect a number other than the one shown.
                    Dim num1 As Object = Choose(ActivityStep, "10,6", "100,9", "12,4", "13", "1,2", "3,04", "3,24", "1,98")
                    LabelSlots(8).visible = False
                    ' Slot 8 is hidden and slot 7 is recoloured before ApplyLabelLayout places the
                    ' single white label at x 200, y 530.
                    LabelSlots(7).forecolor = Color.Yellow
                    Dim n_font = New Integer() {2}
                    Dim n_colore = New Integer() {1}
                    Dim c_font As Color() = New Color() {Color.Black}
                    Dim font As Font() = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                    Dim posx_label = New Integer() {90}
                    Dim posy_label = New Integer() {40}
                    Dim pos_x = New Integer() {200}
                    Dim pos_y = New Integer() {530}
                    Dim c_sfondo = New Color() {Color.White}
                    Dim text_label = New Object() {num1}

                    Call ApplyLabelLayout(posy_label, posx_label, text_label, pos_x, pos_y, c_sfondo, font, n_font, n_colore, c_font)

                    Dim num1r As Object = Choose(ActivityStep, 10.6, 100.9, 12.4, 13, 1.2, 3.04, 3.24, 1.98)
                    Dim risp As Object = num1r
                    Call att_abaco_mod_ok(risp, 4, 2)
                End If
            Case Is > 1
                ' The expected value is rebuilt from the same table as the setup path. Both lists
                ' must change together.
                Dim num1r As Object = Choose(ActivityStep, 10.6, 100.9, 12.4, 13, 1.2, 3.04, 3.24, 1.98)
                Dim risp As Object = num1r
                Call att_abaco_mod_ok(risp, 4, 2)
        End Select

100:
    End Sub
    Private Sub esercizio06()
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
    Sub inizio()
        ' tr is True, so the two cases cover both values of BackButton.Visible.
        Const tr = True
        Select Case My.Forms.MainForm.BackButton.Visible
            Case False
                ' While the back button is hidden, only the screen preparation runs.
                Call ExercisePrep.p_schermo()
            Case tr
                ' Once the back button is visible, n_intervento is reset and everything is cleared
                ' before ritorno redraws the current exercise from the shared counters.
                n_intervento = 0
                Call scarica_tutto()
                Call ritorno()
        End Select
    End Sub
    Sub prep_int()
        ' eserc(i) holds the number of steps in exercise i. These counts match each routine's
        ' ActivityStep guard: 4 steps for exercises 1 and 2, and 8 steps for exercises 3 to 5.
        eserc(1) = 4
        eserc(2) = 4
        eserc(3) = 8
        eserc(4) = 8
        eserc(5) = 8

        ' Exercises 6 to 12 are given 0 steps, and ult_eserc = 5 marks exercise 5 as the last one.
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ult_eserc = 5
        ' Every run starts at exercise 1, step 1, first sub-step, with no attempts counted, before
        ' prep_intervento is called.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        Call prep_intervento()

    End Sub
    Sub ritorno_int()
        Call ritorno()
    End Sub
    Private Sub ritorno()

        ' Shows how many exercises remain after the current one. For example, esercx = 1 with
        ' ult_eserc = 5 displays 4.
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx

        ' Dispatches on esercx alone. ActivityStep and sotto_es are read inside the chosen
        ' routine, so they must already be set for that exercise.
        Select Case esercx
            Case 1
                Call esercizio01()
            Case 2
                Call esercizio02()
            Case 3
                Call esercizio03()
            Case 4
                Call esercizio04()
            Case 5
                Call esercizio05()
            Case 6
                Call esercizio06()
            Case 7
                Call esercizio07()
            Case 8
                Call esercizio08()
            Case 9
                Call esercizio09()
            Case 10
                Call esercizio10()
            Case 11
                Call esercizio11()
            Case 12
                Call esercizio12()
        End Select
    End Sub
End Module
