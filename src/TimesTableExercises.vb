''' <summary>
''' Runs timed multiplication-table drills for the tables of 6 and 7, each built from a prompt
''' naming a time limit, ten "NxM=" items and the matching answers. prep_int fills the shared state
''' (exercise flags, ult_eserc, esercx, ActivityStep, sotto_es, AttemptCount) and then calls
''' prep_intervento. ritorno, reached directly or through ritorno_int and inizio, updates the
''' remaining-exercise counter and dispatches on esercx to the matching exercise routine. Each
''' exercise routine acts only when ActivityStep is 1. At sotto_es 1 it calls memorizza and builds
''' the drill only if that returns "inizio"; at higher sotto_es values it calls att_calc_vel(0, 0).
''' </summary>
Module TimesTableExercises
    ''' <summary>
    ''' Six-table drill in order 6x1 to 6x10 with a 20-second limit; it acts only while ActivityStep
    ''' is 1, so any other step leaves it without effect.
    ''' </summary>
    Private Sub esercizio01()
        'cod x salvare es
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        ' Only the twelfth argument is set, to True. When the result is anything
                        ' other than "inizio", this call is the only work done at this sub-step.
                        Dim prima_volta = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If prima_volta = "inizio" Then
                            ' Called on each first entry before the prompt and the items are set
                            ' up.
                            scarica_es()
                            'digitaz acc
                            Dim testo_acc = "Esegui la tabellina del 6 entro 20 secondi (leggi le spiegazioni a fianco)."
                            Dim istruzione1 = spieg_cal_vel
                            ' All six exercises pass the same spieg_cal_vel text and the same
                            ' fixed numeric arguments here; only the prompt string differs.
                            p_cons8(testo_acc, 80, 18, 10, 1, True, istruzione1, 5)

                            'digitaz es
                            Dim testo_es() = New String() {"6x1=", "6x2=", "6x3=", "6x4=", "6x5=", "6x6=", "6x7=", "6x8=", "6x9=", "6x10="}
                            ' The answer array in the following att_calc_vel call must match
                            ' testo_es position by position: item 3 "6x3=" pairs with "18". Its
                            ' first argument, 20, repeats the seconds named in the prompt, so the
                            ' two must change together.
                            p_calc_vel(testo_es, 120)

                            'calc vel, acc, st_anim, vel
                            att_calc_vel(20, New String() {"6", "12", "18", "24", "30", "36", "42", "48", "54", "60"})
                        End If
                    Case > 1
                        ' Every sotto_es above 1 makes only this call, with both arguments zero,
                        ' and skips memorizza and the setup; sotto_es 0 or below matches no case
                        ' and does nothing.
                        att_calc_vel(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same drill as esercizio01, but the items come in the fixed order 4, 2, 5, 9, 8, 6, 7, 3, 1,
    ''' 10 and the limit is 45 seconds.
    ''' </summary>
    Private Sub esercizio02()
        'cod x salvare es
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim prima_volta = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If prima_volta = "inizio" Then
                            scarica_es()
                            'digitaz acc
                            Dim testo_acc = "Esegui la tabellina del 6 (saltata) entro 45 secondi (leggi le spiegazioni a fianco)."
                            Dim istruzione1 = spieg_cal_vel
                            p_cons8(testo_acc, 80, 18, 10, 1, True, istruzione1, 5)

                            'digitaz es
                            Dim testo_es() = New String() {"6x4=", "6x2=", "6x5=", "6x9=", "6x8=", "6x6=", "6x7=", "6x3=", "6x1=", "6x10="}
                            ' The answers follow the shuffled order, so "6x4=" pairs with "24" and
                            ' "6x9=" with "54"; the 45 passed to att_calc_vel matches the prompt.
                            p_calc_vel(testo_es, 120)

                            'calc vel, acc, st_anim, vel
                            att_calc_vel(45, New String() {"24", "12", "30", "54", "48", "36", "42", "18", "6", "60"})
                        End If
                    Case > 1
                        att_calc_vel(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Second shuffled six-table drill, in the order 8, 4, 5, 1, 3, 6, 2, 10, 7, 9, with a
    ''' 35-second limit.
    ''' </summary>
    Private Sub esercizio03()
        'cod x salvare es
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim prima_volta = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If prima_volta = "inizio" Then
                            scarica_es()
                            'digitaz acc
                            Dim testo_acc = "Esegui la tabellina del 6 (saltata) entro 35 secondi (leggi le spiegazioni a fianco)."
                            Dim istruzione1 = spieg_cal_vel
                            p_cons8(testo_acc, 80, 18, 10, 1, True, istruzione1, 5)

                            'digitaz es
                            Dim testo_es() = New String() {"6x8=", "6x4=", "6x5=", "6x1=", "6x3=", "6x6=", "6x2=", "6x10=", "6x7=", "6x9="}
                            p_calc_vel(testo_es, 120)

                            'calc vel, acc, st_anim, vel
                            att_calc_vel(35, New String() {"48", "24", "30", "6", "18", "36", "12", "60", "42", "54"})
                        End If
                    Case > 1
                        att_calc_vel(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Seven-table counterpart of esercizio01, with sequential items, answers 7 to 70 and 20
    ''' seconds.
    ''' </summary>
    Private Sub esercizio04()
        'cod x salvare es
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim prima_volta = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If prima_volta = "inizio" Then
                            scarica_es()
                            'digitaz acc
                            Dim testo_acc = "Esegui la tabellina del 7 entro 20 secondi (leggi le spiegazioni a fianco)."
                            Dim istruzione1 = spieg_cal_vel
                            p_cons8(testo_acc, 80, 18, 10, 1, True, istruzione1, 5)

                            'digitaz es
                            Dim testo_es() = New String() {"7x1=", "7x2=", "7x3=", "7x4=", "7x5=", "7x6=", "7x7=", "7x8=", "7x9=", "7x10="}
                            p_calc_vel(testo_es, 120)

                            'calc vel, acc, st_anim, vel
                            att_calc_vel(20, New String() {"7", "14", "21", "28", "35", "42", "49", "56", "63", "70"})
                        End If
                    Case > 1
                        att_calc_vel(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Seven-table counterpart of esercizio02, with the same shuffle order and the 45-second limit,
    ''' so "7x4=" pairs with "28".
    ''' </summary>
    Private Sub esercizio05()
        'cod x salvare es
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim prima_volta = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If prima_volta = "inizio" Then
                            scarica_es()
                            'digitaz acc
                            Dim testo_acc = "Esegui la tabellina del 7 (saltata) entro 45 secondi (leggi le spiegazioni a fianco)."
                            Dim istruzione1 = spieg_cal_vel
                            p_cons8(testo_acc, 80, 18, 10, 1, True, istruzione1, 5)

                            'digitaz es
                            Dim testo_es() = New String() {"7x4=", "7x2=", "7x5=", "7x9=", "7x8=", "7x6=", "7x7=", "7x3=", "7x1=", "7x10="}
                            p_calc_vel(testo_es, 120)

                            'calc vel, acc, st_anim, vel
                            att_calc_vel(45, New String() {"28", "14", "35", "63", "56", "42", "49", "21", "7", "70"})
                        End If
                    Case > 1
                        att_calc_vel(0, 0)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Seven-table counterpart of esercizio03, with the same shuffle order and 35 seconds, so
    ''' "7x8=" pairs with "56".
    ''' </summary>
    Private Sub esercizio06()
        'cod x salvare es
        Select Case ActivityStep
            Case 1
                Select Case sotto_es
                    Case 1
                        Dim prima_volta = memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        If prima_volta = "inizio" Then
                            scarica_es()
                            'digitaz acc
                            Dim testo_acc = "Esegui la tabellina del 7 (saltata) entro 35 secondi (leggi le spiegazioni a fianco)."
                            Dim istruzione1 = spieg_cal_vel
                            p_cons8(testo_acc, 80, 18, 10, 1, True, istruzione1, 5)

                            'digitaz es
                            Dim testo_es() = New String() {"7x8=", "7x4=", "7x5=", "7x1=", "7x3=", "7x6=", "7x2=", "7x10=", "7x7=", "7x9="}
                            p_calc_vel(testo_es, 120)

                            'calc vel, acc, st_anim, vel
                            att_calc_vel(35, New String() {"56", "28", "35", "7", "21", "42", "14", "70", "49", "63"})
                        End If
                    Case > 1
                        att_calc_vel(0, 0)
                End Select
        End Select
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
    ''' Branches on the back button's visibility. When it is hidden, only p_schermo runs. When it is
    ''' visible, n_intervento resets to 0, scarica_tutto runs and the current exercise is re-entered
    ''' through ritorno.
    ''' </summary>
    Sub inizio()
        If MainForm.BackButton.Visible = False Then
            p_schermo()
            Exit Sub
        ElseIf MainForm.BackButton.Visible = True Then
            n_intervento = 0
            scarica_tutto()
            ritorno()
        End If
    End Sub
    Sub prep_int()
        ' Holds one flag per exercise slot: slots 1 to 6 get 1 and slots 7 to 12 get 0, in line
        ' with ult_eserc being 6.
        eserc(1) = 1
        eserc(2) = 1
        eserc(3) = 1
        eserc(4) = 1
        eserc(5) = 1
        eserc(6) = 1
        eserc(7) = 0
        eserc(8) = 0
        eserc(9) = 0
        eserc(10) = 0
        eserc(11) = 0
        eserc(12) = 0

        'imp numer di es di questo intervento (ult_eserc)
        ult_eserc = 6

        ' These start at 1 because ritorno dispatches on esercx and each exercise builds its drill
        ' only when ActivityStep and sotto_es are 1; any other start skips the setup.
        esercx = 1
        ActivityStep = 1
        sotto_es = 1
        sotto_sotto_es = 1

        AttemptCount = 0
        ' Called last so that it sees the flags, ult_eserc and the reset counters already in
        ' place.
        prep_intervento()
    End Sub
    ''' <summary>
    ''' Public entry that lets code outside this module reach the private ritorno.
    ''' </summary>
    Public Sub ritorno_int()
        ritorno()
    End Sub
    Private Sub ritorno()
        ' Shows how many exercises remain after the current one: with ult_eserc 6 and esercx 1 the
        ' text becomes 5, and at esercx 6 it becomes 0. The integer result reaches text through
        ' implicit conversion.
        MainForm.conta_es.text = ult_eserc - esercx
        ' Values outside 1 to 12 match no case, so only the counter above is updated.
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
