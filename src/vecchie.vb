Module vecchie


    ''' <summary>
    ''' Driven by the shared step variable sotto_es and called repeatedly. Step 1 saves the sector
    ''' coordinates, radius, colours and scroll in Static locals. Step 2 tests each stored click
    ''' against every sector, and step 3 ends on an "inizio" action. The x1 to y3 arrays are indexed
    ''' in parallel, one entry per sector.
    ''' </summary>
    Public Sub att_risposte_settori_circ(ByVal x1, ByVal x2, ByVal x3, ByVal y1, ByVal y2, ByVal y3, ByVal raggio, ByVal color_a, ByVal color_b, ByVal spess, ByVal scroll)

        '       INSERIMENTO RISPOSTE CON N_COLORE

        Static temp_coord(UBound(x1))

        ' All Static locals keep their values between calls, so steps 2 and 3 work on the data
        ' saved in step 1.
        Static dati_x1, dati_x2, dati_x3, dati_y1, dati_y2, dati_y3, dati_raggio, dati_scrivi, dati_col_a, dati_col_b, dati_scroll
        Static dati_spess
        Static i, conta_coll, dove_coll

        Select Case sotto_es
            Case 1
                dati_scrivi = MainForm.p
                dati_x1 = x1
                dati_x2 = x2
                dati_x3 = x3
                dati_y1 = y1
                dati_y2 = y2
                dati_y3 = y3
                dati_raggio = raggio
                dati_col_a = color_a
                dati_col_b = color_b
                dati_spess = spess
                dati_scroll = scroll
                ' These are reset on every step 1 so a new run starts from zero found sectors;
                ' dove_coll of -1 means no sector has been hit yet.
                conta_coll = 0
                i = -1
                dove_coll = -1
                ReDim temp_coord(UBound(x1))
                For CurrentIndex = 0 To UBound(temp_coord)
                    temp_coord(CurrentIndex) = -1
                Next
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                Dim temp_coord2(UBound(temp_coord)), se_premuto, se_all, tipo_chiam, coord_mouse_down, se_qualcuno

                ' Each call reads a different stored item from memorizza by setting a different
                ' optional argument to True. The click is handled only when it came from the saved
                ' drawing control and was a mousedown.
                coord_mouse_down = memorizza(, , , , , , , , , , , True)
                tipo_chiam = memorizza(, , , , , , , , , , , , , True)
                se_premuto = memorizza(, , , , , , , , , True)
                se_all = memorizza(, , , , , , , , , , True)

                If coord_mouse_down = dati_scrivi.Name Then
                    If tipo_chiam = "mousedown" Then
                        For CurrentIndex = 0 To UBound(temp_coord2)
                            temp_coord2(CurrentIndex) = temp_coord(CurrentIndex)
                        Next

                        For CurrentIndex = 0 To UBound(temp_coord2)
                            ' Coordinates and radius are multiplied by rs before the hit
                            ' test, while se_premuto and se_all are passed through unchanged.
                            temp_coord2(CurrentIndex) = val_p_int_ang3(dati_x1(CurrentIndex) * rs, dati_x2(CurrentIndex) * rs, dati_x3(CurrentIndex) * rs, dati_y1(CurrentIndex) * rs, dati_y2(CurrentIndex) * rs, dati_y3(CurrentIndex) * rs, se_premuto, se_all, dati_raggio * rs)
                        Next

                        ' If several sectors return True, dove_coll keeps the last matching index.
                        For CurrentIndex = 0 To UBound(temp_coord2)
                            If temp_coord2(CurrentIndex) = True Then
                                se_qualcuno = True
                                dove_coll = CurrentIndex
                            End If
                        Next

                        If se_qualcuno <> True Then errore()
                        If se_qualcuno = True Then
                            esatto()
                            p_sett_circ2(dati_x1(dove_coll) * rs, dati_x2(dove_coll) * rs, dati_x3(dove_coll) * rs, dati_y1(dove_coll) * rs, dati_y2(dove_coll) * rs, dati_y3(dove_coll) * rs, dati_raggio, dati_spess, dati_col_a, dati_col_b)
                        End If

                        If se_qualcuno = True Then
                            ' A sector clicked again is coloured again but not counted twice.
                            If temp_coord(dove_coll) = -1 Then
                                conta_coll = conta_coll + 1
                                temp_coord(dove_coll) = 2
                            End If
                        End If

                        ' For example, with six entries in x1 (UBound 5), the exercise moves on
                        ' once all six distinct sectors have been found.
                        If conta_coll = UBound(dati_x1) + 1 Then
                            p_inizio(3, dati_scroll)
                        End If
                    End If
                End If

            Case 3
                Dim azione
                ' Only an "inizio" action ends the exercise; any other event is ignored.
                azione = memorizza(, , , , , , , , , , , True)
                If azione = "inizio" Then fine()
        End Select

    End Sub
    ''' <summary>
    ''' This is a step-driven typing exercise. Step 1 enables and focuses the text box and makes
    ''' OkButton the AcceptButton, so Enter presses it. Step 2 passes every event to v_key_up_t with
    ''' the stored answer, and steps 3 to 5 each pass the number of the next Case.
    ''' </summary>
    Public Sub att_scrivi_etich_t_3(ByVal dato, ByVal scroll, ByVal Contr)

        Static dati_dato, dati_Contr

        Select Case sotto_es
            Case 1
                dati_dato = dato
                dati_Contr = Contr
                dati_Contr.Enabled = True
                dati_Contr.Focus()

                MainForm.inizio.Text = ""

                MainForm.AcceptButton = MainForm.OkButton
                ' The button's vertical position is 700 scaled by HeightScale.
                MainForm.OkButton.Top = 700 * HeightScale
                MainForm.OkButton.Visible = True
                sotto_es = 2

            Case 2
                dati_Contr = Contr
                v_key_up_t(dati_dato, dati_Contr, 3)
            Case 3
                p_inizio(4, scroll)

            Case 4
                v_mouse_up_inizio(5)

            Case 5
                fine()

        End Select

    End Sub
    ''' <summary>
    ''' Fills in a label typed into the middle of existing text: the answer dato replaces n_punt
    ''' placeholder characters that sit just before the trailing text dato_succ. Only correct
    ''' characters are ever inserted.
    ''' </summary>
    Public Sub att_scrivi_etich_mezzo_t(ByVal dato, ByVal Contr, ByVal dato_succ, ByVal n_punt, ByVal scroll)

        Static d_dato, d_Contr, d_scroll, a1, post_inizio, post_fine, n_punt1

        Select Case sotto_es
            Case 1

                d_dato = dato
                d_Contr = Contr
                d_scroll = scroll

                a1 = False

                n_punt1 = n_punt

                ' Example: with the text "ab...cd", dato_succ "cd" and n_punt 3, post_inizio is 2
                ' and post_fine is 7 - 2 - 3 = 2, the start of the placeholders.
                post_inizio = Len(dato_succ)
                post_fine = Len(d_Contr.Text) - post_inizio - n_punt1

                d_Contr.Enabled = True
                d_Contr.SelectionStart = post_fine
                d_Contr.SelectionLength = n_punt1

                ' Select(post_fine, 0) collapses the highlight into a caret placed at the start of
                ' the placeholders.
                d_Contr.select(post_fine, 0)
                d_Contr.Focus()

                MainForm.inizio.Text = ""

                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Visible = True
                sotto_es = 2
            Case 2

                Dim coord_mouse_down, carat, segno, altro

                coord_mouse_down = memorizza(, , , , , , , , , , , True)
                segno = memorizza(, , , , , , , , , , , , , , , , , True)
                carat = memorizza(, , , , , , , , , , , , , True)
                altro = memorizza(, , , , , , , , True)

                If coord_mouse_down = "t" Then
                    If carat = "keypress" Then

                        Dim indice, letto, lunghezza

                        ' lunghezza is the end of the part typed so far, and indice is how many
                        ' answer characters are already in place.
                        lunghezza = Len(d_Contr.Text) - post_inizio - n_punt1

                        indice = lunghezza - post_fine

                        letto = Mid(d_dato, indice + 1, 1)

                        If letto = ChrW(segno) Then
                            ' The first correct character deletes the placeholders and sets
                            ' n_punt1 to zero, so later lengths no longer subtract them. For dato
                            ' "xy", typing "x" turns "ab...cd" into "abxcd".
                            If indice = 0 Then
                                Contr.SelectionStart = CInt(lunghezza)
                                Contr.SelectionLength = n_punt1
                                Contr.SelectedText = "" : Contr.SelectionLength = 0
                                n_punt1 = 0
                            End If

                            Contr.SelectionStart = lunghezza
                            Contr.SelectedText = Contr.SelectedText + letto
                        End If


                        ' A wrong key leaves both the text and a1 unchanged.
                        If letto <> ChrW(segno) Then errore()


                        ' a1 becomes True only when the last character is typed correctly; typing
                        ' "y" gives indice 1, and 1 + 1 equals Len("xy").
                        If indice + 1 = Len(d_dato) Then
                            If letto = ChrW(segno) Then
                                a1 = True
                            End If
                        End If

                    End If
                End If

                If coord_mouse_down = "ok" Then


                    ' Pressing Ok before the whole answer is typed gives an error and stays in
                    ' step 2.
                    If a1 = False Then
                        errore()
                    End If

                    If a1 = True Then
                        Contr.BackColor = Color.GreenYellow

                        p_inizio(3, d_scroll)
                    End If
                End If

            Case 3
                v_mouse_up_inizio(4)
            Case 4
                fine()


        End Select

    End Sub


End Module
