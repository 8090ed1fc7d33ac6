''' <summary>
''' Drives drawing and answer-checking exercises on MainForm.p. Apart from att_linea, every routine
''' branches on the shared step number sotto_es. Step 1 copies the arguments into Static locals,
''' resets counters, blanks and disables MainForm.inizio and moves to step 2; later steps read
''' stored event values through memorizza, each value picked by the optional position that receives
''' True, and react to "p" mouse or key events, "ok", "timer" or "inizio". The polyline routines
''' keep up to 100 clicked points, draw dots and segments, remove the last point on key code 32 and
''' copy the points to variabili_public.CLICCX, CLICCY and N_PUNTI at the end of each step-2 call.
''' The answer routines hit-test clicks against angles, sectors or circles, call esatto or errore,
''' call p_inizio once the answer is complete, and in their last step call fine when "inizio" is
''' read.
''' </summary>
Module attiva_disegno
    ''' <summary>
    ''' Draws one line on the panel only when the stored values are "p", "keydown" and key 32.
    ''' Coordinates and the end point are multiplied by HeightScale. Returns "esatto" only then;
    ''' otherwise the result is Nothing.
    ''' </summary>
    Public Function att_linea(ByVal x, ByVal y, ByVal x1, ByVal y1, ByVal spess, ByVal colo)

        ' The three stored values that gate drawing, read once per call; any event other than the
        ' matching three leaves the function without drawing.
        Dim ris_mem_e, ris_mem_t, ris_mem_a

        ' Each read passes True in a different optional position of memorizza: the 12th, 14th and
        ' 16th positions give the values tested against "p", "keydown" and 32 below.
        ris_mem_e = memorizza(, , , , , , , , , , , True)
        ris_mem_t = memorizza(, , , , , , , , , , , , , True)
        ris_mem_a = memorizza(, , , , , , , , , , , , , , , True)

        If ris_mem_e = "p" Then
            If ris_mem_t = "keydown" Then
                If ris_mem_a = 32 Then

                    ' The empty Color made by New is replaced at once by colo, so colo must
                    ' convert to a Color.
                    Dim colore As Color
                    colore = New Color
                    colore = colo
                    MainForm.p.Focus()
                    Dim gr As Graphics
                    gr = MainForm.p.CreateGraphics
                    ' The pen and the Graphics are disposed right after the single DrawLine, so
                    ' nothing is held between calls; a drawing made through CreateGraphics is not
                    ' retained by the control itself.
                    Dim penna = New Pen(colore, spess)
                    ' All four coordinates are scaled but the width is not: with HeightScale 1.5,
                    ' a line from (10, 20) to (30, 40) is drawn from (15, 30) to (45, 60) at width
                    ' spess.
                    gr.DrawLine(penna, x * HeightScale, y * HeightScale, x1 * HeightScale, y1 * HeightScale)
                    penna.Dispose()
                    gr.Dispose()

                    att_linea = "esatto"

                End If
            End If

        End If


    End Function
    ''' <summary>
    ''' Collects a polyline from clicks on MainForm.p: step 1 stores the pen width and colour and
    ''' empties the point lists, and each step-2 call adds a point on a qualifying mousedown,
    ''' removes the last point on key code 32, and then publishes the current points.
    ''' </summary>
    Public Sub att_linea_spezz(ByVal spess, ByVal spess_c, ByVal colore)

        ' Static, so these keep their values across calls: i is both the count of stored points
        ' and the slot the next click is written to, and sfo, spess_a and colore_a keep what step
        ' 1 set.
        Static i, colore_a, sfo, spess_a, spess_c_a

        ' Two Static arrays of 100 slots, 0 to 99, for the click coordinates; step 1 sets every
        ' slot to Nothing.
        Static CLICCX(99), CLICCY(99)
        ' Step 1 resets everything step 2 relies on and must come before any step-2 call, since
        ' sfo is only assigned here.
        If sotto_es = 1 Then


            spess_a = spess
            spess_c_a = spess_c
            colore_a = colore
            sfo = MainForm.p
            i = 0

            ' Clearing both arrays keeps points of a previous exercise from being copied out again
            ' or overpainted by an undo.
            For SharedIndex = 0 To UBound(CLICCX, 1)
                CLICCX(SharedIndex) = Nothing
            Next SharedIndex
            For SharedIndex = 0 To UBound(CLICCY, 1)
                CLICCY(SharedIndex) = Nothing
            Next SharedIndex


            ' Only the ForeColor of sfo is set; segments are drawn with colore_a and dots are
            ' always black.
            sfo.ForeColor = colore
            ' MainForm.inizio is blanked and disabled for as long as the exercise runs.
            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            ' From the next call on, the step-2 branch handles events.
            sotto_es = 2


        ElseIf sotto_es = 2 Then

            Dim ris_mem_e, ris_mem_t, ris_mem_a, ris_m_nsup, ris_m_nota, ris_mem_k, ris_mem_x, ris_mem_y
            Dim grx
            Dim x0, y0, x1, y1, x2, x3, x4, x5, x6

            ' ris_mem_e and ris_mem_t select the branch, ris_m_nota must be 1 for a click to
            ' count, ris_mem_a is the key code and ris_mem_x and ris_mem_y the click position.
            ris_mem_e = memorizza(, , , , , , , , , , , True)
            ris_mem_t = memorizza(, , , , , , , , , , , , , True)
            ris_m_nsup = memorizza(, , , , , , , , True)
            ris_m_nota = memorizza(, , , , , , , True)
            ris_mem_k = memorizza(, , , , , , , , , , , , , , , , , True)
            ris_mem_a = memorizza(, , , , , , , , , , , , , , , True)
            ris_mem_x = memorizza(, , , , , , , , , True)
            ris_mem_y = memorizza(, , , , , , , , , , True)

            sfo.focus()

            If ris_mem_e = "p" Then
                If ris_mem_t = "mousedown" Then

                    ' Only a mousedown whose stored value is 1 adds a point; any other value is
                    ' ignored.
                    If ris_m_nota = 1 Then

                        ' The click position is stored as read from memorizza, without scaling, so
                        ' the published points use the same coordinates as the mouse events.
                        CLICCX(i) = ris_mem_x
                        CLICCY(i) = ris_mem_y

                        grx = sfo.CreateGraphics
                        Using brx As New SolidBrush(Color.Black)
                            ' FillEllipse takes the click as the top-left corner of a square of
                            ' side spess_a * 2, so with spess_a = 3 the black dot covers x to x +
                            ' 6 and y to y + 6, lying below and right of the segment end.
                            grx.FillEllipse(brx, ris_mem_x, ris_mem_y, spess_a * 2, spess_a * 2)
                        End Using

                        ' A segment needs a previous point, so the first click draws only a dot.
                        If i > 0 Then

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = colore_a
                            ' The segment uses colore_a and width spess_a as stored in step 1, not
                            ' the arguments of the current call.
                            pen = New Pen(col_penna, (spess_a))

                            x0 = CLICCX(i - 1)
                            y0 = CLICCY(i - 1)
                            x1 = CLICCX(i)
                            y1 = CLICCY(i)


                            ' Points are joined in click order: clicks A, B and C give segments
                            ' A-B and B-C.
                            grx.DrawLine(pen, x0, y0, x1, y1)
                            pen.Dispose()

                        End If
                        grx.Dispose()

                        ' After n accepted clicks i equals n and slots 0 to n - 1 are filled.
                        i = i + 1

                    End If
                End If
            End If

            If ris_mem_e = "p" Then
                If ris_mem_t = "keydown" Then
                    ' The focus stays on the sheet, so Invio reaches it and not the ok button: it is
                    ' recorded as the ok button's press, which the screens read.
                    If ris_mem_a = Keys.Enter Then memorizza(True, , "ok")
                    ' Key code 32 removes the most recent point and overpaints what it added with
                    ' sfo.BackColor.
                    If ris_mem_a = 32 Then

                        ' With a single point there is no segment, so only its dot is overpainted.
                        If i = 1 Then

                            grx = sfo.CreateGraphics

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i - 1), CLICCY(i - 1), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()


                        End If

                        ' This decrement sits after the dot erase and before the i > 1 test, so
                        ' one press removes one point: from i = 1, i becomes 0 and the i > 1 block
                        ' is skipped; from i = 2, only the i > 1 block runs. Putting the i > 1
                        ' block first would take i = 2 down to 0 in one press.
                        If i = 1 Then
                            i = i - 1
                        End If
                        ' Worked case: with three points, i = 3 becomes 2, the segment from point
                        ' 1 to point 2 and the dot of point 2 are overpainted, and slot 2 is set
                        ' to Nothing; anything else drawn beneath them is overpainted as well.
                        If i > 1 Then
                            i = i - 1

                            grx = sfo.CreateGraphics

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = sfo.BackColor
                            pen = New Pen(col_penna, (spess_a))
                            grx.DrawLine(pen, CLICCX(i - 1), CLICCY(i - 1), CLICCX(i), CLICCY(i))
                            pen.Dispose()

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i), CLICCY(i), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()
                            ' Clearing the slot means the copy at the end of the call no longer
                            ' reaches it; in the i = 1 case above slot 0 keeps its value until the
                            ' next click overwrites it.
                            CLICCX(i) = Nothing
                            CLICCY(i) = Nothing

                        End If


                    End If
                End If

            End If

            ' The ok button is shown and enabled on every step-2 call, whatever the event.
            MainForm.OkButton.Visible = True
            MainForm.OkButton.Enabled = True


            ' Only slots 0 to i - 1 are copied; slots of variabili_public.CLICCX and CLICCY beyond
            ' that keep older values, so N_PUNTI is what tells how many are current. With i = 0
            ' both loops run zero times and N_PUNTI becomes 0.
            For SharedIndex = 0 To i - 1
                variabili_public.CLICCX(SharedIndex) = CLICCX(SharedIndex)
            Next SharedIndex
            For SharedIndex = 0 To i - 1
                variabili_public.CLICCY(SharedIndex) = CLICCY(SharedIndex)
            Next SharedIndex
            N_PUNTI = i


            y0 = i
            x0 = CLICCX(0)
            x1 = CLICCX(1)
            x2 = CLICCX(2)
            x3 = CLICCX(3)
            x4 = CLICCX(4)
            x5 = CLICCX(5)
            x6 = CLICCX(6)

        End If

    End Sub
    ''' <summary>
    ''' Works like att_linea_spezz and also shows, in MainForm.l, the angle measured while exactly
    ''' two points are stored and the mouse moves.
    ''' </summary>
    Public Sub att_linea_spezz_ang(ByVal spess, ByVal spess_c, ByVal colore)
        ' Static locals belong to each procedure, so this routine's points and counter are
        ' separate from those of att_linea_spezz.
        Static i, colore_a, sfo, spess_a, spess_c_a

        Static CLICCX(99), CLICCY(99)
        If sotto_es = 1 Then


            spess_a = spess
            spess_c_a = spess_c
            colore_a = colore
            sfo = MainForm.p
            i = 0

            For SharedIndex = 0 To UBound(CLICCX, 1)
                CLICCX(SharedIndex) = Nothing
            Next SharedIndex
            For SharedIndex = 0 To UBound(CLICCY, 1)
                CLICCY(SharedIndex) = Nothing
            Next SharedIndex


            sfo.ForeColor = colore
            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2

            ' MainForm.l is placed at the top-left of MainForm.p, made visible, brought to the
            ' front and reset to 0 gradi for the new exercise.
            MainForm.l.Left = MainForm.p.Left
            MainForm.l.Top = MainForm.p.Top

            ' The font size is multiplied by HeightScale to match the scaled drawing.
            MainForm.l.Font = New Font("arial", 16 * HeightScale, FontStyle.Bold)
            MainForm.l.AutoSize = True
            MainForm.l.Visible = True
            MainForm.l.BringToFront()

            MainForm.l.Text = 0 & " gradi"

        ElseIf sotto_es = 2 Then

            Dim ris_mem_e, ris_mem_t, ris_mem_a, ris_m_nsup, ris_m_nota, ris_mem_k, ris_mem_x, ris_mem_y
            Dim grx
            Dim x0, y0, x1, y1, x2, x3, x4, x5, x6

            ris_mem_e = memorizza(, , , , , , , , , , , True)
            ris_mem_t = memorizza(, , , , , , , , , , , , , True)
            ris_m_nsup = memorizza(, , , , , , , , True)
            ris_m_nota = memorizza(, , , , , , , True)
            ris_mem_k = memorizza(, , , , , , , , , , , , , , , , , True)
            ris_mem_a = memorizza(, , , , , , , , , , , , , , , True)
            ris_mem_x = memorizza(, , , , , , , , , True)
            ris_mem_y = memorizza(, , , , , , , , , , True)

            sfo.focus()

            If ris_mem_e = "p" Then
                If ris_mem_t = "mousedown" Then

                    If ris_m_nota = 1 Then

                        CLICCX(i) = ris_mem_x
                        CLICCY(i) = ris_mem_y

                        grx = sfo.CreateGraphics
                        Using brx As New SolidBrush(Color.Black)
                            grx.FillEllipse(brx, ris_mem_x, ris_mem_y, spess_a * 2, spess_a * 2)
                        End Using

                        If i > 0 Then

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = colore_a
                            pen = New Pen(col_penna, (spess_a))

                            x0 = CLICCX(i - 1)
                            y0 = CLICCY(i - 1)
                            x1 = CLICCX(i)
                            y1 = CLICCY(i)


                            grx.DrawLine(pen, x0, y0, x1, y1)
                            pen.Dispose()

                        End If
                        grx.Dispose()

                        i = i + 1

                    End If
                End If
            End If

            ' Cursor.Position is read on every step-2 call but used only in the mousemove branch
            ' below.
            Dim pos As Point = Cursor.Position

            If ris_mem_e = "p" Then
                If ris_mem_t = "mousemove" Then
                    ' The angle is updated only with exactly two points; with fewer or more the
                    ' text keeps its last value.
                    If i = 2 Then

                        Dim xxx, yyy
                        Dim d0, d1, d2, d3
                        Dim a_g

                        MainForm.l.Enabled = False

                        ' Cursor.Position is in screen coordinates, so it is converted to the
                        ' panel's client coordinates here.
                        pos = MainForm.p.PointToClient(pos)
                        xxx = pos.X
                        yyy = pos.Y

                        ' With i fixed at 2 these give 0, 1, 0, 1, so the angle uses stored points
                        ' 0 and 1 together with the cursor.
                        d0 = 0 + i - 2
                        d1 = 1 + i - 2
                        d2 = 0 + i - 2
                        d3 = 1 + i - 2

                        ' The points come from variabili_public, not the local arrays; they agree
                        ' because the end of the previous step-2 call copied points 0 and 1 there.
                        ' calcola_ang receives the three x values first, then the three y values.
                        y0 = calcola_ang(variabili_public.CLICCX(d0), variabili_public.CLICCX(d1), xxx, variabili_public.CLICCY(d2), variabili_public.CLICCY(d3), yyy)
                        ' The shown value is 360 minus calcola_ang's result: a result of 90 is
                        ' shown as 270 gradi, and 0 as 360.
                        a_g = 360 - y0

                        ' CInt rounds to the nearest whole number with halves going to the even
                        ' one, so 269.5 shows 270 and 270.5 also shows 270.
                        MainForm.l.Text = CInt(a_g) & " gradi"


                    End If


                End If
            End If

            If ris_mem_e = "p" Then
                If ris_mem_t = "keydown" Then
                    ' The focus stays on the sheet, so Invio reaches it and not the ok button: it is
                    ' recorded as the ok button's press, which the screens read.
                    If ris_mem_a = Keys.Enter Then memorizza(True, , "ok")
                    ' Undo works as in att_linea_spezz; once an undo leaves fewer than two points,
                    ' the angle stops updating until a second point is added again.
                    If ris_mem_a = 32 Then

                        If i = 1 Then

                            grx = sfo.CreateGraphics

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i - 1), CLICCY(i - 1), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()


                        End If

                        If i = 1 Then
                            i = i - 1
                        End If
                        If i > 1 Then
                            i = i - 1

                            grx = sfo.CreateGraphics

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = sfo.BackColor
                            pen = New Pen(col_penna, (spess_a))
                            grx.DrawLine(pen, CLICCX(i - 1), CLICCY(i - 1), CLICCX(i), CLICCY(i))
                            pen.Dispose()

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i), CLICCY(i), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()
                            CLICCX(i) = Nothing
                            CLICCY(i) = Nothing

                        End If


                    End If
                End If

            End If

            MainForm.OkButton.Visible = True
            MainForm.OkButton.Enabled = True


            For SharedIndex = 0 To i - 1
                variabili_public.CLICCX(SharedIndex) = CLICCX(SharedIndex)
            Next SharedIndex
            For SharedIndex = 0 To i - 1
                variabili_public.CLICCY(SharedIndex) = CLICCY(SharedIndex)
            Next SharedIndex
            ' N_PUNTI is not local, so after any step-2 call it reflects whichever polyline
            ' routine ran last.
            N_PUNTI = i


            y0 = i
            x0 = CLICCX(0)
            x1 = CLICCX(1)
            x2 = CLICCX(2)
            x3 = CLICCX(3)
            x4 = CLICCX(4)
            x5 = CLICCX(5)
            x6 = CLICCX(6)

        End If

    End Sub
    ''' <summary>
    ''' Polyline collection like att_linea_spezz, with extra arguments kept only for the p_reticolo
    ''' call made on undo; its key handling has no Enter case, so only key code 32 is acted on.
    ''' </summary>
    Public Sub att_linea_spezz_2(ByVal x, ByVal y, ByVal larg_c, ByVal alt_c, ByVal rig_ret, ByVal col_ret, ByVal color_a, ByVal spess, ByVal spess_c, ByVal colore)


        Static i, sfo
        ' Kept as Static because step 2 uses only what step 1 stored, never the arguments of the
        ' current call.
        Static x_rr, y_rr, la_c_rr, al_c_rr, rig_r_rr, co_r_rr

        ' coloA colours the segments; coloB and spess_c_a are passed only to p_reticolo.
        Static coloB, spess_a, spess_c_a, coloA
        Static CLICCX(99), CLICCY(99)

        If sotto_es = 1 Then

            x_rr = x
            y_rr = y
            la_c_rr = larg_c
            al_c_rr = alt_c
            rig_r_rr = rig_ret
            co_r_rr = col_ret
            coloB = color_a

            spess_a = spess
            spess_c_a = spess_c
            coloB = color_a
            coloA = colore
            sfo = MainForm.p
            i = 0

            For SharedIndex = 0 To UBound(CLICCX, 1)
                CLICCX(SharedIndex) = Nothing
            Next SharedIndex
            For SharedIndex = 0 To UBound(CLICCY, 1)
                CLICCY(SharedIndex) = Nothing
            Next SharedIndex


            sfo.ForeColor = colore
            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2


        ElseIf sotto_es = 2 Then

            Dim ris_mem_e, ris_mem_t, ris_mem_a, ris_m_nsup, ris_m_nota, ris_mem_k, ris_mem_x, ris_mem_y
            Dim grx
            Dim x0, y0, x1, y1, x2, x3, x4, x5, x6

            ris_mem_e = memorizza(, , , , , , , , , , , True)
            ris_mem_t = memorizza(, , , , , , , , , , , , , True)
            ris_m_nsup = memorizza(, , , , , , , , True)
            ris_m_nota = memorizza(, , , , , , , True)
            ris_mem_k = memorizza(, , , , , , , , , , , , , , , , , True)
            ris_mem_a = memorizza(, , , , , , , , , , , , , , , True)
            ris_mem_x = memorizza(, , , , , , , , , True)
            ris_mem_y = memorizza(, , , , , , , , , , True)

            ' Same object as sfo, which step 1 assigned from MainForm.p.
            MainForm.p.Focus()

            If ris_mem_e = "p" Then
                If ris_mem_t = "mousedown" Then

                    If ris_m_nota = 1 Then

                        CLICCX(i) = ris_mem_x
                        CLICCY(i) = ris_mem_y

                        grx = sfo.CreateGraphics
                        Using brx As New SolidBrush(Color.Black)
                            grx.FillEllipse(brx, ris_mem_x, ris_mem_y, spess_a * 2, spess_a * 2)
                        End Using

                        If i > 0 Then

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = coloA
                            pen = New Pen(col_penna, (spess_a))

                            x0 = CLICCX(i - 1)
                            y0 = CLICCY(i - 1)
                            x1 = CLICCX(i)
                            y1 = CLICCY(i)


                            grx.DrawLine(pen, x0, y0, x1, y1)
                            pen.Dispose()

                        End If
                        grx.Dispose()

                        i = i + 1

                    End If
                End If
            End If

            If ris_mem_e = "p" Then
                If ris_mem_t = "keydown" Then
                    If ris_mem_a = 32 Then

                        If i = 1 Then

                            grx = sfo.CreateGraphics

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i - 1), CLICCY(i - 1), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()


                        End If


                        If i = 1 Then
                            i = i - 1
                        End If

                        If i > 1 Then
                            i = i - 1

                            grx = sfo.CreateGraphics

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = sfo.BackColor
                            pen = New Pen(col_penna, (spess_a))
                            grx.DrawLine(pen, CLICCX(i - 1), CLICCY(i - 1), CLICCX(i), CLICCY(i))
                            pen.Dispose()

                            ' Called after the segment is overpainted and before the dot is, with
                            ' the values stored in step 1 plus the fixed 5 and 5; it is not called
                            ' when the single remaining point is removed at i = 1.
                            p_reticolo(x_rr, y_rr, la_c_rr, al_c_rr, rig_r_rr, co_r_rr, 5, 5, coloB, spess_c_a)

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i), CLICCY(i), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()

                            CLICCX(i) = Nothing
                            CLICCY(i) = Nothing

                        End If


                    End If
                End If

            End If

            MainForm.OkButton.Visible = True
            MainForm.OkButton.Enabled = True


            For SharedIndex = 0 To i - 1
                variabili_public.CLICCX(SharedIndex) = CLICCX(SharedIndex)
            Next SharedIndex
            For SharedIndex = 0 To i - 1
                variabili_public.CLICCY(SharedIndex) = CLICCY(SharedIndex)
            Next SharedIndex
            N_PUNTI = i


            y0 = i
            x0 = CLICCX(0)
            x1 = CLICCX(1)
            x2 = CLICCX(2)
            x3 = CLICCX(3)
            x4 = CLICCX(4)
            x5 = CLICCX(5)
            x6 = CLICCX(6)


        End If

    End Sub
    ''' <summary>
    ''' Its steps match att_linea_spezz_2 line for line, but its Static state is its own, so its
    ''' points, counter and stored arguments are kept apart from those of att_linea_spezz_2.
    ''' </summary>
    Public Sub att_linea_spezz_2_bis(ByVal x, ByVal y, ByVal larg_c, ByVal alt_c, ByVal rig_ret, ByVal col_ret, ByVal color_a, ByVal spess, ByVal spess_c, ByVal colore)


        Static i, sfo
        Static x_rr, y_rr, la_c_rr, al_c_rr, rig_r_rr, co_r_rr

        Static coloB, spess_a, spess_c_a, coloA
        Static CLICCX(99), CLICCY(99)

        If sotto_es = 1 Then

            x_rr = x
            y_rr = y
            la_c_rr = larg_c
            al_c_rr = alt_c
            rig_r_rr = rig_ret
            co_r_rr = col_ret
            coloB = color_a

            spess_a = spess
            spess_c_a = spess_c
            coloB = color_a
            coloA = colore
            sfo = MainForm.p
            i = 0

            For SharedIndex = 0 To UBound(CLICCX, 1)
                CLICCX(SharedIndex) = Nothing
            Next SharedIndex
            For SharedIndex = 0 To UBound(CLICCY, 1)
                CLICCY(SharedIndex) = Nothing
            Next SharedIndex


            sfo.ForeColor = colore
            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2


        ElseIf sotto_es = 2 Then

            Dim ris_mem_e, ris_mem_t, ris_mem_a, ris_m_nsup, ris_m_nota, ris_mem_k, ris_mem_x, ris_mem_y
            Dim grx
            Dim x0, y0, x1, y1, x2, x3, x4, x5, x6

            ris_mem_e = memorizza(, , , , , , , , , , , True)
            ris_mem_t = memorizza(, , , , , , , , , , , , , True)
            ris_m_nsup = memorizza(, , , , , , , , True)
            ris_m_nota = memorizza(, , , , , , , True)
            ris_mem_k = memorizza(, , , , , , , , , , , , , , , , , True)
            ris_mem_a = memorizza(, , , , , , , , , , , , , , , True)
            ris_mem_x = memorizza(, , , , , , , , , True)
            ris_mem_y = memorizza(, , , , , , , , , , True)

            MainForm.p.Focus()

            If ris_mem_e = "p" Then
                If ris_mem_t = "mousedown" Then

                    If ris_m_nota = 1 Then

                        CLICCX(i) = ris_mem_x
                        CLICCY(i) = ris_mem_y

                        grx = sfo.CreateGraphics
                        Using brx As New SolidBrush(Color.Black)
                            grx.FillEllipse(brx, ris_mem_x, ris_mem_y, spess_a * 2, spess_a * 2)
                        End Using

                        If i > 0 Then

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = coloA
                            pen = New Pen(col_penna, (spess_a))

                            x0 = CLICCX(i - 1)
                            y0 = CLICCY(i - 1)
                            x1 = CLICCX(i)
                            y1 = CLICCY(i)


                            grx.DrawLine(pen, x0, y0, x1, y1)
                            pen.Dispose()

                        End If
                        grx.Dispose()

                        i = i + 1

                    End If
                End If
            End If

            If ris_mem_e = "p" Then
                If ris_mem_t = "keydown" Then
                    If ris_mem_a = 32 Then

                        If i = 1 Then

                            grx = sfo.CreateGraphics

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i - 1), CLICCY(i - 1), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()


                        End If


                        If i = 1 Then
                            i = i - 1
                        End If

                        If i > 1 Then
                            i = i - 1

                            grx = sfo.CreateGraphics

                            Dim pen As Pen
                            Dim col_penna As Color
                            col_penna = New Color
                            col_penna = sfo.BackColor
                            pen = New Pen(col_penna, (spess_a))
                            grx.DrawLine(pen, CLICCX(i - 1), CLICCY(i - 1), CLICCX(i), CLICCY(i))
                            pen.Dispose()

                            ' Same p_reticolo call as in att_linea_spezz_2, using the values this
                            ' routine stored in its own step 1.
                            p_reticolo(x_rr, y_rr, la_c_rr, al_c_rr, rig_r_rr, co_r_rr, 5, 5, coloB, spess_c_a)

                            Using brx As New SolidBrush(sfo.BackColor)
                                grx.FillEllipse(brx, CLICCX(i), CLICCY(i), spess_a * 2, spess_a * 2)
                            End Using
                            grx.Dispose()

                            CLICCX(i) = Nothing
                            CLICCY(i) = Nothing

                        End If


                    End If
                End If

            End If

            MainForm.OkButton.Visible = True
            MainForm.OkButton.Enabled = True


            For SharedIndex = 0 To i - 1
                variabili_public.CLICCX(SharedIndex) = CLICCX(SharedIndex)
            Next SharedIndex
            For SharedIndex = 0 To i - 1
                variabili_public.CLICCY(SharedIndex) = CLICCY(SharedIndex)
            Next SharedIndex
            N_PUNTI = i


            y0 = i
            x0 = CLICCX(0)
            x1 = CLICCX(1)
            x2 = CLICCX(2)
            x3 = CLICCX(3)
            x4 = CLICCX(4)
            x5 = CLICCX(5)
            x6 = CLICCX(6)


        End If

    End Sub
    ''' <summary>
    ''' Answer routine for a set of angles: step 1 stores arrays indexed per angle, step 2 hit-tests
    ''' each mousedown against all of them with val_p_int_ang2, redraws a hit angle, counts each
    ''' angle once and calls p_inizio with 3 once every angle has been hit, and step 3 calls fine on
    ''' "inizio".
    ''' </summary>
    Public Sub att_risposte_ang_vecchia(ByVal x, ByVal y, ByVal raggio, ByVal lung_ang, ByVal iniz, ByVal fin, ByVal color_a, ByVal color_b, ByVal spess, ByVal scroll)

        Static sfoondo
        ' x_c to spess_c hold one entry per angle; scroll_s is a single value.
        Static x_c, y_c, raggio_c, l_anPcirc, ini_c, fin_c, cola, colb, spess_c, scroll_s
        ' premuto marks the angles already hit, ni_es counts them and stato holds the index of the
        ' latest hit.
        Static ni_es, indice_sbagliato, stato, premuto

        If sotto_es = 1 Then


            sfoondo = MainForm.p
            x_c = x
            y_c = y


            raggio_c = raggio
            l_anPcirc = lung_ang
            ini_c = iniz
            fin_c = fin
            cola = color_a
            colb = color_b
            spess_c = spess
            scroll_s = scroll


            ni_es = 0
            ' stato stays -1 until a click hits an angle.
            indice_sbagliato = -1
            stato = indice_sbagliato

            ' premuto gets one slot per angle, each set to -1 to mean not yet hit.
            ReDim premuto(UBound(x_c, 1))
            For SharedIndex = 0 To UBound(premuto, 1)
                premuto(SharedIndex) = -1
            Next
            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2


        ElseIf sotto_es = 2 Then


            Dim rita, es, trovato

            rita = memorizza(, , , , , , , , , , , True)
            es = memorizza(, , , , , , , , , , , , , True)
            ' x and y are ByVal, so reusing them for the click position leaves the caller's values
            ' untouched.
            x = memorizza(, , , , , , , , , True)
            y = memorizza(, , , , , , , , , , True)

            If rita = "p" Then
                If es = "mousedown" Then


                    Dim xs
                    ' xs gets one hit-test result per angle for this click.
                    ReDim xs(UBound(x_c, 1))

                    For SharedIndex = 0 To UBound(xs, 1)


                        ' Centre and length are multiplied by rs; the start and end angles and the
                        ' click position are passed as stored.
                        xs(SharedIndex) = val_p_int_ang2(x_c(SharedIndex) * rs, y_c(SharedIndex) * rs, ini_c(SharedIndex), fin_c(SharedIndex), x, y, l_anPcirc(SharedIndex) * rs)

                    Next


                    ' The loop does not stop at the first hit, so when several angles contain the
                    ' click the highest index ends up in stato.
                    For SharedIndex = 0 To UBound(xs, 1)
                        If xs(SharedIndex) = True Then
                            trovato = True
                            stato = SharedIndex
                        End If
                    Next

                    ' trovato is only assigned on a hit; unassigned it is not True, so a miss
                    ' calls errore.
                    If trovato <> True Then
                        errore()
                    End If

                    If trovato = True Then

                        ' A hit calls esatto and redraws that angle even if it was found before.
                        esatto()

                        DrawAngleGraphic(x_c(stato), y_c(stato), raggio_c(stato), l_anPcirc(stato), spess_c(stato), cola(stato), colb(stato), ini_c(stato), fin_c(stato))

                    End If

                    If trovato = True Then
                        ' The -1 test counts each angle once: clicking the same angle twice calls
                        ' esatto twice but raises ni_es only once.
                        If premuto(stato) = -1 Then

                            ni_es = ni_es + 1

                            premuto(stato) = 2


                        End If
                    End If

                    ' With three angles (upper bound 2), the third distinct hit makes ni_es 3 and
                    ' p_inizio is called with 3 and scroll_s.
                    If ni_es = UBound(x_c, 1) + 1 Then

                        p_inizio(3, scroll_s)

                    End If

                End If

            End If


        ElseIf sotto_es = 3 Then

            Dim ris_mem

            ris_mem = memorizza(, , , , , , , , , , , True)

            ' In step 3 only a stored "inizio" is acted on, ending the exercise through fine.
            If ris_mem = "inizio" Then
                fine()
            End If

        End If


    End Sub
    ''' <summary>
    ''' Same flow as att_risposte_ang_vecchia, with centres and length scaled by HeightScale,
    ''' hit-testing through val_p_int_ang2_nuova, and amp stored where the older routine stores the
    ''' end angle.
    ''' </summary>
    Public Sub att_risposte_ang(ByVal centrox, ByVal centroy, ByVal raggio, ByVal lung_ang, ByVal iniz, ByVal amp, ByVal color_a, ByVal color_b, ByVal spess, ByVal scroll)

        ' A Static array, first sized from centrox and sized again from centrox in state 1 of
        ' each exercise.
        Static premuto(UBound(centrox, 1))

        Static sfoondo
        Static x_c, y_c, raggio_c, l_anPcirc, ini_c, fin_c, cola, colb, spess_c, scroll_s
        Static ni_es, indice_sbagliato, stato

        If sotto_es = 1 Then


            sfoondo = MainForm.p
            x_c = centrox
            ' ReDim without Preserve drops the marks of the previous exercise before the loop
            ' below sets each one to -1.
            ReDim premuto(UBound(centrox, 1))
            y_c = centroy


            raggio_c = raggio
            l_anPcirc = lung_ang
            ini_c = iniz
            ' fin_c holds amp and is passed to the hit test and to DrawAngleGraphic in the
            ' end-angle position.
            fin_c = amp
            cola = color_a
            colb = color_b
            spess_c = spess
            scroll_s = scroll


            ni_es = 0
            indice_sbagliato = -1
            stato = indice_sbagliato

            For SharedIndex = 0 To UBound(premuto, 1)
                premuto(SharedIndex) = -1
            Next SharedIndex

            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2


        ElseIf sotto_es = 2 Then


            Dim rita, es, xxx, yyy
            ' Declared As Boolean, trovato starts False on every call, so a miss leaves it False.
            Dim trovato As Boolean
            ' xs is rebuilt from x_c on each call, so its size matches the number of angles stored
            ' in step 1.
            Dim xs(UBound(x_c, 1))

            rita = memorizza(, , , , , , , , , , , True)
            es = memorizza(, , , , , , , , , , , , , True)
            xxx = memorizza(, , , , , , , , , True)
            yyy = memorizza(, , , , , , , , , , True)



            If rita = "p" Then
                If es = "mousedown" Then


                    ' Each -1 written here is overwritten by the hit test that follows.
                    For SharedIndex = 0 To UBound(xs, 1)
                        xs(SharedIndex) = -1
                    Next

                    ' The hit test scales centre and length by HeightScale; the start and amplitude
                    ' angles are passed unscaled.
                    For SharedIndex = 0 To UBound(xs, 1)

                        xs(SharedIndex) = val_p_int_ang2_nuova(x_c(SharedIndex) * HeightScale, y_c(SharedIndex) * HeightScale, ini_c(SharedIndex), fin_c(SharedIndex), xxx, yyy, l_anPcirc(SharedIndex) * HeightScale)

                    Next

                    ' When several angles contain the click, the last matching index is kept.
                    For SharedIndex = 0 To UBound(xs, 1)
                        If xs(SharedIndex) = True Then
                            trovato = True
                            stato = SharedIndex
                        End If
                    Next


                    If trovato <> True Then
                        errore()
                    End If

                    If trovato = True Then

                        esatto()

                        DrawAngleGraphic(x_c(stato), y_c(stato), raggio_c(stato), l_anPcirc(stato), spess_c(stato), cola(stato), colb(stato), ini_c(stato), fin_c(stato))

                    End If

                    If trovato = True Then
                        If premuto(stato) = -1 Then

                            ni_es = ni_es + 1

                            premuto(stato) = 2


                        End If
                    End If

                    ' The goal is the number of angles, UBound + 1; premuto makes each angle count
                    ' once.
                    If ni_es = UBound(x_c, 1) + 1 Then

                        p_inizio(3, scroll_s)

                    End If

                End If

            End If


        ElseIf sotto_es = 3 Then

            Dim ris_mem

            ris_mem = memorizza(, , , , , , , , , , , True)

            If ris_mem = "inizio" Then
                fine()
            End If

        End If


    End Sub
    ''' <summary>
    ''' Single-angle variant: the arguments are plain values rather than arrays, and one hit
    ''' finishes the exercise with esatto, a redraw and p_inizio(3, scroll_s) in the same call.
    ''' </summary>
    Public Sub att_risposte_ang_nuova(ByVal centrox, ByVal centroy, ByVal raggio, ByVal lung_ang, ByVal iniz, ByVal amp, ByVal color_a, ByVal color_b, ByVal spess, ByVal scroll)

        Static sfoondo
        Static x_c, y_c, raggio_c, l_anPcirc, ini_c, fin_c, cola, colb, spess_c, scroll_s

        If sotto_es = 1 Then

            sfoondo = MainForm.p


            x_c = centrox
            y_c = centroy


            raggio_c = raggio
            l_anPcirc = lung_ang
            ini_c = iniz
            fin_c = amp
            cola = color_a
            colb = color_b
            spess_c = spess
            scroll_s = scroll


            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2


        ElseIf sotto_es = 2 Then


            ' stato and premuto are plain locals reset on every call, so nothing about earlier
            ' clicks is kept.
            Dim rita, es, stato

            Dim premuto

            Dim xxx, yyy

            rita = memorizza(, , , , , , , , , , , True)
            es = memorizza(, , , , , , , , , , , , , True)
            xxx = memorizza(, , , , , , , , , True)
            yyy = memorizza(, , , , , , , , , , True)

            If rita = "p" Then
                If es = "mousedown" Then


                    ' x_c, y_c and l_anPcirc are multiplied directly, so they must be numbers, not
                    ' arrays.
                    premuto = val_p_int_ang2_nuova(x_c * HeightScale, y_c * HeightScale, ini_c, fin_c, xxx, yyy, l_anPcirc * HeightScale)


                    If premuto = True Then
                        stato = True
                    End If

                    ' On a miss stato is never assigned, so it is not True and errore is called.
                    If stato <> True Then
                        errore()
                    End If

                    If stato = True Then

                        esatto()

                        DrawAngleGraphic(x_c, y_c, raggio_c, l_anPcirc, spess_c, cola, colb, ini_c, fin_c)

                        p_inizio(3, scroll_s)

                    End If

                End If

            End If

        ElseIf sotto_es = 3 Then

            Dim ris_mem

            ris_mem = memorizza(, , , , , , , , , , , True)

            If ris_mem = "inizio" Then
                fine()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Answer routine for circular sectors, each given by three x and three y values: step 2
    ''' hit-tests clicks with val_p_int_ang3, redraws a hit sector with p_sett_circ2 and counts
    ''' distinct hits until every sector has been found.
    ''' </summary>
    Public Sub att_risposte_sett_circ(ByVal x1, ByVal x2, ByVal x3, ByVal y1, ByVal y2, ByVal y3, ByVal raggio, ByVal color_a, ByVal color_b, ByVal spess, ByVal scroll)


        ' premuto has 11 fixed slots, 0 to 10, indexed by sector and never resized from the
        ' arguments, so at most 11 sectors can be tracked.
        Static premuto(10)

        Static sfoondo
        Static x1_c, x2_c, x3_c, y1_c, y2_c, y3_c, raggio_c, cola, colb, spess_c, scroll_s
        Static ni_es, indice_sbagliato, stato

        If sotto_es = 1 Then


            sfoondo = MainForm.p
            x1_c = x1
            x2_c = x2
            x3_c = x3
            y1_c = y1
            y2_c = y2
            y3_c = y3


            ' raggio_c is one value shared by all sectors, unlike the per-sector arrays x1_c to
            ' y3_c.
            raggio_c = raggio
            cola = color_a
            colb = color_b
            spess_c = spess
            scroll_s = scroll


            ni_es = 0
            indice_sbagliato = -1
            stato = indice_sbagliato

            For SharedIndex = 0 To UBound(premuto, 1)
                premuto(SharedIndex) = -1
            Next SharedIndex

            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2


        ElseIf sotto_es = 2 Then


            Dim rita, es, xxx, yyy

            Dim trovato

            ' One hit-test result per sector, sized from x1_c on each call.
            Dim xs(UBound(x1_c, 1))

            rita = memorizza(, , , , , , , , , , , True)
            es = memorizza(, , , , , , , , , , , , , True)
            xxx = memorizza(, , , , , , , , , True)
            yyy = memorizza(, , , , , , , , , , True)

            If rita = "p" Then
                If es = "mousedown" Then


                    For SharedIndex = 0 To UBound(xs, 1)

                        ' All six coordinates and the radius are multiplied by rs; the click
                        ' position is used as stored.
                        xs(SharedIndex) = val_p_int_ang3(x1_c(SharedIndex) * rs, x2_c(SharedIndex) * rs, x3_c(SharedIndex) * rs, y1_c(SharedIndex) * rs, y2_c(SharedIndex) * rs, y3_c(SharedIndex) * rs, xxx, yyy, raggio_c * rs)

                    Next

                    ' When several sectors contain the click, the highest matching index is kept.
                    For SharedIndex = 0 To UBound(xs, 1)
                        If xs(SharedIndex) = True Then
                            trovato = True
                            stato = SharedIndex
                        End If
                    Next


                    If trovato <> True Then
                        errore()
                    End If

                    If trovato = True Then

                        esatto()

                        ' p_sett_circ2 receives the six coordinates scaled by rs, with raggio_c,
                        ' spess_c, cola and colb passed as stored.
                        p_sett_circ2(x1_c(stato) * rs, x2_c(stato) * rs, x3_c(stato) * rs, y1_c(stato) * rs, y2_c(stato) * rs, y3_c(stato) * rs, raggio_c, spess_c, cola, colb)


                    End If

                    If trovato = True Then
                        If premuto(stato) = -1 Then

                            ni_es = ni_es + 1

                            premuto(stato) = 2


                        End If
                    End If

                    ' Every sector has been found once ni_es equals UBound(x1_c) + 1.
                    If ni_es = UBound(x1_c, 1) + 1 Then

                        p_inizio(3, scroll_s)

                    End If

                End If

            End If


        ElseIf sotto_es = 3 Then

            Dim ris_mem

            ris_mem = memorizza(, , , , , , , , , , , True)

            If ris_mem = "inizio" Then
                fine()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Angle-input exercise: step 1 draws the angle from iniz_ang to fin_ang, step 2 changes the
    ''' end angle by passo on each press, step 3 repeats that change on each timer tick until the
    ''' mouse is released, and an "ok" in step 2 checks the drawn amplitude against ang_da_rappr
    ''' within dx.
    ''' </summary>
    Public Function att_ingr_ang_ok(ByVal x, ByVal y, ByVal raggio, ByVal lung_ang, ByVal spess, ByVal color_a, ByVal color_b, ByVal iniz_ang, ByVal fin_ang, ByVal etich_gradi, ByVal car, ByVal ang_da_rappr, ByVal passo, ByVal dx, ByVal scroll)

        ' fin_c is the current end angle, moved by presses and ticks, and fin_a keeps its start
        ' value; ang_d_ram is the signed step of the last press and is not reset in step 1, so it
        ' carries over between exercises.
        Static x_c, y_c, raggio_c, l_anPcirc, spess_c, cola, colb, ini_c, fin_a, eti_gr, car_c, ang_d_r, pa, scroll_s, dx_c, fin_c, ang_d_ram

        If sotto_es = 1 Then

            x_c = x
            y_c = y

            raggio_c = raggio
            l_anPcirc = lung_ang

            spess_c = spess
            cola = color_a
            colb = color_b

            ini_c = iniz_ang
            fin_a = fin_ang
            eti_gr = etich_gradi
            car_c = car
            ang_d_r = ang_da_rappr
            pa = passo

            fin_c = fin_a
            dx_c = dx
            scroll_s = scroll

            ' Passing copies keeps the Static values unchanged even if DrawAngle takes its
            ' parameters by reference.
            Dim ris_mem_x, ris_mem_y, ris_raggio, ris_l_pcirc, ris_spess, ris_car_c

            ris_mem_x = x_c
            ris_mem_y = y_c
            ris_raggio = raggio_c
            ris_l_pcirc = l_anPcirc
            ris_spess = spess_c
            ris_car_c = car_c

            DrawAngle(ris_mem_x, ris_mem_y, ris_raggio, ris_l_pcirc, ris_spess, cola, colb, ini_c, fin_c, etich_gradi, ris_car_c)

            ' MainForm.p is enabled and the ok button shown, enabled and focused before step 2
            ' starts.
            MainForm.p.Enabled = True
            MainForm.OkButton.Visible = True
            MainForm.OkButton.Enabled = True
            MainForm.OkButton.Focus()

            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2


            Exit Function

        ElseIf sotto_es = 2 Then

            Dim rita, tot, ranix


            rita = memorizza(, , , , , , , , , , , True)
            tot = memorizza(, , , , , , , , , , , , , True)
            ' ranix chooses the direction: 1 adds passo and 2 subtracts it.
            ranix = memorizza(, , , , , , , True)


            If rita = "p" Then
                If tot = "mousedown" Then


                    ' With ranix 1 and passo 5, fin_c grows by 5; any other ranix reuses the
                    ' previous ang_d_ram, which counts as 0 while still Nothing.
                    If ranix = 1 Then
                        ang_d_ram = pa

                    End If

                    If ranix = 2 Then
                        ang_d_ram = -pa

                    End If

                    ' The step is applied first and taken back below if the result leaves the
                    ' range ini_c to ini_c + 360.
                    fin_c = fin_c + ang_d_ram

                    ' Both bounds are inclusive: with ini_c 30, fin_c may be anywhere from 30 to
                    ' 390.
                    If fin_c <= ini_c + 360 Then
                        If fin_c >= ini_c Then

                            Dim pui As Graphics


                            pui = MainForm.p.CreateGraphics
                            ' The whole of MainForm.p is cleared to its BackColor before the
                            ' redraw, so anything else drawn on it is removed too.
                            pui.Clear(MainForm.p.BackColor)
                            pui.Dispose()

                            Dim ris_mem_x, ris_mem_y, ris_raggio, ris_l_pcirc, ris_spess, ris_car_c

                            ris_mem_x = x_c
                            ris_mem_y = y_c
                            ris_raggio = raggio_c
                            ris_l_pcirc = l_anPcirc
                            ris_spess = spess_c
                            ris_car_c = car_c

                            DrawAngle(ris_mem_x, ris_mem_y, ris_raggio, ris_l_pcirc, ris_spess, cola, colb, ini_c, fin_c, eti_gr, ris_car_c)

                            ' The 100 ms timer starts and step 3 is entered only when the new
                            ' angle is in range, so each tick repeats the step while the button is
                            ' held.
                            MainForm.timer.Interval = 100
                            MainForm.timer.Enabled = True

                            sotto_es = 3
                        End If
                    End If

                    ' Out of range: with ini_c 0, fin_c 360 and a step of 10, fin_c becomes 370
                    ' and is set back to 360, with no redraw and no timer.
                    If fin_c > ini_c + 360 Or fin_c < ini_c Then
                        fin_c = fin_c - ang_d_ram
                    End If

                End If
            End If

            If rita = "ok" Then

                Dim dista

                ' The answer counts when the amplitude fin_c - ini_c is within dx_c of ang_d_r:
                ' ini_c 30, fin_c 120, ang_d_r 90 and dx_c 2 give 0, accepted; fin_c 125 gives 5,
                ' rejected.
                If Math.Abs(fin_c - ini_c - ang_d_r) <= dx_c Then
                    dista = True
                End If


                If dista <> True Then
                    errore()
                End If

                If dista = True Then
                    ' A correct answer calls p_inizio with 4 and scroll_s; a wrong one only calls
                    ' errore and stays in step 2.
                    p_inizio(4, scroll_s)
                End If


            End If


        ElseIf sotto_es = 3 Then

            Dim b, s

            b = memorizza(, , , , , , , , , , , True)
            s = memorizza(, , , , , , , , , , , , , True)


            ' Each tick applies the step again only while fin_c lies strictly between ini_c and
            ' ini_c + 360: with ini_c 0, fin_c 350 and a step of 10, one tick gives 360 and later
            ' ticks leave it there.
            If b = "timer" Then
                If s = "timer" Then
                    If fin_c > ini_c Then
                        If fin_c < ini_c + 360 Then
                            fin_c = fin_c + ang_d_ram

                            Dim pui As Graphics
                            pui = MainForm.p.CreateGraphics
                            pui.Clear(MainForm.p.BackColor)
                            pui.Dispose()

                            Dim ris_mem_x, ris_mem_y, ris_raggio, ris_l_pcirc, ris_spess, ris_car_c

                            ris_mem_x = x_c
                            ris_mem_y = y_c
                            ris_raggio = raggio_c
                            ris_l_pcirc = l_anPcirc
                            ris_spess = spess_c
                            ris_car_c = car_c


                            DrawAngle(ris_mem_x, ris_mem_y, ris_raggio, ris_l_pcirc, ris_spess, cola, colb, ini_c, fin_c, eti_gr, ris_car_c)


                        End If
                    End If
                End If
            End If

            ' A mouseup stops the timer and returns to step 2; step 3 has no "ok" branch, so an
            ' answer is read only after release.
            If b = "p" Then
                If s = "mouseup" Then
                    MainForm.timer.Enabled = False

                    sotto_es = 2

                End If
            End If

        ElseIf sotto_es = 4 Then

            Dim ris_mem

            ris_mem = memorizza(, , , , , , , , , , , True)

            ' Step 4 waits for a stored "inizio" and ends the exercise with fine.
            If ris_mem = "inizio" Then
                fine()

            End If

        End If

    End Function

    ''' <summary>
    ''' Sector-colouring exercise on circles split into n_sett equal sectors: pressing or dragging
    ''' with value 1 colours a sector, with value 2 clears it, ristot counts coloured sectors, and
    ''' "ok" accepts when that count is within dx of n_sett_color.
    ''' </summary>
    Public Function att_cerchi_sett(ByVal cx, ByVal cy, ByVal ragg, ByVal n_sett, ByVal n_sett_color, ByVal dx, ByVal scroll)

        Static ris_x_c, ris_y_c, ris_ragg, ris_n_sett, ris_n_sett_color, ris_dx, ris_scrol
        ' stato holds "si" or "no" for every sector of every circle; ristot goes up or down only
        ' when an entry changes.
        Static ristot, stato

        If sotto_es = 1 Then

            ris_x_c = cx
            ris_y_c = cy
            ris_ragg = ragg
            ris_n_sett = n_sett
            ris_n_sett_color = n_sett_color
            ris_dx = dx
            ris_scrol = scroll


            ' Upper bound n_sett times the number of circles: with n_sett 4 and two circles,
            ' stato(8) has 9 slots and sectors use 0 to 7. ReDim drops the marks of any earlier
            ' exercise.
            ReDim stato(ris_n_sett * (UBound(ris_x_c, 1) + 1))

            For SharedIndex = 0 To UBound(stato, 1)
                stato(SharedIndex) = "no"
            Next SharedIndex
            ristot = 0

            MainForm.p.Enabled = True
            MainForm.OkButton.Visible = True
            MainForm.OkButton.Enabled = True
            MainForm.OkButton.Focus()

            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            sotto_es = 2

        ElseIf sotto_es = 2 Then

            Dim rita, es, tasto, xxx, yyy
            Dim bk, ak, distaa, angg, anght, punto_piu_ass, risposta

            rita = memorizza(, , , , , , , , , , , True)
            es = memorizza(, , , , , , , , , , , , , True)
            ' tasto picks the action: 1 colours, 2 clears, and other values change nothing.
            tasto = memorizza(, , , , , , , True)
            xxx = memorizza(, , , , , , , , , True)
            yyy = memorizza(, , , , , , , , , , True)

            If rita = "p" Then
                If es = "mousedown" Then

                    ' bk is the number of circles; the loop keeps the first one whose scaled
                    ' centre lies closer than ris_ragg * rs to the click.
                    bk = UBound(ris_x_c, 1) + 1

                    ak = -1

                    For SharedIndex = 1 To bk

                        distaa = calc_dist_a_b(xxx, yyy, ris_x_c(SharedIndex - 1) * rs, ris_y_c(SharedIndex - 1) * rs)

                        If distaa < ris_ragg * rs Then
                            ak = SharedIndex - 1
                            Exit For
                        End If

                    Next SharedIndex

                    ' distaa is from the last circle tested, which is the hit circle whenever Exit
                    ' For was taken.
                    If distaa < ris_ragg * rs Then

                        If ak > -1 Then

                            ' angg is the click's angle around the hit circle's scaled centre, as
                            ' returned by calc_ang_ass2.
                            angg = calc_ang_ass2(xxx, ris_x_c(ak) * rs, yyy, ris_y_c(ak) * rs)

                            ' Each sector spans 360 / n_sett degrees: with n_sett 4, 90 each.
                            anght = 360 / ris_n_sett

                            punto_piu_ass = -1

                            For SharedIndex = 1 To ris_n_sett

                                Dim an_min, an_mx

                                an_min = anght * (SharedIndex - 1)
                                an_mx = anght * SharedIndex

                                ' Bounds are inclusive and the loop exits on the first match, so
                                ' an angle on a boundary goes to the lower sector: with 90-degree
                                ' sectors, 135 gives sector 1 and exactly 90 gives sector 0.
                                If angg >= an_min Then
                                    If angg <= an_mx Then

                                        punto_piu_ass = SharedIndex - 1

                                        Exit For

                                    End If
                                End If

                            Next SharedIndex

                        End If

                        If punto_piu_ass > -1 Then
                            If ak > -1 Then
                                ' The slot is sector plus n_sett times circle: sector 2 of circle
                                ' 1 with n_sett 4 is slot 6.
                                If stato(punto_piu_ass + (ris_n_sett * (ak))) = "no" Then
                                    If tasto = 1 Then

                                        Dim col_a
                                        Dim col_f

                                        ' Choose is 1-based, so sector 0 takes Blue, sector 1
                                        ' Lime, and so on through the ten listed colours.
                                        col_a = Choose(punto_piu_ass + 1, Color.Blue, Color.Lime, Color.Red, Color.Magenta, Color.Yellow, Color.Cyan, Color.Gray, Color.Green, Color.Purple, Color.Orange)

                                        col_f = Color.Black

                                        Dim ang1, ang2

                                        ang1 = anght * (punto_piu_ass)
                                        ang2 = anght * (punto_piu_ass + 1)

                                        Dim x_es, y_es, diss, ragg_2, l_anPcirc, spess, stato_e

                                        x_es = ris_x_c(ak)
                                        y_es = ris_y_c(ak)
                                        diss = ris_ragg
                                        ragg_2 = ris_ragg

                                        l_anPcirc = 1
                                        stato_e = False
                                        spess = 14

                                        ' Drawn at the unscaled centre, with ris_ragg for both
                                        ' radii, line width 14 and black as the second colour.
                                        DrawAngleThird(x_es, y_es, diss, ragg_2, l_anPcirc, col_a, col_f, ang1, ang2, stato_e, spess)

                                        ristot = ristot + 1

                                        stato(punto_piu_ass + (ris_n_sett * (ak))) = "si"

                                    End If
                                End If
                            End If
                        End If


                        ' This test runs after the colouring block, but only value 2 clears, so a
                        ' press with 1 that just set "si" is not undone in the same call.
                        If stato(punto_piu_ass + (ris_n_sett * (ak))) = "si" Then
                            If punto_piu_ass > -1 Then
                                If ak > -1 Then
                                    If tasto = 2 Then

                                        Dim col_a
                                        Dim col_f


                                        ' Clearing repaints the sector in white rather than in the
                                        ' background colour.
                                        col_a = Color.White
                                        col_f = Color.Black

                                        Dim ang1, ang2
                                        ang1 = anght * (punto_piu_ass)
                                        ang2 = anght * (punto_piu_ass + 1)

                                        Dim x_es, y_es, diss, ragg_2, l_anPcirc, spess, stato_e

                                        x_es = ris_x_c(ak)
                                        y_es = ris_y_c(ak)
                                        diss = ris_ragg
                                        ragg_2 = ris_ragg

                                        l_anPcirc = 1
                                        stato_e = False
                                        spess = 14

                                        DrawAngleThird(x_es, y_es, diss, ragg_2, l_anPcirc, col_a, col_f, ang1, ang2, stato_e, spess)



                                        ristot = ristot - 1

                                        stato(punto_piu_ass + (ris_n_sett * (ak))) = "no"


                                    End If
                                End If
                            End If
                        End If

                        ' Any press inside a circle moves to step 3, so dragging goes on colouring
                        ' or clearing other sectors until mouseup.
                        sotto_es = 3

                    End If

                End If
            End If

            If rita = "ok" Then

                ' With ristot 5, n_sett_color 6 and ris_dx 0 the difference is 1, so errore is
                ' called; ris_dx 1 would accept it.
                If Math.Abs(ristot - ris_n_sett_color) <= ris_dx Then
                    risposta = True
                End If

                If risposta <> True Then
                    errore()
                End If

                If risposta = True Then
                    esatto()
                    p_inizio(4, ris_scrol)
                End If

            End If

        ElseIf sotto_es = 3 Then

            Dim rita, es, tasto, xxx, yyy
            Dim bk, ak, distaa, angg, anght, punto_piu_ass

            rita = memorizza(, , , , , , , , , , , True)
            es = memorizza(, , , , , , , , , , , , , True)
            tasto = memorizza(, , , , , , , True)
            xxx = memorizza(, , , , , , , , , True)
            yyy = memorizza(, , , , , , , , , , True)

            If rita = "p" Then
                ' Step 3 repeats the step-2 sector logic on mousemove, using the value stored with
                ' that move event.
                If es = "mousemove" Then

                    bk = UBound(ris_x_c, 1) + 1

                    ak = -1

                    For SharedIndex = 1 To bk

                        distaa = calc_dist_a_b(xxx, yyy, ris_x_c(SharedIndex - 1) * rs, ris_y_c(SharedIndex - 1) * rs)

                        If distaa < ris_ragg * rs Then
                            ak = SharedIndex - 1
                            Exit For
                        End If

                    Next SharedIndex

                    If distaa < ris_ragg * rs Then

                        If ak > -1 Then

                            angg = calc_ang_ass2(xxx, ris_x_c(ak) * rs, yyy, ris_y_c(ak) * rs)

                            anght = 360 / ris_n_sett

                            punto_piu_ass = -1

                            For SharedIndex = 1 To ris_n_sett

                                Dim an_min, an_mx

                                an_min = anght * (SharedIndex - 1)
                                an_mx = anght * SharedIndex

                                If angg >= an_min Then
                                    If angg <= an_mx Then

                                        punto_piu_ass = SharedIndex - 1

                                        Exit For

                                    End If
                                End If

                            Next SharedIndex

                        End If

                        If stato(punto_piu_ass + (ris_n_sett * (ak))) = "no" Then
                            If punto_piu_ass > -1 Then
                                If ak > -1 Then
                                    If tasto = 1 Then

                                        Dim col_a
                                        Dim col_f

                                        col_a = Choose(punto_piu_ass + 1, Color.Blue, Color.Lime, Color.Red, Color.Magenta, Color.Yellow, Color.Cyan, Color.Gray, Color.Green, Color.Purple, Color.Orange)

                                        col_f = Color.Black

                                        Dim ang1, ang2

                                        ang1 = anght * (punto_piu_ass)
                                        ang2 = anght * (punto_piu_ass + 1)

                                        Dim x_es, y_es, diss, ragg_2, l_anPcirc, spess, stato_e

                                        x_es = ris_x_c(ak)
                                        y_es = ris_y_c(ak)
                                        diss = ris_ragg
                                        ragg_2 = ris_ragg

                                        l_anPcirc = 1
                                        stato_e = False
                                        spess = 14

                                        DrawAngleThird(x_es, y_es, diss, ragg_2, l_anPcirc, col_a, col_f, ang1, ang2, stato_e, spess)

                                        ristot = ristot + 1

                                        stato(punto_piu_ass + (ris_n_sett * (ak))) = "si"

                                    End If
                                End If
                            End If
                        End If


                        If stato(punto_piu_ass + (ris_n_sett * (ak))) = "si" Then
                            If punto_piu_ass > -1 Then
                                If ak > -1 Then
                                    If tasto = 2 Then

                                        Dim col_a
                                        Dim col_f


                                        col_a = Color.White
                                        col_f = Color.Black

                                        Dim ang1, ang2
                                        ang1 = anght * (punto_piu_ass)
                                        ang2 = anght * (punto_piu_ass + 1)

                                        Dim x_es, y_es, diss, ragg_2, l_anPcirc, spess, stato_e

                                        x_es = ris_x_c(ak)
                                        y_es = ris_y_c(ak)
                                        diss = ris_ragg
                                        ragg_2 = ris_ragg

                                        l_anPcirc = 1
                                        stato_e = False
                                        spess = 14

                                        DrawAngleThird(x_es, y_es, diss, ragg_2, l_anPcirc, col_a, col_f, ang1, ang2, stato_e, spess)



                                        ristot = ristot - 1

                                        stato(punto_piu_ass + (ris_n_sett * (ak))) = "no"


                                    End If
                                End If
                            End If
                        End If

                    End If

                End If
            End If

            ' Mouseup returns to step 2, where a new press or "ok" is handled; step 3 reads no
            ' "ok".
            If rita = "p" Then
                If es = "mouseup" Then
                    sotto_es = 2
                End If
            End If

        ElseIf sotto_es = 4 Then

            Dim ris_mem

            ris_mem = memorizza(, , , , , , , , , , , True)

            ' Step 4 waits for a stored "inizio" and then ends the exercise with fine.
            If ris_mem = "inizio" Then

                fine()

            End If

        End If

    End Function
End Module
