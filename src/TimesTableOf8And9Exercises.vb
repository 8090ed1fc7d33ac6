''' <summary>
''' Runs a series of timed speed-calculation drills on the 8 and 9 times tables. The current drill
''' is picked by esercx, and its phase by ActivityStep and sotto_es. prep_int marks drills 1 to 6 as
''' active in eserc, sets ult_eserc to 6, resets the step counters to 1 and then calls
''' prep_intervento. inizio and ritorno_int both lead into ritorno, which updates the
''' remaining-drill counter and dispatches to the matching esercizioNN routine. On its first
''' sub-step each drill shows an instruction, lays out ten prompts and starts the timed check with
''' the ten matching answers; on later sub-steps it calls att_calc_vel(0, 0) instead.
''' </summary>
Module TimesTableOf8And9Exercises

    ''' <summary>
    ''' Runs the 8 table in order with a 20-second limit. Only ActivityStep 1 is handled, so any
    ''' other step value, or a sotto_es below 1, makes this call do nothing.
    ''' </summary>
    Private Sub esercizio01()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 01                  *
        '*         Sessione di sistemi atletici.             * 
        '*---------------------------------------------------*
        Select Case ActivityStep
            Case 1
                '*          Istruzioni sotto esercizio       *
                Select Case sotto_es
                    Case 1
OP1:
                        '* primo sotto esercizio  *
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            ' The seconds stated in this text are written separately from the
                            ' first argument to att_calc_vel below (20 here), so changing the time
                            ' limit means changing both.
                            p_cons8("Esegui la tabellina del 8 entro 20 secondi (leggi le spiegazioni a fianco).", 80, 18, 10, 1, True, spieg_cal_vel, 5)
                            ' Prompts and answers pair by index: prompt 0 "8x1=" goes with answer
                            ' "8", and prompt 9 "8x10=" goes with "80". Adding or reordering a
                            ' prompt means doing the same in the answer array.
                            p_calc_vel(New String() {"8x1=", "8x2=", "8x3=", "8x4=", "8x5=", "8x6=", "8x7=", "8x8=", "8x9=", "8x10="}, 130)
                            att_calc_vel(20, New String() {"8", "16", "24", "32", "40", "48", "56", "64", "72", "80"})
                        End If
                        'al termine rileva risposte e punteggi
                    Case Is > 1
                        ' Any sub-step after the first calls att_calc_vel with zeros in place of a
                        ' time and an answer list; the comment above ties this path to collecting
                        ' answers and scores.
                        att_calc_vel(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Follows the same flow as esercizio01, but with the 8 table in a shuffled order and a
    ''' 45-second limit.
    ''' </summary>
    Private Sub esercizio02()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 02                  *
        '*         Sessione di sistemi atletici.             * 
        '*---------------------------------------------------*
        Select Case ActivityStep
            Case 1
                '*          Istruzioni sotto esercizio       *
                Select Case sotto_es
                    Case 1
OP1:
                        '* primo sotto esercizio  *
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui la tabellina del 8 (saltata) entro 45 secondi (leggi le spiegazioni a fianco).", 80, 18, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel(New String() {"8x4=", "8x2=", "8x5=", "8x9=", "8x8=", "8x6=", "8x7=", "8x3=", "8x1=", "8x10="}, 130)
                            ' The answers follow the shuffled prompt order, not numeric order:
                            ' "8x4=" comes first and gives "32", and "8x9=" comes fourth and gives
                            ' "72".
                            att_calc_vel(45, New String() {"32", "16", "40", "72", "64", "48", "56", "24", "8", "80"})
                        End If
                        'al termine rileva risposte e punteggi
                    Case Is > 1
                        att_calc_vel(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Runs a second shuffled order of the 8 table with a shorter 35-second limit than esercizio02.
    ''' </summary>
    Private Sub esercizio03()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 03                  *
        '*         Sessione di sistemi atletici.             * 
        '*---------------------------------------------------*
        Select Case ActivityStep
            Case 1
                '*          Istruzioni sotto esercizio       *
                Select Case sotto_es
                    Case 1
