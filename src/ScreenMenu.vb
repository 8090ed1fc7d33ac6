''' <summary>
''' Builds a maximized menu screen of numbered exercise tiles and buttons, then reacts to the events
''' it is fed. prep_int must run first: it resets the module's counters and calls prep_intervento,
''' which creates the controls that esercizio01 later reads and changes. Each later event enters
''' through ritorno_int and is dispatched on esercx to one of twelve handlers, of which only
''' esercizio01 has code. The module shares eserc, esercx, Cont1, codice_si, n_intervento and
''' LabelSlots with the rest of the program, and the screen is left through scarica_tutto followed
''' by entrata.comincia.
''' </summary>
Module ScreenMenu
    ''' <summary>
    ''' Gives eserc(1..12) fixed values and sets esercx to 1, so every dispatch after this one goes
    ''' to esercizio01.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1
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
        ult_eserc = 1
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub
    ''' <summary>
    ''' ritorno is Private, so code outside the module reaches the dispatch only through this
    ''' wrapper.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Right after prep_int, ult_eserc and esercx are both 1, so the counter shows 0.
        MainForm.conta_es.Text = ult_eserc - esercx

        ' An esercx outside 1..12 matches no case, and the event is ignored.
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
    Private Sub esercizio01()

        Dim w As Object
        Dim n As Object
        Dim q As Object
        Dim t As Object

        ' Each memorizza call passes True in a single optional position, and each returns one
        ' property of the current event. The three results are compared below with "c" or "timer",
        ' with 1 or 2, and with "mousedown" or "mouseup".
        n = memorizza(, , , , , , , , , , , True)
        q = memorizza(, , , , , , , True)
        t = memorizza(, , , , , , , , , , , , , True)

        If (n = "c" And q = 1 And t = "mousedown") Then
            w = memorizza(, , , , , , , , True)
            Select Case w
                ' Values 1 to 10 start the chosen item at once with n_intervento 0, without the
                ' file check.
                Case 1 To 10
                    salva_int = w
                    n_intervento = 0
                    scarica_tutto()
                    entrata.comincia()
                Case 11 To 60
                    ' codice_si was set in prep_intervento. When the value stored in codice.dll
                    ' matches the one recomputed here, the item starts with n_intervento 0. On a
                    ' mismatch the file is deleted and codice_si is cleared, so the following If
                    ' runs in the same click and starts the item with n_intervento -5 instead.
                    If codice_si = True Then
                        Dim cont As Integer
                        Dim cont_giusto As Integer
                        FileOpen(1, "codice.dll", OpenMode.Binary)
                        FileGet(1, cont)
                        FileClose(1)
                        Dim k As New IO.FileInfo(Environment.SystemDirectory & IO.Path.DirectorySeparatorChar)
                        Dim m As Object
                        ' Right takes the last two characters of the creation time's string form,
                        ' so the result depends on the date format. For example, text ending in
                        ' "45" gives m = 55.
                        m = Right(k.CreationTime, 2) + 10
                        cont_giusto = trova_codice(m)
                        If cont_giusto = cont Then
                            salva_int = w
                            n_intervento = 0
                            scarica_tutto()
                            entrata.comincia()
                        End If
                        If cont_giusto <> cont Then
                            My.Computer.FileSystem.DeleteFile("codice.dll")
                            codice_si = False
                        End If
                    End If
                    If codice_si = False Then
                        salva_int = w
                        n_intervento = -5
                        scarica_tutto()
                        entrata.comincia()
                    End If
                Case 61
                    ' The parity of Cont1 alternates the two branches. On even clicks the text box
                    ' is shown, and LabelSlots(3) starts at -200 for the timer to slide in. On odd
                    ' clicks the text box is hidden again.
                    If Cont1 Mod 2 = 0 Then
                        MainForm.rtb.Visible = True
                        LabelSlots(3).visible = True
                        LabelSlots(3).text = "Premere di nuovo il pulsante 'Spiegazioni' per nascondere il testo."
                        LabelSlots(3).Left = -200
                        MainForm.timer.Enabled = True
                        MainForm.timer.Interval = 100
                    Else
                        MainForm.rtb.Visible = False
                        LabelSlots(3).visible = True
                        LabelSlots(3).text = "Premere  il pulsante 'Spiegazioni'per conoscere il funzionamento del programma"
                        LabelSlots(3).ForeColor = Color.Black

                    End If
                    Cont1 = Cont1 + 1

                Case 62
                    n_intervento = -2
                    scarica_tutto()
                    entrata.comincia()

                Case 63
                    n_intervento = -3
                    scarica_tutto()
                    entrata.comincia()

                ' End stops the whole application immediately, without running scarica_tutto.
                Case 64
                    End
            End Select

        End If

        ' For group-2 controls, pressing the mouse shows contenuto(w) in LabelSlots(4) and
        ' releasing it hides the label again.
        If (n = "c" And t = "mousedown") AndAlso q = 2 Then
            w = memorizza(, , , , , , , , True)
            LabelSlots(4).Visible = True
            LabelSlots(4).text = contenuto(w)
        End If

        If (n = "c" And t = "mouseup") AndAlso q = 2 Then
            w = memorizza(, , , , , , , , True)
            LabelSlots(4).Visible = False
            LabelSlots(4).text = contenuto(w)
        End If

        If n = "timer" Then
            ' Each tick moves the label by 1/50 of its width. With a width of 700 and rs = 1, the
            ' step is 14, so it takes 18 ticks of 100 ms to go from -200 to 43, where it is
            ' clamped.
            LabelSlots(3).Left = LabelSlots(3).Left + (LabelSlots(3).Width / 50)
            If LabelSlots(3).Left >= 43 * rs Then
                MainForm.timer.Enabled = False
                LabelSlots(3).Left = 43 * rs
            End If
        End If

    End Sub
    ''' <summary>
    ''' esercizio02 through esercizio12 are empty, so a dispatch to them has no effect.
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

    Private Sub prep_intervento()
        MainForm.Show()
        MainForm.WindowState = FormWindowState.Maximized

        ' e holds one back colour and mm one caption for each of the 60 tiles, and the two arrays
        ' share an index.
        Dim e(59) As Object
        Dim mm(59) As Object
        Dim i_1 As Object
        Dim i_7 As Object
        Dim i_8 As Object
        Dim i_9 As Object

        i_1 = Color.Orange
        i_7 = Color.Yellow
        i_8 = Color.LightCyan
        i_9 = Color.GreenYellow
        Dim font1 = New Object() {New Font("courier new", 16 * HeightScale, FontStyle.Bold)}
        Dim cordx = New Object() {70}
        Dim cordy = New Object() {60}
        Dim c1x As Object = calc_posx(43, 70, 6, 10)
        Dim c1y As Object = calc_posy(179, 60, 6, 10)
        Dim x As Object
        ' Choose is 1-based, hence b + 1. Every row of ten gets the same pattern: orange in
        ' columns 1-4, yellow in column 5, light cyan in columns 6-7, orange in column 8 and
        ' green-yellow in columns 9-10. Six rows fill indices 0 to 59.
        For SharedIndex = 0 To 5
            For b = 0 To 9
                x = Choose(b + 1, i_1, i_1, i_1, i_1, i_7, i_8, i_8, i_1, i_9, i_9)
                e(b + SharedIndex * 10) = x
            Next
        Next
        For SharedIndex = 0 To 59
            ' Tiles are captioned 1 to 60, one more than their array index.
            mm(SharedIndex) = SharedIndex + 1
        Next
        p_c(cordy, cordx, mm, c1x, c1y, e, font1)

        'creo label spiegazioni
        font1 = New Object() {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
        Dim dimx = New Object() {233, 233, 234, 99}
        Dim dimy = New Object() {50, 50, 50, 28}
        Dim coordx As Object = New Integer() {43, 276, 509, 700}
        Dim coordy As Object = New Integer() {85, 85, 85, 571}
        Dim col As Object = New Color() {Color.LightGray}
        Dim scr As Object = New String() {"Spiegazioni", "Obiettivi", "Esiti delle esercitazioni", "Chiudi"}
        p_c(dimy, dimx, scr, coordx, coordy, col, font1)

        'creo label tipologia esercizi
        dimx = New Object() {700, 700, 700, 650}
        dimy = New Object() {40, 45, 40, 50}
        coordx = New Integer() {43, 43, 43, 43}
        coordy = New Integer() {15, 140, 55, 550}
        scr = New String() {"MATEMATICA 4^ ELEMENTARE (parte prima)", "Esercitazioni", "Premere  il pulsante 'Spiegazioni'per conoscere il funzionamento del programma", ""}
        font1 = New Object() {New Font("arial", 20 * HeightScale, FontStyle.Bold), New Font("arial", 16 * HeightScale, FontStyle.Bold), New Font("arial", 12 * HeightScale, FontStyle.Bold), New Font("arial", 10 * HeightScale, FontStyle.Bold)}
        Dim alig As Object = New Integer() {2, 2, 2, 1}
        ' angl has four elements, all 0.
        Dim angl As Object = New Integer(3) {}
        Dim coll As Object = New Color() {Color.Transparent}
        Dim colp As Object = New Color() {Color.Red, Color.Black, Color.Black, Color.Black}
        p_l_trasp(dimy, dimx, scr, coordx, coordy, font1, alig, angl, coll, colp)
        ' LabelSlots(4) starts visible, and esercizio01 later shows and hides it on mouse events.
        LabelSlots(4).Visible = True

        ' The text box uses the same left edge (43 * rs) and width (700) as the labels. It also
        ' uses the same left position at which the timer stops LabelSlots(3).
        MainForm.rtb.Width = 700 * rs
        MainForm.rtb.Height = 430 * HeightScale
        MainForm.rtb.Top = 140 * HeightScale
        MainForm.rtb.Left = 43 * rs
        MainForm.rtb.BackColor = Color.Yellow
        MainForm.rtb.BringToFront()
        ' rtbm serves as a staging box. The whole file is loaded into it, and only the RTF between
        ' the two markers is copied into rtb.
        MainForm.rtbm.LoadFile("spieg.rtf")

        Dim uno As Object = "s_spieg"
        Dim due As Object = "f.i.n.e"
        ' Adding the marker's length (7) skips the marker itself. A marker found at 120 makes the
        ' selection start at 127.
        Dim uno_int = MainForm.rtbm.Find(uno) + Len(uno)

        Dim due_int = MainForm.rtbm.Find(due)
        MainForm.rtbm.SelectionStart = uno_int
        MainForm.rtbm.SelectionLength = due_int - uno_int

        MainForm.rtb.Rtf = MainForm.rtbm.SelectedRtf
        MainForm.rtb.SelectionLength = 0
        MainForm.rtb.Enabled = True
        ' This result is read later by esercizio01 to decide whether to run the stored-value
        ' check.
        codice_si = IO.File.Exists("codice.dll")
        If codice_si = False Then
            ' The system folder is taken as a folder path, ending in a separator, so that it stays
            ' legal where the platform gives an empty SystemDirectory (Mono on Linux: the root).
            Dim k As New IO.FileInfo(Environment.SystemDirectory & IO.Path.DirectorySeparatorChar)
            Dim m As Integer = Right(k.CreationTime, 2) + 10
            ' The same m is combined into one identifier. For example, m = 55 gives 78,000,000 +
            ' 620,000 + 7,300 + 55 = 78,627,355.
            Dim n_identif_p As Integer = (m + 23) * 1000000
            Dim n_identif_s As Integer = (m + 7) * 10000
            Dim n_identif_m As Integer = (m + 18) * 100
            n_identificativo_vero = n_identif_p + n_identif_s + n_identif_m + m
        End If

    End Sub

End Module
