Module attiva_scrivi

    ''' <summary>
    ''' Each exercise routine below is called once per event and keeps what it must remember between
    ''' calls in its own fields here, with no field shared between routines. Undeclared types make
    ''' every field Object, so they hold strings, arrays, controls or flags as each routine needs.
    ''' </summary>
    Dim nb, nc, nd, nf, ng, nh, ni, nj, nk, nl, nm, nn, no, np, nq, nr
    Dim ns, nt, nu, nv, nw, nx, ny, nz
    Dim oa, ob, oc, od, oe, [of], og, oh, oi, oj, ol, om, oo, oq, os, ot
    Dim ou, ov, ow, ox, oy, oz
    Dim pa, pb, pc, pd, pe, pf, pg, ph, pi, pj, pk, pl, pm, pn, po, pp, pq, pr

    ''' <summary>
    ''' Wraps the single expected answer, cell index, trailing text and placeholder count into
    ''' one-element arrays, so one ResultTable cell is driven by the general table routine with the
    ''' same keystroke rules.
    ''' </summary>
    Public Sub att_scrivi_etich_mezzo_t_5(ByVal dato, ByVal indice, ByVal dato_succ, ByVal n_punt, ByVal scroll)
        Dim dati
        Dim indici
        Dim dati_succ

        dati = {dato}
        indici = {indice}

        dati_succ = {dato_succ}
        n_punt = {n_punt}

        att_scrivi_tab_mezzo_t_6(dati, indici, ResultTable, dati_succ, n_punt, True)

    End Sub
    ''' <summary>
    ''' Runs a step machine on sotto_es: step 1 prepares one text control, step 2 checks keystrokes,
    ''' the OK press and picture clicks, step 21 drags a picture until mouse up, and steps 3 and 4
    ''' close the exercise. Only the panels listed in quali can be dragged.
    ''' </summary>
    Public Sub att_scrivi_etich_mezzo_t_att_sposta_im(dato, Contr, dato_succ, n_punt, quali, scroll)
        Dim m1, m2, m3, m4, m5, m6, n3, n4, x, y
        'utilizzato Per es. 28) 

        Select Case sotto_es

            Case 1

                nb = dato
                nc = Contr
                np = pt
                nd = scroll
                nl = quali
                nf = False
                ni = n_punt
                ' The editable region is found from the end of the text: the trailing text
                ' (dato_succ) and the ni placeholder characters are skipped. Example: text length
                ' 10, dato_succ length 3, n_punt 2 gives ng = 10 - 3 - 2 = 5.
                nh = Len(dato_succ)
                ng = Len(nc.Text) - nh - ni

                nc.Enabled = True
                nc.Focus()
                ' The caret goes to ng with an empty selection, so typed characters go into the
                ' gap before the placeholders and the trailing text.
                nc.SelectionStart = ng
                MainForm.inizio.Text = ""
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Visible = True
                nc.select(ng, 0)

                ' A panel's Tag set to True marks it as draggable, and the mousedown branch in
                ' step 2 checks that flag. Panels not listed in quali keep their existing Tag and
                ' will not move.
                For CurrentIndex = 0 To UBound(nl)

                    np(nl(CurrentIndex)).tag = True

                Next CurrentIndex

                ' The setup runs only once. Every later call goes to step 2 until a drag or the
                ' finished answer changes sotto_es.
                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)   'che sia stata toccata una casella (pulsante in cui può cliccare l'utente)
                m2 = memorizza(, , , , , , , , , , , , , , , , , True)
                m3 = memorizza(, , , , , , , , , , , , , True)
                m4 = memorizza(, , , , , , , , True)
                m5 = memorizza(, , , , , , , , , True)
                m6 = memorizza(, , , , , , , , , , True)

                If m1 = "t" Then
                    If m3 = "keypress" Then
                        ' n3 is where the typed answer currently ends, and n4 is how many answer
                        ' characters are already in place. y is the character expected next.
                        ' Example: with ng = 5 and nothing typed yet, n3 = 5, n4 = 0 and y is the
                        ' first character of nb.
                        n3 = Len(nc.Text) - nh - ni
                        n4 = n3 - ng
                        y = Mid(nb, n4 + 1, 1)

                        If y = ChrW(m2) Then
                            ' On the first correct character, the ni placeholder characters after
                            ' the caret are deleted and ni drops to 0. Later offsets then stop
                            ' subtracting them. Example: text length 10 becomes 8, then 9 after
                            ' the digit is inserted.
                            If n4 = 0 Then
                                nc.SelectionStart = n3
                                nc.SelectionLength = ni
                                nc.SelectedText = ""
                                ni = 0
                            End If
                            ' The accepted character is written from nb rather than taken from the
                            ' key. A wrong key never changes the text; it only calls errore.
                            nc.SelectionStart = n3
                            nc.SelectedText = nc.SelectedText + y
                        End If

                        If y <> ChrW(m2) Then errore()

                        ' The answer counts as complete when the character just matched is the
                        ' last one of nb. Example: nb = "47", the second key gives n4 = 1, n4 + 1
                        ' = 2, so nf becomes True.
                        If n4 + 1 = Len(nb) Then
                            If y = ChrW(m2) Then nf = True
                        End If
                    End If
                End If

                ' OK only passes after the whole answer has been typed. An early OK calls errore
                ' and leaves the state as it is, so the pupil can go on typing.
                If m1 = "ok" Then
                    If nf = False Then errore()
                    If nf = True Then
                        nc.BackColor = Color.GreenYellow
                        p_inizio(3, nd)
                    End If
                End If

                ' Pressing on a draggable panel saves its index in nm, brings it to the front and
                ' switches to the drag step. Presses on other panels are ignored.
                If m1 = "im" Then
                    If m3 = "mousedown" Then
                        If np(m4).tag = True Then
                            ' nj and nk hold the distance from the pointer to the panel's top-left
                            ' corner. Both come from the same screen-coordinate MousePosition, so
                            ' while dragging the panel moves exactly as far as the pointer and
                            ' stays where it was grabbed.
                            nj = Control.MousePosition.X - np(m4).Left
                            nk = Control.MousePosition.Y - np(m4).top
                            nm = m4
                            np(nm).BringToFront()
                            sotto_es = 21
                        End If
                    End If

                End If

            Case 3

                v_mouse_up_inizio(4)

            Case 4

                fine()

            ' In this step the memorizza results are read in a different argument order than in
            ' step 2: m2 carries the event name and m3 the panel index.
            Case 21
                m1 = memorizza(, , , , , , , , , , , True)
                m2 = memorizza(, , , , , , , , , , , , , True)
                m3 = memorizza(, , , , , , , , True)
                m4 = memorizza(, , , , , , , , , True)
                m5 = memorizza(, , , , , , , , , , True)
                If m1 = "im" Then
                    If m2 = "mousemove" Then
                        If np(m3).tag = True Then
                            x = np(nm).Left
                            y = np(nm).Top
                            ' The panel is placed again from the current pointer position minus
                            ' the saved grab offset. This repeats on every mousemove while
                            ' sotto_es stays 21.
                            np(nm).location = New Point(Control.MousePosition.X - nj, Control.MousePosition.Y - nk)
                        End If
                    End If
                End If

                If m1 = "im" Then
                    ' Releasing the mouse goes back to step 2, so the pupil can type again or pick
                    ' up another panel.
                    If m2 = "mouseup" Then
                        sotto_es = 2
                    End If
                End If


        End Select


    End Sub
    Public Sub att_scrivi_etich_t_3b(ByVal dato, ByVal ind, ByVal scroll)
        Dim dati
        Dim indici
        indici = {ind}
        dati = {dato}
        att_scrivi_tab_t_3(dati, indici, ResultTable, scroll)

    End Sub
    ''' <summary>
    ''' Whole-answer check for one TextSlotGroup2 cell. Nothing is checked while typing; on OK the
    ''' cell text must equal one of the accepted values in dati, and then the routine waits for the
    ''' inizio event before calling fine.
    ''' </summary>
    Public Sub att_scrivi_etich_mult_t2_2(ByVal dati, ByVal n)
        Dim m1 As Object, q1 As Boolean
        'utilizzato Per es. 23)
        Select Case sotto_es

            Case 1

                ns = dati
                nt = TextSlotGroup2(n)
                nt.Enabled = True
                nt.Focus()
                MainForm.inizio.Text = ""
                MainForm.OkButton.Visible = True
                MainForm.AcceptButton = MainForm.OkButton
                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)

                If m1 = "ok" Then

                    ' Every accepted value goes through CStr before the comparison, so numeric
                    ' entries in dati are matched against their text form. The first match ends
                    ' the search.
                    For CurrentIndex = 0 To UBound(ns)

                        If nt.Text = CStr(ns(CurrentIndex)) Then
                            q1 = True : Exit For
                        End If

                    Next CurrentIndex

                    ' A wrong answer calls errore and stays in step 2, so the pupil can correct
                    ' the cell and press OK again.
                    If q1 <> True Then errore()
                    If q1 = True Then
                        esatto()

                        nt.BackColor = Color.GreenYellow
                        p_inizio(3, False)
                    End If

                End If
            ' Step 3 acts only on an "inizio" event and ignores every other input.
            Case 3

                m1 = memorizza(, , , , , , , , , , , True)
                If m1 = "inizio" Then
                    fine()
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Same whole-answer check as the routine above, but the scroll flag is stored in nw and handed
    ''' to p_inizio when the answer is right.
    ''' </summary>
    Public Sub att_scrivi_etich_mult_t2_3(ByVal dati, ByVal n, ByVal scroll)
        Dim m1 As Object, q1 As Boolean
        'utilizzato Per es. 79) 

        Select Case sotto_es

            Case 1

                nu = dati
                nv = TextSlotGroup2(n)
                nw = scroll
                nv.Enabled = True
                nv.Focus()
                MainForm.inizio.Text = ""
                MainForm.OkButton.Visible = True
                MainForm.AcceptButton = MainForm.OkButton
                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)

                If m1 = "ok" Then

                    For CurrentIndex = 0 To UBound(nu)

                        If nv.Text = CStr(nu(CurrentIndex)) Then
                            q1 = True : Exit For
                        End If

                    Next CurrentIndex

                    If q1 <> True Then errore()
                    If q1 = True Then
                        esatto()

                        nv.BackColor = Color.GreenYellow
                        p_inizio(3, nw)
                    End If

                End If
            Case 3

                m1 = memorizza(, , , , , , , , , , , True)
                If m1 = "inizio" Then
                    fine()
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Like the previous routine, but both the typed text and each accepted value go through
    ''' togli_spazi before comparing. Both sides get the same treatment, so a difference handled by
    ''' togli_spazi does not cause an error.
    ''' </summary>
    Public Sub att_scrivi_etich_mult_spazio_t2_3(ByVal dati, ByVal n, ByVal scroll)
        Dim m1, t1, t2 As Object, q1 As Boolean
        'utilizzato Per es. 79b) 

        Select Case sotto_es

            Case 1

                nx = dati
                ny = TextSlotGroup2(n)
                nz = scroll
                ny.Enabled = True
                ny.Focus()
                MainForm.inizio.Text = ""
                MainForm.OkButton.Visible = True
                MainForm.AcceptButton = MainForm.OkButton
                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)

                If m1 = "ok" Then
                    Dim i

                    ' togli_spazi on the typed text is recomputed for each candidate. The result
                    ' does not change within the loop, so only the candidate side varies.
                    For i = 0 To UBound(nx)
                        t1 = togli_spazi(ny.Text)
                        t2 = togli_spazi(CStr(nx(i)))
                        If t1 = t2 Then
                            q1 = True : Exit For
                        End If

                    Next i

                    If q1 <> True Then errore()
                    If q1 = True Then
                        esatto()
                        ny.BackColor = Color.GreenYellow
                        p_inizio(3, nz)
                    End If

                End If
            Case 3

                m1 = memorizza(, , , , , , , , , , , True)
                If m1 = "inizio" Then
                    fine()
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Whole-answer check for a TextSlotGroup3 cell. It uses a local flag q that starts at 0 on
    ''' every call and becomes -1 on a match.
    ''' </summary>
    Public Sub att_scrivi_etich_mult_t3_2(ByVal dati, ByVal n)
        Dim m1
        'utilizzato Per es. 23b) 
        Select Case sotto_es

            Case 1

                oa = dati
                ob = TextSlotGroup3(n)
                ob.Enabled = True
                ob.Focus()
                ' Slot 1 of the group is always brought to the front, whatever cell n is being
                ' answered.
                TextSlotGroup3(1).BringToFront()
                MainForm.inizio.Text = ""
                MainForm.OkButton.Visible = True
                MainForm.AcceptButton = MainForm.OkButton
                sotto_es = 2


            Case 2
                Dim q As Integer = 0

                m1 = memorizza(, , , , , , , , , , , True)

                If m1 = "ok" Then
                    For CurrentIndex = 0 To UBound(oa)


                        If ob.Text = CStr(oa(CurrentIndex)) Then
                            q = -1 : Exit For
                        End If
                    Next CurrentIndex

                    If q <> -1 Then errore()
                    If q = -1 Then
                        esatto()
                        ob.BackColor = Color.GreenYellow
                        p_inizio(3, False)
                    End If
                End If

            Case 3

                m1 = memorizza(, , , , , , , , , , , True)
                If m1 = "inizio" Then
                    fine()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Character-by-character entry into several cells in the order given by indici; dati(k) is the
    ''' answer expected in cell indici(k). Both arrays must have the same length, because the
    ''' keystroke branch bounds the position by one and the OK branch by the other.
    ''' </summary>
    Public Sub att_scrivi_tab_t_3(ByVal dati, ByVal indici, ByVal Contr, ByVal scroll)
        Dim m1, m2, m3, m4, t51, t52, s1
        'utilizzato per es. 22) , 26)
        Select Case sotto_es

            Case 1

                oe = indici
                oc = dati
                od = Contr
                oi = scroll

                og = False
                [of] = 0

                ' Only the first cell is enabled here. The OK branch later moves focus to the next
                ' cell but does not change its Enabled state.
                od(indici(0)).Enabled = True
                od(oe(0)).Focus()
                od(oe(0)).SelectionStart = Len(od(oe([of])).Text)


                MainForm.inizio.Text = ""
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True


                ' oh keeps each cell's starting text length. Any text already in a cell is treated
                ' as a fixed prefix, and the typed answer is measured from there.
                ReDim oh(UBound(oe))

                For CurrentIndex = 0 To UBound(oe)
                    oh(CurrentIndex) = Len(od(oe(CurrentIndex)).Text)
                Next CurrentIndex


                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)
                m2 = memorizza(, , , , , , , , , , , , , , , , , True)
                m3 = memorizza(, , , , , , , , , , , , , True)
                m4 = memorizza(, , , , , , , , True)
                ' Keystrokes from the controls tagged "t", "t4", "t7" or "t8" are accepted here.
                ' They count only when m4 is the index of the cell now expected, so keys typed
                ' into other cells are ignored.
                If m1 = "t" Or m1 = "t4" Or m1 = "t7" Or m1 = "t8" Then
                    If m3 = "keypress" Then
                        ' The position check keeps keys typed after the last cell is done from
                        ' indexing past the end of the arrays.
                        If [of] <= UBound(oe) Then
                            If m4 = oe([of]) Then

                                ' t52 is how many characters of the current answer have been
                                ' typed. Example: a cell that started as "= " (length 2) and now
                                ' reads "= 3" gives t52 = 1, so s1 is the second character of the
                                ' answer.
                                t51 = Len(od(oe([of])).Text)
                                t52 = t51 - oh([of])
                                s1 = Mid(oc([of]), t52 + 1, 1)

                                ' A correct key appends the expected character at the end of the
                                ' cell text. A wrong key leaves the text unchanged and only calls
                                ' errore.
                                If s1 = ChrW(m2) Then


                                    od(oe([of])).SelectionStart = t51 + 1
                                    od(oe([of])).SelectedText = od(oe([of])).SelectedText + s1
                                End If
                                If s1 <> ChrW(m2) Then errore()
                                ' When the last character of a cell's answer is matched, og is set
                                ' and the position moves on at once, so further keys are checked
                                ' against the next cell.
                                If t52 + 1 = Len(oc([of])) Then
                                    If s1 = ChrW(m2) Then
                                        og = True
                                        [of] = [of] + 1

                                    End If

                                End If


                            End If

                        End If

                    End If
                End If

                ' OK with cells still to fill goes on only if the current cell was just finished.
                ' The finished cell (position - 1) turns green and the caret moves to the end of
                ' the next cell's text.
                If m1 = "ok" Then
                    If [of] <= UBound(oc) Then
                        If og = False Then errore()
                        If og = True Then
                            ' og is cleared so that a second OK on the next cell fails until that
                            ' cell is finished too.
                            od(oe([of] - 1)).BackColor = Color.GreenYellow
                            od(oe([of])).Focus()
                            od(oe([of])).SelectionStart = Len(od(oe([of])).Text)
                            og = False
                        End If

                    End If
                End If

                ' When the last cell is finished, the position is past the end of the arrays, so
                ' this branch colours the last cell and hands over to p_inizio with 3 and the
                ' stored scroll flag, matching the Case 3 branch below.
                If m1 = "ok" Then
                    If [of] > UBound(oc) Then


                        od(oe([of] - 1)).BackColor = Color.GreenYellow
                        p_inizio(3, oi)


                    End If
                End If

            ' Steps 3 and 4 are the closing steps: v_mouse_up_inizio gets 4, and step 4 calls
            ' fine.
            Case 3

                v_mouse_up_inizio(4)

            Case 4

                fine()

        End Select

    End Sub
    ''' <summary>
    ''' Same multi-cell entry as att_scrivi_tab_t_3, except that letters are matched without regard
    ''' to case and only "t" events are accepted. The character written is always taken from dati,
    ''' so the cell shows the expected case whatever case was typed.
    ''' </summary>
    Public Sub att_scrivi_tab_ucase_t_3(Optional ByVal dati = Nothing, Optional ByVal indici = Nothing, Optional ByVal Contr = Nothing, Optional ByVal scroll = Nothing)
        Dim m1, m2, m3, m4, t61, t62, s1
        'utilizzato per es. 22b) , 26b)
        Select Case sotto_es

            Case 1

                om = indici
                oj = dati
                ol = Contr
                ot = scroll

                oq = False
                oo = 0

                ol(indici(0)).Enabled = True
                ol(om(0)).Focus()
                ol(om(0)).SelectionStart = Len(ol(om(oo)).Text)

                MainForm.inizio.Text = ""
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True

                ' os records each cell's starting text length, so typing is measured from any text
                ' the cell already had.
                ReDim os(UBound(om))

                For CurrentIndex = 0 To UBound(om)
                    os(CurrentIndex) = Len(ol(om(CurrentIndex)).Text)

                Next CurrentIndex

                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)
                m2 = memorizza(, , , , , , , , , , , , , , , , , True)
                m3 = memorizza(, , , , , , , , , , , , , True)
                m4 = memorizza(, , , , , , , , True)


                If m1 = "t" Then
                    If m3 = "keypress" Then
                        If oo <= UBound(om) Then
                            If m4 = om(oo) Then
                                t61 = Len(ResultTable(om(oo)).Text)
                                t62 = t61 - os(oo)
                                s1 = Mid(oj(oo), t62 + 1, 1)
                                ' Both sides go through UCase before comparing. Example: an
                                ' expected "A" accepts a typed "a" or "A", and "A" is what gets
                                ' inserted.
                                If UCase(s1) = UCase(ChrW(m2)) Then
                                    ResultTable(om(oo)).SelectionStart = t61 + 1
                                    ResultTable(om(oo)).SelectedText = ResultTable(om(oo)).SelectedText + s1
                                End If

                                If UCase(s1) <> UCase(ChrW(m2)) Then errore()
                                ' Finishing a cell sets oq and moves the position on; the OK
                                ' branches then colour the cell and move to the next one, as in
                                ' the table routine above.
                                If t62 + 1 = Len(oj(oo)) Then
                                    If UCase(s1) = UCase(ChrW(m2)) Then
                                        oq = True
                                        oo = oo + 1
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If

                If m1 = "ok" Then
                    If oo <= UBound(oj) Then
                        If oq = False Then errore()
                        If oq = True Then
                            ResultTable(om(oo - 1)).BackColor = Color.GreenYellow
                            ResultTable(om(oo)).Focus()
                            ol(om(oo)).SelectionStart = Len(ol(om(oo)).Text)
                            oq = False
                        End If
                    End If
                End If

                If m1 = "ok" Then
                    If oo > UBound(oj) Then
                        ResultTable(om(oo - 1)).BackColor = Color.GreenYellow
                        p_inizio(3, ot)
                    End If

                End If

            Case 3

                v_mouse_up_inizio(4)

            Case 4

                fine()

        End Select
    End Sub
    ''' <summary>
    ''' Multi-cell entry where the answer goes in the middle of each cell, before dati_succ(k) and
    ''' n_punt(k) placeholder characters. Spaces in the expected answer are inserted automatically,
    ''' and a typed space is never counted as an error.
    ''' </summary>
    Public Sub att_scrivi_tab_mezzo_t_6(ByVal dati, ByVal indici, ByVal Contr, ByVal dati_succ, ByVal n_punt, ByVal scroll) 'sempre per es 26b)
        Dim m1, m2, m3, m4, t61, t62, s1
        'n_punt è un array parallelo a dati_succ
        Select Case sotto_es

            Case 1

                ow = indici
                ou = dati
                ov = Contr
                pa = scroll

                oy = False
                ox = 0

                ' The four arrays are sized from indici, so dati_succ and n_punt need at least as
                ' many elements as indici.
                ReDim oz(UBound(ow))
                ReDim pd(UBound(ow))
                ReDim pc(UBound(ow))
                ReDim pb(UBound(ow))

                For CurrentIndex = 0 To UBound(ow)
                    oz(CurrentIndex) = Len(ov(ow(CurrentIndex)).Text)
                Next CurrentIndex

                For CurrentIndex = 0 To UBound(pd)
                    pd(CurrentIndex) = n_punt(CurrentIndex)
                Next CurrentIndex

                For CurrentIndex = 0 To UBound(pc)
                    pc(CurrentIndex) = Len(dati_succ(CurrentIndex))
                Next CurrentIndex

                ' pb is where the answer starts in each cell: the starting length minus the
                ' trailing text and the placeholders. Example: length 12, trailing length 4 and 3
                ' placeholders give pb = 5.
                For CurrentIndex = 0 To UBound(pb)
                    pb(CurrentIndex) = oz(CurrentIndex) - pc(CurrentIndex) - pd(CurrentIndex)
                Next CurrentIndex

                ov(indici(0)).Enabled = True
                ov(ow(0)).Focus()

                ' The caret starts at the beginning of the gap in the first cell, not at the end
                ' of its text.
                ov(ow(0)).SelectionStart = pb(0)
                ov(ow(0)).select(pb(0), 0)

                MainForm.inizio.Text = ""
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Visible = True
                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)
                m2 = memorizza(, , , , , , , , , , , , , , , , , True)
                m3 = memorizza(, , , , , , , , , , , , , True)
                m4 = memorizza(, , , , , , , , True)

                If m1 = "t" Or m1 = "t5" Or m1 = "t6" Or m1 = "t7" Or m1 = "t8" Then
                    If m3 = "keypress" Then
                        If ox <= UBound(ow) Then
                            If m4 = ow(ox) Then

                                ' t61 is where the typed answer ends (the current length minus the
                                ' trailing text and the placeholders still left), and t62 is how
                                ' many answer characters are already in place.
                                t61 = Len(ov(ow(ox)).Text) - pc(ox) - pd(ox)
                                t62 = t61 - pb(ox)

                                s1 = Mid(ou(ox), t62 + 1, 1)

                                ' When the next expected character is a space, it is inserted
                                ' without waiting for a key, and the position is worked out again,
                                ' so the key is checked against the character after the space.
                                ' Example: answer "1 000" after "1" inserts the space, then
                                ' expects "0".
                                If s1 = " " Then

                                    ov(ow(ox)).SelectionStart = t61
                                    ov(ow(ox)).SelectedText = ov(ow(ox)).SelectedText + s1

                                    t61 = Len(ov(ow(ox)).Text) - pc(ox) - pd(ox)
                                    t62 = t61 - pb(ox)
                                    s1 = Mid(ou(ox), t62 + 1, 1)

                                End If

                                If s1 = ChrW(m2) Then

                                    ' The first correct character of a cell deletes that cell's
                                    ' placeholders, and pd(ox) drops to 0, so later offsets no
                                    ' longer subtract them.
                                    If t62 = 0 Then
                                        ov(ow(ox)).SelectionStart = t61
                                        ov(ow(ox)).SelectionLength = pd(ox)
                                        ov(ow(ox)).SelectedText = ""
                                        ov(ow(ox)).SelectionLength = 0 ' under Mono the deleted length stays selected
                                        pd(ox) = 0
                                    End If
                                    ' Select with length 0: under Mono, SelectionStart alone would bring back the length of
                                    ' the placeholder selection above and overwrite the unit.
                                    ov(ow(ox)).Select(t61, 0)
                                    ov(ow(ox)).SelectedText = ov(ow(ox)).SelectedText + s1
                                End If
                                ' No error is raised when the typed key is a space. Because a
                                ' space in the answer is always inserted before this check, a
                                ' mismatch here only counts when both the expected character and
                                ' the key are not spaces.
                                If s1 <> " " Then
                                    If ChrW(m2) <> " " Then
                                        If s1 <> ChrW(m2) Then errore()
                                    End If
                                End If
                                ' Completion is tested against the position reached after any
                                ' automatic space, so an answer is finished when its last
                                ' non-space character is matched.
                                If t62 + 1 = Len(ou(ox)) Then
                                    If s1 = ChrW(m2) Then
                                        oy = True
                                        ox = ox + 1
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If

                ' Between cells, OK calls esatto, colours the finished cell and places the caret
                ' at the start of the next cell's gap (pb), not at the end of its text.
                If m1 = "ok" Then
                    If ox <= UBound(ou) Then
                        If oy = False Then errore()
                        If oy = True Then
                            esatto()
                            ov(ow(ox - 1)).BackColor = Color.GreenYellow
                            ov(ow(ox)).Focus()
                            ov(ow(ox)).SelectionStart = pb(ox)
                            ov(ow(ox)).Select(pb(ox), 0)
                            oy = False
                        End If
                    End If

                End If

                ' After the last cell, the last cell turns green and control goes to p_inizio with
                ' the stored scroll flag. esatto is not called on this path.
                If m1 = "ok" Then
                    If ox > UBound(ou) Then
                        ov(ow(ox - 1)).BackColor = Color.GreenYellow
                        p_inizio(3, pa)
                    End If

                End If

            Case 3

                v_mouse_up_inizio(4)

            Case 4

                fine()


        End Select
    End Sub
    ''' <summary>
    ''' Multi-cell entry into TextSlotGroup4, which reacts only to "t4" events. It follows
    ''' att_scrivi_tab_t_3 but never colours a cell green.
    ''' </summary>
    Public Sub att_scrivi_tab_t4_3(dati, indici, scroll) 'uno a monte
        Dim m1, m2, m3, m4, t51, t52, s1
        Select Case sotto_es

            Case 1

                pg = indici
                pe = dati
                pf = TextSlotGroup4
                pk = scroll

                pi = False
                ph = 0

                pf(indici(0)).Enabled = True
                pf(pg(0)).Focus()
                pf(pg(0)).SelectionStart = Len(pf(pg(ph)).Text)
                MainForm.inizio.Text = ""
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Visible = True

                ' pj holds each cell's starting text length, so typed answers are measured from
                ' any text already shown.
                ReDim pj(UBound(pg))

                For CurrentIndex = 0 To UBound(pg)
                    pj(CurrentIndex) = Len(pf(pg(CurrentIndex)).Text)
                Next CurrentIndex

                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)
                m2 = memorizza(, , , , , , , , , , , , , , , , , True)
                m3 = memorizza(, , , , , , , , , , , , , True)
                m4 = memorizza(, , , , , , , , True)

                ' A key counts only when it comes from the cell at the current position ph, and
                ' only until every cell is finished.
                If m1 = "t4" Then
                    If m3 = "keypress" Then
                        If ph <= UBound(pg) Then
                            If m4 = pg(ph) Then

                                t51 = Len(pf(pg(ph)).Text)
                                t52 = t51 - pj(ph)
                                s1 = Mid(pe(ph), t52 + 1, 1)

                                If s1 = ChrW(m2) Then
                                    pf(pg(ph)).SelectionStart = t51 + 1
                                    pf(pg(ph)).SelectedText = pf(pg(ph)).SelectedText + s1
                                End If

                                If s1 <> ChrW(m2) Then errore()
                                If t52 + 1 = Len(pe(ph)) Then
                                    If s1 = ChrW(m2) Then
                                        pi = True
                                        ph = ph + 1
                                    End If
                                End If

                            End If
                        End If
                    End If

                End If

                ' OK moves to the next cell only after the current one is finished; otherwise
                ' errore is called and the position stays where it is.
                If m1 = "ok" Then
                    If ph <= UBound(pe) Then
                        If pi = False Then errore()
                        If pi = True Then
                            pf(pg(ph)).Focus()
                            pf(pg(ph)).SelectionStart = Len(pf(pg(ph)).Text)
                            pi = False
                        End If
                    End If
                End If

                ' Once ph has gone past the last answer, OK hands over to p_inizio with the stored
                ' scroll flag.
                If m1 = "ok" Then
                    If ph > UBound(pe) Then
                        p_inizio(3, pk)
                    End If
                End If

            Case 3

                v_mouse_up_inizio(4)

            Case 4

                fine()

        End Select

    End Sub
    ''' <summary>
    ''' Same flow as the TextSlotGroup4 routine, but on TextSlotGroup5 and reacting only to "t5"
    ''' events, with its own fields so the two can keep separate state.
    ''' </summary>
    Public Sub att_scrivi_tab_t5_3(dati, indici, scroll) 'due a monte
        Dim m1, m2, m3, m4, t51, t52, s1
        Select Case sotto_es

            Case 1

                pn = indici
                pl = dati
                pm = TextSlotGroup5
                pr = scroll

                pp = False
                po = 0

                pm(indici(0)).Enabled = True
                pm(pn(0)).Focus()
                pm(pn(0)).SelectionStart = Len(pm(pn(po)).Text)
                MainForm.inizio.Text = ""
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Visible = True

                ReDim pq(UBound(pn))

                For CurrentIndex = 0 To UBound(pn)
                    pq(CurrentIndex) = Len(pm(pn(CurrentIndex)).Text)
                Next CurrentIndex

                sotto_es = 2

            Case 2

                m1 = memorizza(, , , , , , , , , , , True)
                m2 = memorizza(, , , , , , , , , , , , , , , , , True)
                m3 = memorizza(, , , , , , , , , , , , , True)
                m4 = memorizza(, , , , , , , , True)

                ' Each matched key appends the character from dati. Matching the last character
                ' sets pp and moves po on, and the next OK then moves focus to the following cell.
                If m1 = "t5" Then
                    If m3 = "keypress" Then
                        If po <= UBound(pn) Then
                            If m4 = pn(po) Then

                                t51 = Len(pm(pn(po)).Text)
                                t52 = t51 - pq(po)
                                s1 = Mid(pl(po), t52 + 1, 1)

                                If s1 = ChrW(m2) Then
                                    pm(pn(po)).SelectionStart = t51 + 1
                                    pm(pn(po)).SelectedText = pm(pn(po)).SelectedText + s1
                                End If

                                If s1 <> ChrW(m2) Then errore()
                                If t52 + 1 = Len(pl(po)) Then
                                    If s1 = ChrW(m2) Then
                                        pp = True
                                        po = po + 1
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If

                If m1 = "ok" Then
                    If po <= UBound(pl) Then
                        If pp = False Then errore()
                        If pp = True Then
                            pm(pn(po)).Focus()
                            pm(pn(po)).SelectionStart = Len(pm(pn(po)).Text)
                            pp = False
                        End If
                    End If
                End If

                If m1 = "ok" Then
                    If po > UBound(pl) Then
                        p_inizio(3, pr)
                    End If
                End If

            Case 3

                v_mouse_up_inizio(4)

            Case 4

                fine()

        End Select

    End Sub

    ''' <summary>
    ''' Returns the string with all its spaces removed.
    ''' </summary>
    Public Function togli_spazi(ByVal s)
        togli_spazi = Replace(s, " ", "")
    End Function

End Module
