Module attiva_blocch_abaco_carte
    ''' <summary>
    ''' Number of cards dealt by the last att_mesc_carte. p_carte puts the faces in pt(1) to
    ''' pt(n_carte) and the backs in the next n_carte slots, so the back of card q is pt(q +
    ''' n_carte).
    ''' </summary>
    Private n_carte

    ''' <summary>
    ''' The pupil builds num on the abacus drawn by p_abaco. A left press on a rod's place label,
    ''' or on one of its beads, adds a bead to that rod and a right press takes one away; the number
    ''' label above the rods follows the beads. 'Invio' (OkButton) checks the abacus against num.
    ''' </summary>
    Public Sub att_abaco_mod_ok(num, aste_int, aste_d)
        Static d_num, d_int, d_dec
        Select Case sotto_es
            Case 1
                d_num = num
                d_int = aste_int
                d_dec = aste_d
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Focus()
                sotto_es = 2
            Case 2
                Dim cosa = memorizza(, , , , , , , , , , , True)
                Dim evento = memorizza(, , , , , , , , , , , , , True)
                Dim indice = memorizza(, , , , , , , , True)
                Dim tasto = memorizza(, , , , , , , True)
                Dim aste = d_int + d_dec, asta = -1
                ' Label k (1-based) names rod k - 1, and beads k*10+1 to k*10+10 sit on rod k.
                If cosa = "l" And evento = "mousedown" Then
                    If indice >= 1 And indice <= aste Then asta = indice - 1
                End If
                If cosa = "im" And evento = "mousedown" Then
                    If indice >= 1 And indice <= aste * 10 Then asta = (indice - 1) \ 10
                End If
                If asta >= 0 Then
                    ' Beads are shown from the bottom of the rod, so the visible ones are always
                    ' the first k of its ten.
                    Dim k = 0
                    For SharedIndex = 1 To 10
                        If pt(asta * 10 + SharedIndex).Visible = True Then k = k + 1
                    Next
                    If tasto = 1 And k < 10 Then pt(asta * 10 + k + 1).Visible = True
                    If tasto = 2 And k > 0 Then pt(asta * 10 + k).Visible = False
                    LabelSlots(aste + 1).Text = abaco_calc_num(pt, d_int, d_dec)
                End If
                If cosa = "ok" Then
                    ' Compared in hundredths, the same scaling abaco_rappr_num uses, so Double
                    ' error in the decimal places cannot fail a right abacus.
                    If CLng(abaco_calc_num(pt, d_int, d_dec) * 100) = CLng(d_num * 100) Then
                        esatto()
                        p_inizio(3, True)
                    Else
                        errore()
                    End If
                End If
            Case 3
                If memorizza(, , , , , , , , , , , True) = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' Deals the cards laid out by p_carte when 'Invio' is pressed: card num_da(i) takes the place
    ''' of card num_a(i), so the caller's fixed permutation gives the same deal on every run. The
    ''' backs, which never move, are then brought in front, so the cards lie covered.
    ''' </summary>
    Public Sub att_mesc_carte(num_da, num_a, scroll)
        Static d_da, d_a, d_scroll
        Select Case sotto_es
            Case 1
                d_da = num_da
                d_a = num_a
                d_scroll = scroll
                n_carte = UBound(num_da) + 1
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Focus()
                sotto_es = 2
            Case 2
                If memorizza(, , , , , , , , , , , True) = "ok" Then
                    ' All old places are read before any card moves.
                    Dim sx(UBound(d_a)), sy(UBound(d_a))
                    For SharedIndex = 0 To UBound(d_a)
                        sx(SharedIndex) = pt(d_a(SharedIndex)).Left
                        sy(SharedIndex) = pt(d_a(SharedIndex)).Top
                    Next
                    For SharedIndex = 0 To UBound(d_da)
                        pt(d_da(SharedIndex)).Location = New Point(sx(SharedIndex), sy(SharedIndex))
                    Next
                    For SharedIndex = n_carte + 1 To 2 * n_carte
                        pt(SharedIndex).BringToFront()
                    Next
                    p_inizio(3, d_scroll)
                End If
            Case 3
                If memorizza(, , , , , , , , , , , True) = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' The pupil turns the covered cards over one by one: a click on the back of a card listed in
    ''' quali hides that back and shows the card dealt under it. Once every listed card is turned,
    ''' the step ends.
    ''' </summary>
    Public Sub att_gira_carte(quali, scroll)
        Static d_quali, d_scroll, girate
        Select Case sotto_es
            Case 1
                d_quali = quali
                d_scroll = scroll
                girate = 0
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                Dim cosa = memorizza(, , , , , , , , , , , True)
                Dim evento = memorizza(, , , , , , , , , , , , , True)
                Dim indice = memorizza(, , , , , , , , True)
                If cosa = "im" And evento = "mouseup" Then
                    For SharedIndex = 0 To UBound(d_quali)
                        If indice = d_quali(SharedIndex) + n_carte AndAlso pt(indice).Visible = True Then
                            pt(indice).Visible = False
                            girate = girate + 1
                            Exit For
                        End If
                    Next
                    If girate = UBound(d_quali) + 1 Then p_inizio(3, d_scroll)
                End If
            Case 3
                If memorizza(, , , , , , , , , , , True) = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' Blocks of place j (0 units, 1 tens, 2 hundreds, 3 thousands) are pt(9*j+1) to pt(9*j+9),
    ''' over the zone pt(40-j) laid out by p_blocchi_mille_1. Returns how many of them show.
    ''' </summary>
    Private Function conta_blocchi(j)
        Dim k = 0
        For SharedIndex = 1 To 9
            If pt(9 * j + SharedIndex).Visible = True Then k = k + 1
        Next
        conta_blocchi = k
    End Function

    ''' <summary>
    ''' Shows the first k blocks of place j and hides the rest, as p_blocchi_mille_1 does.
    ''' </summary>
    Private Sub mostra_blocchi(j, k)
        For SharedIndex = 1 To 9
            pt(9 * j + SharedIndex).Visible = (SharedIndex <= k)
        Next
    End Sub

    ''' <summary>
    ''' The number the blocks show: thousands, hundreds, tens and units counted together.
    ''' </summary>
    Private Function valore_blocchi()
        Dim v = 0
        For j = 0 To 3
            v = v + conta_blocchi(j) * 10 ^ j
        Next
        valore_blocchi = v
    End Function

    ''' <summary>
    ''' Place (0 to 3) of the coloured zone pressed in the last event, or -1 when the event is not a
    ''' press on one of the zones pt(37) to pt(40).
    ''' </summary>
    Private Function zona_premuta()
        zona_premuta = -1
        Dim indice = memorizza(, , , , , , , , True)
        If memorizza(, , , , , , , , , , , True) = "im" And memorizza(, , , , , , , , , , , , , True) = "mousedown" Then
            If indice >= 37 And indice <= 40 Then zona_premuta = 40 - indice
        End If
    End Function

    ''' <summary>
    ''' The pupil builds num with the blocks: a left press on a coloured zone adds one block of that
    ''' kind, up to nine, and a right press takes one away, with no exchanges. 'Invio' checks the
    ''' blocks against num.
    ''' </summary>
    Public Sub att_blocc_mille_mod_ok(num, scroll)
        Static d_num, d_scroll
        Select Case sotto_es
            Case 1
                d_num = num
                d_scroll = scroll
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True
                MainForm.AcceptButton = MainForm.OkButton
                MainForm.OkButton.Focus()
                sotto_es = 2
            Case 2
                Dim j = zona_premuta(), tasto = memorizza(, , , , , , , True)
                If j >= 0 Then
                    Dim k = conta_blocchi(j)
                    If tasto = 1 And k < 9 Then mostra_blocchi(j, k + 1)
                    If tasto = 2 And k > 0 Then mostra_blocchi(j, k - 1)
                End If
                If memorizza(, , , , , , , , , , , True) = "ok" Then
                    If valore_blocchi() = d_num Then
                        esatto()
                        p_inizio(3, d_scroll)
                    Else
                        errore()
                    End If
                End If
            Case 3
                If memorizza(, , , , , , , , , , , True) = "inizio" Then fine()
        End Select
    End Sub

    ''' <summary>
    ''' The pupil adds or takes away blocks to reach num: a left press on a zone adds that place's
    ''' value and a right press takes it away, and the blocks are redrawn with the exchanges done
    ''' (ten units make a ten, a missing hundred breaks a thousand). 'Invio' checks the blocks; once
    ''' they are right, the pupil writes num in TextSlotGroup1(1) and confirms with 'Invio' again.
    ''' </summary>
    Public Sub att_blocc_mille_agg_ok(num, scroll)
        Static d_num, d_scroll
        Select Case sotto_es
            Case 1
                d_num = num
                d_scroll = scroll
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True
                MainForm.AcceptButton = MainForm.OkButton
                sotto_es = 2
            Case 2
                Dim j = zona_premuta(), tasto = memorizza(, , , , , , , True)
                If j >= 0 Then
                    Dim v = valore_blocchi(), passo = 10 ^ j
                    If tasto = 1 And v + passo <= 9999 Then v = v + passo
                    If tasto = 2 And v >= passo Then v = v - passo
                    For jj = 0 To 3
                        mostra_blocchi(jj, Int(v / 10 ^ jj) Mod 10)
                    Next
                End If
                If memorizza(, , , , , , , , , , , True) = "ok" Then
                    If valore_blocchi() = d_num Then
                        esatto()
                        TextSlotGroup1(1).Enabled = True
                        TextSlotGroup1(1).Focus()
                        sotto_es = 3
                    Else
                        errore()
                    End If
                End If
            Case 3
                v_key_up_t(d_num, TextSlotGroup1(1), 4)
            Case 4
                p_inizio(5, d_scroll)
            Case 5
                v_mouse_up_inizio(6)
            Case 6
                fine()
        End Select
    End Sub
End Module
