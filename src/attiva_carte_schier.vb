''' <summary>
''' Runs a grid-selection exercise in stages chosen by the shared sotto_es counter. Stage 1 keeps
''' the grid geometry and target in Static variables, disables every grid control, shows OkButton
''' and moves to stage 2. In stage 2, each mouseup on the form turns the click into a column and row
''' count and shows only the controls inside that rectangle, and an "ok" event checks the selection
''' against the target. Stage 3 waits for an "inizio" event and then calls fine.
''' </summary>
Module attiva_carte_schier
    Public Sub att_schier_ok(col, rig, x, y, larg_c, alt_c, rig_ret, col_ret, invert, scroll)
        ' These are Static so the values from the stage-1 call last into later calls, which never
        ' read their own arguments.
        Static col_p, rig_p, x_p, y_p, larg_c_p, alt_c_p, rig_ret_p, col_ret_p, invert_p, scroll_p
        Static col_cliccata : Static rig_cliccata

        Select Case sotto_es
            Case 1
                col_p = col : rig_p = rig : x_p = x : y_p = y : larg_c_p = larg_c : alt_c_p = alt_c : rig_ret_p = rig_ret : col_ret_p = col_ret : invert_p = invert : scroll_p = scroll

                ' -1 means nothing has been chosen yet, so pressing OK before any click fails for
                ' any positive target.
                col_cliccata = -1 : rig_cliccata = -1

                'tuttp coperto
                For SharedIndex = 1 To col_ret_p * rig_ret_p
                    pt(SharedIndex).Enabled = False
                Next
                My.Forms.MainForm.OkButton.Visible = True : My.Forms.MainForm.OkButton.Enabled = True : My.Forms.MainForm.OkButton.Focus()
                My.Forms.MainForm.inizio.Text = "" : My.Forms.MainForm.inizio.Enabled = False
                ' The next call takes the Case 2 branch.
                sotto_es = 2
            Case 2

                ' Each call passes True in a different optional position; the results are used as
                ' the event kind, the mouse button and the click coordinates.
                Dim mossa As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                Dim ogge As Object = ExerciseEngine.memorizza(, , , , , , , True)
                Dim butto As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                Dim ci_x As Object = ExerciseEngine.memorizza(, , , , , , , , , True)
                Dim ci_y As Object = ExerciseEngine.memorizza(, , , , , , , , , , True)
                If mossa = "form" Then
                    If butto = "mouseup" Then
                        ' The column counts from the left edge x_p, scaled by rs. With x_p = 100,
                        ' rs = 1, larg_c_p = 40 and ci_x = 190: Int(90 / 40) + 1 = 3.
                        col_cliccata = Int((ci_x - x_p * rs) / (larg_c_p * rs)) + 1
                        ' Rows count upward from y_p, the bottom edge. With y_p = 200, HeightScale =
                        ' 1, alt_c_p = 30 and ci_y = 130: Int(70 / 30) + 1 = 3.
                        rig_cliccata = Int((y_p * HeightScale - ci_y) / (alt_c_p * HeightScale)) + 1

                        ' Cells are stored column by column, with index = row + rig_ret_p * b,
                        ' where b is the zero-based column. With rig_ret_p = 5, column 2 row 3 is
                        ' index 8.
                        For b = 0 To col_ret_p - 1
                            For SharedIndex = 1 To rig_ret_p
                                ' The two tests are exact complements, so every cell is set once:
                                ' visible inside the chosen rectangle, hidden outside it.
                                If SharedIndex <= rig_cliccata And b <= col_cliccata - 1 Then pt(SharedIndex + rig_ret_p * b).Visible = True
                                If SharedIndex > rig_cliccata Or b > col_cliccata - 1 Then pt(SharedIndex + rig_ret_p * b).Visible = False
                            Next
                        Next
                    End If
                End If
                If mossa = "ok" Then
                    Dim contr
                    ' contr stays empty unless both counts match, and any value other than 2
                    ' counts as wrong.
                    If invert_p = False Then
                        If col_cliccata = col_p Then
                            If rig_cliccata = rig_p Then contr = 2
                        End If
                    End If
                    If invert_p = True Then
                        If col_cliccata = col_p Then
                            If rig_cliccata = rig_p Then contr = 2
                        End If
                        ' With invert_p set, the transposed shape is also accepted: a target of 2
                        ' columns and 3 rows also passes with 3 columns and 2 rows.
                        If col_cliccata = rig_p Then
                            If rig_cliccata = col_p Then contr = 2
                        End If
                    End If

                    If contr <> 2 Then ExerciseEngine.errore()
                    ' In a single-line If, both calls after Then depend on the match.
                    If contr = 2 Then ExerciseEngine.esatto() : ExercisePrep.p_inizio(3, scroll_p)
                End If
            Case 3
                ' This stage ignores every event except "inizio".
                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then ExerciseEngine.fine()


        End Select

    End Sub
    ''' <summary>
    ''' Same staged flow as att_schier_ok, but it drives the p3_t controls and keeps its own
    ''' separate Static state.
    ''' </summary>
    Public Sub att_schier_2_ok(col, rig, x, y, larg_c, alt_c, rig_ret, col_ret, invert, scroll)
        Static col_p, rig_p, x_p, y_p, larg_c_p, alt_c_p, rig_ret_p, col_ret_p, invert_p, scroll_p
        Static col_cliccata : Static rig_cliccata

        Select Case sotto_es
            Case 1
                col_p = col : rig_p = rig : x_p = x : y_p = y : larg_c_p = larg_c : alt_c_p = alt_c : rig_ret_p = rig_ret : col_ret_p = col_ret : invert_p = invert : scroll_p = scroll

                col_cliccata = -1 : rig_cliccata = -1

                'tuttp coperto
                For SharedIndex = 1 To col_ret_p * rig_ret_p
                    ' p3_t uses the same 1-based, column-by-column numbering as pt.
                    p3_t(SharedIndex).Enabled = False
                Next
                My.Forms.MainForm.OkButton.Visible = True : My.Forms.MainForm.OkButton.Enabled = True : My.Forms.MainForm.OkButton.Focus()
                My.Forms.MainForm.inizio.Text = "" : My.Forms.MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2


                Dim mossa As Object = ExerciseEngine.memorizza(, , , , , , , , , , , True)
                Dim ogge As Object = ExerciseEngine.memorizza(, , , , , , , True)
                Dim butto As Object = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)
                Dim ci_x As Object = ExerciseEngine.memorizza(, , , , , , , , , True)
                Dim ci_y As Object = ExerciseEngine.memorizza(, , , , , , , , , , True)
                If mossa = "form" Then

                    If butto = "mouseup" Then
                        ' The same click-to-cell arithmetic as att_schier_ok: columns from x_p
                        ' scaled by rs, rows upward from y_p scaled by HeightScale.
                        col_cliccata = Int((ci_x - x_p * rs) / (larg_c_p * rs)) + 1
                        rig_cliccata = Int((y_p * HeightScale - ci_y) / (alt_c_p * HeightScale)) + 1

                        For b = 0 To col_ret_p - 1
                            For SharedIndex = 1 To rig_ret_p
                                If SharedIndex <= rig_cliccata And b <= col_cliccata - 1 Then p3_t(SharedIndex + rig_ret_p * b).Visible = True
                                If SharedIndex > rig_cliccata Or b > col_cliccata - 1 Then p3_t(SharedIndex + rig_ret_p * b).Visible = False
                            Next
                        Next



                    End If
                End If
                If mossa = "ok" Then
                    Dim contr
                    If invert_p = False Then
                        If col_cliccata = col_p Then
                            If rig_cliccata = rig_p Then contr = 2
                        End If
                    End If
                    If invert_p = True Then
                        If col_cliccata = col_p Then
                            If rig_cliccata = rig_p Then contr = 2
                        End If
                        ' The transposed shape passes here too, but only when invert_p is True.
                        If col_cliccata = rig_p Then
                            If rig_cliccata = col_p Then contr = 2
                        End If
                    End If

                    If contr <> 2 Then ExerciseEngine.errore()
                    If contr = 2 Then ExerciseEngine.esatto() : ExercisePrep.p_inizio(3, scroll_p)
                End If
            Case 3
                ' The exercise ends only when an "inizio" event arrives in stage 3.
                If ExerciseEngine.memorizza(, , , , , , , , , , , True) = "inizio" Then ExerciseEngine.fine()


        End Select

    End Sub
End Module
