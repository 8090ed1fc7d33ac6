''' <summary>
''' Draws figures on MainForm.p and checks the shape of figures the user has clicked. Each drawing
''' routine opens its own Graphics through CreateGraphics and scales its coordinates by rs or by
''' HeightScale, and some also stretch y by RPV. The routines draw dots, text, pie sectors, arcs,
''' polygons, regular polygons and grids, and the DrawAngle routines layer a filled sector, an
''' outline and an arc. The angle helpers use two conventions: calc_ang_ass gives 0 to 360 degrees
''' counterclockwise on screen, and calc_ang_ass_nuova gives -180 to 180 degrees clockwise, the same
''' way as GDI+ pie angles. The shape tests read CLICCX, CLICCY and N_PUNTI, going from
''' val_fig_chiusa through calc_fig_ang and val_fig_polig to the quadrilateral checks. Whatever is
''' drawn through CreateGraphics is not kept by the control, so a repaint of MainForm.p wipes it,
''' and figures are drawn after p_p has shown the surface.
''' </summary>
Module prep_disegno


    ''' <summary>
    ''' Forwards all six arguments unchanged to p_p. p_foglio_dis_6_prova below does exactly the
    ''' same, so either call sets up MainForm.p in the same way.
    ''' </summary>
    Sub p_foglio_dis_6(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal back_c, ByVal bordo)
        Call p_p(alt, larg, x, y, back_c, bordo)
    End Sub

    Sub p_foglio_dis_6_prova(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal back_c, ByVal bordo)
        Call p_p(alt, larg, x, y, back_c, bordo)
    End Sub

    ''' <summary>
    ''' Draws one filled dot per point, looping over the bounds of x, so y needs at least as many
    ''' elements. spess is the dot diameter in pixels and is not scaled, while the positions are
    ''' multiplied by HeightScale.
    ''' </summary>
    Sub p_punti_5(ByVal x, ByVal y, ByVal spess, ByVal fore_c)

        Dim fore_c_a = Color.Black

        ' Refresh repaints MainForm.p at once, so anything drawn on it earlier through
        ' CreateGraphics is wiped and only these dots remain.
        MainForm.p.refresh()
        Dim myGraphics As Graphics = MainForm.p.CreateGraphics()
        Dim myBrush_a As New SolidBrush(fore_c)

        For SharedIndex = 0 To UBound(x)

            ' The scaled point is the top-left corner of the dot's bounding square, not its
            ' centre. For example, x = 10 with HeightScale 2 and spess 6 gives a dot spanning
            ' pixels 20 to 26, centred at 23. CInt rounds halves to even.
            myGraphics.FillEllipse(myBrush_a, CInt(x(SharedIndex) * HeightScale), CInt(y(SharedIndex) * HeightScale), spess, spess)

        Next
        myBrush_a.Dispose()
        myGraphics.Dispose()

    End Sub


    ''' <summary>
    ''' Marks every corner of a closed polygon with a pie sector centred on the vertex and spanning
    ''' the angle between its two edges. It needs at least two points, and x and y must have the
    ''' same bounds.
    ''' </summary>
    Sub p_sett_circ_pol(ByVal x, ByVal y, ByVal raggio, ByVal spess, ByVal color_a, ByVal color_b)
        ' x1 and y1 copy the vertices and repeat the first two at the end, so the loop below can
        ' always read a vertex and the two that follow it. With three vertices, x1 holds x(0),
        ' x(1), x(2), x(0), x(1). The last pass then uses x(2), x(0) and x(1), which puts its
        ' sector at x(0).
        Dim x1(UBound(x) + 2), y1(UBound(y) + 2)
        For SharedIndex = 0 To UBound(x)
            x1(SharedIndex) = x(SharedIndex)
            y1(SharedIndex) = y(SharedIndex)
        Next

        x1(UBound(x) + 1) = x(0)
        x1(UBound(x) + 2) = x(1)
        y1(UBound(y) + 1) = y(0)
        y1(UBound(y) + 2) = y(1)


        For SharedIndex = 0 To UBound(x)
            Dim x_a1 = x1(SharedIndex + 1) * rs
            Dim y_a1 = y1(SharedIndex + 1) * rs
            Dim x_a2 = x1(SharedIndex + 2) * rs
            Dim y_a2 = y1(SharedIndex + 2) * rs
            ' The sector centre is the middle point x1(SharedIndex + 1). Coordinates are
            ' multiplied by rs before the angles are taken, but raggio is passed on as it is and
            ' must already be in pixels.
            p_sett_circ2(x(SharedIndex) * rs, x_a1, x_a2, y(SharedIndex) * rs, y_a1, y_a2, raggio, spess, color_a, color_b)
        Next

    End Sub

    ''' <summary>
    ''' Same corner marking as p_sett_circ_pol, for a polygon whose y coordinates are stretched by
    ''' RPV, as p_pol_reg draws it.
    ''' </summary>
    Sub p_sett_circ_pol_RPV(ByVal x, ByVal y, ByVal raggio, ByVal spess, ByVal color_a, ByVal color_b)
        Dim x1(UBound(x) + 2), y1(UBound(y) + 2)
        For SharedIndex = 0 To UBound(x)
            x1(SharedIndex) = x(SharedIndex)
            y1(SharedIndex) = y(SharedIndex)
        Next

        x1(UBound(x) + 1) = x(0)
        x1(UBound(x) + 2) = x(1)
        y1(UBound(y) + 1) = y(0)
        y1(UBound(y) + 2) = y(1)


        For SharedIndex = 0 To UBound(x)
            Dim x_a1 = x1(SharedIndex + 1) * rs
            Dim y_a1 = y1(SharedIndex + 1) * rs
            Dim x_a2 = x1(SharedIndex + 2) * rs
            Dim y_a2 = y1(SharedIndex + 2) * rs
            ' Every y, including the centre's, is multiplied by rs and then by RPV, so the sector
            ' arms follow the stretched edges. The radius is not stretched, so the sector itself
            ' stays circular.
            p_sett_circ2(x(SharedIndex) * rs, x_a1, x_a2, y(SharedIndex) * rs * RPV, y_a1 * RPV, y_a2 * RPV, raggio, spess, color_a, color_b)
        Next

    End Sub


    ''' <summary>
    ''' Only reorders the arguments for p_testo_1. colore becomes its brush and font becomes its
    ''' font code, so colore must be a Brush, not a Color.
    ''' </summary>
    Sub p_testo_7(ByVal x, ByVal y, ByVal dati, ByVal car, ByVal colore, ByVal font)
        Call p_testo_1(x, y, dati, font, car, colore)
    End Sub

    ''' <summary>
    ''' Draws testo in bold at a size of car points. font 1 picks Arial, 2 picks Times New Roman,
    ''' and any other value keeps the default arial.
    ''' </summary>
    Sub p_testo_1(ByVal x, ByVal y, ByVal testo, ByVal font, ByVal car, ByVal Brushes_c)

        Dim font_ As String = "arial"
        If font = 1 Then
            font_ = "Arial"
        End If
        If font = 2 Then
            font_ = "Times New Roman"
        End If
        Dim ff As New Font(font_, CSng(car), FontStyle.Bold)


        Dim dis As Graphics = MainForm.p.CreateGraphics
        ' The position is multiplied by HeightScale and rounded to a whole pixel before being
        ' stored as Single. It is the top-left corner of the text.
        Dim x_1 As Single = CInt(x * HeightScale)
        Dim y_1 As Single = CInt(y * HeightScale)

        dis.DrawString(testo, ff, Brushes_c, x_1, y_1)


    End Sub

    ''' <summary>
    ''' Draws one string per element of x. Each of dati, font and Brushes_c is either a one-element
    ''' array shared by every string or an array read in step with x. font must hold Font objects
    ''' and Brushes_c must hold Brush objects, or the CType conversions fail.
    ''' </summary>
    Sub p_testo2_7(ByVal x, ByVal y, ByVal dati, ByVal font, ByVal Brushes_c)

        Dim dis As Graphics = MainForm.CreateGraphics
        Dim dati_test As String = ""
        Dim font_test, Brushes_test

        For SharedIndex = 0 To UBound(x)
            ' With dati = {"A"} and three x values, "A" is drawn three times. With two texts and
            ' three x values, the third pass indexes past the end of dati and throws.
            If UBound(dati) = 0 Then dati_test = dati(0)
            If UBound(dati) > 0 Then dati_test = dati(SharedIndex)

            If UBound(font) = 0 Then font_test = font(0)
            If UBound(font) > 0 Then font_test = font(SharedIndex)

            If UBound(Brushes_c) = 0 Then Brushes_test = Brushes_c(0)
            If UBound(Brushes_c) > 0 Then Brushes_test = Brushes_c(SharedIndex)


            ' Draws on the form itself, not the panel. x is scaled by rs and y by HeightScale.
            dis.DrawString(CStr(dati_test), CType(font_test, Font), CType(Brushes_test, Brush), CSng(x(SharedIndex) * rs), CSng(y(SharedIndex) * HeightScale))


        Next


    End Sub

    ''' <summary>
    ''' Same per-point text drawing as p_testo2_7, but on MainForm.p and with both x and y
    ''' multiplied by HeightScale.
    ''' </summary>
    Sub p_testo3_7(ByVal x, ByVal y, ByVal dati, ByVal font, ByVal Brushes_c)

        Dim dis As Graphics = MainForm.p.CreateGraphics
        Dim dati_test As String = ""
        Dim font_test, Brushes_test

        For SharedIndex = 0 To UBound(x)
            If UBound(dati) = 0 Then dati_test = dati(0)
            If UBound(dati) > 0 Then dati_test = dati(SharedIndex)

            If UBound(font) = 0 Then font_test = font(0)
            If UBound(font) > 0 Then font_test = font(SharedIndex)

            If UBound(Brushes_c) = 0 Then Brushes_test = Brushes_c(0)
            If UBound(Brushes_c) > 0 Then Brushes_test = Brushes_c(SharedIndex)


            dis.DrawString(CStr(dati_test), CType(font_test, Font), CType(Brushes_test, Brush), CSng(x(SharedIndex) * HeightScale), CSng(y(SharedIndex) * HeightScale))


        Next


    End Sub
    ''' <summary>
    ''' Same as p_testo3_7, except that both coordinates are multiplied by rs instead of
    ''' HeightScale.
    ''' </summary>
    Sub p_testo3_8(ByVal x, ByVal y, ByVal dati, ByVal font, ByVal Brushes_c)

        Dim dis As Graphics = MainForm.p.CreateGraphics
        Dim dati_test As String = ""
        Dim font_test, Brushes_test

        For SharedIndex = 0 To UBound(x)
            If UBound(dati) = 0 Then dati_test = dati(0)
            If UBound(dati) > 0 Then dati_test = dati(SharedIndex)

            If UBound(font) = 0 Then font_test = font(0)
            If UBound(font) > 0 Then font_test = font(SharedIndex)

            If UBound(Brushes_c) = 0 Then Brushes_test = Brushes_c(0)
            If UBound(Brushes_c) > 0 Then Brushes_test = Brushes_c(SharedIndex)


            dis.DrawString(CStr(dati_test), CType(font_test, Font), CType(Brushes_test, Brush), CSng(x(SharedIndex) * rs), CSng(y(SharedIndex) * rs))


        Next


    End Sub


    ''' <summary>
    ''' Fills a pie sector in color_a, with the centre and radius already in pixels: the bounding
    ''' square has side 2 * raggio around the centre. Angles are degrees clockwise from the positive
    ''' x axis, so iniz_ang 0 and amp 90 fill the quarter from the right-hand side down to the
    ''' bottom.
    ''' </summary>
    Sub p_sett_circ(ByVal centrox, ByVal centroy, ByVal raggio, ByVal spess, ByVal color_a, ByVal color_b, ByVal iniz_ang, ByVal amp)

        Dim dp As Graphics = MainForm.p.CreateGraphics
        Dim x = centrox
        Dim y = centroy
        Dim raggio_ = raggio
        Dim color_a_ As SolidBrush = New SolidBrush(color_a)
        Dim iniz_ang_ As Single = iniz_ang
        Dim amp_ As Single = amp


        dp.FillPie(color_a_, CSng(x - raggio_), CSng(y - raggio_), CSng(raggio_ * 2), CSng(raggio_ * 2), iniz_ang_, amp_)
        color_a_.Dispose()
        dp.Dispose()


    End Sub

    ''' <summary>
    ''' Takes the centre and radius in drawing units and scales them by rs, with y and height also
    ''' scaled by RPV, so the sector becomes elliptical when RPV is not 1. For example, centre (10,
    ''' 10), raggio 5, rs 2 and RPV 1.5 give a box at (10, 15) that is 20 wide and 30 high.
    ''' </summary>
    Sub p_sett_circ_pieno(ByVal centrox, ByVal centroy, ByVal raggio, ByVal color_a, ByVal iniz_ang, ByVal fin_ang)

        Dim dp As Graphics = MainForm.p.CreateGraphics
        Dim x As Single = (centrox - raggio) * rs
        Dim y As Single = ((centroy - raggio) * rs) * RPV
        Dim raggio_ As Single = (raggio * 2) * rs
        Dim raggio_2 As Single = ((raggio * 2) * rs) * RPV
        Dim color_a_ As SolidBrush = New SolidBrush(color_a)
        Dim iniz_ang_ As Single = iniz_ang
        Dim fin_ang_ As Single = fin_ang

        ' The sweep is fin_ang minus iniz_ang, so 30 to 120 sweeps 90 degrees clockwise. When
        ' fin_ang is the smaller value the sweep is negative, and GDI+ draws it counterclockwise.
        dp.FillPie(color_a_, x, y, raggio_, raggio_2, iniz_ang_, fin_ang_ - iniz_ang_)
        color_a_.Dispose()
        dp.Dispose()
    End Sub

    ''' <summary>
    ''' Same filled sector as p_sett_circ_pieno without the RPV factor, so the sector is always
    ''' circular.
    ''' </summary>
    Sub p_sett_circ_pieno_2(ByVal centrox, ByVal centroy, ByVal raggio, ByVal color_a, ByVal iniz_ang, ByVal fin_ang)

        Dim dp As Graphics = MainForm.p.CreateGraphics
        Dim x As Single = (centrox - raggio) * rs
        Dim y As Single = (centroy - raggio) * rs
        Dim raggio_ As Single = (raggio * 2) * rs
        Dim raggio_2 As Single = (raggio * 2) * rs
        Dim color_a_ As SolidBrush = New SolidBrush(color_a)
        Dim iniz_ang_ As Single = iniz_ang
        Dim fin_ang_ As Single = fin_ang

        dp.FillPie(color_a_, x, y, raggio_, raggio_2, iniz_ang_, fin_ang_ - iniz_ang_)
        color_a_.Dispose()
        dp.Dispose()
    End Sub

    ''' <summary>
    ''' Outlines a sector, drawing both radii and the arc, with a pen spess_linea wide. It uses the
    ''' same rs and RPV scaling and the same fin minus iniz sweep as p_sett_circ_pieno.
    ''' </summary>
    Sub p_sett_circ_vuoto(ByVal centrox, ByVal centroy, ByVal raggio, ByVal color_a, ByVal iniz_ang, ByVal fin_ang, ByVal spess_linea)

        Dim dp As Graphics = MainForm.p.CreateGraphics
        Dim color_a_ As New Color
        color_a_ = color_a
        Dim color_test As Pen = New Pen(color_a_, CSng(spess_linea))

        Dim x As Single = (centrox - raggio) * rs
        Dim y As Single = ((centroy - raggio) * rs) * RPV
        Dim raggio_ As Single = (raggio * 2) * rs
        Dim raggio_2 As Single = ((raggio * 2) * rs) * RPV
        Dim iniz_ang_ As Single = iniz_ang
        Dim fin_ang_ As Single = fin_ang

        dp.DrawPie(color_test, x, y, raggio_, raggio_2, iniz_ang_, fin_ang_ - iniz_ang_)
        color_test.Dispose()
        dp.Dispose()


    End Sub


    ''' <summary>
    ''' Outline version without RPV, matching p_sett_circ_pieno_2.
    ''' </summary>
    Sub p_sett_circ_vuoto_2(ByVal centrox, ByVal centroy, ByVal raggio, ByVal color_a, ByVal iniz_ang, ByVal fin_ang, ByVal spess_linea)

        Dim dp As Graphics = MainForm.p.CreateGraphics
        Dim color_a_ As New Color
        color_a_ = color_a
        Dim color_test As Pen = New Pen(color_a_, CSng(spess_linea))

        Dim x As Single = (centrox - raggio) * rs
        Dim y As Single = (centroy - raggio) * rs
        Dim raggio_ As Single = (raggio * 2) * rs
        Dim raggio_2 As Single = (raggio * 2) * rs
        Dim iniz_ang_ As Single = iniz_ang
        Dim fin_ang_ As Single = fin_ang

        dp.DrawPie(color_test, x, y, raggio_, raggio_2, iniz_ang_, fin_ang_ - iniz_ang_)
        color_test.Dispose()
        dp.Dispose()


    End Sub

    ''' <summary>
    ''' Draws only the curved edge of the sector, with no radii. DrawAngle uses it in the background
    ''' colour to erase the arc left by p_sett_circ_vuoto.
    ''' </summary>
    Sub p_arco(ByVal centrox, ByVal centroy, ByVal raggio, ByVal color_a, ByVal iniz_ang, ByVal fin_ang, ByVal spess_linea)

        Dim dp As Graphics = MainForm.p.CreateGraphics
        Dim color_a_ As New Color
        color_a_ = color_a
        Dim color_test As Pen = New Pen(color_a_, CSng(spess_linea))

        Dim x As Single = (centrox - raggio) * rs
        Dim y As Single = ((centroy - raggio) * rs) * RPV
        Dim raggio_ As Single = (raggio * 2) * rs
        Dim raggio_2 As Single = ((raggio * 2) * rs) * RPV
        Dim iniz_ang_ As Single = iniz_ang
        Dim fin_ang_ As Single = fin_ang

        dp.DrawArc(color_test, x, y, raggio_, raggio_2, iniz_ang_, fin_ang_ - iniz_ang_)
        color_test.Dispose()
        dp.Dispose()


    End Sub

    ''' <summary>
    ''' Draws the arc only, as a circle: the same as p_arco without the RPV factor.
    ''' </summary>
    Sub p_arco_2(ByVal centrox, ByVal centroy, ByVal raggio, ByVal color_a, ByVal iniz_ang, ByVal fin_ang, ByVal spess_linea)

        Dim dp As Graphics = MainForm.p.CreateGraphics
        Dim color_a_ As New Color
        color_a_ = color_a
        Dim color_test As Pen = New Pen(color_a_, CSng(spess_linea))

        Dim x As Single = (centrox - raggio) * rs
        Dim y As Single = (centroy - raggio) * rs
        Dim raggio_ As Single = (raggio * 2) * rs
        Dim raggio_2 As Single = (raggio * 2) * rs
        Dim iniz_ang_ As Single = iniz_ang
        Dim fin_ang_ As Single = fin_ang

        dp.DrawArc(color_test, x, y, raggio_, raggio_2, iniz_ang_, fin_ang_ - iniz_ang_)
        color_test.Dispose()
        dp.Dispose()


    End Sub


    ''' <summary>
    ''' Fills the sector at vertex (x2, y2) between the arms towards (x3, y3) and (x1, y1).
    ''' calc_ang_ass_nuova works on screen coordinates where y grows downward, so its angles run
    ''' clockwise like GDI+ pie angles and can go straight to p_sett_circ. Inputs are in pixels.
    ''' </summary>
    Sub p_sett_circ2(ByVal x1, ByVal x2, ByVal x3, ByVal y1, ByVal y2, ByVal y3, ByVal raggio, ByVal spess, ByVal color_a, ByVal color_b)

        Dim ang_a = calc_ang_ass_nuova(x1, x2, y1, y2)
        Dim ang_b = calc_ang_ass_nuova(x3, x2, y3, y2)
        Dim ang_s, ang_end

        ang_s = ang_b
        ang_end = ang_a

        ' The sweep runs clockwise from the arm towards the third point to the arm towards the
        ' first, and is kept above 0 and at most 360. For example, ang_b 170 and ang_a -170 give
        ' -340, which becomes 20. Equal arms give 0, which becomes 360, a full disc.
        Dim amp_ = ang_end - ang_s

        If amp_ <= 0 Then amp_ = 360 + amp_
        ' A start at or below 0 is moved up by a full turn, which points the same way: -90 becomes
        ' 270, and 0 becomes 360.
        If ang_s <= 0 Then ang_s = 360 + ang_s
        If ang_end <= 0 Then ang_end = 360 + ang_end

        p_sett_circ(x2, y2, raggio, spess, color_a, color_b, ang_s, amp_)

    End Sub

    ''' <summary>
    ''' Draws a closed outline: each point is joined to the next, then the last is joined back to
    ''' the first. The pen uses color_b. Coordinates are multiplied by rs and rounded up with
    ''' Math.Ceiling, so 3.2 with rs 1 lands on pixel 4. A single point draws only a zero-length
    ''' closing line.
    ''' </summary>
    Sub DrawPolyline(ByVal x, ByVal y, ByVal color_a, ByVal color_b, ByVal spess)

        Dim df As Graphics = MainForm.p.CreateGraphics
        Dim dx1, dy1, dx2, dy2

        Dim color_a_ As New Color
        color_a_ = color_b
        Dim color_test As Pen = New Pen(color_a_, CSng(spess))

        For SharedIndex = 0 To UBound(x) - 1
            dx1 = CInt(Math.Ceiling(x(SharedIndex) * rs))
            dy1 = CInt(Math.Ceiling(y(SharedIndex) * rs))
            dx2 = CInt(Math.Ceiling(x(SharedIndex + 1) * rs))
            dy2 = CInt(Math.Ceiling(y(SharedIndex + 1) * rs))

            df.DrawLine(color_test, dx1, dy1, dx2, dy2)

        Next

        dx1 = CInt(Math.Ceiling(x(UBound(x)) * rs))
        dy1 = CInt(Math.Ceiling(y(UBound(y)) * rs))
        dx2 = CInt(Math.Ceiling(x(0) * rs))
        dy2 = CInt(Math.Ceiling(y(0) * rs))

        df.DrawLine(color_test, dx1, dy1, dx2, dy2)
        color_test.Dispose()
        df.Dispose()


    End Sub

    ''' <summary>
    ''' Same closed outline as DrawPolyline, with both axes multiplied by HeightScale and the single
    ''' colore used for the pen.
    ''' </summary>
    Sub DrawPolylineAlt(ByVal x, ByVal y, ByVal colore, ByVal spess)

        Dim df As Graphics = MainForm.p.CreateGraphics
        Dim dx1, dy1, dx2, dy2

        Dim color_ As New Color
        color_ = colore
        Dim color_test As Pen = New Pen(color_, CSng(spess))

        For SharedIndex = 0 To UBound(x) - 1
            dx1 = CInt(Math.Ceiling(x(SharedIndex) * HeightScale))
            dy1 = CInt(Math.Ceiling(y(SharedIndex) * HeightScale))
            dx2 = CInt(Math.Ceiling(x(SharedIndex + 1) * HeightScale))
            dy2 = CInt(Math.Ceiling(y(SharedIndex + 1) * HeightScale))

            df.DrawLine(color_test, dx1, dy1, dx2, dy2)

        Next

        dx1 = CInt(Math.Ceiling(x(UBound(x)) * HeightScale))
        dy1 = CInt(Math.Ceiling(y(UBound(y)) * HeightScale))
        dx2 = CInt(Math.Ceiling(x(0) * HeightScale))
        dy2 = CInt(Math.Ceiling(y(0) * HeightScale))

        df.DrawLine(color_test, dx1, dy1, dx2, dy2)
        color_test.Dispose()
        df.Dispose()


    End Sub

    ''' <summary>
    ''' Draws a regular polygon with n_lati vertices on a circle of radius raggio around (cx, cy),
    ''' all in drawing units. For more than two sides it also marks each corner with a sector in
    ''' color_a and fills a central ellipse. n_lati must be at least 2, since vx(1) is read below.
    ''' </summary>
    Sub p_pol_reg(ByVal cx, ByVal cy, ByVal color_b, ByVal color_a, ByVal spess, ByVal raggio, ByVal n_lati, ByVal orient)


        Dim gr32 As Graphics = MainForm.p.CreateGraphics
        Dim angx, ang_step, vx(n_lati - 1), vy(n_lati - 1)

        ang_step = (2 * pigreco) / n_lati

        For SharedIndex = 0 To n_lati - 1
            ' Vertex k sits k steps of 2 pi / n_lati from a start of pi/2 - pi/n_lati, plus orient
            ' converted from degrees. Because y grows downward, pi/2 points straight down, so the
            ' first and last vertices lie symmetric about it and the bottom side is horizontal.
            ' For a square, the vertices fall at 45, 135, 225 and 315 degrees.
            angx = (ang_step * SharedIndex) + ((pigreco / 2) - (pigreco / n_lati)) + ((pigreco / 180) * orient)
            vx(SharedIndex) = (Math.Cos(angx) * raggio) + cx
            vy(SharedIndex) = (Math.Sin(angx) * raggio) + cy
        Next


        Dim color_p As New Color
        color_p = color_b
        Dim color_test_ As Pen = New Pen(color_p, CSng(spess))

        Dim x_a_1 As Integer
        Dim y_a_1 As Integer
        Dim x_b_1 As Integer
        Dim y_b_1 As Integer

        For SharedIndex = 0 To UBound(vx) - 1
            x_a_1 = CInt(Math.Ceiling(vx(SharedIndex) * rs))
            ' y is scaled by rs and then by RPV, the same stretch that p_sett_circ_pol_RPV uses
            ' for the corner sectors.
            y_a_1 = CInt(Math.Ceiling((vy(SharedIndex) * rs) * RPV))
            x_b_1 = CInt(Math.Ceiling(vx(SharedIndex + 1) * rs))
            y_b_1 = CInt(Math.Ceiling((vy(SharedIndex + 1) * rs) * RPV))
            gr32.DrawLine(color_test_, x_a_1, y_a_1, x_b_1, y_b_1)
        Next

        x_a_1 = CInt(Math.Ceiling(vx(UBound(vx)) * rs))
        y_a_1 = CInt(Math.Ceiling((vy(UBound(vy)) * rs) * RPV))
        x_b_1 = CInt(Math.Ceiling(vx(0) * rs))
        y_b_1 = CInt(Math.Ceiling((vy(0) * rs) * RPV))
        gr32.DrawLine(color_test_, x_a_1, y_a_1, x_b_1, y_b_1)


        Dim x1_s = Int(Math.Sqrt((vx(1) - vx(0)) ^ 2 + (vy(1) - vy(0)) ^ 2))

        If n_lati > 2 Then

            Dim vvx = vx
            Dim vvy = vy

            ' p_sett_circ takes the radius in pixels, so the corner radius is scaled here first:
            ' raggio 10 with rs 2 gives about 23.6.
            Dim Dx_r = (raggio * 1.18) * rs

            ' Only the corner sectors get this value. The outline above was already drawn with the
            ' caller's width.
            spess = 1

            Call p_sett_circ_pol_RPV(vvx, vvy, Dx_r, spess, color_a, -1)

            Dim color_c As New SolidBrush(color_a)
            Dim el_x, el_y, el_w, el_h As Integer
            ' After scaling, the ellipse is 0.8 of raggio wide, so raggio 10 and rs 2 give 16
            ' pixels, and its height is also multiplied by RPV. Math.Abs keeps both sizes positive
            ' for a negative raggio.
            el_w = CInt(Math.Abs((raggio * 0.8) * rs))
            el_h = CInt(Math.Abs(((raggio * 0.8) * rs) * RPV))
            el_x = CInt((cx * rs) - (el_w / 2))
            el_y = CInt(((cy * rs) - (el_h / 2)) * RPV)
            gr32.FillEllipse(color_c, el_x, el_y, el_w, el_h)


        End If

    End Sub

    ''' <summary>
    ''' Outline-only version of p_pol_reg: the same vertex placement and rs and RPV scaling, without
    ''' the corner sectors or the central ellipse.
    ''' </summary>
    Sub p_pol_reg_vuoto(ByVal cx, ByVal cy, ByVal color_b, ByVal color_a, ByVal spess, ByVal raggio, ByVal n_lati, ByVal orient)


        Dim gr32 As Graphics = MainForm.p.CreateGraphics
        Dim angx, ang_step, vx(n_lati - 1), vy(n_lati - 1)

        ang_step = (2 * pigreco) / n_lati

        For SharedIndex = 0 To n_lati - 1
            angx = (ang_step * SharedIndex) + ((pigreco / 2) - (pigreco / n_lati)) + ((pigreco / 180) * orient)
            vx(SharedIndex) = (Math.Cos(angx) * raggio) + cx
            vy(SharedIndex) = (Math.Sin(angx) * raggio) + cy
        Next


        Dim color_p As New Color
        color_p = color_b
        Dim color_test_ As Pen = New Pen(color_p, CSng(spess))

        Dim x_a_1 As Integer
        Dim y_a_1 As Integer
        Dim x_b_1 As Integer
        Dim y_b_1 As Integer

        For SharedIndex = 0 To UBound(vx) - 1
            x_a_1 = CInt(Math.Ceiling(vx(SharedIndex) * rs))
            y_a_1 = CInt(Math.Ceiling((vy(SharedIndex) * rs) * RPV))
            x_b_1 = CInt(Math.Ceiling(vx(SharedIndex + 1) * rs))
            y_b_1 = CInt(Math.Ceiling((vy(SharedIndex + 1) * rs) * RPV))
            gr32.DrawLine(color_test_, x_a_1, y_a_1, x_b_1, y_b_1)
        Next


        x_a_1 = CInt(Math.Ceiling(vx(UBound(vx)) * rs))
        y_a_1 = CInt(Math.Ceiling((vy(UBound(vy)) * rs) * RPV))
        x_b_1 = CInt(Math.Ceiling(vx(0) * rs))
        y_b_1 = CInt(Math.Ceiling((vy(0) * rs) * RPV))

        gr32.DrawLine(color_test_, x_a_1, y_a_1, x_b_1, y_b_1)


    End Sub

    ''' <summary>
    ''' Draws an open polyline that joins consecutive points only, with no closing segment, so fewer
    ''' than two points draw nothing. Both axes use rs and Math.Ceiling, as in DrawPolyline.
    ''' </summary>
    Sub p_linea_spezz(ByVal x, ByVal y, ByVal colore, ByVal spess)

        Dim dx1, dy1, dx2, dy2

        Dim dg As Graphics = MainForm.p.CreateGraphics
        Dim color_p As New Color
        color_p = colore
        Dim color_test As Pen = New Pen(color_p, CSng(spess))

        For SharedIndex = 0 To UBound(x) - 1
            dx1 = CInt(Math.Ceiling(x(SharedIndex) * rs))
            dy1 = CInt(Math.Ceiling(y(SharedIndex) * rs))
            dx2 = CInt(Math.Ceiling(x(SharedIndex + 1) * rs))
            dy2 = CInt(Math.Ceiling(y(SharedIndex + 1) * rs))

            dg.DrawLine(color_test, dx1, dy1, dx2, dy2)
        Next


    End Sub


    ''' <summary>
    ''' Returns True when (x, y) lies inside the smaller angle at vertex (x2, y2) between the arms
    ''' to (x1, y1) and (x3, y3). Angles come from calc_ang_ass in degrees and are converted to
    ''' radians. on2 is the turn from the first arm to the second arm, and on3 is the turn from the
    ''' first arm to the point, each brought into 0 to 2 pi.
    ''' </summary>
    Function val_p_int_ang(ByVal x1, ByVal x2, ByVal x3, ByVal y1, ByVal y2, ByVal y3, ByVal x, ByVal y)
        Dim volore
        Dim pigreco As Double = 3.14159265358979

        Dim aa1 = calc_ang_ass(x1, x2, y1, y2)
        Dim aa2 = calc_ang_ass(x3, x2, y3, y2)
        Dim aa3 = calc_ang_ass(x, x2, y, y2)

        aa1 = (aa1 * pigreco) / 180
        aa2 = (aa2 * pigreco) / 180
        aa3 = (aa3 * pigreco) / 180


        Dim on1 = 0
        Dim on2 = aa2 - aa1
        Dim on3 = aa3 - aa1

        If on2 < 0 Then on2 = on2 + (2 * pigreco)
        If on3 < 0 Then on3 = on3 + (2 * pigreco)

        ' When the turn between the arms is under pi, the inside is the span before the second
        ' arm; otherwise it is the span after it, so the smaller angle is always chosen. With arms
        ' at 0 and 90 degrees, a point at 45 gives True. With arms at 0 and 270, a point at 300
        ' gives True and a point at 45 gives False.
        If on2 < pigreco Then
            If on3 < on2 Then volore = True
            If on3 >= on2 Then volore = False
        End If

        If on2 >= pigreco Then
            If on3 < on2 Then volore = False
            If on3 >= on2 Then volore = True
        End If

        Return volore

    End Function

    ''' <summary>
    ''' Like val_p_int_ang, but without choosing the smaller angle. The inside is always the turn
    ''' from the first arm to the second in the calc_ang_ass direction, counterclockwise on screen,
    ''' even when that turn exceeds 180 degrees. Points farther than dist from the vertex give
    ''' False, while a point exactly dist away still counts as inside.
    ''' </summary>
    Function val_p_int_ang3(ByVal x1, ByVal x2, ByVal x3, ByVal y1, ByVal y2, ByVal y3, ByVal x, ByVal y, ByVal dist)
        Dim volore
        Dim pigreco As Double = 3.14159265358979

        Dim aa1 = calc_ang_ass(x1, x2, y1, y2)
        Dim aa2 = calc_ang_ass(x3, x2, y3, y2)
        Dim aa3 = calc_ang_ass(x, x2, y, y2)

        aa1 = (aa1 * pigreco) / 180
        aa2 = (aa2 * pigreco) / 180
        aa3 = (aa3 * pigreco) / 180


        Dim on1 = 0
        Dim on2 = aa2 - aa1
        Dim on3 = aa3 - aa1

        If on2 < 0 Then on2 = on2 + (2 * pigreco)
        If on3 < 0 Then on3 = on3 + (2 * pigreco)

        If on3 < on2 Then volore = True
        If on3 >= on2 Then volore = False

        Dim dist_test

        Dim dist_x = x - x2
        Dim dist_y = y - y2
        dist_test = Math.Sqrt(dist_x ^ 2 + dist_y ^ 2)

        If dist_test > dist Then volore = False


        Return volore

    End Function


    ''' <summary>
    ''' Tests whether (x, y) lies in the sector around (centrox, centroy) from iniz_ang to fin_ang,
    ''' both in calc_ang_ass degrees, and within dist of the centre. As in val_p_int_ang, the
    ''' smaller of the two spans between the angles is taken, so 350 and 10 select the 20-degree
    ''' span through 0.
    ''' </summary>
    Function val_p_int_ang2(ByVal centrox, ByVal centroy, ByVal iniz_ang, ByVal fin_ang, ByVal x, ByVal y, ByVal dist)
        Dim volore

        Dim df = MainForm.p
        pigreco = 3.14159265358979
        Dim aa1 = calc_ang_ass(x, centrox, y, centroy)
        Dim aa2 = (iniz_ang * pigreco) / 180
        Dim aa3 = (fin_ang * pigreco) / 180

        aa1 = (aa1 * pigreco) / 180


        Dim on1 = 0
        Dim on2 = aa3 - aa2
        Dim on3 = aa1 - aa2

        If on2 < 0 Then on2 = on2 + (2 * pigreco)
        If on3 < 0 Then on3 = on3 + (2 * pigreco)

        If on2 < pigreco Then
            If on3 < on2 Then volore = True
            If on3 >= on2 Then volore = False
        End If

        If on2 >= pigreco Then
            If on3 < on2 Then volore = False
            If on3 >= on2 Then volore = True
        End If

        Dim dist_test

        Dim dist_x = x - centrox
        Dim dist_y = y - centroy
        dist = dist
        dist_test = Math.Sqrt(dist_x ^ 2 + dist_y ^ 2)


        If dist_test > dist Then volore = False


        Return volore

    End Function


    ''' <summary>
    ''' Tests (x, y) against a sector given as a start angle and a sweep in the clockwise convention
    ''' of calc_ang_ass_nuova and p_sett_circ2, so a sector drawn from ang_s and amp can be tested
    ''' with the same values. The point's angle is moved into 0 to 360 and must lie strictly between
    ''' iniz_ang and iniz_ang + amp, so a point exactly on an edge is outside.
    ''' </summary>
    Function val_p_int_ang2_nuova(ByVal centrox, ByVal centroy, ByVal iniz_ang, ByVal amp, ByVal x, ByVal y, ByVal dist)
        Dim volore

        Dim df = MainForm.p
        pigreco = 3.14159265358979
        Dim ang_test = calc_ang_ass_nuova(x, centrox, y, centroy)



        Dim ang_s, ang_end

        ang_s = iniz_ang
        ang_end = iniz_ang + amp

        Dim nuovo_ang_a = ang_test
        Dim nuovo_ang_b = ang_s
        Dim nuovo_ang_c = ang_end


        If ang_test < 0 Then
            nuovo_ang_a = ang_test + 360

        End If


        Dim t_ang As Single

        If nuovo_ang_a < nuovo_ang_c And nuovo_ang_a > nuovo_ang_b Then
            t_ang = 1

        End If

        If t_ang = 1 Then
            volore = True

        End If

        Dim dist_test
        Dim dist_x = x - centrox
        Dim dist_y = y - centroy
        dist_test = Math.Sqrt(dist_x ^ 2 + dist_y ^ 2)


        ' The result has three states. It is True inside the sector and within dist, and False
        ' inside the angle but beyond dist. It is Nothing when the angle test failed, which a
        ' comparison with True treats as not inside.
        If dist_test > dist And t_ang = 1 Then volore = False


        Return volore

    End Function

    ''' <summary>
    ''' Returns the angle at vertex (x2, y2), turning from the arm to (x1, y1) to the arm to (x3,
    ''' y3) in the calc_ang_ass direction, counterclockwise on screen, from 0 up to 360. For
    ''' example, arms at 350 and 10 degrees give 370 - 350 = 20, and coincident arms give 0.
    ''' </summary>
    Function calcola_ang(ByVal x1, ByVal x2, ByVal x3, ByVal y1, ByVal y2, ByVal y3)

        Dim pigreco As Double = 3.14159265358979

        Dim aa1 = calc_ang_ass(x1, x2, y1, y2)
        Dim aa2 = calc_ang_ass(x3, x2, y3, y2)

        If aa2 < aa1 Then aa2 = aa2 + 360
        Return aa2 - aa1


    End Function

    ''' <summary>
    ''' Returns the distance between the two points rounded down by Int. For example, (0, 0) to (3,
    ''' 5) is about 5.83 and is returned as 5.
    ''' </summary>
    Function calc_dist_a_b(ByVal ax, ByVal ay, ByVal bx, ByVal by)

        Dim px = (bx - ax) ^ 2 + (by - ay) ^ 2
        Dim py As Double = Math.Sqrt(px)
        Dim pk = Int(py)
        Return pk

    End Function


    ''' <summary>
    ''' Uses the same quadrant rules as calc_ang_ass, then turns the result into a bearing clockwise
    ''' from straight up. A point above (x2, y2) gives 0, one to the right gives 90, one below gives
    ''' 180, and one to the left gives 270.
    ''' </summary>
    Function calc_ang_ass2(ByVal p1x, ByVal p2x, ByVal p1y, ByVal p2y)

        Dim tang2 As Double
        Dim pigreco As Double = 3.14159265358979

        If p1x - p2x <> 0 Then

            tang2 = Math.Atan(Math.Abs(p1y - p2y) / Math.Abs(p1x - p2x))

        Else
            tang2 = Math.Atan(Math.Abs(p1y - p2y) / 0.000000001)


        End If

        If p1x - p2x >= 0 And p1y - p2y <= 0 Then
            calc_ang_ass2 = tang2

        End If
        If p1x - p2x < 0 And p1y - p2y <= 0 Then
            calc_ang_ass2 = (pigreco / 2) + ((pigreco / 2) - tang2)

        End If
        If p1x - p2x < 0 And p1y - p2y > 0 Then
            calc_ang_ass2 = pigreco + tang2

        End If
        If p1x - p2x >= 0 And p1y - p2y > 0 Then
            calc_ang_ass2 = ((pigreco / 2) * 3) + ((pigreco / 2) - tang2)

        End If

        Dim cca = (calc_ang_ass2 * 180) / pigreco
        Dim ccb = 90 - cca
        If ccb < 0 Then
            ccb = ccb + 360

        End If


        Return ccb


    End Function


    ''' <summary>
    ''' Returns the direction of (p1x, p1y) seen from (p2x, p2y) in degrees from 0 up to 360,
    ''' counterclockwise as seen on screen, because a smaller y counts as up. tang2 is the acute
    ''' angle with the x axis, and each quadrant case turns it into the full angle. A point straight
    ''' above gives 90, one straight below gives 270, and coincident points give 0.
    ''' </summary>
    Function calc_ang_ass(ByVal p1x, ByVal p2x, ByVal p1y, ByVal p2y)

        Dim tang2 As Double
        Dim pigreco As Double = 3.14159265358979

        If p1x - p2x <> 0 Then

            tang2 = Math.Atan(Math.Abs(p1y - p2y) / Math.Abs(p1x - p2x))

        Else
            ' A zero x difference is replaced by a tiny divisor. A purely vertical offset then
            ' gives about pi/2, and coincident points give 0 rather than the NaN of 0 / 0.
            tang2 = Math.Atan(Math.Abs(p1y - p2y) / 0.000000001)


        End If

        If p1x - p2x >= 0 And p1y - p2y <= 0 Then
            calc_ang_ass = tang2

        End If
        If p1x - p2x < 0 And p1y - p2y <= 0 Then
            calc_ang_ass = (pigreco / 2) + ((pigreco / 2) - tang2)

        End If
        If p1x - p2x < 0 And p1y - p2y > 0 Then
            calc_ang_ass = pigreco + tang2

        End If
        If p1x - p2x >= 0 And p1y - p2y > 0 Then
            calc_ang_ass = ((pigreco / 2) * 3) + ((pigreco / 2) - tang2)

        End If

        Dim cca = (calc_ang_ass * 180) / pigreco


        Return cca


    End Function


    ''' <summary>
    ''' Returns the direction from (p2x, p2y) to (p1x, p1y) using Atan2, in degrees from -180 to
    ''' 180. Because screen y grows downward, positive angles turn clockwise: a point directly below
    ''' gives 90, one directly above gives -90, and coincident points give 0.
    ''' </summary>
    Function calc_ang_ass_nuova(ByVal p1x, ByVal p2x, ByVal p1y, ByVal p2y)

        Dim x2 As Double = p2x
        Dim y2 As Double = p2y
        Dim x1 As Double = p1x
        Dim y1 As Double = p1y

        Dim ux As Double = x1 - x2 ' Delta origine asse x
        Dim uy As Double = y1 - y2 ' Delta origine asse y
        Dim angolo_rad As Double = Math.Atan2(uy, ux) ' Arcotangente 2

        Dim angolo_grad As Double = angolo_rad * (180 / Math.PI)
        Return angolo_grad

    End Function

    ''' <summary>
    ''' Draws a marked angle with all values multiplied by HeightScale. It fills a sector of radius
    ''' raggio in color_a, then draws the outline of radius lung_ang in color_b, then redraws the
    ''' same arc in the background colour of MainForm.p, so only the two straight arms of the
    ''' outline stay visible. The erasing arc must come after the outline. Angles are a start and a
    ''' sweep in GDI+ degrees.
    ''' </summary>
    Function DrawAngleGraphic(ByVal x, ByVal y, ByVal raggio, ByVal lung_ang, ByVal spess, ByVal color_a, ByVal color_b, ByVal iniz_ang, ByVal ampiezza)

        Dim df As Graphics = MainForm.p.CreateGraphics
        Dim x_G = x * HeightScale
        Dim y_G = y * HeightScale
        Dim raggio_R = raggio * HeightScale

        Dim color_a_R As New SolidBrush(color_a)

        Dim iniz_ang_R As Single = iniz_ang
        Dim ampiezza_R As Single = ampiezza

        df.FillPie(color_a_R, CSng((x_G - raggio_R)), CSng((y_G - raggio_R)), CSng(raggio_R * 2), CSng(raggio_R * 2), iniz_ang_R, ampiezza_R)


        Dim color_b_R As New Color
        color_b_R = color_b
        Dim color_test_R As Pen = New Pen(color_b_R, CSng(spess))

        x_G = x * HeightScale
        y_G = y * HeightScale
        raggio_R = lung_ang * HeightScale

        iniz_ang_R = iniz_ang
        ampiezza_R = ampiezza

        df.DrawPie(color_test_R, CSng((x_G - raggio_R)), CSng((y_G - raggio_R)), CSng(raggio_R * 2), CSng(raggio_R * 2), iniz_ang_R, ampiezza_R)

        Dim color_test_R_3 As Pen = New Pen(MainForm.p.BackColor, CSng(spess))

        x_G = x * HeightScale
        y_G = y * HeightScale
        raggio_R = lung_ang * HeightScale

        iniz_ang_R = iniz_ang
        ampiezza_R = ampiezza
        df.DrawArc(color_test_R_3, CSng((x_G - raggio_R)), CSng((y_G - raggio_R)), CSng(raggio_R * 2), CSng(raggio_R * 2), iniz_ang_R, ampiezza_R)

    End Function


    ''' <summary>
    ''' Same layered drawing as DrawAngleGraphic, built from p_sett_circ_pieno, p_sett_circ_vuoto
    ''' and p_arco. Positions therefore use rs and RPV, and the angle runs from iniz_ang to fin_ang.
    ''' </summary>
    Function DrawAngle(ByVal x, ByVal y, ByVal raggio, ByVal lung_ang, ByVal spess, ByVal color_a, ByVal color_b, ByVal iniz_ang, ByVal fin_ang, ByVal etich_gradi, ByVal car)

        Dim x_ = x
        Dim y_ = y
        Dim raggio_ = raggio
        Dim color_a_ = color_a
        Dim iniz_ang_ = iniz_ang
        Dim fin_ang_ = fin_ang



        Call p_sett_circ_pieno(x_, y_, raggio_, color_a_, iniz_ang_, fin_ang_)


        x_ = x
        y_ = y
        raggio_ = lung_ang
        color_a_ = color_b
        iniz_ang_ = iniz_ang
        fin_ang_ = fin_ang
        Dim spess_ = spess

        Call p_sett_circ_vuoto(x_, y_, raggio_, color_a_, iniz_ang_, fin_ang_, spess_)

        x_ = x
        y_ = y
        raggio_ = lung_ang
        color_a_ = MainForm.p.BackColor
        iniz_ang_ = iniz_ang
        fin_ang_ = fin_ang
        spess_ = spess

        Call p_arco(x_, y_, raggio_, color_a_, iniz_ang_, fin_ang_, spess_)


        ' When etich_gradi is True, the label MainForm.ang is placed at the top-left corner of
        ' MainForm.p and shows the span; for example, 30 to 75 shows "45 gradi". Its font size is
        ' car scaled by HeightScale.
        If etich_gradi = True Then

            MainForm.ang.Font = New Font("arial", CSng(car * HeightScale), FontStyle.Bold)
            MainForm.ang.Text = CStr((fin_ang_ - iniz_ang_) & " gradi")
            MainForm.ang.Left = MainForm.p.Left
            MainForm.ang.Top = MainForm.p.Top
            MainForm.ang.Visible = True

            MainForm.ang.BringToFront()

        End If


    End Function


    ''' <summary>
    ''' Same as DrawAngle without the erasing arc, so the curved edge of the outline stays visible.
    ''' p_cerchio_sett relies on this to outline each slice.
    ''' </summary>
    Function DrawAngleAlt(ByVal x, ByVal y, ByVal raggio, ByVal lung_ang, ByVal spess, ByVal color_a, ByVal color_b, ByVal iniz_ang, ByVal fin_ang, ByVal etich_gradi, ByVal car)


        Dim x_ = x
        Dim y_ = y
        Dim raggio_ = raggio
        Dim color_a_ = color_a
        Dim iniz_ang_ = iniz_ang
        Dim fin_ang_ = fin_ang


        Call p_sett_circ_pieno(x_, y_, raggio_, color_a_, iniz_ang_, fin_ang_)


        x_ = x
        y_ = y
        raggio_ = lung_ang
        color_a_ = color_b
        iniz_ang_ = iniz_ang
        fin_ang_ = fin_ang
        Dim spess_ = spess

        Call p_sett_circ_vuoto(x_, y_, raggio_, color_a_, iniz_ang_, fin_ang_, spess_)


        If etich_gradi = True Then

            MainForm.ang.Font = New Font("arial", CSng(car * HeightScale), FontStyle.Bold)
            MainForm.ang.Text = CStr((fin_ang_ - iniz_ang_) & " gradi")
            MainForm.ang.Left = MainForm.p.Left
            MainForm.ang.Top = MainForm.p.Top
            MainForm.ang.Visible = True

            MainForm.ang.BringToFront()

        End If


    End Function

    ''' <summary>
    ''' Shifts both angles back by 90 degrees so that 0 points straight up and angles still run
    ''' clockwise. It uses the helpers without RPV, so the sector is circular. The label still shows
    ''' fin_ang minus iniz_ang, which the shift does not change.
    ''' </summary>
    Function DrawAngleThird(ByVal x, ByVal y, ByVal raggio, ByVal lung_ang, ByVal spess, ByVal color_a, ByVal color_b, ByVal iniz_ang, ByVal fin_ang, ByVal etich_gradi, ByVal car)


        Dim x_ = x
        Dim y_ = y
        Dim raggio_ = raggio
        Dim color_a_ = color_a
        Dim iniz_ang_ = iniz_ang - 90
        Dim fin_ang_ = fin_ang - 90


        Call p_sett_circ_pieno_2(x_, y_, raggio_, color_a_, iniz_ang_, fin_ang_)


        x_ = x
        y_ = y
        raggio_ = lung_ang
        color_a_ = color_b
        iniz_ang_ = iniz_ang - 90
        fin_ang_ = fin_ang - 90
        Dim spess_ = spess

        Call p_sett_circ_vuoto_2(x_, y_, raggio_, color_a_, iniz_ang_, fin_ang_, spess_)


        If etich_gradi = True Then

            MainForm.ang.Font = New Font("arial", CSng(car * HeightScale), FontStyle.Bold)
            MainForm.ang.Text = CStr((fin_ang_ - iniz_ang_) & " gradi")
            MainForm.ang.Left = MainForm.p.Left
            MainForm.ang.Top = MainForm.p.Top
            MainForm.ang.Visible = True

            MainForm.ang.BringToFront()

        End If


    End Function

    ''' <summary>
    ''' Returns True when the clicked figure is closed within dx and its corner angles add up to a
    ''' simple polygon's total. The clicks end on a repeat of the first click, so N_PUNTI - 1
    ''' corners are counted. Measured on the inside, n corners sum to (n - 2) * 180; measured on the
    ''' outside, as when the figure is clicked the other way, they sum to 360 * n minus that. For
    ''' four corners the sums are 360 or 1080, each with 2 degrees of slack.
    ''' </summary>
    Function val_fig_polig(ByVal dx)
        Dim volore

        Dim dx_chiusa = val_fig_chiusa(dx)
        Dim somma_ang = calc_fig_somma_ang()
        Dim NUM_ang = (N_PUNTI - 1)

        Dim somma_ang_v = 180 * (NUM_ang - 2)

        Dim somma_ang_test = (360 * NUM_ang) - somma_ang_v

        Dim somma_ang_conf

        If dx_chiusa = True Then

            If Math.Abs(somma_ang - somma_ang_v) < 2 Or Math.Abs(somma_ang - somma_ang_test) < 2 Then
                somma_ang_conf = 2
            End If

        End If

        If somma_ang_conf = 2 Then volore = True
        If somma_ang_conf <> 2 Then volore = False


        Return volore
    End Function
    'verifica se una figura è chiusa
    Function val_fig_chiusa(ByVal dx)
        ' The last click is compared with the first on both x and y. A numeric N_PUNTI
        ' equal to Nothing means 0, so with no clicks the result is False.
        Dim volore
        Dim dx_chiusa

        If N_PUNTI <> Nothing Then
            ' The tolerance is strict and applies to each axis separately, forming a square box
            ' rather than a circle. With dx 10 and a first click at (100, 100), a last click at
            ' (108, 95) counts as closed, while one at (110, 100) does not.
            If Math.Abs(CLICCX(N_PUNTI - 1) - CLICCX(0)) < dx And Math.Abs(CLICCY(N_PUNTI - 1) - CLICCY(0)) < dx Then dx_chiusa = 2
        End If


        If dx_chiusa = 2 Then volore = True
        If dx_chiusa <> 2 Then volore = False

        Return volore
    End Function


    ''' <summary>
    ''' Adds up the corner angles from calc_fig_ang. The sum starts as Nothing, which the first
    ''' addition treats as 0.
    ''' </summary>
    Function calc_fig_somma_ang()
        Dim volore

        Dim VANG = calc_fig_ang()
        Dim SOMMA_ANG

        For SharedIndex = 0 To UBound(VANG)
            SOMMA_ANG = SOMMA_ANG + VANG(SharedIndex)
        Next


        volore = SOMMA_ANG

        Return volore
    End Function

    ''' <summary>
    ''' Returns the angle at each corner of the clicked figure, as calcola_ang measures it. The
    ''' final click, a repeat of the first, is dropped, and the first two clicks are appended again
    ''' so every corner has a previous and a next point. With five clicks P0 to P4, VX holds P0, P1,
    ''' P2, P3, P0, P1, and VANG holds the corners at P1, P2, P3 and P0, in that order.
    ''' </summary>
    Function calc_fig_ang()

        Dim NUM_ang = N_PUNTI - 1

        Dim VANG(NUM_ang - 1)
        Dim VX(N_PUNTI)
        Dim VY(N_PUNTI)

        For SharedIndex = 0 To N_PUNTI - 2
            VX(SharedIndex) = CLICCX(SharedIndex)
            VY(SharedIndex) = CLICCY(SharedIndex)
        Next

        VX(UBound(VX) - 1) = CLICCX(0)
        VX(UBound(VX)) = CLICCX(1)

        VY(UBound(VY) - 1) = CLICCY(0)
        VY(UBound(VY)) = CLICCY(1)

        For SharedIndex = 0 To UBound(VANG)
            Dim pb1X = VX(0 + SharedIndex)
            Dim pb1Y = VY(0 + SharedIndex)

            Dim pb2X = VX(1 + SharedIndex)
            Dim pb2Y = VY(1 + SharedIndex)


            Dim pb3X = VX(2 + SharedIndex)
            Dim pb3Y = VY(2 + SharedIndex)


            VANG(SharedIndex) = calcola_ang(pb1X, pb2X, pb3X, pb1Y, pb2Y, pb3Y)

        Next

        Return VANG

    End Function

    ''' <summary>
    ''' Returns True for a closed polygon that is convex, False for a closed polygon that is not,
    ''' and 3 when val_fig_polig rejects the figure, so callers must tell three outcomes apart.
    ''' </summary>
    Function val_fig_polig_conv(ByVal dx)
        Dim volore
        Dim dx_rit

        Dim dx_pos = val_fig_polig(dx)

        Dim VANG = calc_fig_ang()

        Dim contr
        Dim contr_neg

        If dx_pos = True Then
            For SharedIndex = 0 To UBound(VANG)
                If VANG(SharedIndex) <= 180 Then
                    contr = contr + 1
                End If
                If VANG(SharedIndex) >= 180 Then contr_neg = contr_neg + 1
            Next


            ' Convex when every angle is 180 or less or every angle is 180 or more: a straight angle
            ' counts on both sides. The second case covers a convex figure clicked in the other
            ' direction, whose angles were measured on the outside.
            If contr = UBound(VANG) + 1 Or contr_neg = UBound(VANG) + 1 Then

                dx_rit = 2

            End If
        End If

        If dx_rit = 2 Then
            volore = True
        End If


        If dx_rit <> 2 And dx_pos = True Then

            volore = False

        End If


        If dx_rit <> 2 And dx_pos = False Then


            volore = 3

        End If


        Return volore
    End Function

    ''' <summary>
    ''' Draws a grid of rig_ret rows and col_ret columns of cells, each larg_c wide and alt_c high,
    ''' starting from (x, y) as the bottom-left corner and growing upward. All values are multiplied
    ''' by HeightScale. For example, rig_ret 2, col_ret 3, larg_c 10 and alt_c 5 at (0, 20) give
    ''' horizontal lines at y 20, 15 and 10 running from x 0 to 30, and vertical lines at x 0, 10,
    ''' 20 and 30 running from y 20 up to 10.
    ''' </summary>
    Sub p_reticolo(ByVal x, ByVal y, ByVal larg_c, ByVal alt_c, ByVal rig_ret, ByVal col_ret, ByVal rig, ByVal col, ByVal color_a, ByVal spess)

        Dim dr = MainForm.p.CreateGraphics
        Dim li_x As Object
        Dim li_y As Object
        Dim tratto
        Dim ls_x As Object
        Dim ls_y As Object
        Dim l_tratto

        Dim color_a_ As New Color
        color_a_ = color_a
        Dim color_test As Pen = New Pen(color_a_, CSng(spess))

        tratto = larg_c * col_ret


        For SharedIndex = 0 To CInt(rig_ret)

            li_x = x
            li_y = y - alt_c * SharedIndex

            ls_x = x + tratto
            ls_y = y - alt_c * SharedIndex

            dr.DrawLine(color_test, CInt(li_x * HeightScale), CInt(li_y * HeightScale), CInt(ls_x * HeightScale), CInt(ls_y * HeightScale))

        Next

        l_tratto = alt_c * rig_ret

        For SharedIndex = 0 To CInt(col_ret)

            li_x = x + larg_c * SharedIndex
            li_y = y

            ls_x = x + larg_c * SharedIndex
            ls_y = y - l_tratto

            dr.DrawLine(color_test, CInt(li_x * HeightScale), CInt(li_y * HeightScale), CInt(ls_x * HeightScale), CInt(ls_y * HeightScale))

        Next
        color_test.Dispose()
        dr.Dispose()


    End Sub
    ''' <summary>
    ''' Returns True for a closed four-sided figure in which neither pair of opposite sides is
    ''' parallel. dx_dist is multiplied by rs before the closure test, while dx_gr is a tolerance in
    ''' degrees for the side directions.
    ''' </summary>
    Function val_fig_quadr_comune(ByVal dx_dist, ByVal dx_gr)
        Dim volore
        Dim dx_chiusa = val_fig_polig(dx_dist * rs)

        Dim n_solo_lati = N_PUNTI - 1
        Dim LX = CLICCX
        Dim LY = CLICCY

        ' The pairs are side P0-P1 against side P2-P3, and side P1-P2 against side P3-P4, where P4
        ' is the closing click. These checks read CLICCX(0) to CLICCX(4) before the number of
        ' sides is tested.
        Dim lati_par_a_b = val_lati_paralleli(LX(0), LY(0), LX(1), LY(1), LX(2), LY(2), LX(3), LY(3), dx_gr)
        Dim lati_par_c_d = val_lati_paralleli(LX(1), LY(1), LX(2), LY(2), LX(3), LY(3), LX(4), LY(4), dx_gr)

        Dim fig_quad_comune

        If dx_chiusa = True Then If n_solo_lati = 4 Then If lati_par_a_b = False Then If lati_par_c_d = False Then fig_quad_comune = True

        If fig_quad_comune = True Then volore = True
        If fig_quad_comune <> True Then volore = False


        Return volore
    End Function

    ''' <summary>
    ''' Compares the direction of segment 1-2 with the direction of segment 3-4, both from
    ''' calc_ang_ass. They count as parallel when the directions match within dx degrees or differ
    ''' by 180 within dx. Opposite sides of a figure clicked in order point opposite ways, so
    ''' directions 10 and 188 with dx 5 give True through the second test.
    ''' </summary>
    Function val_lati_paralleli(ByVal x1, ByVal y1, ByVal x2, ByVal y2, ByVal x3, ByVal y3, ByVal x4, ByVal y4, ByVal dx)

        Dim aa = calc_ang_ass(x1, x2, y1, y2)
        Dim ab = calc_ang_ass(x3, x4, y3, y4)
        Dim par_a_gr
        Dim volore

        If Math.Abs(aa - ab) < dx Then par_a_gr = True
        If par_a_gr <> True Then If Math.Abs(Math.Abs(aa - ab) - 180) < dx Then par_a_gr = True
        If par_a_gr = True Then volore = True
        If par_a_gr <> True Then volore = False


        Return volore

    End Function

    ''' <summary>
    ''' Returns True for a closed four-sided figure with exactly one pair of parallel opposite
    ''' sides. The next two checks reset the result when both pairs or neither pair are parallel.
    ''' </summary>
    Function val_fig_trap_comune(ByVal dx_dist, ByVal dx_gr)

        Dim volore
        Dim dx_chiusa = val_fig_polig(dx_dist * rs)

        Dim n_solo_lati = N_PUNTI - 1
        Dim LX = CLICCX
        Dim LY = CLICCY

        Dim lati_par_a_b = val_lati_paralleli(LX(0), LY(0), LX(1), LY(1), LX(2), LY(2), LX(3), LY(3), dx_gr)
        Dim lati_par_c_d = val_lati_paralleli(LX(1), LY(1), LX(2), LY(2), LX(3), LY(3), LX(4), LY(4), dx_gr)
        Dim fig_trap_comune

        If lati_par_a_b = True Or lati_par_c_d = True Then fig_trap_comune = True

        If lati_par_a_b = True And lati_par_c_d = True Then fig_trap_comune = False
        If lati_par_a_b = False And lati_par_c_d = False Then fig_trap_comune = False

        Dim fig_trap_com

        If dx_chiusa = True Then If n_solo_lati = 4 Then If fig_trap_comune = True Then fig_trap_com = True


        If fig_trap_com = True Then volore = True
        If fig_trap_com <> True Then volore = False


        Return volore

    End Function
    ''' <summary>
    ''' Returns True for a closed four-sided figure with both pairs of opposite sides parallel and a
    ''' first angle that passes the right-angle test below. VANG(0) is the corner at the second
    ''' click.
    ''' </summary>
    Function val_fig_parall_comune(ByVal dx_dist, ByVal dx_gr)
        Dim volore
        Dim dx_chiusa = val_fig_polig(dx_dist * rs)

        Dim VANG = calc_fig_ang()
        Dim n_solo_lati = N_PUNTI - 1
        Dim LX = CLICCX
        Dim LY = CLICCY

        Dim lati_par_a_b = val_lati_paralleli(LX(0), LY(0), LX(1), LY(1), LX(2), LY(2), LX(3), LY(3), dx_gr)
        Dim lati_par_c_d = val_lati_paralleli(LX(1), LY(1), LX(2), LY(2), LX(3), LY(3), LX(4), LY(4), dx_gr)

        Dim ang1_font

        If Math.Abs(VANG(0) - 90) > dx_gr Then ang1_font = True
        If ang1_font <> True Then If Math.Abs(VANG(0) - 270) > dx_gr Then ang1_font = True

        Dim fig_parall_comune

        If dx_chiusa = True Then If n_solo_lati = 4 Then If lati_par_a_b = True Then If lati_par_c_d = True Then If ang1_font = True Then fig_parall_comune = True

        If fig_parall_comune = True Then volore = True
        If fig_parall_comune <> True Then volore = False


        Return volore

    End Function

    ''' <summary>
    ''' Returns True for a closed four-sided figure in two cases. The first three corners must all
    ''' be within dx_gr of 90, or all within dx_gr of 270 when measured on the outside. The first
    ''' two sides must also differ in length by more than dx_lung, so a square is not reported here;
    ''' for example, sides of 100 and 60 with dx_lung 5 pass.
    ''' </summary>
    Function val_fig_rett_comune(ByVal dx_dist, ByVal dx_gr, ByVal dx_lung)
        Dim volore
        Dim dx_chiusa = val_fig_polig(dx_dist * rs)

        Dim VANG = calc_fig_ang()
        Dim n_solo_lati = N_PUNTI - 1


        Dim ang1_font

        If Math.Abs(VANG(0) - 90) < dx_gr Then If Math.Abs(VANG(1) - 90) < dx_gr Then If Math.Abs(VANG(2) - 90) < dx_gr Then ang1_font = True
        If ang1_font <> True Then If Math.Abs(VANG(0) - 270) < dx_gr Then If Math.Abs(VANG(1) - 270) < dx_gr Then If Math.Abs(VANG(2) - 270) < dx_gr Then ang1_font = True

        ' Side lengths are truncated with Int. They are P0 to P1 and P1 to P2, the two sides that
        ' meet at the second click.
        Dim l_1 = Int(Math.Sqrt((CLICCX(1) - CLICCX(0)) ^ 2 + (CLICCY(1) - CLICCY(0)) ^ 2))
        Dim l_2 = Int(Math.Sqrt((CLICCX(2) - CLICCX(1)) ^ 2 + (CLICCY(2) - CLICCY(1)) ^ 2))

        Dim fig_rett_comune

        If dx_chiusa = True Then If n_solo_lati = 4 Then If ang1_font = True Then If Math.Abs(l_1 - l_2) > dx_lung Then fig_rett_comune = True

        If fig_rett_comune = True Then volore = True
        If fig_rett_comune <> True Then volore = False


        Return volore

    End Function

    ''' <summary>
    ''' Uses the same corner test as val_fig_rett_comune, but the first two sides must differ by
    ''' less than dx_lung. Sides of 100 and 98 with dx_lung 5 pass, while a difference of exactly
    ''' dx_lung matches neither this test nor the rectangle test.
    ''' </summary>
    Function val_fig_quadrato(ByVal dx_dist, ByVal dx_gr, ByVal dx_lung)
        Dim volore
        Dim dx_chiusa = val_fig_polig(dx_dist * rs)

        Dim VANG = calc_fig_ang()
        Dim n_solo_lati = N_PUNTI - 1

        Dim ang1_font

        If Math.Abs(VANG(0) - 90) < dx_gr Then If Math.Abs(VANG(1) - 90) < dx_gr Then If Math.Abs(VANG(2) - 90) < dx_gr Then ang1_font = True
        If ang1_font <> True Then If Math.Abs(VANG(0) - 270) < dx_gr Then If Math.Abs(VANG(1) - 270) < dx_gr Then If Math.Abs(VANG(2) - 270) < dx_gr Then ang1_font = True

        Dim l_1 = Int(Math.Sqrt((CLICCX(1) - CLICCX(0)) ^ 2 + (CLICCY(1) - CLICCY(0)) ^ 2))
        Dim l_2 = Int(Math.Sqrt((CLICCX(2) - CLICCX(1)) ^ 2 + (CLICCY(2) - CLICCY(1)) ^ 2))

        Dim fig_quadrato

        If dx_chiusa = True Then If n_solo_lati = 4 Then If ang1_font = True Then If Math.Abs(l_1 - l_2) < dx_lung Then fig_quadrato = True

        If fig_quadrato = True Then volore = True
        If fig_quadrato <> True Then volore = False


        Return volore

    End Function

    ''' <summary>
    ''' Splits a circle into n_sett equal slices drawn by DrawAngleAlt, each with a black outline
    ''' one unit beyond ragg and no label. Slice k covers (k - 1) to k times 360 / n_sett, so n_sett
    ''' 4 gives 0-90, 90-180 and so on.
    ''' </summary>
    Function p_cerchio_sett(ByVal cx, ByVal cy, ByVal ragg, ByVal n_sett, ByVal n_sett_color)
        Dim ang_c = 360 / n_sett
        Dim col_cerch


        For SharedIndex = 1 To n_sett

            ' Choose picks each slice's colour by its number from a fixed list of ten. Slices
            ' numbered above n_sett_color are white, so n_sett 4 with n_sett_color 2 colours the
            ' first two slices yellow and magenta and leaves the other two white.
            col_cerch = Choose(SharedIndex, Color.Yellow, Color.Magenta, Color.Red, Color.Cyan, Color.GreenYellow, Color.Blue, Color.Red, Color.Gray, Color.Green, Color.Orange)
            If SharedIndex > n_sett_color Then col_cerch = Color.White
            Call DrawAngleAlt(cx, cy, ragg, ragg + 1, 1, col_cerch, Color.Black, (ang_c * (SharedIndex - 1)), (ang_c * (SharedIndex)), False, 14)

        Next


    End Function

    ''' <summary>
    ''' Same slicing as p_cerchio_sett, but through DrawAngleThird, so the first slice starts
    ''' straight up and the circle is not stretched by RPV.
    ''' </summary>
    Function p_cerchio_sett_2(ByVal cx, ByVal cy, ByVal ragg, ByVal n_sett, ByVal n_sett_color)
        Dim ang_c = 360 / n_sett
        Dim col_cerch


        For SharedIndex = 1 To n_sett

            col_cerch = Choose(SharedIndex, Color.Yellow, Color.Magenta, Color.Red, Color.Cyan, Color.GreenYellow, Color.Blue, Color.Red, Color.Gray, Color.Green, Color.Orange)
            If SharedIndex > n_sett_color Then col_cerch = Color.White
            Call DrawAngleThird(cx, cy, ragg, ragg + 1, 1, col_cerch, Color.Black, (ang_c * (SharedIndex - 1)), (ang_c * (SharedIndex)), False, 14)


        Next


    End Function

    ''' <summary>
    ''' Sizes and shows the drawing surface p: height and top scale by HeightScale, width and left by
    ''' rs. bordo True gives a single-line border, False none.
    ''' </summary>
    Sub p_p(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal back_c, ByVal bordo)
        With MainForm.p
            .Height = alt * HeightScale
            .Width = larg * rs
            .Left = x * rs
            .Top = y * HeightScale
            .BackColor = back_c
            If bordo = True Then .BorderStyle = BorderStyle.FixedSingle Else .BorderStyle = BorderStyle.None
            .Visible = True
        End With
        Application.DoEvents() ' the sheet's pending paint runs now, not over the figure drawn next
    End Sub

End Module
