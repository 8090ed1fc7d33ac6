''' <summary>
''' Runs fifteen arithmetic exercises: five on whether swapping operands changes a result, then ten
''' on multiplying a bracketed sum and on distributing a multiplication over an addition. prep_int
''' fills eserc, sets ult_eserc to 15 and esercx to 1, resets the step counters, then calls
''' prep_intervento. ritorno, reached through ritorno_int or inizio, updates the remaining-exercise
''' counter and calls the routine chosen by esercx. Inside each routine, a Select on ActivityStep
''' and then on sotto_es decides the work: sub-step 1 builds the screen only when memorizza returns
''' "inizio", and any later sub-step calls that exercise's answer checker with zero arguments. The
''' screen values travel through the module's shared fields, which are refilled before each layout
''' call.
''' </summary>
Module MultiplicationPropertyExercises
    ' Screen data shared by the exercises below: each one sets them before handing them to the
    ' layout routines, so they hold texts, arrays, fonts or colours as each call needs.
    Private testo_7, tab_t_3, cart_par_txt0, cart_par_gruppo, h_b, v_b, listanumscelte, posxlista, posylista,
        attribtestolista, ll, iniziotempo, coloremax, colorex, colori_b, col_txt, lista_fnt_t, h_t, v_t, l_m, h_m,
        colori_gr, tab_t As Object
    ' INT 1.3
    Private Sub esercizio01()
        ' ActivityStep picks the step inside the exercise and sotto_es picks the sub-step.
        ' Exercise 1 handles only ActivityStep 1, so for any other value both Select blocks fall
        ' through and the call does nothing.
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        ' The setup below runs only when this call returns the string "inizio"; on
                        ' any other value, sub-step 1 leaves the screen untouched. The call passes
                        ' twelve positional arguments: eleven Nothing and a final True.
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g
                        ' This second memorizza call takes fourteen arguments, thirteen of them
                        ' Nothing and the last True. Its result is stored in cart_par_gruppo,
                        ' while only cart_par_txt0 is tested below.
                        cart_par_gruppo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)  'w_g2, h_g2, v_g2, origine_g2, spazio_g2, ss2, attiva_fusione_g2

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Le moltiplicazioni della colonna di destra hanno gli operandi(i numeri) scambiati di posto. Il risultato cambia? Scegli la giusta risposta."
                            tab_t_3 = ""
                            ' Exercises 1 to 5 give p_cons8 an empty tab_t_3 and a last argument
                            ' of 3. The table exercises from 6 onwards pass
                            ' prep_testo.spieg_scrivi_tab_t_3 and 1 instead.
                            p_cons8(testo_7, 90, 14, 12, 1, True, tab_t_3, 3)

                            ' Each of these is a one-element array, even though eight texts
                            ' follow. In every ApplyCompactLabelLayout call in this module, the
                            ' first slot gets the smaller value and the second slot the larger: 40
                            ' and 150 here, 40 and 550 in exercise 5, 60 and 200 in exercise 11.
                            h_b = {40}
                            v_b = {150}
                            ' The eight expressions come in pairs, each original followed by its
                            ' swapped form (8x3 then 3x8). The instruction text calls the swapped
                            ' ones the right-hand column.
                            listanumscelte = New String() {"8x3", "3x8", "6x5", "5x6", "10x3", "3x10", "4x3", "3x4"}
                            ' In every calc_posx and calc_posy call in this module, the last two
                            ' arguments multiply to the number of items placed. Here 4 times 2
                            ' gives the eight expressions; below, 2 times 1 gives the two buttons.
                            ' If a list length changes, keep this product equal to the new count.
                            posxlista = calc_posx(60, 200, 4, 2)
                            posylista = calc_posy(179, 60, 4, 2)
                            ' Sizes scale with HeightScale; 24 at a HeightScale of 1.5 gives 36.
                            attribtestolista = New Font() {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            ll = {1}
                            ' New Integer(0) {} makes an Integer array with the single index 0,
                            ' holding 0, because a VB array bound is the upper index, not the
                            ' length.
                            iniziotempo = New Integer(0) {}
                            coloremax = {Color.Black}
                            colorex = {Color.Transparent}

                            ' The expressions are drawn before the buttons. The lines that follow
                            ' assign fresh array literals to the same fields instead of changing
                            ' the arrays already passed, so the arguments of this call are not
                            ' altered in place.
                            ApplyCompactLabelLayout(h_b, v_b, listanumscelte, posxlista, posylista, attribtestolista, ll, iniziotempo, coloremax, colorex)

                            attribtestolista = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            v_b = {100}
                            h_b = {30}
                            posxlista = calc_posx(150, 70, 2, 1)
                            posylista = calc_posy(400, 30, 2, 1)
                            colori_b = {Color.DarkGray}
                            ' The order Sì then No decides which number att_risposta_c must be
                            ' given below.
                            listanumscelte = New String() {"Sì", "No"}

                            p_c(h_b, v_b, listanumscelte, posxlista, posylista, colori_b, attribtestolista)

                            ' Counting the choices from 1 in listing order, 2 selects No. That is
                            ' the right answer, because swapping factors leaves a product
                            ' unchanged: 8x3 and 3x8 both give 24.
                            att_risposta_c(2, True)
                        End If
                    ' Any sub-step after the first calls the checker with both arguments 0 and
                    ' does not rebuild the screen.
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same layout and flow as exercise 1, with sums in place of products.
    ''' </summary>
    Private Sub esercizio02()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g
                        cart_par_gruppo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)  'w_g2, h_g2, v_g2, origine_g2, spazio_g2, ss2, attiva_fusione_g2

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Le addizioni della colonna di destra hanno gli operandi(i numeri) scambiati di posto. Il risultato cambia? Scegli la giusta risposta."
                            tab_t_3 = ""
                            p_cons8(testo_7, 90, 14, 12, 1, True, tab_t_3, 3)

                            h_b = {40}
                            v_b = {150}
                            ' Each sum is paired with its swap. For example, 3+16 and 16+3 both
                            ' give 19, which is why the expected choice below is again 2, No.
                            listanumscelte = New String() {"3+16", "16+3", "2+9", "9+2", "25+3", "3+25", "100+1", "1+100"}
                            posxlista = calc_posx(60, 200, 4, 2)
                            posylista = calc_posy(179, 60, 4, 2)
                            attribtestolista = New Font() {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            ll = {1}
                            iniziotempo = New Integer(0) {}
                            coloremax = {Color.Black}
                            colorex = {Color.Transparent}

                            ApplyCompactLabelLayout(h_b, v_b, listanumscelte, posxlista, posylista, attribtestolista, ll, iniziotempo, coloremax, colorex)

                            attribtestolista = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            v_b = {100}
                            h_b = {30}
                            posxlista = calc_posx(150, 70, 2, 1)
                            posylista = calc_posy(400, 30, 2, 1)
                            colori_b = {Color.DarkGray}
                            listanumscelte = New String() {"Sì", "No"}

                            p_c(h_b, v_b, listanumscelte, posxlista, posylista, colori_b, attribtestolista)

                            ' 2 selects No: an addition keeps its result when the addends swap
                            ' places.
                            att_risposta_c(2, True)
                        End If
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same layout as exercise 1, with differences. Here the expected choice changes to Sì.
    ''' </summary>
    Private Sub esercizio03()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g
                        cart_par_gruppo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)  'w_g2, h_g2, v_g2, origine_g2, spazio_g2, ss2, attiva_fusione_g2

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Le sottrazioni della colonna di destra hanno gli operandi scambiati di posto. Il risultato cambia? "
                            tab_t_3 = ""
                            p_cons8(testo_7, 90, 14, 12, 1, True, tab_t_3, 3)

                            h_b = {40}
                            v_b = {150}
                            ' The pairs show that order matters in subtraction: 9-3 gives 6, while
                            ' 3-9 does not.
                            listanumscelte = New String() {"9-3", "3-9", "10-2", "2-10", "20-10", "10-20", "100-30", "30-100"}
                            posxlista = calc_posx(60, 200, 4, 2)
                            posylista = calc_posy(179, 60, 4, 2)
                            attribtestolista = New Font() {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            ll = {1}
                            iniziotempo = New Integer(0) {}
                            coloremax = {Color.Black}
                            colorex = {Color.Transparent}

                            ApplyCompactLabelLayout(h_b, v_b, listanumscelte, posxlista, posylista, attribtestolista, ll, iniziotempo, coloremax, colorex)

                            attribtestolista = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            v_b = {100}
                            h_b = {30}
                            posxlista = calc_posx(150, 70, 2, 1)
                            posylista = calc_posy(400, 30, 2, 1)
                            colori_b = {Color.DarkGray}
                            listanumscelte = New String() {"Sì", "No"}

                            p_c(h_b, v_b, listanumscelte, posxlista, posylista, colori_b, attribtestolista)

                            ' 1 selects Sì, since swapping the operands of a subtraction changes
                            ' the result.
                            att_risposta_c(1, True)
                        End If
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Same layout as exercise 1, with divisions written with a colon.
    ''' </summary>
    Private Sub esercizio04()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g
                        cart_par_gruppo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)  'w_g2, h_g2, v_g2, origine_g2, spazio_g2, ss2, attiva_fusione_g2

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Le divisioni della colonna di destra hanno gli operandi scambiati di posto. Il risultato cambia? "
                            tab_t_3 = ""
                            p_cons8(testo_7, 90, 14, 12, 1, True, tab_t_3, 3)

                            h_b = {40}
                            v_b = {150}
                            ' 8:2 gives 4 while 2:8 does not, so swapping the operands of a
                            ' division changes the result.
                            listanumscelte = New String() {"8:2", "2:8", "10:2", "2:10", "15:3", "3:15", "6:2", "2:6"}
                            posxlista = calc_posx(60, 200, 4, 2)
                            posylista = calc_posy(179, 60, 4, 2)
                            attribtestolista = New Font() {New Font("arial", 24 * HeightScale, FontStyle.Bold)}
                            ll = {1}
                            iniziotempo = New Integer(0) {}
                            coloremax = {Color.Black}
                            colorex = {Color.Transparent}

                            ApplyCompactLabelLayout(h_b, v_b, listanumscelte, posxlista, posylista, attribtestolista, ll, iniziotempo, coloremax, colorex)

                            attribtestolista = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            v_b = {100}
                            h_b = {30}
                            posxlista = calc_posx(150, 70, 2, 1)
                            posylista = calc_posy(400, 30, 2, 1)
                            colori_b = {Color.DarkGray}
                            listanumscelte = New String() {"Sì", "No"}

                            p_c(h_b, v_b, listanumscelte, posxlista, posylista, colori_b, attribtestolista)

                            ' 1 selects Sì, as in exercise 3, because division does not keep its
                            ' result under a swap.
                            att_risposta_c(1, True)
                        End If
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Combines the findings of exercises 1 to 4: four questions, one per operation, each with its
    ''' own Sì and No pair. The checker receives an array of choices, not a single number.
    ''' </summary>
    Private Sub esercizio05()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g
                        cart_par_gruppo = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)  'w_g2, h_g2, v_g2, origine_g2, spazio_g2, ss2, attiva_fusione_g2

                        If cart_par_txt0 = "inizio" Then
                            ' vbCr puts a carriage return between the definition sentence and the
                            ' request to answer.
                            testo_7 = "Se scambiando di posto gli operandi il risultato non cambia, allora si dice che l'operazione possiede la proprietà commutativa." & vbCr & "Rispondi alle domande scegliendo la giusta risposta."
                            tab_t_3 = ""
                            p_cons8(testo_7, 90, 14, 12, 1, True, tab_t_3, 3)

                            h_b = {40}
                            v_b = {550}
                            listanumscelte = New String() {"L'addizione possiede la proprietà commutativa?", "La moltiplicazione possiede la proprietà commutativa?", "La sottrazione possiede la proprietà commutativa?", "La divisione possiede la proprietà commutativa?"}
                            ' Four questions stacked in a single column (4 by 1), while the eight
                            ' buttons below form four rows of two (4 by 2).
                            posxlista = calc_posx(5, 200, 4, 1)
                            posylista = calc_posy(150, 100, 4, 1)
                            attribtestolista = New Font() {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                            ll = {2}
                            iniziotempo = New Integer(0) {}
                            coloremax = {Color.Black}
                            colorex = {Color.Transparent}

                            ApplyCompactLabelLayout(h_b, v_b, listanumscelte, posxlista, posylista, attribtestolista, ll, iniziotempo, coloremax, colorex)

                            attribtestolista = New Font() {New Font("arial", 14 * HeightScale, FontStyle.Bold)}
                            v_b = {50}
                            h_b = {30}
                            posxlista = calc_posx(200, 50, 4, 2)
                            posylista = calc_posy(180, 100, 4, 2)
                            colori_b = {Color.DarkGray}
                            ' Buttons 2k-1 and 2k belong to question k. Button 2k-1 is always Sì
                            ' and button 2k is always No, so question 3 owns buttons 5 and 6.
                            listanumscelte = New String() {"Sì", "No", "Sì", "No", "Sì", "No", "Sì", "No"}
                            p_c(h_b, v_b, listanumscelte, posxlista, posylista, colori_b, attribtestolista)

                            ' The expected choices are Sì for addition (1) and multiplication (3),
                            ' and No for subtraction (6) and division (8). These match the answers
                            ' of exercises 1 to 4. The plural att_risposte_c takes this array,
                            ' whereas the earlier exercises call att_risposta_c with one number.
                            att_risposte_c({1, 3, 6, 8}, True)
                        End If
                    Case Is > 1
                        ' Later sub-steps reach the plural checker with two zeros, in the same way
                        ' the single-answer exercises do.
                        att_risposte_c(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Five expressions in one column of table cells. Cell 1 carries a fully worked example, and
    ''' cells 2 to 5 are checked against answer strings. Only one memorizza call is made here,
    ''' unlike exercises 1 to 5.
    ''' </summary>
    Private Sub esercizio06()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Risolvi le seguenti espressioni eseguendo prima l'operazione dentro la parentesi, come nell'esempio."
                            ' The table exercises pass prep_testo.spieg_scrivi_tab_t_3 to p_cons8
                            ' with a last argument of 1.
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 16, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            h_t = {240}
                            v_t = {40}
                            l_m = calc_posx(150, 220, 5, 1)
                            h_m = calc_posy(150, 80, 5, 1)
                            colori_gr = New Color() {Color.Yellow}
                            ' Cell 1 reads (3+2)x2=5x2=10: the bracket is worked first, then the
                            ' product. Cells 2 to 5 stop at = and expect that same two-stage form.
                            tab_t = New String() {"(3+2)x2=5x2=10", "(4+3)x2=", "(2+1)x2=", "(3+2)x3=", "(4+2)x3="}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' myarray3 and myarray_4 are parallel arrays: the answer at position i
                            ' belongs to the cell numbered myarray_4(i). For example, cell 2,
                            ' (4+3)x2=, expects 7x2=14, and cell 5, (4+2)x3=, expects 6x3=18.
                            Dim myarray3() As String = New String() {"7x2=14", "3x2=6", "5x3=15", "6x3=18"}
                            Dim myarray_4() As Integer = New Integer() {2, 3, 4, 5}
                            ' The cell numbers start at 2 because cell 1 is the example. Both
                            ' arrays must keep the same length and order.
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        ' Later sub-steps call the checker with four zeros, one for each argument
                        ' used above.
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same table as exercise 6, but each expression is a sum of two bracketed products, and the
    ''' worked steps add the products.
    ''' </summary>
    Private Sub esercizio07()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Risolvi le seguenti espressioni eseguendo prima l'operazione dentro la parentesi, come nell'esempio."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 16, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            h_t = {280}
                            v_t = {40}
                            l_m = calc_posx(150, 220, 5, 1)
                            h_m = calc_posy(150, 80, 5, 1)
                            colori_gr = New Color() {Color.Yellow}
                            ' The example (3x2)+(2x2)=6+4=10 works out both brackets first. Cell
                            ' 2, (4x2)+(3x2)=, therefore expects 8+6=14. The h_t value rises to
                            ' 280 from the 240 used in exercise 6.
                            tab_t = New String() {"(3x2)+(2x2)=6+4=10", "(4x2)+(3x2)=", "(2x2)+(1x2)=", "(3x3)+(2x3)=", "(4x3)+(2x3)="}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            Dim myarray3() As String = New String() {"8+6=14", "4+2=6", "9+6=15", "12+6=18"}
                            Dim myarray_4() As Integer = New Integer() {2, 3, 4, 5}
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Repeats the expressions of exercise 6, but the example shows only the final value, so each
    ''' cell expects the bare number.
    ''' </summary>
    Private Sub esercizio08()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Risolvi le seguenti espressioni mettendo direttamente il risultato come nell'esempio."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 16, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            h_t = {280}
                            v_t = {40}
                            l_m = calc_posx(150, 220, 5, 1)
                            h_m = calc_posy(150, 80, 5, 1)
                            colori_gr = New Color() {Color.Yellow}
                            tab_t = New String() {"(3+2)x2=10", "(4+3)x2=", "(2+1)x2=", "(3+2)x3=", "(4+2)x3="}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' Cell 2, (4+3)x2, expects 14; cell 3, (2+1)x2, expects 6; cells 4 and
                            ' 5 expect 15 and 18.
                            Dim myarray3() As String = New String() {"14", "6", "15", "18"}
                            Dim myarray_4() As Integer = New Integer() {2, 3, 4, 5}
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Repeats exercise 7 with bare results, in the same way exercise 8 repeats exercise 6.
    ''' </summary>
    Private Sub esercizio09()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Risolvi le seguenti espressioni mettendo direttamente il risultato come nell'esempio."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 16, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            h_t = {280}
                            v_t = {40}
                            l_m = calc_posx(150, 220, 5, 1)
                            h_m = calc_posy(150, 80, 5, 1)
                            colori_gr = New Color() {Color.Yellow}
                            tab_t = New String() {"(3x2)+(2x2)=10", "(4x2)+(3x2)=", "(2x2)+(1x2)=", "(3x3)+(2x3)=", "(4x3)+(2x3)="}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' These are the same four answers as exercise 8. For example,
                            ' (4x2)+(3x2) and (4+3)x2 both give 14, and exercise 10 builds on that
                            ' equality.
                            Dim myarray3() As String = New String() {"14", "6", "15", "18"}
                            Dim myarray_4() As Integer = New Integer() {2, 3, 4, 5}
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' The only exercise with six ActivityStep cases, all about the pair (4+3)x2 and (4x2)+(3x2).
    ''' Step 1 asks for both results, step 2 asks whether they match, steps 3 and 4 count brackets,
    ''' step 5 asks where 4, 3 and 2 moved, and step 6 asks whether applying the distributive
    ''' property changes the result.
    ''' </summary>
    Private Sub esercizio10()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Risolvi queste due espressioni mettendo direttamente il risultato."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            ' In every step of this exercise, p_cons8 gets 6 as its fifth
                            ' argument; all the other exercises pass 1.
                            p_cons8(testo_7, 100, 16, 12, 6, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
                            h_t = {250}
                            v_t = {50}
                            ' The two expressions sit side by side, in one row of two cells.
                            l_m = calc_posx(10, 280, 1, 2)
                            h_m = calc_posy(140, 80, 1, 2)
                            colori_gr = New Color() {Color.Yellow}
                            tab_t = New String() {"(4+3)x2=", "(4x2)+(3x2)="}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' Both cells expect 14, because (4+3)x2 is 7x2 and (4x2)+(3x2) is 8+6.
                            ' Step 2 asks about exactly this equality.
                            Dim myarray3() As String = New String() {"14", "14"}
                            Dim myarray_4() As Integer = New Integer() {1, 2}
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
            Case 2
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Confronta il risultato dell'espressione di sinistra con quello di destra.  Sono uguali? Scegli la giusta risposta."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 16, 12, 6, True, tab_t_3, 1)

                            ' These Dim lines declare locals that hide the module fields with the
                            ' same names inside this Case block, so the shared v_b, h_b and
                            ' colori_b keep their earlier contents. Here colori_b holds button
                            ' texts, not colours.
                            Dim v_b As Integer() = {100}
                            Dim h_b As Integer() = {60}
                            Dim pos_x As Object = calc_posx(200, 100, 1, 2)
                            Dim pos_y As Object = calc_posy(430, 60, 1, 2)
                            Dim colori_b As String() = New String() {"Sì", "No"}
                            ' PrepareChoices receives the font size as a plain number, unlike p_c,
                            ' which receives Font objects.
                            Dim dim_fnt_b As Integer = 18

                            PrepareChoices(h_b, v_b, pos_x, pos_y, dim_fnt_b, colori_b)

                            Dim myarray3 As Integer = 1
                            ' 1 selects Sì, since both sides gave 14 in step 1.
                            att_risposta_c(myarray3, True)
                        End If
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select
            Case 3
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Quante parentesi ci sono nell'espressione di destra? Scegli al giusta ridposta."
                            tab_t_3 = ""
                            p_cons8(testo_7, 100, 16, 12, 6, True, tab_t_3, 1)

                            ' Cells 1 to 4 are made invisible before the two buttons are placed.
                            ' When the loop finishes, SharedIndex holds 5.
                            For SharedIndex = 1 To 4
                                Cells(SharedIndex).visible = False
                            Next SharedIndex

                            Dim v_b As Integer() = {100}
                            Dim h_b As Integer() = {40}
                            Dim pos_x As Object = calc_posx(200, 100, 1, 2)
                            Dim pos_y As Object = calc_posy(430, 60, 1, 2)
                            Dim colori_b As String() = New String() {"1", "2"}
                            Dim dim_fnt_b As Integer = 18

                            PrepareChoices(h_b, v_b, pos_x, pos_y, dim_fnt_b, colori_b)

                            ' 2 selects the button labelled 2: the right expression, (4x2)+(3x2),
                            ' contains two bracket pairs.
                            Dim myarray3 As Integer = 2
                            att_risposta_c(myarray3, True)
                        End If
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select
            Case 4
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Quante parentesi ci sono nell'espressione di sinistra? Scegli al giusta ridposta."
                            tab_t_3 = ""
                            p_cons8(testo_7, 100, 16, 12, 6, True, tab_t_3, 1)

                            For SharedIndex = 1 To 4
                                Cells(SharedIndex).visible = False
                            Next SharedIndex

                            Dim v_b As Integer() = {100}
                            Dim h_b As Integer() = {40}
                            Dim pos_x As Object = calc_posx(200, 100, 1, 2)
                            Dim pos_y As Object = calc_posy(430, 60, 1, 2)
                            Dim colori_b As String() = New String() {"1", "2"}
                            Dim dim_fnt_b As Integer = 18

                            PrepareChoices(h_b, v_b, pos_x, pos_y, dim_fnt_b, colori_b)

                            ' 1 selects the button labelled 1: the left expression, (4+3)x2, has a
                            ' single bracket pair.
                            Dim myarray3 As Integer = 1
                            att_risposta_c(myarray3, True)
                        End If
                    Case Is > 1
                        att_risposta_c(0, 0)
                End Select
            Case 5
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Nel passaggio dalla prima alla seconda espressione dove si sono trasferiti i  3 termini(numeri)? Scegli le giuste risposte."
                            tab_t_3 = ""
                            p_cons8(testo_7, 100, 16, 12, 6, True, tab_t_3, 1)

                            For SharedIndex = 1 To 4
                                Cells(SharedIndex).visible = False
                            Next SharedIndex

                            ' Six statements, in three pairs: the first addend 4, the second
                            ' addend 3 and the multiplier 2, each offered with two possible
                            ' destinations.
                            Dim t1 As String = "Il numero 4 (primo addendo)si è trasferito nella prima parentesi."
                            Dim t2 As String = "Il numero 4 (primo addendo)si è trasferito nella seconda parentesi."
                            Dim t3 As String = "Il numero 3 (secondo addendo)si è trasferito nella prima parentesi."
                            Dim t4 As String = "Il numero 3 (secondo addendo)si è trasferito nella seconda parentesi."
                            Dim t5 As String = "Il numero 2 (il moltiplicatore)si è trasferito nella prima parentesi."
                            Dim t6 As String = "Il numero 2 (il moltiplicatore)si è trasferito in ognuna delle due parentesi."
                            Dim v_b As Integer() = {550}
                            Dim h_b As Integer() = {45}
                            ' The six statements stack in one column (6 by 1). The width of 550
                            ' and the font size of 12 leave room for sentence-length buttons.
                            Dim pos_x As Object = calc_posx(5, 100, 6, 1)
                            Dim pos_y As Object = calc_posy(230, 40, 6, 1)
                            Dim colori_b As Object = New Object() {t1, t2, t3, t4, t5, t6}
                            Dim dim_fnt_b As Integer = 12

                            PrepareChoices(h_b, v_b, pos_x, pos_y, dim_fnt_b, colori_b)

                            ' Counted from 1, the correct statements are t1 (4 went into the first
                            ' bracket, 4x2), t4 (3 went into the second, 3x2) and t6 (2 appears in
                            ' both). Three answers mean the plural checker is used.
                            Dim myarray3 As Integer() = New Integer() {1, 4, 6}
                            att_risposte_c(myarray3, True)
                        End If
                    Case Is > 1
                        att_risposte_c(0, 0)
                End Select
            Case 6
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then


                            ' Chr(10) is a line feed that splits the definition from the question.
                            ' Exercise 5 uses vbCr for the same purpose.
                            testo_7 = "Quando si trasforma un'espressione come quella di sinistra in un'altra come quella di destra si dice che è stata applicata la PROPRIETA' DISTRIBUTIVA della moltiplicazione rispetto all'addizione." + Chr(10) +
                                " Applicando questa proprietà il risultato cambia?"
                            tab_t_3 = ""
                            p_cons8(testo_7, 100, 12, 12, 6, True, tab_t_3, 1)

                            ' This step hides Cells 1 to 6, two more than steps 3 to 5 hide.
                            For SharedIndex = 1 To 6
                                Cells(SharedIndex).visible = False
                            Next SharedIndex

                            Dim v_b As Integer() = {100}
                            Dim h_b As Integer() = {40}
                            Dim pos_x As Object = calc_posx(200, 100, 1, 2)
                            Dim pos_y As Object = calc_posy(430, 60, 1, 2)
                            Dim colori_b As String() = New String() {"Sì", "No"}
                            Dim dim_fnt_b As Integer = 18

                            PrepareChoices(h_b, v_b, pos_x, pos_y, dim_fnt_b, colori_b)

                            ' 2 selects No: the distributive form keeps the value, since both
                            ' sides equal 14.
                            Dim myarray3 As Integer = 2
                            att_risposta_c(myarray3, True)
                        End If
                    Case Is > 1
                        att_risposta_c(0, 0)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Ten cells in five rows of two. The left column holds bracketed sums; the right column holds
    ''' their distributed forms, with one bracket shown as (..). Row 1 is complete as the example. A
    ''' hint label for each of cells 4, 6, 8 and 10 is then placed separately, and the checker
    ''' compares the text that belongs inside the missing bracket.
    ''' </summary>
    Private Sub esercizio11()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1

                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Completa le espressioni della colonna di destra sapendo che sono equivalenti a quelle della colonna di sinistra in quanto è stata applicata la proprietà distributiva (osserva l'esempio e leggi le spiegazioni poste sotto ai cartellini)."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 12, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 16 * HeightScale, FontStyle.Bold)}
                            h_t = {200}
                            v_t = {40}
                            l_m = calc_posx(30, 250, 5, 2)
                            h_m = calc_posy(120, 90, 5, 2)
                            colori_gr = New Color() {Color.Yellow}
                            ' Entries alternate left then right, so the even-numbered cells 4, 6,
                            ' 8 and 10 hold the gaps. In cells 4 and 8 the gap is the second
                            ' bracket; in cells 6 and 10 it is the first.
                            tab_t = New String() {"(3+2)x2=", "(3x2)+(2x2)=", "(4+3)x2=", "(4x2)+(..)=", "(2+1)x2=", "(..)+(1x2)=", "(3+2)x3=", "(3x3)+(..)=", "(4+2)x3=", "(..)+(2x3)="}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' Hints p_1 to p_4 follow rows 2 to 5 in order. For example, p_1
                            ' points cell 4, (4x2)+(..), to the second addend 3 and the multiplier
                            ' 2.
                            Dim p_1 As String = "Nella seconda parentesi devi inserire il secondo addendo(3) e il moltiplicatore(2)"
                            Dim p_2 As String = "Nella prima parentesi devi inserire il primo addendo(2) e il moltiplicatore(2)"
                            Dim p_3 As String = "Nella seconda parentesi devi inserire il secondo addendo(2) e il moltiplicatore(3)"
                            Dim p_4 As String = "Nella prima parentesi devi inserire il primo addendo(4) e il moltiplicatore(3)"
                            v_t = {60}
                            h_t = {200}
                            ' tab_t is an Object field, so it can switch from the String array
                            ' above to this Object array of hints.
                            tab_t = New Object() {p_1, p_2, p_3, p_4}
                            l_m = calc_posx(281, 200, 4, 1)
                            h_m = calc_posy(250, 90, 4, 1)
                            ' The hint labels use size 8 before scaling by HeightScale, the
                            ' smallest font in this module.
                            lista_fnt_t = New Font() {New Font("arial", 8 * HeightScale, FontStyle.Bold)}
                            ll = {1}
                            iniziotempo = New Integer(0) {}
                            ' coloremax is Yellow here, whereas exercises 1 to 5 pass Black.
                            coloremax = {Color.Yellow}
                            colorex = {Color.Transparent}

                            ApplyCompactLabelLayout(v_t, h_t, tab_t, l_m, h_m, lista_fnt_t, ll, iniziotempo, coloremax, colorex)

                            ' Aligned with myarray_4, cell 4 expects 3x2, cell 6 expects 2x2, cell
                            ' 8 expects 2x3 and cell 10 expects 4x3. The string array and the
                            ' integer array that follow also have four entries each, in the same
                            ' cell order.
                            Dim myarray3() As String = {"3x2", "2x2", "2x3", "4x3"}
                            Dim myarray_4() As Integer = New Integer() {4, 6, 8, 10}
                            att_scrivi_tab_mezzo_t_6(myarray3, myarray_4, ResultTable, New String() {"**", "********", "**", "********"}, New Integer() {2, 2, 2, 2}, True)
                        End If

                    Case Is > 1
                        ' Later sub-steps reach this checker with six zeros, matching its six
                        ' arguments above.
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same grid, gaps and answers as exercise 11, but without the hint labels and without the
    ''' ApplyCompactLabelLayout call.
    ''' </summary>
    Private Sub esercizio12()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Completa le espressioni della colonna di destra applicando la proprietà distributiva, senza l'aiuto delle indicazioni."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 12, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 16 * HeightScale, FontStyle.Bold)}
                            h_t = {200}
                            v_t = {40}
                            l_m = calc_posx(30, 250, 5, 2)
                            h_m = calc_posy(120, 90, 5, 2)
                            colori_gr = New Color() {Color.Yellow}
                            tab_t = New String() {"(3+2)x2=", "(3x2)+(2x2)=", "(4+3)x2=", "(4x2)+(..)=", "(2+1)x2=", "(..)+(1x2)=", "(3+2)x3=", "(3x3)+(..)=", "(4+2)x3=", "(..)+(2x3)="}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            Dim myarray3() As String = {"3x2", "2x2", "2x3", "4x3"}
                            Dim myarray_4() As Integer = New Integer() {4, 6, 8, 10}
                            att_scrivi_tab_mezzo_t_6(myarray3, myarray_4, ResultTable, New String() {"**", "********", "**", "********"}, New Integer() {2, 2, 2, 2}, True)
                        End If

                    Case Is > 1
                        att_scrivi_tab_mezzo_t_6(0, 0, 0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' The right column is empty except for the example, so whole distributed expressions are
    ''' expected instead of single brackets.
    ''' </summary>
    Private Sub esercizio13()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Riscrivi da solo le espressioni applicando la proprietà distributiva."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 14, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 16 * HeightScale, FontStyle.Bold)}
                            h_t = {200}
                            v_t = {40}
                            l_m = calc_posx(30, 250, 5, 2)
                            h_m = calc_posy(120, 90, 5, 2)
                            colori_gr = New Color() {Color.Yellow}
                            ' Empty strings leave cells 4, 6, 8 and 10 blank, and those cells are
                            ' the ones checked below.
                            tab_t = New String() {"(3+2)x2=", "(3x2)+(2x2)=", "(4+3)x2=", "", "(2+1)x2=", "", "(3+2)x3=", "", "(4+2)x3=", ""}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' For example, cell 4, beside (4+3)x2=, expects (4x2)+(3x2)= exactly
                            ' as written, including the trailing equals sign.
                            Dim myarray3() As String = New String() {"(4x2)+(3x2)=", "(2x2)+(1x2)=", "(3x3)+(2x3)=", "(4x3)+(2x3)="}
                            Dim myarray_4() As Integer = New Integer() {4, 6, 8, 10}
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Like exercise 13, but every expression carries its result, and the answers must include it.
    ''' </summary>
    Private Sub esercizio14()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Riscrivi da solo le espressioni con il risultato applicando la proprietà distributiva."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 14, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 16 * HeightScale, FontStyle.Bold)}
                            h_t = {200}
                            v_t = {40}
                            l_m = calc_posx(30, 250, 5, 2)
                            h_m = calc_posy(120, 90, 5, 2)
                            colori_gr = New Color() {Color.Yellow}
                            ' Cell 5 shows (6+3)x2=18, the same left expression as the example
                            ' row, so its expected answer matches the example's cell 2.
                            tab_t = New String() {"(6+3)x2=18", "(6x2)+(3x2)=18", "(5+3)x3=24", "", "(6+3)x2=18", "", "(5+4)x3=27", "", "(7+2)x5=45", ""}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' Worked for cell 4: (5+3)x3=24 becomes (5x3)+(3x3), which is 15+9=24.
                            ' The other answers follow the same pattern.
                            Dim myarray3() As String = New String() {"(5x3)+(3x3)=24", "(6x2)+(3x2)=18", "(5x3)+(4x3)=27", "(7x5)+(2x5)=45"}
                            Dim myarray_4() As Integer = New Integer() {4, 6, 8, 10}
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same form as exercise 14, with a tens value as the first addend, and without results in the
    ''' left column.
    ''' </summary>
    Private Sub esercizio15()
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        cart_par_txt0 = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True) ' h_txt0, v_txt0, siz_txt0, sfondo_txt0, l_txt1, h_txt, v_txt, siz_txt, origine_g, spazio_g, ss, attiva_fusione_g

                        If cart_par_txt0 = "inizio" Then
                            testo_7 = "Riscrivi da solo le espressioni con il risultato applicando la proprietà distributiva."
                            tab_t_3 = prep_testo.spieg_scrivi_tab_t_3
                            p_cons8(testo_7, 100, 14, 12, 1, True, tab_t_3, 1)

                            col_txt = New Color() {Color.Black}
                            lista_fnt_t = New Font() {New Font("arial", 16 * HeightScale, FontStyle.Bold)}
                            h_t = {200}
                            v_t = {40}
                            l_m = calc_posx(30, 250, 5, 2)
                            h_m = calc_posy(120, 90, 5, 2)
                            colori_gr = New Color() {Color.Yellow}
                            ' The example's right cell ends in =26, which is 20+6 for (10+3)x2.
                            tab_t = New String() {"(10+3)x2=", "(10x2)+(3x2)=26", "(10+4)x3=", "", "(20+3)x2=", "", "(10+4)x5=", "", "(20+3)x3=", ""}
                            PrepareTable(v_t, h_t, tab_t, l_m, h_m, colori_gr, col_txt, lista_fnt_t)

                            ' For example, cell 4, from (10+4)x3, expects (10x3)+(4x3)=42, which
                            ' is 30+12. Cell 10, from (20+3)x3, expects 60+9=69.
                            Dim myarray3() As String = New String() {"(10x3)+(4x3)=42", "(20x2)+(3x2)=46", "(10x5)+(4x5)=70", "(20x3)+(3x3)=69"}
                            Dim myarray_4() As Integer = New Integer() {4, 6, 8, 10}
                            att_scrivi_tab_t_3(myarray3, myarray_4, ResultTable, True)
                        End If
                    Case Is > 1
                        att_scrivi_tab_t_3(0, 0, 0, 0)
                End Select
        End Select
    End Sub
    ' standard all'interno dell'intervento
    Sub inizio()
        ' The inner Select always reaches Case jp, because the outer If has already required
        ' Visible to be True. The branch therefore resets n_intervento, calls scarica_tutto and
        ' then returns to the current exercise through ritorno.
        If MainForm.BackButton.Visible = True Then
            Dim jp As Boolean = True
            Select Case MainForm.BackButton.Visible
                Case jp
                    n_intervento = 0 ' SERVE PER CAPIRE SE DOPO UNA PAUSA IL PARAGRAFO TERMINA CON RITORNO POSSIBILE PAGINA DEI COMANDI O SE E' UN PARAGRAFO DI UN INTERVENTO DI RITORNO 
                    scarica_tutto()
                    ritorno()
            End Select
        Else
            ' When the back button is hidden, control goes to ExercisePrep.p_schermo instead of to
            ' an exercise routine.
            Call ExercisePrep.p_schermo()
        End If

    End Sub
    ''' <summary>
    ''' Prepares the sequence: one eserc entry per exercise, the last exercise number, the starting
    ''' exercise and the step counters, all set before prep_intervento runs.
    ''' </summary>
    Sub prep_int()

        ' #### MODIFICARE PER OGNI INTERVENTO
        ' modificare per ogni intervento
        eserc(1) = 1 ' indicare il n° esercizio se lo cerca solo e non va in ordine
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 1
        eserc(9) = 1
        ' eserc(10) is 6 and is the only entry above 1. esercizio10 is likewise the only routine
        ' with more than one ActivityStep case: it handles cases 1 to 6.
        eserc(10) = 6
        eserc(11) = 1
        eserc(12) = 1
        eserc(13) = 1
        eserc(14) = 1
        eserc(15) = 1
        ' ult_eserc must equal the highest Case in ritorno's dispatch, which is 15.
        ult_eserc = 15
        esercx = 1
        ' fine #### 

        ActivityStep = 1
        ' The sub-step counters and AttemptCount are reset together with ActivityStep, so the
        ' first exercise opens at its first step and sub-step.
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' prep_intervento is called last, after every counter above has been set.
        prep_intervento()

    End Sub
    ''' <summary>
    ''' Public entry point that forwards to the private ritorno.
    ''' </summary>
    Sub ritorno_int()

        ritorno()

    End Sub
    Private Sub ritorno()

        ' The counter shows ult_eserc - esercx. At the first exercise, 15 - 1 gives 14; at
        ' exercise 15 it shows 0.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Values of esercx outside 1 to 15 match no Case, so only the counter above is updated.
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
            Case 13
                esercizio13()
            Case 14
                esercizio14()
            Case 15
                esercizio15()
        End Select
    End Sub
  
End Module
