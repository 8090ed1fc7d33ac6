Module int_ri_vis

    ''' <summary>
    ''' re keeps a cell's score text while a press makes the cell show its own index, so the release
    ''' can put it back; press and release share it, so each release pairs with the last press.
    ''' </summary>
    Private re, rf As Object

    ''' <summary>
    ''' Fills eserc slots 1 to 12 with fixed values, sets the exercise counters to 1 and then builds
    ''' the results screen; with ult_eserc and esercx both 1, a later return shows 0 in conta_es and
    ''' goes to esercizio01.
    ''' </summary>
    Public Sub prep_int() 'chiamata dall'entrata. proviene dalla form esercizi
        eserc(1) = 1 : eserc(2) = 1 : eserc(3) = 8 : eserc(4) = 8 : eserc(5) = 8
        eserc(6) = 1 : eserc(7) = 1 : eserc(8) = 0 : eserc(9) = 0 : eserc(10) = 4
        eserc(11) = 0 : eserc(12) = 0 ': ripetizioni
        ult_eserc = 1 : esercx = 1 : ActivityStep = 1 : sotto_es = 1 : sotto_sotto_es = 1
        AttemptCount = 0 ' marchio che l'esercizio non c'e' nella precedente sequenza
        prep_intervento()
    End Sub

    Public Sub ritorno_int() 'chiamata dal dispo ritorno
        ritorno()
    End Sub

    Private Sub ritorno() 'torna a dove e' stato richiamato
        ' Shows ult_eserc minus esercx, for example 1 - 1 = 0 after prep_int.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Only esercx 1 has a handler; values 2 to 12, and any other value, do nothing.
        Select Case esercx
            Case 1
                esercizio01()
            Case 2
                Exit Select
            Case 3
                Exit Select
            Case 4
                Exit Select
            Case 5
                Exit Select
            Case 6
                Exit Select
            Case 7
                Exit Select
            Case 8
                Exit Select
            Case 9
                Exit Select
            Case 10
                Exit Select
            Case 11
                Exit Select
            Case 12
                Exit Select
        End Select
    End Sub

    Private Sub esercizio01() 'legge e memorizza le risposte
        ' Each memorizza call sets a different single flag to True and gets back a different
        ' stored item of the current event; er is used below as a cell index.
        Dim leggitb = ExerciseEngine.memorizza(, , , , , , , , , , , True, , , , , , , )
        Dim er = ExerciseEngine.memorizza(, , , , , , , , True, , , , , , , , , , )
        Dim lettc = ExerciseEngine.memorizza(, , , , , , , , , , , , , True, , , , , )
        ' When leggitb is "c" and er is 1, n_intervento is set to -1, scarica_tutto runs, and
        ' control is handed to entrata.comincia.
        If leggitb = "c" And er = 1 Then
            n_intervento = -1 : ExerciseEngine.scarica_tutto() : entrata.comincia()
        End If
        Select Case ActivityStep
            Case 1  'pagine di presentazione delle domande
                Select Case sotto_es
                    Case 1
                        ' Only events with leggitb "l" reach this logic, and lettb chooses what a
                        ' press shows.
                        If leggitb = "l" Then 'descrizione domanda
                            Dim lettb = ExerciseEngine.memorizza(, , , , , , , True, , , , , , , , , , , )
                            Dim sce = ExerciseEngine.memorizza(, , , , , , , , , , , , , True, , , , , )
                            ' With lettb 1, a press shows label 61 with contenuto(er); with lettb
                            ' 2, cell er shows its index instead of its score, so cell 12 reads
                            ' "12" until release.
                            If sce = "mousedown" Then
                                If lettb = 1 Then
                                    LabelSlots(61).Visible = True : LabelSlots(61).text = contenuto(er)
                                End If
                                If lettb = 2 Then
                                    re = LabelSlots(er).text : LabelSlots(er).text = er
                                End If
                            End If
                            ' A release undoes the press: it hides label 61, or writes the stashed
                            ' text back into cell er.
                            If sce = "mouseup" Then
                                If lettb = 1 Then
                                    LabelSlots(61).Visible = False
                                End If
                                If lettb = 2 Then
                                    LabelSlots(er).text = re
                                End If
                            End If
                        End If
                    Case 2
                End Select
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Removes an entry by shifting later entries down one place; with eliminato 3, nomial(3..9)
    ''' goes into nomial(2..8) and pagella rows 4..10 go into rows 3..9 for all 60 columns.
    ''' </summary>
    Public Sub elimina(ByVal eliminato)
        'elimina risposta 
        For CurrentIndex = eliminato To 9
            nomial(CurrentIndex - 1) = nomial(CurrentIndex)
            For RowIndex = 1 To 60
                pagella(CurrentIndex, RowIndex) = pagella(CurrentIndex + 1, RowIndex)
            Next
        Next
        ' After the shift the last slots hold duplicates, so nomial(9) is cleared and pagella row
        ' 10 is zeroed.
        nomial(9) = Nothing
        For CurrentIndex = 1 To 60
            pagella(10, CurrentIndex) = 0
        Next
    End Sub

    Private Sub prep_intervento() 'prepara quello che serve al 
        ' intervento. Chiamato ogni volta che si arrivo all'intervento dall'entrata
        Dim stili2, dimi2, xx2, yy2, benfo, xb, yb, bencol, bentst, bencoli As Object
        ' WindowState 2 maximises the form before the controls are laid out.
        MainForm.Show() : MainForm.WindowState = 2
        stili2 = {2} : dimi2 = {1} : bencoli = {Color.Black}
        ' Heights and tops are scaled by HeightScale, and widths and lefts by rs,
        ' throughout the layout.
        benfo = {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
        xx2 = {70} : yy2 = {40}
        xb = calc_posx(78 - 35, 41 + 30, 6, 10) ' 43, 71, 6, 10
        yb = calc_posy(237 + 33, 8 + 33, 6, 10) '270, 41, 6, 10
        bencol = {Color.White} : bentst = {""}
        ApplyLabelLayout(yy2, xx2, bentst, xb, yb, bencol, benfo, stili2, dimi2, bencoli)
        benfo = {New Font("arial", 10 * HeightScale, FontStyle.Bold)}
        xx2 = {99} : yy2 = {28} : xb = {700} : yb = {571}
        ' This single button is labelled "Ritorno" and placed at 700, 571.
        bencol = {Color.DarkGray} : bentst = {"Ritorno"}
        p_c(yy2, xx2, bentst, xb, yb, bencol, benfo)
        xx2 = {750} : yy2 = {70} : bentst = {""} : xb = {25} : yb = {520}
        benfo = {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        stili2 = {1}
        dimi2 = {0}  ' vuoto
        bencol = {Color.Transparent} : bencoli = {Color.White}
        p_l_trasp(yy2, xx2, bentst, xb, yb, benfo, stili2, dimi2, bencol, bencoli)
        MainForm.porta_cons.Height = 220 * HeightScale : MainForm.porta_cons.Width = 780 * rs
        MainForm.porta_cons.Top = 20 * HeightScale : MainForm.porta_cons.Left = 5 * rs
        MainForm.porta_cons.Font = New Font("arial", 12 * HeightScale)
        MainForm.porta_cons.AutoSize = False : MainForm.porta_cons.BorderStyle = 0
        MainForm.porta_cons.BackColor = Color.Transparent : MainForm.porta_cons.ForeColor = Color.Black
        MainForm.porta_cons.Visible = True : MainForm.porta_cons.Enabled = True
        ' porta_cons becomes a borderless, transparent 780 by 220 text area near the top that
        ' shows spieg_ri_vis2.
        MainForm.porta_cons.Text = spieg_ri_vis2
        MainForm.sfondo.Height = 608 * HeightScale : MainForm.sfondo.Width = 808 * rs
        MainForm.sfondo.Left = -4 * rs : MainForm.sfondo.Top = -6 * HeightScale
        MainForm.sfondo.Image = MagnifierForm1.PictureBox3.Image
        MainForm.sfondo.SizeMode = 0 ' 1 =>strecth; 2=>autosize; 3=>center
        ' The background picture is assigned but kept hidden and disabled.
        MainForm.sfondo.Visible = False : MainForm.sfondo.Enabled = False
        ' A relative name, so voti.txt is looked up in the current working directory; if it is
        ' missing, the cells keep their current text.
        Dim d As String = "voti.txt"
        If IO.File.Exists(d) Then
            Dim legg() As String = IO.File.ReadAllLines(d)
            For CurrentIndex = 0 To Math.Min(59, legg.Length - 1)
                pagella2(CurrentIndex) = legg(CurrentIndex)
            Next
            For CurrentIndex = 0 To Math.Min(59, legg.Length - 1)
                LabelSlots(CurrentIndex + 1).text = legg(CurrentIndex)
            Next
        End If
        For CurrentIndex = 1 To 60
            ' Empty cells get the marker -200, so the numeric band tests below can run on every
            ' cell.
            If LabelSlots(CurrentIndex).text = "" Then LabelSlots(CurrentIndex).text = -200
        Next
        For CurrentIndex = 1 To 60
            ' Each comparison converts the text to a number. Whole-number bands are: above 95
            ' yellow, 86 to 95 orange, 66 to 85 green-yellow, 31 to 65 dark cyan, below 31 red;
            ' for example, "70" passes only the third test.
            If LabelSlots(CurrentIndex).text > 95 Then LabelSlots(CurrentIndex).BackColor = Color.Yellow
            If LabelSlots(CurrentIndex).text < 96 And LabelSlots(CurrentIndex).text > 85 Then LabelSlots(CurrentIndex).BackColor = Color.Orange
            If LabelSlots(CurrentIndex).text < 86 And LabelSlots(CurrentIndex).text > 65 Then LabelSlots(CurrentIndex).BackColor = Color.GreenYellow
            If LabelSlots(CurrentIndex).text < 66 And LabelSlots(CurrentIndex).text > 30 Then LabelSlots(CurrentIndex).BackColor = Color.DarkCyan
            If LabelSlots(CurrentIndex).text < 31 Then LabelSlots(CurrentIndex).BackColor = Color.Red
            ' Marker cells first turn red under the last band, then are reset to white with empty
            ' text, so missing scores show as blank white cells.
            If LabelSlots(CurrentIndex).text = -200 Then
                LabelSlots(CurrentIndex).BackColor = Color.White : LabelSlots(CurrentIndex).text = ""
            End If
        Next
    End Sub

End Module
