''' <summary>
''' Builds fraction exercises out of coloured strips and tablets, then checks the pupil's colouring.
''' The p_ procedures lay out labels through prep_la, prep_tx and prep_sh. They then paint a given
''' share of the resulting cells in Line2Cells or l3_t. The two att_ procedures are driven by the
''' global sotto_es: stage 1 copies their arguments into the module fields and shows the OK button,
''' stage 2 handles mouse events and the OK press read back from ExerciseEngine.memorizza, and stage
''' 3 waits for "inizio" to end the exercise. Stage 2 reads the same cell arrays the p_ procedures
''' filled, so the index ranges passed in must cover the slots the layout used.
''' </summary>
Module prep_fraz
    ''' <summary>
    ''' State kept between the stages of the att_ procedures: rg..rj belong to
    ''' att_tavolette_dec_colora_ok, and rk..rq belong to att_strisce_fraz60_ok. Stage 1 sets them
    ''' and stage 2 reads them on later calls.
    ''' </summary>
    Dim rg, rh, ri, rj, rk, rl, rm, rn, ro, rp, rq

    ''' <summary>
    ''' Lays out rig rows of ten equal slots, then resizes the first n_parti(row) slots of each row
    ''' so they split the full width larg into that many parts. Finally it colours the first
    ''' numer(row) of those parts with color_fr.
    ''' </summary>
    Public Sub p_strisce_fraz(ByVal x, ByVal y, ByVal rig, ByVal alt, ByVal larg, ByVal dist, ByVal n_parti, ByVal numer, ByVal color_str, ByVal color_fr)
        Dim l2_t1(rig * 10 - 1) As Object
        Dim ass(), quan(), c2, n2, x2, y2
        Dim dt_nl2, ds_nl2, pn_nl2, col_nl2
        Dim r, s
        ass = {alt}
        quan = {larg / 10}
        x2 = ExerciseEngine.calc_posx(x, quan(0) - 1, rig, 10)
        y2 = ExerciseEngine.calc_posy(y, dist, rig, 10)
        dt_nl2 = l2_t1
        For SharedIndex = 0 To UBound(dt_nl2)
            dt_nl2(SharedIndex) = ""
        Next
        ds_nl2 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        c2 = {2}
        n2 = {1}
        col_nl2 = {color_str}
        pn_nl2 = {Color.Black}
        prep_la.ApplyLabelLayoutWithText(ass, quan, dt_nl2, x2, y2, ds_nl2, c2, n2, col_nl2, pn_nl2)

        ' rig*10+1-rig*10 is always 1, so the cell of part b in a row is (row-1)*10+b. Row 2, part
        ' 3 is therefore slot 13.
        r = rig * 10 + 1 - rig * 10
        s = rig * 10
        For SharedIndex = 1 To rig
            For b = 1 To n_parti(SharedIndex - 1)
                ' Each part gets width rs*larg/n and starts n-ths of the width apart, with 2 added
                ' so neighbours overlap. For example, with rs 1, larg 200 and n 4, the parts are
                ' 52 wide at x, x+50, x+100 and x+150.
                Line2Cells((SharedIndex - 1) * 10 + b + r - 1).Width = rs * larg / n_parti(SharedIndex - 1) + 2
                Line2Cells((SharedIndex - 1) * 10 + b + r - 1).Left = rs * x + rs * larg / n_parti(SharedIndex - 1) * (b - 1)
                Line2Cells((SharedIndex - 1) * 10 + b + r - 1).Visible = True
                ' The parts lie above the spare slots, whatever order earlier screens left.
                Line2Cells((SharedIndex - 1) * 10 + b + r - 1).BringToFront()
            Next
            ' Colouring runs from the row's first slot, so numer(row) should not exceed
            ' n_parti(row); if it did, the colouring would reach slots that were not resized into
            ' parts.
            For c = 1 To numer(SharedIndex - 1)
                Line2Cells((SharedIndex - 1) * 10 + c + r - 1).BackColor = color_fr
            Next
        Next
    End Sub

    ''' <summary>
    ''' Draws each row as one disabled outer label 60 cell-widths long, then overlays 60 small cells
    ''' per row. It colours numer/denom of each row's cells.
    ''' </summary>
    Public Sub p_strisce_fraz60(ByVal x, ByVal y, ByVal rig, ByVal alt, ByVal larg, ByVal dist, ByVal numer, ByVal denom, ByVal color_str, ByVal color_fr)
        Dim l1_t1(rig - 1) As Object
        Dim ass(), quan(), c2, n2
        Dim col_nl2
        Dim dt_nl1, ds_nl1, col_nl1(), x1, y1
        Dim pos, fin
        c2 = {2}
        n2 = {1}
        col_nl2 = {Color.Black}
        ds_nl1 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        ' Int(larg*rs)/rs snaps the cell width so that it scales to whole units. For example, with
        ' larg 2.5 and rs 1.5, 3.75 becomes 3, which gives width 2, and the outer row is 60 times
        ' that.
        quan = {Int(larg * rs) / rs * 60}
        ass = {alt}
        x1 = ExerciseEngine.calc_posx(x, quan(0), rig, 1)
        y1 = ExerciseEngine.calc_posy(y, dist, rig, 1)
        col_nl1 = {color_str}
        dt_nl1 = l1_t1
        For SharedIndex = 0 To UBound(dt_nl1)
            dt_nl1(SharedIndex) = "" : Next
        prep_la.ApplyCompactLabelLayout(ass, quan, dt_nl1, x1, y1, ds_nl1, c2, n2, col_nl2, col_nl1)
        ' The outer labels are made non-interactive, so mouse events go to the small cells laid
        ' over them.
        For SharedIndex = 1 To rig
            l1_t(SharedIndex).Enabled = False
        Next

        ' Second layout: rig*60 cells, each one snapped width wide, placed with the same rows and
        ' spacing as the outer labels.
        Dim l2_t1(rig * 60 - 1) As Object
        c2 = {2}
        n2 = {1}
        col_nl2 = {Color.Black}
        ds_nl1 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        quan = {Int(larg * rs) / rs}
        ass = {alt}
        x1 = ExerciseEngine.calc_posx(x, quan(0), rig, 60)
        y1 = ExerciseEngine.calc_posy(y, dist, rig, 60)
        col_nl1 = {color_str}
        dt_nl1 = l2_t1
        For SharedIndex = 0 To UBound(dt_nl1)
            dt_nl1(SharedIndex) = "" : Next
        prep_la.ApplyLabelLayoutWithText(ass, quan, dt_nl1, x1, y1, ds_nl1, c2, n2, col_nl1, col_nl2)
        ' pos is the index of the first of the last rig*60 entries of Line2Cells, so this code
        ' relies on the layout call having appended the new cells at the end.
        pos = Line2Cells.Count - rig * 60 : fin = Line2Cells.Count - 1
        For SharedIndex = 1 To rig
            ' Cells coloured per row = numer*60/denom. For example, 2/3 gives 40. A fraction such
            ' as 2/7 gives about 17.14, and the loop then colours 17 cells.
            For c = 1 To (numer(SharedIndex - 1) * 60) / denom(SharedIndex - 1)
                Line2Cells((SharedIndex - 1) * 60 + c + pos - 1).BackStyle = 1
                Line2Cells((SharedIndex - 1) * 60 + c + pos - 1).BackColor = color_fr
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same two-layer strip as p_strisce_fraz60, but the small cells are created through
    ''' ApplyControlLayout and coloured in l3_t. l3_t is the array att_strisce_fraz60_ok reads and
    ''' paints.
    ''' </summary>
    Public Sub p_strisce_fraz60_bis(ByVal x, ByVal y, ByVal rig, ByVal alt, ByVal larg, ByVal dist, ByVal numer, ByVal denom, ByVal color_str, ByVal color_fr)
        Dim l1_t1(rig - 1) As Object
        Dim l3_t1() As Object
        Dim ass(), quan(), c2, n2
        Dim col_nl2
        Dim dt_nl1, ds_nl1, col_nl1(), x1, y1
        Dim pos, fin
        c2 = {2}
        n2 = {1}
        col_nl2 = {Color.Black}
        ds_nl1 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        quan = {Int(larg * rs) / rs * 60}
        ass = {alt}
        x1 = ExerciseEngine.calc_posx(x, quan(0), rig, 1)
        y1 = ExerciseEngine.calc_posy(y, dist, rig, 1)
        col_nl1 = {color_str}
        dt_nl1 = l1_t1
        For SharedIndex = 0 To UBound(dt_nl1)
            dt_nl1(SharedIndex) = "" : Next
        prep_la.ApplyCompactLabelLayout(ass, quan, dt_nl1, x1, y1, ds_nl1, c2, n2, col_nl2, col_nl1)
        For SharedIndex = 1 To rig
            l1_t(SharedIndex).Enabled = False
        Next

        ' l3_t1 only supplies one blank text per cell; the layout call receives it through dt_nl1.
        ReDim l3_t1(rig * 60 - 1)
        c2 = {2}
        ' This is a one-element Integer array holding 0, where the other layouts in this file pass
        ' {1} as n2.
        n2 = New Integer(0) {}
        col_nl2 = {Color.Black}
        ds_nl1 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        quan = {Int(larg * rs) / rs}
        ass = {alt}
        x1 = ExerciseEngine.calc_posx(x, quan(0), rig, 60)
        y1 = ExerciseEngine.calc_posy(y, dist, rig, 60)
        col_nl1 = {color_str}
        dt_nl1 = l3_t1
        For SharedIndex = 0 To UBound(dt_nl1)
            dt_nl1(SharedIndex) = "" : Next
        prep_la.ApplyControlLayout(ass, quan, dt_nl1, x1, y1, ds_nl1, c2, n2, col_nl1, col_nl2)
        ' The coloured block is taken to fill the top of l3_t up to slot 360. For example, rig 2
        ' gives pos 241, so row 1 uses 241..300 and row 2 uses 301..360.
        pos = 361 - rig * 60 : fin = 360
        For SharedIndex = 1 To rig
            ' The count is the same as in p_strisce_fraz60: numer*60/denom cells from the start of
            ' each row.
            For c = 1 To (numer(SharedIndex - 1) * 60) / denom(SharedIndex - 1)
                l3_t((SharedIndex - 1) * 60 + c + pos - 1).BackColor = color_fr
            Next
        Next
    End Sub

    ''' <summary>
    ''' Places a grid of rig by col tablets, each laid out as one larg by alt label and spaced
    ''' dist_or across and dist_vert down. It then colours the first Int(parte_col*10) slots of
    ''' Line2Cells.
    ''' </summary>
    Public Sub p_tavolette_dec(ByVal x, ByVal y, ByVal col, ByVal rig, ByVal larg, ByVal alt, ByVal dist_or, ByVal dist_vert, ByVal parte_col, ByVal color_a)
        Dim ass(), quan(), c2, n2, x2, y2
        Dim dt_nl2, ds_nl2, pn_nl2, col_nl2, x3, y3
        quan = {larg}
        ass = {alt}
        c2 = {2}
        n2 = {1}
        dt_nl2 = {""}
        ds_nl2 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        col_nl2 = {Color.White}
        pn_nl2 = {Color.Black}
        For b = 1 To rig
            For c = 1 To col
                x3 = x + dist_or * (c - 1)
                y3 = y + dist_vert * (b - 1)
                ' The second argument is the fixed 68 here, not the width as in p_tavolette_cent.
                x2 = ExerciseEngine.calc_posx(x3, 68, 10, 1)
                y2 = ExerciseEngine.calc_posy(y3, ass(0) - 1, 10, 1)
                prep_la.ApplyLabelLayoutWithText(ass, quan, dt_nl2, x2, y2, ds_nl2, c2, n2, col_nl2, pn_nl2)
            Next
        Next
        ' Int truncates, so parte_col 0.4 colours slots 1..4, and 0.45 also colours only 4.
        For SharedIndex = 1 To Int(parte_col * 10)
            Line2Cells(SharedIndex).BackColor = color_a
        Next
    End Sub

    ''' <summary>
    ''' Same grid and colouring as p_tavolette_dec, but each tablet is created through
    ''' ApplyControlLayout.
    ''' </summary>
    Public Sub p_tavolette_dec_2(ByVal x, ByVal y, ByVal col, ByVal rig, ByVal larg, ByVal alt, ByVal dist_or, ByVal dist_vert, ByVal parte_col, ByVal color_a)
        Dim ass(), quan(), c2, n2, x2, y2
        Dim dt_nl2, ds_nl2, pn_nl2, col_nl2, x3, y3
        quan = {larg}
        ass = {alt}
        c2 = {2}
        n2 = {1}
        dt_nl2 = {""}
        ds_nl2 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        col_nl2 = {Color.White}
        pn_nl2 = {Color.Black}
        For b = 1 To rig
            For c = 1 To col
                x3 = x + dist_or * (c - 1)
                y3 = y + dist_vert * (b - 1)
                x2 = ExerciseEngine.calc_posx(x3, 68, 10, 1)
                y2 = ExerciseEngine.calc_posy(y3, ass(0) - 1, 10, 1)
                prep_la.ApplyControlLayout(ass, quan, dt_nl2, x2, y2, ds_nl2, c2, n2, col_nl2, pn_nl2)
            Next
        Next
        For SharedIndex = 1 To Int(parte_col * 10)
            Line2Cells(SharedIndex).BackColor = color_a
        Next
    End Sub

    ''' <summary>
    ''' Tablet grid like p_tavolette_dec, placed with 10 and 10 as the last two calc_posx/calc_posy
    ''' arguments. It colours the first hundredths of l3_t instead of Line2Cells.
    ''' </summary>
    Public Sub p_tavolette_cent(ByVal x, ByVal y, ByVal col, ByVal rig, ByVal larg, ByVal alt, ByVal dist_or, ByVal dist_vert, ByVal parte_col, ByVal color_a)
        Dim ass(), quan(), c2, n2, x2, y2
        Dim dt_nl2, ds_nl2, pn_nl2, col_nl2, x3, y3
        c2 = {2}
        n2 = {1}
        pn_nl2 = {Color.Black}
        dt_nl2 = {""}
        ds_nl2 = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        quan = {larg}
        ass = {alt}
        col_nl2 = {Color.White}
        For b = 1 To rig
            For c = 1 To col
                x3 = x + dist_or * (c - 1)
                y3 = y + dist_vert * (b - 1)
                ' Unlike the tenths version, the position uses the tablet's own width minus 1.
                x2 = ExerciseEngine.calc_posx(x3, quan(0) - 1, 10, 10)
                y2 = ExerciseEngine.calc_posy(y3, ass(0) - 1, 10, 10)
                prep_la.ApplyControlLayout(ass, quan, dt_nl2, x2, y2, ds_nl2, c2, n2, col_nl2, pn_nl2)
            Next
        Next
        ' Rounding to 6 places before Int guards against binary error. For example, 0.57*100
        ' evaluates to 56.99999999999999, which Int alone would cut to 56; rounded first it gives
        ' 57.
        For SharedIndex = 1 To Int(Math.Round(CDbl(parte_col * 100), 6))
            l3_t(SharedIndex).BackColor = color_a
        Next
    End Sub

    ''' <summary>
    ''' Colouring check for tenth tablets. numer holds the expected coloured count per tablet, and
    ''' iniz is the Line2Cells slot of the first tablet cell. Each tablet occupies 10 consecutive
    ''' slots.
    ''' </summary>
    Public Sub att_tavolette_dec_colora_ok(ByVal numer, ByVal iniz, ByVal color_a, ByVal scroll)
        Select Case sotto_es
            Case 1
                ' The arguments are saved in module fields, because the next calls arrive with
                ' sotto_es = 2 and only the event data.
                rg = numer : rh = iniz : ri = color_a : rj = scroll
                MainForm.inizio.Enabled = False : MainForm.inizio.Text = ""
                MainForm.OkButton.Visible = True : MainForm.OkButton.Enabled = True : MainForm.OkButton.Focus()
                MainForm.t_spieg.Text = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro. Per colorare più velocemente le tavolette è possibile fare doppio clic in un punto della tavoletta. Per togliere il colore fare doppio clic in un altro punto."
                sotto_es = 2
            Case 2
                Dim ev, evf, pos
                ' Each memorizza call passes True in a different position to read back one value.
                ' By their use here, these are the source name ("l2" or "ok"), the event kind, the
                ' cell index and the mouse button.
                evf = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                pos = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                ev = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim rb = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                ' ra is one past the last checked cell. For example, with three tablets and rh 1,
                ' ra is 31 and the cells are 1..30.
                Dim ra = (UBound(rg) + 1) * 10 + rh
                If evf = "l2" Then
                    If pos = "mousedown" Then
                        If ev >= rh Then
                            If ev < ra Then
                                ' After painting, Drag is called on the cell, and the dragover
                                ' branch below then paints the cells the pointer passes while the
                                ' button stays held.
                                If rb = 1 Then Line2Cells(ev).BackColor = ri : Line2Cells(ev).Drag()
                                'rb = 2 quando si clicca sul pulsante destro
                                If rb = 2 Then Line2Cells(ev).BackColor = Color.White : Line2Cells(ev).Drag()
                            End If
                        End If
                    End If
                End If
                If evf = "l2" Then
                    ' Dragging paints or clears each cell under the pointer, using the button
                    ' recorded for the event.
                    If pos = "dragover" Then
                        If ev >= rh Then
                            If ev < ra Then
                                If rb = 1 Then Line2Cells(ev).BackColor = ri
                                If rb = 2 Then Line2Cells(ev).BackColor = Color.White
                            End If
                        End If
                    End If
                End If
                If evf = "l2" Then
                    If pos = "dblclick" Then
                        If ev >= rh Then
                            ' This bound is inclusive, unlike the mousedown and dragover checks. A
                            ' double click fills every cell from rh up to ev and clears the rest,
                            ' across tablet boundaries. For example, with rh 1, ra 31 and ev 12,
                            ' cells 1..12 are coloured and 13..30 are cleared.
                            If ev <= ra Then
                                For SharedIndex = rh To ra - 1
                                    If SharedIndex <= ev Then Line2Cells(SharedIndex).BackColor = ri
                                    If SharedIndex > ev Then Line2Cells(SharedIndex).BackColor = Color.White
                                Next
                            End If
                        End If
                    End If
                End If
                If evf = "ok" Then
                    Dim r, s
                    r = 0
                    s = 0
                    ' Tablet b covers slots rh+b*10 .. rh+b*10+9. For example, with rg {7,3} and
                    ' rh 1, slots 1..10 need 7 coloured cells and slots 11..20 need 3.
                    For b = 0 To UBound(rg)
                        For SharedIndex = 1 To 10
                            If Line2Cells(rh - 1 + b * 10 + SharedIndex).BackColor = ri Then r = r + 1
                        Next
                        ' s counts tablets whose coloured total equals the expected value, and r
                        ' is set back to 0 only on such a match. The answer is accepted only when
                        ' s equals the number of tablets.
                        If r = rg(b) Then s = s + 1 : r = 0
                    Next b
                    If s <> UBound(rg) + 1 Then ExerciseEngine.errore()
                    If s = UBound(rg) + 1 Then ExerciseEngine.esatto() : ExercisePrep.p_inizio(3, rj)
                End If
            Case 3
                ' In stage 3, only an event reported as "inizio" ends the exercise through
                ' ExerciseEngine.fine.
                Dim ep As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If ep = "inizio" Then ExerciseEngine.fine()
        End Select
    End Sub

    ''' <summary>
    ''' Colouring check for the 60-cell strips in l3_t. It counts the cells from iniz to fin
    ''' inclusive that are painted colore, and accepts the answer if the count is within dx of
    ''' 60*numer/denom.
    ''' </summary>
    Public Sub att_strisce_fraz60_ok(ByVal numer, ByVal denom, ByVal iniz, ByVal fin, ByVal dx, ByVal colore, ByVal scroll)
        Select Case sotto_es
            Case 1
                ' The arguments are stored for stage 2, which receives only the event data through
                ' memorizza.
                rk = numer : rl = iniz : rm = fin : rp = colore : rn = denom : ro = dx : rq = scroll
                MainForm.inizio.Enabled = False : MainForm.inizio.Text = ""
                MainForm.OkButton.Visible = True : MainForm.OkButton.Enabled = True : MainForm.OkButton.Focus()
                MainForm.t_spieg.Text = "Per colorare le strisce bisogna muovere il puntatore sopra di esse tenendo premuto il pulsante sinistro del mouse. Per togliere il colore si tiene premuto il pulsante destro. Per colorare più velocemente le strisce è possibile fare doppio clic in un punto della tavoletta. Per togliere il colore fare doppio clic in un altro punto. Se l'errore nel colorare è inferiore al 10%  il risultato viene considerato esatto."
                sotto_es = 2
            Case 2
                Dim ev, evf, pos
                evf = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                pos = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                ev = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Dim rb = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If evf = "l3" Then
                    If pos = "mousedown" Then
                        If ev >= rl Then
                            If ev <= rm Then
                                If rb = 1 Then l3_t(ev).BackColor = rp
                                If rb = 2 Then l3_t(ev).BackColor = Color.White
                            End If
                        End If
                    End If
                End If
                If evf = "l3" Then
                    If pos = "dragover" Then
                        If ev >= rl Then
                            If ev <= rm Then
                                If rb = 1 Then l3_t(ev).BackColor = rp
                                If rb = 2 Then l3_t(ev).BackColor = Color.White
                            End If
                        End If
                    End If
                End If
                If evf = "l3" Then
                    If pos = "dblclick" Then
                        If ev >= rl Then
                            If ev <= rm Then
                                ' Unlike the tablet check, the double-click fill covers iniz..fin
                                ' inclusive. Cells up to the clicked one take the colour, and the
                                ' others are cleared.
                                For SharedIndex = rl To rm
                                    If SharedIndex <= ev Then l3_t(SharedIndex).BackColor = rp
                                    If SharedIndex > ev Then l3_t(SharedIndex).BackColor = Color.White
                                Next
                            End If
                        End If
                    End If
                End If
                If evf = "ok" Then
                    Dim ny As Object = 0
                    For SharedIndex = rl To rm
                        If l3_t(SharedIndex).BackColor = rp Then
                            ny = ny + 1
                        End If
                    Next
                    ' The target is 60/rn*rk. For example, 2/3 gives 40, and with dx 6 any count
                    ' from 34 to 46 passes.
                    If Math.Abs(ny - 60 / rn * rk) > ro Then ExerciseEngine.errore()
                    If Math.Abs(ny - 60 / rn * rk) <= ro Then
                        ' On success, the cell just past the exact length is painted black to mark
                        ' where the fraction ends. With rl 241 and target 40, this is cell 281.
                        ' When the target reaches past fin, as with numer equal to denom, no mark
                        ' is drawn.
                        If rl + (60 / rn * rk) <= rm Then l3_t(rl + (60 / rn * rk)).BackColor = Color.Black
                        ExerciseEngine.esatto() : ExercisePrep.p_inizio(3, rq)
                    End If
                End If
            Case 3
                Dim ep As Object = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If ep = "inizio" Then ExerciseEngine.fine()
        End Select
    End Sub

    ''' <summary>
    ''' Draws a stacked fraction: n1 in a box at (x,y), and n2 in a box of the same size below it. A
    ''' stretched image between them serves as the bar, and a bordered label frames the whole.
    ''' </summary>
    Public Sub p_fraz_t7(ByVal x, ByVal y, ByVal larg, ByVal alt, ByVal n1, ByVal n2, ByVal back_c, ByVal font, ByVal fore_c)
        Dim font2, larg2, alt2, x1, y1, x2, y2, n21, n22, back_c1, back_c2, fore_c1, fore_c2
        fore_c1 = {fore_c}
        font2 = {font}
        larg2 = {larg}
        alt2 = {alt}
        x1 = {x}
        y1 = {y}
        n21 = {n1}
        back_c1 = {back_c}
        ' Styling afterwards uses fixed slot 1 of Table7Cells for the numerator box, and slot 2
        ' for the denominator box.
        prep_tx.PrepareLabels7(alt2, larg2, n21, x1, y1, back_c1, fore_c1, font2)
        Table7Cells(1).textalign = 2
        Table7Cells(1).borderstyle = 0
        Table7Cells(1).bringtofront()
        ' The denominator box starts 2 below the numerator box, leaving a 2-unit gap for the bar.
        y2 = y + alt + 2
        fore_c2 = {fore_c}
        font2 = {font}
        larg2 = {larg}
        alt2 = {alt}
        x1 = {x}
        y2 = {y2}
        back_c2 = {back_c}
        n22 = {n2}
        ' n2 is later reused as a layout argument for the frame, so the denominator value must be
        ' copied into n22 before that reassignment.
        prep_tx.PrepareLabels7(alt2, larg2, n22, x1, y2, back_c2, fore_c2, font2)
        Table7Cells(2).textalign = 2
        Table7Cells(2).borderstyle = 0
        Table7Cells(2).bringtofront()
        Dim x3, y3, quan3, asse3, sm3, dt_nl2, col_nl2, n23, larg_lin
        ' The bar is half the box width and centred. For example, larg 40 gives a bar from x+10 to
        ' x+30.
        x3 = x + larg / 4
        ' The bar is 4 high from y+alt-1, so it spans the 2-unit gap with 1 unit of overlap on
        ' each box.
        y3 = y + alt - 1
        larg_lin = larg / 2
        n23 = {0}
        sm3 = {PictureBoxSizeMode.StretchImage}
        quan3 = {larg_lin}
        asse3 = {4}
        x3 = {x3}
        y3 = {y3}
        col_nl2 = {mag_imm_picturebox(88).image}
        prep_sh.PrepareImage(asse3, quan3, x3, y3, col_nl2, sm3, n23)
        StripLines(1).bringtofront()
        Dim x4, y4, altit_4, larg_4, ass, quan, ds_nl2, c2, pn_nl2
        ' The frame starts 2 above and 2 left of the numerator box, with height 2*alt+6. It
        ' therefore ends at y+2*alt+4, 2 below the denominator box's bottom at y+2*alt+2, and it
        ' is 4 wider than the boxes.
        altit_4 = alt + alt + 6
        larg_4 = larg + 4
        x4 = x - 2 : y4 = y - 2
        ass = {altit_4} : quan = {larg_4} : x2 = {x4} : y2 = {y4}
        dt_nl2 = {""} : ds_nl2 = {font}
        c2 = {2}
        n2 = {1}
        col_nl2 = {back_c}
        pn_nl2 = {Color.Black}
        prep_la.ApplyLabelLayoutWithText(ass, quan, dt_nl2, x2, y2, ds_nl2, c2, n2, col_nl2, pn_nl2)
    End Sub

    ''' <summary>
    ''' Same fraction drawing as p_fraz_t7, with the same box, bar and frame geometry.
    ''' </summary>
    Public Sub p_fraz_t7_2(ByVal x, ByVal y, ByVal larg, ByVal alt, ByVal n1, ByVal n2, ByVal back_c, ByVal font, ByVal fore_c)
        Dim font2, larg2, alt2, x1, y1, x2, y2, n21, n22, back_c1, back_c2, fore_c1, fore_c2
        fore_c1 = {fore_c}
        font2 = {font}
        larg2 = {larg}
        alt2 = {alt}
        x1 = {x}
        y1 = {y}
        n21 = {n1}
        back_c1 = {back_c}
        prep_tx.PrepareLabels7(alt2, larg2, n21, x1, y1, back_c1, fore_c1, font2)
        Table7Cells(1).textalign = 2
        Table7Cells(1).borderstyle = 0
        Table7Cells(1).bringtofront()
        y2 = y + alt + 2
        fore_c2 = {fore_c}
        font2 = {font}
        larg2 = {larg}
        alt2 = {alt}
        x1 = {x}
        y2 = {y2}
        back_c2 = {back_c}
        n22 = {n2}
        prep_tx.PrepareLabels7(alt2, larg2, n22, x1, y2, back_c2, fore_c2, font2)
        Table7Cells(2).textalign = 2
        Table7Cells(2).borderstyle = 0
        Table7Cells(2).bringtofront()
        Dim x3, y3, quan3, asse3, sm3, dt_nl2, ds_nl2, col_nl2, pn_nl2, n23, larg_lin
        x3 = x + larg / 4
        y3 = y + alt - 1
        larg_lin = larg / 2
        n23 = {0}
        sm3 = {PictureBoxSizeMode.StretchImage}
        quan3 = {larg_lin}
        asse3 = {4}
        x3 = {x3}
        y3 = {y3}
        col_nl2 = {mag_imm_picturebox(88).image}
        prep_sh.PrepareImage(asse3, quan3, x3, y3, col_nl2, sm3, n23)
        StripLines(1).bringtofront()

        Dim x4, y4, altit_4, larg_4, ass, quan, c2
        altit_4 = alt + alt + 6
        larg_4 = larg + 4
        x4 = x - 2 : y4 = y - 2
        ass = {altit_4} : quan = {larg_4} : x2 = {x4} : y2 = {y4}
        dt_nl2 = {""} : ds_nl2 = {font}
        c2 = {2}
        ' This is the only difference from p_fraz_t7: the frame layout receives {0} instead of {1}
        ' as its n2 argument.
        n2 = {0}
        col_nl2 = {back_c}
        pn_nl2 = {Color.Black}
        prep_la.ApplyLabelLayoutWithText(ass, quan, dt_nl2, x2, y2, ds_nl2, c2, n2, col_nl2, pn_nl2)
    End Sub

End Module
