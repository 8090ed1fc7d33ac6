''' <summary>
''' Runs a colouring exercise in which the pupil paints 18 balls green and confirms with 'Invio'. It
''' also holds the entry points that start, resume and dispatch this module's exercises. prep_int
''' fills the eserc table, sets ult_eserc and resets esercx, ActivityStep, sotto_es, sotto_sotto_es
''' and AttemptCount before calling prep_intervento; inizio and ritorno_int then reach ritorno,
''' which routes by esercx. esercizio01 reads the latest values from memorizza on every call and
''' acts on "inizio", "im" or "ok". sotto_es moves from 1 to 2 once the balls are drawn, so later
''' calls go to the painting and checking code.
''' </summary>
Module ColoringExercises
    Private Sub esercizio01()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' m carries the kind of input, such as "inizio" or "ok", and m2 the mouse
                        ' action; both come from memorizza, each with a different optional
                        ' argument set.
                        Dim m As Object = memorizza(, , , , , , , , , , , True)
                        Dim m2 As Object = memorizza(, , , , , , , , , , , , , True)
                        If m = "inizio" Then 'prima volta che si passa da questo punto
                            scarica_es()
                            Dim t As Object = "Colora di verde 1 terzo di queste palline e poi premi 'Invio'. Per colorare le palline vedi spiegazioni a lato."
                            Dim s As Object = "Per colorare le palline di verde bisogna muovere il puntatore sopra le immagini tenendo premuto il pulsante sinistro del mouse. Per ripristinare il colore precedente si tiene premuto il pulsante destro."
                            p_cons8(t, 110, 12, 12, 1, True, s, 2)
                            Dim p As Object
                            Dim q, lx, ty, colo, larg
                            p = mag_imm_picturebox
                            q = {0}
                            lx = calc_posx(50, 50, 3, 6)
                            ty = calc_posy(200, 50, 3, 6)
                            colo = {1}
                            larg = {29}
                            p_im2(lx, ty, larg, colo, q)
                            ' The 18 balls are pt(1) to pt(18), uncoloured; 'Invio' (OkButton)
                            ' checks them.
                            For SharedIndex = 1 To 18
                                evid_im(SharedIndex, Color.Empty)
                            Next
                            MainForm.OkButton.Visible = True
                            MainForm.OkButton.Enabled = True
                            ' Making OkButton the AcceptButton lets the Enter key press it, which
                            ' is how 'Invio' reaches the "ok" check below.
                            MainForm.AcceptButton = MainForm.OkButton
                            MainForm.OkButton.Focus()
                            MainForm.inizio.Text = ""
                            ' Moving to 2 sends every later call to the Case Is > 1 branch, so the
                            ' balls are drawn only once.
                            sotto_es = 2
                        Else
                        End If
                    Case Is > 1
                        Dim m As Object = memorizza(, , , , , , , , , , , True)
                        Dim m2 As Object = memorizza(, , , , , , , , , , , , , True)
                        ' The left button colours a ball green, the right one gives it back its
                        ' colour; 'Invio' is right when a third of the 18 balls, 6, are green.
                        If sotto_es = 2 Then
                            If m = "im" And (m2 = "mousedown" Or m2 = "mousemove") Then
                                ' memorizza with its eighth argument set gives the button, 1 or 2,
                                ' and with its ninth the ball index handed to evid_im; any other
                                ' button value leaves the ball as it is.
                                If memorizza(, , , , , , , True) = 1 Then evid_im(memorizza(, , , , , , , , True), Color.Green)
                                If memorizza(, , , , , , , True) = 2 Then evid_im(memorizza(, , , , , , , , True), Color.Empty)
                            End If
                            If m = "ok" Then
                                Dim verdi As Integer = 0
                                For SharedIndex = 1 To 18
                                    If pt(SharedIndex).BackColor = Color.Green Then verdi = verdi + 1
                                Next
                                ' Only an exact count passes: with 6 green balls esatto runs and
                                ' p_inizio(3, True) follows, while 5 or 7 calls errore and leaves
                                ' the colours for another try.
                                If verdi <> 6 Then errore()
                                If verdi = 6 Then esatto() : p_inizio(3, True)
                            End If
                        ElseIf m = "inizio" Then
                            ' This branch runs only when sotto_es is above 2 and m is "inizio"; at
                            ' sotto_es 2 the If above takes every call.
                            fine()
                        End If
                End Select
            Case 2
        End Select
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
        If MainForm.BackButton.Visible = False Then
            ExercisePrep.p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            ' With BackButton visible, n_intervento is reset and everything is unloaded before
            ' ritorno dispatches again on the current esercx.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub
    Public Sub prep_int()
        eserc(1) = 2
        eserc(2) = 2
        eserc(3) = 2
        eserc(4) = 2
        eserc(5) = 4
        eserc(6) = 1
        eserc(7) = 3
        eserc(8) = 3
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ult_eserc = 8 'mettere indice ultimo esercizio da eseguire
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' conta_es shows the exercises left after this one: with ult_eserc 8 and esercx 1 it reads
        ' 7.
        MainForm.conta_es.text = ult_eserc - esercx
        Select Case esercx
            Case 1
                esercizio01()
            Case 2
            Case 3
            Case 4
            Case 5
            Case 6
            Case 7
            Case 8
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
