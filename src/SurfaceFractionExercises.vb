''' <summary>
''' Runs a sequence of fraction exercises on strips split into equal parts. ritorno picks the
''' exercise from esercx, and each exercise is called again on every event, reading that event back
''' through memorizza. On the first 'inizio' of sotto_es 1, an exercise builds its screen by passing
''' layout arrays to shared helpers such as p_cons8, p_strisce_fraz, calc_posx/calc_posy and the
''' Prepare/Apply label routines. It then hands checking to a generic answer routine, which later
''' sub-steps call again directly. Exercises 8 and 9 check answers themselves through sotto_es 2 and
''' 3. Module state (esercx, ActivityStep, sotto_es, eserc) is set by prep_int, and inizio either
''' shows the start screen or resumes through ritorno.
''' </summary>
Module SurfaceFractionExercises
    ''' <summary>
    ''' Multiple-choice reading exercise: six coloured strips with three written answers under each.
    ''' It acts only at ActivityStep 1, and only sotto_es 1 builds the screen.
    ''' </summary>
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                ' The value from memorizza with True in the twelfth slot is compared with event
                ' names such as 'inizio', 'ok' and 'l2'. Setup runs only on 'inizio', so other
                ' events during sub-step 1 do nothing here.
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    Dim testo = "Quanta parte dell'unità è colorata in ognuna di queste strisce? Fra le 3 risposte scritte sotto ad ogni striscia indica quella giusta con un clic."
                    Dim collab = ""
                    p_cons8(testo, 110, 16, 12, 1, True, collab, 1)
                    Dim punta = 1
                    Dim t = 115
                    Dim mancoliX = 6
                    ' alt and larg are Object because they first carry single numbers for the
                    ' strips and are later reassigned to one-element arrays for the choice labels.
                    Dim alt As Object = 40
                    Dim larg As Object = 550
                    Dim som = 80
                    ' The answer key reads fraz(i) out of parti(i) as the coloured share of strip
                    ' i, so these two arrays and the key below must change together.
                    Dim parti() As Integer = {2, 3, 4, 5, 2, 3}
                    Dim fraz() As Integer = {1, 1, 2, 4, 2, 2}
                    Dim col1 = Color.White
                    Dim col2 = Color.Magenta
                    p_strisce_fraz(punta, t, mancoliX, alt, larg, som, parti, fraz, col1, col2)
                    larg = {150}
                    alt = {25}
                    Dim pos = calc_posx(50, 150, 6, 3)
                    Dim rN = calc_posy(160, 80, 6, 3)
                    ' Eighteen choices, read as six consecutive groups of three, one group per
                    ' strip in strip order.
                    Dim nom() As String = {"una metà", "un terzo", "un quarto", "una metà", "un terzo", "un quarto", "due quarti", "due terzi", "due quinti", "quattro terzi", "qauttro quarti", "quattro quinti", "due metà", "due terzi", "due quarti", "due metà", "due terzi", "due quarti"}
                    Dim col = 10
                    PrepareChoices(alt, larg, pos, rN, col, nom)
                    ' Each index takes one entry from its group of three: 1 'una metà' for 1 of 2,
                    ' 5 'un terzo' for 1 of 3, 7 'due quarti' for 2 of 4, 12 'quattro quinti' for
                    ' 4 of 5, 13 'due metà' for 2 of 2, and 17 'due terzi' for 2 of 3.
                    att_risposte_c({1, 5, 7, 12, 13, 17}, False)
                End If

            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass the same key again, so both copies of this list must stay
                ' identical.
                att_risposte_c({1, 5, 7, 12, 13, 17}, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same layout and flow as esercizio01 with different strips. The eighteen choices are built
    ''' from separate variables but form the same kind of array.
    ''' </summary>
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    Dim testo = "Quanta parte dell'unità è colorata in ognuna di queste strisce? Fra le 3 risposte scritte sotto ad ogni striscia indica quella giusta con un clic."
                    Dim collab = ""
                    p_cons8(testo, 110, 16, 12, 1, True, collab, 1)
                    Dim punta = 1
                    Dim t = 115
                    Dim mancoliX = 6
                    Dim alt As Object = 40
                    Dim larg As Object = 550
                    Dim som = 80
                    ' Shares read as fraz over parti: 2/5, 1/4, 2/3, 3/5, 2/7 and 4/5.
                    Dim parti() As Integer = {5, 4, 3, 5, 7, 5}
                    Dim fraz() As Integer = {2, 1, 2, 3, 2, 4}
                    Dim col1 = Color.White
                    Dim col2 = Color.Magenta
                    p_strisce_fraz(punta, t, mancoliX, alt, larg, som, parti, fraz, col1, col2)
                    Dim t1 = "2 quinti"
                    Dim t2 = "1 quinto"
                    Dim t3 = "5 metà"
                    Dim t4 = "2 quarti"
                    Dim t5 = "3 quarti"
                    Dim t6 = "1 quarto"
                    Dim t7 = "2 terzi"
                    Dim t8 = "3 metà"
                    Dim t9 = "1 metà"
                    Dim t10 = "2 terzi"
                    Dim t11 = "5 terzi"
                    Dim t12 = "3 quinti"
                    Dim t13 = "2 settimi"
                    Dim t14 = "2 quinti"
                    Dim t15 = "7 metà"
                    Dim t16 = "5 quarti"
                    Dim t17 = "3 quarti"
                    Dim t18 = "4 quinti"
                    larg = {150}
                    alt = {25}
                    Dim pos = calc_posx(50, 150, 6, 3)
                    Dim rN = calc_posy(160, 80, 6, 3)
                    Dim nom() = {t1, t2, t3, t4, t5, t6, t7, t8, t9, t10, t11, t12, t13, t14, t15, t16, t17, t18}
                    Dim col = 10
                    PrepareChoices(alt, larg, pos, rN, col, nom)
                    ' Key check: 1 is '2 quinti', 6 is '1 quarto', 7 is '2 terzi', 12 is '3
                    ' quinti', 13 is '2 settimi' and 18 is '4 quinti'. That is one per group of
                    ' three, each matching its strip above.
                    att_risposte_c({1, 6, 7, 12, 13, 18}, False)
                End If

            ElseIf sotto_es > 1 Then
                ' The key repeats the one given at setup and must be kept identical to it.
                att_risposte_c({1, 6, 7, 12, 13, 18}, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Typed-answer exercise: six strips beside six yellow labels, with the first label prefilled
    ''' as the example and the other five checked against mancanti.
    ''' </summary>
    Private Sub esercizio03()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    Dim testo = "Osserva queste strisce e scrivi nei cartellini a fianco quanta parte di striscia è colorata (il primo cartellino è già stato completato come esempio)."
                    Dim collab = spieg_scrivi_tab_mezzo_t_6
                    p_cons8(testo, 110, 14, 12, 1, True, collab, 1)
                    Dim punta = 1
                    Dim t = 115
                    Dim mancoliX = 6
                    Dim alt As Object = 40
                    Dim larg As Object = 400
                    Dim som = 80
                    ' Shares 2/3, 3/4, 2/5, 4/6, 1/3 and 4/4; the first is the prefilled example.
                    Dim parti() As Integer = {3, 4, 5, 6, 3, 4}
                    Dim fraz() As Integer = {2, 3, 2, 4, 1, 4}
                    Dim col1 = Color.White
                    Dim col2 = Color.Magenta
                    p_strisce_fraz(punta, t, mancoliX, alt, larg, som, parti, fraz, col1, col2)
                    Dim b1 = "2 terzi"
                    Dim b2 = ""
                    Dim b3 = ""
                    Dim b4 = ""
                    Dim b5 = ""
                    Dim b6 = ""
                    ' Only b1 has text; the five empty labels are where the user types.
                    Dim nomi() = {b1, b2, b3, b4, b5, b6}
                    larg = {143}
                    alt = {30}
                    Dim pos = calc_posx(410, 68, 6, 1)
                    Dim rN = calc_posy(123, 80, 6, 1)
                    Dim nom = nomi
                    Dim fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim cF = {Color.Yellow}
                    Dim cT = {Color.Black}
                    PrepareLabels5To10(alt, larg, nom, pos, rN, cF, cT, fonts)
                    ' mancanti(k) is the expected text for label ord(k), so both arrays must keep
                    ' the same length and order. For example, '3 quarti' goes to label 2, the
                    ' strip with 3 of 4 parts coloured.
                    Dim mancanti = {"3 quarti", "2 quinti", "4 sesti", "1 terzo", "4 quarti"}
                    Dim ord = {2, 3, 4, 5, 6}
                    Dim tab = TextSlotGroup5
                    Dim sug = {"", "", "", "", ""}
                    ' sug holds five empty strings and cor five zeros, one per entry of mancanti.
                    Dim cor = {0, 0, 0, 0, 0}
                    att_scrivi_tab_mezzo_t_6(mancanti, ord, tab, sug, cor, True)
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass zeros in every argument; only the setup call carries the
                ' answer arrays.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as esercizio03, with tenths, eighths, sevenths and quarters.
    ''' </summary>
    Private Sub esercizio04()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    Dim testo = "Osserva queste strisce e scrivi nei cartellini a fianco quanta parte di striscia è colorata (il primo cartellino è già stato completato come esempio)."
                    Dim collab = spieg_scrivi_tab_mezzo_t_6
                    p_cons8(testo, 110, 14, 12, 1, True, collab, 1)
                    Dim punta = 1
                    Dim t = 115
                    Dim mancoliX = 6
                    Dim alt As Object = 40
                    Dim larg As Object = 400
                    Dim som = 80
                    ' Shares 3/10 (the example), 7/8, 4/10, 4/7, 6/10 and 3/4, in the same order
                    ' as b1 and mancanti.
                    Dim parti() As Integer = {10, 8, 10, 7, 10, 4}
                    Dim fraz() As Integer = {3, 7, 4, 4, 6, 3}
                    Dim col1 = Color.White
                    Dim col2 = Color.Magenta
                    p_strisce_fraz(punta, t, mancoliX, alt, larg, som, parti, fraz, col1, col2)
                    Dim b1 = "3 decimi"
                    Dim b2 = ""
                    Dim b3 = ""
                    Dim b4 = ""
                    Dim b5 = ""
                    Dim b6 = ""
                    Dim nomi() = {b1, b2, b3, b4, b5, b6}
                    larg = {143}
                    alt = {30}
                    Dim pos = calc_posx(410, 68, 6, 1)
                    Dim rN = calc_posy(123, 80, 6, 1)
                    Dim nom = nomi
                    Dim fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim cF = {Color.Yellow}
                    Dim cT = {Color.Black}
                    PrepareLabels5To10(alt, larg, nom, pos, rN, cF, cT, fonts)
                    Dim mancanti = {"7 ottavi", "4 decimi", "4 settimi", "6 decimi", "3 quarti"}
                    Dim ord = {2, 3, 4, 5, 6}
                    Dim tab = TextSlotGroup5
                    Dim sug = {"", "", "", "", ""}
                    Dim cor = {0, 0, 0, 0, 0}
                    att_scrivi_tab_mezzo_t_6(mancanti, ord, tab, sug, cor, True)
                End If

            ElseIf sotto_es > 1 Then
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matching exercise: six word forms of fractions are set against numeric fractions built from
    ''' separate numerator and denominator labels, and HandleLevelTwoEvent receives the pairing key.
    ''' </summary>
    Private Sub esercizio05()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                ' quale decides whether this call is the setup event.
                Dim quale = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim tipo_oper = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If quale = "inizio" Then
                    scarica_es()
                    Dim t1 = "Per indicare le parti di un intero i matematici usano le FRAZIONI che sono quei numeri che vedi nei cartellini gialli. Scopri come si leggono queste frazioni trasportando vicino ad ognuna di esse il giusto cartellino verde."
                    Dim t2 = spieg_ass
                    p_cons8(t1, 120, 12, 12, 9, True, t2, 2)
                    Dim mesg = 50
                    Dim px = 150
                    Dim acapoY = 60
                    Dim mancoliY = 170
                    Dim localizz As Object = 50
                    Dim largg = 300
                    Dim alt = 70
                    Dim fontSize = 24
                    Dim pref = {"", "", "", "", "", ""}
                    ' Word forms in list order. Their numeric forms appear in a different order
                    ' across the columns built below.
                    Dim t = {"2 terzi", "3 quarti", "2 quinti", "6 ottavi", "3 decimi", "7 decimi"}
                    Dim coloreF = {Color.Yellow}
                    Dim coloreT = {Color.GreenYellow}
                    p_ass_vert_l2_12(mesg, px, acapoY, mancoliY, localizz, largg, alt, fontSize, pref, t, coloreF, coloreT)
                    localizz = {25}
                    Dim larg2 = {50}
                    ' Numerators by column. Together with t_sotto, the columns read 7/10, 3/10,
                    ' 2/3, 6/8, 3/4 and 2/5.
                    Dim t_sopra = {"7", "3", "2", "6", "3", "2"}
                    Dim px2 = calc_posx(60, 70, 6, 1)
                    Dim rn2 = calc_posy(151, 70, 6, 1)
                    Dim font2 = {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                    Dim acapoX1 = {2}
                    Dim acapoY1(0) As Integer
                    Dim colF2 = {Color.Black}
                    Dim colT2 = {Color.Yellow}
                    ApplyCompactLabelLayout(localizz, larg2, t_sopra, px2, rn2, font2, acapoX1, acapoY1, colF2, colT2)
                    localizz = {25}
                    larg2 = {50}
                    ' Denominators by column, placed by rn3 on a lower row than the numerators.
                    Dim t_sotto = {"10", "10", "3", "8", "4", "5"}
                    Dim px3 = calc_posx(60, 70, 6, 1)
                    Dim rn3 = calc_posy(174, 70, 6, 1)
                    Dim font3 = {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                    Dim acapoX3 = {2}
                    Dim acapoY3(0) As Integer
                    Dim colF3 = {Color.Black}
                    Dim colT3 = {Color.Yellow}
                    ApplyCompactLabelLayout(localizz, larg2, t_sotto, px3, rn3, font3, acapoX3, acapoY3, colF3, colT3)
                    ' Gives PrepareImage a fresh one-element zero array, separate from the one
                    ' handed to ApplyCompactLabelLayout.
                    ReDim acapoY3(0)
                    Dim mode As PictureBoxSizeMode() = {PictureBoxSizeMode.StretchImage}
                    localizz = {1}
                    larg2 = {20}
                    px3 = calc_posx(76, 70, 6, 1)
                    rn3 = calc_posy(172, 70, 6, 1)
                    Dim linea() = {mag_imm_picturebox(88).image}
                    PrepareImage(localizz, larg2, px3, rn3, linea, mode, acapoY3)
                    ' Brings one StripLines control per position to the front of the z-order,
                    ' above the labels created just before.
                    For SharedIndex = 1 To UBound(px3) + 1
                        StripLines(SharedIndex).BringToFront() : Next
                    ' Entry k is the column holding the fraction that t(k) names: '2 terzi' is
                    ' column 3 (2 over 3), '3 quarti' 5, '2 quinti' 6, '6 ottavi' 4, '3 decimi' 2
                    ' and '7 decimi' 1. Reordering t, t_sopra or t_sotto means rewriting this
                    ' list.
                    HandleLevelTwoEvent({3, 5, 6, 4, 2, 1})
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass the same pairing list, which must match the one at setup.
                HandleLevelTwoEvent({3, 5, 6, 4, 2, 1})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Typed-reading exercise: twelve numeric fractions each get a yellow label for their word
    ''' form, with the first filled in as the example.
    ''' </summary>
    Private Sub esercizio06()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                Dim quale = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim tipo_oper = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If quale = "inizio" Then
                    scarica_es()
                    Dim t1 = "Scrivi nei cartellini gialli come si legge la frazione; osserva l'esempio gia svolto."
                    Dim t2 = spieg_scrivi_tab_t_3
                    p_cons8(t1, 100, 16, 12, 9, True, t2, 1)

                    Dim localizz = {25}
                    Dim larg = {50}
                    ' Numerators of the twelve fractions. With the denominators set below they
                    ' read 2/3, 2/5, 3/4, 3/7, 1/2, 1/6, 2/7, 3/10, 2/9, 4/9, 6/10 and 1/9.
                    Dim t_sotto = {"2", "2", "3", "3", "1", "1", "2", "3", "2", "4", "6", "1"}
                    Dim px0 = calc_posx(60, 280, 6, 2)
                    Dim rn0 = calc_posy(152, 70, 6, 2)
                    Dim font0 = {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                    Dim acapoX0 = {2}
                    Dim acapoY0(0) As Integer
                    Dim colF0 = {Color.Black}
                    Dim colT = {Color.Transparent}
                    ApplyCompactLabelLayout(localizz, larg, t_sotto, px0, rn0, font0, acapoX0, acapoY0, colF0, colT)
                    localizz = {25}
                    larg = {50}
                    t_sotto = {"3", "5", "4", "7", "2", "6", "7", "10", "9", "9", "10", "9"}
                    px0 = calc_posx(60, 280, 6, 2)
                    rn0 = calc_posy(174, 70, 6, 2)
                    font0 = {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                    acapoX0 = {2}
                    ' Resets acapoY0 to a single zero before the second label call, and again
                    ' before PrepareImage.
                    ReDim acapoY0(0)
                    colF0 = {Color.Black}
                    colT = {Color.Transparent}
                    ApplyCompactLabelLayout(localizz, larg, t_sotto, px0, rn0, font0, acapoX0, acapoY0, colF0, colT)
                    ReDim acapoY0(0)
                    Dim mode0 = {PictureBoxSizeMode.StretchImage}
                    Dim larg0 = {20}
                    Dim local0 = {1}
                    Dim px = calc_posx(76, 280, 6, 2)
                    Dim rn = calc_posy(174, 70, 6, 2)

                    'linea
                    Dim linea() = {mag_imm_picturebox(88).image}
                    PrepareImage(local0, larg0, px, rn, linea, mode0, acapoY0)
                    ' Raises one StripLines control per position above the numerator and
                    ' denominator labels created earlier.
                    For SharedIndex = 1 To UBound(px) + 1
                        StripLines(SharedIndex).BringToFront() : Next
                    'frazione da inserire nella tabella
                    larg = {120}
                    Dim alt = {30}
                    px = calc_posx(106, 280, 6, 2)
                    rn = calc_posy(158, 70, 6, 2)
                    Dim cF = {Color.Yellow}
                    ' Only the first label has text, the example for 2/3; the eleven blanks are
                    ' the answer slots.
                    Dim t = {"2 terzi", "", "", "", "", "", "", "", "", "", "", ""}
                    Dim fontSize = {14}
                    PrepareLabels7Bis(alt, larg, px, rn, t, fontSize, cF)

                    Dim ord = {2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12}
                    ' ita(k) is the expected answer for label ord(k). For example, label 2 expects
                    ' '2quinti' for 2 over 5 and label 5 expects '1metà' for 1 over 2.
                    Dim ita = {"2quinti", "3quarti", "3settimi", "1metà", "1sesto", "2settimi", "3decimi", "2noni", "4noni", "6decimi", "1nono"}
                    att_scrivi_tab_ucase_t_3(ita, ord, ResultTable, True)
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass zeros only, as in esercizio03.
                att_scrivi_tab_ucase_t_3(0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Numerator-and-denominator exercise: each of eight strips gets a yellow slot above a line and
    ''' another below it. The first strip's 2 over 3 is shown as the example.
    ''' </summary>
    Private Sub esercizio07()
        If ActivityStep = 1 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    Dim testo = "Osserva queste strisce e scrivi nei cartellini a fianco quanta parte di striscia è colorata (il primo cartellino è già stato completato come esempio)."
                    Dim nota = "Dopo ogni cifra inserita premere 'Invio'."
                    p_cons8(testo, 95, 14, 12, 0, True, nota, 1)
                    Dim punta = 1
                    Dim t = 110
                    Dim mancoliX = 8
                    Dim alt As Object = 30
                    Dim larg As Object = 500
                    Dim som = 60
                    ' Shares 2/3, 3/4, 1/2, 2/7, 6/10, 2/5, 1/6 and 3/10.
                    Dim parti() As Integer = {3, 4, 2, 7, 10, 5, 6, 10}
                    Dim fraz() As Integer = {2, 3, 1, 2, 6, 2, 1, 3}
                    Dim col1 = Color.White
                    Dim col2 = Color.Magenta
                    p_strisce_fraz(punta, t, mancoliX, alt, larg, som, parti, fraz, col1, col2)
                    larg = {32}
                    alt = {22}
                    Dim pos = calc_posx(515, 68, 8, 1)
                    Dim rN = calc_posy(104, 60, 8, 1)
                    ' Only the first position of each row carries text, '2' here and '3' in the
                    ' next call, which form the example fraction for the first strip.
                    Dim nome = {"2", "", "", "", "", "", "", ""}
                    Dim fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim colF = {Color.Yellow}
                    Dim colT = {Color.Black}
                    PrepareLabels7(alt, larg, nome, pos, rN, colF, colT, fonts)
                    larg = {32}
                    alt = {22}
                    pos = calc_posx(515, 68, 8, 1)
                    rN = calc_posy(130, 60, 8, 1)
                    nome = {"3", "", "", "", "", "", "", ""}
                    fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    colF = {Color.Yellow}
                    colT = {Color.Black}
                    PrepareLabels7(alt, larg, nome, pos, rN, colF, colT, fonts)
                    Dim nu(0) As Integer
                    Dim mode() As PictureBoxSizeMode = {PictureBoxSizeMode.StretchImage}
                    Dim altezza = {20}
                    Dim local = {1}
                    Dim posX = calc_posx(516, 70, 8, 1)
                    Dim posY = calc_posy(127, 60, 8, 1)
                    Dim colori() As Object = {mag_imm_picturebox(88).image}
                    PrepareImage(local, altezza, posX, posY, colori, mode, nu)
                    larg = {54}
                    alt = {40}
                    posX = calc_posx(511, 70, 8, 1)
                    posY = calc_posy(100, 60, 8, 1)
                    Dim nome1 = {"", "", "", "", "", "", "", ""}
                    Dim font1 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim mes = {2}
                    Dim rsp = {1}
                    Dim colF1 = {Color.Yellow}
                    Dim col3 = {Color.Black}
                    ApplyLabelLayoutWithText(larg, alt, nome1, posX, posY, font1, mes, rsp, colF1, col3)
                    ' Table7Cells 1 to 16 lose their border and are raised first. The StripLines
                    ' are raised after them, so the lines end up above the cells.
                    For SharedIndex = 1 To 16
                        Table7Cells(SharedIndex).borderstyle = 0 : Next
                    For SharedIndex = 1 To 16
                        Table7Cells(SharedIndex).BringToFront() : Next
                    Dim px As Integer = UBound(posX) + 1
                    For SharedIndex = 1 To px
                        StripLines(SharedIndex).BringToFront() : Next
                    ' rs(k) is the text expected in cell rd(k). Cells 2 to 8 take the numerators
                    ' of strips 2 to 8 and cells 10 to 16 their denominators, so '3' in cell 2 and
                    ' '4' in cell 10 give 3/4 for strip 2. Cells 1 and 9 are not listed, in line
                    ' with the first strip's example.
                    Dim rs = {"3", "4", "1", "2", "2", "7", "6", "10", "2", "5", "1", "6", "3", "10"}
                    Dim rd = {2, 10, 3, 11, 4, 12, 5, 13, 6, 14, 7, 15, 8, 16}
                    Dim tab = Table7Cells
                    Dim sug = {"", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    ' Fourteen zeros (indices 0 to 13), one per entry of rs and rd.
                    Dim cor(13) As Integer
                    att_scrivi_tab_mezzo_t_6(rs, rd, tab, sug, cor, True)
                End If
            ElseIf sotto_es > 1 Then
                ' Later sub-steps pass zeros only; the answer data is given only at setup.
                att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colouring exercise, run once per ActivityStep from 1 to 6. The strips start blank, a yellow
    ''' fraction names the target, and the user colours cells of the matching strip before pressing
    ''' OK.
    ''' </summary>
    Private Sub esercizio08()
        ' The six accepted steps match the six entries of every Choose call in this method.
        If ActivityStep = 1 OrElse ActivityStep = 2 OrElse ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    scarica_es()
                    Dim t1
                    If ActivityStep = 1 Then t1 = "Scegli la striscia opportuna e colora la parte di striscia indicata dalla frazione scritta nel cartellino giallo. Per colorare le strisce vedi spiegazioni a fianco."
                    If ActivityStep > 1 Then t1 = "Colora la parte di stricia indicata dalla frazione."
                    Dim t2 = "Per colorare le parti di una striscia bisogna fare clic con il pulsante sinistro del mouse; per togliere il colore, invece, bisogna fare clic con il pulsante destro. Quando si è finito di colorare premere 'Invio'."
                    p_cons8(t1, 95, 14, 12, 9, True, t2, 1)
                    Dim punta = 1
                    Dim t = 110
                    Dim mancoliX = 6
                    Dim alt As Object = 30
                    Dim larg As Object = 400
                    Dim som = 80
                    Dim parti() As Integer = {3, 4, 2, 7, 10, 5}
                    Dim fraz() As Integer = {2, 3, 1, 2, 6, 2}
                    Dim col1 = Color.White
                    ' col1 and col2 are both white here, whereas the reading exercises pass
                    ' magenta as col2.
                    Dim col2 = Color.White
                    p_strisce_fraz(punta, t, mancoliX, alt, larg, som, parti, fraz, col1, col2)
                    larg = {32}
                    alt = {22}
                    Dim pos = calc_posx(465, 68, 1, 1)
                    Dim rN = calc_posy(304, 60, 1, 1)
                    ' Numerator shown for this step. Choose is 1-based, so step 1 gives 2, and the
                    ' outer test keeps ActivityStep within 1 to 6, so Choose never yields Nothing
                    ' here.
                    Dim posz = Choose(ActivityStep, 2, 4, 3, 3, 1, 2)
                    Dim nom() = {posz}
                    Dim fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim cF = {Color.Yellow}
                    Dim cT = {Color.Black}
                    PrepareLabels7(alt, larg, nom, pos, rN, cF, cT, fonts)
                    larg = {32}
                    alt = {22}
                    pos = calc_posx(465, 68, 1, 1)
                    rN = calc_posy(330, 60, 1, 1)
                    ' Denominator for this step. Each value equals the parti of exactly one strip;
                    ' for example, step 1's 10 is the fifth strip.
                    posz = Choose(ActivityStep, 10, 7, 5, 4, 2, 3)
                    nom = {posz}
                    fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    cF = {Color.Yellow}
                    cT = {Color.Black}
                    PrepareLabels7(alt, larg, nom, pos, rN, cF, cT, fonts)
                    Dim nu = {0}
                    Dim mode() As PictureBoxSizeMode = {PictureBoxSizeMode.StretchImage}
                    alt = {28}
                    larg = {2}
                    pos = calc_posx(466, 70, 1, 1)
                    rN = calc_posy(327, 60, 1, 1)
                    Dim cima() = {mag_imm_picturebox(88).image}
                    PrepareImage(larg, alt, pos, rN, cima, mode, nu)
                    larg = {54}
                    alt = {40}
                    pos = calc_posx(461, 70, 1, 1)
                    rN = calc_posy(300, 60, 1, 1)
                    Dim nome1 = {""}
                    Dim font1 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim mes = {2}
                    Dim rsp = {1}
                    Dim colF1 = {Color.Yellow}
                    Dim col3 = {Color.Black}
                    ApplyLabelLayoutWithText(larg, alt, nome1, pos, rN, font1, mes, rsp, colF1, col3)
                    For SharedIndex = 1 To UBound(pos) + 1
                        StripLines(SharedIndex).BringToFront() : Next
                    ' Hands control to the OK button: the start button is cleared and disabled,
                    ' and OK is shown, enabled and focused.
                    My.Forms.MainForm.inizio.Text = ""
                    My.Forms.MainForm.inizio.Enabled = False
                    My.Forms.MainForm.OkButton.Visible = True
                    My.Forms.MainForm.OkButton.Enabled = True
                    My.Forms.MainForm.OkButton.Focus()
                    ' From here on each call goes to the sotto_es 2 branch, which handles clicks
                    ' and the OK check.
                    sotto_es = 2
                End If
            ElseIf sotto_es = 2 Then
                ' Judging by how each value is tested below, slots 12, 14, 9 and 8 of memorizza
                ' give the event name, its kind, the cell index and the mouse-button code.
                Dim quale = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim tipo_oper = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim pos = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim b = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If quale = "l2" Then
                    If tipo_oper = "mousedown" Then
                        ' Only indices 1 to 100 reach Line2Cells. Code 1 paints a cell yellow,
                        ' code 2 restores white, and any other code leaves it unchanged.
                        If pos > 0 AndAlso pos < 101 Then
                            If b = 1 Then Line2Cells(pos).BackColor = Color.Yellow
                            If b = 2 Then Line2Cells(pos).BackColor = Color.White
                        End If
                    End If
                End If
                If quale = "ok" Then
                    ' dim_str is the strip whose part count equals this step's denominator (step
                    ' 1: 10 parts, strip 5), and somma repeats the setup numerator. These lists
                    ' and the setup Choose lists must be changed together.
                    Dim dim_str = Choose(ActivityStep, 5, 4, 6, 2, 3, 1)
                    Dim somma = Choose(ActivityStep, 2, 4, 3, 3, 1, 2)
                    Dim controllo As Boolean = False
                    Dim colore As Color = Color.Yellow
                    ' col2 and col3 start as Nothing, which the late-bound += and = treat as zero,
                    ' so an uncoloured board compares unequal to any somma of 1 or more.
                    Dim col2
                    ' Counts yellow cells in strips 1 to dim_str, taking ten cells per strip.
                    For SharedIndex = 1 To dim_str * 10
                        If Line2Cells(SharedIndex).BackColor = colore Then col2 += 1
                    Next
                    Dim col3
                    ' Counts yellow cells only in the block of strip dim_str, cells
                    ' (dim_str-1)*10+1 to dim_str*10.
                    For SharedIndex = 1 To 10
                        If Line2Cells(((((dim_str - 1) * 10)) + SharedIndex)).BackColor = colore Then col3 += 1
                    Next
                    ' Both counts must equal somma, so every coloured cell up to the target strip
                    ' must lie inside it. For step 1 that means exactly 2 yellow cells in 41 to 50
                    ' and none in 1 to 40; cells beyond the target strip are not counted.
                    If col3 = somma And col2 = somma Then controllo = True
                    If controllo = False Then
                        errore()
                    End If
                    ' On success, esatto and then p_inizio(3, True) are called; on failure only
                    ' errore is called, and this code leaves sotto_es as it is.
                    If controllo = True Then
                        esatto()
                        p_inizio(3, True)
                    End If
                End If
            ElseIf sotto_es = 3 Then
                ' Sub-step 3 reacts only to an 'inizio' event, which calls fine().
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    fine()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as esercizio08; only the strip arrays and the Choose lists differ.
    ''' </summary>
    Private Sub esercizio09()
        If ActivityStep = 1 OrElse ActivityStep = 2 OrElse ActivityStep = 3 OrElse ActivityStep = 4 OrElse ActivityStep = 5 OrElse ActivityStep = 6 Then
            If sotto_es = 1 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    scarica_es()
                    Dim t1
                    If ActivityStep = 1 Then t1 = "Scegli la striscia opportuna e colora la parte di striscia indicata dalla frazione scritta nel cartellino giallo. Per colorare le strisce vedi spiegazioni a fianco."
                    If ActivityStep > 1 Then t1 = "Colora la parte di stricia indicata dalla frazione."
                    Dim t2 = "Per colorare le parti di una striscia bisogna fare clic con il pulsante sinistro del mouse; per togliere il colore, invece, bisogna fare clic con il pulsante destro. Quando si è finito di colorare premere 'Invio'."
                    p_cons8(t1, 95, 14, 12, 9, True, t2, 1)
                    Dim punta = 1
                    Dim t = 110
                    Dim mancoliX = 6
                    Dim alt As Object = 30
                    Dim larg As Object = 400
                    Dim som = 80
                    ' Part counts 4, 5, 9, 6, 7 and 8 are all different, so each denominator below
                    ' picks exactly one strip.
                    Dim parti() As Integer = {4, 5, 9, 6, 7, 8}
                    Dim fraz() As Integer = {3, 5, 2, 5, 7, 3}
                    Dim col1 = Color.White
                    Dim col2 = Color.White
                    p_strisce_fraz(punta, t, mancoliX, alt, larg, som, parti, fraz, col1, col2)
                    larg = {32}
                    alt = {22}
                    Dim pos = calc_posx(465, 68, 1, 1)
                    Dim rN = calc_posy(304, 60, 1, 1)
                    ' Targets by step are 5/5, 5/6, 2/9, 7/7, 3/4 and 3/8; two of them ask for a
                    ' whole strip.
                    Dim posz = Choose(ActivityStep, 5, 5, 2, 7, 3, 3)
                    Dim nom() = {posz}
                    Dim fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim cF = {Color.Yellow}
                    Dim cT = {Color.Black}
                    PrepareLabels7(alt, larg, nom, pos, rN, cF, cT, fonts)
                    larg = {32}
                    alt = {22}
                    pos = calc_posx(465, 68, 1, 1)
                    rN = calc_posy(330, 60, 1, 1)
                    posz = Choose(ActivityStep, 5, 6, 9, 7, 4, 8)
                    nom = {posz}
                    fonts = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    cF = {Color.Yellow}
                    cT = {Color.Black}
                    PrepareLabels7(alt, larg, nom, pos, rN, cF, cT, fonts)
                    Dim nu = {0}
                    Dim mode() As PictureBoxSizeMode = {PictureBoxSizeMode.StretchImage}
                    alt = {28}
                    larg = {2}
                    pos = calc_posx(466, 70, 1, 1)
                    rN = calc_posy(327, 60, 1, 1)
                    Dim cima() = {mag_imm_picturebox(88).image}
                    PrepareImage(larg, alt, pos, rN, cima, mode, nu)
                    larg = {54}
                    alt = {40}
                    pos = calc_posx(461, 70, 1, 1)
                    rN = calc_posy(300, 60, 1, 1)
                    Dim nome1 = {""}
                    Dim font1 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                    Dim mes = {2}
                    Dim rsp = {1}
                    Dim colF1 = {Color.Yellow}
                    Dim col3 = {Color.Black}
                    ApplyLabelLayoutWithText(larg, alt, nome1, pos, rN, font1, mes, rsp, colF1, col3)
                    For SharedIndex = 1 To UBound(pos) + 1
                        StripLines(SharedIndex).BringToFront() : Next
                    My.Forms.MainForm.inizio.Text = ""
                    My.Forms.MainForm.inizio.Enabled = False
                    My.Forms.MainForm.OkButton.Visible = True
                    My.Forms.MainForm.OkButton.Enabled = True
                    My.Forms.MainForm.OkButton.Focus()
                    sotto_es = 2
                End If
            ElseIf sotto_es = 2 Then
                Dim quale = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim tipo_oper = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim pos = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim b = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If quale = "l2" Then
                    If tipo_oper = "mousedown" Then
                        If pos > 0 AndAlso pos < 101 Then
                            If b = 1 Then Line2Cells(pos).BackColor = Color.Yellow
                            If b = 2 Then Line2Cells(pos).BackColor = Color.White
                        End If
                    End If
                End If
                If quale = "ok" Then
                    ' For step 4, 7/7 gives dim_str 5 (the 7-part strip) and somma 7, so cells 41
                    ' to 50 need exactly 7 yellow cells and cells 1 to 40 none.
                    Dim dim_str = Choose(ActivityStep, 2, 4, 3, 5, 1, 6)
                    Dim somma = Choose(ActivityStep, 5, 5, 2, 7, 3, 3)
                    Dim controllo As Boolean = False
                    Dim colore As Color = Color.Yellow
                    Dim col2
                    For SharedIndex = 1 To dim_str * 10
                        If Line2Cells(SharedIndex).BackColor = colore Then col2 += 1
                    Next
                    Dim col3
                    For SharedIndex = 1 To 10
                        If Line2Cells(((((dim_str - 1) * 10)) + SharedIndex)).BackColor = colore Then col3 += 1
                    Next
                    If col3 = somma And col2 = somma Then controllo = True
                    If controllo = False Then
                        errore()
                    End If
                    If controllo = True Then
                        esatto()
                        p_inizio(3, True)
                    End If
                End If
            ElseIf sotto_es = 3 Then
                If memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) = "inizio" Then
                    fine()
                End If
            End If
        End If
    End Sub

    Private Sub esercizio10()

    End Sub

    Private Sub esercizio11()

    End Sub

    Private Sub esercizio12()

    End Sub

    ''' <summary>
    ''' Start-button entry point. With BackButton hidden it calls p_schermo; with it visible it
    ''' clears n_intervento, calls scarica_tutto and resumes the current exercise through ritorno.
    ''' </summary>
    Public Sub inizio()
        If My.Forms.MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf My.Forms.MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub

    ''' <summary>
    ''' Sets the per-exercise values in eserc and resets position and attempt state before
    ''' prep_intervento, so the first dispatch starts at exercise 1, step 1, sub-step 1.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        ' Exercises 8 and 9 get 6, matching the six ActivityStep values they accept; 10 to 12 get
        ' 0.
        eserc(8) = 6
        eserc(9) = 6
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' With ult_eserc 9 and esercx 1, the counter shown by ritorno starts at 8.
        ult_eserc = 9
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub

    ''' <summary>
    ''' Public wrapper that lets code outside the module reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    Private Sub ritorno()
        ' Shows how many exercises remain after the current one: 9 - 1 = 8 on the first and 0 on
        ' exercise 9.
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx
        ' esercx picks the exercise method; any value outside 1 to 12 matches no case and runs
        ' nothing.
        Select Case esercx
            Case 1 : esercizio01()
            Case 2 : esercizio02()
            Case 3 : esercizio03()
            Case 4 : esercizio04()
            Case 5 : esercizio05()
            Case 6 : esercizio06()
            Case 7 : esercizio07()
            Case 8 : esercizio08()
            Case 9 : esercizio09()
            Case 10 : esercizio10()
            Case 11 : esercizio11()
            Case 12 : esercizio12()
        End Select
    End Sub

End Module
