''' <summary>
''' Builds a series of multiple-choice word-problem screens and keeps the module's exercise counter
''' and dispatcher. Each exercise sub draws an instruction, a yellow panel, a set of question labels
''' and a set of answer choices, then passes a fixed integer array to att_risposte_c. prep_int
''' resets the shared state (eserc flags, ult_eserc, esercx, ActivityStep, sotto_es, sotto_sotto_es,
''' AttemptCount) before calling ExercisePrep.prep_intervento. inizio and ritorno_int both lead to
''' ritorno, which writes the remaining count to MainForm.conta_es and picks the exercise sub from
''' esercx. A sub draws its screen only when ActivityStep is 1, sotto_es is 1 and memorizza returns
''' "inizio"; for a larger sotto_es it only repeats the att_risposte_c call.
''' </summary>
Module SubtractionMeaningProblems

    ''' <summary>
    ''' Builds the first screen in a fixed order: instruction, yellow panel, four question labels,
    ''' twelve choices, then the expected-answer array. The whole body sits inside a test on
    ''' ActivityStep, so for any value other than 1 the sub returns without touching the screen or
    ''' the answers.
    ''' </summary>
    Private Sub esercizio01()
        If (ActivityStep = 1) Then
            ' sotto_es selects between the first pass, which draws everything, and later passes,
            ' which only re-send the answers. A value of 0 or below matches neither case, so
            ' nothing runs.
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    ' memorizza is called with its first eleven arguments omitted and only the
                    ' twelfth set to True. The screen is drawn only when the result equals
                    ' "inizio". Any other result skips the whole block, including the
                    ' att_risposte_c call at the end, so nothing is registered on that pass.
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo del problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        ' p_cons8 receives the instruction, the fixed numbers 100, 14, 12, 2,
                        ' True, an empty prec_int and 1. Exercises 1 to 9 pass these same values;
                        ' only the instruction text changes between them.
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        ' col_sfondo is declared Object so the same variable can hold a single
                        ' Color for p_rtb here and a Color array for the label layout further
                        ' down.
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' nome_sfondo and altro_sfondo carry the same number, which for exercise n
                        ' is 32 + n: 33 here, 34 in exercise 2, up to 41 in exercise 9. The code
                        ' keeps both strings on that number in every exercise.
                        nome_sfondo = "probl_33"
                        altro_sfondo = "f.i.n.e.33"
                        ' The argument order is width, y, x, height, color, then the two names, so
                        ' the panel is 100 by 100 at x 0 and y 560. The values are passed
                        ' positionally, so swapping the x and y variables would move the panel.
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)

                        Dim dati As String = "Quali sono i dati conosciuti del problema? "
                        Dim incogn As String = "Qual è l'incognita (cioè il dato che si deve trovare)?"
                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema? (Il punto interrogativo rappresenta l'incognita) "
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita in questo problema?"
                        ' quanti_sot and posy each hold one element here, while testi_sottotitoli
                        ' holds four question texts.
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {dati, incogn, uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        ' The last two arguments of calc_posx and calc_posy multiply to the number
                        ' of texts passed with them: 4 × 1 = 4 questions here and 4 × 3 = 12
                        ' choices below. Exercises 4 to 9 use 2 × 1 = 2 and 2 × 3 = 6. The code
                        ' keeps this match in every call, so adding or removing a text also means
                        ' changing these arguments.
                        posx_paralleo = calc_posx(5, 200, 4, 1)
                        posy_parallelo = calc_posy(210, 100, 4, 1)
                        ' The base size of 10 points is multiplied by HeightScale.
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        ' Each of these settings arrays has one element, matching the single font
                        ' in caratt_prob_11: the values 1 and 1 and a red font color.
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        ' The Transparent array replaces the Yellow value only after p_rtb has
                        ' already run with Yellow, so the panel keeps its color while the label
                        ' call receives a transparent background.
                        col_sfondo = {Color.Transparent}

                        ' All ten arguments are positional. The settings arrays have one element
                        ' each, while testi_sottotitoli has four.
                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)

                        ' Three heading texts. Each one appears twice in the choice list below, as
                        ' positions 1 to 3 and again 4 to 6.
                        Dim titolo_tabella As String = "Le figurine di Luca all'inizio."
                        Dim titolo_tabella1 As String = "Le figurine regalate."
                        Dim titolo_tabella2 As String = "Le figurine di Luca alla fine."



                        ' The three equations hold the same numbers, 12 − 5 = 7. They differ only
                        ' in whether the "?" stands for the result, the number subtracted or the
                        ' starting number.
                        Dim eq As String = "12 - 5 = ?"
                        Dim equ As String = "12 - ? = 7"
                        Dim equa As String = "? - 5 = 7"

                        ' Three operation names. With the three equations they fill positions 7 to
                        ' 12 of the choice list.
                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"


                        ' posy and quanti_sot receive new arrays instead of having their elements
                        ' changed, so any array the earlier layout call kept a reference to is
                        ' left as it was.
                        posy = {180}
                        quanti_sot = {50, 50, 50, 50, 50, 50, 30, 30, 30, 30, 30, 30}
                        posx_paralleo = calc_posx(5, 180, 4, 3)
                        posy_parallelo = calc_posy(250, 100, 4, 3)
                        ' Order of the twelve choices: headings at positions 1 to 6, equations at
                        ' 7 to 9, operations at 10 to 12.
                        testi_sottotitoli = {titolo_tabella, titolo_tabella1, titolo_tabella2, titolo_tabella, titolo_tabella1, titolo_tabella2, eq, equ, equa, oper_1, oper_3, oper_4}
                        ' Size 12 is used for the twelve-choice screens of exercises 1 to 3.
                        ' Exercises 4 to 9, with six choices each, use 14.
                        Dim font_chiesto As Integer = 12
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)

                        ' Every value falls within 1 to 12, the number of choices. The same array
                        ' is repeated in the later-pass branch, and the two copies must stay
                        ' identical or a revisit would register different answers.
                        Dim punti_2 As Integer() = {1, 2, 6, 7, 11}
                        att_risposte_c(punti_2, True)
                    End If
                ' Later passes skip memorizza and all drawing. They only call att_risposte_c again
                ' with the same array, so the screen built on the first pass is what the user
                ' still sees.
                Case Is > 1
                    Dim punti_2 As Integer() = {1, 2, 6, 7, 11}
                    att_risposte_c(punti_2, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same construction as exercise 1, with three differences: shorter wording for the unknown and
    ''' equality questions, panel number 34, and the answer array {1, 3, 5, 8, 11}. The choice texts
    ''' and layout numbers are unchanged.
    ''' </summary>
    Private Sub esercizio02()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    ' Same gate as in exercise 1: drawing happens only when memorizza, called with
                    ' only its twelfth argument set, returns "inizio".
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo del problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' Panel number 34 = 32 + 2, following the per-exercise numbering.
                        nome_sfondo = "probl_34"
                        altro_sfondo = "f.i.n.e.34"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)

                        Dim dati As String = "Quali sono i dati conosciuti del problema? "
                        ' These questions omit the parenthetical explanations used in exercise 1.
                        ' The label count, and so the calc_posx/calc_posy arguments (4, 1), stay
                        ' the same.
                        Dim incogn As String = "Qual è l'incognita?"
                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {dati, incogn, uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 4, 1)
                        posy_parallelo = calc_posy(210, 100, 4, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        ' Replaces the Yellow value only after p_rtb has used it, as in exercise
                        ' 1.
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)

                        Dim titolo_tabella As String = "Le figurine di Luca all'inizio."
                        Dim titolo_tabella1 As String = "Le figurine regalate."
                        Dim titolo_tabella2 As String = "Le figurine di Luca alla fine."



                        Dim eq As String = "12 - 5 = ?"
                        Dim equ As String = "12 - ? = 7"
                        Dim equa As String = "? - 5 = 7"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"


                        posy = {180}
                        quanti_sot = {50, 50, 50, 50, 50, 50, 30, 30, 30, 30, 30, 30}
                        posx_paralleo = calc_posx(5, 180, 4, 3)
                        posy_parallelo = calc_posy(250, 100, 4, 3)
                        testi_sottotitoli = {titolo_tabella, titolo_tabella1, titolo_tabella2, titolo_tabella, titolo_tabella1, titolo_tabella2, eq, equ, equa, oper_1, oper_3, oper_4}
                        Dim font_chiesto As Integer = 12
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)
                        Dim punti_2 As Integer() = {1, 3, 5, 8, 11}
                        att_risposte_c(punti_2, True)
                    End If
                ' Later passes only re-send the answers, with no redraw.
                Case Is > 1
                    Dim punti_2 As Integer() = {1, 3, 5, 8, 11}
                    att_risposte_c(punti_2, True)
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Third screen. The instruction says the problem resembles the previous one, and the choices
    ''' and layout match exercises 1 and 2. Only the panel number (35) and the answer array {2, 3,
    ''' 4, 9, 10} differ.
    ''' </summary>
    Private Sub esercizio03()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        ' This is the only instruction text that refers back to the previous
                        ' problem; otherwise the p_cons8 call matches the other exercises.
                        prima_scritta = "Leggi il testo di questo problema che è simile al precedente e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' 35 = 32 + 3, with the same number in altro_sfondo.
                        nome_sfondo = "probl_35"
                        altro_sfondo = "f.i.n.e.35"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)

                        Dim dati As String = "Quali sono i dati conosciuti del problema? "
                        Dim incogn As String = "Qual è l'incognita?"
                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {dati, incogn, uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 4, 1)
                        posy_parallelo = calc_posy(210, 100, 4, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)

                        Dim titolo_tabella As String = "Le figurine di Luca all'inizio."
                        Dim titolo_tabella1 As String = "Le figurine regalate."
                        Dim titolo_tabella2 As String = "Le figurine di Luca alla fine."



                        Dim eq As String = "12 - 5 = ?"
                        Dim equ As String = "12 - ? = 7"
                        Dim equa As String = "? - 5 = 7"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"


                        posy = {180}
                        ' Twelve widths for twelve texts, as in exercises 1 and 2.
                        quanti_sot = {50, 50, 50, 50, 50, 50, 30, 30, 30, 30, 30, 30}
                        posx_paralleo = calc_posx(5, 180, 4, 3)
                        posy_parallelo = calc_posy(250, 100, 4, 3)
                        testi_sottotitoli = {titolo_tabella, titolo_tabella1, titolo_tabella2, titolo_tabella, titolo_tabella1, titolo_tabella2, eq, equ, equa, oper_1, oper_3, oper_4}
                        Dim font_chiesto As Integer = 12
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)
                        Dim punti_2 As Integer() = {2, 3, 4, 9, 10}
                        att_risposte_c(punti_2, True)
                    End If
                Case Is > 1
                    Dim punti_2 As Integer() = {2, 3, 4, 9, 10}
                    att_risposte_c(punti_2, True)
            End Select
        End If


    End Sub

    ''' <summary>
    ''' From here on the screens ask two questions instead of four and offer six choices instead of
    ''' twelve. There are no heading choices; the equations use 42, 12 and 30. The answer array is
    ''' {1, 5}.
    ''' </summary>
    Private Sub esercizio04()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo di questo problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        nome_sfondo = "probl_36"
                        altro_sfondo = "f.i.n.e.36"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)


                        ' Only the equality and operation questions are shown, so calc_posx and
                        ' calc_posy below use 2 and 1.
                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 2, 1)
                        ' The label column starts at y 250 with 150 as the third argument, where
                        ' the four-question screens used 210 and 100.
                        posy_parallelo = calc_posy(250, 150, 2, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        ' Transparent replaces Yellow only after p_rtb has used it.
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)


                        ' All three equations hold the same numbers, 42 − 12 = 30, and differ only
                        ' in where the "?" stands.
                        Dim eq As String = "42 - 12 = ?"
                        Dim equ As String = "42 - ? = 30"
                        Dim equa As String = "? - 12 = 30"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"
                        posy = {180}
                        ' Unlike the twelve-entry array in exercises 1 to 3, this array has a
                        ' single entry for six choice texts.
                        quanti_sot = {30}
                        posx_paralleo = calc_posx(5, 180, 2, 3)
                        posy_parallelo = calc_posy(280, 150, 2, 3)
                        ' Order: equations at positions 1 to 3, operations at 4 to 6.
                        testi_sottotitoli = {eq, equ, equa, oper_1, oper_3, oper_4}
                        ' Font size 14 for the six-choice screens.
                        Dim font_chiesto As Integer = 14
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)

                        Dim punti_2 As Integer() = {1, 5}
                        att_risposte_c(punti_2, True)
                    End If
                ' Later passes only repeat the answer registration.
                Case Is > 1
                    Dim punti_2 As Integer() = {1, 5}
                    att_risposte_c(punti_2, True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Same screen as exercise 4, with the same question and choice texts and the same layout
    ''' numbers. Only the panel number (37) and the answer array {2, 5} differ.
    ''' </summary>
    Private Sub esercizio05()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo di questo problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' 37 = 32 + 5.
                        nome_sfondo = "probl_37"
                        altro_sfondo = "f.i.n.e.37"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)


                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 2, 1)
                        posy_parallelo = calc_posy(250, 150, 2, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)


                        Dim eq As String = "42 - 12 = ?"
                        Dim equ As String = "42 - ? = 30"
                        Dim equa As String = "? - 12 = 30"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"
                        posy = {180}
                        ' One entry for six texts, as in exercise 4.
                        quanti_sot = {30}
                        posx_paralleo = calc_posx(5, 180, 2, 3)
                        posy_parallelo = calc_posy(280, 150, 2, 3)
                        testi_sottotitoli = {eq, equ, equa, oper_1, oper_3, oper_4}
                        Dim font_chiesto As Integer = 14
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)

                        Dim punti_2 As Integer() = {2, 5}
                        att_risposte_c(punti_2, True)
                    End If
                Case Is > 1
                    Dim punti_2 As Integer() = {2, 5}
                    att_risposte_c(punti_2, True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Same texts and layout as exercises 4 and 5. Panel number 38 and the answer array {3, 4} set
    ''' it apart.
    ''' </summary>
    Private Sub esercizio06()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo di questo problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' 38 = 32 + 6.
                        nome_sfondo = "probl_38"
                        altro_sfondo = "f.i.n.e.38"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)


                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 2, 1)
                        posy_parallelo = calc_posy(250, 150, 2, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)


                        Dim eq As String = "42 - 12 = ?"
                        Dim equ As String = "42 - ? = 30"
                        Dim equa As String = "? - 12 = 30"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"
                        posy = {180}
                        quanti_sot = {30}
                        posx_paralleo = calc_posx(5, 180, 2, 3)
                        posy_parallelo = calc_posy(280, 150, 2, 3)
                        testi_sottotitoli = {eq, equ, equa, oper_1, oper_3, oper_4}
                        Dim font_chiesto As Integer = 14
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)

                        Dim punti_2 As Integer() = {3, 4}
                        att_risposte_c(punti_2, True)
                    End If
                Case Is > 1
                    Dim punti_2 As Integer() = {3, 4}
                    att_risposte_c(punti_2, True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Same two-question, six-choice layout as exercises 4 to 6, but the equations are additions on
    ''' 140, 100 and 240. The answer array is {1, 4} and the panel number is 39.
    ''' </summary>
    Private Sub esercizio07()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo di questo problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' 39 = 32 + 7.
                        nome_sfondo = "probl_39"
                        altro_sfondo = "f.i.n.e.39"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)


                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 2, 1)
                        posy_parallelo = calc_posy(250, 150, 2, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)


                        ' 140 + 100 = 240 holds for all three forms. Only the position of the "?"
                        ' changes between them.
                        Dim eq As String = "140 + 100 = ?"
                        Dim equ As String = "140 + ? = 240"
                        Dim equa As String = "? + 100 = 240"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"
                        posy = {180}
                        quanti_sot = {30}
                        posx_paralleo = calc_posx(5, 180, 2, 3)
                        posy_parallelo = calc_posy(280, 150, 2, 3)
                        ' The same six-slot order as before: three equations, then three operation
                        ' names.
                        testi_sottotitoli = {eq, equ, equa, oper_1, oper_3, oper_4}
                        Dim font_chiesto As Integer = 14
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)

                        Dim punti_2 As Integer() = {1, 4}
                        att_risposte_c(punti_2, True)
                    End If
                Case Is > 1
                    Dim punti_2 As Integer() = {1, 4}
                    att_risposte_c(punti_2, True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Same layout as exercise 7, with addition equations on 320, 80 and 400. The panel number is
    ''' 40 and the answer array is {2, 5}.
    ''' </summary>
    Private Sub esercizio08()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo di questo problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' 40 = 32 + 8.
                        nome_sfondo = "probl_40"
                        altro_sfondo = "f.i.n.e.40"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)


                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 2, 1)
                        posy_parallelo = calc_posy(250, 150, 2, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)


                        ' 320 + 80 = 400 holds for all three forms.
                        Dim eq As String = "320 + 80 = ?"
                        Dim equ As String = "320 + ? = 400"
                        Dim equa As String = "? + 80 = 400"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"
                        posy = {180}
                        quanti_sot = {30}
                        posx_paralleo = calc_posx(5, 180, 2, 3)
                        posy_parallelo = calc_posy(280, 150, 2, 3)
                        testi_sottotitoli = {eq, equ, equa, oper_1, oper_3, oper_4}
                        Dim font_chiesto As Integer = 14
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)

                        Dim punti_2 As Integer() = {2, 5}
                        att_risposte_c(punti_2, True)
                    End If
                Case Is > 1
                    Dim punti_2 As Integer() = {2, 5}
                    att_risposte_c(punti_2, True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Last exercise with content. It uses addition equations on 22, 20 and 42, panel number 41 and
    ''' the answer array {2, 5}. Its number equals ult_eserc as set in prep_int.
    ''' </summary>
    Private Sub esercizio09()
        If (ActivityStep = 1) Then
            Select Case sotto_es
                Case 1
                    Dim fine As String
                    fine = memorizza(, , , , , , , , , , , True)
                    If (fine = "inizio") Then
                        Dim prima_scritta As String
                        prima_scritta = "Leggi il testo di questo problema e rispondi alle domande scegliendo le giuste risposte."
                        Dim prec_int As String
                        prec_int = ""
                        p_cons8(prima_scritta, 100, 14, 12, 2, True, prec_int, 1)
                        'sfondo
                        Dim posx_sfondo, posy_sfondo As Integer
                        Dim larghezza_sfondo, altezza_sfondo As Integer
                        Dim col_sfondo As Object
                        Dim nome_sfondo, altro_sfondo As String
                        posy_sfondo = 560
                        larghezza_sfondo = 100
                        posx_sfondo = 0
                        altezza_sfondo = 100
                        col_sfondo = Color.Yellow
                        ' 41 = 32 + 9, the highest panel number used.
                        nome_sfondo = "probl_41"
                        altro_sfondo = "f.i.n.e.41"
                        p_rtb(larghezza_sfondo, posy_sfondo, posx_sfondo, altezza_sfondo, col_sfondo, nome_sfondo, altro_sfondo)


                        Dim uguaglianza As String = "Qual è l'uguaglianza  che descrive esattamente questo problema?"
                        Dim operazione_inc As String = "Qual è l'operazione che fai per trovare l'incognita?"
                        Dim quanti_sot As Integer() = {40}
                        Dim posy As Integer() = {550}
                        Dim testi_sottotitoli As Object() = {uguaglianza, operazione_inc}
                        Dim posx_paralleo, posy_parallelo As Object
                        posx_paralleo = calc_posx(5, 200, 2, 1)
                        posy_parallelo = calc_posy(250, 150, 2, 1)
                        Dim caratt_prob_11 As Font() = {New Font("Arial", 10 * HeightScale, FontStyle.Bold)}
                        Dim num_spaz_prob_11, dim_num_spaz_prob_11, liv_col As Integer()
                        Dim col_fonte_num_spaz_prob_11 As Color()
                        num_spaz_prob_11 = {1}
                        dim_num_spaz_prob_11 = {1}
                        col_fonte_num_spaz_prob_11 = {Color.Red}
                        col_sfondo = {Color.Transparent}

                        ApplyCompactLabelLayout(quanti_sot, posy, testi_sottotitoli, posx_paralleo, posy_parallelo, _
                              caratt_prob_11, num_spaz_prob_11, dim_num_spaz_prob_11, col_fonte_num_spaz_prob_11, col_sfondo)


                        ' 22 + 20 = 42 holds for all three forms.
                        Dim eq As String = "22 + 20 = ?"
                        Dim equ As String = "22 + ? = 42"
                        Dim equa As String = "? + 20 = 42"

                        Dim oper_1 As String = "Addizione"

                        Dim oper_3 As String = "Sottrazione"

                        Dim oper_4 As String = "Divisione"
                        posy = {180}
                        quanti_sot = {30}
                        posx_paralleo = calc_posx(5, 180, 2, 3)
                        posy_parallelo = calc_posy(280, 150, 2, 3)
                        testi_sottotitoli = {eq, equ, equa, oper_1, oper_3, oper_4}
                        Dim font_chiesto As Integer = 14
                        PrepareChoices(quanti_sot, posy, posx_paralleo, posy_parallelo, font_chiesto, testi_sottotitoli)

                        Dim punti_2 As Integer() = {2, 5}
                        att_risposte_c(punti_2, True)
                    End If
                Case Is > 1
                    Dim punti_2 As Integer() = {2, 5}
                    att_risposte_c(punti_2, True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' This sub and the ones for 11 to 20 have no statements. ritorno still calls them for esercx
    ''' 10 to 20, and prep_int sets their eserc flags to 0.
    ''' </summary>
    Private Sub esercizio10()
    End Sub

    Private Sub esercizio11()

    End Sub

    Private Sub esercizio12()

    End Sub

    Private Sub esercizio13()

    End Sub

    Private Sub esercizio14()

    End Sub

    Private Sub esercizio15()

    End Sub

    Private Sub esercizio16()

    End Sub

    Private Sub esercizio17()

    End Sub

    Private Sub esercizio18()

    End Sub

    Private Sub esercizio19()

    End Sub

    ''' <summary>
    ''' Case 20 is the highest esercx value that ritorno dispatches.
    ''' </summary>
    Private Sub esercizio20()

    End Sub

    ''' <summary>
    ''' The branch depends on whether MainForm.BackButton is visible. Because the two conditions are
    ''' False and True, exactly one of them runs.
    ''' </summary>
    Public Sub inizio()
        If MainForm.BackButton.Visible = False Then
            p_schermo()
        ElseIf MainForm.BackButton.Visible = True Then
            ' n_intervento is cleared before scarica_tutto, then ritorno dispatches again on
            ' esercx. This branch does not change esercx, so the same exercise number is called
            ' again.
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub

    ''' <summary>
    ''' Resets the shared exercise state to the start of the sequence and then hands off to
    ''' ExercisePrep.prep_intervento.
    ''' </summary>
    Public Sub prep_int()
        ' Exercises 1 to 9 are flagged 1 and 10 to 20 are flagged 0. This matches which subs have
        ' a body and matches ult_eserc = 9.
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        eserc(8) = 1
        eserc(9) = 1
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0
        eserc(13) = 0
        eserc(14) = 0
        eserc(15) = 0
        eserc(16) = 0
        eserc(17) = 0
        eserc(18) = 0
        eserc(19) = 0
        eserc(20) = 0
        ' ult_eserc feeds the counter in ritorno: 9 − 1 = 8 at the first exercise and 9 − 9 = 0 at
        ' the last.
        ult_eserc = 9
        esercx = 1
        ' ActivityStep = 1 and sotto_es = 1 are the two values every exercise sub needs before it
        ' draws its screen, so the next dispatch after this reset takes the drawing branch.
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0
        ' Called after all fields above are assigned, so it runs with the reset values already in
        ' place.
        ExercisePrep.prep_intervento()
    End Sub

    ''' <summary>
    ''' Public entry point for the private ritorno. It adds no work of its own.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    ''' <summary>
    ''' Updates the counter first, then calls the exercise sub chosen by esercx. The sub decides
    ''' from ActivityStep and sotto_es whether to draw or only re-send answers.
    ''' </summary>
    Private Sub ritorno()

        ' The integer difference is converted to text for the label. With ult_eserc 9 and esercx 4
        ' the label shows "5".
        MainForm.conta_es.text = ult_eserc - esercx
        ' An esercx outside 1 to 20 matches no case. For 10 to 20 the called subs are empty. In
        ' both situations only the counter changes.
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

            Case 16
                esercizio16()

            Case 17
                esercizio17()

            Case 18
                esercizio18()

            Case 19
                esercizio19()

            Case 20
                esercizio20()


        End Select

    End Sub

End Module
