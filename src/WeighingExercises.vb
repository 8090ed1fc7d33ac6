''' <summary>
''' Eighteen weighing exercises (mass units, gross weight, net weight, tare) are run one at a time
''' through a shared dispatcher. prep_int marks all 18 slots of eserc, sets ult_eserc to 18, resets
''' the module-wide step counters and then calls prep_intervento; ritorno then picks the esercizioNN
''' routine from esercx. Every exercise builds its screen only when ActivityStep and sotto_es are
''' both 1 and memorizza returns "inizio": it shows an instruction, places its panels and labels,
''' and hands its expected answer to an att_* checker, while a sotto_es above 1 calls the same
''' checker again. Exercises 1 to 12 are multiple choice, 13 to 15 ask for a written operation and
''' 16 to 18 ask to complete a unit equivalence. inizio either draws the screen through p_schermo
''' or, when the back button is showing, resets n_intervento and re-enters ritorno.
''' </summary>
Module WeighingExercises

    ''' <summary>
    ''' Multiple choice among four kilogram values with one image. Exercises 4 and 7 repeat this
    ''' layout, the same four choices and the same image, but load probl_59 and probl_62 and pass 2
    ''' and 4 instead of 3 to att_risposta_c.
    ''' </summary>
    Private Sub esercizio01()
        ' Only ActivityStep 1 has a branch, so any other value leaves the method without doing
        ' anything; the same holds for every exercise in this module.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' memorizza is called with its first eleven optional arguments left out
                        ' and True as the twelfth. Only the string "inizio" leads to the set-up
                        ' below, and any other return value skips it entirely.
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                ' txt2 stays empty in exercises 1 to 15; only exercises 16 to 18
                                ' put spieg_scrivi_tab_mezzo_t_6 in this position of p_cons8.
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                ' These are declared As Object rather than Integer so that the
                                ' same variables can later hold one-element arrays such as {130}
                                ' and {40} for p_im2 and p_c. This relies on late binding, so a
                                ' wrong type shows up only at run time.
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_56"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.56"

                                ' nome and fine carry the same number (56 here), and every
                                ' exercise that calls p_rtb pairs them the same way.
                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 

                                ' The single image is described by parallel one-element arrays:
                                ' position, construction type and image number 369, plus a
                                ' one-slot txt_et. All of them must keep the same length if more
                                ' images are added.
                                Dim txt_et(0) As Integer
                                ' x and y switch from the scalars given to p_rtb to arrays. This
                                ' only compiles because they were declared As Object above.
                                x = {130}
                                y = {400}
                                Dim tipo_costr() As Integer = {1}
                                Dim tipo_im() As Integer = {369}
                                p_im2(x, y, tipo_im, tipo_costr, txt_et)

                                ' The font height is scaled by HeightScale, so for example 14 ×
                                ' 1.5 gives 21 when HeightScale is 1.5.
                                Dim fonte As Font() = New Font() _
                        {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                ' One size applies to all four choice panels: 130 wide and 40
                                ' high.
                                l_rtb = {130}
                                h_rtb = {40}

                                ' The second arguments of calc_posx and calc_posy (130 and 40)
                                ' match the panel width and height. The counts 1 and 4 go with the
                                ' four strings in txt_l, so keep them in line with that array when
                                ' changing the number of choices.
                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                ' The choices appear in this order. The same list is used in
                                ' exercises 4 and 7, where only the number given to att_risposta_c
                                ' changes (3 here, 2 and 4 there).
                                Dim txt_l() As String = {"8 kg", "7 kg", "6 kg", "1 kg"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' The set-up call passes the exercise's number and True; the later
                                ' sub-step branch below passes zeros instead.
                                att_risposta_c(3, True)
                        End Select
                    ' When sotto_es is above 1 nothing is rebuilt, and the checker is called with
                    ' (0, 0) in place of an answer.
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Same flow as exercise 1, but with gram choices and no image. Exercises 5 and 8 repeat the
    ''' list with probl_60 and probl_63 and pass 2 and 4 instead of 3.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                ' probl_57 and f.i.n.e.57 keep the paired numbering. Exercises 1
                                ' to 9 use 56 to 64 in order.
                                Dim nome As String = "probl_57"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.57"

                                ' No p_im2 call follows in this exercise, so x and y go straight
                                ' from the scalars used by p_rtb to the position arrays returned
                                ' by calc_posx and calc_posy.
                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 


                                Dim fonte As Font() = New Font() _
                       {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                ' These are the same counts and spacing values as exercise 1,
                                ' because the number of choices (four) and the panel size (130 by
                                ' 40) are unchanged.
                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                ' The unit is written inside each choice string, so changing a
                                ' unit means editing the texts themselves.
                                Dim txt_l() As String = {"540 g", "520 g", "500 g", "20 g"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' The number 3 is also passed by exercises 1 and 3, whose choice
                                ' lists differ from this one.
                                att_risposta_c(3, True)
                        End Select
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Same pattern with hectogram choices and no image. Exercises 6 and 9 repeat these choices
    ''' with probl_61 and probl_64 and pass 2 and 4.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_58"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.58"

                                ' p_rtb receives plain Object values here (120, 560, 0, 110).
                                ' Later in the method the same variables are turned into arrays.
                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 


                                Dim fonte As Font() = New Font() _
                       {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                ' The counts 1 and 4 match the four hectogram strings below.
                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                ' All four choices use the same unit, hg, so the panels differ
                                ' only in the number shown.
                                Dim txt_l() As String = {"11 hg", "9 hg", "7 hg", "2 hg"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' This is the last of the three exercises passing 3. Its later
                                ' counterparts, exercises 6 and 9, pass 2 and 4.
                                att_risposta_c(3, True)
                        End Select
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Repeats exercise 1's image, spacing and four kilogram choices, with problem text probl_59.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_59"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.59"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 

                                Dim txt_et(0) As Integer
                                x = {130}
                                y = {400}
                                Dim tipo_costr() As Integer = {1}
                                Dim tipo_im() As Integer = {369}
                                ' The image number 369 and its position (130, 400) are identical
                                ' to exercises 1 and 7.
                                p_im2(x, y, tipo_im, tipo_costr, txt_et)

                                Dim fonte As Font() = New Font() _
                        {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                Dim txt_l() As String = {"8 kg", "7 kg", "6 kg", "1 kg"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' The number here is 2, although the choices are identical to
                                ' exercise 1. The number given to att_risposta_c, together with
                                ' the loaded problem, is what sets this exercise apart on the
                                ' answer side.
                                att_risposta_c(2, True)
                        End Select
                    Case Is > 1
                        ' The later sub-step branch keeps the (0, 0) call of exercises 1 to 9.
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Gram choices of exercise 2 with problem text probl_60 and no image.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_60"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.60"

                                ' Here nome and fine are paired on 60.
                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 


                                Dim fonte As Font() = New Font() _
                       {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                Dim txt_l() As String = {"540 g", "520 g", "500 g", "20 g"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' The number is 2, as in exercise 4, instead of the 3 used by
                                ' exercise 2 with the same list.
                                att_risposta_c(2, True)
                        End Select
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Hectogram choices of exercise 3 with problem text probl_61 and no image.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_61"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.61"

                                ' Here nome and fine are paired on 61.
                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 


                                Dim fonte As Font() = New Font() _
                       {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                Dim txt_l() As String = {"11 hg", "9 hg", "7 hg", "2 hg"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' The number is 2, as in exercises 4 and 5.
                                att_risposta_c(2, True)
                        End Select
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Kilogram choices and image of exercises 1 and 4, with problem text probl_62.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_62"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.62"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 

                                Dim txt_et(0) As Integer
                                x = {130}
                                y = {400}
                                Dim tipo_costr() As Integer = {1}
                                Dim tipo_im() As Integer = {369}
                                ' This is the third and last use of the single-image block with
                                ' image 369.
                                p_im2(x, y, tipo_im, tipo_costr, txt_et)

                                Dim fonte As Font() = New Font() _
                        {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                Dim txt_l() As String = {"8 kg", "7 kg", "6 kg", "1 kg"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' 4 is the largest number passed among exercises 1 to 9, and it
                                ' equals the count of choice strings in txt_l.
                                att_risposta_c(4, True)
                        End Select
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Gram choices of exercises 2 and 5 with problem text probl_63.
    ''' </summary>
    Private Sub esercizio08()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_63"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.63"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 


                                Dim fonte As Font() = New Font() _
                       {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                Dim txt_l() As String = {"540 g", "520 g", "500 g", "20 g"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' The number is 4, as in exercise 7.
                                att_risposta_c(4, True)
                        End Select
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Hectogram choices of exercises 3 and 6 with problem text probl_64, the last of the
    ''' multiple-choice problems loaded through p_rtb.
    ''' </summary>
    Private Sub esercizio09()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scegli la risposta giusta."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim h_rtb As Object = 120
                                Dim l_rtb As Object = 560
                                Dim x As Object = 0
                                Dim y As Object = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_64"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.64"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 


                                Dim fonte As Font() = New Font() _
                       {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                                l_rtb = {130}
                                h_rtb = {40}

                                x = calc_posx(10, 130, 1, 4)
                                y = calc_posy(500, 40, 1, 4)

                                Dim col() As Color = {Color.DarkGray}
                                Dim txt_l() As String = {"11 hg", "9 hg", "7 hg", "2 hg"}

                                p_c(h_rtb, l_rtb, txt_l, x, y, col, fonte)
                                ' The number is 4, closing the 3, 2, 4 pattern shared by each
                                ' group of three exercises.
                                att_risposta_c(4, True)
                        End Select
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Definition exercise: three images, each with a heading and a one-line description beside it,
    ''' then three grey answer panels about PESO NETTO. Exercises 11 and 12 rebuild the same screen
    ''' with a different question, different answer texts and the numbers 2 and 3. No problem text
    ''' is loaded through p_rtb.
    ''' </summary>
    Private Sub esercizio10()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Che cos'è il peso netto? Osserva il disegno e scegli una delle 3 risposte dei pannelli grigi."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim txt_et(0) As Integer
                                ' The counts 3 and 1 go with the three image numbers in tipo_im,
                                ' starting from x 10 and y 200.
                                Dim x As Object = calc_posx(10, 130, 3, 1)
                                Dim y As Object = calc_posy(200, 120, 3, 1)
                                ' orientamento fills the slot that exercises 1, 4 and 7 fill with
                                ' tipo_costr. A single value {1} is given for three images.
                                Dim orientamento() As Integer = {1}
                                Dim tipo_im() As Integer = {369, 370, 371}

                                p_im2(x, y, tipo_im, orientamento, txt_et)

                                pt(2).Left = 100 * rs
                                ' The headings use the same counts and spacing as the images, but
                                ' start at x 270 instead of 10 and at y 120.
                                Dim txt2_1() As String = {"PESO LORDO", "PESO NETTO", "TARA"}
                                Dim h_lab() As Integer = {40}
                                Dim l_lab() As Integer = {270}
                                x = calc_posx(270, 130, 3, 1)
                                y = calc_posy(120, 120, 3, 1)

                                Dim fonte() As Font = New Font() _
                       {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                                Dim dim_testo() As Integer = {1}
                                Dim txt_et1(0) As Integer
                                Dim colore() As Color = {Color.Black}
                                Dim sfondo() As Color = {Color.Transparent}
                                ' The first label pass draws the headings at 24 × HeightScale, in
                                ' black on a transparent background.
                                prep_la.ApplyCompactLabelLayout(h_lab, l_lab, txt2_1, x, y, fonte, dim_testo, txt_et1, colore, sfondo)

                                ' The second pass places the descriptions 40 below each heading.
                                ' calc_posy starts at 160 instead of 120, and 160 − 120 = 40,
                                ' which equals the heading height given in h_lab.
                                h_lab = {50}
                                l_lab = {270}
                                Dim txt2_2() As String = {"Peso della merce più il peso del contenitore", "Peso della merce", "peso del contenitore"}
                                x = calc_posx(270, 130, 3, 1)
                                y = calc_posy(160, 120, 3, 1)

                                fonte = New Font() _
                        {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                dim_testo = {1}
                                ' Fresh one-element arrays are built for the second call rather
                                ' than reusing those passed to the first call.
                                txt_et1 = New Integer(0) {}
                                colore = {Color.Yellow}
                                sfondo = {Color.Transparent}
                                ' The descriptions are drawn in yellow at 12 × HeightScale, one
                                ' under each of the three headings.
                                prep_la.ApplyCompactLabelLayout(h_lab, l_lab, txt2_2, x, y, fonte, dim_testo, txt_et1, colore, sfondo)

                                fonte = New Font() _
                        {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                                ' The answer panels are 550 wide and 40 high, in one column of
                                ' three starting at (5, 450). The 40 passed to calc_posy below
                                ' matches the panel height.
                                l_lab = {550}
                                h_lab = {40}

                                x = calc_posx(5, 130, 3, 1)
                                y = calc_posy(450, 40, 3, 1)
                                Dim col() As Color = {Color.DarkGray}
                                ' The definition that fits net weight (the goods without the
                                ' container) is the first text, and 1 is passed to att_risposta_c
                                ' below.
                                Dim txt_l() As String = {"Il PESO NETTO è il peso della merce senza il contenitore.", "Il PESO NETTO è il peso della merce con il contenitore.", "Il PESO NETTO è il peso del contenitore."}
                                p_c(h_lab, l_lab, txt_l, x, y, col, fonte)
                                att_risposta_c(1, True)
                        End Select
                    ' Unlike exercises 1 to 9, later sub-steps pass the same number and True again
                    ' rather than zeros.
                    Case Is > 1
                        att_risposta_c(1, True)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Same screen as exercise 10, this time asking about PESO LORDO. The instruction drops the
    ''' sentence about looking at the drawing, but the three images are still drawn.
    ''' </summary>
    Private Sub esercizio11()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Che cos'è il peso lordo? Scegli una delle 3 risposte dei pannelli grigi."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim txt_et(0) As Integer
                                Dim x As Object = calc_posx(10, 130, 3, 1)
                                Dim y As Object = calc_posy(200, 120, 3, 1)
                                Dim orientamento() As Integer = {1}
                                Dim tipo_im() As Integer = {369, 370, 371}

                                p_im2(x, y, tipo_im, orientamento, txt_et)

                                ' This assignment is repeated unchanged from exercise 10, after
                                ' p_im2 and before the label passes.
                                pt(2).Left = 100 * rs
                                Dim txt2_1() As String = {"PESO LORDO", "PESO NETTO", "TARA"}
                                Dim h_lab() As Integer = {40}
                                Dim l_lab() As Integer = {270}
                                x = calc_posx(270, 130, 3, 1)
                                y = calc_posy(120, 120, 3, 1)

                                Dim fonte() As Font = New Font() _
                       {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                                Dim dim_testo() As Integer = {1}
                                Dim txt_et1(0) As Integer
                                Dim colore() As Color = {Color.Black}
                                Dim sfondo() As Color = {Color.Transparent}
                                prep_la.ApplyCompactLabelLayout(h_lab, l_lab, txt2_1, x, y, fonte, dim_testo, txt_et1, colore, sfondo)

                                h_lab = {50}
                                l_lab = {270}
                                Dim txt2_2() As String = {"Peso della merce più il peso del contenitore", "Peso della merce", "peso del contenitore"}
                                x = calc_posx(270, 130, 3, 1)
                                y = calc_posy(160, 120, 3, 1)

                                fonte = New Font() _
                        {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                dim_testo = {1}
                                txt_et1 = New Integer(0) {}
                                colore = {Color.Yellow}
                                sfondo = {Color.Transparent}
                                ' Same two-pass labelling as exercise 10: headings at y 120 and
                                ' descriptions at y 160, 40 lower.
                                prep_la.ApplyCompactLabelLayout(h_lab, l_lab, txt2_2, x, y, fonte, dim_testo, txt_et1, colore, sfondo)

                                fonte = New Font() _
                        {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                                l_lab = {550}
                                h_lab = {40}

                                x = calc_posx(5, 130, 3, 1)
                                y = calc_posy(450, 40, 3, 1)
                                Dim col() As Color = {Color.DarkGray}
                                ' Gross weight is the goods plus the container, which is the
                                ' second text, and 2 is passed below.
                                Dim txt_l() As String = {"Il PESO LORDO è il peso della merce senza il contenitore.", "Il PESO LORDO è il peso della merce con il contenitore.", "Il PESO LORDO è il peso del contenitore."}
                                p_c(h_lab, l_lab, txt_l, x, y, col, fonte)
                                att_risposta_c(2, True)
                        End Select
                    Case Is > 1
                        ' The later sub-step call repeats 2 with True, as exercise 10 repeats 1.
                        att_risposta_c(2, True)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Same screen again, asking about TARA. The instruction, like exercise 11's, omits the
    ''' reference to the drawing.
    ''' </summary>
    Private Sub esercizio12()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Che cos'è la TARA? Scegli una delle 3 risposte dei pannelli grigi."
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 18, 12, 9, True, txt2, 3)
                                Dim txt_et(0) As Integer
                                Dim x As Object = calc_posx(10, 130, 3, 1)
                                Dim y As Object = calc_posy(200, 120, 3, 1)
                                Dim orientamento() As Integer = {1}
                                Dim tipo_im() As Integer = {369, 370, 371}

                                p_im2(x, y, tipo_im, orientamento, txt_et)

                                pt(2).Left = 100 * rs
                                Dim txt2_1() As String = {"PESO LORDO", "PESO NETTO", "TARA"}
                                Dim h_lab() As Integer = {40}
                                Dim l_lab() As Integer = {270}
                                x = calc_posx(270, 130, 3, 1)
                                y = calc_posy(120, 120, 3, 1)

                                Dim fonte() As Font = New Font() _
                       {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                                Dim dim_testo() As Integer = {1}
                                Dim txt_et1(0) As Integer
                                Dim colore() As Color = {Color.Black}
                                Dim sfondo() As Color = {Color.Transparent}
                                prep_la.ApplyCompactLabelLayout(h_lab, l_lab, txt2_1, x, y, fonte, dim_testo, txt_et1, colore, sfondo)

                                h_lab = {50}
                                l_lab = {270}
                                Dim txt2_2() As String = {"Peso della merce più il peso del contenitore", "Peso della merce", "peso del contenitore"}
                                x = calc_posx(270, 130, 3, 1)
                                y = calc_posy(160, 120, 3, 1)

                                fonte = New Font() _
                        {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                                dim_testo = {1}
                                txt_et1 = New Integer(0) {}
                                colore = {Color.Yellow}
                                sfondo = {Color.Transparent}
                                ' Same description pass as exercises 10 and 11; the third
                                ' description is the one about the container.
                                prep_la.ApplyCompactLabelLayout(h_lab, l_lab, txt2_2, x, y, fonte, dim_testo, txt_et1, colore, sfondo)

                                fonte = New Font() _
                        {New Font("arial", 12 * HeightScale, FontStyle.Bold)}

                                l_lab = {550}
                                h_lab = {40}

                                x = calc_posx(5, 130, 3, 1)
                                y = calc_posy(450, 40, 3, 1)
                                Dim col() As Color = {Color.DarkGray}
                                ' Tare is the container's weight, which is the third text, and 3
                                ' is passed below and again for later sub-steps.
                                Dim txt_l() As String = {"La TARA è il peso della merce senza il contenitore.", "La TARA è il peso della merce con il contenitore.", "La TARA è il peso del contenitore."}
                                p_c(h_lab, l_lab, txt_l, x, y, col, fonte)
                                att_risposta_c(3, True)
                        End Select
                    Case Is > 1
                        ' 3 is also repeated here, keeping the same number for every sub-step of
                        ' this exercise.
                        att_risposta_c(3, True)
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Written-operation exercise. After problem text probl_66, prep_tx.p_t2_7 creates one white
    ''' label, 250 by 50 at (150, 300), where the instruction asks for the operation and its result.
    ''' The accepted strings are then handed to att_scrivi_etich_mult_t2_2.
    ''' </summary>
    Private Sub esercizio13()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scrivi nell'etichetta l'operazione necessaria per risolverlo. (Scrivere anche il risultato dell'operazione senza la marca.)"
                                Dim txt2 As String = ""
                                ' p_cons8 receives 14 and 1 here, where exercises 1 to 12 pass 18
                                ' and 3. Exercises 13 to 18 all use 14 and 1.
                                p_cons8(txt1, 110, 14, 12, 9, True, txt2, 1)
                                ' Plain Integer is enough in exercises 13 to 18, because these
                                ' values are never reassigned to arrays.
                                Dim h_rtb As Integer = 120
                                Dim l_rtb As Integer = 560
                                Dim x As Integer = 0
                                Dim y As Integer = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_66"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.66"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 
                                Dim dim_testo As Integer = 24
                                Dim larg2_t As Integer() = {250}
                                Dim alt_t As Integer() = {50}
                                Dim xt As Integer() = {150}
                                Dim yt As Integer() = {300}
                                Dim col_fondo_t As Color() = {Color.White}
                                ' The label starts from one empty string.
                                Dim txt2_t() As String = {""}
                                prep_tx.p_t2_7(larg2_t, alt_t, xt, yt, col_fondo_t, txt2_t, dim_testo)
                                ' After p_t2_7, txt2_t is replaced by the accepted answers,
                                ' written without units as the instruction asks. Two strings are
                                ' given, identical here because 700 − 500 = 200 has only one
                                ' order.
                                txt2_t = {"700-500=200", "700-500=200"}
                                att_scrivi_etich_mult_t2_2(txt2_t, 1)
                        End Select
                    Case Is > 1
                        ' Later sub-steps call the checker with zeros.
                        att_scrivi_etich_mult_t2_2(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Same written-operation layout, loading probl_67.
    ''' </summary>
    Private Sub esercizio14()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scrivi nell'etichetta l'operazione necessaria per risolverlo. (Scrivere anche il risultato dell'operazione senza la marca.)"
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 14, 12, 9, True, txt2, 1)
                                Dim h_rtb As Integer = 120
                                Dim l_rtb As Integer = 560
                                Dim x As Integer = 0
                                Dim y As Integer = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_67"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.67"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 
                                Dim dim_testo As Integer = 24
                                Dim larg2_t As Integer() = {250}
                                Dim alt_t As Integer() = {50}
                                Dim xt As Integer() = {150}
                                Dim yt As Integer() = {300}
                                Dim col_fondo_t As Color() = {Color.White}
                                Dim txt2_t() As String = {""}
                                prep_tx.p_t2_7(larg2_t, alt_t, xt, yt, col_fondo_t, txt2_t, dim_testo)
                                ' Both orders of the addition are accepted: 250 + 30 and 30 + 250,
                                ' each equal to 280.
                                txt2_t = {"250+30=280", "30+250=280"}
                                att_scrivi_etich_mult_t2_2(txt2_t, 1)
                        End Select
                    Case Is > 1
                        ' Later sub-steps call the checker with (0, 0), as in exercise 13.
                        att_scrivi_etich_mult_t2_2(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Same written-operation layout loading probl_65, a lower number than the 66 and 67 of
    ''' exercises 13 and 14. nome and fine still agree.
    ''' </summary>
    Private Sub esercizio15()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Leggi il problema e scrivi nell'etichetta l'operazione necessaria per risolverlo. (Scrivere anche il risultato dell'operazione senza la marca.)"
                                Dim txt2 As String = ""
                                p_cons8(txt1, 110, 14, 12, 9, True, txt2, 1)
                                Dim h_rtb As Integer = 120
                                Dim l_rtb As Integer = 560
                                Dim x As Integer = 0
                                Dim y As Integer = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_65"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.65"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 
                                Dim dim_testo As Integer = 24
                                Dim larg2_t As Integer() = {250}
                                Dim alt_t As Integer() = {50}
                                Dim xt As Integer() = {150}
                                Dim yt As Integer() = {300}
                                Dim col_fondo_t As Color() = {Color.White}
                                Dim txt2_t() As String = {""}
                                prep_tx.p_t2_7(larg2_t, alt_t, xt, yt, col_fondo_t, txt2_t, dim_testo)
                                ' 450 − 50 = 400 is listed twice, the same way exercise 13 lists
                                ' its subtraction.
                                txt2_t = {"450-50=400", "450-50=400"}
                                att_scrivi_etich_mult_t2_2(txt2_t, 1)
                        End Select
                    Case Is > 1
                        ' Later sub-steps call the checker with (0, 0).
                        att_scrivi_etich_mult_t2_2(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Equivalence exercise. A yellow label shows the conversion with ".." for the missing number,
    ''' and att_scrivi_tab_mezzo_t_6 receives the expected number for row 1, column 2, its unit
    ''' suffix and ResultTable.
    ''' </summary>
    Private Sub esercizio16()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Il seguente problema si risolve con un'equivalenza. Completa l'equivalenza scritta nel cartellino giallo e poi premi 'Invio'."
                                ' Only exercises 16 to 18 give p_cons8 a second text, taken from
                                ' spieg_scrivi_tab_mezzo_t_6.
                                Dim txt2 As String = spieg_scrivi_tab_mezzo_t_6
                                p_cons8(txt1, 110, 14, 12, 9, True, txt2, 1)
                                Dim h_rtb As Integer = 120
                                Dim l_rtb As Integer = 560
                                Dim x As Integer = 0
                                Dim y As Integer = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_68"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.68"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 
                                Dim larg_t As Integer() = {250}
                                Dim alt_t As Integer() = {50}
                                Dim xt As Integer() = {150}
                                Dim yt As Integer() = {300}
                                Dim col_fondo_t As Color() = {Color.Yellow}
                                Dim txt_t() As String = {"6 hg = .. g"}
                                Dim dim_testo As Integer = 18
                                ' p_t_7 takes the 50 array before the 250 array, and the texts
                                ' before the colours. This order differs from p_t2_7 in exercises
                                ' 13 to 15, so keep each helper's own order when editing.
                                prep_tx.p_t_7(alt_t, larg_t, xt, yt, txt_t, dim_testo, col_fondo_t)
                                ' txt_t is reused, now for the expected number. Since 1 hg is 100
                                ' g, 6 × 100 = 600. The unit is kept apart in al with a leading
                                ' space.
                                txt_t = {"600"}
                                Dim riga As Integer() = {1}
                                Dim tipo_t As Object = ResultTable
                                Dim al() As String = {" g"}
                                Dim col As Integer() = {2}
                                ' riga and col are one-element arrays, so exactly one cell (row 1,
                                ' column 2) is checked.
                                att_scrivi_tab_mezzo_t_6(txt_t, riga, tipo_t, al, col, True)

                        End Select
                    Case Is > 1
                        ' Six zeros are passed for later sub-steps, one for each argument of the
                        ' set-up call.
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Same equivalence layout, converting grams to hectograms, with problem text probl_69.
    ''' </summary>
    Private Sub esercizio17()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Il seguente problema si risolve con un'equivalenza. Completa l'equivalenza scritta nel cartellino giallo e poi premi 'Invio'."
                                Dim txt2 As String = spieg_scrivi_tab_mezzo_t_6
                                p_cons8(txt1, 110, 14, 12, 9, True, txt2, 1)
                                Dim h_rtb As Integer = 120
                                Dim l_rtb As Integer = 560
                                Dim x As Integer = 0
                                Dim y As Integer = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_69"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.69"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 
                                Dim larg_t As Integer() = {250}
                                Dim alt_t As Integer() = {50}
                                Dim xt As Integer() = {150}
                                Dim yt As Integer() = {300}
                                Dim col_fondo_t As Color() = {Color.Yellow}
                                ' This time the larger unit is on the right side of the
                                ' equivalence, so the expected number is smaller than the given
                                ' one.
                                Dim txt_t() As String = {"800 g = .. hg"}
                                Dim dim_testo As Integer = 18
                                prep_tx.p_t_7(alt_t, larg_t, xt, yt, txt_t, dim_testo, col_fondo_t)
                                ' 800 g divided by 100 g per hectogram gives 8.
                                txt_t = {"8"}
                                Dim riga As Integer() = {1}
                                Dim tipo_t As Object = ResultTable
                                Dim al() As String = {" hg"}
                                Dim col As Integer() = {2}
                                att_scrivi_tab_mezzo_t_6(txt_t, riga, tipo_t, al, col, True)

                        End Select
                    Case Is > 1
                        ' Later sub-steps pass six zeros, as in exercise 16.
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Same equivalence layout with decagrams to grams and problem text probl_70, the last exercise
    ''' dispatched by ritorno.
    ''' </summary>
    Private Sub esercizio18()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Select Case memorizza(, , , , , , , , , , , True)
                            Case "inizio"
                                Dim txt1 As String = "Il seguente problema si risolve con un'equivalenza. Completa l'equivalenza scritta nel cartellino giallo e poi premi 'Invio'."
                                Dim txt2 As String = spieg_scrivi_tab_mezzo_t_6
                                p_cons8(txt1, 110, 14, 12, 9, True, txt2, 1)
                                Dim h_rtb As Integer = 120
                                Dim l_rtb As Integer = 560
                                Dim x As Integer = 0
                                Dim y As Integer = 110
                                Dim colore As Color = Color.Yellow
                                Dim nome As String = "probl_70"           'nome usato nel file del testo delle istruzioni
                                Dim fine As String = "f.i.n.e.70"

                                p_rtb(h_rtb, l_rtb, x, y, colore, nome, fine) 'leggendo file 
                                Dim larg_t As Integer() = {250}
                                Dim alt_t As Integer() = {50}
                                Dim xt As Integer() = {150}
                                Dim yt As Integer() = {300}
                                Dim col_fondo_t As Color() = {Color.Yellow}
                                Dim txt_t() As String = {"25 dag = .. g"}
                                Dim dim_testo As Integer = 18
                                prep_tx.p_t_7(alt_t, larg_t, xt, yt, txt_t, dim_testo, col_fondo_t)
                                ' 1 dag is 10 g, so 25 × 10 = 250. The suffix " g" goes in al.
                                txt_t = {"250"}
                                Dim riga As Integer() = {1}
                                Dim tipo_t As Object = ResultTable
                                Dim al() As String = {" g"}
                                Dim col As Integer() = {2}
                                att_scrivi_tab_mezzo_t_6(txt_t, riga, tipo_t, al, col, True)

                        End Select
                    Case Is > 1
                        ' Later sub-steps pass six zeros.
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Entry point that branches on the back button. When the button is hidden it only calls
    ''' p_schermo. When it is shown it sets n_intervento to 0 and calls scarica_tutto before
    ''' ritorno, so the exercise currently held in esercx is dispatched again.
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
    ''' Initialises a run. Slots 1 to 18 of eserc each get 1, and the counters restart at exercise
    ''' 1, sub-step 1 with AttemptCount 0. prep_intervento is called only after all of these values
    ''' are set.
    ''' </summary>
    Public Sub prep_int()

        'se su più di un sottoesercizio
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 1
        eserc(9) = 1
        eserc(10) = 1
        eserc(11) = 1
        eserc(12) = 1
        eserc(13) = 1
        eserc(14) = 1
        eserc(15) = 1
        eserc(16) = 1
        eserc(17) = 1
        eserc(18) = 1
        ' ult_eserc is 18, matching the eighteen cases dispatched by ritorno and the
        ' remaining-exercise count computed there.
        ult_eserc = 18


        esercx = 1          'indica quale esercizio 
        ActivityStep = 1             'indica quale sottoesercizio 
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
    ''' <summary>
    ''' Dispatcher that updates the remaining-exercise counter and then runs the exercise routine
    ''' for the current esercx. Each routine itself decides, from ActivityStep, sotto_es and
    ''' memorizza, whether to build its screen or only call its checker.
    ''' </summary>
    Private Sub ritorno()
        'input, interazioni
        MainForm.conta_es.Text = ult_eserc - esercx
        ' There is no Case Else. An esercx outside 1 to 18 still updates the counter, but then
        ' runs no exercise.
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
            Case 13
                esercizio13()
            Case 14
                esercizio14()
            Case 15
                esercizio15()
            Case 16
                esercizio16()
            Case 17
                esercizio17()
            Case 18
                esercizio18()


        End Select

    End Sub

End Module
