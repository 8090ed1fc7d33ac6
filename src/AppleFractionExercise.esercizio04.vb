' Runs a fractions exercise on a set of twelve apple pictures as a small state machine that is
' re-entered once for each stored event. ActivityStep picks which fraction the student must
' colour, and sotto_es tracks the sub-step. In sub-step 1 an "inizio" event rebuilds the form: it
' shows the instructions, lays out the apples and arms the Ok button, then moves on to sub-step 2.
' In sub-step 2 mouse events paint apples cyan or white, and an "ok" event counts the cyan apples
' against the required number, calling esatto and p_inizio on a match or errore otherwise.
' Sub-step 3 waits for another "inizio" and calls fine. All input comes through memorizza, so what
' each call does depends on the values memorizza returns and on the sotto_es left by the previous
' call.
Partial Module AppleFractionExercise
#Region "insiemi"
    ''' <summary>
    ''' Steps 1 to 8 of ActivityStep repeat the same three sub-steps on the same twelve-apple
    ''' layout. Only the instruction text and the required count of coloured apples differ: 6, 4, 3,
    ''' 2, 1, 8, 9 and 2 for steps 1 to 8. Any other ActivityStep, or a sotto_es outside 1 to 3,
    ''' passes through this method without changing anything.
    ''' </summary>
    Private Sub esercizio04()

        Select Case (ActivityStep)
            Case 1 'descrizione dell'insieme 

                ' sotto_es persists between calls, so one call performs at most one sub-step and
                ' the next event is routed by whatever value this call leaves behind.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        ' Each memorizza call sets a single True flag in one optional position,
                        ' and that position chooses which stored value comes back. The twelfth
                        ' position gives the event name, which every sub-step compares with
                        ' "inizio", "f" or "ok".
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        ' Only an "inizio" event builds the exercise. Any other event in sub-step
                        ' 1 leaves both the form and sotto_es untouched, so the next call arrives
                        ' here again.
                        If click = "inizio" Then
                            ' scarica_es runs before any new text or picture is placed, so
                            ' everything laid out below starts from the form state it leaves.
                            scarica_es()
                            Dim istruzione As Object
                            Dim istruzione2 As Object
                            ' Inside this branch ActivityStep is 1, so istruzione receives the
                            ' one-half prompt. Half of the 12 apples is 12 ÷ 2 = 6, the count the
                            ' "ok" check in sub-step 2 requires.
                            If ActivityStep = 1 Then istruzione = "cambia lo sfondo a 1/2 (una metà) di questo insieme di mele e poi premi 'Invio' per sapere se è giusto.Per cambiare lo sfondo delle mele leggi le spiegazioni a fianco."
                            If ActivityStep = 6 Then istruzione = "Colora di giallo 2/3 (due terzi) di questo insieme di mele. Per colorare due terzi di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 3 parti uguali e poi colorare due delle 3 parti."
                            If ActivityStep = 7 Then istruzione = "Colora di giallo 3/4 (tre quarti) di questo insieme di mele. Per colorare tre quarti di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 4 parti uguali e poi colorare tre delle 4 parti."
                            If ActivityStep = 8 Then istruzione = "Colora di giallo 2/12 (due dodicesimi) di questo insieme di mele. Per colorare due dodicesimi di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 12 parti uguali e poi colorare due delle 3 parti."

                            ' istruzione2 describes left-button dragging to colour and
                            ' right-button dragging to restore, which is exactly how the painting
                            ' branch treats the two buttons.
                            istruzione2 = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            ' p_cons8 receives both texts with the same numeric arguments in all
                            ' eight steps, so the steps differ on screen only by the prompt.
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)

                            ' ilp is a one-element Integer array (single index 0), boxed as Object
                            ' and handed to p_im2 as its last array argument.
                            Dim ilp As Object = New Integer(0) {}
                            Dim pov As Object
                            Dim pox As Object
                            Dim mela As Object
                            Dim mel As Object


                            ' calc_posx and calc_posy get identical arguments in every step, so
                            ' the apples always sit in the same places whatever fraction is asked.
                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            ' mela and mel each hold a single value, so p_im2 receives one
                            ' background setting and one image choice for the whole set of apples.
                            mela = {1}
                            mel = {365}


                            ' After this call the code addresses pictures as pt(1) through pt(16),
                            ' so p_im2 with these arguments must leave at least sixteen entries in
                            ' pt or the loops below fail.
                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            ' Every apple starts white, the same colour a right-button drag
                            ' restores. Because the "ok" check counts only cyan, a fresh exercise
                            ' starts at a count of zero.
                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            ' The "marcato" tag is the only thing the painting code checks before
                            ' recolouring, so this loop is what makes apples 1 to 12 paintable.
                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            ' The apples are disabled, but the painting branch never reads
                            ' Enabled. It reaches a control through MainForm.Controls using the
                            ' stored choice and checks only its tag.
                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            ' Slots 13 to 16 are hidden, which leaves exactly twelve apples as the
                            ' whole that each fraction is taken of.
                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            ' The start button is blanked and disabled, while Ok is shown, enabled
                            ' and focused. A focused button takes the Enter key, which matches the
                            ' instruction to press 'Invio'.
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' sotto_es changes only after all setup has run, so the next event
                            ' goes to the painting branch. If any setup step throws, sotto_es
                            ' stays at 1.
                            sotto_es = 2

                        End If
                    Case 2 'si deve solo pigmentare
                        Dim ii
                        ' In this sub-step memorizza supplies four values: the event name (twelfth
                        ' position), the event kind (fourteenth), the chosen control (ninth) and
                        ' the mouse button (eighth).
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)

                        ' An "f" event carries mouse input. Only "mousemove" and "mousedown"
                        ' recolour, so holding a button while dragging paints every tagged apple
                        ' the pointer passes over.
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                ' scelta picks the control under the mouse from MainForm.Controls.
                                ' Any control the setup did not tag "marcato" keeps its colour.
                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    ' pulsante is tested for equality, so a move with no button
                                    ' pressed (None) changes nothing and hovering never paints.
                                    ' With both buttons held, the combined MouseButtons value
                                    ' matches neither test, so the apple also stays as it is.
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        ' The answer is checked only on an "ok" event. ii is reset to zero each
                        ' time, so repeated presses of Ok recount from scratch rather than
                        ' accumulate.
                        If click = "ok" Then
                            ii = 0
                            ' The loop scans all sixteen slots, including the four hidden ones.
                            ' Setup leaves those untouched, and only tagged controls get painted
                            ' here.
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The match must be exact: with a target of 6, five or seven cyan
                            ' apples both call errore. sotto_es stays 2, so the student can keep
                            ' repainting and press Ok again.
                            If ii <> 6 Then
                                errore()

                            End If
                            If ii = 6 Then
                                esatto()
                                ' p_inizio(3, True) is reached only after esatto. Its 3 matches
                                ' the sub-step that then waits for "inizio".
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3 'riporta il seguente stato del programma

                        ' Sub-step 3 reads only the event name. Every event other than "inizio" is
                        ' ignored, and "inizio" calls fine.
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If

                End Select
            Case 2
                ' Step 2 repeats the layout of step 1, with one third as the target fraction.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        ' As in every step, setup waits for "inizio". The layout below sets the
                        ' same colours, tags, enabled states and visibility as step 1.
                        If click = "inizio" Then
                            scarica_es()
                            ' One third of 12 apples is 12 ÷ 3 = 4, the count the "ok" check of
                            ' this step requires.
                            Dim istruzione As Object = "Colora di giallo 1/3 (un terzo) di questo insieme di mele. Per colorare un terzo di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 3 parti uguali e poi colorare una delle 3 parti."
                            Dim istruzione2 As Object = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)
                            ' The same one-element ilp, positions and image arrays as in every
                            ' step give an identical starting picture.
                            Dim ilp As Object = New Integer(0) {}
                            Dim pox
                            Dim pov
                            Dim mela
                            Dim mel


                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            mela = {1}
                            mel = {365}


                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            ' Whitening all twelve apples again keeps the starting count at zero
                            ' whatever colours were on the form before.
                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            ' Hiding slots 13 to 16 again keeps the whole at twelve apples, which
                            ' the 4-apple target depends on.
                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' From here the next event is handled as painting.
                            sotto_es = 2

                        End If

                    Case 2 'si deve solo pigmentare
                        Dim ii
                        ' The event name and the mouse details are read fresh on every call, so
                        ' each mouse event is judged on its own values.
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                ' Only tagged apples change colour. Left gives cyan, which is
                                ' counted, and right gives white, which is not.
                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        ' On "ok" the cyan apples are counted once more over all sixteen slots.
                        If click = "ok" Then
                            ii = 0
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The target is 4: three or five cyan apples both call errore and
                            ' leave the exercise open.
                            If ii <> 4 Then
                                errore()

                            End If
                            ' Exactly four cyan apples, one third of twelve, call esatto and then
                            ' p_inizio.
                            If ii = 4 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If

                    Case 3 'riporta il seguente stato del programma

                        ' As in step 1, only "inizio" ends the exercise here.
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If
                End Select

            Case 3
                ' Step 3 asks for one quarter of the same twelve apples.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        If click = "inizio" Then
                            scarica_es()
                            ' One quarter of 12 is 12 ÷ 4 = 3, the count this step checks.
                            Dim istruzione As Object = "Colora di giallo 1/4 (un quarto) di questo insieme di mele. Per colorare un quarto di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 4 parti uguali e poi colorare una delle 4 parti."
                            Dim istruzione2 As Object = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)
                            Dim ilp As Object = New Integer(0) {}
                            Dim pox
                            Dim pov
                            Dim mela
                            Dim mel


                            ' The positions stay those of the other steps.
                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            mela = {1}
                            mel = {365}


                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            ' The tags here and the white colours above must both be set before
                            ' any mouse event arrives, since painting checks the tag and counting
                            ' checks the colour.
                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' With setup done, the next event is routed to painting.
                            sotto_es = 2

                        End If

                    Case 2 'si deve solo pigmentare
                        Dim ii
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)
                        ' Mouse events recolour tagged apples exactly as in the earlier steps.
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        If click = "ok" Then
                            ii = 0
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The target is 3: two or four cyan apples call errore.
                            If ii <> 3 Then
                                errore()

                            End If
                            ' Exactly three cyan apples pass.
                            If ii = 3 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3 'riporta il seguente stato del programma

                        ' Reads the event name and ends only on "inizio".
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If
                End Select

            Case 4
                ' Step 4 asks for one sixth of the twelve apples.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        If click = "inizio" Then
                            scarica_es()
                            ' One sixth of 12 is 12 ÷ 6 = 2, the count this step checks.
                            Dim istruzione As Object = "Colora di giallo 1/6 (un sesto) di questo insieme di mele. Per colorare un sesto di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 6 parti uguali e poi colorare una delle 6 parti."
                            Dim istruzione2 As Object = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)
                            Dim ilp As Object = New Integer(0) {}
                            Dim pox
                            Dim pov
                            Dim mela
                            Dim mel


                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            mela = {1}
                            mel = {365}


                            ' The same layout call as in the other steps.
                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            ' Twelve visible apples remain, so the fraction is again taken of 12.
                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' The next event paints.
                            sotto_es = 2

                        End If
                    Case 2 'si deve solo pigmentare
                        Dim ii
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)
                        ' Painting works as in the earlier steps.
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        If click = "ok" Then
                            ii = 0
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The target is 2: one or three cyan apples call errore.
                            If ii <> 2 Then
                                errore()

                            End If
                            ' Exactly two cyan apples pass; step 8 uses the same target.
                            If ii = 2 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3 'riporta il seguente stato del programma

                        ' Only "inizio" ends this step.
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If
                End Select
            Case 5
                ' Step 5 asks for one twelfth, the smallest target of all the steps.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        If click = "inizio" Then
                            scarica_es()
                            ' One twelfth of 12 is 12 ÷ 12 = 1, so a single apple must be
                            ' coloured.
                            Dim istruzione As Object = "Colora di giallo 1/12 (un dodicesimo) di questo insieme di mele. Per colorare un dodicesimo di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 12 parti uguali e poi colorare una delle 12 parti."
                            Dim istruzione2 As Object = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)
                            Dim ilp As Object = New Integer(0) {}
                            Dim pox
                            Dim pov
                            Dim mela
                            Dim mel


                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            mela = {1}
                            mel = {365}


                            ' The layout is identical to the other steps.
                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' The next event paints.
                            sotto_es = 2

                        End If
                    Case 2 'si deve solo pigmentare
                        Dim ii
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)
                        ' Painting works as in the earlier steps.
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        If click = "ok" Then
                            ii = 0
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The target is 1: colouring none or two or more apples calls errore.
                            ' A drag easily colours more than one apple, and a right-button drag
                            ' can undo the extras before Ok.
                            If ii <> 1 Then
                                errore()

                            End If
                            ' Exactly one cyan apple passes.
                            If ii = 1 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3 'riporta il seguente stato del programma

                        ' Only "inizio" ends this step.
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If
                End Select

            Case 6
                ' Step 6 is the first step whose numerator is above one: two thirds.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        If click = "inizio" Then
                            scarica_es()
                            ' Splitting 12 into 3 parts gives 4 apples per part, and two parts
                            ' give 2 × 4 = 8, the count this step checks.
                            Dim istruzione As Object = "Colora di giallo 2/3 (due terzi) di questo insieme di mele. Per colorare due terzi di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 3 parti uguali e poi colorare due delle 3 parti."
                            Dim istruzione2 As Object = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)
                            Dim ilp As Object = New Integer(0) {}
                            Dim pox
                            Dim pov
                            Dim mela
                            Dim mel


                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            mela = {1}
                            mel = {365}


                            ' The layout is identical to the other steps.
                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' The next event paints.
                            sotto_es = 2

                        End If
                    Case 2 'si deve solo pigmentare
                        Dim ii
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)
                        ' Painting works as in the earlier steps.
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        If click = "ok" Then
                            ii = 0
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The target is 8: seven or nine cyan apples call errore.
                            If ii <> 8 Then
                                errore()

                            End If
                            ' Exactly eight cyan apples pass.
                            If ii = 8 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3 'riporta il seguente stato del programma

                        ' Only "inizio" ends this step.
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If
                End Select

            Case 7
                ' Step 7 asks for three quarters of the twelve apples.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        If click = "inizio" Then
                            scarica_es()
                            ' Splitting 12 into 4 parts gives 3 apples per part, and three parts
                            ' give 3 × 3 = 9, the largest target of the eight steps.
                            Dim istruzione As Object = "Colora di giallo 3/4 (tre quarti) di questo insieme di mele. Per colorare tre quarti di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 4 parti uguali e poi colorare tre delle 4 parti."
                            Dim istruzione2 As Object = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)
                            Dim ilp As Object = New Integer(0) {}
                            Dim pox
                            Dim pov
                            Dim mela
                            Dim mel


                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            mela = {1}
                            mel = {365}


                            ' The layout is identical to the other steps.
                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' The next event paints.
                            sotto_es = 2

                        End If
                    Case 2 'si deve solo pigmentare
                        Dim ii
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)
                        ' Painting works as in the earlier steps.
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        If click = "ok" Then
                            ii = 0
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The target is 9: eight or ten cyan apples call errore.
                            If ii <> 9 Then
                                errore()

                            End If
                            ' Exactly nine cyan apples pass.
                            If ii = 9 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3 'riporta il seguente stato del programma

                        ' Only "inizio" ends this step.
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If
                End Select

            Case 8
                ' Step 8 asks for two twelfths of the twelve apples.
                Select Case sotto_es
                    Case 1 ' evidenziare un insieme di mele

                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , , , , , , True)
                        If click = "inizio" Then
                            scarica_es()
                            ' Splitting 12 into 12 parts gives 1 apple per part, and two parts
                            ' give 2 × 1 = 2, the same count as one sixth in step 4.
                            Dim istruzione As Object = "Colora di giallo 2/12 (due dodicesimi) di questo insieme di mele. Per colorare due dodicesimi di un insieme di elementi si deve dividere mentalmente il numero degli elementi in 12 parti uguali e poi colorare due delle 3 parti."
                            Dim istruzione2 As Object = "Per cambiare lo sfondo delle mele  bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare lo sfondo precedente si tiene premuto il pulsante destro."
                            p_cons8(istruzione, 110, 12, 12, 1, True, istruzione2, 2)
                            Dim ilp As Object = New Integer(0) {}
                            Dim pox
                            Dim pov
                            Dim mela
                            Dim mel


                            pox = calc_posx(50, 130, 4, 4)   'calcolo le posizioni x delle immagini
                            pov = calc_posy(250, 100, 4, 4)     'calcolo le posizioni y delle immagini

                            mela = {1}
                            mel = {365}


                            ' The layout is identical to the other steps.
                            p_im2(pox, pov, mel, mela, ilp)           'PREPARO LE IMMAGINI' coordinata x,coordinata y,tipo di immagine,sfondo 1.selezionato o 0 nessun sfondo


                            For SharedIndex = 1 To 12
                                pt(SharedIndex).backcolor = Color.White

                            Next

                            For b = 1 To 12
                                pt(b).Tag = "marcato"

                            Next

                            For c = 1 To 12
                                pt(c).enabled = False

                            Next

                            For c = 13 To 16
                                pt(c).visible = False
                            Next
                            MainForm.inizio.Text = ""
                            MainForm.inizio.Enabled = False
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            MainForm.OkButton.Focus()
                            ' The next event paints.
                            sotto_es = 2

                        End If
                    Case 2 'si deve solo pigmentare
                        Dim ii
                        Dim click = memorizza(, , , , , , , , , , , True)
                        Dim tipo = memorizza(, , , , , , , , , , , , , True)
                        Dim scelta = memorizza(, , , , , , , , True)
                        Dim pulsante = memorizza(, , , , , , , True)
                        ' Painting works as in the earlier steps.
                        If click = "f" Then
                            If tipo = "mousemove" Or tipo = "mousedown" Then

                                If MainForm.Controls.Item(scelta).tag = "marcato" Then
                                    If pulsante = Windows.Forms.MouseButtons.Left Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.Cyan
                                    End If
                                    If pulsante = Windows.Forms.MouseButtons.Right Then
                                        MainForm.Controls.Item(scelta).BackColor = Color.White
                                    End If
                                End If
                            End If

                        End If
                        If click = "ok" Then
                            ii = 0
                            For SharedIndex = 1 To 16
                                If pt(SharedIndex).BackColor = Color.Cyan Then
                                    ii = ii + 1

                                End If
                            Next
                            ' The target is 2: one or three cyan apples call errore.
                            If ii <> 2 Then
                                errore()

                            End If
                            ' Exactly two cyan apples pass, the same result that one sixth
                            ' requires, since 2/12 and 1/6 name the same share of twelve.
                            If ii = 2 Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If
                    Case 3 'riporta il seguente stato del programma

                        ' Only "inizio" ends this last step.
                        Dim ok = memorizza(, , , , , , , , , , , True)
                        If ok = "inizio" Then
                            fine()
                        End If
                End Select
        End Select

    End Sub
#End Region
End Module
