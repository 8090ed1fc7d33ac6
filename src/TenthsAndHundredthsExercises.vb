''' <summary>
''' Runs a series of Italian-language exercises on tenths and hundredths, in which the pupil either
''' colours strips or squares of a tablet or picks one of three answer buttons. prep_int sets the
''' step count of each exercise in eserc and sets esercx, ActivityStep and sotto_es to 1, then calls
''' prep_intervento. inizio and ritorno_int both lead to ritorno, which shows how many exercises are
''' left and calls the esercizioNN routine chosen by esercx. Each routine branches on the shared
''' ActivityStep and sotto_es, and reads the pending origin, event, mouse position and button
''' through ExerciseEngine.memorizza, so one call handles one pending input and sotto_es carries the
''' state to the next call. Setup runs when the origin is "inizio"; later calls repaint cells, check
''' them on "ok", or register the answer key again with att_risposte_c.
''' </summary>
Module TenthsAndHundredthsExercises
    ''' <summary>
    ''' Handles eight steps selected by ActivityStep. Steps 1 and 2 are colouring tasks that move
    ''' through sotto_es 1, 2 and 3 and are checked when the origin is "ok". Steps 3 to 8 show three
    ''' buttons and pass att_risposte_c the 1-based place of the correct label: 2 ("10"), 3 ("100"),
    ''' 1, 1, 1 and 2 ("10") in that order.
    ''' </summary>
    Private Sub esercizio01()
        'In questo foglio si confrontano una tavoletta divisa in decimi e una divisa in centesimi dell'unità.
        'Scenario 1: si colora 1 decimo della tavoletta di sinistra e si preme 'Invio'.
        'Scenario 2: si colora 1 centesimo della tavoletta di destra e si preme 'Invio'.
        'Scenari 3-8: si confrontano decimi e centesimi scegliendo la risposta giusta fra 3 pulsanti.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' Setting the twelfth optional argument of memorizza gives the pending
                        ' origin, and setting the fourteenth gives the pending event. Only the
                        ' origin is tested in this setup branch.
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        ' Setup runs only for the "inizio" origin. Any other origin leaves
                        ' sotto_es at 1, so the next call is still waiting for setup.
                        If origine = "inizio" Then

                            Dim testo As Object = "Colora 1 decimo di questa tavoletta e poi premi 'Invio'."
                            Dim aiuto As Object = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro."
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                            ' Draws one tenths tablet at 50,150 with strips 200 by 20, passing 1
                            ' and 1 as colonne and righe. parte is 0 here, while later steps pass
                            ' the amount to show, so the pupil starts from a tablet with nothing
                            ' given.
                            Dim posX As Object = 50
                            Dim posY As Object = 150
                            Dim colonne As Object = 1
                            Dim righe As Object = 1
                            Dim largh As Object = 200
                            Dim alt As Object = 20
                            Dim passoX As Object = 250
                            Dim passoY As Object = 250
                            Dim parte As Object = 0
                            Dim colore As Object = Color.Red
                            p_tavolette_dec(posX, posY, colonne, righe, largh, alt, passoX, passoY, parte, colore)

                            ' The first 60 Line2Cells entries are disabled, raised above other
                            ' controls and tagged "marcato". The mousemove branch of sotto_es 2
                            ' checks that tag before recolouring, so only tagged controls can be
                            ' painted.
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).enabled = False
                            Next SharedIndex
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).BringToFront()
                            Next SharedIndex
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).tag = "marcato"
                            Next SharedIndex
                            ' Clears and disables the inizio control, then shows and focuses
                            ' OkButton. Setting sotto_es to 2 sends the next calls to the painting
                            ' and checking branch.
                            My.Forms.MainForm.inizio.Text = ""
                            My.Forms.MainForm.inizio.Enabled = False
                            My.Forms.MainForm.OkButton.Visible = True
                            My.Forms.MainForm.OkButton.Enabled = True
                            My.Forms.MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If

                    Case 2
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        ' Setting the ninth flag gives pos_m, which is used below as the key into
                        ' MainForm.Controls. Setting the eighth flag gives pulsante_m, which is
                        ' compared with MouseButtons values.
                        Dim pos_m As Object = ExerciseEngine.memorizza(, , , , , , , , True)
                        Dim pulsante_m As Object = ExerciseEngine.memorizza(, , , , , , , True)

                        ' On a mousemove from origin "f", a control tagged "marcato" turns Cyan
                        ' under the left button and White under the right button. Untagged
                        ' controls are left alone. Only Cyan is counted at "ok", so right-painting
                        ' a strip takes it back out of the tally.
                        If origine = "f" Then
                            If evento = "mousemove" Then
                                If My.Forms.MainForm.Controls.Item(pos_m).tag = "marcato" Then
                                    If pulsante_m = MouseButtons.Left Then
                                        My.Forms.MainForm.Controls.Item(pos_m).BackColor = Color.Cyan
                                    End If
                                    If pulsante_m = MouseButtons.Right Then
                                        My.Forms.MainForm.Controls.Item(pos_m).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If

                        ' t holds the expected Cyan count for each row of ten. With t = {1},
                        ' UBound(t) is 0, so only row 0 (Line2Cells(1) to (10)) is scanned.
                        ' Example: two painted strips give conta 2; "2" differs from "1", so
                        ' giuste stays 0. Since 0 differs from UBound(t)+1 = 1, errore runs.
                        ' Exactly one painted strip gives giuste 1 and esatto runs.
                        If origine = "ok" Then
                            Dim conta, giuste
                            Dim t As Object = {1}
                            conta = 0
                            giuste = 0

                            For b = 0 To UBound(t)                     't(lin)
                                For SharedIndex = 1 To 10              't(col)
                                    If Line2Cells(b * 10 + SharedIndex).BackColor = Color.Cyan Then
                                        conta = conta + 1
                                    End If
                                Next SharedIndex
                                ' Both sides go through CStr, so an integer count and the array
                                ' element compare as the same text, and 1 matches "1".
                                If CStr(conta) = CStr(t(b)) Then
                                    giuste = giuste + 1
                                    conta = 0
                                End If
                            Next b
                            ' errore and esatto exclude each other: the pupil passes only when the
                            ' number of matched rows equals the number of entries in t. In that
                            ' case p_inizio(3, True) runs right after esatto.
                            If giuste <> UBound(t) + 1 Then
                                errore()
                            End If

                            If giuste = UBound(t) + 1 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    ' Once sotto_es is 3, the next "inizio" origin calls fine() to close the step.
                    ' Other origins do nothing here.
                    Case 3
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        If origine = "inizio" Then
                            fine()
                        End If
                End Select

            ' Same flow as step 1, but on a hundredths tablet at 320,150 made of 20 by 20 squares,
            ' with the first 100 l3_t entries tagged and checked. The check scans l3_t(b*100+1) to
            ' (b*100+100), so with t = {1} exactly one Cyan square out of 100 is accepted.
            Case 2
                Select Case sotto_es
                    Case 1
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        If origine = "inizio" Then

                            Dim testo As Object = "Colora 1 centesimo della tavoletta di destra e poi premi 'Invio'."
                            Dim aiuto As Object = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro."
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                            Dim posX As Object = 320
                            Dim posY As Object = 150
                            Dim colonne As Object = 1
                            Dim righe As Object = 1
                            Dim largh As Object = 20
                            Dim alt As Object = 20
                            Dim passoX As Object = 250
                            Dim passoY As Object = 250
                            Dim parte As Object = 0
                            Dim colore As Object = Color.Red
                            p_tavolette_cent(posX, posY, colonne, righe, largh, alt, passoX, passoY, parte, colore)

                            ' Same preparation as for the tenths tablet, over 100 l3_t entries.
                            ' Enabled and Tag here reach the same members as enabled and tag in
                            ' step 1, because Visual Basic names are not case-sensitive.
                            For SharedIndex = 1 To 100
                                l3_t(SharedIndex).Enabled = False
                            Next SharedIndex
                            For SharedIndex = 1 To 100
                                l3_t(SharedIndex).BringToFront()
                            Next SharedIndex
                            For SharedIndex = 1 To 100
                                l3_t(SharedIndex).Tag = "marcato"
                            Next SharedIndex
                            My.Forms.MainForm.inizio.Text = ""
                            My.Forms.MainForm.inizio.Enabled = False
                            My.Forms.MainForm.OkButton.Visible = True
                            My.Forms.MainForm.OkButton.Enabled = True
                            My.Forms.MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If

                    Case 2
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                        Dim pos_m As Object = ExerciseEngine.memorizza(, , , , , , , , True)
                        Dim pulsante_m As Object = ExerciseEngine.memorizza(, , , , , , , True)

                        ' A square painted with the left button and then with the right button
                        ' ends up White and is not counted, so the pupil can undo a wrong square
                        ' before pressing ok.
                        If origine = "f" Then
                            If evento = "mousemove" Then
                                If My.Forms.MainForm.Controls.Item(pos_m).tag = "marcato" Then
                                    If pulsante_m = MouseButtons.Left Then
                                        My.Forms.MainForm.Controls.Item(pos_m).BackColor = Color.Cyan
                                    End If
                                    If pulsante_m = MouseButtons.Right Then
                                        My.Forms.MainForm.Controls.Item(pos_m).BackColor = Color.White
                                    End If
                                End If
                            End If
                        End If

                        If origine = "ok" Then
                            Dim conta, giuste
                            Dim t As Object = {1}
                            conta = 0
                            giuste = 0

                            ' Example: three Cyan squares give conta 3. "3" does not equal "1",
                            ' giuste stays 0 and errore runs. A single Cyan square anywhere among
                            ' the 100 passes.
                            For b = 0 To UBound(t)                     't(lin)
                                For SharedIndex = 1 To 100             't(col)
                                    If l3_t(b * 100 + SharedIndex).BackColor = Color.Cyan Then
                                        conta = conta + 1
                                    End If
                                Next SharedIndex
                                If CStr(conta) = CStr(t(b)) Then
                                    giuste = giuste + 1
                                    conta = 0
                                End If
                            Next b
                            If giuste <> UBound(t) + 1 Then
                                errore()
                            End If

                            If giuste = UBound(t) + 1 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        If origine = "inizio" Then
                            fine()
                        End If
                End Select

            ' From this step on, every step shows three buttons. sotto_es 1 builds them on
            ' "inizio", and every later sotto_es calls att_risposte_c again with the same key, so
            ' the key written in both places must be changed together.
            Case 3
                Select Case sotto_es
                    Case 1
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        If origine = "inizio" Then
                            Dim testo As Object = "Nella tavoletta di sinistra è colorato 1 DECIMO. Quanti decimi ci vogliono per colorare l'intero cioè l' UNITA'? Scegli la giusta risposta fra i 3 pulsanti."
                            Dim aiuto As Object = ""
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                            ' Width and height are one-element arrays. Positions come from
                            ' calc_posx(5,180,1,3) and calc_posy(420,60,1,3), the same layout used
                            ' in steps 3 to 8 of this routine.
                            Dim larghezze As Object = {180}
                            Dim altezze As Object = {60}
                            Dim posizioniX As Object = calc_posx(5, 180, 1, 3)
                            Dim posizioniY As Object = calc_posy(420, 60, 1, 3)
                            Dim elenco As Object = {"1", "10", "100"}
                            Dim carattere As Object = 18
                            PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)
                            ' Key {2} marks the second label, "10": ten tenths make the unit. The
                            ' second argument is False here, while esercizio02 to 05 pass True.
                            att_risposte_c({2}, False)
                        End If

                    ' For sotto_es 2 or more, only the answer key is registered again; the buttons
                    ' built at sotto_es 1 are not rebuilt.
                    Case Is > 1
                        att_risposte_c({2}, False)
                End Select

            Case 4
                Select Case sotto_es
                    Case 1
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        If origine = "inizio" Then
                            ' Hides the first three Cells entries before PrepareChoices runs again
                            ' for this step's labels.
                            For SharedIndex = 1 To 3
                                Cells(SharedIndex).visible = False
                            Next SharedIndex
                            Dim testo As Object = "Nella tavoletta di destra è colorato 1 CENTESIMO. Quanti centesimi ci vogliono per colorare l'intero cioè l' UNITA'? Scegli la giusta risposta fra i 3 pulsanti."
                            Dim aiuto As Object = ""
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                            Dim larghezze As Object = {180}
                            Dim altezze As Object = {60}
                            Dim posizioniX As Object = calc_posx(5, 180, 1, 3)
                            Dim posizioniY As Object = calc_posy(420, 60, 1, 3)
                            Dim elenco As Object = {"1", "10", "100"}
                            Dim carattere As Object = 18
                            PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)
                            ' Key {3} marks "100", the number of hundredths in the unit.
                            att_risposte_c({3}, False)
                        End If

                    Case Is > 1
                        att_risposte_c({3}, False)
                End Select

            Case 5
                Select Case sotto_es
                    Case 1
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        If origine = "inizio" Then
                            For SharedIndex = 1 To 3
                                Cells(SharedIndex).visible = False
                            Next SharedIndex
                            Dim testo As Object = "Guarda la parte colorata in ognuna delle 2 tavolette e indica quale delle 3 risposte è quella giusta."
                            Dim aiuto As Object = ""
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                            ' The first label is the correct one and matches key {1}. Unlike steps
                            ' 6 to 8, this step draws no tablets of its own.
                            Dim scelta1 As Object = "1 decimo è maggiore  di 1 centesimo."
                            Dim scelta2 As Object = "1 decimo è minore di 1 centesimo."
                            Dim scelta3 As Object = "1 decimo è uguale ad 1 centesimo."
                            Dim scelte As Object = {scelta1, scelta2, scelta3}
                            Dim larghezze As Object = {180}
                            Dim altezze As Object = {60}
                            Dim posizioniX As Object = calc_posx(5, 180, 1, 3)
                            Dim posizioniY As Object = calc_posy(420, 60, 1, 3)
                            Dim elenco As Object = scelte
                            Dim carattere As Object = 12
                            PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)
                            att_risposte_c({1}, False)
                        End If

                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select

            Case 6
                Select Case sotto_es
                    Case 1
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        If origine = "inizio" Then
                            ' scarica_es runs before any drawing. Then the tenths tablet gets
                            ' parte 0.1 and the hundredths tablet gets 0.09. Because 0.1 is
                            ' greater than 0.09, key {1} points to the "maggiore" label.
                            scarica_es()
                            Dim testo As Object = "Guarda la parte colorata in ognuna delle 2 tavolette e indica quale delle 3 risposte è quella giusta."
                            Dim aiuto As Object = ""
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)
                            p_tavolette_dec(50, 150, 1, 1, 200, 20, 250, 250, 0.1, Color.Cyan)
                            p_tavolette_cent(300, 150, 1, 1, 20, 20, 250, 250, 0.09, Color.Cyan)

                            Dim scelta1 As Object = "1 decimo è maggiore  di 9 centesimi."
                            Dim scelta2 As Object = "1 decimo è minore di 9 centesimi."
                            Dim scelta3 As Object = "1 decimo è uguale a 9 centesimi."
                            Dim scelte As Object = {scelta1, scelta2, scelta3}
                            Dim larghezze As Object = {180}
                            Dim altezze As Object = {60}
                            Dim posizioniX As Object = calc_posx(5, 180, 1, 3)
                            Dim posizioniY As Object = calc_posy(420, 60, 1, 3)
                            Dim elenco As Object = scelte
                            Dim carattere As Object = 12
                            PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)
                            att_risposte_c({1}, False)
                        End If

                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select

            Case 7
                Select Case sotto_es
                    Case 1
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        If origine = "inizio" Then
                            scarica_es()
                            Dim testo As Object = "Guarda la parte colorata in ognuna delle 2 tavolette e indica quale delle 3 risposte è quella giusta."
                            Dim aiuto As Object = ""
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)
                            ' Both tablets get 0.1, so the correct label is "uguale a 10
                            ' centesimi". It is listed first, which keeps the key at {1} as in
                            ' steps 5 and 6.
                            p_tavolette_dec(50, 150, 1, 1, 200, 20, 250, 250, 0.1, Color.Cyan)
                            p_tavolette_cent(300, 150, 1, 1, 20, 20, 250, 250, 0.1, Color.Cyan)

                            Dim scelta1 As Object = "1 decimo è uguale a 10 centesimi."
                            Dim scelta2 As Object = "1 decimo è minore di 10 centesimi."
                            Dim scelta3 As Object = "1 decimo è maggiore di 10 centesimi."
                            Dim scelte As Object = {scelta1, scelta2, scelta3}
                            Dim larghezze As Object = {180}
                            Dim altezze As Object = {60}
                            Dim posizioniX As Object = calc_posx(5, 180, 1, 3)
                            Dim posizioniY As Object = calc_posy(420, 60, 1, 3)
                            Dim elenco As Object = scelte
                            Dim carattere As Object = 12
                            PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)
                            att_risposte_c({1}, False)
                        End If

                    Case Is > 1
                        att_risposte_c({1}, False)
                End Select

            Case 8
                Select Case sotto_es
                    Case 1
                        Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                        Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                        If origine = "inizio" Then
                            scarica_es()
                            Dim testo As Object = "1 CENTESIMO di questa tavoletta è colorato. Quanti CENTESIMI ci vogliono per fare 1 DECIMO?"
                            Dim aiuto As Object = ""
                            p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)
                            ' Only the hundredths tablet is drawn, with 0.01 given. Ten hundredths
                            ' make 0.1, so key {2} points to "10".
                            p_tavolette_cent(300, 150, 1, 1, 20, 20, 250, 250, 0.01, Color.Cyan)

                            Dim scelta1 As Object = "1"
                            Dim scelta2 As Object = "10"
                            Dim scelta3 As Object = "100"
                            Dim scelte As Object = {scelta1, scelta2, scelta3}
                            Dim larghezze As Object = {180}
                            Dim altezze As Object = {60}
                            Dim posizioniX As Object = calc_posx(5, 180, 1, 3)
                            Dim posizioniY As Object = calc_posy(420, 60, 1, 3)
                            Dim elenco As Object = scelte
                            Dim carattere As Object = 12
                            PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)
                            att_risposte_c({2}, False)
                        End If

                    Case Is > 1
                        att_risposte_c({2}, False)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Handles only steps 1 to 4. The guard keeps ActivityStep inside the four entries of each
    ''' Choose call; Choose returns Nothing for an index outside its list.
    ''' </summary>
    Private Sub esercizio02()
        'Tavolette divise in decimi: si sceglie fra 3 pulsanti quante sono le tavolette colorate.

        If (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3) Or ActivityStep = 4 Then

            Select Case sotto_es
                Case 1
                    Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                    Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                    If origine = "inizio" Then

                        Dim testo As Object = "Quante sono le tavolette colorate?"
                        Dim aiuto As Object = ""

                        ' p_cons8 is called twice with the same text. The first call passes 5 and
                        ' 0 as its last numeric arguments; the second, made after scarica_es,
                        ' passes 8 and 2 as in esercizio01.
                        p_cons8(testo, 110, 14, 12, 5, True, aiuto, 0)

                        scarica_es()

                        p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                        ' parte for each step is 0.5, 0.2, 2.1 and 4. It is drawn on tenths
                        ' tablets 150 by 15, passing 3 and 2 where esercizio01 passes colonne and
                        ' righe, with 180 in the spacing places. Each value is the amount that
                        ' rispostaA names in words.
                        Dim parte As Object = Choose(ActivityStep, 0.5, 0.2, 2.1, 4)
                        p_tavolette_dec(10, 120, 3, 2, 150, 15, 180, 180, parte, Color.Cyan)

                        ' In every step the key points at rispostaA. rispostaB and rispostaC are
                        ' wrong answers that read the amount as whole units or as hundredths.
                        ' Example, step 3: 2.1 is "dueeundecimo", against "ventuno" and
                        ' "dueeuncentesimo".
                        Dim rispostaA As Object = Choose(ActivityStep, "zeroecinquedecimi", "zeroeduedecimi", "dueeundecimo", "quattro")
                        Dim rispostaB As Object = Choose(ActivityStep, "cinque", "due", "ventuno", "quaranta")
                        Dim rispostaC As Object = Choose(ActivityStep, "zeroecinquecentesimi", "zeroeduecentesimi", "dueeuncentesimo", "quattrocento")

                        Dim scelte As Object
                        ' The order changes from step to step, so steps 1 to 4 place rispostaA
                        ' first, second, second and first. The guard above ensures that one of
                        ' these four assignments always sets scelte.
                        If ActivityStep = 1 Then scelte = {rispostaA, rispostaB, rispostaC}
                        If ActivityStep = 2 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 3 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 4 Then scelte = {rispostaA, rispostaC, rispostaB}

                        Dim larghezze As Object = {250}
                        Dim altezze As Object = {40}
                        ' The layout arguments here are 3,1 with start 150 and y 450, while
                        ' esercizio01 uses 1,3 with 5 and 420.
                        Dim posizioniX As Object = calc_posx(150, 180, 3, 1)
                        Dim posizioniY As Object = calc_posy(450, 40, 3, 1)
                        Dim elenco As Object = scelte
                        Dim carattere As Object = 12
                        PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)

                        ' Each key equals the 1-based place of rispostaA in scelte. The same table
                        ' is repeated under Case Is > 1, so the order, the key and the repeat must
                        ' change together.
                        Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1})
                        att_risposte_c(risposte, True)


                    End If

                Case Is > 1
                    Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1})
                    att_risposte_c(risposte, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same structure as esercizio02, over eight steps on hundredths tablets 15 by 15. Example,
    ''' step 6: parte 1.04 matches "unoequattrocentesimi", against "centoquattro" and
    ''' "unoequattrodecimi". scelte is {B, A, C}, which puts the correct answer second, so the key
    ''' is {2}.
    ''' </summary>
    Private Sub esercizio03()
        'Come prima, ma con tavolette divise in centesimi.
        If (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3 Or ActivityStep = 4 Or ActivityStep = 5 Or ActivityStep = 6 Or ActivityStep = 7) Or ActivityStep = 8 Then

            Select Case sotto_es
                Case 1
                    Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                    Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                    If origine = "inizio" Then

                        Dim testo As Object = "Quante sono le tavolette colorate? Scegli la risposta giusta."
                        Dim aiuto As Object = ""

                        p_cons8(testo, 110, 14, 12, 5, True, aiuto, 0)

                        scarica_es()

                        p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                        ' Some values, such as 0.3 and 3.2, have no hundredths digit; their
                        ' correct answers are read in tenths, while rispostaC reads the same
                        ' digits as hundredths.
                        Dim parte As Object = Choose(ActivityStep, 0.3, 0.1, 3.2, 2, 0.22, 1.04, 1.36, 3.99)
                        p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, parte, Color.Cyan)

                        Dim rispostaA As Object = Choose(ActivityStep, "zeroetredecimi", "zeroeundecimo", "treeduedecimi", "due", "zeroeventidue centesimi", "unoequattrocentesimi", "unoetrentaseicentesimi", "treenovantanovecentesimi")
                        Dim rispostaB As Object = Choose(ActivityStep, "tre", "uno", "trentadue", "venti", "ventidue", "centoquattro", "centotrentasei", "trecentonovantanove")
                        Dim rispostaC As Object = Choose(ActivityStep, "zeroetrecentesimi", "zeroeuncentesimo", "treeduecentesimi", "duecento", "zeroeventidue decimi", "unoequattrodecimi", "unoetrentaseidecimi", "treenovantanovedecimi")

                        Dim scelte As Object
                        If ActivityStep = 1 Then scelte = {rispostaA, rispostaB, rispostaC}
                        If ActivityStep = 2 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 3 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 4 Then scelte = {rispostaA, rispostaC, rispostaB}
                        ' Steps 5 to 8 use the remaining orders, which place rispostaA third,
                        ' second, third and second, matching keys {3}, {2}, {3} and {2}.
                        If ActivityStep = 5 Then scelte = {rispostaC, rispostaB, rispostaA}
                        If ActivityStep = 6 Then scelte = {rispostaB, rispostaA, rispostaC}
                        If ActivityStep = 7 Then scelte = {rispostaB, rispostaC, rispostaA}
                        If ActivityStep = 8 Then scelte = {rispostaC, rispostaA, rispostaB}

                        Dim larghezze As Object = {250}
                        Dim altezze As Object = {40}
                        Dim posizioniX As Object = calc_posx(150, 180, 3, 1)
                        Dim posizioniY As Object = calc_posy(450, 40, 3, 1)
                        Dim elenco As Object = scelte
                        Dim carattere As Object = 12
                        PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)

                        ' Each entry equals the place of rispostaA in the scelte built for that
                        ' step. Keep it equal to the copy under Case Is > 1.
                        Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1}, {3}, {2}, {3}, {2})
                        att_risposte_c(risposte, True)

                    End If

                Case Is > 1
                    Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1}, {3}, {2}, {3}, {2})
                    att_risposte_c(risposte, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same four-step structure as esercizio02, but the labels are numerals with a decimal comma,
    ''' passed as plain strings to PrepareChoices rather than as parsed numbers. Example, step 3:
    ''' parte 1.3 matches "1,3", against "13" and "1,03". In step 4, parte 1 matches "1", against
    ''' "10" and "100".
    ''' </summary>
    Private Sub esercizio04()
        'Tavolette divise in decimi: le risposte sono scritte in cifre.
        If (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3) Or ActivityStep = 4 Then

            Select Case sotto_es
                Case 1
                    Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                    Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                    If origine = "inizio" Then

                        Dim testo As Object = "Quante sono le tavolette colorate? Scegli la risposta giusta."
                        Dim aiuto As Object = ""

                        p_cons8(testo, 110, 14, 12, 5, True, aiuto, 0)

                        scarica_es()

                        p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                        Dim parte As Object = Choose(ActivityStep, 0.7, 0.8, 1.3, 1)
                        p_tavolette_dec(10, 120, 3, 2, 150, 15, 180, 180, parte, Color.Cyan)

                        Dim rispostaA As Object = Choose(ActivityStep, "0,7", "0,8", "1,3", "1")
                        Dim rispostaB As Object = Choose(ActivityStep, "7", "8", "13", "10")
                        Dim rispostaC As Object = Choose(ActivityStep, "0,07", "0,08", "1,03", "100")

                        Dim scelte As Object
                        If ActivityStep = 1 Then scelte = {rispostaA, rispostaB, rispostaC}
                        If ActivityStep = 2 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 3 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 4 Then scelte = {rispostaA, rispostaC, rispostaB}

                        Dim larghezze As Object = {250}
                        Dim altezze As Object = {40}
                        Dim posizioniX As Object = calc_posx(150, 180, 3, 1)
                        Dim posizioniY As Object = calc_posy(450, 40, 3, 1)
                        Dim elenco As Object = scelte
                        Dim carattere As Object = 12
                        PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)

                        ' The keys 1, 2, 2 and 1 follow the same rule as in esercizio02: each is
                        ' the place of rispostaA after the reorder above.
                        Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1})
                        att_risposte_c(risposte, True)


                    End If

                Case Is > 1
                    Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1})
                    att_risposte_c(risposte, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same eight-step structure as esercizio03, with numeral labels. Example, step 5: parte 0.75
    ''' and scelte {C, B, A} give {"7,5", "75", "0,75"}, so key {3} marks "0,75". In step 8, 1.98
    ''' gives {"19,8", "1,98", "198"} and key {2}.
    ''' </summary>
    Private Sub esercizio05()
        'Tavolette divise in centesimi: le risposte sono scritte in cifre.

        If (ActivityStep = 1 Or ActivityStep = 2 Or ActivityStep = 3 Or ActivityStep = 4 Or ActivityStep = 5 Or ActivityStep = 6 Or ActivityStep = 7) Or ActivityStep = 8 Then

            Select Case sotto_es
                Case 1
                    Dim origine As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                    Dim evento As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

                    If origine = "inizio" Then

                        Dim testo As Object = "Quante sono le tavolette colorate? Scegli la risposta giusta."
                        Dim aiuto As Object = ""

                        p_cons8(testo, 110, 14, 12, 5, True, aiuto, 0)

                        scarica_es()

                        p_cons8(testo, 110, 14, 12, 8, True, aiuto, 2)

                        Dim parte As Object = Choose(ActivityStep, 0.6, 0.9, 2.4, 3, 0.75, 3.04, 3.24, 1.98)
                        p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, parte, Color.Cyan)

                        Dim rispostaA As Object = Choose(ActivityStep, "0,6", "0,9", "2,4", "3", "0,75", "3,04", "3,24", "1,98")
                        Dim rispostaB As Object = Choose(ActivityStep, "6", "9", "24", "30", "75", "304", "324", "198")
                        ' In steps 5 to 8, rispostaC moves the decimal comma by one place instead
                        ' of reading hundredths as tenths; for example, 3.24 gives "32,4".
                        Dim rispostaC As Object = Choose(ActivityStep, "0,06", "0,09", "2,04", "300", "7,5", "3,4", "32,4", "19,8")

                        Dim scelte As Object
                        If ActivityStep = 1 Then scelte = {rispostaA, rispostaB, rispostaC}
                        If ActivityStep = 2 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 3 Then scelte = {rispostaC, rispostaA, rispostaB}
                        If ActivityStep = 4 Then scelte = {rispostaA, rispostaC, rispostaB}
                        If ActivityStep = 5 Then scelte = {rispostaC, rispostaB, rispostaA}
                        If ActivityStep = 6 Then scelte = {rispostaB, rispostaA, rispostaC}
                        If ActivityStep = 7 Then scelte = {rispostaB, rispostaC, rispostaA}
                        If ActivityStep = 8 Then scelte = {rispostaC, rispostaA, rispostaB}

                        Dim larghezze As Object = {250}
                        Dim altezze As Object = {40}
                        Dim posizioniX As Object = calc_posx(150, 180, 3, 1)
                        Dim posizioniY As Object = calc_posy(450, 40, 3, 1)
                        Dim elenco As Object = scelte
                        Dim carattere As Object = 12
                        PrepareChoices(altezze, larghezze, posizioniX, posizioniY, carattere, elenco)

                        Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1}, {3}, {2}, {3}, {2})
                        att_risposte_c(risposte, True)


                    End If

                Case Is > 1
                    Dim risposte As Object = Choose(ActivityStep, {1}, {2}, {2}, {1}, {3}, {2}, {3}, {2})
                    att_risposte_c(risposte, True)
            End Select
        End If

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

    ''' <summary>
    ''' When BackButton is visible, n_intervento is reset to 0, scarica_tutto runs, and ritorno
    ''' re-enters the routine chosen by the current esercx with the current ActivityStep and
    ''' sotto_es. Otherwise only p_schermo runs.
    ''' </summary>
    Public Sub inizio()
        If My.Forms.MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()

        Else
            p_schermo()
        End If
    End Sub

    ''' <summary>
    ''' Sets the counters that every esercizio routine reads, and calls prep_intervento last, after
    ''' they are in place.
    ''' </summary>
    Public Sub prep_int()
        ' Each eserc(n) equals the number of ActivityStep values that esercizio n handles: 8 for
        ' esercizio01, 03 and 05, 4 for 02 and 04, and 0 for 6 to 12.
        eserc(1) = 8                                'qui è necessario indicare i numeri degli esercizi in corrispondenza degli scenari previsti nel raccontino
        eserc(2) = 4
        eserc(3) = 8
        eserc(4) = 4
        eserc(5) = 8
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 5                               'ultimo numero degli eserc_principali (da aggiornare ogni volta che si aggiunge uno scenario)

        esercx = 1                                  'numero dell'esercizio
        ' With ActivityStep and sotto_es at 1, the first call of each routine takes its setup
        ' branch once the "inizio" origin arrives.
        ActivityStep = 1                            'numero del nuovo esercizio se fai nuovo raccontino
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub

    ''' <summary>
    ''' Public entry point to the private ritorno; it changes no state of its own.
    ''' </summary>
    Public Sub ritorno_int()

        ritorno()
    End Sub

    Private Sub ritorno()
        ' With ult_eserc 5, esercx 1 shows 4 and esercx 5 shows 0. The integer result is converted
        ' to text when it is assigned.
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx                        'per visualizzare il numero degli scenari che restano

        ' esercx chooses the routine. A value outside 1 to 12 matches no Case, and nothing runs
        ' beyond the counter update above.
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
