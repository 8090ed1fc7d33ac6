''' <summary>
''' Draws bar-chart grids with tick labels, name labels and bars, and runs an exercise in which the
''' user raises or lowers one bar with the mouse and then confirms its height. p_graf and p_graf2
''' draw the horizontal grid lines and the vertical axis directly on MainForm, size the tick labels
''' from measured text, and hand labels and bars to shared layout helpers; p_graf puts the column
''' names under the bars, while p_graf2 stacks them to the right of the grid. att_graf_ok is called
''' repeatedly, and the step it runs is kept in variabili_public.sotto_es. Step 1 copies its
''' arguments into the module fields, and later steps read the latest event from memorizza and work
''' only from those fields. Growing and shrinking continue on MainForm.timer ticks between a mouse
''' down and a mouse up on the column's label. Every loop here uses variabili_public.SharedIndex as
''' its counter, so each call overwrites that shared value.
''' </summary>
Module prep_graf

    ''' <summary>
    ''' Set from att_graf_ok's arguments in step 1 and used by every later step in place of the
    ''' arguments. rr is the column being changed, rw the number of grid intervals, ru their
    ''' spacing, sa and sb the grid origin, rx*ry the grid width, rt the expected height in grid
    ''' intervals, rv the value handed to p_inizio, and rz the pixels added or removed per step.
    ''' </summary>
    Private rr, rt, ru, rv, rw, rx, ry, rz, sa, sb
    ''' <summary>
    ''' Timer interval in milliseconds, set to 50 in step 1.
    ''' </summary>
    Private sc As Integer

    ''' <summary>
    ''' Each call runs the step selected by sotto_es and may move to another one. Step 1 goes to 2,
    ''' step 2 goes to 3 (grow) or 4 (shrink) on a mouse down, and steps 3 and 4 return to 2 on a
    ''' mouse up.
    ''' </summary>
    Public Sub att_graf_ok(x, y, col, total_col, rig, alt, dist_vert, scroll, larg)


        If variabili_public.sotto_es = 1 Then
            '.............................................................................sotto prog 1
            rr = col
            rt = alt
            ru = dist_vert
            rw = rig
            ry = total_col
            rx = larg
            sa = x
            sb = y
            rv = scroll
            ' With rz = 2 and sc = 50, the bar moves 2 pixels per tick, which is about 40 pixels
            ' per second while the button is held.
            rz = 2
            sc = 50

            Dim col_f As New Color
            Dim graph As Graphics = MainForm.CreateGraphics

            ' Paints bars 1 to ry as filled rectangles on the form at each PictureBox's bounds and
            ' in its BackColor; index 0 is not painted.
            For variabili_public.SharedIndex = 1 To ry
                Dim x_p As Object = pt(variabili_public.SharedIndex).Left
                Dim y_p As Object = pt(variabili_public.SharedIndex).Top
                Dim b = pt(variabili_public.SharedIndex).Width
                Dim h = pt(variabili_public.SharedIndex).Height


                col_f = pt(variabili_public.SharedIndex).BackColor


                Dim brush_f As New SolidBrush(col_f)
                graph.FillRectangle(brush_f, New Rectangle(x_p, y_p, b, h))
                brush_f.Dispose()

            Next
            graph.Dispose()

            ' The OK button is shown and focused, and inizio is cleared and disabled, so the next
            ' expected actions are adjusting the bar and confirming.
            MainForm.OkButton.Visible = True
            MainForm.OkButton.Enabled = True
            MainForm.OkButton.Focus()
            MainForm.inizio.Text = ""
            MainForm.inizio.Enabled = False

            variabili_public.sotto_es = 2

        ElseIf variabili_public.sotto_es = 2 Then
            '.............................................................................sotto prog 2

            Dim col_f As New Color
            Dim t1, t2, t3, t4

            ' Each call sets True in a different optional position and so returns a different part
            ' of the last event. t1 is compared with source names, t2 with mouse event names, t3
            ' with a label index, and t4 with 1 (grow) or 2 (shrink).
            t1 = memorizza(, , , , , , , , , , , True)
            t2 = memorizza(, , , , , , , , , , , , , True)
            t3 = memorizza(, , , , , , , , True)
            t4 = memorizza(, , , , , , , True)

            If t1 = "l1" Then
                If t2 = "mousedown" Then
                    If t4 = 1 Then
                        ' Only a press on the label paired with column rr counts. For example, rw
                        ' = 5 and rr = 3 give label 9.
                        Dim var_it = rw + 1 + rr
                        If t3 = var_it Then
                            '''''''''''''''''''''''''''timer
                            MainForm.timer.Interval = sc
                            MainForm.timer.Enabled = True
                            pt(rr).Height += rz
                            pt(rr).Top -= rz
                            col_f = pt(rr).BackColor
                            ' The control is hidden and its area is painted on the form instead,
                            ' so the grid lines drawn afterwards are not covered by the control.
                            pt(rr).Visible = False

                            Dim graph As Graphics = MainForm.CreateGraphics
                            Dim x_p As Object = pt(rr).Left
                            Dim y_p As Object = pt(rr).Top
                            Dim b = pt(rr).Width
                            Dim h = pt(rr).Height
                            Dim brush_f As New SolidBrush(col_f)
                            graph.FillRectangle(brush_f, New Rectangle(x_p, y_p, b, h))

                            Dim q = ry
                            Dim w As Object
                            w = rx * q
                            Dim pen_l As New Pen(Color.Black, 1)
                            ' The grid is redrawn after the fill because the fill paints over it.
                            ' With sb = 300, ru = 20 and rw = 5, lines sit at y = 300, 280, …, 200
                            ' before scaling, from sa to sa + rx*ry; x is scaled by rs and y by
                            ' HeightScale.
                            For variabili_public.SharedIndex = 0 To rw
                                Dim x1 = sa
                                Dim y2 = sb - ru * variabili_public.SharedIndex

                                Dim x2 = sa + w

                                Dim op = y2


                                graph.DrawLine(pen_l, CInt(x1 * rs), CInt(y2 * HeightScale), CInt(x2 * rs), CInt(op * HeightScale))
                            Next
                            pen_l.Dispose()
                            brush_f.Dispose()
                            graph.Dispose()
                            variabili_public.sotto_es = 3
                        End If
                    End If
                End If
            End If
            '...................................
            If t1 = "l1" Then
                If t2 = "mousedown" Then
                    If t4 = 2 Then
                        Dim var_it = rw + 1 + rr
                        If t3 = var_it Then
                            Dim graph As Graphics = MainForm.CreateGraphics

                            ' Shrinking only happens while the bar is taller than |rz|, so the
                            ' height stays positive. With rz = 2, a height of 3 becomes 1 and then
                            ' stops.
                            If pt(rr).Height > Math.Abs(rz) Then
                                MainForm.timer.Interval = sc
                                MainForm.timer.Enabled = True

                                pt(rr).Height -= rz
                                pt(rr).Top += rz
                                pt(rr).Visible = False

                                Dim x_p As Object = pt(rr).Left
                                Dim y_p As Object = pt(rr).Top
                                Dim b = pt(rr).Width
                                Dim h = pt(rr).Height

                                col_f = MainForm.BackColor
                                Dim brush_f As New SolidBrush(col_f)
                                ' Top has already moved down by rz, so y_p - rz is the old top.
                                ' Painting the form colour there erases the strip the bar has
                                ' given up.
                                graph.FillRectangle(brush_f, New Rectangle(x_p, y_p - rz, b, h))
                                brush_f.Dispose()

                                col_f = pt(rr).BackColor
                                brush_f = New SolidBrush(col_f)
                                graph.FillRectangle(brush_f, New Rectangle(x_p, y_p, b, h + rz))

                                Dim pen_l As New Pen(Color.Black, 1)
                                Dim q = ry
                                Dim w As Object
                                w = rx * q
                                Dim var_max As Object = rw
                                For variabili_public.SharedIndex = 0 To var_max
                                    Dim x1 = sa
                                    Dim y2 = sb - ru * variabili_public.SharedIndex

                                    Dim x2 = sa + w

                                    Dim op = y2


                                    graph.DrawLine(pen_l, CInt(x1 * rs), CInt(y2 * HeightScale), CInt(x2 * rs), CInt(op * HeightScale))
                                Next
                                pen_l.Dispose()
                                brush_f.Dispose()

                                ' Step 4 is entered only if a shrink happened. A bar already at
                                ' its minimum leaves the step at 2 and does not start the timer.
                                variabili_public.sotto_es = 4
                            End If
                            graph.Dispose()
                        End If
                    End If
                End If
            End If

            '............................................spostamento anteriore
            If t1 = "ok" Then
                Dim das
                ' The answer is right when the pixel height is within 4 * HeightScale of rt * ru *
                ' HeightScale. For example, rt = 3, ru = 20 and HeightScale = 1 give a target of 60,
                ' and heights 57 to 63 are accepted.
                If (Math.Abs(pt(rr).Height - rt * ru * HeightScale) < 4 * HeightScale) Then
                    das = 2
                End If

                ' das is only set when the check passes, so any other outcome goes to errore.
                If das <> 2 Then
                    errore()
                    Dim var_it
                    var_it = rw + 1 + rr
                    ' Marks the column's label red. The step stays 2, so the user can adjust the
                    ' bar and press OK again.
                    l1_t(var_it).ForeColor = Color.Red

                End If

                If das = 2 Then
                    esatto()
                    Dim var_it
                    var_it = rw + 1 + rr
                    ' Marks the label cyan and hands over to p_inizio with the stored rv.
                    l1_t(var_it).ForeColor = Color.Cyan
                    p_inizio(5, rv)
                End If

            End If
        ElseIf variabili_public.sotto_es = 3 Then

            '.............................................................................sotto prog 3
            Dim col_f As New Color
            Dim t1, t2, t3, t4, t5, s_s
            Dim graph As Graphics = MainForm.CreateGraphics


            Dim pen_l As New Pen(Color.Black, 1)
            t1 = memorizza(, , , , , , , , , , , True)
            t2 = memorizza(, , , , , , , , , , , , , True)

            If t1 = "timer" Then
                ' Growth stops once the bar's top reaches the top of label l1_t(rw + 1). The timer
                ' keeps running, but its ticks do nothing until the mouse up.
                If pt(rr).Top > l1_t(rw + 1).Top Then
                    pt(rr).Height += rz
                    pt(rr).Top -= rz
                    t3 = pt(rr).Left
                    t4 = pt(rr).Top
                    t5 = pt(rr).Width
                    s_s = pt(rr).Height
                    col_f = pt(rr).BackColor
                    Dim brush_f As New SolidBrush(col_f)
                    ' The fill is rz taller than the new height, so it reaches past the bar's
                    ' bottom edge by rz.
                    graph.FillRectangle(brush_f, New Rectangle(t3, t4, t5, s_s + rz))
                    brush_f.Dispose()

                    Dim q = ry
                    Dim w As Object
                    w = rx * q
                    Dim var_max As Object = rw
                    For variabili_public.SharedIndex = 0 To var_max
                        Dim x1 = sa
                        Dim y2 = sb - ru * variabili_public.SharedIndex

                        Dim x2 = sa + w

                        Dim s_y = y2

                        graph.DrawLine(pen_l, CInt(x1 * rs), CInt(y2 * HeightScale), CInt(x2 * rs), CInt(s_y * HeightScale))
                    Next
                End If
            End If
            pen_l.Dispose()
            graph.Dispose()

            If t1 = "l1" Then
                If t2 = "mouseup" Then
                    ' A mouse up stops the timer and returns to step 2, where another press or the
                    ' OK check is handled.
                    MainForm.timer.Enabled = False
                    variabili_public.sotto_es = 2
                End If
            End If
        ElseIf variabili_public.sotto_es = 4 Then

            '.............................................................................sotto prog 4
            Dim col_f As New Color
            Dim t1, t2

            Dim graph As Graphics = MainForm.CreateGraphics
            Dim pen_l As New Pen(Color.Black, 1)
            t1 = memorizza(, , , , , , , , , , , True)
            t2 = memorizza(, , , , , , , , , , , , , True)


            If t1 = "timer" Then
                ' Same minimum as in step 2, so holding the button never shrinks the bar below
                ' |rz| plus one step.
                If pt(rr).Height > Math.Abs(rz) Then


                    pt(rr).Height -= rz
                    pt(rr).Top += rz
                    Dim x_p, y_p, w, h

                    x_p = pt(rr).Left
                    y_p = pt(rr).Top
                    w = pt(rr).Width
                    h = pt(rr).Height

                    col_f = MainForm.BackColor
                    Dim brush_f As New SolidBrush(col_f)
                    graph.FillRectangle(brush_f, New Rectangle(x_p, y_p - rz, w, h))
                    brush_f.Dispose()

                    col_f = pt(rr).BackColor
                    brush_f = New SolidBrush(col_f)
                    graph.FillRectangle(brush_f, New Rectangle(x_p, y_p, w, h + rz))
                    brush_f.Dispose()

                    Dim q = ry
                    Dim e As Object
                    e = rx * q
                    Dim var_max As Object = rw
                    For variabili_public.SharedIndex = 0 To var_max

                        Dim x1 = sa
                        Dim y2 = sb - ru * variabili_public.SharedIndex
                        Dim x2 = sa + e

                        Dim s_y = y2

                        graph.DrawLine(pen_l, CInt(x1 * rs), CInt(y2 * HeightScale), CInt(x2 * rs), CInt(s_y * HeightScale))
                    Next
                End If
            End If
            pen_l.Dispose()
            graph.Dispose()

            If t1 = "l1" Then
                If t2 = "mouseup" Then
                    MainForm.timer.Enabled = False
                    variabili_public.sotto_es = 2
                End If
            End If
        ElseIf variabili_public.sotto_es = 5 Then

            Dim t1
            t1 = memorizza(, , , , , , , , , , , True)

            ' In step 5, only an "inizio" event has an effect: it calls fine.
            If t1 = "inizio" Then

                '.............................................................................sotto prog 5
                fine()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Draws a grid of rig intervals spaced dist_vert above baseline y, tick labels iniz + dx*i on
    ''' the left, one name per column below, and bars of height alt_col(i) grid units. x is scaled
    ''' by rs and y by HeightScale only where lines are drawn directly.
    ''' </summary>
    Public Sub p_graf(larg, alt_col, larg_col, x, y, colore, nomi, rig, dist_vert, iniz, car_nomi, car_num, dx)

        Dim var_it, var_it4
        Dim graph As Object = MainForm.CreateGraphics
        Dim pen_l As New Pen(Color.Black, 1)
        Dim n_col

        ' There is one column per entry of nomi, so alt_col must have at least that many entries.
        n_col = UBound(nomi) + 1
        var_it4 = larg * n_col

        '...............................per le colonne
        For variabili_public.SharedIndex = 0 To rig
            Dim var_max As Object = x
            Dim y_c = y - dist_vert * variabili_public.SharedIndex

            Dim s_max = x + var_it4
            Dim s_y_c = y_c
            graph.DrawLine(pen_l, CInt(var_max * rs), CInt(y_c * HeightScale), CInt(s_max * rs), CInt(s_y_c * HeightScale))

        Next

        '---------------------- per la riga
        var_it = dist_vert * rig
        Dim var_max2 = x
        Dim y_r = y

        Dim s_max2 = var_max2
        Dim s_y_r = y_r - var_it
        graph.DrawLine(pen_l, CInt(var_max2 * rs), CInt(y_r * HeightScale), CInt(s_max2 * rs), CInt(s_y_r * HeightScale))


        Dim str_t, var_w, a_a
        ' The text of the top tick value is measured once, and that size is used for every tick
        ' label box.
        str_t = CStr(iniz + dx * rig)
        Dim new_carat As New Font("Arial", car_num * HeightScale, FontStyle.Bold)
        a_a = graph.MeasureString(str_t, new_carat)
        ' The measured pixel size is divided by rs and HeightScale to get back to layout units. The
        ' + 1 covers rounding down.
        var_w = CInt(a_a.Width / rs) + 1
        Dim var_h As Object = CInt(a_a.Height / HeightScale) + 1

        ' The Graphics object is only needed for the lines and the measurement; everything after
        ' this goes through layout helpers.
        graph.dispose()

        pen_l.Dispose()

        Dim v_ind(rig)
        ' Tick texts are iniz + dx*i. For example, iniz = 0, dx = 10 and rig = 5 give "0" to "50".
        For variabili_public.SharedIndex = 0 To UBound(v_ind)
            v_ind(variabili_public.SharedIndex) = CStr(iniz + dx * variabili_public.SharedIndex)
        Next

        '................................... LABEL
        Dim lab As Object
        ' The label box is var_w + 2 wide, so its right edge sits on the axis. ord_lab centres the
        ' box vertically on the baseline.
        lab = x - (var_w + 2)
        Dim ord_lab = y - (var_h + 2) / 2


        '...................lab

        Dim l11_t, l11_f, l11_nomi, l11_a, ord_t
        Dim l11_carat, l11_ind, l11_sel, l11_col, l11_tcol


        l11_t = {var_h + 2}
        l11_f = {var_w + 2}
        l11_nomi = v_ind
        ' rig + 1 positions are requested with dist_vert spacing, one for each grid line.
        l11_a = calc2_posx(lab, dist_vert, rig + 1, 1)
        ord_t = calc2_posy(ord_lab, dist_vert, rig + 1, 1)

        l11_carat = {New Font("arial", car_num * HeightScale, FontStyle.Bold)}
        l11_ind = {1}
        l11_sel = New Integer(0) {}
        l11_col = {Color.Black}
        l11_tcol = {Color.Transparent}


        ApplyCompactLabelLayout(l11_t, l11_f, l11_nomi, l11_a, ord_t, l11_carat, l11_ind, l11_sel, l11_col, l11_tcol)


        '....................... titolo

        l11_t = {30}
        l11_f = {larg}
        l11_nomi = nomi

        l11_a = calc_posx(x, larg, 1, n_col)
        ord_t = calc_posy(y + 2, larg, 1, n_col)

        l11_carat = {New Font("arial", car_nomi * HeightScale, FontStyle.Bold)}
        l11_ind = {2}
        l11_sel = New Integer(0) {}
        l11_col = {Color.Black}
        l11_tcol = {Color.Transparent}


        ApplyCompactLabelLayout(l11_t, l11_f, l11_nomi, l11_a, ord_t, l11_carat, l11_ind, l11_sel, l11_col, l11_tcol)

        Dim var_ot2(UBound(nomi)), var_ot3(UBound(nomi)), var_ot4(UBound(nomi))

        For variabili_public.SharedIndex = 0 To UBound(var_ot2)
            ' Centres each bar in its slot. For example, x = 50, larg = 60, larg_col = 40 and i =
            ' 2 give 50 + 10 + 120 = 180.
            var_ot2(variabili_public.SharedIndex) = x + (larg - larg_col) / 2 + larg * variabili_public.SharedIndex
        Next
        For variabili_public.SharedIndex = 0 To UBound(var_ot3)
            ' The top is y - alt_col*dist_vert, so the bar's bottom rests on the baseline. For
            ' example, alt_col = 3, dist_vert = 20 and y = 300 give top 240 and height 60.
            var_ot3(variabili_public.SharedIndex) = y - (alt_col(variabili_public.SharedIndex) * dist_vert)
        Next
        For variabili_public.SharedIndex = 0 To UBound(var_ot4)
            var_ot4(variabili_public.SharedIndex) = alt_col(variabili_public.SharedIndex) * dist_vert
        Next

        l11_sel = {1}

        Dim l11_m = {PictureBoxSizeMode.StretchImage}
        Dim l11_larg = {larg_col}

        Dim l11_alt = var_ot4, l11_sx = var_ot2, l11_top = var_ot3, l11_colore = colore
        ' Bars go out as stretched images with the given colours, one per column.
        p_im_bis(l11_alt, l11_larg, l11_sx, l11_top, l11_m, l11_sel, l11_colore)
    End Sub


    ''' <summary>
    ''' Draws the same grid, tick labels and bars as p_graf, but stacks the names as a legend to the
    ''' right of the grid with a box beside each.
    ''' </summary>
    Public Sub p_graf2(larg, alt_col, larg_col, x, y, colore, nomi, rig, dist_vert, iniz, car_nomi, car_num, dx)
        Dim var_it, var_it4
        Dim graph As Object = MainForm.CreateGraphics
        Dim pen_l As New Pen(Color.Black, 1)
        Dim n_col

        n_col = UBound(nomi) + 1
        var_it4 = larg * n_col

        '...............................per le colonne
        For variabili_public.SharedIndex = 0 To rig
            Dim var_max As Object = x
            Dim y_c = y - dist_vert * variabili_public.SharedIndex

            Dim s_max = x + var_it4
            Dim s_y_c = y_c
            graph.DrawLine(pen_l, CInt(var_max * rs), CInt(y_c * HeightScale), CInt(s_max * rs), CInt(s_y_c * HeightScale))

        Next

        '---------------------- per la riga
        var_it = dist_vert * rig
        Dim var_max2 = x
        Dim y_r = y

        Dim s_max2 = var_max2
        Dim s_y_r = y_r - var_it
        graph.DrawLine(pen_l, CInt(var_max2 * rs), CInt(y_r * HeightScale), CInt(s_max2 * rs), CInt(s_y_r * HeightScale))


        Dim str_t, var_w, a_a
        str_t = CStr(iniz + dx * rig)
        Dim new_carat As New Font("Arial", car_num * HeightScale, FontStyle.Bold)
        a_a = graph.MeasureString(str_t, new_carat)
        var_w = CInt(a_a.Width / rs) + 1
        Dim var_h As Object = CInt(a_a.Height / HeightScale) + 1

        graph.dispose()

        pen_l.Dispose()

        Dim v_ind(rig)
        For variabili_public.SharedIndex = 0 To UBound(v_ind)
            v_ind(variabili_public.SharedIndex) = CStr(iniz + dx * variabili_public.SharedIndex)
        Next

        '................................... LABEL
        Dim lab As Object
        lab = x - (var_w + 2)
        Dim ord_lab = y - (var_h + 2) / 2


        '...................lab

        Dim l11_t, l11_f, l11_nomi, l11_a, ord_t
        Dim l11_carat, l11_ind, l11_sel, l11_col, l11_tcol


        l11_t = {var_h + 2}
        l11_f = {var_w + 2}
        l11_nomi = v_ind
        l11_a = calc2_posx(lab, dist_vert, rig + 1, 1)
        ord_t = calc2_posy(ord_lab, dist_vert, rig + 1, 1)

        l11_carat = {New Font("arial", car_num * HeightScale, FontStyle.Bold)}
        l11_ind = {1}
        l11_sel = New Integer(0) {}
        l11_col = {Color.Black}
        l11_tcol = {Color.Transparent}


        ApplyCompactLabelLayout(l11_t, l11_f, l11_nomi, l11_a, ord_t, l11_carat, l11_ind, l11_sel, l11_col, l11_tcol)

        '....................... titolo

        l11_t = {60}
        l11_f = {100}
        l11_nomi = nomi

        l11_a = calc_posx(x + var_it4 + larg_col, larg, n_col, 1)
        ord_t = calc_posy(y - var_it, var_it / n_col, n_col, 1)

        l11_carat = {New Font("arial", car_nomi * HeightScale, FontStyle.Bold)}
        l11_ind = {1}
        l11_sel = New Integer(0) {}
        l11_col = {Color.Black}
        l11_tcol = {Color.Transparent}


        ApplyCompactLabelLayout(l11_t, l11_f, l11_nomi, l11_a, ord_t, l11_carat, l11_ind, l11_sel, l11_col, l11_tcol)

        '....................... titoli colonne
        l11_ind = {1}
        l11_sel = {1}
        l11_col = {Color.Black}
        l11_carat = {New Font("arial", 8 * HeightScale, FontStyle.Bold)}
        ' Boxes with empty text, larg_col / 2 on a side, start larg_col / 4 right of the grid,
        ' which is three quarters of larg_col left of the names, and use the same vertical
        ' positions.
        l11_f = {larg_col / 2}
        l11_t = {larg_col / 2}

        l11_a = calc_posx(x + var_it4 + larg_col / 4, larg, n_col, 1)
        ord_t = calc_posy(y - var_it, var_it / n_col, n_col, 1)

        l11_nomi = {""}

        ' The colore list goes to this helper together with the empty texts.
        ApplyLabelLayoutWithText(l11_t, l11_f, l11_nomi, l11_a, ord_t, l11_carat, l11_ind, l11_sel, colore, l11_col)

        Dim var_ot2(UBound(nomi)), var_ot3(UBound(nomi)), var_ot4(UBound(nomi))

        For variabili_public.SharedIndex = 0 To UBound(var_ot2)
            var_ot2(variabili_public.SharedIndex) = x + (larg - larg_col) / 2 + larg * variabili_public.SharedIndex
        Next
        For variabili_public.SharedIndex = 0 To UBound(var_ot3)
            var_ot3(variabili_public.SharedIndex) = y - (alt_col(variabili_public.SharedIndex) * dist_vert)
        Next
        For variabili_public.SharedIndex = 0 To UBound(var_ot4)
            var_ot4(variabili_public.SharedIndex) = alt_col(variabili_public.SharedIndex) * dist_vert
        Next

        l11_sel = {1}

        Dim l11_m = {PictureBoxSizeMode.StretchImage}
        Dim l11_larg = {larg_col}
        Dim l11_alt = var_ot4, l11_sx = var_ot2, l11_top = var_ot3, l11_colore = colore

        p_im_bis(l11_alt, l11_larg, l11_sx, l11_top, l11_m, l11_sel, l11_colore)
        '.........................................

    End Sub

End Module
