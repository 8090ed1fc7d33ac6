''' <summary>
''' Prepares the instruction label porta_cons on MainForm and enables the timer temporizz that
''' slides it in. Each variant sets the text, and sometimes the height and font. It then parks the
''' label off the left edge at minus its width, or at half that. The fuller variants also fill the
''' explanation label t_spieg, pick MainForm's background and write the score into val.
''' </summary>
Module prep_cons
    Sub p_cons1(ByVal cons)
        Dim porta = MainForm.porta_cons
        ' For example, a label 300 pixels wide starts at Left -300, fully outside the left edge.
        porta.Text = cons : porta.Left = -porta.Width
        'prepara la visualizzazione della parola consegna: a dx o a sn, o dall'alto o dal basso
        'per ora ho solo a dx e a sn
        MainForm.temporizz.Enabled = True
        MainForm.sfondo.Tag = False
        'indica cosa fare nel prossimo tick, il valore false lo porta ai ttimer relativi
    End Sub
    Sub p_cons2(ByVal cons, ByVal scroll)
        'il parametro aggiuntivo indica cosa fare: 1 scrollo a dx, 2 parto dal centro del tempo
        Dim porta = MainForm.porta_cons
        porta.Text = cons
        ' With scroll 2 the label starts half visible; with other values Left keeps its previous
        ' position.
        If scroll = True Then porta.Left = -porta.Width
        If scroll = 2 Then porta.Left = -porta.Width / 2
        MainForm.temporizz.Enabled = True : MainForm.sfondo.Tag = False
    End Sub
    Sub p_cons3(ByVal cons, ByVal spieg, ByVal sba)
        'uguale alla precedente ma aggiunge il campo spiegazione
        Dim porta = MainForm.porta_cons : porta.text = cons : porta.Left = -porta.Width
        porta = MainForm.t_spieg : porta.text = spieg
        ' Unlike p_cons1 and p_cons2, this leaves sfondo.Tag unchanged.
        MainForm.temporizz.Enabled = True : MainForm.val.Text = sba
    End Sub
    Sub p_cons8(ByVal cons, ByVal alt, ByVal car1, ByVal car2, ByVal sf, ByVal scr, ByVal spieg, Optional ByVal sba = 0)
        'anche il parametro sf per lo sfondo e scr per scorrimento
        Dim porta As Object = MainForm.porta_cons
        porta.Height = alt * HeightScale : porta.font = New Font("arial", car1 * HeightScale)
        porta.text = cons
        If scr = True Then porta.Left = -porta.Width
        If scr = 2 Then porta.Left = -porta.Width / 2
        porta = MainForm.t_spieg
        porta.Font = New Font("arial", car2 * HeightScale) : porta.text = spieg
        porta = MainForm
        ' sf 1 to 9 take the matching MagnifierForm1 picture box image, and values above 10 go to
        ' ExerciseEngine.sfondo_panel. Ten or negative values leave the background as it was.
        If sf = 0 Then porta.backgroundimage = Nothing
        If sf = 1 Then porta.backgroundimage = MagnifierForm1.picturebox1.image
        If sf = 2 Then porta.backgroundimage = MagnifierForm1.PictureBox2.image
        If sf = 3 Then porta.backgroundimage = MagnifierForm1.PictureBox3.image
        If sf = 4 Then porta.backgroundimage = MagnifierForm1.PictureBox4.image
        If sf = 5 Then porta.backgroundimage = MagnifierForm1.PictureBox5.image
        If sf = 6 Then porta.backgroundimage = MagnifierForm1.PictureBox6.image
        If sf = 7 Then porta.backgroundimage = MagnifierForm1.PictureBox7.image
        If sf = 8 Then porta.backgroundimage = MagnifierForm1.PictureBox8.image
        If sf = 9 Then porta.backgroundimage = MagnifierForm1.PictureBox9.image
        If sf > 10 Then ExerciseEngine.sfondo_panel(sf)
        ' Repaints MainForm so the new background appears at once.
        porta.refresh()
        MainForm.temporizz.Enabled = True
        MainForm.val.Text = sba

    End Sub
    Sub p_cons3_2(ByVal cons, ByVal alt, ByVal car1)
        Dim porta = MainForm.porta_cons
        ' Height here is scaled by rs, while the font uses HeightScale.
        porta.Height = alt * rs : porta.Left = -porta.Width
        porta.Font = New Font("arial", car1 * HeightScale)
        porta.text = cons
        MainForm.temporizz.Enabled = True
    End Sub
End Module
