''' <summary>
''' The engine every screen shares: it keeps the last input event reported by the handlers, works
''' out the positions of control grids, moves between steps and exercises, scores answers and
''' clears the screen.
''' </summary>
Module ExerciseEngine
    ' Last input event: button, source tag, control index, x, y, event kind, key code, char code.
    Private ev_button, ev_tag, ev_indice, ev_x, ev_y, ev_evento, ev_tasto, ev_carattere As Object

    ''' <summary>
    ''' With p1 True the handlers record an event: every field is overwritten and the ones left out
    ''' become Nothing. With True in one other position the matching field is returned: 8 button,
    ''' 9 index, 10 x, 11 y, 12 tag, 14 event kind, 16 key code, 18 character code; 19 clears the
    ''' record. With no argument at all the tag is returned.
    ''' </summary>
    Function memorizza(Optional p1 As Object = Nothing, Optional p2 As Object = Nothing, Optional p3 As Object = Nothing, Optional p4 As Object = Nothing, Optional p5 As Object = Nothing, Optional p6 As Object = Nothing, Optional p7 As Object = Nothing, Optional p8 As Object = Nothing, Optional p9 As Object = Nothing, Optional p10 As Object = Nothing, Optional p11 As Object = Nothing, Optional p12 As Object = Nothing, Optional p13 As Object = Nothing, Optional p14 As Object = Nothing, Optional p15 As Object = Nothing, Optional p16 As Object = Nothing, Optional p17 As Object = Nothing, Optional p18 As Object = Nothing, Optional p19 As Object = Nothing) As Object
        If p1 IsNot Nothing AndAlso p1 = True Then
            ev_button = p2 : ev_tag = p3 : ev_indice = p4 : ev_x = p5 : ev_y = p6
            ev_evento = p13 : ev_tasto = p15 : ev_carattere = p17
            Return Nothing
        End If
        If p19 IsNot Nothing AndAlso p19 = True Then
            ev_button = Nothing : ev_tag = Nothing : ev_indice = Nothing : ev_x = Nothing : ev_y = Nothing
            ev_evento = Nothing : ev_tasto = Nothing : ev_carattere = Nothing
            Return Nothing
        End If
        If p8 IsNot Nothing AndAlso p8 = True Then Return ev_button
        If p9 IsNot Nothing AndAlso p9 = True Then Return ev_indice
        If p10 IsNot Nothing AndAlso p10 = True Then Return ev_x
        If p11 IsNot Nothing AndAlso p11 = True Then Return ev_y
        If p14 IsNot Nothing AndAlso p14 = True Then Return ev_evento
        If p16 IsNot Nothing AndAlso p16 = True Then Return ev_tasto
        If p18 IsNot Nothing AndAlso p18 = True Then Return ev_carattere
        Return ev_tag
    End Function

    ''' <summary>
    ''' Left edges of a grid of rig rows and col columns, row by row (k = r * col + c), in the
    ''' 800x600 units the callers scale themselves.
    ''' </summary>
    Function calc_posx(x0, dx, rig, Optional col = 1) As Object
        Dim v(rig * col - 1) As Object
        For k As Integer = 0 To rig * col - 1
            v(k) = x0 + (k Mod col) * dx
        Next
        Return v
    End Function

    Function calc_posy(y0, dy, rig, Optional col = 1) As Object
        Dim v(rig * col - 1) As Object
        For k As Integer = 0 To rig * col - 1
            v(k) = y0 + (k \ col) * dy
        Next
        Return v
    End Function

    ''' <summary>
    ''' The same grid column by column (k = c * rig + r), rows going up from y0.
    ''' </summary>
    Function calc2_posx(x0, dx, rig, Optional col = 1) As Object
        Dim v(rig * col - 1) As Object
        For k As Integer = 0 To rig * col - 1
            v(k) = x0 + (k \ rig) * dx
        Next
        Return v
    End Function

    Function calc2_posy(y0, dy, rig, Optional col = 1) As Object
        Dim v(rig * col - 1) As Object
        For k As Integer = 0 To rig * col - 1
            v(k) = y0 - (k Mod rig) * dy
        Next
        Return v
    End Function

    ''' <summary>
    ''' The two foci {f1x, f1y, f2x, f2y} of the ellipse drawn in control ell, in its parent's pixels.
    ''' </summary>
    Function calc_fuochi(ell) As Object
        Dim a As Double = ell.Width / 2, b As Double = ell.Height / 2
        Dim c As Double = Math.Sqrt(Math.Max(a * a - b * b, 0))
        Dim cx As Double = ell.Left + a, cy As Double = ell.Top + b
        Return New Object() {cx - c, cy, cx + c, cy}
    End Function

    ''' <summary>
    ''' Runs after the inizio button was pressed: its caption, set by ExercisePrep.p_inizio, says
    ''' whether the next step ("Continua") or the next exercise ("Procedi") follows; on "Fine" the
    ''' score is already saved.
    ''' </summary>
    Sub fine()
        Select Case MainForm.inizio.Text
            Case "Continua"
                ActivityStep = ActivityStep + 1
                sotto_es = 1
                entrata.ritorno()
            Case "Procedi"
                esercx = esercx + 1
                ActivityStep = 1
                sotto_es = 1
                scarica_es()
                entrata.ritorno()
        End Select
    End Sub

    Sub errore()
        Beep()
        MainForm.esatt.Text = "Sbagliato"
        MainForm.esatt.Visible = True
        MainForm.temporizz2.Enabled = True
        MainForm.punti.Text = MainForm.punti.Text - MainForm.val.Text
    End Sub

    Sub esatto()
        MainForm.esatt.Text = "Esatto"
        MainForm.esatt.Visible = True
        MainForm.temporizz2.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides every control of the shared arrays and the exercise's own form controls. Nothing is
    ''' disposed: the loaders add the controls once, and the layout helpers look for hidden slots.
    ''' </summary>
    Sub scarica_es()
        For Each arr As Object In New Object() {Cells, LabelSlots, l1_t, Line2Cells, op_t, l3_t, pt, FirstPanelSlots, p2_t, p3_t, ResultTable, TextSlotGroup1, TextSlotGroup2, TextSlotGroup3, TextSlotGroup4, TextSlotGroup5, TextSlotGroup6, Table7Cells, t8_t, PatternSlots, StripLines, elliss_t, ShapeSlots, Shapes}
            For Each ctl As Object In arr
                If ctl IsNot Nothing Then ctl.Visible = False : ctl.Tag = Nothing
            Next
        Next
        With MainForm
            For Each ctl As Control In New Control() {.t, .l, .ang, .curs, .c, .rtb, .p}
                ctl.Visible = False
            Next
            .p.Image = Nothing
            .timer.Enabled = False
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Clears the whole screen, status bar included, before another screen is opened.
    ''' </summary>
    Sub scarica_tutto()
        scarica_es()
        With MainForm
            For Each ctl As Control In New Control() {.BackButton, .punti, .inizio, .esatt, .val, .esercit, .conta_es, .spieg, .t_spieg, .porta_cons, .OkButton, .stampa, .anteprima, .sfondo}
                ctl.Visible = False
            Next
            .temporizz.Enabled = False : .temporizz2.Enabled = False : .Timer1.Enabled = False
            .BackgroundImage = Nothing
        End With
        ' Cont1 counts the menu's Spiegazioni presses and the worksheet page: each screen starts it
        ' again from 0.
        Cont1 = 0
    End Sub

    ''' <summary>
    ''' The Ritorno button: back to the exercise's start screen, or to the menu from the objectives
    ''' (-2), which the menu opened.
    ''' </summary>
    Sub chiudi()
        scarica_tutto()
        n_intervento = If(n_intervento = -2, -1, 0)
        entrata.comincia()
    End Sub

    ''' <summary>
    ''' Background picture sf taken from the picture store, for values above 10.
    ''' </summary>
    Sub sfondo_panel(sf)
        MainForm.BackgroundImage = mag_imm_picturebox(sf).Image
    End Sub
End Module
