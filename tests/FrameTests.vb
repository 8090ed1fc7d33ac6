''' <summary>
''' The program's frame, as a pupil or a teacher goes through it: the menu, an exercise's start
''' screen, the licence code, the instructions, the objectives, the results, the worksheets, printing
''' and the Ritorno button of an exercise screen.
''' </summary>
Public Class FrameTests
    ''' <summary>
    ''' The program's main form, read on the forms' thread.
    ''' </summary>
    Private ReadOnly Property f As MathExercises.MainForm
        Get
            Return MathExercises.My.MyProject.Forms.MainForm
        End Get
    End Property

    ''' <summary>
    ''' Opens the menu and presses exercise button n, as a left click does.
    ''' </summary>
    Private Sub ApriEsercitazione(n As Integer)
        FormThread.Apri(-1)
        FormThread.Premi(Cells(n))
    End Sub

    ''' <summary>
    ''' The page PrintDocument1 prints for the screen shown, drawn on a white bitmap through the
    ''' form's own PrintPage handler.
    ''' </summary>
    Private Function Pagina() As Bitmap
        Dim b As New Bitmap(850, 1100)
        Using g = Graphics.FromImage(b)
            g.Clear(Color.White)
            Dim e As New Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 850, 1100), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
            GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.PrintDocument1, {e})
        End Using
        Return b
    End Function

    ''' <summary>
    ''' A click: press and release on the same control, which keeps the mouse until the release
    ''' even when the press has opened another screen.
    ''' </summary>
    Private Sub Clic(ctl As Control)
        FormThread.Premi(ctl)
        FormThread.Premi(ctl, , "OnMouseUp")
    End Sub

    Private Function Scritto(b As Bitmap) As Boolean
        For x = 0 To 400 Step 2
            For y = 0 To 100
                If b.GetPixel(x, y).R < 128 Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub MenuOpensExercisesLicenceAndExplanation()
        FormThread.Run(Sub()
                           Assert.False(IO.File.Exists("codice.dll"))
                           ApriEsercitazione(3)
                           Assert.Equal(0, CInt(n_intervento))
                           Assert.Equal("Esercitazione N° 3", LabelSlots(1).Text)
                           ApriEsercitazione(15)
                           Assert.Equal(-5, CInt(n_intervento))
                           FormThread.Apri(-1)
                           FormThread.Premi(Cells(5), MouseButtons.Right)
                           Assert.True(LabelSlots(4).Visible)
                           Assert.Equal(contenuto(5), LabelSlots(4).Text)
                           FormThread.Premi(Cells(5), MouseButtons.Right, "OnMouseUp")
                           Assert.False(LabelSlots(4).Visible)
                           FormThread.Premi(Cells(61))
                           Assert.True(f.rtb.Visible)
                           Assert.Contains("COME SI USA IL PROGRAMMA", f.rtb.Text)
                           Assert.StartsWith("Premere di nuovo", LabelSlots(3).Text)
                           FormThread.Premi(Cells(61))
                           Assert.False(f.rtb.Visible)
                       End Sub)
    End Sub

    <Fact>
    Public Sub StartScreenOpensExerciseWorksheetsAndMenu()
        FormThread.Run(Sub()
                           ApriEsercitazione(8)
                           FormThread.Premi(Cells(2))
                           Assert.Equal(-7, CInt(n_intervento))
                           ApriEsercitazione(8)
                           FormThread.Premi(Cells(3))
                           Assert.Equal(-1, CInt(n_intervento))
                           ApriEsercitazione(8)
                           FormThread.Premi(Cells(1))
                           Assert.Equal(8, CInt(n_intervento))
                       End Sub)
    End Sub

    ''' <summary>
    ''' An empty field, a non-number and a wrong number are all wrong codes: the program goes on,
    ''' shows s_cod_sbagliato and writes no licence file.
    ''' </summary>
    <Fact>
    Public Sub LicenceScreenRefusesEmptyNonNumberAndWrongCode()
        FormThread.Run(Sub()
                           ApriEsercitazione(15)
                           Assert.Contains("richiedono il codice di accesso", f.rtb.Text)
                           Assert.Equal(CStr(n_identificativo_vero), LabelSlots(3).Text)
                           Dim giusto = int_codice.trova_codice(Right(LabelSlots(3).Text, 2))
                           For Each testo In {"", "ab", CStr(giusto Mod 90 + 10)}
                               TextSlotGroup1(1).Text = testo
                               FormThread.Solleva(f.OkButton, "OnClick", EventArgs.Empty)
                               Assert.Contains("Il codice non è esatto", f.rtb.Text)
                               Assert.Equal(-5, CInt(n_intervento))
                               Assert.False(IO.File.Exists("codice.dll"))
                           Next
                           FormThread.Premi(Cells(1))
                           Assert.Equal(-1, CInt(n_intervento))
                       End Sub)
    End Sub

    <Fact>
    Public Sub InstructionsOpenFromLicenceScreenAndReturn()
        FormThread.Run(Sub()
                           FormThread.Apri(-5)
                           Assert.True(Cells(2).Visible And Cells(2).Bottom <= Screen.PrimaryScreen.Bounds.Height, "Istruzioni on screen")
                           Clic(Cells(2))
                           Assert.Equal(-6, CInt(n_intervento))
                           Assert.Contains("COME OTTENERE IL CODICE DI ACCESSO", f.rtb.Text)
                           Clic(Cells(2))
                           Assert.Equal(-5, CInt(n_intervento))
                       End Sub)
    End Sub

    <Fact>
    Public Sub ObjectivesShowTheirTextAndReturnToMenu()
        FormThread.Run(Sub()
                           FormThread.Apri(-1)
                           FormThread.Premi(Cells(62))
                           Assert.Equal(-2, CInt(n_intervento))
                           Assert.Contains("OBIETTIVI", f.rtb.Text)
                           Assert.Contains("Logica:", f.rtb.Text)
                           Assert.True(f.stampa.Visible)
                           FormThread.Solleva(f.BackButton, "OnClick", EventArgs.Empty)
                           Assert.Equal(-1, CInt(n_intervento))
                       End Sub)
    End Sub

    ''' <summary>
    ''' voti.txt holds one score a line for exercises 1 to 60; each band has its colour, and an
    ''' exercise not done yet is a white empty cell.
    ''' </summary>
    <Fact>
    Public Sub ResultsColourTheScoresOfVotiTxt()
        FormThread.Run(Sub()
                           Dim voti(59) As String
                           voti(0) = "100" : voti(2) = "90" : voti(7) = "70" : voti(14) = "45" : voti(21) = "20"
                           IO.File.WriteAllLines("voti.txt", voti)
                           Try
                               FormThread.Apri(-1)
                               FormThread.Premi(Cells(63))
                               Assert.Equal(-3, CInt(n_intervento))
                               Dim attesi = {(1, Color.Yellow), (3, Color.Orange), (8, Color.GreenYellow), (15, Color.DarkCyan), (22, Color.Red), (2, Color.White)}
                               For Each a In attesi
                                   Assert.Equal(a.Item2, LabelSlots(a.Item1).BackColor)
                               Next
                               Assert.Equal("", LabelSlots(2).Text)
                               FormThread.Premi(LabelSlots(3))
                               Assert.True(LabelSlots(61).Visible)
                               Assert.Equal(contenuto(3), LabelSlots(61).Text)
                               FormThread.Premi(LabelSlots(3), , "OnMouseUp")
                               Assert.False(LabelSlots(61).Visible)
                               FormThread.Premi(Cells(1))
                               Assert.Equal(-1, CInt(n_intervento))
                           Finally
                               IO.File.Delete("voti.txt")
                           End Try
                       End Sub)
    End Sub

    ''' <summary>
    ''' A voti.txt shorter than 60 lines is read as far as it goes: the results open with its lines
    ''' coloured and the rest blank, and Fine reads it and writes all 60 lines back.
    ''' </summary>
    <Fact>
    Public Sub ResultsAndFineReadAShortVotiTxt()
        FormThread.Run(Sub()
                           IO.File.WriteAllLines("voti.txt", {"100", "90"})
                           Try
                               FormThread.Apri(-1)
                               FormThread.Premi(Cells(63))
                               Assert.Equal(-3, CInt(n_intervento))
                               Assert.Equal(Color.Orange, LabelSlots(2).BackColor)
                               Assert.Equal(Color.White, LabelSlots(3).BackColor)
                               FormThread.Apri(28)
                               ActivityStep = eserc(esercx) : ult_eserc = esercx
                               ExercisePrep.p_inizio(3, True)
                               Assert.Equal("90", IO.File.ReadAllLines("voti.txt")(1))
                               Assert.Equal(60, IO.File.ReadAllLines("voti.txt").Length)
                           Finally
                               IO.File.Delete("voti.txt")
                           End Try
                       End Sub)
    End Sub

    ''' <summary>
    ''' Exercise 2 has six pages, sch_ar 6 to 11: the first shows even after the menu's
    ''' Spiegazioni was pressed, and the buttons page on and back within them.
    ''' </summary>
    <Fact>
    Public Sub WorksheetsPageThroughTheExercisePages()
        FormThread.Run(Sub()
                           FormThread.Apri(-1)
                           FormThread.Premi(Cells(61))
                           Clic(Cells(2))
                           Clic(Cells(2))
                           Assert.Equal(-7, CInt(n_intervento))
                           Assert.Equal("1", LabelSlots(1).Text)
                           Assert.Equal("6", LabelSlots(2).Text)
                           Assert.Same(sch_ar_picturebox(6).Image, pt(1).Image)
                           Clic(Cells(2))
                           Assert.Equal("2", LabelSlots(1).Text)
                           Assert.Same(sch_ar_picturebox(7).Image, pt(1).Image)
                           Clic(Cells(1))
                           Assert.Equal("1", LabelSlots(1).Text)
                           Assert.True(f.c.Visible And f.anteprima.Visible, "stampa and anteprima")
                           FormThread.Solleva(f.BackButton, "OnClick", EventArgs.Empty)
                           Assert.Equal(0, CInt(n_intervento))
                           Assert.Equal("Esercitazione N° 2", LabelSlots(1).Text)
                       End Sub)
    End Sub

    ''' <summary>
    ''' PrintDocument1's page: the objectives text for -2, the worksheet page shown for -7 (the
    ''' pages are blank here, so a black one stands in for it).
    ''' </summary>
    <Fact>
    Public Sub PrintPageDrawsObjectivesTextAndWorksheetPage()
        FormThread.Run(Sub()
                           FormThread.Apri(-2)
                           Assert.True(Scritto(Pagina()), "objectives text printed")
                           ApriEsercitazione(2)
                           FormThread.Premi(Cells(2))
                           Dim pagina_vista = pt(1).Image
                           Try
                               Dim nera As New Bitmap(50, 50)
                               Using g = Graphics.FromImage(nera)
                                   g.Clear(Color.Black)
                               End Using
                               pt(1).Image = nera
                               Assert.Equal(Color.Black.ToArgb(), Pagina().GetPixel(10, 10).ToArgb())
                           Finally
                               pt(1).Image = pagina_vista
                           End Try
                       End Sub)
    End Sub

    <Fact>
    Public Sub BackButtonReturnsFromExerciseToItsStartScreen()
        FormThread.Run(Sub()
                           ApriEsercitazione(8)
                           FormThread.Premi(Cells(1))
                           FormThread.Solleva(f.inizio, "OnClick", EventArgs.Empty)
                           FormThread.Solleva(f.BackButton, "OnClick", EventArgs.Empty)
                           Assert.Equal(0, CInt(n_intervento))
                           Assert.Equal("Esercitazione N° 8", LabelSlots(1).Text)
                           Assert.True(Cells(1).Visible)
                       End Sub)
    End Sub
End Class
