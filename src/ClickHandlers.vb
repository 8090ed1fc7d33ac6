Module ClickHandlers
    Public Sub v_key_up_t(ByVal dato, ByVal Contr, ByVal es)
        Dim kind
        kind = memorizza(, , , , , , , , , , , True)
        memorizza(, , , , , , , , , , , , , , , , , , True)
        If kind = "ok" Then

            ' Both Ifs compare as strings, so they never both hold: with dato 7, only the text "7"
            ' is right, and " 7" or "07" counts as wrong.
            If Contr.Text <> CStr(dato) Then
                Beep()
                MainForm.esatt.Text = "Sbagliato"
                MainForm.esatt.Visible = True
                MainForm.temporizz2.Enabled = True
                ' Late binding turns both texts into numbers before subtracting, so punti "10"
                ' minus val "2" leaves "8".
                MainForm.punti.Text = MainForm.punti.Text - MainForm.val.Text
            End If
            If CStr(Contr.Text) = CStr(dato) Then
                MainForm.esatt.Text = "Esatto"
                MainForm.inizio.Enabled = True
                Contr.BackColor = Color.GreenYellow
                MainForm.temporizz2.Enabled = True

                ' The step es goes into the shared sotto_es before ritorno is called, the same
                ' order every handler in this module keeps.
                sotto_es = es
                Call ritorno()
            End If
        End If
    End Sub
    Public Sub v_mouse_up_im(ByVal g, ByVal es)
        Dim kind, value, eventName
        kind = memorizza(, , , , , , , , , , , True)
        value = memorizza(, , , , , , , , True)
        eventName = memorizza(, , , , , , , , , , , , , True)
        ' Exactly one of the two Ifs can match a click; any kind other than "im" or any event
        ' other than "mouseup" does nothing.
        If kind = "im" And eventName = "mouseup" And value = g Then
            sotto_es = es
            Call ritorno()
        End If
        ' A wrong picture takes off points like the other handlers, but it leaves esatt's
        ' visibility and temporizz2 as they are.
        If kind = "im" And eventName = "mouseup" And value <> g Then
            Beep()
            MainForm.esatt.Text = "Sbagliato"
            MainForm.punti.Text = MainForm.punti.Text - MainForm.val.Text
        End If
    End Sub

    Public Function v_mouse_up_mult_im(ByVal g)
        ' The result is -1 when the input was not an image mouse-up, False for an image not in g,
        ' and otherwise the clicked value itself.
        Dim result As Object = -1
        Dim kind, value, eventName As Object
        Dim n As Integer = 0
        kind = memorizza(, , , , , , , , , , , True)
        value = memorizza(, , , , , , , , True)
        eventName = memorizza(, , , , , , , , , , , , , True)
        If kind = "im" Then

            If eventName = "mouseup" Then

                ' The loop counter is the public CurrentIndex from variabili_public, so its shared
                ' value is overwritten. With g = {3, 5}, value 5 sets n to -1 and returns 5, while
                ' value 4 returns False.
                For CurrentIndex = 0 To UBound(g, 1)
                    If value = g(CurrentIndex) Then n = -1
                Next
                If n = -1 Then result = value
                If (n <> -1) Then result = False
            End If
        End If
        Return result
    End Function
    Public Sub v_mouse_up_c(ByVal g, ByVal es)
        Dim kind, value
        kind = memorizza(, , , , , , , , , , , True)
        value = memorizza(, , , , , , , , True)
        ' Clicks count only while inizio is disabled; a right answer enables it, so later cell
        ' clicks are ignored until it is disabled again.
        If kind = "c" And value = g And MainForm.inizio.Enabled = False Then

            MainForm.esatt.Text = "Esatto"
            MainForm.inizio.Enabled = True
            ' value indexes Cells directly, so it must convert to an integer from 0 to 80.
            Cells(CInt(value)).BackColor = Color.GreenYellow
            sotto_es = es
            Call ritorno()
        End If
        ' Under Mono a cell disabled on its press still reports the release of that press, so a
        ' disabled cell is skipped here: one wrong click takes off val once.
        If kind = "c" And value <> g And MainForm.inizio.Enabled = False AndAlso Cells(CInt(value)).Enabled Then
            Beep()
            MainForm.esatt.Text = "Sbagliato"
            MainForm.esatt.Visible = True
            ' The wrong cell is disabled, so it cannot be picked again and take off points a
            ' second time.
            Cells(CInt(value)).Enabled = False
            Cells(CInt(value)).BackColor = Color.Red
            MainForm.temporizz2.Enabled = True


            MainForm.punti.Text = MainForm.punti.Text - MainForm.val.Text
        End If
    End Sub

    Public Sub v_mouse_up_inizio(ByVal es)
        Dim kind
        kind = memorizza(, , , , , , , , , , , True)
        ' Only an input of kind "inizio" moves on here, and nothing is scored.
        If kind = "inizio" Then
            sotto_es = es
            Call ritorno()
        End If

    End Sub


End Module
