''' <summary>
''' Runs an access-code screen in which the last two digits of a shown identifier must be answered
''' with a matching two-digit code. prep_int resets the shared exercise counters and calls
''' prep_intervento, which builds the form with an explanation panel, two buttons, labels, one input
''' box and an OK button. Later calls come through ritorno, which picks the exercise handler from
''' esercx. esercizio01 reads its input from ExerciseEngine.memorizza and checks the typed code
''' against trova_codice. On a match it stores the code and moves sotto_es from 1 to 2. The
''' explanation texts are cut out of spieg.rtf between marker strings.
''' </summary>
Module int_codice




    ''' <summary>
    ''' Acts on the latest input according to sotto_es, which is 1 until a correct code is accepted
    ''' and 2 afterwards; tipo_int gives the kind of input, n_int its index and d a detail string
    ''' compared with mouseup.
    ''' </summary>
    Private Sub esercizio01()



        Dim tipo_int, n_int

        ' Each memorizza call passes True in a single different position, and that choice decides
        ' which stored value comes back.
        tipo_int = ExerciseEngine.memorizza(, , , , , , , , , , , True, , , , , , , )
        n_int = ExerciseEngine.memorizza(, , , , , , , , True, , , , , , , , , , )
        Dim n_es = ExerciseEngine.memorizza(, , , , , , , True, , , , , , , , , , , )

        Dim d = ExerciseEngine.memorizza(, , , , , , , , , , , , , True, , , , , )
        Dim s = ExerciseEngine.memorizza(, , , , , , , , , , , , , , , True, , , )

        ' This check runs before the sotto_es switch, so a c input with index 1 leaves the screen
        ' with n_intervento = -1 in either step.
        If tipo_int = "c" And n_int = 1 Then
            n_intervento = -1
            ExerciseEngine.scarica_tutto()
            entrata.comincia()
        End If
        Select Case sotto_es
            Case 1
                ' Istruzioni opens on the release: the instructions' Ritorno, the same button,
                ' goes back on a release, so opening on the press would come straight back.
                If tipo_int = "c" And n_int = 2 And d = "mouseup" Then
                    n_intervento = -6
                    ExerciseEngine.scarica_tutto()
                    entrata.comincia()
                End If

                If tipo_int = "ok" Then
                    Dim cp As Integer
                    Dim cod
                    ' Takes the last two characters of LabelSlots(3); trova_codice is keyed by
                    ' these two digits.
                    cod = Right(LabelSlots(3).text, 2)

                    Dim code As Integer
                    ' Example: the characters "10" give 40, so a typed entry ending in 40 is
                    ' accepted.
                    code = trova_codice(cod)

                    ' Val reads an empty box or a non-number as 0, which no table entry gives, so
                    ' it counts as a wrong code.
                    cp = Val(Right(TextSlotGroup1(1).Text, 2))
                    ' Only the last two typed characters are compared, so typing 1240 or 40 gives
                    ' the same cp of 40.
                    If code = cp Then

                        ' File number 1 must not already be open; FilePut writes code as a binary
                        ' Integer at the start of codice.dll, keeping the accepted value in that
                        ' file.
                        FileOpen(1, "codice.dll", OpenMode.Binary)
                        FilePut(1, code)
                        FileClose(1)

                        MainForm.rtbm.LoadFile("spieg.rtf")
                        Dim sc, fc, startP, endP
                        sc = "s_cod_esatto"
                        fc = "f.i.n.e.1.c"


                        ' The shown text runs from just after the start marker to just before the
                        ' end marker, so neither marker appears in rtb.
                        startP = MainForm.rtbm.Find(sc) + Len(sc)
                        endP = MainForm.rtbm.Find(fc)
                        MainForm.rtbm.SelectionStart = startP
                        MainForm.rtbm.SelectionLength = endP - startP

                        MainForm.rtb.Rtf = MainForm.rtbm.SelectedRtf


                        ' Leaves no text selected in the visible box after its content is
                        ' replaced.
                        MainForm.rtb.SelectionLength = 0

                        MainForm.rtb.Visible = True
                        MainForm.rtb.Enabled = True

                        ' Locking the box and changing Cells(2) to Avanti mark the passed check;
                        ' with sotto_es = 2, later ok inputs are no longer handled, because Case 2
                        ' reacts only to c with index 2.
                        TextSlotGroup1(1).Enabled = False
                        Cells(2).text = "Avanti"

                        sotto_es = 2
                    End If
                    ' On a mismatch sotto_es stays 1 and the box stays enabled, so another code
                    ' can be typed; only the message, taken between s_cod_sbagliato and f.i.n.e.2,
                    ' changes.
                    If code <> cp Then
                        MainForm.rtbm.LoadFile("spieg.rtf")
                        Dim sc, fc, startP, endP
                        sc = "s_cod_sbagliato"
                        fc = "f.i.n.e.2"


                        startP = MainForm.rtbm.Find(sc) + Len(sc)
                        endP = MainForm.rtbm.Find(fc)
                        MainForm.rtbm.SelectionStart = startP
                        MainForm.rtbm.SelectionLength = endP - startP

                        MainForm.rtb.Rtf = MainForm.rtbm.SelectedRtf

                        MainForm.rtb.SelectionLength = 0

                        MainForm.rtb.Visible = True
                        MainForm.rtb.Enabled = True


                    End If


                End If

            Case 2

                ' In step 2 the same c input with index 2 that opened the instructions in step 1
                ' leads on with n_intervento = 0, and it does so for any d, not only on the
                ' release.
                If tipo_int = "c" And n_int = 2 Then
                    n_intervento = 0
                    ExerciseEngine.scarica_tutto()
                    entrata.comincia()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Maps a two-character key to a two-digit code through a fixed table covering keys 10 to 99;
    ''' several keys share a value, for example 11 and 16 both give 59. The key arrives as a string,
    ''' and Select Case converts it to compare it with the numeric cases, so "10" matches Case 10. A
    ''' key outside 10 to 99 matches no case and returns code unset.
    ''' </summary>
    Public Function trova_codice(ultime_cifre)
        Dim code

        Select Case ultime_cifre

            Case 10
                code = 40
            Case 11
                code = 59
            Case 12
                code = 69
            Case 13
                code = 80
            Case 14
                code = 74
            Case 15
                code = 50
            Case 16
                code = 59
            Case 17
                code = 52
            Case 18
                code = 65
            Case 19
                code = 43
            Case 20
                code = 96
            Case 21
                code = 44
            Case 22
                code = 52
            Case 23
                code = 91
            Case 24
                code = 66
            Case 25
                code = 63
            Case 26
                code = 84
            Case 27
                code = 66
            Case 28
                code = 54
            Case 29
                code = 46
            Case 30
                code = 37
            Case 31
                code = 44
            Case 32
                code = 58
            Case 33
                code = 41
            Case 34
                code = 53
            Case 35
                code = 47
            Case 36
                code = 45
            Case 37
                code = 65
            Case 38
                code = 64
            Case 39
                code = 56
            Case 40
                code = 76
            Case 41
                code = 71
            Case 42
                code = 61
            Case 43
                code = 63
            Case 44
                code = 55
            Case 45
                code = 47
            Case 46
                code = 92
            Case 47
                code = 62
            Case 48
                code = 57
            Case 49
                code = 60
            Case 50
                code = 48
            Case 51
                code = 70
            Case 52
                code = 56
            Case 53
                code = 49
            Case 54
                code = 67
            Case 55
                code = 87
            Case 56
                code = 72
            Case 57
                code = 89
            Case 58
                code = 82
            Case 59
                code = 78
            Case 60
                code = 55
            Case 61
                code = 99
            Case 62
                code = 61
            Case 63
                code = 58
            Case 64
                code = 49
            Case 65
                code = 54
            Case 66
                code = 48
            Case 67
                code = 85
            Case 68
                code = 50
            Case 69
                code = 53
            Case 70
                code = 35
            Case 71
                code = 51
            Case 72
                code = 88
            Case 73
                code = 90
            Case 74
                code = 83
            Case 75
                code = 93
            Case 76
                code = 42
            Case 77
                code = 64
            Case 78
                code = 51
            Case 79
                code = 57
            Case 80
                code = 60
            Case 81
                code = 46
            Case 82
                code = 45
            Case 83
                code = 43
            Case 84
                code = 62
            Case 85
                code = 68
            Case 86
                code = 73
            Case 87
                code = 75
            Case 88
                code = 77
            Case 89
                code = 79
            Case 90
                code = 81
            Case 91
                code = 86
            Case 92
                code = 28
            Case 93
                code = 32
            Case 94
                code = 39
            Case 95
                code = 34
            Case 96
                code = 29
            Case 97
                code = 31
            Case 98
                code = 36
            Case 99
                code = 38

        End Select
        Return code
    End Function

    Private Sub esercizio02()

    End Sub

    Private Sub esercizio03()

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


    '-----------------------------
    Public Sub inizio()

        ' BackButton visibility chooses the route: when it is hidden the screen is built through
        ' ExercisePrep.p_schermo; when it is shown the current screen is cleared with n_intervento
        ' = 0 and control goes back to the active exercise through ritorno.
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible Then
            n_intervento = 0
            ExerciseEngine.scarica_tutto()
            ritorno()
        End If
    End Sub

    Public Sub prep_int()

        ' One value is set for each exercise slot from 1 to 12, before the screen is built.
        eserc(1) = 3
        eserc(2) = 1
        eserc(3) = 8
        eserc(4) = 8
        eserc(5) = 8
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 4
        eserc(11) = 0
        eserc(12) = 0

        ' Setting both ult_eserc and esercx to 1 makes ritorno dispatch to esercizio01 and show a
        ' counter of 1 - 1 = 0.
        ult_eserc = 1
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub

    ''' <summary>
    ''' Builds the screen in a fixed order: maximized form, explanation panel, buttons, labels,
    ''' input box, then the OK button, which is brought to the front last.
    ''' </summary>
    Private Sub prep_intervento()
        MainForm.Show()
        MainForm.WindowState = FormWindowState.Maximized

        ' Horizontal sizes scale by rs and vertical ones by HeightScale. Example: with rs = 1.5 the
        ' box is 700 * 1.5 = 1050 wide.
        MainForm.rtb.Width = 700 * rs
        MainForm.rtb.Height = 330 * HeightScale
        MainForm.rtb.Top = 40 * HeightScale
        MainForm.rtb.Left = 43 * rs
        MainForm.rtb.BackColor = Color.Yellow

        ' rtbm serves only as a source: spieg.rtf is loaded into it, and the part between
        ' s_r_codice and f.i.n.e.1.b is copied into the visible rtb, as the result messages in
        ' esercizio01 are.
        MainForm.rtbm.LoadFile("spieg.rtf")
        Dim sc, fc, startP, endP
        sc = "s_r_codice"
        fc = "f.i.n.e.1.b"


        startP = MainForm.rtbm.Find(sc) + Len(sc)
        endP = MainForm.rtbm.Find(fc)
        MainForm.rtbm.SelectionStart = startP
        MainForm.rtbm.SelectionLength = endP - startP

        MainForm.rtb.Rtf = MainForm.rtbm.SelectedRtf

        MainForm.rtb.SelectionLength = 0

        MainForm.rtb.Visible = True
        MainForm.rtb.Enabled = True

        Dim ft_cb, top_cb, lft_cb, bglf_cb, bgtp_cb, bgrd_cb, txt_cb
        bgrd_cb = {Color.LightGray}

        ' The two button captions go to prep_cb.p_c together with position arrays that have one
        ' entry per button.
        txt_cb = {"Chiudi", "Istruzioni"}
        ft_cb = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        lft_cb = {70, 100}
        top_cb = {30, 30}
        bglf_cb = {729, 699}
        bgtp_cb = {569, 530}



        prep_cb.p_c(top_cb, lft_cb, txt_cb, bglf_cb, bgtp_cb, bgrd_cb, ft_cb)


        Dim l_tt, l_lt, l_tx, l_lf, l_tp, l_ft, l_ks, l_kt, l_bg, l_clrtx
        l_tt = {25, 25, 40}
        l_lt = {200, 200, 200}
        ' The third label shows n_identificativo_vero in a larger font on an orange background, at
        ' left 200 under the Identificativo heading.
        l_tx = {"Identificativo", "Codice di accesso", n_identificativo_vero}
        l_ft = {New Font("arial", 12 * HeightScale, FontStyle.Bold),
                        New Font("arial", 12 * HeightScale, FontStyle.Bold),
            New Font("arial", 24 * HeightScale, FontStyle.Bold)}
        l_lf = {200, 450, 200}
        l_tp = {400, 400, 425}
        l_ks = {2}
        l_kt = {1}
        l_bg = {Color.LightCyan, Color.LightCyan, Color.Orange}
        l_clrtx = {Color.Black}
        prep_la.p_l_trasp(l_tt, l_lt, l_tx, l_lf, l_tp, l_ft, l_ks, l_kt, l_bg, l_clrtx)

        l_clrtx = {Color.Black}
        l_ft = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
        Dim t_10_tx, t_10_bg
        l_tt = {40}
        l_lt = {200}
        t_10_tx = {""}
        ' The single input box sits at left 450, top 425, under the Codice di accesso heading at
        ' top 400, matching the identifier value under its own heading.
        l_lf = {450}
        l_tp = {425}
        t_10_bg = {Color.White}
        prep_tx.p_t1_10(l_tt, l_lt, t_10_tx, l_lf, l_tp, t_10_bg, l_clrtx, l_ft)
        ' Focus goes to the box so the code can be typed at once; esercizio01 reads its value from
        ' TextSlotGroup1(1).
        TextSlotGroup1(1).Focus()

        MainForm.OkButton.Height = 40 * HeightScale
        MainForm.OkButton.Width = 40 * rs
        MainForm.OkButton.Left = 0 * rs
        MainForm.OkButton.Top = 660 * HeightScale
        MainForm.OkButton.Font = New Font("arial", 12 * HeightScale, FontStyle.Bold)
        MainForm.OkButton.Text = "ok"
        MainForm.OkButton.Enabled = True
        MainForm.OkButton.Visible = True
        ' As the form's AcceptButton, OK is also triggered by the Enter key, so typing a code and
        ' pressing Enter is enough.
        MainForm.AcceptButton = MainForm.OkButton
        MainForm.OkButton.BringToFront()

    End Sub

    ''' <summary>
    ''' Gives other modules a public way into the private ritorno.
    ''' </summary>
    Sub ritorno_int()

        Call ritorno()
    End Sub

    Private Sub ritorno()
        ' conta_es shows ult_eserc - esercx; after prep_int both are 1, so it reads 0.
        MainForm.conta_es.text = ult_eserc - esercx
        Select esercx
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
