''' <summary>
''' Runs a short sequence of angle exercises. prep_int resets the shared counters (eserc, ult_eserc,
''' esercx, ActivityStep, sotto_es) and calls prep_intervento, after which ritorno dispatches on
''' esercx to one of the exercise routines. Each routine builds its screen only when ActivityStep is
''' between 1 and 12, sotto_es is 1 and memorizza returns "inizio". It then unloads the previous
''' exercise, writes the prompt, draws the angle or the statement list, lays out the answer buttons
''' and registers the expected answer. A sotto_es above 1 calls the answer routine with zeros
''' instead, and only esercizio01 to esercizio03 have bodies.
''' </summary>
Module AngleClassificationExercises

#Region "Esercizi"
    Private Sub esercizio01()
        ' ActivityStep indexes the twelve-item Choose lists below, so any step outside 1 to 12
        ' returns before drawing, where Choose would otherwise yield Nothing.
        Select Case ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12

            Case Else
                Exit Sub
        End Select
        Select Case sotto_es
            Case 1
                ' Setup runs only when memorizza, called with just its last argument set, returns
                ' "inizio"; any other result leaves the screen untouched.
                Select Case memorizza(, , , , , , , , , , , True)
                    Case "inizio"
                        scarica_es()
                        Dim testo1
                        ' The first step gets the longer instruction that mentions the grey
                        ' buttons, and later steps reuse a short one.
                        If ActivityStep = 1 Then : testo1 = "Valuta l'ampiezza di questo angolo scegliendo tra i pulsanti grigi la giusta misura dell'angolo." : End If
                        If ActivityStep > 1 Then : testo1 = "Indica l'ampiezza di questo angolo" : End If
                        Dim annotazioni = ""
                        p_cons8(testo1, 90, 14, 10, 1, True,
                                annotazioni, 1)
                        ' These are declared As Object because nr and nc are later reassigned to
                        ' one-element arrays for PrepareChoices.
                        Dim nr As Object = 360, nc As Object = 560, ri As Object = 0, ci As Object = 91
                        p_foglio_dis_6(nr, nc, ri, ci, Color.LightSeaGreen, True)
                        MainForm.p.Refresh()

                        ri = 200 : ci = 100
                        ' angolo_misura picks the angle in degrees for the current step; risp1
                        ' below repeats the same twelve values in the same order, so both lists
                        ' must be edited together.
                        Dim x1 = 100, y1 = 150, sp = 2, co = Color.GreenYellow, cr = Color.Black, ang_iniz = 0, angolo_misura = Choose(ActivityStep, 90, 45, 30, 60, 120, 180, 210, 270, 15, 360, 165, 75), rot = False
                        DrawAngle(ri, ci, x1, y1, sp, co, cr, ang_iniz, angolo_misura, rot, 14)
                        nc = {90} : nr = {30}
                        ' The last two arguments, 4 and 6, multiply to 24, the number of labels in
                        ' testo.
                        ri = calc_posx(5, 90, 4, 6) : ci = calc_posy(460, 30, 4, 6)
                        Dim testo(23) As String
                        testo(0) = "15°" : testo(1) = "30°"
                        testo(2) = "45°" : testo(3) = "60°" : testo(4) = "75°"
                        testo(5) = "90°" : testo(6) = "105°" : testo(7) = "120°"
                        testo(8) = "135°" : testo(9) = "150°" : testo(10) = "165°" : testo(11) = "180°" : testo(12) = "195°"
                        testo(13) = "210°" : testo(14) = "225°" : testo(15) = "240°"
                        testo(16) = "255°" : testo(17) = "270°" : testo(18) = "285°"
                        testo(19) = "300°" : testo(20) = "315°" : testo(21) = "330°" : testo(22) = "345°" : testo(23) = "360°"
                        PrepareChoices(nr, nc, ri, ci, 12, testo)
                        Dim risp1 = Choose(ActivityStep, 90, 45, 30, 60, 120, 180, 210, 270, 15, 360, 165, 75)
                        ' The answer is the 1-based position of the correct label. Labels rise in
                        ' 15° steps, so step 2 gives 45 / 15 = 3, the third label "45°", and step
                        ' 10 gives 360 / 15 = 24, the last label "360°".
                        Dim valore = risp1 / 15
                        att_risposta_c(valore, True)
                End Select
            ' Any sub-step after the first skips setup and calls att_risposta_c with zeros.
            Case > 1
                att_risposta_c(0, 0)
        End Select
    End Sub
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12

            Case Else
                Exit Sub
        End Select
        Select Case sotto_es
            Case 1
                Select Case memorizza(, , , , , , , , , , , True)
                    Case "inizio"
                        scarica_es()
                        Dim testo1
                        If ActivityStep = 1 Then : testo1 = "Di quale angolo si tratta? Scegli la giusta risposta." : End If
                        If ActivityStep > 1 Then : testo1 = "Che tipo di angolo è?" : End If

                        Dim annotazioni = ""
                        p_cons8(testo1, 90, 14, 10, 1, True,
                                annotazioni, 1)
                        Dim nr As Object = 360, nc As Object = 560, ri As Object = 0, ci As Object = 91
                        p_foglio_dis_6(nr, nc, ri, ci, Color.LightSeaGreen, True)
                        MainForm.p.Refresh()
                        ri = 200 : ci = 100
                        ' Uses the same angles as esercizio01, but rot is True here.
                        Dim x1 = 100, y1 = 150, sp = 2, co = Color.GreenYellow, cr = Color.Black, ang_iniz = 0, angolo_misura = Choose(ActivityStep, 90, 45, 30, 60, 120, 180, 210, 270, 15, 360, 165, 75), rot = True
                        DrawAngle(ri, ci, x1, y1, sp, co, cr, ang_iniz, angolo_misura, rot, 14)
                        nc = {180} : nr = {40}
                        ' The last two arguments, 2 and 3, multiply to 6, the number of angle-type
                        ' labels.
                        ri = calc_posx(5, 180, 2, 3) : ci = calc_posy(460, 40, 2, 3)
                        Dim testo(5) As String
                        testo(0) = "acuto" : testo(1) = "retto"
                        testo(2) = "ottuso" : testo(3) = "piatto" : testo(4) = "giro" : testo(5) = "concavo"
                        PrepareChoices(nr, nc, ri, ci, 12, testo)
                        ' Each value is the 1-based position in testo of the type for that step's
                        ' angle: 90° gives 2 ("retto"), 180° gives 4 ("piatto"), 210° gives 6
                        ' ("concavo") and 360° gives 5 ("giro"). Keep it aligned with the angle
                        ' list above.
                        Dim risp1 = Choose(ActivityStep, 2, 1, 1, 1, 3, 4, 6, 6, 1, 5, 3, 1)
                        Dim valore = risp1

                        att_risposta_c(valore, True)
                End Select
            Case > 1
                att_risposta_c(0, 0)
        End Select
    End Sub
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12

            Case Else
                Exit Sub
        End Select
        Select Case sotto_es
            Case 1
                Select Case memorizza(, , , , , , , , , , , True)
                    Case "inizio"
                        scarica_es()

                        Dim testo1 = "Indica con un clic le affermazioni vere."
                        Dim annotazioni = ""
                        p_cons8(testo1, 90, 14, 10, 1, True,
                                annotazioni, 1)
                        Dim testo_iniz(0) As String
                        testo_iniz(0) = "Quali di queste affermazioni sono vere?"
                        Dim t0 = "L'ampiezza dell'angolo piatto è doppia di quella dell'angolo retto."
                        Dim t1 = "L'ampiezza dell'angolo acuto è minore di quella dell'angolo ottuso."
                        Dim t2 = "L'unità di misura degli angoli è il grado."
                        Dim t3 = "Unendo due angoli acuti si ottiene sempre un angolo ottuso."
                        Dim t4 = "L'ampiezza degli angoli si può misurare anche con il metro."
                        Dim t5 = "Un angolo concavo è minore di un angolo convesso."
                        Dim t6 = "Unendo due angoli ottusi si ottiene sempre un angolo concavo."
                        Dim t7 = "Unendo due angoli retti si ottiene un angolo piatto."
                        Dim t8 = "Unendo due angoli piatti si ottiene un angolo giro."
                        Dim t9 = "L'angolo giro misura 360°."
                        Dim t10 = "L'angolo retto misura 180°."
                        Dim t11 = "Unendo 3 angoli retti si ottiene un angolo giro."
                        Dim nc = {550} : Dim nr = {30}
                        ' The 12 and 1 match the twelve statements placed in rec.
                        Dim ri = calc_posx(5, 550, 12, 1) : Dim ci = calc_posy(120, 35, 12, 1)
                        Dim rec(11) As Object
                        rec(0) = t0 : rec(1) = t1 : rec(2) = t2 : rec(3) = t3 : rec(4) = t4 : rec(5) = t5 : rec(6) = t6 : rec(7) = t7 : rec(8) = t8 : rec(9) = t9 : rec(10) = t10 : rec(11) = t11

                        PrepareChoices(nr, nc, ri, ci, 12, rec)
                        ' Correct statements are given as 1-based positions in rec, so 1 means t0
                        ' and 10 means t9. This routine takes an array, unlike att_risposta_c in
                        ' the other exercises.
                        att_risposte_c({1, 2, 3, 7, 8, 9, 10}, True)
                End Select
            Case > 1
                att_risposte_c(0, 0)
        End Select
    End Sub
    Private Sub esercizio04()
    End Sub
    Private Sub esercizio05()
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
    Private Sub esercizio13()
    End Sub
#End Region

    Public Sub inizio()
        ' The back button's visibility chooses the path. If it is hidden, p_schermo runs. If it is
        ' visible, n_intervento is reset, everything is unloaded and the current exercise is
        ' re-entered through ritorno.
        Dim b As Boolean = MainForm.BackButton.Visible
        Select Case b
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub
    Public Sub prep_int()
        ' Only the first three entries are nonzero, matching the three exercises with bodies, and
        ' ult_eserc marks the last of them.
        eserc(1) = 12
        eserc(2) = 12
        eserc(3) = 1
        eserc(4) = 0
        eserc(5) = 0
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        eserc(13) = 0
        ult_eserc = 3
        esercx = 1
        ' Starts at exercise 1, step 1, sub-step 1 with no attempts before prep_intervento runs.
        ActivityStep = 1 : sotto_es = 1 : sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one, for example 3 - 1 = 2 on the
        ' first.
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx outside 1 to 13 matches no case and nothing runs; 4 to 13 call empty routines.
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
            Case 13 : esercizio13()
        End Select
    End Sub
End Module
