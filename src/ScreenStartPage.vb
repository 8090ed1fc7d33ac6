''' <summary>
''' Builds a start screen and sends control to a routine chosen by the current exercise number.
''' prep_int seeds the eserc table and the step counters, then prep_intervento shows MainForm
''' maximized and lays out three captioned entries, an image and a title label. inizio either
''' redraws through p_schermo when BackButton is hidden, or resets n_intervento to 0, clears with
''' scarica_tutto and goes through ritorno. ritorno updates conta_es and picks an esercizioNN
''' routine by esercx; esercizio01 reacts to a mouse-down on "c" by setting n_intervento and
''' restarting through entrata.comincia.
''' </summary>
Module ScreenStartPage
#Region "ESERCITAZIONI"
    Private Sub esercizio01()
        Dim cb, gi, ev
        ' Each memorizza call sets a different positional flag to True and so returns a different
        ' stored value: cb is compared with "c", ev with "mousedown", and gi is used as a 1–3
        ' selector.
        cb = memorizza(, , , , , , , , , , , True, , , , , , , )
        gi = memorizza(, , , , , , , , True, , , , , , , , , , )
        ev = memorizza(, , , , , , , , , , , , , True, , , , , )
        If cb = "c" Then
            If ev = "mousedown" Then
                ' gi decides what n_intervento holds when comincia runs: 1 restores salva_int, 2
                ' sets -7, 3 sets -1. Any other value leaves everything unchanged.
                Select Case gi
                    Case 1
                        n_intervento = salva_int
                        scarica_tutto()
                        entrata.comincia()
                    Case 2
                        n_intervento = -7
                        scarica_tutto()
                        entrata.comincia()
                    Case 3
                        scarica_tutto()
                        n_intervento = -1
                        entrata.comincia()
                End Select
            End If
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
#End Region
    Public Sub inizio()
        ' A hidden BackButton only redraws; a visible one resets n_intervento to 0 before
        ' dispatching.
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select

    End Sub
    Public Sub prep_int()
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
        ' With ult_eserc 2 and esercx 1, the first ritorno shows 2 - 1 = 1 in conta_es and runs
        ' esercizio01.
        ult_eserc = 2
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    Private Sub prep_intervento()
        MainForm.Show()
        MainForm.WindowState = FormWindowState.Maximized
        ' The arrays are parallel, so element i of each describes the same entry. Font sizes scale
        ' with HeightScale; for example, 12 at a scale of 1.5 gives 18.
        Dim font() = New Font() {New Font("arial", 12 * HeightScale, FontStyle.Bold),
                                  New Font("arial", 12 * HeightScale, FontStyle.Bold),
                                  New Font("arial", 10 * HeightScale, FontStyle.Bold)}
        Dim al() = New Integer() {150, 150, 100}
        Dim ta() = New Integer() {50, 50, 28}
        Dim le() = New Integer() {140, 540, 700}
        Dim hei() = New Integer() {500, 500, 571}
        Dim col() = New Color() {Color.LightGray}
        Dim txt() As String = {"Esercitazione", "Schede", "Ritorno"}
        p_c(ta, al, txt, le, hei, col, font)

        Dim immob(0) As Integer
        Dim nimm() As Integer = {1}
        al = New Integer() {150}
        ta = New Integer() {100}
        le = New Integer() {330}
        hei = New Integer() {300}
        ' The picture comes from slot 11 of mag_imm_picturebox. pt(1) is raised afterwards so that
        ' it sits above the entries.
        Dim path() = New Object() {mag_imm_picturebox(11).image}
        p_im(ta, al, le, hei, path, nimm, immob)
        pt(1).BringToFront()

        Dim inft() As Integer = {2}
        Dim imm(0) As Integer
        Dim col1() = New Color() {Color.Black}
        font = New Font() {New Font("arial", 36 * HeightScale, FontStyle.Bold)}
        al = New Integer() {540}
        ta = New Integer() {60}
        le = New Integer() {130}
        hei = New Integer() {120}
        Dim ffc() = New Color() {Color.Transparent}
        ' The title embeds salva_int; for example, 5 gives "Esercitazione N° 5".
        txt = New String() {"Esercitazione N° " & salva_int}
        ApplyLabelLayout(ta, al, txt, le, hei, ffc, font, inft, imm, col1)
        LabelSlots(2).BringToFront()
    End Sub
    Public Sub ritorno_int()
        ' Public entry point for the private dispatcher.
        ritorno()
    End Sub

    Private Sub ritorno()
        ' The difference is converted implicitly to text; for example, 2 - 1 shows "1".
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx outside 1–12 matches no case, so only the counter changes.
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
