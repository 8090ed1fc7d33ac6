''' <summary>
''' Runs a sequence of six decimal-number exercises, in which the pupil reads coloured tablets
''' (whole tablets, tenths strips, hundredths cells) and writes the amount in words or digits, or
''' colours the amount shown on a label. prep_int sets per-exercise step counts and resets the
''' module-wide counters esercx, ActivityStep and sotto_es. ritorno then dispatches on esercx to one
''' esercizioNN routine. Each routine branches first on ActivityStep, which picks the numbers and
''' answer from parallel Choose lists, and then on sotto_es, which moves from building the screen
''' (1) to handling input (2) to closing (3). The event kind each routine reacts to comes from
''' memorizza, whose result is compared with strings such as "inizio", "f" and "ok".
''' </summary>
Module DecimalReadingWritingExercises
    ''' <summary>
    ''' Writing exercise in words for tenths: for each of four steps it draws a number of tablets,
    ''' opens one yellow text box and passes the expected word form of that amount to
    ''' att_scrivi_tab_t_3.
    ''' </summary>
    Private Sub esercizio01()
        ' The accepted steps 1 to 4 match eserc(1) = 4 set in prep_int; any other ActivityStep
        ' value falls through and does nothing.
        Select Case ActivityStep

            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        ' Only x1 is tested here; the screen is built only when the event
                        ' memorizza reports is "inizio", so any other event in sub-step 1 is
                        ' ignored.
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        If x1 = "inizio" Then
                            ' The previous exercise's controls are cleared before new ones are
                            ' created, so labels and tablets from an earlier step do not stay on
                            ' the form.
                            scarica_es()


                            Dim testo1 As Object
                            ' Only the first step carries the full instruction and the example of
                            ' the word format; later steps show the short question alone.
                            If ActivityStep = 1 Then testo1 = "Quante sono le tavolette colorate? Scrivilo nel cartellino giallo e poi premi 'Invio'." & vbCr & "(scrivere in lettere ad es: 0,2=zeroeduedecimi)"
                            If ActivityStep > 1 Then testo1 = "Quante sono le tavolette colorate?"
                            Dim spieg = spieg_scrivi_tab_t_3
                            p_cons8(testo1, 110, 14, 12, 5, True, spieg, 1)

                            ' Choose is 1-based on ActivityStep: step 3 gives 2.1, and step 3 of
                            ' the answer list below gives "dueeundecimo", so the two lists must
                            ' stay in the same order and length.
                            Dim XX As Object = Choose(ActivityStep, 0.5, 0.2, 2.1, 4)
                            p_tavolette_dec(10, 120, 3, 2, 150, 15, 180, 180, XX, Color.Cyan)

                            Dim POSX As Object = {360}
                            Dim POSY As Object = {50}
                            Dim TE As Object = {""}
                            ' The font size grows with HeightScale: at 1.5 the 20-point font becomes
                            ' 30 points.
                            Dim fo As Object = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            Dim co As Object = {Color.Yellow}
                            Dim cof As Object = {Color.Black}
                            Dim W As Object = {100}
                            Dim L As Object = {500}


                            ' The box is described by parallel one-element arrays (position, text,
                            ' size, colours, font), each holding the settings for its single box.
                            p_t8(POSY, POSX, TE, W, L, co, cof, fo)

                            ' SharedIndex is a module-level counter, not a local, so after this
                            ' loop it is left at 7; the first six t8_t boxes are raised above the
                            ' tablets drawn just before.
                            For SharedIndex = 1 To 6
                                t8_t(SharedIndex).BringToFront()
                            Next

                            Dim TER As Object
                            TER = Choose(ActivityStep, "zeroecinquedecimi", "zeroeduedecimi", "dueeundecimo", "quattro")
                            Dim num(0) As Integer
                            num = {1}
                            Dim TES(0) As Object
                            ' The answer list and the num list are both one element long, pairing
                            ' answer text TER with box 1.
                            TES = {TER}

                            ' The answer list and target boxes are handed over here, once, while
                            ' the screen is built in sub-step 1.
                            att_scrivi_tab_t_3(TES, num, t8_t, True)

                        End If
                    ' Every sub-step above 1 goes to att_scrivi_tab_t_3 with all-zero arguments
                    ' instead of rebuilding the screen; the answer list is passed only in sub-step
                    ' 1.
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)


                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Same flow as esercizio01 over eight steps, using the hundredths drawing routine so that
    ''' steps 5 to 8 can show two decimal places.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep

            ' Eight steps here, matching eserc(2) = 8 in prep_int.
            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case sotto_es
                    Case 1
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        If x1 = "inizio" Then
                            scarica_es()


                            Dim testo1 As Object
                            If ActivityStep = 1 Then testo1 = "Quante sono le tavolette colorate? Scrivilo nel cartellino giallo e poi premi 'Invio'." & vbCr & "(scrivere in lettere ad es: 0,2=zeroeduedecimi)"
                            If ActivityStep > 1 Then testo1 = "Quante sono le tavolette colorate?"
                            Dim spieg = spieg_scrivi_tab_t_3
                            p_cons8(testo1, 110, 14, 12, 5, True, spieg, 1)

                            ' Steps 1 to 4 use at most tenths and steps 5 to 8 use hundredths; for
                            ' example step 6 draws 1.04 and expects "unoequattrocentesimi" from
                            ' the list below.
                            Dim XX As Object = Choose(ActivityStep, 0.3, 0.1, 3.2, 2, 0.22, 1.04, 1.36, 3.99)
                            ' p_tavolette_cent replaces p_tavolette_dec and takes 15 as its fifth
                            ' argument where the tenths version takes 150.
                            p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, XX, Color.Cyan)

                            Dim POSX As Object = {400}
                            Dim POSY As Object = {50}
                            Dim TE As Object = {""}
                            Dim fo As Object = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            Dim co As Object = {Color.Yellow}
                            Dim cof As Object = {Color.Black}
                            ' The box is 80 wide here against 100 in esercizio01, and sits at x
                            ' 400 instead of 360.
                            Dim W As Object = {80}
                            Dim L As Object = {500}


                            p_t8(POSY, POSX, TE, W, L, co, cof, fo)

                            For SharedIndex = 1 To 6
                                t8_t(SharedIndex).BringToFront()
                            Next

                            Dim TER As Object
                            TER = Choose(ActivityStep, "zeroetredecimi", "zeroeundecimo", "treeduedecimi", "due", "zeroeventiduecentesimi", "unoequattrocentesimi", "unoetrentaseicentesimi", "treenovantanovecentesimi")
                            Dim num(0) As Integer
                            num = {1}
                            Dim TES(0) As Object
                            TES = {TER}

                            att_scrivi_tab_t_3(TES, num, t8_t, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)


                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Same flow as esercizio01 but the answer is written in digits, as the first-step hint says.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep

            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        If x1 = "inizio" Then
                            scarica_es()


                            Dim testo1 As Object
                            If ActivityStep = 1 Then testo1 = "Quante sono le tavolette colorate? Scrivilo nel cartellino giallo e poi premi 'Invio'." & vbCr & "(scrivere in cifre)"
                            If ActivityStep > 1 Then testo1 = "Quante sono le tavolette colorate?"
                            Dim spieg = spieg_scrivi_tab_t_3
                            p_cons8(testo1, 110, 14, 12, 5, True, spieg, 1)

                            ' Step 4 draws 2 and expects "2", with no decimal part written.
                            Dim XX As Object = Choose(ActivityStep, 0.3, 0.1, 3.2, 2)
                            p_tavolette_dec(10, 120, 3, 2, 150, 15, 180, 180, XX, Color.Cyan)

                            ' The box is placed further left and made wider (270) than in the word
                            ' exercises.
                            Dim POSX As Object = {120}
                            Dim POSY As Object = {50}
                            Dim TE As Object = {""}
                            Dim fo As Object = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            Dim co As Object = {Color.Yellow}
                            Dim cof As Object = {Color.Black}
                            Dim W As Object = {270}
                            Dim L As Object = {500}


                            p_t8(POSY, POSX, TE, W, L, co, cof, fo)

                            For SharedIndex = 1 To 6
                                t8_t(SharedIndex).BringToFront()
                            Next

                            Dim TER As Object
                            ' Expected answers use a comma as decimal separator: step 3 draws 3.2
                            ' and expects the text "3,2".
                            TER = Choose(ActivityStep, "0,3", "0,1", "3,2", "2")
                            Dim num(0) As Integer
                            num = {1}
                            Dim TES(0) As Object
                            TES = {TER}

                            att_scrivi_tab_t_3(TES, num, t8_t, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)


                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Digit version of esercizio02: eight steps of tenths and hundredths, answers as
    ''' comma-separated numerals.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep

            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case sotto_es
                    Case 1
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        If x1 = "inizio" Then
                            scarica_es()


                            Dim testo1 As Object
                            If ActivityStep = 1 Then testo1 = "Quante sono le tavolette colorate? Scrivilo nel cartellino giallo e poi premi 'Invio'." & vbCr & "(scrivere in cifre)"
                            If ActivityStep > 1 Then testo1 = "Quante sono le tavolette colorate?"
                            Dim spieg = spieg_scrivi_tab_t_3
                            p_cons8(testo1, 110, 14, 12, 5, True, spieg, 1)

                            Dim XX As Object = Choose(ActivityStep, 0.7, 0.8, 1.3, 1, 0.56, 2.04, 3.85, 2.98)
                            p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, XX, Color.Cyan)

                            Dim POSX As Object = {120}
                            Dim POSY As Object = {50}
                            Dim TE As Object = {""}
                            Dim fo As Object = {New Font("arial", 20 * HeightScale, FontStyle.Bold)}
                            Dim co As Object = {Color.Yellow}
                            Dim cof As Object = {Color.Black}
                            Dim W As Object = {270}
                            Dim L As Object = {500}


                            p_t8(POSY, POSX, TE, W, L, co, cof, fo)

                            For SharedIndex = 1 To 6
                                t8_t(SharedIndex).BringToFront()
                            Next

                            Dim TER As Object
                            ' Each text matches the drawn amount with a comma for the point, e.g.
                            ' step 7 draws 3.85 and expects "3,85".
                            TER = Choose(ActivityStep, "0,7", "0,8", "1,3", "1", "0,56", "2,04", "3,85", "2,98")
                            Dim num(0) As Integer
                            num = {1}
                            Dim TES(0) As Object
                            TES = {TER}

                            att_scrivi_tab_t_3(TES, num, t8_t, True)

                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)


                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Colouring exercise for tenths: sub-step 1 shows a number on an orange label over 60 blank
    ''' strips, sub-step 2 lets the pupil paint strips cyan with the mouse and checks the count on
    ''' "ok", sub-step 3 ends on "inizio".
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep

            Case 1, 2, 3, 4
                Select Case sotto_es
                    Case 1
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        If x1 = "inizio" Then
                            scarica_es()

                            Dim testo1 As Object = "Colora la parte indicata dal numero scritto nell'etichetta e poi schiaccia 'Invio'."
                            Dim spieg As Object = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro."
                            p_cons8(testo1, 110, 14, 12, 1, True, spieg, 2)

                            ' A value of 0 is passed where the other exercises pass the amount to
                            ' show.
                            p_tavolette_dec(10, 120, 3, 2, 150, 15, 180, 180, 0, Color.Cyan)

                            ' The three passes disable the 60 strips, raise them and tag them
                            ' "marcato"; the tag is what sub-step 2 checks, so only these strips
                            ' can be recoloured by the mouse.
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).enabled = False
                            Next
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 60
                                Line2Cells(SharedIndex).tag = "marcato"
                            Next

                            ' XX is only shown as the label text; the amount to colour is checked
                            ' against the separate giuste values in sub-step 2.
                            Dim XX As Object = Choose(ActivityStep, 0.6, 0.9, 2.4, 3)
                            Dim bor As Object = {2}
                            Dim al As Object = {1}
                            Dim cof As Object = {Color.Black}
                            Dim fo As Object = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim POSX As Object = {120}
                            Dim POSY As Object = {50}
                            Dim W As Object = {220}
                            Dim L As Object = {450}
                            Dim co As Object = {Color.Orange}
                            Dim TE As Object = {XX}
                            ' ApplyLabelLayout takes the same kind of parallel one-element arrays
                            ' as p_t8, plus border, alignment and text colour.
                            ApplyLabelLayout(POSY, POSX, TE, W, L, co, fo, bor, al, cof)

                            ' The start button is blanked and disabled and OK is shown and
                            ' focused; sotto_es is set to 2 directly so the next event goes to the
                            ' input branch.
                            My.Forms.MainForm.inizio.Text = ""
                            My.Forms.MainForm.inizio.Enabled = False
                            My.Forms.MainForm.OkButton.Visible = True
                            My.Forms.MainForm.OkButton.Enabled = True
                            My.Forms.MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If

                    Case 2
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        ' x3 selects a control in MainForm.Controls and x4 is compared with
                        ' MouseButtons values, so both must come from the same mouse event as x2.
                        Dim x3 As Object = memorizza(, , , , , , , , True)
                        Dim x4 As Object = memorizza(, , , , , , , True)

                        If x1 = "f" Then
                            If x2 = "mousemove" Or x2 = "mousedown" Then
                                ' Controls without the "marcato" tag are left alone, so moving
                                ' over other form controls does not recolour them.
                                If My.Forms.MainForm.Controls(x3).tag = "marcato" Then
                                    ' Left button paints cyan, right button resets to white; any
                                    ' other button value does nothing.
                                    If x4 = MouseButtons.Left Then My.Forms.MainForm.Controls(x3).BackColor = Color.Cyan
                                    If x4 = MouseButtons.Right Then My.Forms.MainForm.Controls(x3).BackColor = Color.White
                                End If
                            End If
                        End If

                        If x1 = "ok" Then
                            Dim colorate As Object
                            Dim giuste As Integer
                            ' The expected count is the label value times ten: step 3 shows 2.4
                            ' and needs 24 cyan strips, step 4 shows 3 and needs 30.
                            If ActivityStep = 1 Then giuste = 6
                            If ActivityStep = 2 Then giuste = 9
                            If ActivityStep = 3 Then giuste = 24
                            If ActivityStep = 4 Then giuste = 30
                            colorate = 0
                            For SharedIndex = 1 To 60
                                ' Only cyan strips count, so a strip reset to white by the right
                                ' button drops out of the total.
                                If CType(Line2Cells(SharedIndex).BackColor, Color) = Color.Cyan Then colorate = colorate + 1
                            Next
                            ' Exactly one of the two branches runs; a wrong count leaves sotto_es
                            ' at 2 so the pupil can keep painting and press OK again.
                            If colorate <> giuste Then errore()
                            If colorate = giuste Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If

                    ' Reached after a correct answer; the next "inizio" event calls fine.
                    Case 3
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        If x1 = "inizio" Then fine()

                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Colouring exercise for hundredths: six tablets of 100 cells each (600 in all) are painted
    ''' yellow cell by cell or a whole tablet at a time by double-click, and the yellow count is
    ''' checked on "ok".
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep

            Case 1, 2, 3, 4, 5, 6, 7, 8
                Select Case sotto_es
                    Case 1
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        If x1 = "inizio" Then
                            scarica_es()

                            Dim testo1 As Object = "Colora la parte indicata dal numero scritto nell'etichetta e poi schiaccia 'Invio'."
                            Dim spieg As Object = "Per colorare le tavolette bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro. Per colorare tutta una tavoletta più velocemente è possibile fare doppio clic con il tasto destro in un punto qualsiasi della tavoletta. Per togliere il colore fare  doppio clic con il tasto sinistro."
                            p_cons8(testo1, 110, 14, 12, 1, True, spieg, 2)

                            p_tavolette_cent(10, 120, 3, 2, 15, 15, 180, 180, 0, Color.Cyan)

                            ' Cells are numbered 1 to 600 in blocks of 100 per tablet; the
                            ' double-click code below relies on that numbering.
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Enabled = False
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).BringToFront()
                            Next
                            For SharedIndex = 1 To 600
                                l3_t(SharedIndex).Tag = "marcato"
                            Next

                            ' The label values run over eight steps, matching eserc(6) = 8 in
                            ' prep_int.
                            Dim XX As Object = Choose(ActivityStep, 0.5, 0.2, 2.1, 4, 0.31, 3.02, 2.41, 2.99)
                            Dim bor As Object = {2}
                            Dim al As Object = {1}
                            Dim cof As Object = {Color.Black}
                            Dim fo As Object = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            Dim POSX As Object = {120}
                            Dim POSY As Object = {50}
                            Dim W As Object = {220}
                            Dim L As Object = {450}
                            Dim co As Object = {Color.Orange}
                            Dim TE As Object = {XX}
                            ApplyLabelLayout(POSY, POSX, TE, W, L, co, fo, bor, al, cof)

                            My.Forms.MainForm.inizio.Text = ""
                            My.Forms.MainForm.inizio.Enabled = False
                            My.Forms.MainForm.OkButton.Visible = True
                            My.Forms.MainForm.OkButton.Enabled = True
                            My.Forms.MainForm.OkButton.Focus()
                            sotto_es = 2
                        End If

                    Case 2
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        Dim x2 As Object = memorizza(, , , , , , , , , , , , , True)
                        Dim x3 As Object = memorizza(, , , , , , , , True)
                        Dim x4 As Object = memorizza(, , , , , , , True)
                        ' The paint colour and total are set on every call, so painting and
                        ' counting always use yellow over all 600 cells.
                        Dim colore As Object = Color.Yellow
                        Dim tot As Object = 600
                        Dim giuste As Object
                        ' The expected count is the label value times one hundred: 0.31 needs 31
                        ' yellow cells, 2.99 needs 299.
                        If ActivityStep = 1 Then giuste = 50
                        If ActivityStep = 2 Then giuste = 20
                        If ActivityStep = 3 Then giuste = 210
                        If ActivityStep = 4 Then giuste = 400
                        If ActivityStep = 5 Then giuste = 31
                        If ActivityStep = 6 Then giuste = 302
                        If ActivityStep = 7 Then giuste = 241
                        If ActivityStep = 8 Then giuste = 299

                        If x1 = "f" Then
                            If x2 = "mousemove" Or x2 = "mousedown" Then
                                If My.Forms.MainForm.Controls(x3).tag = "marcato" Then
                                    ' Same drag painting as esercizio05 but in yellow; only
                                    ' "marcato" cells react.
                                    If x4 = MouseButtons.Left Then My.Forms.MainForm.Controls(x3).BackColor = colore
                                    If x4 = MouseButtons.Right Then My.Forms.MainForm.Controls(x3).BackColor = Color.White
                                End If
                            End If
                        End If

                        ' Whole-tablet fill: the double-clicked cell is first marked red if white
                        ' or blue if yellow, then the marker is found to learn which tablet was
                        ' hit.
                        If x1 = "f" Then
                            If x2 = "dblclick" Then
                                Dim ultimo As Integer = 0
                                Dim tavoletta As Integer = 0
                                ' A cell of any other colour gets no marker, so the scan finds
                                ' none, tavoletta stays 0 and nothing is filled.
                                If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.White Then My.Forms.MainForm.Controls(x3).BackColor = Color.Red
                                If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Yellow Then My.Forms.MainForm.Controls(x3).BackColor = Color.Blue
                                ' The scan keeps the highest-numbered red or blue cell; it finds
                                ' the new marker because every fill below repaints its whole
                                ' block, marker included, leaving no red or blue cell behind.
                                For SharedIndex = 1 To 600
                                    If l3_t(SharedIndex).BackColor = Color.Red Then ultimo = SharedIndex
                                    If l3_t(SharedIndex).BackColor = Color.Blue Then ultimo = SharedIndex
                                Next
                                ' Ranges of 100 map the marker to a tablet: a marker at cell 245
                                ' falls in 201 to 300, so tavoletta is 3.
                                If ultimo > 0 And ultimo < 101 Then tavoletta = 1
                                If ultimo > 100 And ultimo < 201 Then tavoletta = 2
                                If ultimo > 200 And ultimo < 301 Then tavoletta = 3
                                If ultimo > 300 And ultimo < 401 Then tavoletta = 4
                                If ultimo > 400 And ultimo < 501 Then tavoletta = 5
                                If ultimo > 500 And ultimo < 601 Then tavoletta = 6

                                ' A red marker (the cell was white) fills the whole tablet yellow;
                                ' a blue marker (the cell was yellow) clears it to white.
                                If tavoletta = 1 Then
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Red Then
                                        For SharedIndex = 1 To 100
                                            l3_t(SharedIndex).BackColor = Color.Yellow
                                        Next
                                    End If
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Blue Then
                                        For b = 1 To 100
                                            l3_t(b).BackColor = Color.White
                                        Next
                                    End If
                                End If
                                If tavoletta = 2 Then
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Red Then
                                        For SharedIndex = 101 To 200
                                            l3_t(SharedIndex).BackColor = Color.Yellow
                                        Next
                                    End If
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Blue Then
                                        For b = 101 To 200
                                            l3_t(b).BackColor = Color.White
                                        Next
                                    End If
                                End If
                                If tavoletta = 3 Then
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Red Then
                                        For SharedIndex = 201 To 300
                                            l3_t(SharedIndex).BackColor = Color.Yellow
                                        Next
                                    End If
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Blue Then
                                        For b = 201 To 300
                                            l3_t(b).BackColor = Color.White
                                        Next
                                    End If
                                End If
                                If tavoletta = 4 Then
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Red Then
                                        For SharedIndex = 301 To 400
                                            l3_t(SharedIndex).BackColor = Color.Yellow
                                        Next
                                    End If
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Blue Then
                                        For b = 301 To 400
                                            l3_t(b).BackColor = Color.White
                                        Next
                                    End If
                                End If
                                If tavoletta = 5 Then
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Red Then
                                        For SharedIndex = 401 To 500
                                            l3_t(SharedIndex).BackColor = Color.Yellow
                                        Next
                                    End If
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Blue Then
                                        For b = 401 To 500
                                            l3_t(b).BackColor = Color.White
                                        Next
                                    End If
                                End If
                                If tavoletta = 6 Then
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Red Then
                                        For SharedIndex = 501 To 600
                                            l3_t(SharedIndex).BackColor = Color.Yellow
                                        Next
                                    End If
                                    If CType(My.Forms.MainForm.Controls(x3).BackColor, Color) = Color.Blue Then
                                        For b = 501 To 600
                                            l3_t(b).BackColor = Color.White
                                        Next
                                    End If
                                End If
                            End If
                        End If

                        ' Only yellow cells are counted over all tot cells; a wrong count calls
                        ' errore and leaves the exercise open for more changes.
                        If x1 = "ok" Then
                            Dim conta As Object = 0
                            For SharedIndex = 1 To tot
                                If l3_t(SharedIndex).BackColor = Color.Yellow Then conta = conta + 1
                            Next
                            If conta <> giuste Then errore()
                            If conta = giuste Then
                                esatto()
                                p_inizio(3, True)
                            End If
                        End If

                    ' After a correct answer, the next "inizio" event calls fine.
                    Case 3
                        Dim x1 As Object = memorizza(, , , , , , , , , , , True)
                        If x1 = "inizio" Then fine()

                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Has no body; exercises 7 to 12 are given 0 steps in prep_int and ult_eserc is 6, so ritorno
    ''' can dispatch here but nothing runs.
    ''' </summary>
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
    ''' Entry point for the start button: while BackButton is hidden it calls p_schermo; otherwise
    ''' it resets n_intervento, clears the form and goes to the current exercise through ritorno.
    ''' </summary>
    Public Sub inizio()
        Select Case My.Forms.MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub

    ''' <summary>
    ''' Sets up a session: each exercise gets its number of steps (4 or 8, matching the Case lists
    ''' in the routines, 0 for the empty ones), counters restart at exercise 1, step 1, sub-step 1,
    ''' and prep_intervento is then called.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 4
        eserc(2) = 8
        eserc(3) = 4
        eserc(4) = 8
        eserc(5) = 4
        eserc(6) = 8
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' Six exercises are in use; ritorno subtracts esercx from this to show how many remain.
        ult_eserc = 6
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub

    ''' <summary>
    ''' Public wrapper so that code outside the module can re-enter the current exercise through the
    ''' private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    ''' <summary>
    ''' Dispatches the current event to the routine chosen by esercx; values outside 1 to 12 match
    ''' no case and do nothing.
    ''' </summary>
    Private Sub ritorno()
        ' The counter shows ult_eserc minus esercx: at exercise 2 it shows 4, and at the last
        ' exercise 6 it shows 0.
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx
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
