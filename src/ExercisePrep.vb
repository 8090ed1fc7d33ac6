Module ExercisePrep

    ''' <summary>
    ''' Builds three control groups in order: a row of text boxes showing dati with width larg,
    ''' three labels (a keypad caption, a timer caption and a timer readout starting at "0.0"), then
    ''' ten digit controls "0" to "9" as an on-screen keypad. Each layout call takes arrays, so
    ''' single settings are wrapped in one-element arrays, and the Dim'd variables are reused
    ''' between groups.
    ''' </summary>
    Sub p_calc_vel(dati, larg)
        Dim font_intestaz, larg_small, alt_small, Pos_x, Pos_y, col_sfondo, colore_testo, font_piccolo, prof_rilievo, d_rilievo

        col_sfondo = {Color.Black}
        ' Font sizes are multiplied by HeightScale, the same factor that scales heights and top
        ' positions elsewhere in this module.
        font_intestaz = {New Font("Arial", variabili_public.HeightScale * 18, FontStyle.Bold)}
        larg_small = {larg}
        alt_small = {34}
        ' Positions for the text-box row come from ExerciseEngine; the same call pattern is used
        ' again for the keypad below.
        Pos_x = ExerciseEngine.calc_posx(300, 68, 10, 1)
        Pos_y = ExerciseEngine.calc_posy(100, 45, 10, 1)
        colore_testo = {Color.Yellow}
        prep_tx.PrepareTable(alt_small, larg_small, dati, Pos_x, Pos_y, colore_testo, col_sfondo, font_intestaz)

        ' The label arrays line up by index: the timer readout is entry 2 (40 high at 70,170 on a
        ' white background), above the caption at 70,150.
        alt_small = {20, 20, 40}
        larg_small = {100, 100, 100}
        Pos_x = {180, 70, 70}
        Pos_y = {100, 150, 170}
        dati = {"Tatiera a video", "Cronometro", "0.0"}
        font_piccolo = {New Font("arial", variabili_public.HeightScale * 8, FontStyle.Bold), New Font("arial", variabili_public.HeightScale * 10, FontStyle.Bold), New Font("arial", variabili_public.HeightScale * 24, FontStyle.Bold)}
        prof_rilievo = {2}
        d_rilievo = {1}
        col_sfondo = {Color.DarkGray, Color.DarkGray, Color.White}
        colore_testo = {Color.Black}
        prep_la.ApplyLabelLayoutWithText(alt_small, larg_small, dati, Pos_x, Pos_y, font_piccolo, prof_rilievo, d_rilievo, col_sfondo, colore_testo)

        ' The keypad reuses larg_small, alt_small and col_sfondo with single values, and dati is
        ' replaced by the ten digit captions, so the earlier text-box data is no longer held here.
        font_piccolo = {New Font("arial", variabili_public.HeightScale * 18, FontStyle.Bold)}
        larg_small = {100}
        alt_small = {42}
        Pos_x = ExerciseEngine.calc_posx(180, 42, 10, 1)
        Pos_y = ExerciseEngine.calc_posy(120, 42, 10, 1)
        col_sfondo = {Color.DarkGray}
        dati = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        prep_cb.p_c(alt_small, larg_small, dati, Pos_x, Pos_y, col_sfondo, font_piccolo)

    End Sub

    ''' <summary>
    ''' Lays out one answer control per entry of dati, with a font scaled from car and size larg by
    ''' alt. The count passed for positioning is UBound(dati) + 1, e.g. four entries give UBound 3
    ''' and so 4 positions.
    ''' </summary>
    Sub p_risposta_c_6(x, y, larg, alt, car, dati)
        Dim larg_small, alt_small, Pos_x, Pos_y, font_piccolo, col_sfondo

        font_piccolo = {New Font("arial", variabili_public.HeightScale * car, FontStyle.Bold)}
        larg_small = {larg}
        alt_small = {alt}
        Pos_x = ExerciseEngine.calc_posx(x, 0, UBound(dati) + 1, 1)
        ' The vertical step is the control height alt_small(0), so controls are placed one height
        ' apart.
        Pos_y = ExerciseEngine.calc_posy(y, alt_small(0), UBound(dati) + 1, 1)
        col_sfondo = {Color.DarkGray}

        dati = dati
        prep_cb.p_c(alt_small, larg_small, dati, Pos_x, Pos_y, col_sfondo, font_piccolo)

    End Sub


    ''' <summary>
    ''' Places every fixed control of the exercise screen on MainForm. Horizontal sizes and
    ''' positions are multiplied by rs; heights, tops and font sizes by HeightScale. The
    ''' explanation panel fills the right column from x 560 to 800, and the status controls sit in
    ''' two rows at tops 540 and 570 below it.
    ''' </summary>
    Sub p_schermo()

        With MainForm.BackButton
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 80
            .Left = variabili_public.rs * 720
            .Top = variabili_public.HeightScale * 570
            .Font = New Font("arial", variabili_public.HeightScale * 12, FontStyle.Bold)
            .Text = "Ritorno"
            .Visible = True
            .Enabled = True
        End With


        With MainForm.punti
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 50
            .Left = variabili_public.rs * 670
            .Top = variabili_public.HeightScale * 570
            .Font = New Font("arial", variabili_public.HeightScale * 14, FontStyle.Bold)
            ' The score always starts at 100 here; prep_intervento sets it to 100 again after
            ' calling this routine.
            .Text = 100
            .Visible = True
            .Enabled = True
        End With


        With MainForm.inizio
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 110
            .Left = variabili_public.rs * 560
            .Top = variabili_public.HeightScale * 570
            .Font = New Font("arial", variabili_public.HeightScale * 9, FontStyle.Bold)
            .Text = "Inizio"
            .Visible = True
            .Enabled = True
        End With


        With MainForm.esatt
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 110
            .Left = variabili_public.rs * 560
            .Top = variabili_public.HeightScale * 540
            .Font = New Font("arial", variabili_public.HeightScale * 12, FontStyle.Bold)
            .Visible = True
            .Enabled = True
        End With

        With MainForm.val
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 50
            .Left = variabili_public.rs * 670
            .Top = variabili_public.HeightScale * 540
            .Font = New Font("arial", variabili_public.HeightScale * 12, FontStyle.Bold)
            .Text = ""
            .Visible = True
            .Enabled = True
        End With
        With MainForm.esercit
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 40
            .Left = variabili_public.rs * 720
            .Top = variabili_public.HeightScale * 540
            .Font = New Font("arial", variabili_public.HeightScale * 14, FontStyle.Bold)
            ' Shows n_intervento, which p_inizio later uses as the 1-based slot for this score in
            ' the grades file.
            .Text = variabili_public.n_intervento
            .Visible = True
            .Enabled = True
        End With

        With MainForm.conta_es
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 40
            .Left = variabili_public.rs * 760
            .Top = variabili_public.HeightScale * 540
            .Font = New Font("arial", variabili_public.HeightScale * 14, FontStyle.Bold)
            .Text = variabili_public.ult_eserc
            .Visible = True
            .Enabled = True
        End With

        With MainForm.spieg
            .Height = variabili_public.HeightScale * 30
            .Width = variabili_public.rs * 240
            .Left = variabili_public.rs * 560
            .Top = variabili_public.HeightScale * 0
            .Font = New Font("arial", variabili_public.HeightScale * 18, FontStyle.Bold)
            .Text = "Spiegazioni"
            .Visible = True
            .Enabled = True
        End With

        With MainForm.t_spieg
            .Height = variabili_public.HeightScale * 510
            .Width = variabili_public.rs * 240
            .Left = variabili_public.rs * 560
            .Top = variabili_public.HeightScale * 30
            .Font = New Font("arial", variabili_public.HeightScale * 8, FontStyle.Bold)
            ' The explanation panel starts with prep_testo.spieg_iniz and runs from top 30 down to
            ' 540, meeting the status row.
            .Text = prep_testo.spieg_iniz
            .Visible = True
            .Enabled = True
        End With

        With MainForm.porta_cons
            .Height = variabili_public.HeightScale * 50
            .Width = variabili_public.rs * 560
            .Left = variabili_public.rs * 0
            .Top = variabili_public.HeightScale * 0
            .Font = New Font("arial", variabili_public.HeightScale * 18, FontStyle.Bold)
            .Text = "Premi il pulsante 'Inizio' per cominciare"
            .BackColor = Color.DarkGray
            .BorderStyle = BorderStyle.FixedSingle
            .Visible = True
            .Enabled = True
        End With

        With MainForm.OkButton
            .Height = variabili_public.HeightScale * 40
            .Width = variabili_public.rs * 40
            .Left = variabili_public.rs * 540
            .Top = variabili_public.HeightScale * 660
            .Font = New Font("arial", variabili_public.HeightScale * 16, FontStyle.Bold)
            .Text = "ok"
            .Enabled = True
            .Visible = True
        End With

    End Sub


    ''' <summary>
    ''' Called after an answer. It sets the inizio button to one of three states and posts the
    ''' matching prompt: "Continua" by default, "Procedi" when NEntered has reached this exercise's
    ''' count eserc(esercx), and "Fine" when that is also the last exercise ult_eserc. On "Fine" the
    ''' button is hidden and the score is saved.
    ''' </summary>
    Sub p_inizio(es, scroll)
        Dim x As String
        MainForm.esatt.Text = "Esatto"
        MainForm.esatt.Visible = True
        MainForm.temporizz2.Enabled = True
        MainForm.inizio.Enabled = True
        MainForm.inizio.Text = "Continua"
        ' The "Fine" check is nested, so it is reached only once the current exercise is complete.
        If variabili_public.ActivityStep = variabili_public.eserc(variabili_public.esercx) Then
            MainForm.inizio.Text = "Procedi"
            If variabili_public.esercx = variabili_public.ult_eserc Then
                MainForm.inizio.Text = "Fine"
                MainForm.inizio.Visible = False
            End If
        End If

        x = ""
        If MainForm.inizio.Text = "Continua" Then
            x = vbLf & "       Premi il pulsante 'Continua'."
        End If

        If MainForm.inizio.Text = "Procedi" Then
            x = vbLf & "L'esercizio è finito, premi il pulsante 'Procedi'."
        End If

        If MainForm.inizio.Text = "Fine" Then
            x = "L'esercitazione è finita, premi il pulsante 'Ritorno'."
            variabili_public.modo_reg = False
            MainForm.t_spieg.Text = ""
            ' The path is relative, so voti.txt is read and written in the process's current
            ' directory.
            Dim file_voti As String = "voti.txt"
            If IO.File.Exists(file_voti) Then
                Dim righe() As String = IO.File.ReadAllLines(file_voti)
                For variabili_public.CurrentIndex = 0 To Math.Min(59, righe.Length - 1)
                    variabili_public.pagella2(variabili_public.CurrentIndex) = righe(variabili_public.CurrentIndex)
                Next
            End If
            ' n_intervento is 1-based, so exercise 1 is written to line index 0.
            variabili_public.pagella2(variabili_public.n_intervento - 1) = MainForm.punti.Text
            ' The whole pagella2 array is written back, replacing the file.
            IO.File.WriteAllLines(file_voti, variabili_public.pagella2)
        End If

        ' With scroll False, the prompt is not posted unless the state is "Fine".
        If scroll = True Then
            prep_cons.p_cons2(x, 2)
        End If
        ' Focus is skipped on "Fine" because the button has just been hidden.
        If MainForm.inizio.Text <> "Fine" Then
            MainForm.inizio.Focus()
        End If
        If MainForm.inizio.Text = "Fine" Then
            ' On "Fine" the closing message is always posted, whatever scroll is.
            prep_cons.p_cons2(x, 2)
            MainForm.spieg.Text = ""
        End If
        ' sotto_es is stored last, after the display has been updated.
        variabili_public.sotto_es = es

    End Sub


    ''' <summary>
    ''' Computes index ranges for the twelve exercises from their counts in eserc(1..12), then
    ''' builds the screen and resets the score, counters and exercise number. Ranges are numbered
    ''' from the last exercise down, so exercise 12 starts at 1.
    ''' </summary>
    Sub prep_intervento()
        ' dimensioni intervento
        variabili_public.AttemptCount = 0
        ' Index 0 of iniz, EndIndices and eserc is never touched by this loop.
        For variabili_public.RowIndex = 1 To 12
            variabili_public.iniz(variabili_public.RowIndex) = 1
            ' iniz(r) is 1 plus the counts of every exercise after r. For example, with
            ' eserc(11)=3 and eserc(12)=2: iniz(12)=1 and iniz(11)=1+2=3.
            For variabili_public.CurrentIndex = variabili_public.RowIndex + 1 To 12
                variabili_public.iniz(variabili_public.RowIndex) += variabili_public.eserc(variabili_public.CurrentIndex)
            Next variabili_public.CurrentIndex
            ' The end index is inclusive. Continuing the example: EndIndices(12)=1+2-1=2 and
            ' EndIndices(11)=3+3-1=5. An exercise with count 0 gets an end one below its start.
            variabili_public.EndIndices(variabili_public.RowIndex) = variabili_public.iniz(variabili_public.RowIndex) + variabili_public.eserc(variabili_public.RowIndex) - 1
            variabili_public.AttemptCount = variabili_public.AttemptCount + variabili_public.eserc(variabili_public.RowIndex)
        Next variabili_public.RowIndex
        ' numi, the total count over all twelve exercises, is copied to num.
        variabili_public.num = variabili_public.AttemptCount
        ' p_schermo runs first, and the three values it set are then overwritten again here.
        p_schermo()
        MainForm.conta_es.Text = variabili_public.ult_eserc
        MainForm.punti.Text = 100
        MainForm.esercit.Text = variabili_public.n_intervento
    End Sub
End Module
