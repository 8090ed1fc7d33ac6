''' <summary>
''' Runs a series of flowchart lessons. Each exercise routine is a step machine driven by the shared
''' ActivityStep and sotto_es values, and ritorno chooses the routine from esercx. prep_int records
''' how many steps each exercise has and resets the counters, while inizio either prepares the
''' screen or resumes through ritorno. Every branch first calls memorizza and acts on its result:
''' "inizio" builds the prompt, the diagram image and the l1_t text labels, and "ok" runs the answer
''' check. Exercises 01 to 03 ask for clicks on labels through att_risposte_l1, while 04 to 07 build
''' a hidden answer set plus a draggable copy and then compare their positions.
''' </summary>
Module FlowchartExercises
    ''' <summary>
    ''' Shows the morning-routine diagram with five labels, then asks four click questions in
    ''' ActivityStep 2 to 5. Sub-step 1 of each step sets up its question, and sotto_es values above
    ''' 1 take the branch after it.
    ''' </summary>
    Private Sub esercizio01()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
        Select Case ActivityStep
            ' The introductory step calls att_niente in both branches and never att_risposte_l1,
            ' so no answer set is armed here. This matches the prompt, which only asks the pupil
            ' to look at the diagram and press Enter.
            Case 1 ' falso vero
                ' *** DI SEGUITO TUTTE LE SOTTOSTRUTTURE SONO FACOLTATIVE 
                Select Case sotto_es
                    Case 1
                        ' ogni volta che si entra in ogni sottostruttura l'esercizio DEVE iniziare con
                        ' l'istruzione memorizza() nel punto in cui si dà la consegna perchè solo
                        ' grazie a questa istruzione si può memorizzare la posizione degli oggetti dai quali
                        ' si può comprendere se l'esercizio è all'inizio o è in corso.
                        ' l'istruzione DEVE essere sempre preceduta dalla sua interpretazione sotto forma di commento
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            ' l'operazione memorizza ha avuto successo: le istruzioni qui seguono al primo entrare
                            ' nella sottostruttura o dopo il ricaricamento di esercizio in training oppure dopo la
                            ' fine dell'intervento di rafforzamento
                            ' procedere quindi normalmente:
                            ' 1) mettere scritte consegne e immagine che devono essere sempre assieme
                            ' 2) mettere lo sfondo schermo come si desidera per l'immagine
                            ' 3) mettere scritta, preparare l'array dei testi della sequenza 
                            ' 4) calcolare posx e posy per ogni elemento
                            ' 5) caratteristiche del testo
                            ' 6) dimensione scelta del testo
                            Dim uaa_IM = "Osserva questo DIAGRAMMA DI FLUSSO. Esso rappresenta la sequenza delle azioni che Luca compie al mattino prima di andare a scuola. Dopo aver osservato il diagramma premi 'Invio'."
                            ' The prompt is sent before the image and labels are built. In
                            ' exercises 01 to 03 the last argument is 1 on the introductory
                            ' sub-step and 2 on every question sub-step. The drag exercises pass 2
                            ' even on their introduction.
                            prep_cons.p_cons8(uaa_IM, 100, 12, 12, 2, True, "", 1)
                            Dim uaa_immagine, uaa_scaling, uaa_pbsm, uaa_nascondi, uaa_back
                            Dim uaa_pos_x, uaa_pos_y
                            ' Every image parameter is a one-element array, so p_im places exactly
                            ' one picture. Exercise 01 alone uses x 450 and scaling 110; every
                            ' other exercise in this module uses x 490 and scaling 100.
                            uaa_back = New Integer() {0}
                            uaa_pbsm = New PictureBoxSizeMode() {PictureBoxSizeMode.StretchImage}
                            uaa_pos_y = New Integer() {250}
                            uaa_pos_x = New Integer() {450}
                            uaa_nascondi = New Integer() {1}
                            uaa_scaling = New Integer() {110}
                            uaa_immagine = New Image() {MagnifierForm3.PictureBox58.Image}
                            prep_imm.p_im(uaa_pos_x, uaa_pos_y, uaa_nascondi, uaa_scaling, uaa_immagine, uaa_pbsm, uaa_back)
                            Dim uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color
                            ' Posizione dei cerchietti dei numeri delle frasi
                            uaa_pos_x = New Integer() {30}
                            uaa_pos_y = New Integer() {200}
                            ' The order of this array fixes the label numbers. The answer sets in
                            ' later steps treat the i-th text as l1_t(i), for example {1, 5} for
                            ' "inizio" and "fine". Inserting or reordering a text therefore shifts
                            ' every answer below.
                            uaa_ar_txt = New String() {"inizio", "Luca si alza", "fa colazione", "va a scuola", "fine"}
                            ' The third argument of calc_posx and calc_posy is kept equal to the
                            ' number of texts, here 5. Across the module the second calc_posy
                            ' value falls as that count rises: 95 for 5 texts, 86 for 7, 64 for 8
                            ' and 46 for 12 or 13.
                            uaa_coord_x = calc_posx(26, 200, 5, 1)
                            uaa_coord_y = calc_posy(130, 95, 5, 1)
                            ' caratteristiche del testo
                            uaa_font = New Font() {New Font("arial", 12 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {0}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' BringToFront runs after both p_im and the layout call, so labels 1
                            ' to 5 move to the top of the z-order after the picture has been
                            ' added. The loop bound is the text count and must follow it if texts
                            ' are added.
                            For SharedIndex = 1 To 5
                                l1_t(SharedIndex).BringToFront()
                            Next
                            attiva.att_niente()
                        End If
                    Case Is > 1 'da questa sottostruttura in poi verranno scritti gli interventi di rafforzamento della fase
                        attiva.att_niente()
                End Select
            ' The question asks what Luca does right after getting up. The answer set {3} points
            ' at "fa colazione", the third text.
            Case 2 'questa è la prima sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Che cosa fa Luca subito dopo essersi alzato? Per indicarlo devi fare clic sul diagramma nel punto in cui c'è scritta questa azione."
                            prep_cons.p_cons8(uaa_IM, 100, 12, 12, 1, True, "", 2)
                            ' Exercise 01 passes False as the second argument on its question
                            ' sub-steps. Exercise 03 does the same, while exercise 02 passes True
                            ' on all of its calls.
                            att_risposte_l1(New Integer() {3}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {0}, 0)
                End Select
            ' The question asks what follows breakfast. The answer set {4} is "va a scuola", and
            ' the set is armed only after the background colours of all five labels are cleared.
            Case 3 'questa è la seconda sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Che cosa fa Luca dopo aver fatto colazione?"
                            prep_cons.p_cons8(uaa_IM, 100, 12, 12, 1, True, "", 2)
                            ' trasporre il backcolor nel caso in cui non fosse trasparente
                            For SharedIndex = 1 To 5
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {4}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(0, 0)
                End Select
            ' This step has two correct labels, 1 ("inizio") and 5 ("fine"): the oval start and
            ' end blocks the prompt describes.
            Case 4 'questa è la terza sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Ogni sequenza di un diagramma di flusso è chiamata BLOCCO e i blocchi non hanno tutti la stessa forma geometrica. Evidenzia con un clic le parole scritte nei blocchi ovali (i blocchi ovali si mettono solo all'inizio e alla fine di un diagramma di flusso)."
                            prep_cons.p_cons8(uaa_IM, 100, 12, 12, 1, True, "", 2)
                            ' Background colours are cleared again before the new answer set is
                            ' armed, so the marking from the previous question does not show as a
                            ' mark for this one. The bound 5 is this diagram's label count.
                            For SharedIndex = 1 To 5
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {1, 5}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(0, 0)
                End Select
            ' The rectangle question expects the three action labels 2, 3 and 4, which are every
            ' text except the two ovals.
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Evidenzia con un clic le parole scritte nei blocchi rettangolari (i blocchi rettangolari indicano un'azione)."
                            prep_cons.p_cons8(uaa_IM, 100, 12, 12, 1, True, "", 2)
                            For SharedIndex = 1 To 5
                                l1_t(SharedIndex).Backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {2, 3, 4}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(0, 0)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Shows a diagram with the decision block "piove?" and seven labels, then asks four click
    ''' questions. Unlike exercise 01, every sotto_es above 1 arms again the same answer set as
    ''' sub-step 1, so the pupil can retry the same question.
    ''' </summary>
    Private Sub esercizio02()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
        Select Case ActivityStep
            Case 1 ' falso vero
                ' *** DI SEGUITO TUTTE LE SOTTOSTRUTTURE SONO FACOLTATIVE 
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "In questo diagramma di flusso c'è un nuovo blocco a forma di rombo. In questo tipo di blocco c'è sempre una domanda che apre due strade come quando si arriva a un bivio. Dopo aver osservato il diagramma premi 'Invio'."
                            ' The prompt width here is 95, where exercise 01 uses 100. All later
                            ' exercises keep 95.
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 1, True, "", 1)
                            Dim uaa_immagine, uaa_scaling, uaa_pbsm, uaa_nascondi, uaa_back
                            Dim uaa_pos_x, uaa_pos_y
                            uaa_back = New Integer() {1}
                            ' The integer 1 is the value of PictureBoxSizeMode.StretchImage, the
                            ' mode that exercises 01 and 03 name explicitly.
                            uaa_pbsm = New Integer() {1}
                            uaa_pos_y = New Integer() {400}
                            uaa_pos_x = New Integer() {490}
                            uaa_nascondi = New Integer() {1}
                            uaa_scaling = New Integer() {100}
                            ' The diagram is read from mag_imm_picturebox(373). Exercises 04 to 07
                            ' read entries 374 to 377 in order, while exercise 03 reads a control
                            ' on MagnifierForm4.
                            uaa_immagine = New Object() {mag_imm_picturebox(373).image}
                            prep_imm.p_im(uaa_pos_x, uaa_pos_y, uaa_nascondi, uaa_scaling, uaa_immagine, uaa_pbsm, uaa_back)
                            pt(1).BringToFront()
                            Dim uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color
                            ' Posizione dei cerchietti dei numeri delle frasi
                            uaa_pos_x = New Integer() {27}
                            uaa_pos_y = New Integer() {104}
                            ' "prende l'ombrello" is index 7, so it becomes l1_t(7). That is the
                            ' one label whose computed position is replaced after layout, and the
                            ' one the yes-branch question expects.
                            uaa_ar_txt = New String() {"inizio", "Luca si alza", "fa colazione", "piove?", "va a scuola", "fine", "prende l'ombrello"}
                            uaa_coord_x = calc_posx(36, 200, 7, 1)
                            ' Seven texts use a second calc_posy value of 86, down from 95 in
                            ' exercise 01, and the font shrinks to 9 to fit.
                            uaa_coord_y = calc_posy(119, 86, 7, 1)
                            uaa_font = New Font() {New Font("arial", 9 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {0}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' All seven labels, including the one moved by hand just below, are
                            ' raised above the picture before their coordinates are adjusted.
                            For SharedIndex = 1 To 7
                                l1_t(SharedIndex).BringToFront()
                            Next
                            ' Label 7 is placed by hand, overriding the computed position. Top is
                            ' scaled by HeightScale, and Left and width by rs.
                            l1_t(7).Top = 376 * HeightScale
                            l1_t(7).Left = 205 * rs
                            l1_t(7).width = 115 * rs
                            attiva.att_niente()
                        End If
                    Case Is > 1
                        attiva.att_niente()
                End Select
            ' Following the yes arrow from "piove?" leads to label 7, "prende l'ombrello". The
            ' later sub-step arms the same {7}, so a retry asks the same question.
            Case 2 'questa è la 1 sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Osserva il blocco a forma di rombo. Che cosa fa Luca se piove? (per saperlo devi seguire la freccia del sì)? Per indicarlo devi fare clic sul diagramma nel punto in cui c'è scritta questa azione."
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 1, True, "", 2)
                            att_risposte_l1(New Integer() {7}, True)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {7}, True)
                End Select
            ' The no arrow from "piove?" leads to label 5, "va a scuola". The colour reset before
            ' it clears the mark left by step 2.
            Case 3 'questa è la 2 sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "Che cosa fa Luca se non piove?"
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 1, True, "", 2)
                            For SharedIndex = 1 To 7
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {5}, True)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {5}, True)
                End Select
            ' The rectangle set {2, 3, 5, 7} includes label 7. The off-column action counts as a
            ' rectangle just like the three in the main column.
            Case 4 'questa é la 3 sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "Evidenzia con un clic le parole scritte nei blocchi rettangolari (i blocchi rettangolari indicano un'azione)."
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 1, True, "", 2)
                            For SharedIndex = 1 To 7
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {2, 3, 5, 7}, True)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {2, 3, 5, 7}, True)
                End Select
            ' Only label 4, "piove?", is a rhombus in this diagram, so the answer set has one
            ' element.
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "I blocchi a forma di rombo contengono una domanda che deve avere almeno due risposte cioè due strade possibili. Evidenzia con un clic le parole scritte in questi blocchi"
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 1, True, "", 2)
                            For SharedIndex = 1 To 7
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {4}, True)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {4}, True)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Shows the pasta-cooking diagram with eight labels and two decision blocks, then asks six
    ''' click questions in ActivityStep 2 to 7. No label is repositioned by hand here, and every
    ''' later sub-step arms the same answer set as sub-step 1.
    ''' </summary>
    Private Sub esercizio03()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
        Select Case ActivityStep
            Case 1 ' falso vero
                ' *** DI SEGUITO TUTTE LE SOTTOSTRUTTURE SONO FACOLTATIVE 
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Questo diagramma di flusso rappresenta le operazioni che la mamma di Walter compie per cuocere la pasta. Dopo aver osservato il diagramma premi 'Invio'."
                            ' The fifth argument is 2 on every prompt of this exercise, as on the
                            ' introduction of exercise 01. Exercise 02 passes 1 there.
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 2, True, "", 1)
                            Dim uaa_immagine, uaa_scaling, uaa_pbsm, uaa_nascondi, uaa_back
                            Dim uaa_pos_x, uaa_pos_y
                            uaa_back = New Integer() {0}
                            uaa_pbsm = New PictureBoxSizeMode() {PictureBoxSizeMode.StretchImage}
                            uaa_pos_y = New Integer() {320}
                            uaa_pos_x = New Integer() {490}
                            uaa_nascondi = New Integer() {1}
                            uaa_scaling = New Integer() {100}
                            uaa_immagine = New Image() {MagnifierForm4.PictureBox74.Image}
                            prep_imm.p_im(uaa_pos_x, uaa_pos_y, uaa_nascondi, uaa_scaling, uaa_immagine, uaa_pbsm, uaa_back)
                            Dim uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color
                            ' Posizione dei cerchietti dei numeri delle frasi
                            uaa_pos_x = New Integer() {25}
                            uaa_pos_y = New Integer() {80}
                            ' The decision texts sit at indices 3 and 6, and the answer sets of
                            ' steps 2 to 7 are written against these positions. Exercise 04 reuses
                            ' this array in the same order for its answer key.
                            uaa_ar_txt = New String() {"inizio", "la mamma pesa la pasta", "è giusta la quantità?", "la mette a cuocere", "la mescola di tanto in tanto", "è cotta la pasta?", "la condisce e la porta in tavola", "fine"}
                            uaa_coord_x = calc_posx(76, 200, 8, 1)
                            ' Eight texts use the spacing value 64 and a 6-point font. Exercise 04
                            ' repeats these numbers so its hidden labels line up with this layout.
                            uaa_coord_y = calc_posy(110, 64, 8, 1)
                            ' caratteristiche del testo
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {0}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).bringtofront()
                            Next
                            attiva.att_niente()
                        End If
                    Case Is > 1
                        attiva.att_niente()
                End Select
            ' The yes answer to "è giusta la quantità?" is label 4, "la mette a cuocere".
            Case 2 'questa è la 1 sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Osserva il blocco a forma di rombo. Che cosa fa la mamma di Walter se la quantità di pasta è giusta? (per saperlo devi seguire la freccia del sì)? "
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 2, True, "", 2)
                            att_risposte_l1(New Integer() {4}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {4}, False)
                End Select
            ' The no answer goes back to label 2, "la mamma pesa la pasta", so the correct click
            ' is on an earlier block of the diagram.
            Case 3 'questa è la 2 sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "Che cosa fa la mamma di Walter se la quantità di pasta non è giusta?"
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 2, True, "", 2)
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {2}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {2}, False)
                End Select
            ' The yes answer to "è cotta la pasta?" is label 7, "la condisce e la porta in
            ' tavola".
            Case 4 'questa é la 3 sequenza
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "Che cosa fa la mamma di Walter se la la pasta è cotta?"
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 2, True, "", 2)
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {7}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {7}, False)
                End Select
            ' The no answer to "è cotta la pasta?" loops back to label 5, "la mescola di tanto in
            ' tanto".
            Case 5
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "Che cosa fa la mamma di Walter se la la pasta non è cotta?"
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 2, True, "", 2)
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {5}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {5}, False)
                End Select
            ' The four action labels are 2, 4, 5 and 7. These are all eight indices minus the two
            ' ovals (1, 8) and the two decisions (3, 6).
            Case 6
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "Evidenzia con un clic le parole scritte nei blocchi rettangolari (i blocchi rettangolari indicano un'azione)."
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 2, True, "", 2)
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {2, 4, 5, 7}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {2, 4, 5, 7}, False)
                End Select
            ' The rhombus set is {3, 6}, the two question texts.
            Case 7
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then
                            Dim uaa_IM = "I blocchi a forma di rombo contengono una domanda che deve avere almeno due risposte cioè due strade possibili. Evidenzia con un clic le parole scritte in questi blocchi"
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 2, True, "", 2)
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).backcolor = Color.Transparent
                            Next
                            att_risposte_l1(New Integer() {3, 6}, False)
                        End If
                    Case Is > 1
                        att_risposte_l1(New Integer() {3, 6}, False)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Has the pupil rebuild the pasta diagram by dragging. Sub-step 1 builds a hidden answer set
    ''' and a shuffled draggable copy. Sub-steps 2 and 3 arm the dragging again, sub-step 4 compares
    ''' positions when memorizza returns "ok", and sub-step 5 calls fine().
    ''' </summary>
    Private Sub esercizio04()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
        Select Case ActivityStep
            Case 1 ' falso vero
                ' *** DI SEGUITO TUTTE LE SOTTOSTRUTTURE SONO FACOLTATIVE 
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Questo è il diagramma di flusso dell'esercizio precedente a cui sono state tolte le frasi. Ricolloca al posto giusto le frasi nella giusta sequenza e poi premi 'Invio'."
                            ' The drag exercises 04 to 07 pass prep_testo.spieg_spost_im as the
                            ' seventh argument, where the click exercises pass an empty string.
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 1, True, prep_testo.spieg_spost_im, 2)
                            Dim uaa_immagine, uaa_scaling, uaa_pbsm, uaa_nascondi, uaa_back
                            Dim uaa_pos_x, uaa_pos_y
                            uaa_back = New Integer() {0}
                            uaa_pbsm = New Integer() {1}
                            uaa_pos_y = New Integer() {320}
                            uaa_pos_x = New Integer() {490}
                            uaa_nascondi = New Integer() {1}
                            uaa_scaling = New Integer() {100}
                            uaa_immagine = New Object() {mag_imm_picturebox(374).image}
                            prep_imm.p_im(uaa_pos_x, uaa_pos_y, uaa_nascondi, uaa_scaling, uaa_immagine, uaa_pbsm, uaa_back)
                            Dim uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color
                            Dim a_txt1, a_txt2, a_txt3, a_txt4, a_txt5, a_txt6, a_txt7, a_txt8
                            ' Posizione dei cerchietti dei numeri delle frasi
                            uaa_pos_x = New Integer() {25}
                            uaa_pos_y = New Integer() {80}
                            ' The first set is the answer key. It holds the texts in diagram order
                            ' and uses the same coordinate values as exercise 03 (76, 110, 64), so
                            ' each label marks where its text belongs.
                            uaa_ar_txt = New String() {"inizio", "la mamma pesa la pasta", "è giusta la quantità?", "la mette a cuocere", "la mescola di tanto in tanto", "è cotta la pasta?", "la condisce e la porta in tavola", "fine"}
                            uaa_coord_x = calc_posx(76, 200, 8, 1)
                            uaa_coord_y = calc_posy(110, 64, 8, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            ' The answer key uses alfa 1 and the draggable copy uses 0. Exercises
                            ' 05 to 07 follow the same split.
                            uaa_alfa = New Integer() {1}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' The position values are assigned again for the second layout call,
                            ' which builds the copies the pupil moves.
                            uaa_pos_x = New Integer() {25}
                            uaa_pos_y = New Integer() {80}
                            a_txt1 = "Inizio"
                            a_txt2 = "la mamma pesa la pasta"
                            a_txt3 = "è giusta la quantità?"
                            a_txt4 = "la mette a cuocere"
                            a_txt5 = "la mescola di tanto in tanto"
                            a_txt6 = "è cotta la pasta?"
                            a_txt7 = "la condisce e la porta in tavola"
                            a_txt8 = "Fine"
                            ' This shuffled order fixes which copy holds which text. Copy k holds
                            ' element k of this array, and the key part1 below records, for each
                            ' diagram slot, which copy holds that slot's text. For example, a_txt1
                            ' is fourth here, so part1 starts with 4.
                            uaa_ar_txt = New Object() {a_txt3, a_txt2, a_txt7, a_txt1, a_txt8, a_txt5, a_txt4, a_txt6}
                            ' The x start of 400 instead of 76 is the only coordinate that differs
                            ' between the two sets.
                            uaa_coord_x = calc_posx(400, 200, 8, 1)
                            uaa_coord_y = calc_posy(110, 64, 8, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {0}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' The answer-key labels are hidden but keep their Top and Left, and
                            ' those values are what the check compares against.
                            For SharedIndex = 1 To 8
                                l1_t(SharedIndex).visible = False
                            Next
                            ' The labels handed to att_spost_l1 are 9 to 16, the eight copies that
                            ' follow the eight answer-key labels.
                            Dim uaa_nascondi1 = New Integer() {9, 10, 11, 12, 13, 14, 15, 16}
                            attiva.att_spost_l1(uaa_nascondi1)
                        End If
                    ' After a wrong check sotto_es is set to 2, so the next pass comes here and
                    ' only arms the dragging again, without rebuilding the labels.
                    Case 2
                        Dim uaa_nascondi1 = New Integer() {9, 10, 11, 12, 13, 14, 15, 16}
                        attiva.att_spost_l1(uaa_nascondi1)
                    Case 3
                        Dim uaa_nascondi1 = New Integer() {9, 10, 11, 12, 13, 14, 15, 16}
                        attiva.att_spost_l1(uaa_nascondi1)
                    ' The check runs only when memorizza returns "ok". Any other result leaves the
                    ' labels and sotto_es unchanged.
                    Case 4
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "ok" Then
                            Dim part1
                            Dim part2
                            Dim part3
                            Dim corretto
                            Dim parti, tolleranza, precisione, contatore
                            ' part2 and part3 are both l1_t. part2(i) is read as the target slot
                            ' i, and part3(part1(i-1) + parti) as the copy expected to sit on it.
                            part2 = l1_t
                            part3 = l1_t
                            ' With parti = 8, slot 1 expects copy 4 + 8 = 12, which holds a_txt1.
                            ' Slot 4 expects 7 + 8 = 15, which holds a_txt4. Every entry must stay
                            ' in step with the shuffled text order above.
                            part1 = New Integer() {4, 2, 1, 7, 6, 8, 3, 5}
                            parti = UBound(part1) + 1
                            ' A copy counts as placed when its Top is within 15 and its Left
                            ' within 50 of the target, so horizontal placement is judged about
                            ' three times more loosely than vertical.
                            tolleranza = 15
                            precisione = 50
                            contatore = 0
                            corretto = False
                            For SharedIndex = 1 To UBound(part1) + 1
                                ' Worked example: target Top 200 and Left 220 against copy Top 212
                                ' and Left 260 gives differences 12 and 40, both under the limits,
                                ' so the copy matches. A copy Top of 216 gives 16 and fails.
                                If (Math.Abs(part2(SharedIndex).Top - part3(part1(SharedIndex - 1) + parti).Top) < tolleranza) And (Math.Abs(part2(SharedIndex).Left - part3(part1(SharedIndex - 1) + parti).Left) < precisione) Then
                                    ' A matching copy is snapped onto the exact Top and Left of
                                    ' its target, so the final layout shows the placed texts
                                    ' aligned.
                                    part3(part1(SharedIndex - 1) + parti).Top = part2(SharedIndex).Top
                                    part3(part1(SharedIndex - 1) + parti).Left = part2(SharedIndex).Left
                                    corretto = corretto + 1
                                End If
                            Next
                            ' All eight slots must match. Otherwise errore() runs and sotto_es
                            ' becomes 2, sending the next pass back to the re-arm branch.
                            If corretto <> UBound(part1) + 1 Then
                                errore()
                                sotto_es = 2
                            End If
                            If corretto = UBound(part1) + 1 Then
                                ' The argument 5 is the same number as the sub-step whose branch
                                ' calls fine().
                                ExercisePrep.p_inizio(5, True)
                            End If
                        End If
                    ' The closing sub-step calls fine() only when memorizza returns "inizio".
                    Case 5
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then fine()
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Has the pupil complete the key-ring diagram by dragging six of its seven texts. "prende la
    ''' prima chiave" is shown as given, and its copy is hidden, so the check expects one match
    ''' fewer than the number of slots.
    ''' </summary>
    Private Sub esercizio05()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
        Select Case ActivityStep
            Case 1 ' falso vero
                ' *** DI SEGUITO TUTTE LE SOTTOSTRUTTURE SONO FACOLTATIVE 
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            ' vbCr splits the prompt into the story sentence and the instruction.
                            Dim uaa_IM = "Il papà di Luca ha un portachiavi con 5 chiavi e ogni volta che deve aprire la porta di casa non si ricorda qual è la chiave giusta." & vbCr & "Completa il diagramma di flusso inserendo le frasi mancanti al posto giusto e poi premi 'Invio'."
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 0, True, prep_testo.spieg_spost_im, 2)
                            Dim uaa_immagine, uaa_scaling, uaa_pbsm, uaa_nascondi, uaa_back
                            Dim uaa_pos_x, uaa_pos_y
                            uaa_back = New Integer() {0}
                            uaa_pbsm = New Integer() {1}
                            uaa_pos_y = New Integer() {320}
                            uaa_pos_x = New Integer() {490}
                            uaa_nascondi = New Integer() {1}
                            uaa_scaling = New Integer() {100}
                            uaa_immagine = New Object() {mag_imm_picturebox(375).image}
                            prep_imm.p_im(uaa_pos_x, uaa_pos_y, uaa_nascondi, uaa_scaling, uaa_immagine, uaa_pbsm, uaa_back)
                            Dim uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color
                            Dim a_txt1, a_txt2, a_txt3, a_txt4, a_txt5, a_txt6, a_txt7, a_txt8
                            ' The vbLf prefix starts these texts with an empty line. Both sets are
                            ' built from identical strings, so a copy's text reads the same as its
                            ' slot.
                            a_txt1 = vbLf & "Inizio"
                            a_txt2 = "prende la prima chiave"
                            a_txt3 = "la inserisce nella serratura"
                            a_txt4 = vbLf & "apre la porta?"
                            a_txt5 = vbLf & "entra in casa"
                            a_txt6 = vbLf & "Fine"
                            a_txt7 = "prende un'altra chiave"
                            a_txt8 = ""
                            ' Posizione dei cerchietti dei numeri delle frasi
                            uaa_pos_x = New Integer() {25}
                            uaa_pos_y = New Integer() {80}
                            uaa_ar_txt = New Object() {a_txt1, a_txt2, a_txt3, a_txt4, a_txt5, a_txt6, a_txt7}
                            uaa_coord_x = calc_posx(30, 200, 7, 1)
                            uaa_coord_y = calc_posy(114, 86, 7, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {1}
                            ' The answer key takes MainForm.BackColor as its text colour instead
                            ' of being hidden, as it is in exercise 04.
                            uaa_fore_color = New Color() {MainForm.BackColor}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' Label 7, "prende un'altra chiave", gets a hand-set position scaled
                            ' by HeightScale and rs like the other manual placements.
                            l1_t(7).Top = 369 * HeightScale
                            l1_t(7).Left = 185 * rs
                            ' Label 2 is the given step. It is raised and drawn in black, unlike
                            ' the other answer-key labels.
                            l1_t(2).bringtofront()
                            l1_t(2).forecolor = Color.Black
                            uaa_pos_x = New Integer() {25}
                            uaa_pos_y = New Integer() {80}
                            a_txt1 = vbLf & "Inizio"
                            a_txt2 = "prende la prima chiave"
                            a_txt3 = "la inserisce nella serratura"
                            a_txt4 = vbLf & "apre la porta?"
                            a_txt5 = vbLf & "entra in casa"
                            a_txt6 = vbLf & "Fine"
                            a_txt7 = "prende un'altra chiave"
                            a_txt8 = ""
                            ' The copies follow this order. Copy 14 holds a_txt2, the duplicate of
                            ' the given step.
                            uaa_ar_txt = New Object() {a_txt3, a_txt7, a_txt1, a_txt5, a_txt4, a_txt6, a_txt2}
                            uaa_coord_x = calc_posx(400, 200, 7, 1)
                            uaa_coord_y = calc_posy(114, 86, 7, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {0}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' Label 2 stays shown and its copy 14 is hidden. Copy 14 therefore
                            ' never lands on slot 2, which is why one slot is taken off the
                            ' required count.
                            l1_t(2).Visible = True
                            l1_t(14).Visible = False
                            ' Copies 8 to 14 are passed on, including the hidden copy 14.
                            Dim uaa_nascondi1 = New Integer() {8, 9, 10, 11, 12, 13, 14}
                            attiva.att_spost_l1(uaa_nascondi1)
                        End If
                    Case 2
                        Dim uaa_nascondi1 = New Integer() {8, 9, 10, 11, 12, 13, 14}
                        attiva.att_spost_l1(uaa_nascondi1)
                    Case 3
                        Dim uaa_nascondi1 = New Integer() {8, 9, 10, 11, 12, 13, 14}
                        attiva.att_spost_l1(uaa_nascondi1)
                    Case 4
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "ok" Then
                            Dim part1
                            Dim part2
                            Dim part3
                            Dim corretto
                            Dim parti, tolleranza, precisione, contatore
                            part2 = l1_t
                            part3 = l1_t
                            ' With parti = 7, slot 1 expects copy 3 + 7 = 10, which holds a_txt1,
                            ' and slot 2 expects 7 + 7 = 14, the hidden copy of the given step.
                            part1 = New Integer() {3, 7, 1, 5, 4, 6, 2}
                            parti = UBound(part1) + 1
                            tolleranza = 15
                            precisione = 50
                            contatore = 0
                            corretto = False
                            For SharedIndex = 1 To UBound(part1) + 1
                                If (Math.Abs(part2(SharedIndex).Top - part3(part1(SharedIndex - 1) + parti).Top) < tolleranza) And (Math.Abs(part2(SharedIndex).Left - part3(part1(SharedIndex - 1) + parti).Left) < precisione) Then
                                    part3(part1(SharedIndex - 1) + parti).Top = part2(SharedIndex).Top
                                    part3(part1(SharedIndex - 1) + parti).Left = part2(SharedIndex).Left
                                    corretto = corretto + 1
                                End If
                            Next
                            ' 7 slots minus 1 gives 6 required matches. Slot 2 cannot be matched
                            ' while copy 14 is hidden, so the six others must all be in place.
                            If corretto <> UBound(part1) + 1 - 1 Then
                                errore()
                                sotto_es = 2
                            End If
                            If corretto = UBound(part1) + 1 - 1 Then
                                ExercisePrep.p_inizio(5, True)
                            End If
                        End If
                    Case 5
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then fine()
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Has the pupil complete the newsstand diagram. "ritira il resto" is given as a hand-placed
    ''' black label, so eleven of the twelve texts must be dragged into place.
    ''' </summary>
    Private Sub esercizio06()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
        Select Case ActivityStep
            Case 1 ' falso vero
                ' *** DI SEGUITO TUTTE LE SOTTOSTRUTTURE SONO FACOLTATIVE 
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Elisa va all'edicola a comperare un giornalino." & vbCr & "Completa il diagramma di flusso inserendo le frasi mancanti al posto giusto e poi premi 'Invio'."
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 0, True, prep_testo.spieg_spost_im, 2)
                            Dim uaa_immagine, uaa_scaling, uaa_pbsm, uaa_nascondi, uaa_back
                            Dim uaa_pos_x, uaa_pos_y
                            uaa_back = New Integer() {0}
                            uaa_pbsm = New Integer() {1}
                            uaa_pos_y = New Integer() {380}
                            uaa_pos_x = New Integer() {490}
                            uaa_nascondi = New Integer() {1}
                            uaa_scaling = New Integer() {100}
                            uaa_immagine = New Object() {mag_imm_picturebox(376).image}
                            prep_imm.p_im(uaa_pos_x, uaa_pos_y, uaa_nascondi, uaa_scaling, uaa_immagine, uaa_pbsm, uaa_back)
                            Dim uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color
                            Dim a_txt1, a_txt2, a_txt3, a_txt4, a_txt5, a_txt6, a_txt7, a_txt8, a_txt9, a_txt10, a_txt11, a_txt12
                            ' Posizione dei cerchietti dei numeri delle frasi
                            uaa_pos_x = New Integer() {20}
                            uaa_pos_y = New Integer() {80}
                            a_txt1 = "Inizio"
                            a_txt2 = "Elisa va all'edicola"
                            a_txt3 = "entra"
                            a_txt4 = "chiede il giornalino"
                            a_txt5 = "c'è?"
                            a_txt6 = "prende il giornalino"
                            a_txt7 = "paga"
                            a_txt8 = "c'è il resto?"
                            a_txt9 = "saluta"
                            a_txt10 = "esce"
                            a_txt11 = "fine"
                            a_txt12 = "ritira il resto"
                            ' Twelve texts in diagram order form the answer key. Index 12, "ritira
                            ' il resto", is the one that is given.
                            uaa_ar_txt = New Object() {a_txt1, a_txt2, a_txt3, a_txt4, a_txt5, a_txt6, a_txt7, a_txt8, a_txt9, a_txt10, a_txt11, a_txt12}
                            uaa_coord_x = calc_posx(70, 200, 12, 1)
                            ' Twelve texts use the spacing value 46. The copies below use the same
                            ' spacing with a start of 104 instead of 106.
                            uaa_coord_y = calc_posy(106, 46, 12, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {1}
                            uaa_fore_color = New Color() {MainForm.BackColor}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' Label 12 gets a hand-set position, the only answer-key label moved
                            ' after layout.
                            l1_t(12).Top = 428 * HeightScale
                            l1_t(12).Left = 220 * rs
                            For SharedIndex = 1 To 12
                                l1_t(SharedIndex).bringtofront()
                            Next
                            ' Label 12 is the given step. It is switched to black while the rest
                            ' of the answer key keeps MainForm.BackColor.
                            l1_t(12).forecolor = Color.Black
                            uaa_pos_x = New Integer() {20}
                            uaa_pos_y = New Integer() {80}
                            a_txt1 = "Inizio"
                            a_txt2 = "Elisa va all'edicola"
                            a_txt3 = "entra"
                            a_txt4 = "chiede il giornalino"
                            a_txt5 = "c'è?"
                            a_txt6 = "prende il giornalino"
                            a_txt7 = "paga"
                            a_txt8 = "c'è il resto?"
                            a_txt9 = "saluta"
                            a_txt10 = "esce"
                            a_txt11 = "fine"
                            a_txt12 = "ritira il resto"
                            ' Copy k holds element k. Copy 24 holds a_txt12, the duplicate of the
                            ' given step, which is hidden just below.
                            uaa_ar_txt = New Object() {a_txt3, a_txt7, a_txt1, a_txt5, a_txt8, a_txt11, a_txt4, a_txt6, a_txt9, a_txt10, a_txt2, a_txt12}
                            uaa_coord_x = calc_posx(400, 200, 12, 1)
                            uaa_coord_y = calc_posy(104, 46, 12, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {0}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            l1_t(24).Visible = False
                            ' Copies 13 to 23 are passed on. These are the eleven copies other
                            ' than the hidden copy 24.
                            Dim uaa_nascondi1 = New Integer() {13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23}
                            attiva.att_spost_l1(uaa_nascondi1)
                        End If
                    Case 2
                        Dim uaa_nascondi1 = New Integer() {13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23}
                        attiva.att_spost_l1(uaa_nascondi1)
                    Case 3
                        Dim uaa_nascondi1 = New Integer() {13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23}
                        attiva.att_spost_l1(uaa_nascondi1)
                    Case 4
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "ok" Then
                            Dim part1
                            Dim part2
                            Dim part3
                            Dim corretto
                            Dim parti, tolleranza, precisione, contatore
                            part2 = l1_t
                            part3 = l1_t
                            ' With parti = 12, slot 1 expects copy 3 + 12 = 15 (a_txt1) and slot
                            ' 12 expects 12 + 12 = 24, the hidden copy.
                            part1 = New Integer() {3, 11, 1, 7, 4, 8, 2, 5, 9, 10, 6, 12}
                            parti = UBound(part1) + 1
                            tolleranza = 15
                            precisione = 50
                            contatore = 0
                            corretto = False
                            For SharedIndex = 1 To UBound(part1) + 1
                                If (Math.Abs(part2(SharedIndex).Top - part3(part1(SharedIndex - 1) + parti).Top) < tolleranza) And (Math.Abs(part2(SharedIndex).Left - part3(part1(SharedIndex - 1) + parti).Left) < precisione) Then
                                    part3(part1(SharedIndex - 1) + parti).Top = part2(SharedIndex).Top
                                    part3(part1(SharedIndex - 1) + parti).Left = part2(SharedIndex).Left
                                    corretto = corretto + 1
                                End If
                            Next
                            ' 12 slots minus 1 gives 11 required matches, leaving out the given
                            ' slot 12.
                            If corretto <> UBound(part1) + 1 - 1 Then
                                errore()
                                sotto_es = 2
                            End If
                            If corretto = UBound(part1) + 1 - 1 Then
                                ExercisePrep.p_inizio(5, True)
                            End If
                        End If
                    Case 5
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "inizio" Then fine()
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Has the pupil complete the tram diagram. Three texts are given as black labels: "il tram è
    ''' fermo?" and the two "aspetta" steps. Ten texts must be dragged, and the check takes three
    ''' off the required count.
    ''' </summary>
    Private Sub esercizio07()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
        Select Case ActivityStep
            Case 1 ' falso vero
                ' *** DI SEGUITO TUTTE LE SOTTOSTRUTTURE SONO FACOLTATIVE 
                Select Case sotto_es
                    Case 1
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then ' verifica se l'esercizio è iniziato
                            Dim uaa_IM = "Paolo per spostarsi usa spesso il tram." & vbCr & "Completa il diagramma di flusso inserendo le frasi mancanti al posto giusto e poi premi 'Invio'."
                            prep_cons.p_cons8(uaa_IM, 95, 12, 12, 0, True, prep_testo.spieg_spost_im, 2)
                            Dim uaa_immagine, uaa_scaling, uaa_pbsm, uaa_nascondi, uaa_back
                            Dim uaa_pos_x, uaa_pos_y
                            uaa_back = New Integer() {0}
                            uaa_pbsm = New Integer() {1}
                            uaa_pos_y = New Integer() {380}
                            uaa_pos_x = New Integer() {490}
                            uaa_nascondi = New Integer() {1}
                            uaa_scaling = New Integer() {100}
                            uaa_immagine = New Object() {mag_imm_picturebox(377).image}
                            prep_imm.p_im(uaa_pos_x, uaa_pos_y, uaa_nascondi, uaa_scaling, uaa_immagine, uaa_pbsm, uaa_back)
                            Dim uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color
                            Dim a_txt1, a_txt2, a_txt3, a_txt4, a_txt5, a_txt6, a_txt7, a_txt8, a_txt9, a_txt10, a_txt11, a_txt12, a_txt13
                            ' Posizione dei cerchietti dei numeri delle frasi
                            uaa_pos_x = New Integer() {20}
                            uaa_pos_y = New Integer() {80}
                            a_txt1 = "Inizio"
                            a_txt2 = "Paolo aspetta il tram"
                            a_txt3 = "è arrivato?"
                            a_txt4 = "sale sul tram"
                            a_txt5 = "si siede"
                            a_txt6 = "siamo arrivati?"
                            a_txt7 = "suona il campanello"
                            a_txt8 = "si avvicina all'uscita"
                            a_txt9 = "il tram è fermo?"
                            a_txt10 = "scende"
                            a_txt11 = "fine"
                            a_txt12 = "aspetta"
                            ' Two slots carry the same text "aspetta". Both are given and their
                            ' copies are hidden, so the check never has to tell the two apart.
                            a_txt13 = "aspetta"
                            uaa_ar_txt = New Object() {a_txt1, a_txt2, a_txt3, a_txt4, a_txt5, a_txt6, a_txt7, a_txt8, a_txt9, a_txt10, a_txt11, a_txt12, a_txt13}
                            uaa_coord_x = calc_posx(40, 200, 13, 1)
                            uaa_coord_y = calc_posy(106, 46, 13, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {1}
                            uaa_fore_color = New Color() {MainForm.BackColor}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' Labels 12 and 13 share Left 215 and differ only in Top, 338 and 472.
                            ' These are the two hand-placed "aspetta" labels.
                            l1_t(12).Top = 338 * HeightScale
                            l1_t(12).Left = 215 * rs
                            l1_t(13).Top = 472 * HeightScale
                            l1_t(13).Left = 215 * rs
                            For SharedIndex = 1 To 13
                                l1_t(SharedIndex).bringtofront()
                            Next
                            ' The three given steps, labels 9, 12 and 13, are drawn in black.
                            l1_t(9).forecolor = Color.Black
                            l1_t(12).forecolor = Color.Black
                            l1_t(13).forecolor = Color.Black
                            uaa_pos_x = New Integer() {20}
                            uaa_pos_y = New Integer() {80}
                            a_txt1 = "Inizio"
                            a_txt2 = "Paolo aspetta il tram"
                            a_txt3 = "è arrivato?"
                            a_txt4 = "sale sul tram"
                            a_txt5 = "si siede"
                            a_txt6 = "siamo arrivati?"
                            a_txt7 = "suona il campanello"
                            a_txt8 = "si avvicina all'uscita"
                            a_txt9 = "il tram è fermo?"
                            a_txt10 = "scende"
                            a_txt11 = "fine"
                            a_txt12 = "aspetta"
                            a_txt13 = "aspetta"
                            ' Copies 24, 25 and 26 hold a_txt9, a_txt12 and a_txt13, the
                            ' duplicates of the three given steps.
                            uaa_ar_txt = New Object() {a_txt3, a_txt7, a_txt1, a_txt5, a_txt8, a_txt11, a_txt4, a_txt6, a_txt10, a_txt2, a_txt9, a_txt12, a_txt13}
                            uaa_coord_x = calc_posx(400, 200, 13, 1)
                            uaa_coord_y = calc_posy(104, 46, 13, 1)
                            uaa_font = New Font() {New Font("arial", 6 * HeightScale, FontStyle.Bold)}
                            uaa_max_char_line = New Integer() {2}
                            uaa_alfa = New Integer() {0}
                            uaa_fore_color = New Color() {Color.Black}
                            uaa_back_color = New Color() {Color.Transparent}
                            prep_la.ApplyCompactLabelLayout(uaa_pos_x, uaa_pos_y, uaa_ar_txt, uaa_coord_x, uaa_coord_y, uaa_font, uaa_max_char_line, uaa_alfa, uaa_fore_color, uaa_back_color)
                            ' The three copies of the given steps are hidden, so their slots
                            ' cannot match.
                            l1_t(24).Visible = False
                            l1_t(25).Visible = False
                            l1_t(26).Visible = False
                            ' The ten remaining copies, 14 to 23, are passed on for dragging.
                            Dim uaa_nascondi1 = New Integer() {14, 15, 16, 17, 18, 19, 20, 21, 22, 23}
                            attiva.att_spost_l1(uaa_nascondi1)
                        End If
                    Case 2
                        Dim uaa_nascondi1 = New Integer() {14, 15, 16, 17, 18, 19, 20, 21, 22, 23}
                        attiva.att_spost_l1(uaa_nascondi1)
                    Case 3
                        Dim uaa_nascondi1 = New Integer() {14, 15, 16, 17, 18, 19, 20, 21, 22, 23}
                        attiva.att_spost_l1(uaa_nascondi1)
                    Case 4
                        Dim uaa = memorizza(, , , , , , , , , , , True)
                        If uaa = "ok" Then
                            Dim part1
                            Dim part2
                            Dim part3
                            Dim corretto
                            Dim parti, tolleranza, precisione, contatore
                            part2 = l1_t
                            part3 = l1_t
                            ' With parti = 13, slot 9 expects copy 11 + 13 = 24, and slots 12 and
                            ' 13 expect copies 25 and 26, all hidden. Slot 1 expects 3 + 13 = 16,
                            ' which holds a_txt1.
                            part1 = New Integer() {3, 10, 1, 7, 4, 8, 2, 5, 11, 9, 6, 12, 13}
                            parti = UBound(part1) + 1
                            tolleranza = 15
                            precisione = 50
                            contatore = 0
                            corretto = False
                            For SharedIndex = 1 To UBound(part1) + 1
                                If (Math.Abs(part2(SharedIndex).Top - part3(part1(SharedIndex - 1) + parti).Top) < tolleranza) And (Math.Abs(part2(SharedIndex).Left - part3(part1(SharedIndex - 1) + parti).Left) < precisione) Then
                                    part3(part1(SharedIndex - 1) + parti).Top = part2(SharedIndex).Top
                                    part3(part1(SharedIndex - 1) + parti).Left = part2(SharedIndex).Left
                                    corretto = corretto + 1
                                End If
                            Next
                            ' 13 slots minus 3 gives 10 required matches, one for each draggable
                            ' copy.
                            If corretto <> UBound(part1) + 1 - 3 Then
                                errore()
                                sotto_es = 2
                            End If
                            If corretto = UBound(part1) + 1 - 3 Then
                                ExercisePrep.p_inizio(5, True)
                            End If
                        End If
                    Case 5
                        Dim uaa = memorizza(, , , , , , , , , , , True) ' memorizza la posizione degli oggetti
                        If uaa = "inizio" Then fine()
                End Select
        End Select
    End Sub

    Private Sub esercizio08()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
    End Sub

    Private Sub esercizio09()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
    End Sub

    Private Sub esercizio10()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
    End Sub

    Private Sub esercizio11()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
    End Sub

    Private Sub esercizio12()
        ' LUOGO E VARIABILE IN CUI ENTRARE PER INIZIARE L'ESERCIZIO
    End Sub
    ''' <summary>
    ''' Chooses between preparing the screen and resuming the current exercise, depending on whether
    ''' MainForm.BackButton is visible.
    ''' </summary>
    Public Sub inizio()

        ' Nel caso in cui si trattasse di intervento a lato occorre invertire lo stato di visible del bottone non standard che deve aprire la strada per tornare all'esercizio
        Dim b As Boolean
        ' b holds True, so Case b acts as Case True. Together with Case False it covers both
        ' values of Visible.
        b = True

        Select Case MainForm.BackButton.Visible
            Case False
                ' When the back button is hidden, only ExercisePrep.p_schermo runs, and the Exit
                ' Sub keeps the resume path from running as well.
                ExercisePrep.p_schermo()
                Exit Sub

            Case b
                ' metodi specifici di ingresso
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub

    ''' <summary>
    ''' Sets the per-exercise step counts and resets every step counter to its start, then passes
    ''' control to ExercisePrep.prep_intervento.
    ''' </summary>
    Public Sub prep_int()

        'numero degli esercizi eseguiti da questo intervento
        eserc(1) = 5
        eserc(2) = 5
        eserc(3) = 7
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 1
        'azzeramento degli esercizi successivi a quelli svolti da questo intervento
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        ' definizione dell'ultimo esercizio possibile
        ult_eserc = 7
        ' definizione della variabile esercx a 1 perchè tutte le prove iniziano con il primo esercizio
        esercx = 1
        ' The counters are set before ExercisePrep.prep_intervento is called, so that call runs
        ' with ActivityStep, sotto_es and sotto_sotto_es at 1 and AttemptCount at 0.
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1
        AttemptCount = 0

        ExercisePrep.prep_intervento()

    End Sub

    ''' <summary>
    ''' Public entry point that runs the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub

    ''' <summary>
    ''' Shows the number of exercises left as ult_eserc minus esercx, for example 7 - 3 = 4 while
    ''' exercise 03 runs, then dispatches to the routine for esercx.
    ''' </summary>
    Private Sub ritorno()


        ' metodi per le statistiche
        MainForm.conta_es.text = ult_eserc - esercx

        ' determinazione degli esercizi di questo intervento.
        Select Case esercx
            ' esercx selects the routine one to one. A value outside 1 to 12 matches no case and
            ' nothing runs.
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