OP1:
                        '* primo sotto esercizio  *
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui la tabellina del 8 (saltata) entro 35 secondi (leggi le spiegazioni a fianco).", 80, 18, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel(New String() {"8x8=", "8x4=", "8x5=", "8x1=", "8x3=", "8x6=", "8x2=", "8x10=", "8x7=", "8x9="}, 130)
                            ' Traced pairs: "8x8=" gives "64", "8x1=" in fourth place gives "8",
                            ' and "8x10=" in eighth place gives "80"; each of the ten positions
                            ' holds the product for its own prompt.
                            att_calc_vel(35, New String() {"64", "32", "40", "8", "24", "48", "16", "80", "56", "72"})
                        End If
                        'al termine rileva risposte e punteggi
                    Case Is > 1
                        att_calc_vel(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Runs the 9 table in order with the same 20-second limit and flow as esercizio01.
    ''' </summary>
    Private Sub esercizio04()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 04                  *
        '*         Sessione di sistemi atletici.             * 
        '*---------------------------------------------------*
        Select Case ActivityStep
            Case 1
                '*          Istruzioni sotto esercizio       *
                Select Case sotto_es
                    Case 1
OP1:
                        '* primo sotto esercizio  *
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui la tabellina del 9 entro 20 secondi (leggi le spiegazioni a fianco).", 80, 18, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel(New String() {"9x1=", "9x2=", "9x3=", "9x4=", "9x5=", "9x6=", "9x7=", "9x8=", "9x9=", "9x10="}, 130)
                            ' Pairing is by index as in esercizio01; for example, prompt 6 "9x7="
                            ' lines up with answer "63".
                            att_calc_vel(20, New String() {"9", "18", "27", "36", "45", "54", "63", "72", "81", "90"})
                        End If
                        'al termine rileva risposte e punteggi
                    Case Is > 1
                        att_calc_vel(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Uses the same shuffled order and 45 seconds as esercizio02, with 9 in place of 8.
    ''' </summary>
    Private Sub esercizio05()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 05                  *
        '*         Sessione di sistemi atletici.             * 
        '*---------------------------------------------------*
        Select Case ActivityStep
            Case 1
                '*          Istruzioni sotto esercizio       *
                Select Case sotto_es
                    Case 1
OP1:
                        '* primo sotto esercizio  *
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui la tabellina del 9 (saltata) entro 45 secondi (leggi le spiegazioni a fianco).", 80, 18, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel(New String() {"9x4=", "9x2=", "9x5=", "9x9=", "9x8=", "9x6=", "9x7=", "9x3=", "9x1=", "9x10="}, 130)
                            ' The fourth prompt "9x9=" maps to "81" and the ninth prompt "9x1="
                            ' maps to "9", so both arrays keep the same shuffled order.
                            att_calc_vel(45, New String() {"36", "18", "45", "81", "72", "54", "63", "27", "9", "90"})
                        End If
                        'al termine rileva risposte e punteggi
                    Case Is > 1
                        att_calc_vel(0, 0)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Uses the same shuffled order and 35 seconds as esercizio03, with 9 in place of 8.
    ''' </summary>
    Private Sub esercizio06()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 06                  *
        '*         Sessione di sistemi atletici.             * 
        '*---------------------------------------------------*
        Select Case ActivityStep
            Case 1
                '*          Istruzioni sotto esercizio       *
                Select Case sotto_es
                    Case 1
OP1:
                        '* primo sotto esercizio  *
                        If memorizza(, , , , , , , , , , , True) = "inizio" Then
                            scarica_es()
                            p_cons8("Esegui la tabellina del 9 (saltata) entro 35 secondi (leggi le spiegazioni a fianco).", 80, 18, 10, 1, True, spieg_cal_vel, 5)
                            p_calc_vel(New String() {"9x8=", "9x4=", "9x5=", "9x1=", "9x3=", "9x6=", "9x2=", "9x10=", "9x7=", "9x9="}, 130)
                            ' Traced pair: the seventh prompt "9x2=" lines up with the seventh
                            ' answer "18".
                            att_calc_vel(35, New String() {"72", "36", "45", "9", "27", "54", "18", "90", "63", "81"})
                        End If
                        'al termine rileva risposte e punteggi
                    Case Is > 1
                        att_calc_vel(0, 0)
                End Select
        End Select

    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub esercizio07()
' Exercises 7 to 12 hold only a label and a banner, so when ritorno reaches one of them it returns
' without any action; prep_int flags all six as 0 in eserc.
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 07                  *
        '*---------------------------------------------------*
    End Sub
    Private Sub esercizio08()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 08                  *
        '*---------------------------------------------------*
    End Sub
    Private Sub esercizio09()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 09                  *
        '*---------------------------------------------------*
    End Sub
    Private Sub esercizio10()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 10                  *
        '*---------------------------------------------------*
    End Sub
    Private Sub esercizio11()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 11                  *
        '*---------------------------------------------------*
    End Sub
    Private Sub esercizio12()
OP0:
        '*---------------------------------------------------*
        '*                     ESERCIZIO 12                  *
        '*---------------------------------------------------*
    End Sub

    '                                                                                            *
    '                                   FUNZIONI DI PREPARAZIONE INIZIALE                               *
    '*****************************************************************************************************************************************************
    Public Sub inizio()
        ' Branches on the back button's visibility. When it is hidden, only p_schermo runs. When
        ' it is shown, n_intervento is reset to 0, scarica_tutto runs, and ritorno re-enters the
        ' current drill with esercx unchanged.
        Select Case MainForm.BackButton.Visible
            Case False
                p_schermo()
            Case True
                n_intervento = 0
                scarica_tutto()
                ritorno()
        End Select
    End Sub

    ''' <summary>
    ''' Drills 1 to 6 are flagged 1 and drills 7 to 12 are flagged 0. These flags must stay
    ''' consistent with ult_eserc. Every counter is set before the prep_intervento call.
    ''' </summary>
    Public Sub prep_int()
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
        ' ult_eserc is the number of the last drill run, and ritorno subtracts esercx from it to
        ' show how many drills remain.
        ult_eserc = 6
        esercx = 1     'Esercizio da avviare
        ActivityStep = 1            'Primo esercizio instradamato
        sotto_es = 1     ' Primo sottoesercizio
        sotto_sotto_es = 1    'Primo sottosottoesercizio
        AttemptCount = 0
        prep_intervento()
    End Sub
    '**************************************************************************************************************************************************
    '*                                                                                                                                               *
    '*                               FUNZIONI PER IL RITORNO AL PROGRAMMA IN VARI EVENTUALI INTERVENTI                                               *
    '*                                                                                                                                               *
    Public Sub ritorno_int()
        ' Gives callers outside the module access to the private ritorno routine.
        ritorno()
    End Sub
    Private Sub ritorno()
        With MainForm.conta_es
            ' Worked value: with ult_eserc 6 and esercx 1 the counter shows 5, and on drill 6 it
            ' shows 0. The numeric result is converted implicitly when it is assigned to text.
            .text = ult_eserc - esercx
        End With
        ' Each esercx value from 1 to 12 calls the routine with the same number. Any value outside
        ' that range matches no case, so nothing runs apart from the counter update.
        Select Case esercx
            Case 1
OP1:
                esercizio01()
            Case 2
OP2:
                esercizio02()
            Case 3
OP3:
                esercizio03()
            Case 4
OP4:
                esercizio04()
            Case 5
OP5:
                esercizio05()
            Case 6
OP6:
                esercizio06()
            Case 7
OP7:
                esercizio07()
            Case 8
OP8:
                esercizio08()
            Case 9
OP9:
                esercizio09()
            Case 10
OP10:
                esercizio10()
            Case 11
OP11:
                esercizio11()
            Case 12
OP12:
                esercizio12()
        End Select
    End Sub
End Module
