Module int_ob
    ''' <summary>
    ''' Same check as esercizio01 in int_istr, but without the "mouseup" test. When memorizza
    ''' returns "c" and 2, everything is released, n_intervento becomes -1 and entrata.comincia
    ''' takes over.
    ''' </summary>
    Private Sub esercizio01()
        Dim ogg As Object
        ogg = ExerciseEngine.memorizza(, , , , , , , , , , , True)

        Dim n_comm As Object
        n_comm = ExerciseEngine.memorizza(, , , , , , , , True)

        If ogg = "c" And n_comm = 2 Then
            ExerciseEngine.scarica_tutto()
            n_intervento = -1
            entrata.comincia()
        End If

        If ogg = "c" And n_comm = 1 Then
            ' continuazione dello stesso esercizio
        End If
    End Sub
    Private Sub esercizio02()
    End Sub
    Private Sub esercizio03()
    End Sub
    Private Sub esercizio04()
    End Sub
    Private Sub esercizio05()
    End Sub
    Private Sub esercizio06()
    End Sub
    Private Sub esercizio07()
    End Sub
    Private Sub esercizio08()
    End Sub
    Private Sub esercizio09()
    End Sub
    Private Sub esercizio10()
    End Sub
    Private Sub esercizio11()
    End Sub
    Private Sub esercizio12()
    End Sub
    Public Sub inizio()
        Dim vero As Boolean = True
        Dim rit_vis As Boolean = My.Forms.MainForm.BackButton.Visible
        ' Once prep_intervento has shown BackButton, a later call here skips p_schermo. It resets
        ' n_intervento to 0, releases through scarica_tutto and then dispatches via ritorno.
        If rit_vis = False Then
            ExercisePrep.p_schermo()
            Exit Sub
        End If
        If rit_vis = vero Then
            n_intervento = 0
            ExerciseEngine.scarica_tutto()
            ritorno()

        End If

    End Sub
    Public Sub prep_int()
        ' es. x colori diversi
        eserc(1) = 3
        eserc(2) = 1
        eserc(3) = 8
        eserc(4) = 8
        eserc(5) = 8
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 4
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc 2 and esercx 1 make conta_es read 2 - 1 = 1 and route ritorno to esercizio01.
        ult_eserc = 2
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    Private Sub prep_intervento()
        ' Widths and left offsets scale by rs, while heights and top offsets scale by
        ' HeightScale.
        My.Forms.MainForm.rtb.Width = 700 * rs
        My.Forms.MainForm.rtb.Height = 580 * HeightScale
        My.Forms.MainForm.rtb.Top = 10 * HeightScale
        My.Forms.MainForm.rtb.Left = 10 * rs
        My.Forms.MainForm.rtb.BackColor = Color.White

        Dim p1 As Object
        Dim p2 As Object
        Dim so As Object = "s_obiettivi"
        Dim fo As Object = "f.i.n.e.1"
        My.Forms.MainForm.rtbm.LoadFile("spieg.rtf")

        ' so.length is resolved at run time because so is declared Object. The selection runs from
        ' just after "s_obiettivi" up to the start of "f.i.n.e.1". For example, a marker at 120
        ' gives 120 + 11 = 131, and an end at 500 gives a length of 369.
        p1 = My.Forms.MainForm.rtbm.Find(so) + so.length
        p2 = My.Forms.MainForm.rtbm.Find(fo)
        My.Forms.MainForm.rtbm.SelectionStart = p1
        My.Forms.MainForm.rtbm.SelectionLength = p2 - p1

        My.Forms.MainForm.rtb.Rtf = My.Forms.MainForm.rtbm.SelectedRtf
        My.Forms.MainForm.rtb.Visible = True
        My.Forms.MainForm.rtb.Enabled = True

        ' x interventi dove sono presenti spiegazione e bottone ritorno
        My.Forms.MainForm.BackButton.Font = New Font("arial", 12 * HeightScale, FontStyle.Bold)
        My.Forms.MainForm.BackButton.Width = 80 * rs
        My.Forms.MainForm.BackButton.Height = 28 * HeightScale
        My.Forms.MainForm.BackButton.Left = 720 * rs
        My.Forms.MainForm.BackButton.Top = 571 * HeightScale
        My.Forms.MainForm.BackButton.BackColor = Color.LightGray
        My.Forms.MainForm.BackButton.ForeColor = Color.Black
        My.Forms.MainForm.BackButton.Text = "Ritorno"
        My.Forms.MainForm.BackButton.Visible = True
        My.Forms.MainForm.BackButton.Enabled = True
        ' stampa prints the objectives (PrintDocument1's page for -2).
        My.Forms.MainForm.stampa.Bounds = New Rectangle(720 * rs, 535 * HeightScale, 80 * rs, 28 * HeightScale)
        My.Forms.MainForm.stampa.Font = My.Forms.MainForm.BackButton.Font
        My.Forms.MainForm.stampa.Visible = True

    End Sub
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Displays ult_eserc minus esercx. Only esercizio01 has code, so any other esercx leaves
        ' the screen unchanged.
        My.Forms.MainForm.conta_es.text = ult_eserc - esercx
        Select Case esercx
            Case 1
                esercizio01()
            Case 2
                esercizio02()
            Case 3
                esercizio03()
            Case 4
                esercizio04()
            Case 5
                esercizio05()
            Case 6
                esercizio06()
            Case 7
                esercizio07()
            Case 8
                esercizio08()
            Case 9
                esercizio09()
            Case 10
                esercizio10()
            Case 11
                esercizio11()
            Case 12
                esercizio12()
        End Select

    End Sub

End Module
