Public Class MainForm
    ''' <summary>
    ''' Called once when the form loads, so entrata.partenza runs before any of the input handlers
    ''' below can report an event.
    ''' </summary>
    Private Sub f_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        entrata.partenza()
    End Sub
    ''' <summary>
    ''' Runs for clicks on esercit and also for every tick of timer, whose Interval is 500 ms. While
    ''' timer is enabled, the engine therefore receives a "timer" report twice a second, with
    ''' "timer" as both the source tag (third argument) and the event kind (thirteenth argument).
    ''' </summary>
    Private Sub esercit_Click(sender As Object, e As EventArgs) Handles esercit.Click, timer.Tick 'è un'etichetta che visualizza il numero progressivo del nuovo esercizio
        ExerciseEngine.memorizza(True, Nothing, "timer", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "timer", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' Each input handler keeps this order: memorizza records the event, then entrata.ritorno
        ' is called.
        entrata.ritorno()
    End Sub
    Private Sub inizio_Click(sender As Object, e As EventArgs) Handles inizio.Click
        ExerciseEngine.memorizza(True, Nothing, "inizio", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub
    Private Sub conta_es_Click(sender As Object, e As EventArgs) Handles conta_es.Click
        ' Reports the click under the same "inizio" tag as the inizio button. conta_es must hold
        ' numeric text, because both comparisons below convert it to a number, and non-numeric
        ' text raises InvalidCastException.
        ExerciseEngine.memorizza(True, Nothing, "inizio", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' A counter of 0 stores the current eserc entry in NEntered, which temporizz2_Tick later
        ' subtracts from, and relabels inizio as "Fine".
        If conta_es.Text = 0 Then
            variabili_public.ActivityStep = variabili_public.eserc(variabili_public.esercx)
            inizio.Text = "Fine"
            ExercisePrep.p_inizio(0, False)
        End If
        If conta_es.Text <> 0 Then
            inizio.Text = "Procedi"
            ' Asking to go on costs 20 points. punti starts at "120", so the first request leaves
            ' "100"; the compound subtraction converts the text to a number and back.
            punti.Text -= 20
        End If
        ExerciseEngine.fine()
    End Sub
    Private Sub f_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp
        Dim n As Integer
        ' n stays 0 for the middle or extra buttons, so the engine sees 1 for left, 2 for right
        ' and 0 for anything else.
        If e.Button = MouseButtons.Left Then n = 1
        If e.Button = MouseButtons.Right Then n = 2
        ' MousePosition is in screen coordinates, while the mouse-down handlers pass sender.left
        ' and sender.top, the form's own Left and Top.
        ExerciseEngine.memorizza(True, n, "form", Nothing, MousePosition.X, MousePosition.Y, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub

    Private Sub l_GotFocus(sender As Object, e As EventArgs)

    End Sub

    Private Sub l_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub


    Private Sub punti_MouseDown(sender As Object, e As MouseEventArgs) Handles punti.MouseDown
    End Sub

    Private Sub l_MouseUp(sender As Object, e As MouseEventArgs)
    End Sub

    Private Sub Button1_MouseDown(sender As Object, e As MouseEventArgs) Handles Button1.MouseDown
    End Sub

    Private Sub rtb_Click(sender As Object, e As EventArgs) Handles rtb.Click
    End Sub

    Private Sub rit_Click(sender As Object, e As EventArgs) Handles BackButton.Click
        BackColor = Color.LightSeaGreen
        ExerciseEngine.chiudi()
    End Sub

    Private Sub esatto_Click(sender As Object, e As EventArgs)
        ExerciseEngine.memorizza(True, Nothing, "inizio", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        If conta_es.Text <> 0 Then punti.Text -= 5
        ExercisePrep.p_inizio(0, False)
        ExerciseEngine.fine()
    End Sub

    Private Sub ok_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ExerciseEngine.memorizza(True, Nothing, "ok", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub

    Private Sub temporizz_Tick(sender As Object, e As EventArgs) Handles temporizz.Tick
        ' Slides porta_cons right by a thirtieth of its width per tick, rounded to an Integer. At
        ' width 62 the step is 2.07, so from Left -100 with rs 3 the positions are -98,
        ' -96, -94, -92, -90.
        porta_cons.Left = porta_cons.Left + porta_cons.Width / 30
        ' At -90 the test -90 >= -30*3 passes, so the timer stops and porta_cons snaps back to 0.
        If porta_cons.Left >= -30 * variabili_public.rs Then
            temporizz.Enabled = False
            porta_cons.Left = 0
        End If
    End Sub

    Private Sub temporizz2_Tick(sender As Object, e As EventArgs) Handles temporizz2.Tick
        ' Disabling first makes this a one-shot update 200 ms after temporizz2 is enabled.
        temporizz2.Enabled = False
        ' Shows the current eserc entry minus NEntered. Right after conta_es_Click copies the
        ' entry into NEntered, this reads 0 unless either value changes in between.
        esatt.Text = variabili_public.eserc(variabili_public.esercx) - variabili_public.ActivityStep
    End Sub

    Private Sub t_KeyPress(sender As Object, e As KeyPressEventArgs) Handles t.KeyPress
        Dim keyAscii As Object = AscW(e.KeyChar)
        ExerciseEngine.memorizza(True, Nothing, "t", 1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, keyAscii, Nothing, Nothing)
        ' Replacing the character with Chr(0) keeps t from inserting it; only the key code in the
        ' seventeenth argument reaches the engine.
        e.KeyChar = Chr(0)
        entrata.ritorno()
    End Sub

    Private Sub f_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
        ' In modes 12, 13 and 24, a press is reported only when it lands on a child control. The
        ' raw e.Button value is sent instead of the 1/2 mapping, and Exit Sub skips the generic
        ' report below.
        Select Case variabili_public.n_intervento
            Case 12, 13, 24
                Dim ctl As Control = GetChildAtPoint(e.Location)
                If ctl IsNot Nothing Then
                    Dim nome As String = ctl.Name
                    ' GetChildIndex follows the Controls.Add order in the designer: ang is 0, p is
                    ' 21 and inizio is 37, unless the order changes at run time.
                    Dim indice As Integer = Controls.GetChildIndex(ctl)
                    ' sender is the form, so late binding passes the form's Left and Top rather
                    ' than the pointer position.
                    ExerciseEngine.memorizza(True, e.Button, "f", indice, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    entrata.ritorno()
                End If
                Exit Sub
        End Select
        Dim n As Integer = 0
        If e.Button = MouseButtons.Left Then n = 1
        If e.Button = MouseButtons.Right Then n = 2
        ExerciseEngine.memorizza(True, n, "form", Nothing, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub

    Private Sub f_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
        ' Nothing is reported when no child control is found at the pointer position.
        Dim ctl As Control = GetChildAtPoint(e.Location)
        If ctl IsNot Nothing Then
            Dim nome As String = ctl.Name
            Dim indice As Integer = Controls.GetChildIndex(ctl)
            ExerciseEngine.memorizza(True, e.Button, "f", indice, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousemove", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            entrata.ritorno()
        End If
    End Sub

    Private Sub f_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDoubleClick
        Dim ctl As Control = GetChildAtPoint(e.Location)
        If ctl IsNot Nothing Then
            Dim nome As String = ctl.Name
            Dim indice As Integer = Controls.GetChildIndex(ctl)
            ExerciseEngine.memorizza(True, e.Button, "f", indice, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "dblclick", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            entrata.ritorno()
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Blinks t_spieg yellow three times: odd ticks 1 to 5 paint it, even ticks 2 to 6 clear
        ' it, and tick 7 stops the timer. Cont1 must be reset to 0 before Timer1 is enabled again,
        ' because values above 7 match no case and the timer would never stop.
        variabili_public.Cont1 += 1
        Select Case variabili_public.Cont1
            Case 1, 3, 5
                t_spieg.BackColor = Color.Yellow
            Case 2, 4, 6
                t_spieg.BackColor = Color.Transparent
            Case 7
                Timer1.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, without raising the form's closing events.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        End
    End Sub

    Private Sub c_MouseUp(sender As Object, e As MouseEventArgs) Handles c.MouseUp
        ' Prints on release of any mouse button; PrintDialog1 is bound to PrintDocument1, so OK
        ' sends the page built by PrintDocument1_PrintPage.
        If PrintDialog1.ShowDialog() = DialogResult.OK Then PrintDocument1.Print()
    End Sub

    Private Sub p_MouseDown(sender As Object, e As MouseEventArgs) Handles p.MouseDown
        Dim n As Integer = 0
        If e.Button = MouseButtons.Left Then n = 1
        If e.Button = MouseButtons.Right Then n = 2
        ' e.X and e.Y are relative to p, unlike the form handlers, which pass the form's Left and
        ' Top.
        ExerciseEngine.memorizza(True, n, "p", Nothing, e.X, e.Y, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousedown", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub

    Private Sub p_KeyPress(sender As Object, e As KeyPressEventArgs) Handles p.KeyPress
        Dim keyAscii As Object = AscW(e.KeyChar)
        ' A single keystroke on p can produce both this keypress report, carrying the character
        ' code in the seventeenth argument, and the keydown report, carrying the Keys value in the
        ' fifteenth.
        ExerciseEngine.memorizza(True, Nothing, "p", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keypress", Nothing, Nothing, Nothing, keyAscii, Nothing, Nothing)
        e.KeyChar = Chr(0)
        entrata.ritorno()
    End Sub

    Private Sub p_KeyDown(sender As Object, e As KeyEventArgs) Handles p.KeyDown
        Dim tasto As Keys = e.KeyCode
        ExerciseEngine.memorizza(True, Nothing, "p", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keydown", Nothing, tasto, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Invio clicks the AcceptButton and leaves the focus in the card, as on Windows: Mono's Form
        ' first gives the focus to OkButton (off screen), whose KeyDown then reports every key as "ok".
        If keyData = Keys.Enter AndAlso AcceptButton IsNot Nothing AndAlso Not TypeOf ActiveControl Is Button Then AcceptButton.PerformClick() : Return True
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub ok_KeyDown(sender As Object, e As KeyEventArgs) Handles OkButton.KeyDown
        Dim tasto As Keys = e.KeyCode
        ExerciseEngine.memorizza(True, Nothing, "ok", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "keydown", Nothing, tasto, Nothing, Nothing, Nothing, Nothing)
        entrata.ritorno()
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The page content depends on n_intervento: -7 draws the image of pt(1) at the
        ' top-left corner, -2 draws the text of rtb in black, and any other value gives a blank
        ' page. HasMorePages is never set, so one page is printed.
        If variabili_public.n_intervento = -7 Then
            e.Graphics.DrawImage(variabili_public.pt(1).Image, 0, 0)
        End If
        If variabili_public.n_intervento = -2 Then e.Graphics.DrawString(rtb.Text, rtb.Font, Brushes.Black, 0, 0)
    End Sub

    Private Sub stampa_Click(sender As Object, e As EventArgs) Handles stampa.Click
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub anteprima_Click(sender As Object, e As EventArgs) Handles anteprima.Click
        ' The preview uses the same PrintDocument1, so it shows exactly what PrintPage would
        ' print.
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub op_Click(sender As Object, e As EventArgs) Handles op.Click
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles esatt.Click
        ExerciseEngine.memorizza(True, Nothing, "inizio", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' Asking for the solution costs 5 points whenever the counter is not 0, for example 100
        ' becomes 95, and no charge applies at 0.
        If conta_es.Text <> 0 Then punti.Text -= 5
        ExercisePrep.p_inizio(0, False)
        ExerciseEngine.fine()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    End Sub

    Private Sub p_Click(sender As Object, e As EventArgs) Handles p.Click
    End Sub

    Private Sub p_MouseMove(sender As Object, e As MouseEventArgs) Handles p.MouseMove
        ' In mode 44, every move over p is sent with the mapped button and p-relative coordinates,
        ' and Exit Sub skips the control lookup below.
        Select Case variabili_public.n_intervento
            Case 44
                Dim n As Integer = 0
                If e.Button = MouseButtons.Left Then n = 1
                If e.Button = MouseButtons.Right Then n = 2
                ExerciseEngine.memorizza(True, n, "p", Nothing, e.X, e.Y, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousemove", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                entrata.ritorno()
                Exit Sub
        End Select
        Dim ctl As Control = GetChildAtPoint(PointToClient(p.PointToScreen(e.Location)))
        If ctl IsNot Nothing Then
            Dim nome As String = ctl.Name
            Dim indice As Integer = Controls.GetChildIndex(ctl)
            ExerciseEngine.memorizza(True, e.Button, "p", indice, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mousemove", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            entrata.ritorno()
        End If
    End Sub

    Private Sub l1_MouseMove(sender As Object, e As MouseEventArgs) Handles l1.MouseMove
    End Sub

    Private Sub Button2_MouseWheel(sender As Object, e As MouseEventArgs) Handles Button2.MouseWheel
    End Sub

    Private Sub p_MouseUp(sender As Object, e As MouseEventArgs) Handles p.MouseUp
        ' Like the form handlers, a release on p is reported only when GetChildAtPoint finds a
        ' control; otherwise the engine hears nothing.
        Dim ctl As Control = GetChildAtPoint(PointToClient(p.PointToScreen(e.Location)))
        If ctl IsNot Nothing Then
            Dim nome As String = ctl.Name
            Dim indice As Integer = Controls.GetChildIndex(ctl)
            ExerciseEngine.memorizza(True, e.Button, "p", indice, sender.left, sender.top, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "mouseup", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            entrata.ritorno()
        End If
    End Sub
End Class
