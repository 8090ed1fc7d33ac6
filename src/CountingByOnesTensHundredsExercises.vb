''' <summary>
''' Builds counting drills in which the rows of a five-by-five grid are continued by adding or
''' taking away 1, 10 or 100, with the first row already worked out as the example. prep_int sets
''' the shared counters (esercx, ActivityStep, sotto_es, AttemptCount and the eserc table) and then
''' calls prep_intervento. ritorno, reached through ritorno_int or inizio, updates the
''' remaining-count label and runs the exercise routine that matches esercx. Each exercise acts only
''' on ActivityStep 1. On sub-step 1 it shows the instruction through p_cons8, draws the grid with
''' PrepareTable and passes the expected answers and their cell numbers to att_scrivi_tab_t_3; later
''' sub-steps call that routine with zeros.
''' </summary>
Module CountingByOnesTensHundredsExercises
   Private Sub esercizio01()
      ' Only ActivityStep 1 does any work; every other value falls into the empty Case Else.
      Select Case ActivityStep

         Case 1
            ' Sub-step 1 builds and shows the exercise; any higher sub-step takes the Case Is > 1
            ' branch instead.
            Select Case sotto_es
               Case 1
                  Dim prima As Object
                  Dim seconda As Object
                  ' prima and seconda come from memorizza with its twelfth and fourteenth optional
                  ' arguments set to True; only prima is tested below.
                  prima = memorizza(, , , , , , , , , , , True)
                  seconda = memorizza(, , , , , , , , , , , , , True)
                  ' The instruction, grid and answers are set up only when memorizza returns
                  ' "inizio"; any other result leaves this sub-step doing nothing.
                  If prima = "inizio" Then
                     p_cons8("Completa le righe aggiungendo sempre 1 ai numeri di partenza come vedi nell'esempio già svolto della prima riga.", 90, 18, 12, 1, True, spieg_scrivi, 1)


                     'chiamata scrittura griglia e cubetti
                     Dim r, posto, scrivi
                     Dim cc
                     Dim x, y As Object
                     Dim coloreT() As Color = {Color.Black}
                     ' The font size follows HeightScale, so a scale of 1.5 gives 36 points.
                     Dim carT() As Font = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                     ' r and posto are one-element arrays handed to PrepareTable together with the
                     ' grid contents, colours and fonts.
                     r = {95}
                     posto = {45}
                     'x e y is the begin
                     x = calc_posx(10, 110 - 5, 5, 5)
                     y = calc_posy(105 + 5, 105, 5, 5)
                     ' cc has 25 entries, one per cell, read row by row. Positions 1, 6, 11, 16
                     ' and 21 are Cyan and mark the first column, which holds each row's starting
                     ' number; all the others are Yellow.
                     cc = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                     ' scrivi fills the same 25 cells. Row one is the worked example 19 to 23, and
                     ' each later row shows only its starting number, followed by four empty
                     ' strings to be completed.
                     scrivi = {"19", "20", "21", "22", "23", "199",
                               "", "", "", "", "997",
                               "", "", "", "", "5998",
                               "", "", "", "", "99",
                               "", "", "", ""}
                     PrepareTable(posto, r, scrivi, x, y, cc, coloreT, carT)


                     Dim st
                     Dim px() As Integer
                     ' st holds the expected answers and px holds the cell each one belongs to,
                     ' paired by index. Counting cells from 1, px skips 1 to 6, 11, 16 and 21,
                     ' which are the example row and the start cells. Every row crosses a
                     ' boundary: 199 to 203 passes 200, 997 gives 998, 999, 1000, 1001, 5998
                     ' passes 6000 and 99 passes 100.
                     st = {"200", "201", "202", "203", "998", "999", "1000", "1001", "5999", "6000", "6001", "6002", "100", "101", "102", "103"}
                     px = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                     att_scrivi_tab_t_3(st, px, ResultTable, True)
                  End If
               Case Is > 1
                  ' Sub-steps past 1 pass zeros for all four arguments, so st, px, ResultTable and
                  ' the True flag of the first call are not repeated.
                  att_scrivi_tab_t_3(0, 0, 0, 0)
            End Select
         Case Else
      End Select
   End Sub

   ''' <summary>
   ''' Mirror of esercizio01 using subtraction. Each row starts from the last value of the matching
   ''' esercizio01 row, so 203 counts down to 202, 201, 200 and 199.
   ''' </summary>
   Private Sub esercizio02()
      Select Case ActivityStep

         Case 1
            Select Case sotto_es
               Case 1
                  Dim prima As Object
                  Dim seconda As Object
                  prima = memorizza(, , , , , , , , , , , True)
                  seconda = memorizza(, , , , , , , , , , , , , True)
                  If prima = "inizio" Then
                     p_cons8("Completa le righe togliendo sempre 1 ai numeri di partenza come vedi nell'esempio già svolto della prima riga.", 90, 18, 12, 2, True, spieg_scrivi, 1)


                     'chiamata scrittura griglia e cubetti
                     Dim r, posto, scrivi
                     Dim cc
                     Dim x, y As Object
                     Dim coloreT() As Color = {Color.Black}
                     Dim carT() As Font = {New Font("Arial", 24 * HeightScale, FontStyle.Bold)}
                     r = {95}
                     posto = {45}
                     'x e y is the begin
                     x = calc_posx(10, 110 - 5, 5, 5)
                     y = calc_posy(105 + 5, 105, 5, 5)
                     cc = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                     ' Each starting value sits just above a boundary, so every row crosses it on
                     ' the way down, as 1001 to 997 and 6002 to 5998.
                     scrivi = {"23", "22", "21", "20", "19", "203",
                               "", "", "", "", "1001",
                               "", "", "", "", "6002",
                               "", "", "", "", "103",
                               "", "", "", ""}
                     PrepareTable(posto, r, scrivi, x, y, cc, coloreT, carT)


                     Dim st
                     Dim px() As Integer
                     ' The answers keep the same px cell order as in esercizio01, so st must list
                     ' four values per row, left to right.
                     st = {"202", "201", "200", "199", "1000", "999", "998", "997", "6001", "6000", "5999", "5998", "102", "101", "100", "99"}
                     px = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                     att_scrivi_tab_t_3(st, px, ResultTable, True)
                  End If
               Case Is > 1
                  att_scrivi_tab_t_3(0, 0, 0, 0)
            End Select
         Case Else
      End Select

   End Sub

   ''' <summary>
   ''' Same layout as esercizio01 with a step of 10; the example row runs from 80 to 120 across the
   ''' 100 mark.
   ''' </summary>
   Private Sub esercizio03()
      Select Case ActivityStep

         Case 1
            Select Case sotto_es
               Case 1
                  Dim prima As Object
                  Dim seconda As Object
                  prima = memorizza(, , , , , , , , , , , True)
                  seconda = memorizza(, , , , , , , , , , , , , True)
                  If prima = "inizio" Then
                     p_cons8("Completa le righe aggiungendo sempre 10 ai numeri di partenza come vedi nell'esempio già svolto della prima riga.", 90, 18, 12, 3, True, spieg_scrivi, 1)


                     'chiamata scrittura griglia e cubetti
                     Dim r, posto, scrivi
                     Dim cc
                     Dim x, y As Object
                     Dim coloreT() As Color = {Color.Black}
                     Dim carT() As Font = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                     r = {95}
                     posto = {45}
                     'x e y is the begin
                     x = calc_posx(10, 110 - 5, 5, 5)
                     y = calc_posy(105 + 5, 105, 5, 5)
                     cc = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                     scrivi = {"80", "90", "100", "110", "120", "770",
                               "", "", "", "", "990",
                               "", "", "", "", "5988",
                               "", "", "", "", "880",
                               "", "", "", ""}
                     PrepareTable(posto, r, scrivi, x, y, cc, coloreT, carT)


                     Dim st
                     Dim px() As Integer
                     ' For row three, 5988 plus 10 gives 5998, then 6008, 6018 and 6028, so the
                     ' thousands digit changes between the first and second blank.
                     st = {"780", "790", "800", "810", "1000", "1010", "1020", "1030", "5998", "6008", "6018", "6028", "890", "900", "910", "920"}
                     px = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                     att_scrivi_tab_t_3(st, px, ResultTable, True)
                  End If
               Case Is > 1
                  att_scrivi_tab_t_3(0, 0, 0, 0)
            End Select
         Case Else
      End Select


   End Sub

   ''' <summary>
   ''' Takes away 10, starting each row where the matching esercizio03 row ended, so 1030 yields
   ''' 1020, 1010, 1000 and 990.
   ''' </summary>
   Private Sub esercizio04()
      Select Case ActivityStep

         Case 1
            Select Case sotto_es
               Case 1
                  Dim prima As Object
                  Dim seconda As Object
                  prima = memorizza(, , , , , , , , , , , True)
                  seconda = memorizza(, , , , , , , , , , , , , True)
                  If prima = "inizio" Then
                     p_cons8("Completa le righe togliendo sempre 10 ai numeri di partenza come vedi nell'esempio già svolto della prima riga.", 90, 18, 12, 4, True, spieg_scrivi, 1)


                     'chiamata scrittura griglia e cubetti
                     Dim r, posto, scrivi
                     Dim cc
                     Dim x, y As Object
                     Dim coloreT() As Color = {Color.Black}
                     Dim carT() As Font = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                     r = {95}
                     posto = {45}
                     'x e y is the begin
                     x = calc_posx(10, 110 - 5, 5, 5)
                     y = calc_posy(105 + 5, 105, 5, 5)
                     cc = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                     scrivi = {"120", "110", "100", "90", "80", "810",
                               "", "", "", "", "1030",
                               "", "", "", "", "6028",
                               "", "", "", "", "920",
                               "", "", "", ""}
                     PrepareTable(posto, r, scrivi, x, y, cc, coloreT, carT)


                     Dim st
                     Dim px() As Integer
                     ' Row two crosses 1000 downward (1020 to 990), and row three crosses 6000
                     ' (6018 to 5988).
                     st = {"800", "790", "780", "770", "1020", "1010", "1000", "990", "6018", "6008", "5998", "5988", "910", "900", "890", "880"}
                     px = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                     att_scrivi_tab_t_3(st, px, ResultTable, True)
                  End If
               Case Is > 1
                  att_scrivi_tab_t_3(0, 0, 0, 0)
            End Select
         Case Else
      End Select

   End Sub

   ''' <summary>
   ''' Step of 100. The example row 280 to 680 stays below a thousand, while the 770 row crosses it:
   ''' 870, 970, 1070, 1170.
   ''' </summary>
   Private Sub esercizio05()
      Select Case ActivityStep

         Case 1
            Select Case sotto_es
               Case 1
                  Dim prima As Object
                  Dim seconda As Object
                  prima = memorizza(, , , , , , , , , , , True)
                  seconda = memorizza(, , , , , , , , , , , , , True)
                  If prima = "inizio" Then
                     p_cons8("Completa le righe aggiungendo sempre 100 ai numeri di partenza come vedi nell'esempio già svolto della prima riga.", 90, 18, 12, 4, True, spieg_scrivi, 1)


                     'chiamata scrittura griglia e cubetti
                     Dim r, posto, scrivi
                     Dim cc
                     Dim x, y As Object
                     Dim coloreT() As Color = {Color.Black}
                     Dim carT() As Font = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                     r = {95}
                     posto = {45}
                     'x e y is the begin
                     x = calc_posx(10, 110 - 5, 5, 5)
                     y = calc_posy(105 + 5, 105, 5, 5)
                     cc = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                     scrivi = {"280", "380", "480", "580", "680", "770",
                               "", "", "", "", "4290",
                               "", "", "", "", "5800",
                               "", "", "", "", "880",
                               "", "", "", ""}
                     PrepareTable(posto, r, scrivi, x, y, cc, coloreT, carT)


                     Dim st
                     Dim px() As Integer
                     ' Cells 17 to 20 expect 5900 to 6200 from the start value 5800, crossing 6000
                     ' at the second blank.
                     st = {"870", "970", "1070", "1170", "4390", "4490", "4590", "4690", "5900", "6000", "6100", "6200", "980", "1080", "1180", "1280"}
                     px = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                     att_scrivi_tab_t_3(st, px, ResultTable, True)
                  End If
               Case Is > 1
                  att_scrivi_tab_t_3(0, 0, 0, 0)
            End Select
         Case Else
      End Select

   End Sub

   ''' <summary>
   ''' Reverse of esercizio05, starting each row from the last value of the matching esercizio05
   ''' row; 4690 gives 4590, 4490, 4390 and 4290.
   ''' </summary>
   Private Sub esercizio06()
      Select Case ActivityStep

         Case 1
            Select Case sotto_es
               Case 1
                  Dim prima As Object
                  Dim seconda As Object
                  prima = memorizza(, , , , , , , , , , , True)
                  seconda = memorizza(, , , , , , , , , , , , , True)
                  If prima = "inizio" Then
                     p_cons8("Completa le righe togliendo sempre 100 ai numeri di partenza come vedi nell'esempio già svolto della prima riga.", 90, 18, 12, 4, True, spieg_scrivi, 1)


                     'chiamata scrittura griglia e cubetti
                     Dim r, posto, scrivi
                     Dim cc
                     Dim x, y As Object
                     Dim coloreT() As Color = {Color.Black}
                     Dim carT() As Font = {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                     r = {95}
                     posto = {45}
                     'x e y is the begin
                     x = calc_posx(10, 110 - 5, 5, 5)
                     y = calc_posy(105 + 5, 105, 5, 5)
                     cc = {Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow,
                        Color.Yellow, Color.Yellow, Color.Yellow, Color.Cyan, Color.Yellow, Color.Yellow, Color.Yellow, Color.Yellow}
                     scrivi = {"680", "580", "480", "380", "280", "1170",
                               "", "", "", "", "4690",
                               "", "", "", "", "6200",
                               "", "", "", "", "1280",
                               "", "", "", ""}
                     PrepareTable(posto, r, scrivi, x, y, cc, coloreT, carT)


                     Dim st
                     Dim px() As Integer
                     ' Cells 22 to 25 count down from 1280 to 880, crossing 1000 between 1080 and
                     ' 980.
                     st = {"1070", "970", "870", "770", "4590", "4490", "4390", "4290", "6100", "6000", "5900", "5800", "1180", "1080", "980", "880"}
                     px = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                     att_scrivi_tab_t_3(st, px, ResultTable, True)
                  End If
               Case Is > 1
                  att_scrivi_tab_t_3(0, 0, 0, 0)
            End Select
         Case Else
      End Select

   End Sub

   ''' <summary>
   ''' esercizio07 through esercizio12 have empty bodies, so ritorno only updates the counter when
   ''' esercx is 7 to 12.
   ''' </summary>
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

      ' When BackButton is hidden, only p_schermo runs. When it is shown, n_intervento is set to 0
      ' and scarica_tutto runs before ritorno, so the current exercise is built again after the
      ' reset.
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

      ' One eserc entry is set for each of the twelve exercise slots: 1 for the first six, then 2,
      ' 4 and 8, then 0 for the last three.
      eserc(1) = 1
      eserc(2) = 1
      eserc(3) = 1
      eserc(4) = 1
      eserc(5) = 1
      eserc(6) = 1
      eserc(7) = 2
      eserc(8) = 4
      eserc(9) = 8
      eserc(10) = 0
      eserc(11) = 0
      eserc(12) = 0
      ' ritorno reads ult_eserc together with esercx to compute the count shown in conta_es.
      ult_eserc = 6
      ' All position and attempt counters start from the first exercise, step and sub-step, so
      ' prep_intervento sees a fresh state.
      esercx = 1
      ActivityStep = 1
      sotto_es = 1
      sotto_sotto_es = 1
      AttemptCount = 0

      ' prep_intervento is called last, after every counter above has been set.
      prep_intervento()

      Exit Sub
   End Sub

   Public Sub ritorno_int()
      ' Public entry point that only forwards to the private ritorno.
      ritorno()
      Exit Sub
   End Sub

   Private Sub ritorno()
      ' conta_es shows ult_eserc minus esercx, so it reads 5 on the first exercise and 0 on the
      ' sixth.
      MainForm.conta_es.text = ult_eserc - esercx
      ' Dispatches on esercx alone; a value outside 1 to 12 matches no Case, so no exercise
      ' routine runs.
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
