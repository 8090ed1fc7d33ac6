Module att_risp
    ''' <summary>
    ''' These module-level fields hold each handler's arguments and running counts between calls.
    ''' Each handler fills its own group in state 1 and reads it back on later calls, because the
    ''' later calls arrive without those arguments.
    ''' </summary>
    Private qa
    Private qb
    Private qc
    Private qd
    Private qe
    Private qf
    Private qg
    Private qh
    Private qi
    Private qj
    Private qk
    Private ql
    Private qm
    Private qn
    Private qo
    Private qp
    Private qq
    Private qr
    Private qs
    Private qt
    Private qu

    ''' <summary>
    ''' One-pick answer step driven by the shared sotto_es value: state 1 stores the target, and
    ''' states 2 to 5 pass through the mouse-up check, the start-button prompt, the start-button
    ''' check and fine() in that order.
    ''' </summary>
    Sub att_risposta_c(g, Optional scroll = True)
        ' Each call runs only the branch for the current sotto_es. The value changes here only in
        ' state 1, so the other branches depend on the called routines to move it on.
        Select Case sotto_es
            Case 1
                qa = g
                ' The start button is blanked and disabled while the answer is awaited, so the
                ' pupil cannot end the step early.
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                v_mouse_up_c(qa, 3)
            Case 3
                p_inizio(4, scroll)
            Case 4
                v_mouse_up_inizio(5)
            Case 5
                fine()
        End Select
    End Sub

    ''' <summary>
    ''' Places shape panels into slots. In state 1 it captures the arguments and the current
    ''' pt and ShapeSlots collections. In state 2 it checks the pick and, when the pick is
    ''' right, centres the chosen panel on slot dove.
    ''' </summary>
    Sub att_risposta_mult_im(g, dove, scroll, av)
        Dim qtut
        Select Case sotto_es
            Case 1
                qb = g
                qc = scroll
                qd = dove
                ' pt and ShapeSlots are captured at the first call, so later calls work on
                ' the same collections even if the module-level names change in between.
                qe = pt
                qf = ShapeSlots
                qg = av
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                qtut = v_mouse_up_mult_im(qb)
                If qtut = False Then errore()
                If qtut > 0 Then esatto()
                If qtut > 0 Then
                    ' Centres the panel inside the slot. For example, slot Left 100 and Width 80
                    ' with a panel Width 40 gives l = 100 + (80 - 40) / 2 = 120; the same method
                    ' gives t from the heights.
                    Dim l = qf(qd).Left + (qf(qd).Width - qe(qtut).Width) / 2
                    Dim t = qf(qd).Top + (qf(qd).Height - qe(qtut).Height) / 2
                    qe(qtut).location = New Point(l, t)
                    qe(qtut).Enabled = False
                    ' When av is True this shape ends the step and the start-button prompt
                    ' follows.
                    If qg = True Then p_inizio(3, qc)
                    ' When av is False, NEntered counts the placed shape and sotto_es returns to
                    ' 1, so the next call captures the arguments for another shape.
                    If qg = False Then
                        ActivityStep = ActivityStep + 1
                        sotto_es = 1
                    End If
                End If
            Case 3
                ' Only the twelfth flag is set, and the result is compared with "inizio"; the
                ' exercise ends only on that value.
                Dim ris = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If ris = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' Multi-answer cell check. qh lists the correct cell indices and qi counts correct picks. Each
    ''' event is judged only when memorizza reports kind "c" and a mouse-up.
    ''' </summary>
    Sub att_risposte_c(g, scroll)
        Dim tut, ris, piu, tutto, effettuatosceltaC
        Select Case sotto_es
            Case 1
                qh = g
                qj = scroll
                qi = 0
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                ' Three memorizza queries with different single flags supply the event kind (tut),
                ' the picked index (ris) and the event type (piu).
                tut = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                ris = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                piu = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                ' Events for other kinds or non-mouse-up events fall through without any mark,
                ' count or sound.
                If tut = "c" Then
                    If piu = "mouseup" Then
                        ' Linear search of the correct indices, stopping at the first match.
                        For CurrentIndex = 0 To UBound(qh)
                            If qh(CurrentIndex) = ris Then
                                tutto = ris
                                effettuatosceltaC = True
                                Exit For
                            End If
                        Next
                        ' A right pick turns its cell green and adds to qi. A wrong pick turns the
                        ' picked cell red, and qi stays the same.
                        If effettuatosceltaC = True Then
                            esatto()
                            If Cells(tutto).BackColor <> Color.GreenYellow Then qi = qi + 1
                            Cells(tutto).BackColor = Color.GreenYellow
                        End If
                        If effettuatosceltaC <> True Then
                            errore()
                            Cells(ris).BackColor = Color.Red
                        End If
                        ' The start prompt appears once qi reaches the number of answers. For
                        ' example, qh with UBound 2 holds 3 answers, so the third correct pick
                        ' triggers p_inizio(3, qj).
                        If qi = UBound(qh) + 1 Then p_inizio(3, qj)
                    End If
                End If
            Case 3
                Dim risInizio = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If risInizio = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' Same flow as the cell check, but it applies to l1_t, listens for kind "l1" and
    ''' keeps its state in qk, ql and qm.
    ''' </summary>
    Sub att_risposte_l1(g, scroll)
        Dim tut, ris, piu
        Select Case sotto_es
            Case 1
                qk = g
                qm = scroll
                ql = 0
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                ' Both locals are reset on every call, so the outcome of one pick never carries
                ' over to the next.
                Dim sopraL1 = 0
                Dim tuttoL1 = 0
                tut = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                ris = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                piu = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If tut = "l1" Then
                    If piu = "mouseup" Then
                        For CurrentIndex = 0 To UBound(qk)
                            If qk(CurrentIndex) = ris Then
                                tuttoL1 = ris
                                ' -1 is the same as True in Visual Basic and marks that the pick
                                ' was found among the correct labels.
                                sopraL1 = -1
                                Exit For
                            End If
                        Next
                        If sopraL1 = -1 Then
                            esatto()
                            If l1_t(tuttoL1).BackColor <> Color.GreenYellow Then ql = ql + 1
                            l1_t(tuttoL1).BackColor = Color.GreenYellow
                        End If
                        If sopraL1 <> -1 Then
                            errore()
                            l1_t(ris).BackColor = Color.Red
                        End If
                        ' ql is compared with the count of entries in qk, so the prompt appears
                        ' only after every listed label has been picked correctly.
                        If ql = UBound(qk) + 1 Then p_inizio(3, qm)
                    End If
                End If
            Case 3
                Dim risInizio = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If risInizio = "inizio" Then fine()
        End Select
    End Sub

    Sub att_risposte_l1_2(g, color_g, color_s, scroll)

    End Sub

    ''' <summary>
    ''' Image-pick check. quali lists the panels that take part, g lists the correct ones, and picks
    ''' on other panels are ignored.
    ''' </summary>
    Sub att_risposte_im(quali, g, scroll, evid)
        Select Case sotto_es
            Case 1
                qo = g
                qq = scroll
                qr = quali
                qs = evid
                qn = pt
                qp = 0
                ' Each participating panel is tagged "int". State 2 relies on this tag to decide
                ' whether a pick counts at all.
                For CurrentIndex = 0 To UBound(qr)
                    qn(qr(CurrentIndex)).tag = "int"
                Next CurrentIndex
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                Dim ris, piu, tutto
                Dim sopraI = 0
                qt = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                ris = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                piu = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
                If qt = "im" Then
                    If piu = "mouseup" Then
                        ' A pick on an untagged panel is dropped silently, with no sound, colour
                        ' or count.
                        If qn(ris).tag = "int" Then
                            For CurrentIndex = 0 To UBound(qo)
                                If qo(CurrentIndex) = ris Then
                                    tutto = ris
                                    sopraI = True
                                    Exit For
                                End If
                            Next
                            If sopraI = True Then
                                esatto()
                                evid_im(ris, Color.GreenYellow)
                                ' The panel leaves the game, so picking it again counts no more.
                                qn(ris).tag = Nothing
                                qp = qp + 1
                            End If
                            If sopraI <> True Then
                                errore()
                                evid_im(ris, Color.Red)
                            End If
                            ' qp counts correct picks, just as qi does for cells. Here the
                            ' threshold is the length of g, not of quali.
                            If qp = UBound(qo) + 1 Then p_inizio(3, qq)
                        End If
                    End If
                End If
            Case 3
                qt = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                If qt = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' One-pick image step. It follows the same five-state sequence as att_risposta_c but uses
    ''' v_mouse_up_im for the check.
    ''' </summary>
    Sub att_risposta_im(g, scroll)
        Select Case sotto_es
            Case 1
                qu = g
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                ' Shows eserc(esercx) minus NEntered in the esatt box, so the value depends on
                ' NEntered from earlier shape placements.
                MainForm.esatt.Text = eserc(esercx) - ActivityStep
                sotto_es = 2
            Case 2
                v_mouse_up_im(qu, 3)
            Case 3
                p_inizio(4, scroll)
            Case 4
                v_mouse_up_inizio(5)
            Case 5
                fine()
        End Select
    End Sub

    ''' <summary>
    ''' Marks picture slot n as picked by painting its back colour, which shows around the image
    ''' and through its transparent parts: GreenYellow for a right pick, Red for a wrong one.
    ''' </summary>
    Sub evid_im(n, colore)
        pt(n).BackColor = colore
    End Sub

End Module
