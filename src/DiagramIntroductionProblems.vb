''' <summary>
''' Runs a short series of arithmetic word problems. In most of them the user fills in the cells of
''' an operation diagram, and some also have column additions and subtractions worked on a grid. In
''' the last exercise the user instead clicks the diagram that fits a problem. prep_int sets a
''' per-exercise step count and resets the shared position values (esercx, ActivityStep, sotto_es)
''' before handing off to prep_intervento. ritorno dispatches on esercx to the matching esercizio
''' routine, and each routine branches on ActivityStep and sotto_es. On sub-step 1 a routine builds
''' its scene only when memorizza returns "inizio", then passes the expected answers to an att_
''' routine; every later sub-step calls that same att_ routine with zeros. In the multi-step
''' problems, the result worked on the grid in one step is the value typed into the diagram in the
''' next, so the diagram fills up across several ActivityStep values.
''' </summary>
Module DiagramIntroductionProblems

    ''' <summary>
    ''' Single-step diagram problem: cell 1 starts at 500 and the user types the other six cells,
    ''' pressing Enter after each as the prompt says.
    ''' </summary>
    Private Sub esercizio01()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    ' The scene is built only when memorizza returns "inizio"; any other result
                    ' leaves this sub-step without drawing or arming anything.
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2, posy As Object
                            s_1 = "Risolvi questo problema con un diagramma: completalo, inserendo dati e risultati. Dopo ogni dato inserito premere 'Invio' per passare al cartellino successivo."
                            posy = 100
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons8(s_1, posy, 14, 12, 0, True, s_2, 1)
                            p_rtb(120, 560, 0, 110, Color.Yellow, "probl_01", "f.i.n.e.01")
                            ' x, y, scarta, dgr and ni are parallel arrays with one element each,
                            ' so p_im2 receives exactly one entry: 100, 500, scarta 13, dgr 1, and
                            ' ni left at 0.
                            Dim ni(0) As Integer
                            Dim x(0) As Integer
                            Dim y(0) As Integer
                            Dim dgr(0) As Integer
                            Dim scarta(0) As Integer
                            x(0) = 100
                            y(0) = 500
                            dgr(0) = 1
                            scarta(0) = 13
                            p_im2(x, y, scarta, dgr, ni)
                            ' Seven entries match Table7Cells 1 to 7; only the first carries the
                            ' starting value, and the six empty strings leave cells 2 to 7 for the
                            ' user.
                            Dim diagr() As String = {"500", "", "", "", "", "", ""}
                            p_diagr2(179, 300, 1, Color.Yellow, diagr, 16)
                            ' These loops run after p_diagr2, so the cells are brought to the
                            ' front above whatever that call added. They then lose their border
                            ' and have their text centred; Table7Cells is used from index 1 to 7.
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).bringtofront()
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).borderstyle = BorderStyle.None
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).textalign = HorizontalAlignment.Center
                            Next
                            ' Read position by position, pre and s expect cell 2 "x", cell 3 "4",
                            ' cell 4 "2000", cell 6 "5000", cell 5 "-", cell 7 "3000". That is 500
                            ' x 4 = 2000, then 5000 - 2000 = 3000, with cell 6 asked before cell
                            ' 5.
                            Dim pre() As Integer = {2, 3, 4, 6, 5, 7}
                            Dim s() As String = {"x", "4", "2000", "5000", "-", "3000"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                ' Every sub-step after the first calls the same routine with zeros in place of the
                ' answers, the cell order and the table.
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same construction as esercizio01, but the diagram starts from 13 and is drawn with p_diagr1,
    ''' and scarta is 12 instead of 13.
    ''' </summary>
    Private Sub esercizio02()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2, posy As Object
                            s_1 = "Risolvi questo problema con un diagramma."
                            posy = 100
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons8(s_1, posy, 14, 12, 0, True, s_2, 1)
                            p_rtb(120, 560, 0, 100, Color.Yellow, "probl_02", "f.i.n.e.02")
                            Dim ni(0) As Integer
                            Dim x(0) As Integer
                            Dim y(0) As Integer
                            Dim dgr(0) As Integer
                            Dim scarta(0) As Integer
                            x(0) = 100
                            y(0) = 500
                            dgr(0) = 1
                            scarta(0) = 12
                            p_im2(x, y, scarta, dgr, ni)
                            Dim diagr() As String = {"13", "", "", "", "", "", ""}
                            p_diagr1(103, 302, 1, Color.Yellow, diagr, 16)
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).bringtofront()
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).borderstyle = BorderStyle.None
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).textalign = HorizontalAlignment.Center
                            Next
                            ' Here the cells are asked in plain order 2 to 7: "+" and 12 give 25,
                            ' then "-" and 6 give 19.
                            Dim pre() As Integer = {2, 3, 4, 5, 6, 7}
                            Dim s() As String = {"+", "12", "25", "-", "6", "19"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Six-step problem that alternates between diagram and grid. Step 1 asks for "+" and 235
    ''' beside the given 531, step 2 works 531 + 235 on the grid, and step 3 takes the sum 766 and
    ''' sets up the subtraction. Step 4 works 1245 - 766 on the grid, step 5 takes 479, and step 6
    ''' closes the problem.
    ''' </summary>
    Private Sub esercizio03()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2, posy As Object
                            s_1 = "Risolvi questo problema con un diagramma."
                            posy = 100
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons8(s_1, posy, 14, 12, 9, True, s_2, 1)
                            p_rtb(120, 560, 0, 110, Color.Yellow, "probl_13", "f.i.n.e.13")
                            Dim ni(0) As Integer
                            Dim x(0) As Integer
                            Dim y(0) As Integer
                            Dim dgr(0) As Integer
                            Dim scarta(0) As Integer
                            x(0) = 24
                            y(0) = 502
                            dgr(0) = 1
                            scarta(0) = 13
                            p_im2(x, y, scarta, dgr, ni)
                            Dim diagr() As String = {"531", "", "", "", "", "", ""}
                            p_diagr2(103, 302, 1, Color.Yellow, diagr, 16)
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).bringtofront()
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).borderstyle = BorderStyle.None
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).textalign = HorizontalAlignment.Center
                            Next
                            ' Only the first operator and operand are asked now; cell 4 stays
                            ' empty until the sum has been worked on the grid in step 2.
                            Dim pre() As Integer = {2, 3}
                            Dim s() As String = {"+", "235"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 2 Then
            ' Step 2 draws a column addition on the grid, using p_cons3 for the prompt instead of
            ' p_cons8.
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                            s_2 = spieg_operaz
                            p_cons3(s_1, s_2, 1)
                            ' c, rg and cl are parallel, one text per rg/cl pair. 531 sits at rg 2
                            ' to 4 with cl 2 and "+" at rg 5; 235 sits at rg 2 to 4 with cl 3 and
                            ' "=" at rg 5. Digits of the same place value therefore share an rg.
                            Dim c(7) As String
                            Dim rg(7) As Integer
                            Dim cl(7) As Integer
                            Dim v(0) As Integer
                            Dim f(0) As Integer
                            Dim e(0) As Integer
                            Dim p As Object
                            c(0) = "5"
                            c(1) = "3"
                            c(2) = "1"
                            c(3) = "+"
                            c(4) = "2"
                            c(5) = "3"
                            c(6) = "5"
                            c(7) = "="
                            rg(0) = 2
                            rg(1) = 3
                            rg(2) = 4
                            rg(3) = 5
                            rg(4) = 2
                            rg(5) = 3
                            rg(6) = 4
                            rg(7) = 5
                            cl(0) = 2
                            cl(1) = 2
                            cl(2) = 2
                            cl(3) = 2
                            cl(4) = 3
                            cl(5) = 3
                            cl(6) = 3
                            cl(7) = 3
                            v(0) = 2
                            f(0) = 4
                            e(0) = 4
                            p = 1
                            ' The pair 6, 5 given here as fifth and sixth arguments is passed
                            ' again to att_operaz_2 below, together with the same p.
                            p_operaz(360, 280, 30, 30, 6, 5, c, rg, cl, v, f, e, 18, p)
                            Dim rx(0) As Integer
                            Dim rt(0) As Object
                            Dim ris(0) As Integer
                            Dim risp As String
                            risp = "Metti un trattino"
                            ' Expected sum 766, listed units first, all on cl 4: "6" at rg 4 (1 +
                            ' 5), "6" at rg 3 (3 + 3), "7" at rg 2 (5 + 2). c, rg and cl are given
                            ' new arrays rather than overwritten, so the arrays already handed to
                            ' p_operaz keep their contents.
                            c = New String() {"6", "6", "7"}
                            rg = New Integer() {4, 3, 2}
                            cl = New Integer() {4, 4, 4}
                            ' The hint text is the only element of rt; rx and ris go in as
                            ' one-element arrays left at 0.
                            rt(0) = risp
                            att_operaz_2(c, rg, cl, rx, rt, ris, 6, 5, p)
                    End Select
                Case Is > 1
                    att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 3 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Inserisci il risultato e prosegui con il diagramma."
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons3(s_1, s_2, 1)
                            ' Position by position: cell 4 takes the grid result 766, cell 6 takes
                            ' 1245, and cell 5 takes "-". Cell 7 is held back until step 5.
                            Dim pre() As Integer = {4, 6, 5}
                            Dim s() As String = {"766", "1245", "-"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 4 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                            s_2 = spieg_operaz
                            p_cons3(s_1, s_2, 1)
                            ' Before the second grid is drawn, op_t 1 to 40 and the cursor are
                            ' hidden and the tags of StripLines 1 to 10 are blanked. The same op_t
                            ' and cursor reset comes back in step 6.
                            For SharedIndex = 1 To 40
                                op_t(SharedIndex).visible = False
                            Next
                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).tag = ""
                            Next
                            MainForm.curs.Visible = False
                            ' 1245 fills rg 2 to 5 on cl 2 with "-" at rg 6. 766 starts one rg
                            ' later, at rg 3 to 5 on cl 3 with "=" at rg 6, so both units digits
                            ' share rg 5.
                            Dim c(8) As String
                            Dim rg(8) As Integer
                            Dim cl(8) As Integer
                            Dim v(0) As Integer
                            Dim f(0) As Integer
                            Dim e(0) As Integer
                            Dim p As Object
                            c(0) = "1"
                            c(1) = "2"
                            c(2) = "4"
                            c(3) = "5"
                            c(4) = "-"
                            c(5) = "7"
                            c(6) = "6"
                            c(7) = "6"
                            c(8) = "="
                            rg(0) = 2
                            rg(1) = 3
                            rg(2) = 4
                            rg(3) = 5
                            rg(4) = 6
                            rg(5) = 3
                            rg(6) = 4
                            rg(7) = 5
                            rg(8) = 6
                            cl(0) = 2
                            cl(1) = 2
                            cl(2) = 2
                            cl(3) = 2
                            cl(4) = 2
                            cl(5) = 3
                            cl(6) = 3
                            cl(7) = 3
                            cl(8) = 3
                            v(0) = 2
                            f(0) = 4
                            e(0) = 5
                            p = 1
                            p_operaz(340, 400, 30, 30, 6, 5, c, rg, cl, v, f, e, 18, p)
                            Dim rx(0) As Integer
                            Dim rt(0) As Object
                            Dim ris(0) As Integer
                            Dim risp As String
                            risp = "Metti un trattino"
                            ' Expected difference 479, units first on cl 4. "9" goes at rg 5 (15 -
                            ' 6 after borrowing), "7" at rg 4 (13 - 6 after borrowing again), and
                            ' "4" at rg 3 (11 - 7). The leading 1 is used up and is not asked.
                            c = New String() {"9", "7", "4"}
                            rg = New Integer() {5, 4, 3}
                            cl = New Integer() {4, 4, 4}
                            rt(0) = risp
                            att_operaz_2(c, rg, cl, rx, rt, ris, 6, 5, p)
                    End Select
                Case Is > 1
                    att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 5 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Inserisci il risultato e schiaccia 'Invio'."
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons3(s_1, s_2, 1)
                            ' Only cell 7 remains: 1245 - 766 = 479.
                            Dim pre() As Integer = {7}
                            Dim s() As String = {"479"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 6 Then
            ' Closing step: unlike step 4, the StripLines are hidden rather than having their tags
            ' cleared. att_niente is called both on entry and on later sub-steps.
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1 As Object
                            s_1 = "Il problema  è finito, puoi procedere."
                            p_cons1(s_1)
                            For SharedIndex = 1 To 40
                                op_t(SharedIndex).visible = False
                            Next
                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).visible = False
                            Next
                            MainForm.curs.Visible = False
                            att_niente()
                    End Select
                Case Is > 1
                    att_niente()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same six-step sequence as esercizio03 with larger numbers: 3250 + 4850 = 8100 on the grid,
    ''' then 15500 - 8100 = 7400.
    ''' </summary>
    Private Sub esercizio04()
        If ActivityStep = 1 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2, posy As Object
                            s_1 = "Risolvi questo problema con un diagramma."
                            posy = 100
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons8(s_1, posy, 14, 12, 9, True, s_2, 1)
                            p_rtb(120, 560, 0, 100, Color.Yellow, "probl_14", "f.i.n.e.14")
                            Dim ni(0) As Integer
                            Dim x(0) As Integer
                            Dim y(0) As Integer
                            Dim dgr(0) As Integer
                            Dim scarta(0) As Integer
                            x(0) = 24
                            y(0) = 502
                            dgr(0) = 1
                            scarta(0) = 13
                            p_im2(x, y, scarta, dgr, ni)
                            Dim diagr() As String = {"3250", "", "", "", "", "", ""}
                            p_diagr2(103, 302, 1, Color.Yellow, diagr, 16)
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).bringtofront()
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).borderstyle = BorderStyle.None
                            Next
                            For SharedIndex = 1 To 7
                                Table7Cells(SharedIndex).textalign = HorizontalAlignment.Center
                            Next
                            ' Cell 1 starts at 3250; only "+" and 4850 are asked now, and cell 4
                            ' waits for the grid sum.
                            Dim pre() As Integer = {2, 3}
                            Dim s() As String = {"+", "4850"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 2 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                            s_2 = spieg_operaz
                            p_cons3(s_1, s_2, 1)
                            ' 3250 on cl 2 and 4850 on cl 3 both span rg 2 to 5, with "+" and "="
                            ' at rg 6. The pair passed to p_operaz and att_operaz_2 is 7, 5 here,
                            ' against 6, 5 for the three-digit sum in esercizio03.
                            Dim c(9) As String
                            Dim rg(9) As Integer
                            Dim cl(9) As Integer
                            Dim v(0) As Integer
                            Dim f(0) As Integer
                            Dim e(0) As Integer
                            Dim p As Object
                            c(0) = "3"
                            c(1) = "2"
                            c(2) = "5"
                            c(3) = "0"
                            c(4) = "+"
                            c(5) = "4"
                            c(6) = "8"
                            c(7) = "5"
                            c(8) = "0"
                            c(9) = "="
                            rg(0) = 2
                            rg(1) = 3
                            rg(2) = 4
                            rg(3) = 5
                            rg(4) = 6
                            rg(5) = 2
                            rg(6) = 3
                            rg(7) = 4
                            rg(8) = 5
                            rg(9) = 6
                            cl(0) = 2
                            cl(1) = 2
                            cl(2) = 2
                            cl(3) = 2
                            cl(4) = 2
                            cl(5) = 3
                            cl(6) = 3
                            cl(7) = 3
                            cl(8) = 3
                            cl(9) = 3
                            v(0) = 2
                            f(0) = 4
                            e(0) = 5
                            p = 1
                            p_operaz(340, 400, 30, 30, 7, 5, c, rg, cl, v, f, e, 18, p)
                            Dim rx(0) As Integer
                            Dim rt(0) As Object
                            Dim ris(0) As Integer
                            Dim risp As String
                            risp = "Metti un trattino"
                            ' Sum 8100, units first on cl 4. 0 + 0 gives 0 at rg 5; 5 + 5 = 10
                            ' gives 0 at rg 4 and a carry; 2 + 8 + 1 = 11 gives 1 at rg 3 and a
                            ' carry; 3 + 4 + 1 = 8 at rg 2.
                            c = New String() {"0", "0", "1", "8"}
                            rg = New Integer() {5, 4, 3, 2}
                            cl = New Integer() {4, 4, 4, 4}
                            rt(0) = risp
                            att_operaz_2(c, rg, cl, rx, rt, ris, 7, 5, p)
                    End Select
                Case Is > 1
                    att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 3 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Inserisci il risultato e prosegui con il diagramma."
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons3(s_1, s_2, 1)
                            ' Cell 4 takes the grid result 8100, cell 6 takes 15500, and cell 5
                            ' takes "-".
                            Dim pre() As Integer = {4, 6, 5}
                            Dim s() As String = {"8100", "15500", "-"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 4 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Esegui l'operazione sul quadrettato (leggi le spiegazioni a fianco)."
                            s_2 = spieg_operaz
                            p_cons3(s_1, s_2, 1)
                            For SharedIndex = 1 To 40
                                op_t(SharedIndex).visible = False
                            Next
                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).tag = ""
                            Next
                            MainForm.curs.Visible = False
                            ' 15500 fills rg 2 to 6 on cl 2 with "-" at rg 7. 8100 is moved to rg
                            ' 3 to 6 on cl 3 so its units line up at rg 6, and the pair becomes 8,
                            ' 5.
                            Dim c(10) As String
                            Dim rg(10) As Integer
                            Dim cl(10) As Integer
                            Dim v(0) As Integer
                            Dim f(0) As Integer
                            Dim e(0) As Integer
                            Dim p As Object
                            c(0) = "1"
                            c(1) = "5"
                            c(2) = "5"
                            c(3) = "0"
                            c(4) = "0"
                            c(5) = "-"
                            c(6) = "8"
                            c(7) = "1"
                            c(8) = "0"
                            c(9) = "0"
                            c(10) = "="
                            rg(0) = 2
                            rg(1) = 3
                            rg(2) = 4
                            rg(3) = 5
                            rg(4) = 6
                            rg(5) = 7
                            rg(6) = 3
                            rg(7) = 4
                            rg(8) = 5
                            rg(9) = 6
                            rg(10) = 7
                            cl(0) = 2
                            cl(1) = 2
                            cl(2) = 2
                            cl(3) = 2
                            cl(4) = 2
                            cl(5) = 2
                            cl(6) = 3
                            cl(7) = 3
                            cl(8) = 3
                            cl(9) = 3
                            cl(10) = 3
                            v(0) = 2
                            f(0) = 4
                            e(0) = 5
                            p = 1
                            p_operaz(340, 400, 30, 30, 8, 5, c, rg, cl, v, f, e, 18, p)
                            Dim rx(0) As Integer
                            Dim rt(0) As Object
                            Dim ris(0) As Integer
                            Dim risp As String
                            risp = "Metti un trattino"
                            ' Difference 7400, units first from rg 6 down to rg 3: 0 - 0, 0 - 0, 5
                            ' - 1 = 4, then 15 - 8 = 7 after borrowing from the leading 1.
                            c = New String() {"0", "0", "4", "7"}
                            rg = New Integer() {6, 5, 4, 3}
                            cl = New Integer() {4, 4, 4, 4}
                            rt(0) = risp
                            att_operaz_2(c, rg, cl, rx, rt, ris, 8, 5, p)
                    End Select
                Case Is > 1
                    att_operaz_2(0, 0, 0, 0, 0, 0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 5 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1, s_2 As Object
                            s_1 = "Inserisci il risultato e schiaccia 'Invio'."
                            s_2 = spieg_scrivi_tab_t_3
                            p_cons3(s_1, s_2, 1)
                            ' Cell 7: 15500 - 8100 = 7400.
                            Dim pre() As Integer = {7}
                            Dim s() As String = {"7400"}
                            att_scrivi_tab_t_3b(s, pre, Table7Cells, True)
                    End Select
                Case Is > 1
                    att_scrivi_tab_t_3b(0, 0, 0, 0)
            End Select
        ElseIf ActivityStep = 6 Then
            Select Case sotto_es
                Case 1
                    Dim r As String = memorizza(, , , , , , , , , , , True)
                    Select Case r
                        Case "inizio"
                            Dim s_1 As Object
                            s_1 = "Il problema  è finito, puoi procedere."
                            p_cons1(s_1)
                            For SharedIndex = 1 To 40
                                op_t(SharedIndex).visible = False
                            Next
                            For SharedIndex = 1 To 10
                                StripLines(SharedIndex).visible = False
                            Next
                            MainForm.curs.Visible = False
                            att_niente()
                    End Select
                Case Is > 1
                    att_niente()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Four rounds, one per ActivityStep, each showing a problem text beside two pictures that the
    ''' user chooses between with a click. Sub-steps above 1 only call att_risposte_im again.
    ''' </summary>
    Private Sub esercizio05()

        ' ActivityStep values outside 1 to 4 do nothing, which also keeps the Choose calls below
        ' within their four choices.
        If ActivityStep = 1 OrElse ActivityStep = 2 OrElse ActivityStep = 3 OrElse ActivityStep = 4 Then
            If sotto_es = 1 Then
                Dim r As String = memorizza(, , , , , , , , , , , True)
                Select Case r
                    Case "inizio"
                        scarica_es()
                        Dim s_1 As Object
                        s_1 = "Leggi attentamente il problema ed indica con un clic il diagramma adatto per risolverlo."
                        ' s_2 is empty here, whereas the diagram exercises pass
                        ' spieg_scrivi_tab_t_3 as the side text.
                        Dim s_2 As String = ""
                        p_cons8(s_1, 100, 14, 12, 9, True, s_2, 1)
                        Dim nome As Object
                        Dim testo As Object
                        ' Choose counts from 1, so ActivityStep maps straight onto the lists; step
                        ' 3, for example, yields "probl_19" and "f.i.n.e.19".
                        nome = Choose(ActivityStep, "probl_01", "probl_02", "probl_19", "probl_20")
                        testo = Choose(ActivityStep, "f.i.n.e.01", "f.i.n.e.02", "f.i.n.e.19", "f.i.n.e.20")
                        p_rtb(120, 560, 0, 100, Color.Yellow, nome, testo)
                        Dim z(0) As Integer
                        ' Positions for the two entries in c come from calc_posx and calc_posy,
                        ' not from literal one-element arrays as in the diagram exercises.
                        Dim usci As Object = calc_posx(10, 310, 1, 2)
                        Dim uscit As Object = calc_posy(450, 38, 1, 2)
                        Dim d(0) As Integer
                        d(0) = 1
                        Dim c(1) As Integer
                        ' Each step shows its own pair of codes, except that steps 3 and 4 reuse
                        ' the pair 316 and 319 for different problems.
                        If ActivityStep = 1 Then c(0) = 318 : c(1) = 317
                        If ActivityStep = 2 Then c(0) = 315 : c(1) = 320
                        If ActivityStep = 3 Then c(0) = 316 : c(1) = 319
                        If ActivityStep = 4 Then c(0) = 316 : c(1) = 319
                        p_im2(usci, uscit, c, d, z)
                        ' appo holds 1 for steps 1 to 3 and 2 for step 4. Since steps 3 and 4 show
                        ' the same pair, this value is what separates their answers.
                        Dim appo(0) As Integer
                        If ActivityStep = 1 Then
                            appo(0) = 1
                        End If
                        If ActivityStep = 2 Then
                            appo(0) = 1
                        End If
                        If ActivityStep = 3 Then
                            appo(0) = 1
                        End If
                        If ActivityStep = 4 Then
                            appo(0) = 2
                        End If
                        att_risposte_im(New Integer(1) {1, 2},
                                        appo, True, True)
                End Select
            Else
                If sotto_es > 1 Then
                    att_risposte_im(New Integer(1) {1, 2}, New Integer(0) {1}, True, True)
                End If
            End If
        End If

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

    ''' <summary>
    ''' With BackButton hidden, the screen is prepared by p_schermo. With it shown, n_intervento is
    ''' reset to 0 and scarica_tutto runs before ritorno dispatches again on the current esercx,
    ''' ActivityStep and sotto_es.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        Else
            If MainForm.BackButton.Visible = True Then
                n_intervento = 0
                scarica_tutto()
                ritorno()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each eserc(n) matches the number of ActivityStep branches in esercizio n: 1 for exercises 1
    ''' and 2, 6 for 3 and 4, 4 for 5, and 0 for 6 to 12, whose routines have none.
    ''' </summary>
    Public Sub prep_int()
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 6
        eserc(4) = 6
        eserc(5) = 4
        eserc(6) = 0
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        ' ult_eserc is 5, the highest exercise with any steps. Since ritorno shows ult_eserc -
        ' esercx, the counter reads 4 on the first exercise.
        ult_eserc = 5
        ' The position values and AttemptCount are reset before prep_intervento is called, so they
        ' are already in place when it runs.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        prep_intervento()
    End Sub

    ''' <summary>
    ''' Public entry that runs the same dispatch for whatever esercx, ActivityStep and sotto_es
    ''' currently hold.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    ''' <summary>
    ''' The counter shows how many exercises follow the current one: with ult_eserc 5 and esercx 3
    ''' it reads 2. An esercx outside 1 to 12 matches no Case, so only the counter changes.
    ''' </summary>
    Private Sub ritorno()
        MainForm.conta_es.text = ult_eserc - esercx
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
