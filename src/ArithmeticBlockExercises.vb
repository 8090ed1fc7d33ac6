''' <summary>
''' Runs a series of place-value exercises with arithmetic blocks. The exercises ask which zone
''' holds units, tens, hundreds or thousands, how many of each make a thousand, what number the
''' blocks show, how to build a given number, and how to add or remove one unit, ten or hundred.
''' Shared state drives everything: esercx picks the exercise, ActivityStep the round and sotto_es
''' setup (1) versus continuation. prep_int fills the round counts and resets these counters, inizio
''' prepares the screen or resumes, and ritorno dispatches on esercx. Each exercise builds its
''' screen only when ExerciseEngine.memorizza returns "inizio", then hands the expected answer to an
''' att_ routine.
''' </summary>
Module ArithmeticBlockExercises
    ''' <summary>
    ''' Asks which block zone stands for a place value: units in round 1, tens in round 2, hundreds
    ''' in round 3, thousands in round 4. The same 3333 display is used in every round, so only the
    ''' question and the expected answer change.
    ''' </summary>
    Private Sub esercizio01()
        ''3333 blocchi aritmetici per rapp 3333
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) And ActivityStep <> 4 Then Exit Sub
        ' Sub-step 1 builds the screen for the current round; any later sub-step only re-enters
        ' the answer wait, and zero or negative values match no case and do nothing.
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                ' The two calls differ only in which argument is True, the twelfth here and the
                ' fourteenth on the next line; only this first result decides whether setup goes
                ' on.
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                ' Any result other than "inizio" stops before anything is unloaded or drawn, so
                ' the round's screen is built only in that case.
                If esito <> "inizio" Then Exit Sub
                ' Runs before the prompt and blocks are added, so everything created below belongs
                ' to the new round.
                ExerciseEngine.scarica_es()
                Dim eti As Object
                ' Exactly one of these four assignments fires, because the guard has already
                ' limited ActivityStep to 1 through 4.
                If ActivityStep = 1 Then eti = "Quali blocchi aritmetici rappresentano le unità?"
                If ActivityStep = 2 Then eti = "Quali blocchi aritmetici rappresentano le decine?"
                If ActivityStep = 3 Then eti = "Quali blocchi aritmetici rappresentano le centinaia?"
                If ActivityStep = 4 Then eti = "Quali blocchi aritmetici rappresentano le migliaia?"
                Dim aiuto As Object
                aiuto = "Indica con un 'clic' la zona che contiene i blocchi aritmetici richiesti."
                p_cons8(eti, 80, 18, 12, 0, True, aiuto, 3)

                ' 3333 has the digit 3 in every place, so each zone holds the same count and the
                ' learner must choose by block type rather than by quantity.
                p_blocchi_mille_1(3333)


                Dim arisp As Object
                ' Expected answer code per round: units give 40, tens 39, hundreds 38, thousands
                ' 37, one less for each higher place.
                arisp = Choose(ActivityStep, 40, 39, 38, 37)

                ' This is the only call that carries the round's expected code; later sub-steps
                ' pass the fixed value 30 instead.
                att_risposta_im(arisp, True)

            Case Is > 1
                att_risposta_im(30, True)
        End Select

    End Sub
    ''' <summary>
    ''' Asks how many hundreds, tens or units make up one thousand, answered by clicking one of
    ''' three buttons labelled 10, 100 and 1000.
    ''' </summary>
    Private Sub esercizio02()
        '1111 blocchi aritmetici per rappresentare 1000
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub
                ExerciseEngine.scarica_es()
                Dim eti, aiuto As Object
                ' Each question begins with a line feed and leading spaces, so its text starts one
                ' line lower and indented in the prompt.
                Dim eti1 = vbLf & "   Da quante centinaia è composto un migliaio?"
                Dim eti2 = vbLf & "   Da quante decine è composto un migliaio"
                Dim eti3 = vbLf & "   Da quante unità è composto un migliaio?"


                eti = Choose(ActivityStep, eti1, eti2, eti3)

                aiuto = "Scegli la risposta esatta cliccando su i pulsanti in basso."
                p_cons8(eti, 80, 18, 12, 0, True, aiuto, 3)
                Dim arisp As Object
                ' The display number adds one block of the asked place to a thousand: 1100 for
                ' hundreds, 1110 for tens, 1111 for units, so the thousand and the asked block are
                ' both on screen.
                arisp = Choose(ActivityStep, 1100, 1110, 1111)
                p_blocchi_mille_1(arisp)
                ' The font size is multiplied by HeightScale, so the button text grows or shrinks
                ' with that factor.
                Dim f_a As New Font("arial", 18 * HeightScale, FontStyle.Bold)
                Dim f_s1() = {f_a}
                Dim lar1() = {150}
                Dim lh1() = {45}
                Dim posxa = ExerciseEngine.calc_posx(75, 150, 1, 3)
                ' The vertical base is 598 minus the button height 45, giving 553, the same base
                ' used by the labels of later exercises.
                Dim posya = ExerciseEngine.calc_posy(598 - lh1(0), 50, 1, 3)
                Dim colb = {Color.DarkGray}
                ' Button order fixes the answer index used below: button 1 is "10", button 2 is
                ' "100", button 3 is "1000".
                Dim tx_c = {"10", "100", "1000"}
                p_c(lh1, lar1, tx_c, posxa, posya, colb, f_s1)


                ' Round 1 (hundreds) expects button 1, "10"; round 2 (tens) button 2, "100"; round
                ' 3 (units) button 3, "1000", since 10 × 100, 100 × 10 and 1000 × 1 each make a
                ' thousand.
                Dim arisbc = Choose(ActivityStep, 1, 2, 3)

                att_risposta_c(arisbc, True)


            Case Is > 1
                att_risposta_c(0, 0)

        End Select

    End Sub
    ''' <summary>
    ''' Shows a number built from blocks and asks the learner to type it; the eight rounds move from
    ''' 27 to round tens, hundreds and thousands and then to values with zeros inside, such as 2010
    ''' and 2001.
    ''' </summary>
    Private Sub esercizio03()
        ' Only rounds 1 to 8 proceed, matching eserc(3) = 8 and the eight values in the Choose
        ' below.
        If ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3 And ActivityStep <> 4 And ActivityStep <> 5 And ActivityStep <> 6 And ActivityStep <> 7 And ActivityStep <> 8 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()
                Dim e1, e2 As Object
                e1 = "Scrivi il numero rappresentato dai blocchi aritmetici(per 8 volte)."
                e2 = "Dopo aver scritto nel cartellino in fondo il numero rappresentato dai blocchi aritmetici, premi il tasto 'Invio' della tastiera. Al posto del pulsante 'Continua' si può premere il tasto 'Invio' della tastiera."
                ' Only round 1 calls p_cons8; rounds 2 to 8 build the blocks and the text slot
                ' without a new prompt.
                If ActivityStep = 1 Then p_cons8(e1, 72, 18, 12, 0, True, e2, 3)
                Dim arisp, arispv As Object
                ' The answer is kept as a string for the typed comparison, while Val gives the
                ' number for the blocks; round 8's "2001" becomes 2001, two thousands and one unit
                ' with empty hundreds and tens.
                arisp = Choose(ActivityStep, "27", "20", "200", "210", "2000", "2100", "2010", "2001")
                arispv = Val(arisp)
                p_blocchi_mille_1(arispv)


                Dim coltx() = {Color.Black}
                Dim fonte As New Font("arial", 24 * HeightScale, FontStyle.Bold)
                Dim fonts() = {fonte}
                Dim ptx, hau, lung, posy, colsfo, tx As Object
                hau = {100}
                ptx = {50}
                lung = {430}
                ' The vertical position is 600 minus the slot's ptx value 50, giving 550.
                posy = {600 - ptx(0)}
                colsfo = {Color.White}
                ' The slot starts empty so the learner types the whole number.
                tx = {""}

                p_t1_10(ptx, hau, tx, lung, posy, colsfo, coltx, fonts)


                ' Focus is given to the first slot of TextSlotGroup1 before the wait starts, so
                ' typing lands there without a click.
                TextSlotGroup1(1).Focus()

                ' The string answer and the same slot are handed over together, so the check reads
                ' what is typed into that slot.
                att_scrivi_etich_t_3(arisp, False, TextSlotGroup1(1))

            Case Is > 1
                ' Later sub-steps pass Nothing as the answer but the same slot as setup did.
                att_scrivi_etich_t_3(Nothing, False, TextSlotGroup1(1))
        End Select
    End Sub


    ''' <summary>
    ''' Reverse of exercise 3: the number is shown in a label and the learner builds it by clicking
    ''' block zones, starting from an empty display.
    ''' </summary>
    Private Sub esercizio04()
        '46 40 400 310 3000 1200 3030 3003
        If ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3 And ActivityStep <> 4 And ActivityStep <> 5 And ActivityStep <> 6 And ActivityStep <> 7 And ActivityStep <> 8 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()
                Dim e1, e2, arisp As Object
                e1 = "Rappresenta con i blocchi aritmetici il numero scritto nell'etichetta (vedi istruzioni a fianco)."
                e2 = "Facendo clic sulle varie zone colorate si potranno aggiungere  o togliere dei blocchi aritmetici. Schiacciando il pulsante sinistro del mouse si aggiungerà un blocco, mentre schiacciando quello destro si toglierà. Quando si è finito di rappresentare il numero bisogna premere il tasto 'Invio' per sapere se è giusto o sbagliato (la consegna si ripropone per 8 volte)."

                If ActivityStep = 1 Then p_cons8(e1, 72, 18, 12, 0, True, e2, 3)


                ' Each target goes both into the label text and into the check, so what is shown
                ' and what is expected always match.
                arisp = Choose(ActivityStep, 46, 40, 400, 310, 3000, 1200, 3030, 3003)

                Dim ptx, hau, lung, posy, postyx, postxx, lcol, fonts, tx As Object

                ''''scale 1
                postxx = {2}
                postyx = {1}
                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {470}
                ' 598 minus the ptx value 45 gives a vertical position of 553.
                posy = {598 - ptx(0)}
                Dim coltx() = {Color.White}
                tx = {arisp}
                ApplyLabelLayout(ptx, hau, tx, lung, posy, coltx, fonts, postxx, postyx, lcol)


                ' Starting from zero blocks means the built number comes only from the learner's
                ' clicks.
                p_blocchi_mille_1(0)


                ' arisp is the value the built blocks are compared with; later sub-steps pass
                ' Nothing.
                att_blocc_mille_mod_ok(arisp, False)

            Case Is > 1
                att_blocc_mille_mod_ok(Nothing, False)
        End Select
    End Sub
    ''' <summary>
    ''' Shows a number as both label and blocks, asks for one more unit and then for the new number
    ''' typed in a slot; every start value ends in 9, so adding a unit always carries.
    ''' </summary>
    Private Sub esercizio05()
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) And ActivityStep <> 4 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()

                Dim e1, e2, arisp As Object
                e1 = "Aggiungi un'UNITA', poi premi 'Invio', infine scrivi il numero nel cartellino."
                e2 = "Facendo clic sulla zona delle unità avviene automaticamente il cambio della decina. Quando si è finito di rappresentare il numero bisogna premere il pulsante il tasto 'Invio' per sapere se è giusto o sbagliato. In seguito, bisogna scrivere il numero nel cartellino vuoto e premere nuovamente 'Invio' (la consegna si ripropone per 4 volte)."

                If ActivityStep = 1 Then p_cons8(e1, 72, 18, 12, 0, True, e2, 3)


                arisp = Choose(ActivityStep, 9, 139, 1239, 99)

                Dim ptx, hau, lung, posy, postyx, postxx, lcol, fonts, tx As Object
                ''''scale 1
                postxx = {2}
                postyx = {1}
                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {470}
                posy = {598 - ptx(0)}
                Dim coltx() = {Color.White}
                tx = {arisp}
                ' The label shows the starting number; the typed result goes into the narrower
                ' slot built next, 380 wide against the label's 470.
                ApplyLabelLayout(ptx, hau, tx, lung, posy, coltx, fonts, postxx, postyx, lcol)

                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {380}
                posy = {598 - ptx(0)}
                Dim colsfo() = {Color.White}
                tx = {""}
                ' The slot receives lcol, black, as its text colour, while the label above uses
                ' white for coltx.
                p_t1_10(ptx, hau, tx, lung, posy, colsfo, lcol, fonts)
                TextSlotGroup1(1).Focus()

                ' The blocks show the starting number; the learner adds the unit on top of it.
                p_blocchi_mille_1(arisp)
                Dim plus, rif2 As Object
                plus = 1
                ' Expected result is start plus step, added late-bound on Object values: 9+1=10,
                ' 139+1=140, 1239+1=1240, 99+1=100.
                rif2 = arisp + plus
                att_blocc_mille_agg_ok(rif2, False)

            Case Is > 1
                att_blocc_mille_agg_ok(0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Same flow as exercise 5 with a step of ten; every start value has 9 in the tens place, so
    ''' adding a ten always carries into the hundreds.
    ''' </summary>
    Private Sub esercizio06()
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) And ActivityStep <> 4 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()

                Dim e1, e2, arisp As Object
                e1 = "Aggiungi una DECINA, poi premi 'Invio', infine scrivi il numero nel cartellino."

                e2 = "Quando si è finito di rappresentare il numero bisogna premere il tasto 'Invio' per sapere se è giusto o sbagliato. In seguito, bisogna scrivere il numero nel cartellino vuoto e premere nuovamente 'Invio' (la consegna si ripropone per 4 volte)."

                If ActivityStep = 1 Then p_cons8(e1, 72, 18, 12, 0, True, e2, 3)


                arisp = Choose(ActivityStep, 299, 1299, 999, 2999)
                Dim ptx, hau, lung, posy, postyx, postxx, lcol, fonts, tx As Object

                ''''scale 1
                postxx = {2}
                postyx = {1}
                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {470}
                posy = {598 - ptx(0)}
                Dim coltx() = {Color.White}
                tx = {arisp}
                ApplyLabelLayout(ptx, hau, tx, lung, posy, coltx, fonts, postxx, postyx, lcol)


                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {380}
                posy = {598 - ptx(0)}
                Dim colsfo() = {Color.White}
                tx = {""}
                p_t1_10(ptx, hau, tx, lung, posy, colsfo, lcol, fonts)
                TextSlotGroup1(1).Focus()

                p_blocchi_mille_1(arisp)
                Dim plus, rif2 As Object
                plus = 10
                ' Expected results: 299+10=309, 1299+10=1309, 999+10=1009, 2999+10=3009.
                rif2 = arisp + plus
                att_blocc_mille_agg_ok(rif2, False)

            Case Is > 1
                att_blocc_mille_agg_ok(Nothing, False)
        End Select
    End Sub

    ''' <summary>
    ''' Same flow with a step of a hundred; the start values 990, 987, 999 and 2999 all have 9
    ''' hundreds, so the hundreds always carry into the thousands.
    ''' </summary>
    Private Sub esercizio07()
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) And ActivityStep <> 4 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()

                Dim e1, e2, arisp As Object
                e1 = "Aggiungi un CENTINAIO, poi premi 'Invio', infine scrivi il numero nel cartellino."

                e2 = "Quando si è finito di rappresentare il numero bisogna premere il pulsante 'Invio' per sapere se è giusto o sbagliato. In seguito, bisogna scrivere il numero nel cartellino vuoto e premere nuovamente 'Invio' (la consegna si ripropone per 4 volte)."

                If ActivityStep = 1 Then p_cons8(e1, 72, 18, 12, 0, True, e2, 3)


                arisp = Choose(ActivityStep, 990, 987, 999, 2999)
                Dim ptx, hau, lung, posy, postyx, postxx, lcol, fonts, tx As Object

                ''''scale 1
                postxx = {2}
                postyx = {1}
                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {470}
                posy = {598 - ptx(0)}
                Dim coltx() = {Color.White}
                tx = {arisp}
                ApplyLabelLayout(ptx, hau, tx, lung, posy, coltx, fonts, postxx, postyx, lcol)


                lcol = {Color.Black}
                ' This text slot uses a 24-point font and height 80, larger than the 18 and 70
                ' used by the slots in exercises 5 and 6.
                fonts = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                hau = {80}
                ptx = {45}
                lung = {380}
                posy = {598 - ptx(0)}
                Dim colsfo() = {Color.White}
                tx = {""}
                p_t1_10(ptx, hau, tx, lung, posy, colsfo, lcol, fonts)
                TextSlotGroup1(1).Focus()

                p_blocchi_mille_1(arisp)
                Dim plus, rif2 As Object
                plus = 100
                ' Expected results: 990+100=1090, 987+100=1087, 999+100=1099, 2999+100=3099.
                rif2 = arisp + plus
                att_blocc_mille_agg_ok(rif2, False)

            Case Is > 1
                att_blocc_mille_agg_ok(Nothing, False)
        End Select
    End Sub

    ''' <summary>
    ''' Same flow but removing a hundred, from 1400, 1000, 1050 and 1090.
    ''' </summary>
    Private Sub esercizio08()
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) And ActivityStep <> 4 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()

                Dim e1, e2, arisp, l1 As Object
                If ActivityStep = 1 Then e1 = "Togli un CENTINAIO, poi premi 'Invio', infine scrivi il numero nel cartellino."
                ' Round 2 starts at 1000, and its prompt adds how to remove a hundred: right-click
                ' the green hundreds zone.
                If ActivityStep = 2 Then e1 = "Togli un CENTINAIO, poi premi 'Invio', infine scrivi il numero nel cartellino. Per togliere un centinaio basta cliccare la zona delle centinaia cioè quella verde con il pulsante destro del mouse."
                If ActivityStep = 3 Then e1 = "Togli un CENTINAIO, poi premi 'Invio', infine scrivi il numero nel cartellino."
                ' Round 2 passes 12 instead of 18 as the third p_cons8 argument, the round with
                ' the longer prompt.
                If ActivityStep = 2 Then l1 = 12 Else l1 = 18
                e2 = "Quando si è finito di rappresentare il numero bisogna premere il pulsante 'Invio' per sapere se è giusto o sbagliato. In seguito, bisogna scrivere il numero nel cartellino vuoto e premere nuovamente 'Invio' (la consegna si ripropone per 4 volte)."
                ' Rounds 1 to 3 show a prompt; round 4, for which no e1 is set above, skips
                ' p_cons8.
                If ActivityStep < 4 Then p_cons8(e1, 72, l1, 12, 0, True, e2, 3)
                arisp = Choose(ActivityStep, 1400, 1000, 1050, 1090)

                Dim ptx, hau, lung, posy, postyx, postxx, lcol, fonts, tx As Object

                ''''scale 1
                postxx = {2}
                postyx = {1}
                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {470}
                posy = {598 - ptx(0)}
                Dim coltx() = {Color.White}
                tx = {arisp}
                ApplyLabelLayout(ptx, hau, tx, lung, posy, coltx, fonts, postxx, postyx, lcol)

                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {380}
                posy = {598 - ptx(0)}
                Dim colsfo() = {Color.White}
                tx = {""}
                p_t1_10(ptx, hau, tx, lung, posy, colsfo, lcol, fonts)

                p_blocchi_mille_1(arisp)

                Dim plus, rif2 As Object
                plus = -100
                ' Expected results: 1400-100=1300, 1000-100=900, 1050-100=950, 1090-100=990.
                rif2 = arisp + plus
                att_blocc_mille_agg_ok(rif2, False)

            Case Is > 1
                att_blocc_mille_agg_ok(Nothing, False)
        End Select
    End Sub
    ''' <summary>
    ''' Removes a ten from 220, 200, 1000 and 1004; all but the first need a borrow from a higher
    ''' place.
    ''' </summary>
    Private Sub esercizio09()
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) And ActivityStep <> 4 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()

                Dim e1, e2, arisp As Object
                e1 = "Togli una DECINA, poi premi 'Invio', infine scrivi il numero nel cartellino."

                e2 = "Quando si è finito di rappresentare il numero bisogna premere il pulsante 'Invio' per sapere se è giusto o sbagliato. In seguito, bisogna scrivere il numero nel cartellino vuoto e premere nuovamente 'Invio' (la consegna si ripropone per 4 volte)."

                If ActivityStep = 1 Then p_cons8(e1, 72, 18, 12, 0, True, e2, 3)


                arisp = Choose(ActivityStep, 220, 200, 1000, 1004)

                Dim ptx, hau, lung, posy, postyx, postxx, lcol, fonts, tx As Object

                ''''scale 1
                postxx = {2}
                postyx = {1}
                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {470}
                posy = {598 - ptx(0)}
                Dim coltx() = {Color.White}
                tx = {arisp}
                ApplyLabelLayout(ptx, hau, tx, lung, posy, coltx, fonts, postxx, postyx, lcol)

                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {380}
                posy = {598 - ptx(0)}
                Dim colsfo() = {Color.White}
                tx = {""}
                ' No new lcol is set here, so the slot reuses the black lcol given to the label
                ' layout above.
                p_t1_10(ptx, hau, tx, lung, posy, colsfo, lcol, fonts)

                p_blocchi_mille_1(arisp)

                Dim plus, rif2 As Object
                plus = -10
                ' Expected results: 220-10=210, 200-10=190, 1000-10=990, 1004-10=994.
                rif2 = arisp + plus
                att_blocc_mille_agg_ok(rif2, False)

            Case Is > 1
                att_blocc_mille_agg_ok(Nothing, False)
        End Select
    End Sub
    ''' <summary>
    ''' Removes a unit from 7, 50, 1400 and 1000; the last three end in 0 and need a borrow.
    ''' </summary>
    Private Sub esercizio10()
        If (ActivityStep <> 1 And ActivityStep <> 2 And ActivityStep <> 3) And ActivityStep <> 4 Then Exit Sub
        Select Case sotto_es
            Case 1
                Dim esito, esito2 As Object
                esito = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                esito2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If esito <> "inizio" Then Exit Sub

                ExerciseEngine.scarica_es()

                Dim e1, e2, arisp As Object
                e1 = "Togli un' UNITA', poi premi 'Invio', infine scrivi il numero nel cartellino."

                e2 = "Quando si è finito di rappresentare il numero bisogna premere il pulsante 'Invio' per sapere se è giusto o sbagliato. In seguito, bisogna scrivere il numero nel cartellino vuoto e premere nuovamente 'Invio' (la consegna si ripropone per 4 volte)."
                If ActivityStep = 1 Then p_cons8(e1, 72, 18, 12, 0, True, e2, 3)


                arisp = Choose(ActivityStep, 7, 50, 1400, 1000)
                Dim ptx, hau, lung, posy, postyx, postxx, lcol, fonts, tx As Object

                ''''scale 1
                postxx = {2}
                postyx = {1}
                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {470}
                posy = {598 - ptx(0)}
                Dim coltx() = {Color.White}
                tx = {arisp}
                ApplyLabelLayout(ptx, hau, tx, lung, posy, coltx, fonts, postxx, postyx, lcol)


                lcol = {Color.Black}
                fonts = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                hau = {70}
                ptx = {45}
                lung = {380}
                posy = {598 - ptx(0)}
                Dim colsfo() = {Color.White}
                tx = {""}
                p_t1_10(ptx, hau, tx, lung, posy, colsfo, lcol, fonts)

                p_blocchi_mille_1(arisp)

                Dim plus, rif2 As Object
                plus = -1
                ' Expected results: 7-1=6, 50-1=49, 1400-1=1399, 1000-1=999.
                rif2 = arisp + plus
                att_blocc_mille_agg_ok(rif2, False)

            Case Is > 1
                att_blocc_mille_agg_ok(Nothing, False)
        End Select
    End Sub
    ''' <summary>
    ''' Empty body; prep_int gives exercises 11 and 12 zero rounds.
    ''' </summary>
    Private Sub esercizio11()
    End Sub
    Private Sub esercizio12()
    End Sub

    ''' <summary>
    ''' Entry point: whether MainForm.BackButton is visible decides between preparing the screen and
    ''' clearing and resuming the current exercise.
    ''' </summary>
    Public Sub inizio()
        ' Select Case over a Boolean comparison, so False and True are the only two cases.
        Select Case ((MainForm.BackButton.Visible = True))
            Case False
                ExercisePrep.p_schermo()
            Case True
                ' n_intervento is cleared before scarica_tutto and ritorno run, so the resumed
                ' exercise starts from 0.
                n_intervento = 0
                ExerciseEngine.scarica_tutto()
                ritorno()

        End Select
    End Sub

    ''' <summary>
    ''' Sets the round count of each exercise and resets every position counter before
    ''' ExercisePrep.prep_intervento runs, so work starts at exercise 1, round 1, sub-step 1 with no
    ''' attempts.
    ''' </summary>
    Public Sub prep_int()
        ' Each count equals the highest ActivityStep its exercise's guard accepts: 4, 3, 8, 8,
        ' then 4 for exercises 5 to 10.
        eserc(1) = 4
        eserc(2) = 3
        eserc(3) = 8
        eserc(4) = 8
        eserc(5) = 4
        eserc(6) = 4
        eserc(7) = 4
        eserc(8) = 4
        eserc(9) = 4
        eserc(10) = 4
        eserc(11) = 0
        eserc(12) = 0
        ' 12 - 2 = 10 leaves the two empty exercises out of the count used by ritorno.
        ult_eserc = 12 - 2
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ExercisePrep.prep_intervento()
    End Sub
    ''' <summary>
    ''' Public entry that runs the private ritorno, so outside code can resume the current exercise.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    ''' <summary>
    ''' Updates the remaining-exercise label, then dispatches on esercx; a value outside 1 to 12
    ''' runs no exercise but still updates the label.
    ''' </summary>
    Private Sub ritorno()
        ' With ult_eserc at 10, esercx = 1 shows 9 and esercx = 10 shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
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
