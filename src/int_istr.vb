Module int_istr
    ''' <summary>
    ''' Reads three values from ExerciseEngine.memorizza; the calls differ only in which optional
    ''' argument is passed True. The results are compared with "c", 2 and "mouseup" below.
    ''' </summary>
    Private Sub esercizio01()

        Dim ogg As Object
        ogg = ExerciseEngine.memorizza(, , , , , , , , , , , True)

        Dim n_comm As Object
        n_comm = ExerciseEngine.memorizza(, , , , , , , , True)

        Dim avv As Object
        avv = ExerciseEngine.memorizza(, , , , , , , , , , , , , True)

        ' The return path runs only when all three values match. It releases everything through
        ' scarica_tutto, sets n_intervento to -5 and hands control to entrata.comincia. With
        ' n_comm equal to 1, nothing happens yet.
        If ogg = "c" And n_comm = 2 Then
            If avv = "mouseup" Then
                ExerciseEngine.scarica_tutto()
                n_intervento = -5
                entrata.comincia()
            End If
        End If

        If ogg = "c" And n_comm = 1 Then
            ' continuazione dello stesso esercizio
        End If
    End Sub
    ''' <summary>
    ''' The remaining exercise procedures are empty, so ritorno does nothing when esercx is from 2
    ''' to 12.
    ''' </summary>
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
        ' A hidden back button sends control to ExercisePrep.p_schermo. Otherwise n_intervento is
        ' reset, everything is released and ritorno dispatches on esercx. The two tests cover both
        ' Boolean values, so exactly one branch runs.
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
        ' With ult_eserc 2 and esercx 1, ritorno later shows 2 - 1 = 1 in conta_es and runs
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
        My.Forms.MainForm.rtb.Width = 700 * rs
        My.Forms.MainForm.rtb.Height = 580 * rs
        My.Forms.MainForm.rtb.Top = 10 * rs
        My.Forms.MainForm.rtb.Left = 10 * rs
        My.Forms.MainForm.rtb.BackColor = Color.White

        ' rtbm acts as a staging box: the whole file is loaded there, and only the text between
        ' the two markers is copied into the visible rtb.
        My.Forms.MainForm.rtbm.LoadFile("spieg.rtf")
        Dim p1 As Object
        Dim p2 As Object
        Dim si As Object = "s_istr"
        Dim fi As Object = "f.i.n.e.3"

        ' Adding the marker length starts the selection just after "s_istr". For example, a marker
        ' at 100 gives p1 = 106, and an end marker at 400 gives a SelectionLength of 294.
        ' RichTextBox.Find returns -1 when the text is absent.
        p1 = My.Forms.MainForm.rtbm.Find(si) + Len(si)
        p2 = My.Forms.MainForm.rtbm.Find(fi)
        My.Forms.MainForm.rtbm.SelectionStart = p1
        My.Forms.MainForm.rtbm.SelectionLength = p2 - p1

        My.Forms.MainForm.rtb.Rtf = My.Forms.MainForm.rtbm.SelectedRtf
        My.Forms.MainForm.rtb.SelectionLength = 0
        My.Forms.MainForm.rtb.Visible = True
        My.Forms.MainForm.rtb.Enabled = True

        ' 2 bottoni 
        Dim fo(1) As Font
        Dim alt(1) As Integer
        Dim lar(1) As Integer
        Dim left(1) As Integer
        Dim top(1) As Integer
        Dim col(0) As Color
        Dim scr(1) As String
        fo(0) = New Font("arial", 12 * HeightScale, FontStyle.Bold)
        fo(1) = New Font("arial", 10 * HeightScale, FontStyle.Bold)
        alt(0) = 80
        alt(1) = 80

        lar(0) = 50
        lar(1) = 28

        left(0) = 720
        left(1) = 720

        top(0) = 300
        top(1) = 571

        col(0) = Color.LightGray


        scr(0) = "stampa"
        scr(1) = "Ritorno"
        prep_cb.p_c(lar, alt, scr, left, top, col, fo)
        ' After the buttons are laid out, Cells(1) is hidden.
        Cells(1).visible = False


    End Sub
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows ult_eserc minus esercx in conta_es. An esercx outside 1 to 12 matches no Case and
        ' calls nothing.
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
