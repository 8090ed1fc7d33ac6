''' <summary>
''' Runs eight bar-chart exercises. The first three show a finished chart with question labels and
''' the expected answers; the next five have the user raise each bar to a listed value, one bar per
''' step. ritorno picks the exercise from esercx, and each exercise then branches on the shared
''' counters ActivityStep and sotto_es, building its screen only when memorizza returns "inizio".
''' prep_int sets the state that dispatch reads: the step count of each exercise in eserc, ult_eserc
''' and every counter reset to the start, before it calls ExercisePrep.prep_intervento. inizio (when
''' BackButton is visible) and ritorno_int also end in the same dispatch, and exercises 9 to 12 have
''' empty bodies with a step count of zero.
''' </summary>
Module BarChartReadingExercises

    ''' <summary>
    ''' Reading exercise: draws a five-bar chart of family sizes, places four yellow question labels
    ''' beside it and passes the expected answers on. All of it happens at ActivityStep 1. sotto_es
    ''' = 1 builds the screen, and any higher sotto_es calls att_scrivi_tab_mezzo_t_6 with every
    ''' argument zero.
    ''' </summary>
    Private Sub esercizio01()
        ' Every name on these lines is Object. The first two Dim lines have no As clause, and in
        ' the last three the As Object covers every name listed before it. This lets one name
        ' change shape between calls: fr is 90 for the chart and then a one-element Int32 array
        ' for the labels.
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim sfonde, spessore_riq, tip, larg, alt, spess, tipo, dim_car, car
        Dim tav, fr, t_r, tavole As Object
        Dim sf, bg, interl, font, col_scr As Object
        Dim xx, yy, sfo, font_car, col_car As Object

        If ActivityStep = 1 Then


            If sotto_es = 1 Then

                ' memorizza is called twice, with True in different optional slots (twelfth and
                ' fourteenth). Only the first result decides whether the screen is built, and
                ' v_graf is replaced by ResultTable before it is passed on.
                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                Dim v_graf As Object = memorizza(, , , , , , , , , , , , , True)
                ' Setup runs only when memorizza returns "inizio"; for any other value this method
                ' does nothing more on this call.
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Questo grafico (istogramma) ci dice da quanti componenti sono costituite le famiglie di Luca, Matteo, Giulia ecc." & " Osservalo bene e rispondi alle domande dei cartellini gialli." & " Premi '" & "Invio" & " dopo ogni risposta."
                    bloc = spieg_scrivi_tab_t_3
                    ' The reading exercises pass 12, 9 and the spieg_scrivi_tab_t_3 block to
                    ' p_cons8. At step 1 the building exercises pass 10, 0 and an empty string in
                    ' those places.
                    p_cons8(txt, 100, 12, 12, 9, True, bloc, 3)
                    Dim cx, cy, dx, dy, v As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    fr = 90
                    lx = 50
                    ' Bar values in chart order: Luca 3, Matteo 4, Giulia 6, Marco 3, Sara 5. They
                    ' line up by index with bg and tavole, which all have five entries, and the
                    ' answers registered below are read from these numbers.
                    sfonde = New Int32() {3, 4, 6, 3, 5}
                    r_x = 50
                    r_y = 400
                    ' sfo equals the largest value in sfonde (6). Exercise 2 keeps the same
                    ' pairing with 12, and exercise 3 uses 10 for a largest value of 9.62.
                    sfo = 6
                    larg = 40 : spess = 0
                    spessore_riq = 1
                    tip = 12
                    bg = New Object() {cx, cy, dx, dy, v}
                    tavole = New String() {"Luca", "Matteo", "Giulia", "Marco", "Sara"}
                    interl = 12
                    ' p_graf takes thirteen positional arguments. The building exercises pass
                    ' differently named locals in the same slots, so a slot's meaning comes from
                    ' its position, not from the variable name used here.
                    p_graf(fr, sfonde, lx, r_x, r_y, bg, tavole, sfo, larg, spess, interl, tip, spessore_riq)

                    fr = New Int32() {550}
                    dim_car = New Int32() {30}
                    ' The last two arguments, 4 and 1, multiply to the four questions in tav. The
                    ' building exercises keep the same match: 3 × 2 for six data rows, 2 × 2 for
                    ' four.
                    r_x = calc_posx(2, 68, 4, 1) : r_y = calc_posy(450, 35, 4, 1)
                    ' The labels are coloured yellow, which matches the "cartellini gialli" the
                    ' instruction text asks the user to answer.
                    col_car = New Color() {Color.Yellow}
                    tav = New String() {"La famiglia più numerosa è quella di ...", "Le famiglie meno numerose sono quelle di Luca e di ...", "Quanti sono i componenti della famiglia di Giulia?    ..", "Quanti sono i componenti della famiglia di Sara?     .."}
                    font_car = New Int32() {12}
                    PrepareLabels7Bis(dim_car, fr, r_x, r_y, tav, font_car, col_car)


                    ' Expected answers, one per question in tav and in the same order: the largest
                    ' family, the other smallest family besides Luca, then Giulia's and Sara's
                    ' counts taken from the bar values.
                    tav = New String() {"Giulia", "Marco", "6", "5"}
                    ' sfonde is reused here for the question numbers 1 to 4; it no longer holds
                    ' the bar values passed to p_graf above.
                    sfonde = New Int32() {1, 2, 3, 4}
                    v_graf = ResultTable
                    ' Each bloc entry equals the text that follows the first ".." in the matching
                    ' question. In "quella di ..." that leaves a trailing "." for the first two
                    ' questions, while the last two end right after ".." and get an empty string.
                    bloc = New String() {".", ".", "", ""}
                    interl = New Int32() {2, 2, 2, 2}
                    att_scrivi_tab_mezzo_t_6(tav, sfonde, v_graf, bloc, interl, True)

                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps make the same call with every argument zero, so no questions or
                ' answers are supplied again.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same reading layout as exercise 1, applied to a four-bar chart of mothers' jobs. Only the
    ''' text, values, colour count, bar settings and answers differ.
    ''' </summary>
    Private Sub esercizio02()
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim sfonde, spessore_riq, tip, larg, alt, spess, tipo, dim_car, car
        Dim tav, fr, t_r, tavole As Object
        Dim sf, bg, interl, font, col_scr As Object
        Dim xx, yy, sfo, font_car, col_car As Object

        If ActivityStep = 1 Then


            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                Dim v_graf As Object = memorizza(, , , , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Nella classe di Antonio gli alunni hanno svolto un'indagine riguardante la professione esercitata dalle loro mamme ed hanno rappresentato la situazione con questo grafico (istogramma). Osservalo bene e rispondi alle domande dei cartellini gialli." & " Premi '" & "Invio" & " dopo ogni risposta."
                    bloc = spieg_scrivi_tab_t_3
                    p_cons8(txt, 100, 12, 12, 9, True, bloc, 3)
                    Dim cx, cy, dx, dy, v As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    fr = 120
                    lx = 50
                    ' Counts per job in tavole order: casalinga 12, impiegata 3, professionista 2,
                    ' operaia 7. sfo = 12 matches the largest, and bg drops to four colours for
                    ' four bars.
                    sfonde = New Int32() {12, 3, 2, 7}
                    r_x = 50
                    r_y = 400
                    sfo = 12
                    larg = 22 : spess = 0
                    spessore_riq = 1
                    tip = 10
                    bg = New Object() {cx, cy, dx, dy}
                    tavole = New String() {"casalinga", "impiegata", "professionista", "operaia"}
                    interl = 10
                    p_graf(fr, sfonde, lx, r_x, r_y, bg, tavole, sfo, larg, spess, interl, tip, spessore_riq)

                    fr = New Int32() {550}
                    dim_car = New Int32() {30}
                    r_x = calc_posx(2, 68, 4, 1) : r_y = calc_posy(450, 35, 4, 1)
                    col_car = New Color() {Color.Yellow}
                    tav = New String() {"La professione più diffusa è quella di ...", "Il lavoro meno diffuso tra le mamme è quello di ...", "Quante sono le mamme casalinghe?    ..", "Quante sono le mamme impiegate?     .."}
                    font_car = New Int32() {12}
                    PrepareLabels7Bis(dim_car, fr, r_x, r_y, tav, font_car, col_car)


                    ' The answers follow from sfonde: 12 is the maximum (casalinga), 2 the minimum
                    ' (professionista), and the counts asked for are 12 and 3.
                    tav = New String() {"casalinga", "professionista", "12", "3"}
                    sfonde = New Int32() {1, 2, 3, 4}
                    v_graf = ResultTable
                    bloc = New String() {".", ".", "", ""}
                    interl = New Int32() {2, 2, 2, 2}
                    att_scrivi_tab_mezzo_t_6(tav, sfonde, v_graf, bloc, interl, True)

                End If
            ElseIf sotto_es > 1 Then
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reading exercise on mountain heights. The real metre values are scaled down before drawing,
    ''' and the answer flow matches exercises 1 and 2.
    ''' </summary>
    Private Sub esercizio03()
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim sfonde, spessore_riq, tip, larg, alt, spess, tipo, dim_car, car
        Dim tav, fr, t_r, tavole As Object
        Dim sf, bg, interl, font, col_scr As Object
        Dim xx, yy, sfo, font_car, col_car As Object

        If ActivityStep = 1 Then


            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                Dim v_graf As Object = memorizza(, , , , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Questo istogramma rappresenta l'altezza di alcuni monti dell'Italia. Osservalo bene e completa le frasi dei cartellini gialli." & " Premi '" & "Invio" & " dopo ogni risposta."
                    bloc = spieg_scrivi_tab_t_3
                    p_cons8(txt, 100, 12, 12, 9, True, bloc, 3)
                    Dim cx, cy, dx, dy, v As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    ' This must be set before sfonde because it is the divisor there. It also
                    ' fills p_graf's thirteenth slot, which exercises 1 and 2 set to 1 and
                    ' exercise 5 sets to 500 through tipo.
                    spessore_riq = 500
                    fr = 120
                    lx = 50
                    ' Heights divided by 500 give the bar values: 4810/500 = 9.62, 3899/500 =
                    ' 7.798, 3269/500 = 6.538 and 2795/500 = 5.59, so the tallest stays under sfo
                    ' = 10. The array is Object because the quotients are Double.
                    sfonde = New Object() {4810 / spessore_riq, 3899 / spessore_riq, 3269 / spessore_riq, 2795 / spessore_riq}
                    r_x = 50
                    r_y = 350
                    sfo = 10
                    larg = 22 : spess = 0
                    tip = 10
                    bg = New Object() {cx, cy, dx, dy}
                    tavole = New String() {"M. Bianco", "Ortles", "Etna", "Maiella"}
                    interl = 10
                    p_graf(fr, sfonde, lx, r_x, r_y, bg, tavole, sfo, larg, spess, interl, tip, spessore_riq)

                    fr = New Int32() {550}
                    dim_car = New Int32() {30}
                    r_x = calc_posx(2, 68, 4, 1) : r_y = calc_posy(450, 35, 4, 1)
                    col_car = New Color() {Color.Yellow}
                    tav = New String() {"Il momte più alto è il Monte ...", "Il monte più basso è la ...", "L'altezza del M. Bianco è di .. metri. (4810 - 3899 - 3269)", "L'altezza dell'Etna è di .. metri. (4810 - 3899 - 3269)"}
                    font_car = New Int32() {12}
                    PrepareLabels7Bis(dim_car, fr, r_x, r_y, tav, font_car, col_car)


                    ' The first two answers are single words taken from the chart names ("Bianco"
                    ' from "M. Bianco"). The two heights are the unscaled metres, not the bar
                    ' values.
                    tav = New String() {"Bianco", "Maiella", "4810", "3269"}
                    sfonde = New Int32() {1, 2, 3, 4}
                    v_graf = ResultTable
                    ' The last two suffixes repeat word for word the text after ".." in the
                    ' matching questions, the same rule as exercise 1's bloc. Editing a question
                    ' therefore means editing its entry here too.
                    bloc = New String() {".", ".", " metri. (4810 - 3899 - 3269)", " metri. (4810 - 3899 - 3269)"}
                    interl = New Int32() {2, 2, 2, 2}
                    att_scrivi_tab_mezzo_t_6(tav, sfonde, v_graf, bloc, interl, True)

                End If
            ElseIf sotto_es > 1 Then
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Building exercise: step 1 draws a six-bar chart and a data list, and steps 2 to 7 each ask
    ''' for one bar in left-to-right order. prep_int sets eserc(4) = 7, which is one intro step plus
    ''' one per bar.
    ''' </summary>
    Private Sub esercizio04()
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim spessore_riq, larg, alt, spess, tipo, dim_car, car
        Dim tip, sfo, tavole As Object

        ' The intro step sets up only text, chart and data list. It then calls att_niente on both
        ' the first and later sub-steps, whereas steps 2 to 7 call att_graf_ok.
        If ActivityStep = 1 Then
            If sotto_es = 1 Then


                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "In questo grafico si vuole rappresentare il numero di componenti della famiglia di alcuni bambini. I dati sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi '" & "Invio" & "' e segui le istruzioni che appariranno."
                    bloc = ""
                    p_cons8(txt, 100, 12, 10, 0, True, bloc, 3)

                    Dim cx, cy, dx, dy, v, z As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    z = Color.Cyan
                    lx = 80
                    spess = 50
                    ' One 1/2 entry per bar, six in all like colore_car and tavole. It fills the
                    ' second p_graf slot, where the reading exercises put their bar values.
                    spessore_riq = New Double() {1 / 2, 1 / 2, 1 / 2, 1 / 2, 1 / 2, 1 / 2}
                    ly = 50
                    car = 400
                    tip = 6
                    larg = 40 : alt = 0
                    tipo = 1
                    dim_car = 12
                    colore_car = New Object() {cx, cy, dx, dy, v, z}
                    tavole = New String() {"Luca", "Matteo", "Giulia", "Marco", "Sara", "Paolo"}
                    spessore = 12

                    ' Apart from the first two slots, the values match exercise 1's call position
                    ' by position (50, 50, 400, colours, names, 6, 40, 0, 12, 12, 1). The targets
                    ' given to att_graf_ok later are the listed values divided by the last slot: 1
                    ' here, 500 in exercise 5, 10 in exercise 7 and 5 in exercise 8.
                    p_graf(lx, spessore_riq, spess, ly, car, colore_car, tavole, tip, larg, alt, dim_car, spessore, tipo)
                    Dim tx As Object
                    font_la = New Int32() {25}
                    ' lx now becomes a one-element array for the data list. The 80 above has
                    ' already gone to p_graf, and steps 2 to 7 assign 80 again in their own calls.
                    lx = New Int32() {150}
                    tx = New String() {"Luca    = 3", "Matteo  = 4", "Giulia  = 6", "Marco   = 3", "Sara    = 5", "Paolo   = 4"}
                    Dim t_r, font, lar As Object
                    ' The last two arguments, 3 and 2, multiply to the six rows of tx. Exercises 7
                    ' and 8 use 2 and 2 for four rows.
                    t_r = calc_posx(100, 300, 3, 2) : lar = calc_posy(450, 28, 3, 2)
                    ' The size is scaled by HeightScale. Courier New is monospaced, so the
                    ' space-padded names in tx line up their "=" signs.
                    font = New Font() {New Font("courier new", 14 * (HeightScale), FontStyle.Bold)}
                    Dim str, col_car, col_scr As Object
                    str = New Int32() {1}
                    col_car = New Int32(0) {}
                    col_scr = New Color() {Color.Black}
                    Dim col_font As Object = New Color() {Color.Transparent}
                    ApplyCompactLabelLayout(font_la, lx, tx, t_r, lar, font, str, col_car, col_scr, col_font)
                    att_niente()

                End If
            ElseIf sotto_es > 1 Then
                att_niente()
            End If

        ElseIf ActivityStep = 2 Then 'LUCA

            ' First bar: the full instructions go through p_cons3 with the spieg_graf_ok block,
            ' and att_graf_ok gets True as its eighth argument. The later bars pass False there.
            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Rappresenta sul grafico il primo dato cioè quello relativo a Luca alzando la colonnina verde fino che raggiunge il 3 che sono i componenti della sua famiglia e poi premi '" & "Invio" & "' (per alzare le colonnine leggi le spiegazioni a fianco)."
                    bloc = spieg_graf_ok
                    p_cons3(txt, bloc, 2)
                    ' l1_t is indexed by ActivityStep + 12, so steps 2 to 7 colour elements 14 to
                    ' 19, one per bar. Exercises 5 to 8 use offsets 15, 13, 13 and 16.
                    l1_t(ActivityStep + 12).ForeColor = Color.Cyan
                    lx = 80
                    tip = 50
                    car = 400
                    ' sfo = 6, larg = 40 and lx = 80 repeat what step 1 gave p_graf, and alt = 6
                    ' equals the bar count. Exercises 5 to 8 keep the same pairing: sfo 10, 8, 9,
                    ' 12 with 5, 5, 4, 4 bars.
                    sfo = 6
                    alt = 6
                    larg = 40
                    spess = 1
                    ' Target for Luca, from "Luca = 3" in the data list; with a step value of 1 it
                    ' needs no scaling.
                    r_x = 3
                    ' tip = 50 and car = 400 reuse the 50 and 400 placed in p_graf's fourth and
                    ' fifth slots at step 1. r_x is the target and spess the bar number.
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, True, lx)
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass all zeros to att_graf_ok, so no new bar or target is
                ' supplied.
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        ElseIf ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 OrElse ActivityStep = 7 Then 'MATTEO giulia marco sara

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt As Object
                    txt = "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    ' The two conditions together cover every step from 3 to 7. Step 3 gets the
                    ' full instruction for the remaining bars, and each later step gets the short
                    ' prompt.
                    If ActivityStep = 3 Then txt = "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep > 3 Then txt = "Ora rappresenta il prossimo dato."

                    ' p_cons2 takes only the text and True, without the explanation block passed
                    ' to p_cons3 at step 2.
                    p_cons2(txt, True)
                    l1_t(ActivityStep + 12).ForeColor = Color.Cyan
                    lx = 80
                    tip = 50
                    car = 400
                    sfo = 6
                    alt = 6
                    larg = 40
                    ' Bar number from the step: step 3 gives bar 2 (Matteo) and step 7 gives bar 6
                    ' (Paolo); step 2 sets 1 directly.
                    spess = ActivityStep - 1
                    ' Choose is 1-based, so ActivityStep - 2 maps step 3 to the first value. The
                    ' values are 4 Matteo, 6 Giulia, 3 Marco, 5 Sara and 4 Paolo, the same numbers
                    ' as in tx.
                    r_x = Choose(ActivityStep - 2, 4, 6, 3, 5, 4)
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, False, lx)
                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Building exercise on five mountain heights. It follows the same step flow as exercise 4, but
    ''' each height is entered as metres divided by 500.
    ''' </summary>
    Private Sub esercizio05()
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim spessore_riq, larg, alt, spess, tipo, dim_car, car
        Dim tip, sfo, tavole As Object

        If ActivityStep = 1 Then
            If sotto_es = 1 Then


                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "In questo grafico si vuole rappresentare l'altitudine di alcuni monti dell'Italia. I dati sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi '" & "Invio" & "' e segui le istruzioni che appariranno."
                    bloc = ""
                    p_cons8(txt, 100, 12, 10, 0, True, bloc, 3)

                    Dim cx, cy, dx, dy, v, z As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    z = Color.Cyan
                    lx = 90
                    spess = 50
                    spessore_riq = New Double() {1 / 2, 1 / 2, 1 / 2, 1 / 2, 1 / 2}
                    ly = 50
                    car = 400
                    tip = 10
                    larg = 28 : alt = 0
                    ' tipo = 500 in the last p_graf slot matches the divisor used for the targets
                    ' below, for example 3342 / 500 = 6.684.
                    tipo = 500
                    dim_car = 12
                    colore_car = New Object() {cx, cy, dx, dy, v}
                    tavole = New String() {"Marmolada", "Ortles", "Etna", "Maiella", "M.Bianco"}
                    spessore = 12

                    p_graf(lx, spessore_riq, spess, ly, car, colore_car, tavole, tip, larg, alt, dim_car, spessore, tipo)
                    Dim tx As Object
                    font_la = New Int32() {25}
                    lx = New Int32() {250}
                    ' The empty sixth entry pads the five data rows to the 3 × 2 count passed to
                    ' calc_posx and calc_posy.
                    tx = New String() {"Marmolada = 3342", "Ortles    = 3899", "Etna      = 3269", "Maiella   = 2795", "M.Bianco  = 4810", ""}
                    Dim t_r, font, lar As Object
                    t_r = calc_posx(50, 300, 3, 2) : lar = calc_posy(450, 28, 3, 2)
                    font = New Font() {New Font("courier new", 14 * (HeightScale), FontStyle.Bold)}
                    Dim str, col_car, col_scr As Object
                    str = New Int32() {1}
                    col_car = New Int32(0) {}
                    col_scr = New Color() {Color.Black}
                    Dim col_font As Object = New Color() {Color.Transparent}
                    ApplyCompactLabelLayout(font_la, lx, tx, t_r, lar, font, str, col_car, col_scr, col_font)

                    att_niente()

                End If
            ElseIf sotto_es > 1 Then
                att_niente()
            End If

        ElseIf ActivityStep = 2 Then 'Marmolada

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Rappresenta sul grafico il primo dato cioè quello relativo alla Marmolada alzando la colonnina verde fino che raggiunge il 3342(errore=200m)  e poi premi '" & "Invio" & "' (per alzare le colonnine leggi le spiegazioni a fianco)."
                    bloc = spieg_graf_ok
                    p_cons3(txt, bloc, 2)
                    ' With offset 15, steps 2 to 6 colour l1_t elements 17 to 21.
                    l1_t(ActivityStep + 15).ForeColor = Color.Cyan
                    lx = 90
                    tip = 50
                    car = 400
                    sfo = 10
                    alt = 5
                    larg = 28
                    spess = 1
                    ' Marmolada's 3342 m from tx divided by the 500 step gives 6.684.
                    r_x = 6.684
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, True, lx)

                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        ElseIf ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then 'ortles  etna  maiella M.bianco

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt As Object
                    txt = "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep = 3 Then txt = "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep > 3 Then txt = "Ora rappresenta il prossimo dato."

                    p_cons2(txt, True)
                    l1_t(ActivityStep + 15).ForeColor = Color.Cyan
                    lx = 90
                    tip = 50
                    car = 400
                    sfo = 10
                    alt = 5
                    larg = 28
                    spess = ActivityStep - 1
                    ' The remaining targets in chart order, each metre value over 500: Ortles 3899
                    ' → 7.798, Etna 3269 → 6.538, Maiella 2795 → 5.59, M.Bianco 4810 → 9.62. The
                    ' largest stays under sfo = 10.
                    r_x = Choose(ActivityStep - 2, 7.798, 6.538, 5.59, 9.62)
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, False, lx)
                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Building exercise on car brands with unscaled counts. Its structure is the same as exercise
    ''' 4, but with five bars.
    ''' </summary>
    Private Sub esercizio06()
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim spessore_riq, larg, alt, spess, tipo, dim_car, car
        Dim tip, sfo, tavole As Object

        If ActivityStep = 1 Then
            If sotto_es = 1 Then


                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Gli alunni di IV B hanno svolto un'indagine sulla marca dell'automobile posseduta dai loro papà. I dati sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi '" & "Invio" & "' e segui le istruzioni che appariranno."
                    bloc = ""
                    p_cons8(txt, 100, 12, 10, 0, True, bloc, 3)

                    Dim cx, cy, dx, dy, v, z As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    z = Color.Cyan
                    lx = 95
                    spess = 50
                    spessore_riq = New Double() {1 / 2, 1 / 2, 1 / 2, 1 / 2, 1 / 2}
                    ly = 50
                    car = 400
                    tip = 8
                    larg = 35 : alt = 0
                    ' A step of 1 means the targets are the raw counts: Peugeot 4, Fiat 8, and so
                    ' on.
                    tipo = 1
                    dim_car = 10
                    colore_car = New Object() {cx, cy, dx, dy, v}
                    tavole = New String() {"Peugeot", "Fiat", "Alfa Romeo", "Renault", "altre"}
                    spessore = 10

                    p_graf(lx, spessore_riq, spess, ly, car, colore_car, tavole, tip, larg, alt, dim_car, spessore, tipo)
                    Dim tx As Object
                    font_la = New Int32() {25}
                    lx = New Int32() {250}
                    ' Same padding as exercise 5: five rows plus an empty one fill the 3 × 2
                    ' layout.
                    tx = New String() {"Peugeot     = 4", "Fiat        = 8", "Alfa Romeo  = 2", "Renault     = 3", "altre       = 5", ""}
                    Dim t_r, font, lar As Object
                    t_r = calc_posx(50, 300, 3, 2) : lar = calc_posy(450, 28, 3, 2)
                    font = New Font() {New Font("courier new", 14 * (HeightScale), FontStyle.Bold)}
                    Dim str, col_car, col_scr As Object
                    str = New Int32() {1}
                    col_car = New Int32(0) {}
                    col_scr = New Color() {Color.Black}
                    Dim col_font As Object = New Color() {Color.Transparent}
                    ApplyCompactLabelLayout(font_la, lx, tx, t_r, lar, font, str, col_car, col_scr, col_font)

                    att_niente()

                End If
            ElseIf sotto_es > 1 Then
                att_niente()
            End If

        ElseIf ActivityStep = 2 Then 'Peugeot

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Rappresenta sul grafico il primo dato cioè quello relativo alle Peugeot alzando la colonnina verde fino che raggiunge il 4  e poi premi '" & "Invio" & "' (per alzare le colonnine leggi le spiegazioni a fianco)."
                    bloc = spieg_graf_ok
                    p_cons3(txt, bloc, 2)
                    ' With offset 13, steps 2 to 6 colour l1_t elements 15 to 19.
                    l1_t(ActivityStep + 13).ForeColor = Color.Cyan
                    lx = 95
                    tip = 50
                    car = 400
                    ' sfo = 8 equals the largest count (Fiat 8) and the value p_graf got as tip at
                    ' step 1.
                    sfo = 8
                    alt = 5
                    larg = 35
                    spess = 1
                    r_x = 4
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, True, lx)

                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        ElseIf ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then 'fiat  renault  altre

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt As Object
                    txt = "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep = 3 Then txt = "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep > 3 Then txt = "Ora rappresenta il prossimo dato."

                    p_cons2(txt, True)
                    l1_t(ActivityStep + 13).ForeColor = Color.Cyan
                    lx = 95
                    tip = 50
                    car = 400
                    sfo = 8
                    alt = 5
                    larg = 35
                    spess = ActivityStep - 1
                    ' Step 3 → 8 (Fiat), 4 → 2 (Alfa Romeo), 5 → 3 (Renault), 6 → 5 (altre).
                    r_x = Choose(ActivityStep - 2, 8, 2, 3, 5)
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, False, lx)
                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Building exercise on how pupils travel to school, with four bars and counts divided by 10.
    ''' </summary>
    Private Sub esercizio07()
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim spessore_riq, larg, alt, spess, tipo, dim_car, car
        Dim tip, sfo, tavole As Object

        If ActivityStep = 1 Then
            If sotto_es = 1 Then


                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Sara ha fatto un'indagine chiedendo a tutti gli alunni della sua scuola con quale mezzo, normalmente, si recano a scuola la mattina. I dati sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi '" & "Invio" & "' e segui le istruzioni che appariranno."
                    bloc = ""
                    p_cons8(txt, 100, 12, 10, 0, True, bloc, 3)

                    Dim cx, cy, dx, dy, v, z As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    z = Color.Cyan
                    lx = 100
                    spess = 50
                    spessore_riq = New Double() {1 / 2, 1 / 2, 1 / 2, 1 / 2}
                    ly = 50
                    car = 400
                    tip = 9
                    larg = 30 : alt = 0
                    ' tipo = 10, so each listed count is entered below as count / 10.
                    tipo = 10
                    dim_car = 10
                    colore_car = New Object() {cx, cy, dx, dy}
                    tavole = New String() {"pulmino", "piedi", "automobile.", "bicicletta."}
                    spessore = 10

                    p_graf(lx, spessore_riq, spess, ly, car, colore_car, tavole, tip, larg, alt, dim_car, spessore, tipo)
                    Dim tx As Object
                    font_la = New Int32() {25}
                    lx = New Int32() {250}
                    tx = New String() {"pulmino     = 45", "piedi       = 90", "automobile  = 80", "bicicletta  = 35"}
                    Dim t_r, font, lar As Object
                    ' 2 × 2 covers the four rows of tx, so no padding entry is needed.
                    t_r = calc_posx(50, 300, 2, 2) : lar = calc_posy(450, 28, 2, 2)
                    font = New Font() {New Font("courier new", 14 * (HeightScale), FontStyle.Bold)}
                    Dim str, col_car, col_scr As Object
                    str = New Int32() {1}
                    col_car = New Int32(0) {}
                    col_scr = New Color() {Color.Black}
                    Dim col_font As Object = New Color() {Color.Transparent}
                    ApplyCompactLabelLayout(font_la, lx, tx, t_r, lar, font, str, col_car, col_scr, col_font)

                    att_niente()

                End If
            ElseIf sotto_es > 1 Then
                att_niente()
            End If

        ElseIf ActivityStep = 2 Then 'pulmino

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Rappresenta sul grafico il primo dato cioè quello relativo ai bambini che vengono con il pulmino alzando la colonnina verde fino che raggiunge il 45  e poi premi '" & "Invio" & "' (per alzare le colonnine leggi le spiegazioni a fianco)."
                    bloc = spieg_graf_ok
                    p_cons3(txt, bloc, 2)
                    l1_t(ActivityStep + 13).ForeColor = Color.Cyan
                    lx = 100
                    tip = 50
                    car = 400
                    sfo = 9
                    alt = 4
                    larg = 30
                    spess = 1
                    ' 45 pupils by minibus divided by the step of 10.
                    r_x = 4.5
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, True, lx)

                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        ElseIf ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then 'piedi  automobile bici

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt As Object
                    txt = "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep = 3 Then txt = "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep > 3 Then txt = "Ora rappresenta il prossimo dato."

                    p_cons2(txt, True)
                    l1_t(ActivityStep + 13).ForeColor = Color.Cyan
                    lx = 100
                    tip = 50
                    car = 400
                    sfo = 9
                    alt = 4
                    larg = 30
                    spess = ActivityStep - 1
                    ' Step 3 → 9.0 (piedi 90), 4 → 8.0 (automobile 80), 5 → 3.5 (bicicletta 35).
                    ' prep_int gives this exercise eserc(7) = 5, one intro step plus four bars.
                    r_x = Choose(ActivityStep - 2, 9.0, 8.0, 3.5)
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, False, lx)
                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Building exercise on wished-for professions, with four bars and counts divided by 5.
    ''' </summary>
    Private Sub esercizio08()
        Dim numi, tips, lx, ly, r_x, r_y, font_la, spessore, colore_la, colore_car
        Dim spessore_riq, larg, alt, spess, tipo, dim_car, car
        Dim tip, sfo, tavole As Object

        If ActivityStep = 1 Then
            If sotto_es = 1 Then


                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Walter ha fatto un'indagine chiedendo a tutti gli alunni della sua scuola quale professione desidererebbero svolgere da grandi. I dati sono quelli che puoi vedere scritti sotto il grafico. Per rappresentare i dati con il grafico premi '" & "Invio" & "' e segui le istruzioni che appariranno."
                    bloc = ""
                    p_cons8(txt, 100, 12, 10, 0, True, bloc, 3)

                    Dim cx, cy, dx, dy, v, z As Object
                    cx = Color.LawnGreen
                    cy = Color.Magenta
                    dx = Color.Cyan
                    dy = Color.Yellow
                    v = Color.Red
                    z = Color.Cyan
                    lx = 100
                    spess = 50
                    spessore_riq = New Double() {1 / 2, 1 / 2, 1 / 2, 1 / 2}
                    ly = 50
                    car = 400
                    tip = 12
                    larg = 20 : alt = 0
                    ' tipo = 5. The tip = 12 passed here and sfo = 12 in the later steps both
                    ' match Medico's 60 / 5 = 12.
                    tipo = 5
                    dim_car = 10
                    colore_car = New Object() {cx, cy, dx, dy}
                    tavole = New String() {"Insegnante", "Medico", "Aavvocato", "Giornalista"}
                    spessore = 10

                    p_graf(lx, spessore_riq, spess, ly, car, colore_car, tavole, tip, larg, alt, dim_car, spessore, tipo)
                    Dim tx As Object
                    font_la = New Int32() {25}
                    lx = New Int32() {250}
                    tx = New String() {"Insegnante  = 50", "Medico      = 60", "Avvocato    = 30", "Giornalista = 15"}
                    Dim t_r, font, lar As Object
                    t_r = calc_posx(50, 300, 2, 2) : lar = calc_posy(450, 28, 2, 2)
                    font = New Font() {New Font("courier new", 14 * (HeightScale), FontStyle.Bold)}
                    Dim str, col_car, col_scr As Object
                    str = New Int32() {1}
                    col_car = New Int32(0) {}
                    col_scr = New Color() {Color.Black}
                    Dim col_font As Object = New Color() {Color.Transparent}
                    ApplyCompactLabelLayout(font_la, lx, tx, t_r, lar, font, str, col_car, col_scr, col_font)

                    att_niente()

                End If
            ElseIf sotto_es > 1 Then
                att_niente()
            End If

        ElseIf ActivityStep = 2 Then 'insegnante

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt, bloc As Object
                    txt = "Rappresenta sul grafico il primo dato cioè quello relativo alla professione di insegnante alzando la colonnina verde fino che raggiunge il 50  e poi premi '" & "Invio" & "' (per alzare le colonnine leggi le spiegazioni a fianco)."
                    bloc = spieg_graf_ok
                    p_cons3(txt, bloc, 2)
                    ' With offset 16, steps 2 to 5 colour l1_t elements 18 to 21.
                    l1_t(ActivityStep + 16).ForeColor = Color.Cyan
                    lx = 100
                    tip = 50
                    car = 400
                    sfo = 12
                    alt = 4
                    larg = 20
                    spess = 1
                    ' Insegnante's 50 divided by 5.
                    r_x = 10.0
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, True, lx)

                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        ElseIf ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then 'medico avvocato giornalista

            If sotto_es = 1 Then

                Dim v_int As Object = memorizza(, , , , , , , , , , , True)
                If v_int = "inizio" Then
                    Dim txt As Object
                    txt = "Ora rappresnta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep = 3 Then txt = "Ora rappresenta tutti gli altri dati allo stesso modo. Devi procedere in ordine regolando tutte le colonne da sinistra a destra premendo '" & "Invio" & "' dopo ogni colonna."
                    If ActivityStep > 3 Then txt = "Ora rappresenta il prossimo dato."

                    p_cons2(txt, True)
                    l1_t(ActivityStep + 16).ForeColor = Color.Cyan
                    lx = 100
                    tip = 50
                    car = 400
                    sfo = 12
                    alt = 4
                    larg = 20
                    spess = ActivityStep - 1
                    ' Step 3 → 12 (Medico 60), 4 → 6 (Avvocato 30), 5 → 3 (Giornalista 15), each
                    ' count divided by 5.
                    r_x = Choose(ActivityStep - 2, 12.0, 6.0, 3.0)
                    att_graf_ok(tip, car, spess, alt, sfo, r_x, larg, False, lx)
                End If
            ElseIf sotto_es > 1 Then
                att_graf_ok(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty, like exercises 10 to 12. prep_int sets eserc(9) through eserc(12) to 0 and ult_eserc
    ''' to 8.
    ''' </summary>
    Private Sub esercizio09()

    End Sub

    Private Sub esercizio10()

    End Sub

    Private Sub esercizio11()

    End Sub

    Private Sub esercizio12()

    End Sub

    ''' <summary>
    ''' With BackButton hidden, only p_schermo runs. With it visible, n_intervento is cleared and
    ''' scarica_tutto runs before ritorno dispatches to the exercise in esercx, which this method
    ''' leaves unchanged.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub

    ''' <summary>
    ''' Resets the activity: step counts per exercise, the last exercise number, and every progress
    ''' counter back to step 1 of exercise 1. ExercisePrep.prep_intervento is called only after all
    ''' of this state is in place.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        ' Each count matches the ActivityStep values its exercise handles: 1 for the reading
        ' exercises, one intro step plus one per bar for the building ones (6 bars + 1 = 7 here),
        ' and 0 for the empty ones.
        eserc(4) = 7
        eserc(5) = 6
        eserc(6) = 6
        eserc(7) = 5
        eserc(8) = 5
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' Highest exercise number with content; ritorno subtracts esercx from it for the
        ' remaining-count display.
        ult_eserc = 8
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' Public wrapper that re-runs the dispatch without inizio's BackButton check.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    ''' <summary>
    ''' Shows how many exercises remain, then runs the exercise chosen by esercx with whatever
    ''' ActivityStep and sotto_es currently hold.
    ''' </summary>
    Private Sub ritorno()
        ' With ult_eserc = 8, esercx = 1 shows 7 and esercx = 8 shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' There is no Case Else: an esercx outside 1 to 12 runs no exercise, and 9 to 12 reach
        ' empty bodies.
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
