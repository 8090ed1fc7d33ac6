''' <summary>
''' Draws a jug or a bottle outline straight onto the main form and animates liquid rising in it as
''' the user clicks full cup images. p_recip1 and p_recip1_bott draw the outlines and save their
''' arguments in the shared RECIP_ values. The att_travaso routines read those values back to place
''' the liquid ellipses and to redraw the outline over the fill on each tick. Each att_travaso
''' routine is a state machine on the shared sotto_es, with static locals carrying data between
''' calls: state 1 marks the chosen pt controls full, state 2 waits for a click on one, state 3
''' raises the level on timer events until a target, and state 4 waits for the inizio event before
''' calling fine. An outline routine must therefore run before state 1 of the animation that reads
''' its values.
''' </summary>
Module prep_recip
    ''' <summary>
    ''' Draws an open jug scaled by HeightScale. The base is the lower half of an ellipse whose height
    ''' is 0.4 of its width, the rim is a full ellipse alt higher, and two vertical sides join them.
    ''' With x=100, y=300, r=20 and HeightScale=1 the base arc box is 80, 292, 40, 16.
    ''' </summary>
    Public Sub p_recip1(x, y, r, alt, spess, color_a)
        Dim px As Integer
        Dim py As Integer
        Dim rx As Integer
        Dim a As Single
        Dim b As Single
        Dim rapp
        Dim dia
        Dim diay
        Dim xx As Single
        Dim yy As Single
        ' rx, px and py are Integer, so the scaled values are rounded here, and dia and diay
        ' inherit that rounding.
        rx = r * HeightScale
        px = (x - r) * HeightScale
        ' Subtracting 0.4r puts the box top where the 0.8r-high ellipse is centred on y, so the
        ' side lines drawn later start at the ends of its horizontal diameter.
        py = (y - r * 0.4) * HeightScale
        dia = 2 * rx
        diay = CInt(dia * 0.4)
        a = 0
        ' GDI+ measures angles clockwise from the positive x axis with y pointing down, so a 0 to
        ' 180 sweep draws only the lower, front half of the base.
        b = 180
        Dim g As Graphics
        g = MainForm.CreateGraphics
        Dim pn As Pen
        Dim col As Color
        col = New Color
        col = color_a
        pn = New Pen(col, spess)
        g.DrawArc(pn, px, py, dia, diay, a, b)
        px = (x - r) * HeightScale
        ' The rim uses the same box lifted by alt*HeightScale with a full 360 sweep; with the
        ' summary's values and alt=200 the box is 80, 92, 40, 16.
        py = ((y - r * 0.4) * HeightScale) - (alt * HeightScale)
        dia = 2 * rx
        diay = CInt(dia * 0.4)
        a = 0
        b = 360
        g.DrawArc(pn, px, py, dia, diay, a, b)
        rapp = 0.4
        Dim br1x, br1y
        br1x = CInt((x - r) * HeightScale)
        br1y = CInt((y - r * rapp) * HeightScale)
        dia = 2 * rx
        diay = CInt(dia * rapp)
        Dim bsb As SolidBrush
        bsb = New SolidBrush(Color.MediumAquamarine)

        xx = (x * HeightScale) - (r * HeightScale)
        yy = (y * HeightScale)
        col = color_a
        pn.Dispose()
        pn = New Pen(col, spess)
        ' The left side runs from the base ellipse's left end at y*HeightScale up to the rim's
        ' left end, alt*HeightScale higher.
        g.DrawLine(pn, xx, yy, (x * HeightScale) - (r * HeightScale), (y * HeightScale) - (alt * HeightScale))

        xx = (x * HeightScale) + (r * HeightScale)
        yy = (y * HeightScale)
        col = color_a
        pn.Dispose()
        pn = New Pen(col, spess)
        g.DrawLine(pn, xx, yy, (x * HeightScale) + (r * HeightScale), (y * HeightScale) - (alt * HeightScale))
        pn.Dispose()
        bsb.Dispose()
        g.Dispose()

        ' Saving the arguments lets the att_travaso routines place the liquid and redraw this
        ' outline on every tick; RECIP_RAPP receives the 0.4 height ratio used for every ellipse.
        RECIP_X = x
        RECIP_Y = y
        RECIP_RAGGIO = r
        RECIP_ALT = alt
        RECIP_RAPP = rapp
        RECIP_SPESS = spess
        RECIP_COLOR_A = color_a
    End Sub
    ''' <summary>
    ''' Draws a bottle scaled by rs: the lower half of a wide base ellipse, a small mouth ellipse 4r
    ''' above y, two vertical body sides 2r long, and two slanted shoulders joining the side tops to
    ''' the mouth. It saves its arguments in the RECIP_ values, leaving RECIP_ALT untouched.
    ''' </summary>
    Public Sub p_recip1_bott(x, y, r, spess, color_a)
        Static px As Integer
        Static py As Integer
        Static rx
        Static rapp
        Static bertta
        Static gamma
        Dim x1 As Integer
        Dim y1 As Integer
        Dim dia As Integer
        Dim diay As Integer
        Dim dia2
        Dim xbott As Integer
        Dim ybott As Integer
        ' The Static locals are all reassigned before use here, so no value carries over from an
        ' earlier call.
        px = (x) * rs
        py = (y) * rs
        rx = r * rs
        rapp = 0.4

        bertta = pigreco
        gamma = pigreco * 2

        x1 = (px - rx)
        ' Unlike p_recip1, the box top is r above y, not 0.4r, so the ellipse centre sits 0.6r
        ' above y; with rs=1, x=90, y=330, r=40 the box is 50, 290, 80, 32, centred at 306.
        y1 = (py - rx)
        dia = 2 * rx
        diay = dia * 0.4
        bertta = 0
        gamma = 180
        Dim g As Graphics
        g = MainForm.CreateGraphics
        Dim col As Color
        col = New Color
        col = color_a
        Dim pn As Pen
        pn = New Pen(col, spess)
        g.DrawArc(pn, x1, y1, dia, diay, bertta, gamma)
        px = (x) * rs
        ' The mouth is centred on x, 4r above y, with radius r/4; with the same example values its
        ' box is 80, 160, 20, 8.
        py = (y * rs - (r * 4 * rs))
        rx = (r / 4) * rs
        rapp = 0.4 'i rettangoli sono alti 23 pixel di raggio 9 quindi 0.4
        x1 = (px - rx)
        y1 = (py - rx)
        dia = 2 * rx

        diay = dia * 0.4

        bertta = 0
        gamma = 360
        g.DrawArc(pn, x1, y1, dia, diay, bertta, gamma)


        'RIPETUTO PER STAB FILM
        rapp = 0.4
        px = (x) * rs
        py = (y) * rs
        ' Only y1 is used from this step: it is r minus spess above y, giving 293 in the example,
        ' and the side lines start 0.4r below it.
        rx = (r * rs) - (spess * rs)
        rapp = 0.4
        x1 = (px - rx)
        y1 = (py - rx)
        dia = 2 * rx
        diay = dia * rapp
        Dim bsb As SolidBrush
        bsb = New SolidBrush(Color.Yellow)

        dia2 = r * 4

        ' The left side sits at x-r and runs dia2/2, that is 2r, upward; in the example from
        ' (50,309) to (50,229).
        px = (x) * rs - (r * rs)
        py = y1 + (r * rs * rapp)
        xbott = (x) * rs - (r * rs)
        ybott = py - dia2 / 2 * rs
        col = color_a
        pn.Dispose()
        pn = New Pen(col, spess)
        g.DrawLine(pn, px, py, xbott, ybott)

        px = (x) * rs + (r * rs)
        py = y1 + (r * rs * rapp)
        xbott = (x) * rs + (r * rs)
        ybott = py - dia2 / 2 * rs
        col = color_a
        pn.Dispose()
        pn = New Pen(col, spess)
        g.DrawLine(pn, px, py, xbott, ybott)


        dia2 = r * 4
        px = (x) * rs - (r * rs)
        ' py still holds the right side's start, so this lifts it to the side tops; each shoulder
        ' ends r/4 from the centre and 4r+4 above y, in the example from (50,229) to (80,166).
        py = py - dia2 / 2 * rs
        xbott = (x) * rs - (r / 4) * rs
        ybott = (y * rs) - (dia2 * rs) - (4 * rs)
        col = color_a
        pn.Dispose()
        pn = New Pen(col, spess)
        g.DrawLine(pn, px, py, xbott, ybott)

        px = (x * rs) + (r * rs)
        ' py keeps the value set for the left shoulder, so both shoulders start at the same
        ' height.
        py = py
        xbott = (x * rs) + (r / 4) * rs
        ybott = (y * rs) - (dia2 * rs) - (4 * rs)
        col = color_a
        pn.Dispose()
        pn = New Pen(col, spess)
        g.DrawLine(pn, px, py, xbott, ybott)
        pn.Dispose()
        bsb.Dispose()
        g.Dispose()

        ' RECIP_ALT is not written here, so it keeps whatever value an earlier p_recip1 call left.
        RECIP_X = x
        RECIP_Y = y
        RECIP_RAGGIO = r
        RECIP_RAPP = rapp
        RECIP_SPESS = spess
        RECIP_COLOR_A = color_a
    End Sub
    ''' <summary>
    ''' quali is an array of pt indices used as cups; scroll is only passed on to p_inizio when the
    ''' last cup has been poured.
    ''' </summary>
    Public Sub att_travaso(quali, scroll)
        Static su, pien, sscroll, Squale, indy
        Dim j, tipo, indice, evento
        Select Case sotto_es
            Case 1
                ' State 1 runs once per exercise: it resets the cup count and starts the level at
                ' the base ellipse centre.
                sscroll = scroll
                Squale = quali
                su = pt
                pien = 0
                indy = (RECIP_Y * HeightScale)
                ' Only controls tagged piena can start a pour, and each is retagged vuota and
                ' hidden when used, so every cup pours at most once.
                For SharedIndex = 0 To UBound(Squale)
                    su(Squale(SharedIndex)).tag = "piena"
                Next
                ' The 50 ms interval is set now, but the timer is enabled only when a cup is
                ' clicked.
                MainForm.timer.Interval = 50
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                ' tipo, indice and evento come from memorizza, each selected by True in a
                ' different optional position; a pour starts only for an im mousedown on a control
                ' still tagged piena.
                tipo = memorizza(, , , , , , , , , , , True)
                indice = memorizza(, , , , , , , , True)
                evento = memorizza(, , , , , , , , , , , , , True)
                If tipo = "im" Then
                    If evento = "mousedown" Then
                        If su(indice).tag = "piena" Then
                            j = (indice)
                            ' pien counts the cups poured and sets the target level checked in
                            ' state 3.
                            pien = pien + 1
                            MainForm.timer.Enabled = True
                            su(indice).tag = "vuota"
                            su(indice).Visible = False
                            sotto_es = 3
                        End If
                    End If
                End If
            Case 3
                Dim c1, c2
                If memorizza(, , , , , , , , , , , True) = "timer" Then
                    ' Each tick paints the surface at the old level in the lighter colour, then
                    ' the surface 3 pixels higher in the darker one, so lighter ellipses stack
                    ' into a column capped by a darker surface.
                    c1 = Color.PaleTurquoise
                    c2 = Color.MediumTurquoise
                    Dim rapp As Object = 0.4 'i rettangoli sono alti 23 pixel di raggio 9 quindi 0.4
                    Dim xx = RECIP_X * HeightScale
                    Dim yy = indy
                    indy = indy - 3
                    Dim rr = RECIP_RAGGIO * HeightScale
                    rapp = RECIP_RAPP
                    Dim g As Graphics
                    g = MainForm.CreateGraphics
                    Dim ex, ey, ew, eh As Single
                    ' Both ellipses are centred on their level with the outline's ratio; with
                    ' RECIP_X=100, RECIP_RAGGIO=20, HeightScale=1 and level 300 the box is 80,
                    ' 292, 40, 16, matching the base arc.
                    ex = CInt(xx - rr)
                    ey = CInt(yy - rr * rapp)
                    ew = 2 * rr
                    eh = CInt(ew * rapp)
                    Dim bsb As SolidBrush
                    bsb = New SolidBrush(c1)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    ex = CInt(xx - rr)
                    ey = CInt(indy - rr * rapp)
                    ew = 2 * rr
                    eh = CInt(ew * rapp)
                    bsb = New SolidBrush(c2)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    g.Dispose()
                    ' The fills paint over the outline's lines, so it is redrawn after every tick
                    ' from the saved values.
                    p_recip1((RECIP_X), (RECIP_Y), (RECIP_RAGGIO), (RECIP_ALT), (RECIP_SPESS), (RECIP_COLOR_A))
                    ' Each cup raises the level by a tenth of the jug height. With alt=200 and
                    ' HeightScale=1 that is 20 pixels per cup, reached in 7 ticks of 3 pixels, the
                    ' last tick passing the mark by 1.
                    If indy <= (RECIP_Y * HeightScale) - (RECIP_ALT * HeightScale / 10 * pien) Then
                        MainForm.timer.Enabled = 0
                        sotto_es = 2
                    End If
                    ' The exercise ends only once the timer has stopped at a target and the count
                    ' equals the number of entries in quali.
                    If MainForm.timer.Enabled = 0 Then
                        If pien = UBound(Squale) + 1 Then
                            p_inizio(4, sscroll)
                        End If
                    End If
                End If
            Case 4
                ' State 4 ignores everything except the inizio event, which calls fine.
                If memorizza(, , , , , , , , , , , True) = "inizio" Then
                    fine()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Same state machine for the bottle from p_recip1_bott, scaled by rs and starting a pour on
    ''' mouseup; the surface keeps the body's width for seven cups and narrows along the shoulders
    ''' after that.
    ''' </summary>
    Public Sub att_travaso_bott(quali, scroll)
        Static su, pien, sscroll, Squale, idy, vols, indy, rapp, YK, k
        Dim j, tipo, indice, evento
        Select Case sotto_es
            Case 1
                sscroll = scroll
                Squale = quali
                su = pt
                pien = 0
                ' indy accumulates the shoulder narrowing, vols is the rise in pixels per tick and
                ' idy is the current level.
                indy = 0
                vols = 3
                idy = (RECIP_Y * rs)
                For SharedIndex = 0 To UBound(Squale)
                    su(Squale(SharedIndex)).tag = "piena"
                Next
                MainForm.timer.Interval = 50
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                tipo = memorizza(, , , , , , , , , , , True)
                indice = memorizza(, , , , , , , , True)
                evento = memorizza(, , , , , , , , , , , , , True)
                If tipo = "im" Then
                    If evento = "mouseup" Then
                        If su(indice).tag = "piena" Then
                            j = (indice)
                            pien = pien + 1
                            MainForm.timer.Enabled = True
                            su(indice).tag = "vuota"
                            su(indice).Visible = False
                            sotto_es = 3
                        End If
                    End If
                End If
            Case 3
                Dim c1, c2
                If memorizza(, , , , , , , , , , , True) = "timer" Then
                    c1 = Color.PaleTurquoise
                    c2 = Color.MediumTurquoise
                    rapp = 0.4 'i rettangoli sono alti 23 pixel di raggio 9 quindi rapp=0.4
                    Dim xx = RECIP_X * rs
                    Dim yy = idy
                    idy = idy - vols
                    Dim rr = RECIP_RAGGIO * rs

                    Dim sbott
                    sbott = RECIP_SPESS * rs
                    ' For the first seven cups the surface half-width is the inner radius rr minus
                    ' the wall thickness.
                    If pien <= 7 Then
                        k = rr - sbott
                        YK = rr - sbott
                    End If
                    ' From the eighth cup the surface narrows by 0.37*vols, 1.11 pixels, per tick;
                    ' since indy grows after k is set, from the second such tick YK equals the
                    ' previous tick's k, so the lighter ellipse matches the surface painted there
                    ' before.
                    If pien > 7 Then
                        k = rr - indy - sbott
                        YK = k + 0.37 * vols
                        indy = indy + 0.37 * vols
                    End If


                    rapp = RECIP_RAPP
                    Dim g As Graphics
                    g = MainForm.CreateGraphics
                    Dim ex, ey, ew, eh As Single
                    ' The top is YK above the level, not 0.4YK, the same placement as the base arc
                    ' in p_recip1_bott.
                    ex = CInt(xx - YK)
                    ey = CInt(yy - YK)
                    ew = CInt(2 * YK)
                    eh = CInt(ew * rapp)
                    Dim bsb As SolidBrush
                    bsb = New SolidBrush(c1)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    ex = CInt(xx - k)
                    ey = CInt(idy - k)
                    ew = CInt(2 * k)
                    eh = CInt(ew * rapp)
                    bsb = New SolidBrush(c2)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    g.Dispose()
                    p_recip1_bott((RECIP_X), (RECIP_Y), (RECIP_RAGGIO), (RECIP_SPESS), (RECIP_COLOR_A))

                    If pien <= 7 Then
                        ' The body height 2r is split into seven equal steps; with RECIP_RAGGIO=35
                        ' and rs=1 each cup rises 10 pixels, reached in 4 ticks of 3 that pass the
                        ' mark by 2.
                        If idy <= (RECIP_Y * rs) - (((RECIP_RAGGIO * 2 * rs) / 7) * pien) Then
                            MainForm.timer.Enabled = 0
                            sotto_es = 2
                        End If
                    End If

                    ' Cups eight to ten stop 2.4r, 3.1r and 4r above y, the last being the height
                    ' the mouth is drawn at.
                    If pien = 8 Then
                        If idy <= ((RECIP_Y - (RECIP_RAGGIO * 2) - (0.4 * (RECIP_RAGGIO)))) * rs Then
                            MainForm.timer.Enabled = 0
                            sotto_es = 2
                        End If
                    End If
                    If pien = 9 Then
                        If idy <= ((RECIP_Y - (RECIP_RAGGIO * 2) - (1.1 * (RECIP_RAGGIO)))) * rs Then
                            MainForm.timer.Enabled = 0
                            sotto_es = 2
                        End If
                    End If
                    If pien = 10 Then
                        If idy <= (RECIP_Y - (RECIP_RAGGIO * 4)) * rs Then
                            MainForm.timer.Enabled = 0
                            sotto_es = 2
                        End If
                    End If
                    If MainForm.timer.Enabled = 0 Then
                        If pien = UBound(Squale) + 1 Then
                            p_inizio(4, sscroll)
                        End If
                    End If
                End If
            Case 4
                If memorizza(, , , , , , , , , , , True) = "inizio" Then
                    fine()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Fills the bottle to the mouth from a single click with no cup count, showing the level in
    ''' LabelSlots(1) as a whole number of quanto units.
    ''' </summary>
    Public Sub att_travaso_bott2(quali, scroll, quanto)
        Static su, sscroll, Squale, quanto_rot, idy, vols, indy, j, YK, k
        Dim tipo, indice, evento
        Select Case sotto_es
            Case 1
                sscroll = scroll
                Squale = quali
                quanto_rot = quanto
                su = pt
                indy = 0
                vols = 3
                idy = (RECIP_Y * rs)
                For SharedIndex = 0 To UBound(Squale)
                    su(Squale(SharedIndex)).tag = "piena"
                Next
                MainForm.timer.Interval = 50
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                tipo = memorizza(, , , , , , , , , , , True)
                indice = memorizza(, , , , , , , , True)
                evento = memorizza(, , , , , , , , , , , , , True)
                If tipo = "im" Then
                    If evento = "mousedown" Then
                        If su(indice).tag = "piena" Then
                            j = (indice)
                            MainForm.timer.Enabled = True
                            su(indice).tag = "vuota"
                            su(indice).Visible = False
                            sotto_es = 3
                        End If
                    End If
                End If
            Case 3
                Dim c1, c2
                If memorizza(, , , , , , , , , , , True) = "timer" Then
                    c1 = Color.PaleTurquoise
                    c2 = Color.MediumTurquoise
                    Dim rapp
                    Dim xx = RECIP_X * rs
                    Dim yy = idy
                    idy = idy - vols
                    Dim rr = RECIP_RAGGIO * rs

                    Dim xxx = RECIP_SPESS * rs
                    Dim yyy = RECIP_Y * rs
                    ' While the level is below the body top, 2rr above the base, the width stays
                    ' at the inner radius; above it the surface narrows as in att_travaso_bott.
                    If idy >= (yyy - (rr * 2)) Then
                        YK = rr - xxx
                        k = rr - xxx
                    End If
                    If idy < (yyy - (rr * 2)) Then
                        k = rr - indy - xxx
                        YK = k + 0.37 * vols 'scarto forse perchè proporzionale alla grandezza che va a calare
                        indy = indy + 0.37 * vols
                    End If
                    rapp = RECIP_RAPP
                    Dim g As Graphics
                    g = MainForm.CreateGraphics
                    Dim ex, ey, ew, eh As Single
                    ex = CInt(xx - YK)
                    ey = CInt(yy - YK)
                    ew = CInt(2 * YK)
                    eh = CInt(ew * rapp)
                    Dim bsb As SolidBrush
                    bsb = New SolidBrush(c1)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    ex = CInt(xx - k)
                    ey = CInt(idy - k)
                    ew = CInt(2 * k)
                    eh = CInt(ew * rapp)
                    bsb = New SolidBrush(c2)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    g.Dispose()
                    ' yyy and rr go back to unscaled values here, so the label and stop test apply
                    ' rs themselves.
                    yyy = RECIP_Y
                    rr = RECIP_RAGGIO
                    ' The redraw uses fixed arguments, and p_recip1_bott stores them in the RECIP_
                    ' values, so fills after the first tick are placed from 90, 330, 50 and 3.
                    p_recip1_bott(90, 330, 50, 3, Color.Black)
                    ' The level is the rise divided by 4r*rs/quanto; with RECIP_Y=330,
                    ' RECIP_RAGGIO=50, rs=1 and quanto=10 a unit is 20 pixels, so a rise of 45
                    ' shows 2.
                    LabelSlots(1).text = Int((yyy * rs - idy) / (((rr * 4 * rs) / quanto_rot)))


                    ' The mouth level is 4r above y; with the values above, 3-pixel steps from 330
                    ' reach 129 after 67 ticks.
                    If idy <= (yyy - rr * 4) * rs Then
                        MainForm.timer.Enabled = 0
                        sotto_es = 2
                    End If

                    ' On stopping, the label is set to quanto exactly, replacing the truncated
                    ' value shown by the last tick.
                    If MainForm.timer.Enabled = 0 Then
                        LabelSlots(1).text = quanto_rot
                        p_inizio(4, sscroll)
                    End If
                End If
            Case 4
                If memorizza(, , , , , , , , , , , True) = "inizio" Then
                    fine()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Same as att_travaso, but the level rises 2 pixels per tick and LabelSlots(1) shows it as a
    ''' whole number of quanto units.
    ''' </summary>
    Public Sub att_travaso2(quali, scroll, quanto)
        Static su, pien, sscroll, Squale, quanto_rot, indy
        Dim j, tipo, indice, evento
        Select Case sotto_es
            Case 1
                sscroll = scroll
                Squale = quali
                quanto_rot = quanto
                su = pt
                pien = 0
                indy = (RECIP_Y * HeightScale)
                For SharedIndex = 0 To UBound(Squale)
                    su(Squale(SharedIndex)).tag = "piena"
                Next
                MainForm.timer.Interval = 50
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                tipo = memorizza(, , , , , , , , , , , True)
                indice = memorizza(, , , , , , , , True)
                evento = memorizza(, , , , , , , , , , , , , True)
                If tipo = "im" Then
                    If evento = "mousedown" Then
                        If su(indice).tag = "piena" Then
                            j = (indice)
                            pien = pien + 1
                            MainForm.timer.Enabled = True
                            su(indice).tag = "vuota"
                            su(indice).Visible = False
                            sotto_es = 3
                        End If
                    End If
                End If
            Case 3
                Dim c1, c2, rapp
                If memorizza(, , , , , , , , , , , True) = "timer" Then
                    c1 = Color.PaleTurquoise
                    c2 = Color.MediumTurquoise
                    rapp = 0.4 'i rettangoli sono alti 23 pixel di raggio 9 quindi 0.4
                    Dim xx = RECIP_X * HeightScale
                    Dim yy = indy
                    indy = indy - 2
                    Dim rr = RECIP_RAGGIO * HeightScale
                    rapp = RECIP_RAPP
                    Dim sspe = RECIP_SPESS * rs
                    Dim g As Graphics
                    g = MainForm.CreateGraphics
                    Dim ex, ey, ew, eh As Single
                    ex = CInt(xx - rr)
                    ey = CInt(yy - rr * rapp)
                    ew = 2 * rr
                    eh = CInt(ew * rapp)
                    Dim bsb As SolidBrush
                    bsb = New SolidBrush(c1)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    ex = CInt(xx - rr)
                    ey = CInt(indy - rr * rapp)
                    ew = 2 * rr
                    eh = CInt(ew * rapp)
                    bsb = New SolidBrush(c2)
                    g.FillEllipse(bsb, ex, ey, ew, eh)
                    bsb.Dispose()
                    g.Dispose()
                    p_recip1((RECIP_X), (RECIP_Y), (RECIP_RAGGIO), (RECIP_ALT), (RECIP_SPESS), (RECIP_COLOR_A))
                    ' With alt=100, HeightScale=1 and quanto=5 each unit is 20 pixels, so a rise of
                    ' 47 pixels shows 2.
                    LabelSlots(1).text = Int((RECIP_Y * HeightScale - indy) / ((RECIP_ALT * HeightScale) / quanto_rot))
                    ' Each cup raises the target by the full jug height, so one cup reaches the
                    ' rim; with alt=100 and HeightScale=1 that takes 50 ticks.
                    If indy <= (RECIP_Y * HeightScale) - (RECIP_ALT * HeightScale * pien) Then
                        MainForm.timer.Enabled = 0
                        sotto_es = 2
                    End If
                    If MainForm.timer.Enabled = 0 Then
                        If pien = UBound(Squale) + 1 Then
                            ' The label is set to quanto exactly when the last cup finishes,
                            ' replacing the truncated value.
                            LabelSlots(1).text = quanto_rot
                            p_inizio(4, sscroll)
                        End If
                    End If
                End If
            Case 4
                If memorizza(, , , , , , , , , , , True) = "inizio" Then
                    fine()
                End If
        End Select
    End Sub

    ' PROCEDURA PER FAR USCIRE LE BOCCHETTE DIRETTAMENTE A UNA ALTEZZA DIVERSA:
    Public Sub p_recip2(x, y, col, rig, grand, imm1, imm2, dist_or, dist_vert)
        '       disegnando le bocchette con le stesse dimensioni della ricombo
        '       le fa uscire direttamente per il massimo numero di rig e col.
        '       occorre che dist_vert non sia maggiore di distorizz anche se quella è la CASELLA
        '       UTILIZZATA PER ECCELLENZA POI LA SI PUO' CAMBIARE XKE COSI LA STESSA
        '       BOCCHETTA è ATTIVABILE DA N PUNTI.BASTA CHE LA DISTVERT SIA <= DISTORIZZ
        '       QUESTA SUB DEVE ESSERE CHIAMATA SUBITO PRIMA DI ATT_TRAVASO2 altrimenti i calcoli non funzionano

        Dim layer
        ' p_im2 receives a one-element Integer array, and a fresh one is made before each call so
        ' the two calls do not share it.
        layer = New Integer(0) {}
        Dim x2 = calc_posx(x, dist_or, rig, col)
        Dim y2 = calc_posy(y, dist_vert, rig, col)

        p_im2(x2, y2, imm1, {grand}, layer)
        layer = New Integer(0) {}

        ' The position is recomputed with the same arguments as for imm1.
        x2 = calc_posx(x, dist_or, rig, col)
        y2 = calc_posy(y, dist_vert, rig, col)

        p_im2(x2, y2, imm2, {grand}, layer)
        ' After both images are placed, pt(1) through pt(rig*col) are each moved to the top of
        ' their parent's z-order; indexing starts at 1.
        For SharedIndex = 1 To rig * col
            pt(SharedIndex).BringToFront()
        Next
    End Sub
End Module
