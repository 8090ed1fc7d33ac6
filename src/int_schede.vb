''' <summary>
''' Shows a paged set of sheet images on MainForm, with buttons to step back and forth, a print
''' button and a preview. prep_int resets the exercise counters and calls prep_intervento, which
''' builds the right-hand column of controls and then shows the first page through pag_succ. Input
''' returns through ritorno, which routes to esercizio01 while esercx is 1; there a mousedown on one
''' of the "c" buttons turns the page. Cont1 holds the current page within the section chosen by
''' salva_int, and each page image is taken from sch_ar_picturebox. ScaleControlsToWindow switches
''' Shapes(1) and pt(1) between two sizes.
''' </summary>
Module int_schede
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                ' Each memorizza call returns one value of the last event, selected by the
                ' position of its True flag; the values are compared below against the control
                ' group "c", the event "mousedown" and the button number.
                Dim inizint As Object = memorizza(, , , , , , , , , , , True)
                Dim inizint_tipo_oggetto As Object = memorizza(, , , , , , , , , , , , , True)
                Dim inizint_tipo_cb As Object = memorizza(, , , , , , , , True)
                Dim inizint_num_picturebox As Object = memorizza(, , , , , , , True)
                Select Case sotto_es
                    Case 1
                        ' Button 2 is "successiva" and button 1 is "precedente", following the
                        ' order given to p_c. They turn the page on the press: the release of the
                        ' start screen's Schede, the same button 2, reaches this screen too.
                        If inizint = "c" And inizint_tipo_oggetto = "mousedown" And inizint_tipo_cb = 2 Then
                            pag_succ(True)
                        End If
                        If inizint = "c" And inizint_tipo_oggetto = "mousedown" And inizint_tipo_cb = 1 Then
                            pag_succ(False)
                        End If
                End Select
        End Select
    End Sub
    Public Sub inizio()
        ' While BackButton is hidden, prep_intervento has not built the screen, so p_schermo runs;
        ' once the screen is built, this resets n_intervento, runs scarica_tutto and dispatches
        ' through ritorno.
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub
    Private Sub pag_succ(ByVal succ As Object)
        Dim inizio As Object
        ' n_p(k) is the page count of section k. Pages of all sections are numbered one after
        ' another, so a section starts after the sum of the earlier counts.
        Dim n_p() As Object = {0, 5, 6, 2, 2, 2, 2, 1, 1, 2, 2, 5, 6, 4, 3, 2, 1, 1, 1, 3, 2, 3, 3, 4, 8, 3, 2, 2, 1, 2, 1, 2, 1, 3, 4, 1, 2, 3, 1, 3, 5, 1, 1, 2, 5, 3, 2, 2, 1, 2, 3, 3, 4, 1, 1, 4, 2, 2, 1, 3, 2}
        For SharedIndex = 0 To salva_int - 1
            inizio = inizio + n_p(SharedIndex)
        Next
        ' Example: salva_int 2 gives inizio 0+5 = 5 and finale 5+6 = 11, so the section has 6
        ' pages, numbered 6 to 11.
        Dim finale As Object = inizio + n_p(salva_int)
        ' Cont1 stays between 1 and the section's page count; a press past either end leaves it
        ' unchanged.
        If succ = True Then
            If Cont1 < finale - inizio Then
                Cont1 = Cont1 + 1
            End If
        End If
        If succ = False Then
            If Cont1 > 1 Then
                Cont1 = Cont1 - 1
            End If
        End If
        Dim st As Object
        If inizio + Cont1 <= 70 Then
            st = sch_ar_picturebox(inizio + Cont1)
        End If
        ' Page numbers above 70 are stored from index 101 on, so page 71 maps to 101 and page 72
        ' to 102.
        If inizio + Cont1 > 70 Then
            st = sch_ar_picturebox(inizio + Cont1 - 70 + 100)
        End If
        LabelSlots(2).text = finale - inizio
        LabelSlots(1).text = Cont1
        Dim rapp As Object = st.image.Width / 29700
        Dim rapph As Object = st.image.Height / 29700
        ' Both sides scale by HeightScale, so the page keeps a width-to-height ratio of about 1 to
        ' 1.414 whatever rs is. At HeightScale 1 the box is about 424 wide and 600 high, since
        ' Rectangle takes the width first.
        Dim ph As Object = 424.24242424242425 * HeightScale
        Dim pl As Object = 600 * HeightScale
        Dim left As Object = 0
        Dim top As Object = 0
        pt(1).Bounds = New Rectangle(left, top, ph, pl)
        pt(1).image = st.image
        pt(1).BringToFront()
    End Sub
    Public Sub prep_int()
        ' Starts at exercise 1, step 1, with no attempts. Because ult_eserc is 10 and esercx is 1,
        ' ritorno shows 9 in conta_es.
        eserc(1) = 1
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
        ult_eserc = 10
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()

    End Sub
    Private Sub prep_intervento()
        MainForm.Show()
        ' Horizontal sizes and positions scale by rs and vertical ones by HeightScale, on a base
        ' layout of 800 by 600.
        MainForm.BackButton.Height = 30 * HeightScale
        MainForm.BackButton.Width = 80 * rs
        MainForm.BackButton.Left = 720 * rs
        MainForm.BackButton.Top = 570 * HeightScale
        MainForm.BackButton.Font = New Font("arial", 12 * HeightScale, FontStyle.Bold)
        MainForm.BackButton.Text = "Ritorno"
        MainForm.BackButton.Visible = True
        MainForm.BackButton.Enabled = True
        MainForm.spieg.Height = 20 * HeightScale
        MainForm.spieg.Width = 220 * rs
        MainForm.spieg.Left = 580 * rs
        MainForm.spieg.Top = 0 * HeightScale
        MainForm.spieg.Font = New Font("arial", 10 * HeightScale, FontStyle.Bold)
        MainForm.spieg.Text = "Spiegazioni"
        MainForm.spieg.Visible = True
        MainForm.spieg.Enabled = True
        MainForm.t_spieg.Height = 330 * HeightScale
        MainForm.t_spieg.Width = 220 * rs
        MainForm.t_spieg.Left = 580 * rs
        MainForm.t_spieg.Top = 20 * HeightScale
        MainForm.t_spieg.Font = New Font("arial", 12 * HeightScale, FontStyle.Bold)
        MainForm.t_spieg.Text = spieg_stampa
        MainForm.t_spieg.Visible = True
        MainForm.t_spieg.Enabled = True
        ' The two buttons stack at 420 and 450, below the explanation box, which ends at 20+330 =
        ' 350.
        p_c({30}, {215, 215}, {"precedente", "successiva"}, {580, 580}, {420, 450}, {Color.LightGray}, {New Font("arial", 12 * HeightScale, FontStyle.Bold)})
        MainForm.c.Left = 580 * rs
        MainForm.c.Top = 480 * HeightScale
        MainForm.c.Width = 215 * rs
        MainForm.c.Height = 30 * HeightScale
        MainForm.c.Font = New Font("arial", 12 * HeightScale, FontStyle.Bold)
        MainForm.c.Text = "stampa"
        MainForm.c.Visible = True
        MainForm.c.Enabled = True
        MainForm.c.BringToFront()
        ' anteprima shows the page PrintDocument1 prints for -7.
        MainForm.anteprima.Bounds = New Rectangle(580 * rs, 515 * HeightScale, 215 * rs, 30 * HeightScale)
        MainForm.anteprima.Font = MainForm.c.Font
        MainForm.anteprima.Visible = True
        ApplyLabelLayout({30}, {50}, {"2", "4"}, {620, 700}, {390}, {Color.GreenYellow, Color.Yellow}, {New Font("arial", 18 * HeightScale, FontStyle.Bold)}, {2}, {1}, {Color.Black})
        ' The picture box starts at 600 by 400 with the first stored image; pag_succ then resets
        ' its bounds to the page size.
        p_im({600}, {400}, {0}, {0}, {sch_ar_picturebox(1).image}, {PictureBoxSizeMode.StretchImage}, {0})
        MainForm.BackColor = Color.White
        pt(1).Enabled = True
        pt(1).borderstyle = 2

        ' Called last so the page counters and the first image are set once the layout is built:
        ' Cont1 1 is the first page, which pag_succ(False) shows without moving.
        Cont1 = 1
        pag_succ(False)

    End Sub

    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Only exercise 1 is routed; any other esercx does nothing here.
        Select Case esercx
            Case 1
                esercizio01()
        End Select
    End Sub
    Public Sub ScaleControlsToWindow()
        ' Both controls are hidden while they are resized and shown again at the end.
        Shapes(1).Visible = False
        pt(1).Visible = False
        Dim rapp As Object
        ' Each call toggles between two sizes: a width of 400*rs becomes 540*rs, and the next call
        ' returns it to 400*rs. pt(1) gets the same factor, so it stays in step with Shapes(1).
        If Shapes(1).Width < 500 * rs Then rapp = 1.35
        If Shapes(1).Width > 500 * rs Then rapp = 1 / 1.35
        Shapes(1).Height = Shapes(1).Height * rapp
        Shapes(1).Width = Shapes(1).Width * rapp
        pt(1).Height = pt(1).Height * rapp
        pt(1).Width = pt(1).Width * rapp
        Shapes(1).Visible = True
        pt(1).Visible = True
    End Sub

End Module
