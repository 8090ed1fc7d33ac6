''' <summary>
''' Screens 47 to 60 (not 51): each opens behind the licence as the program opens it, Inizio
''' prepares its first step, and a wrong and a right answer given through the real controls come
''' back as the screen's own routines judge them.
''' </summary>
Public Class Screens9Tests
    ''' <summary>
    ''' Raises an event on a real control without pumping messages, so the 200 ms temporizz2
    ''' timer cannot overwrite esatt before it is read.
    ''' </summary>
    Private Shared Sub Alza(ctl As Control, evento As String, e As EventArgs)
        GetType(Control).GetMethod(evento, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    Private Shared Sub Clic(ctl As Control, Optional evento As String = "OnMouseDown")
        Alza(ctl, evento, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
    End Sub

    ''' <summary>
    ''' Asserts a wrong answer: Sbagliato, and punti lowered by the screen's penalty val.
    ''' </summary>
    Private Shared Sub Sbagliata(puntiPrima As Integer)
        Assert.Equal("Sbagliato", F.esatt.Text)
        Assert.Equal(puntiPrima - CInt(F.val.Text), CInt(F.punti.Text))
    End Sub

    Private Shared Sub Esatta(pulsante As String)
        Assert.Equal("Esatto", F.esatt.Text)
        Assert.Equal(pulsante, F.inizio.Text)
    End Sub

    ''' <summary>
    ''' 47: step 1 shows problem 77 and waits for Continua; step 2 wants the four data typed into
    ''' the table's cells, each closed with OK.
    ''' </summary>
    <Fact>
    Public Sub Screen47ProblemDataAreTyped()
        FormThread.Run(Sub()
                           FormThread.Apri(47)
                           Inizio()
                           Assert.Equal("Continua", F.inizio.Text)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Scrivi(ResultTable(1), "9")
                           Sbagliata(p)
                           Dim dati = {"8", "20L", "3", "30l"}
                           For k = 0 To 3
                               Scrivi(ResultTable(k + 1), dati(k))
                               Alza(F.OkButton, "OnClick", EventArgs.Empty)
                           Next
                           Esatta("Continua")
                           Assert.EndsWith("20l", ResultTable(2).Text)
                       End Sub)
    End Sub

    ''' <summary>
    ''' 48: the 8 times table typed against the clock; a wrong key only beeps, running out of
    ''' time costs the penalty and asks to start again.
    ''' </summary>
    <Fact>
    Public Sub Screen48TimesTableAgainstTheClock()
        FormThread.Run(Sub()
                           FormThread.Apri(48)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Scrivi(ResultTable(1), "9")
                           Assert.Equal("Sbagliato", F.esatt.Text)
                           Assert.Equal(p, CInt(F.punti.Text))
                           Scrivi(ResultTable(1), "8")
                           Assert.EndsWith("8", ResultTable(1).Text)
                           For k = 1 To 21
                               Alza(F.esercit, "OnClick", EventArgs.Empty)
                           Next
                           Sbagliata(p)
                           Assert.Equal("Continua", F.inizio.Text)
                       End Sub)
    End Sub

    ''' <summary>
    ''' 48 run through: all ten products typed in time end the exercise with Procedi.
    ''' </summary>
    <Fact>
    Public Sub Screen48AllProductsInTimeEndTheExercise()
        FormThread.Run(Sub()
                           FormThread.Apri(48)
                           Inizio()
                           For k = 1 To 10
                               Scrivi(ResultTable(k), CStr(8 * k))
                           Next
                           Esatta("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 49: the angle of 90 degrees is picked among the grey buttons (15 degrees each).
    ''' </summary>
    <Fact>
    Public Sub Screen49AngleWidthIsPicked()
        FormThread.Run(Sub()
                           FormThread.Apri(49)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Clic(Cells(1))
                           Sbagliata(p)
                           Assert.Equal("90°", Cells(6).Text)
                           Clic(Cells(6))
                           Esatta("Continua")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 49, exercise 3: "L'angolo retto misura 180°." is shown and false; the seven true statements
    ''' end the screen.
    ''' </summary>
    <Fact>
    Public Sub Screen49TrueAngleStatementsArePicked()
        FormThread.Run(Sub()
                           FormThread.Apri(49)
                           esercx = 3
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Assert.Equal("L'angolo retto misura 180°.", Cells(11).Text)
                           Clic(Cells(11), "OnMouseUp")
                           Sbagliata(p)
                           For Each n In {1, 2, 3, 7, 8, 9, 10}
                               Clic(Cells(n), "OnMouseUp")
                           Next
                           Esatta("Fine")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 50: each green card is dragged onto the place beside the yellow word it names.
    ''' </summary>
    <Fact>
    Public Sub Screen50CardsAreDraggedToTheirWords()
        FormThread.Run(Sub()
                           FormThread.Apri(50)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Clic(Line2Cells(7))
                           Clic(Line2Cells(7), "OnMouseUp")
                           Sbagliata(p)
                           For Each coppia In {({7, 5}), ({8, 4}), ({9, 6})}
                               Clic(Line2Cells(coppia(0)))
                               Line2Cells(coppia(0)).Location = Line2Cells(coppia(1)).Location
                               Clic(Line2Cells(coppia(0)), "OnMouseUp")
                           Next
                           Esatta("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 52: swapping the factors of a multiplication does not change the result: "No".
    ''' </summary>
    <Fact>
    Public Sub Screen52CommutativeAnswerIsChosen()
        FormThread.Run(Sub()
                           FormThread.Apri(52)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Assert.Equal("Sì", Cells(1).Text)
                           Clic(Cells(1))
                           Sbagliata(p)
                           Clic(Cells(2))
                           Esatta("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 53: 43,2 x 12 is typed digit by digit into the grid, units first.
    ''' </summary>
    <Fact>
    Public Sub Screen53DecimalMultiplicationIsTyped()
        FormThread.Run(Sub()
                           FormThread.Apri(53)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Scrivi(F.t, "9")
                           Sbagliata(p)
                           Scrivi(F.t, "468-23448151,")
                           Esatta("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 54: 45,2 x 0,5 is typed as 452 x 5 and the comma put in the result.
    ''' </summary>
    <Fact>
    Public Sub Screen54CommaProductIsTyped()
        FormThread.Run(Sub()
                           FormThread.Apri(54)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Scrivi(F.t, "5")
                           Sbagliata(p)
                           Scrivi(F.t, "0622,")
                           Esatta("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 55: the cards are dealt with OK; then finding the ace of spades with one card is possible
    ''' and unlikely.
    ''' </summary>
    <Fact>
    Public Sub Screen55ProbabilityOfTheAceOfSpades()
        FormThread.Run(Sub()
                           FormThread.Apri(55)
                           Inizio()
                           Alza(F.OkButton, "OnClick", EventArgs.Empty)
                           Assert.Equal("Continua", F.inizio.Text)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Clic(Cells(2), "OnMouseUp")
                           Sbagliata(p)
                           Clic(Cells(1), "OnMouseUp")
                           Clic(Cells(4), "OnMouseUp")
                           Esatta("Continua")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 56: after reading problem 80, its four data are typed into the table, each closed with OK.
    ''' </summary>
    <Fact>
    Public Sub Screen56ProblemDataAreTyped()
        FormThread.Run(Sub()
                           FormThread.Apri(56)
                           Inizio()
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Scrivi(ResultTable(1), "7")
                           Sbagliata(p)
                           Dim dati = {"16", "120", "12", "90"}
                           For k = 0 To 3
                               Scrivi(ResultTable(k + 1), dati(k))
                               Alza(F.OkButton, "OnClick", EventArgs.Empty)
                           Next
                           Esatta("Continua")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 56, exercise 2: the four diagrams take their pictures' own size, halved, each time the
    ''' screen is opened.
    ''' </summary>
    <Fact>
    Public Sub Screen56DiagramsKeepTheirSizeWhenOpenedAgain()
        FormThread.Run(Sub()
                           For volta = 1 To 2
                               FormThread.Apri(56)
                               Inizio()
                               Alza(F.conta_es, "OnClick", EventArgs.Empty)
                               For k = 1 To 4
                                   Assert.Equal(CInt(mag_imm_picturebox(11 + k).Image.Width * 0.5 * rs), pt(k).Width)
                               Next
                           Next
                       End Sub)
    End Sub

    ''' <summary>
    ''' 57: after reading problem 83, selling milk bought at 0,5 euro for 0,7 euro gains 0,2 euro.
    ''' </summary>
    <Fact>
    Public Sub Screen57GainIsChosen()
        FormThread.Run(Sub()
                           FormThread.Apri(57)
                           Inizio()
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Assert.Equal("0,2€", Cells(1).Text)
                           Clic(Cells(2), "OnMouseUp")
                           Sbagliata(p)
                           Clic(Cells(1), "OnMouseUp")
                           Esatta("Continua")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 58: the 6 times table out of order, 6x4 first.
    ''' </summary>
    <Fact>
    Public Sub Screen58SkippedTimesTableIsTyped()
        FormThread.Run(Sub()
                           FormThread.Apri(58)
                           Inizio()
                           Scrivi(ResultTable(1), "3")
                           Assert.Equal("Sbagliato", F.esatt.Text)
                           Dim prodotti = {"24", "12", "30", "54", "48", "36", "42", "18", "6", "60"}
                           For k = 1 To 10
                               Scrivi(ResultTable(k), prodotti(k - 1))
                           Next
                           Esatta("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 59: the equivalences are completed in the middle of each cell, in place of the dots, each
    ''' closed with OK.
    ''' </summary>
    <Fact>
    Public Sub Screen59EquivalencesAreCompleted()
        FormThread.Run(Sub()
                           FormThread.Apri(59)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Scrivi(ResultTable(1), "5")
                           Sbagliata(p)
                           Dim dati = {"2", "4", "40", "35", "2", "4", "75", "2", "25", "325"}
                           For k = 0 To 9
                               Scrivi(ResultTable(k + 1), dati(k))
                               Alza(F.OkButton, "OnClick", EventArgs.Empty)
                           Next
                           Esatta("Continua")
                           Assert.Equal("350 dm = 35 m", ResultTable(4).Text)
                       End Sub)
    End Sub

    ''' <summary>
    ''' 59, exercise 3: the five equivalences that divide are picked; picking the first one again
    ''' does not count for the others.
    ''' </summary>
    <Fact>
    Public Sub Screen59EveryDividingEquivalenceIsPicked()
        FormThread.Run(Sub()
                           FormThread.Apri(59)
                           esercx = 3
                           Inizio()
                           For k = 1 To 5
                               Clic(Cells(1), "OnMouseUp")
                           Next
                           Assert.Equal("", F.inizio.Text)
                           For k = 2 To 5
                               Clic(Cells(k), "OnMouseUp")
                           Next
                           Esatta("Continua")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 60: each green card naming a weight is dragged beside its unit.
    ''' </summary>
    <Fact>
    Public Sub Screen60WeightCardsAreDragged()
        FormThread.Run(Sub()
                           FormThread.Apri(60)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Clic(Line2Cells(19))
                           Clic(Line2Cells(19), "OnMouseUp")
                           Sbagliata(p)
                           Dim posti = {4, 1, 3, 5, 2, 6, 9, 8, 7}
                           For k = 0 To 8
                               Clic(Line2Cells(19 + k))
                               Line2Cells(19 + k).Location = Line2Cells(posti(k) + 9).Location
                               Clic(Line2Cells(19 + k), "OnMouseUp")
                           Next
                           Esatta("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' Pictures shown again keep their size: the dealt cards of 55 (p_im2_tag) and the chosen
    ''' diagram of 47 (p_im2) are scaled from their image, not from the slot's last size.
    ''' </summary>
    <Fact>
    Public Sub PicturesShownAgainKeepTheirSize()
        FormThread.Run(Sub()
                           For Each schermo In {({55, 1}), ({47, 3})}
                               Dim misure As New List(Of Size)
                               For volta = 1 To 2
                                   FormThread.Apri(schermo(0))
                                   esercx = schermo(1)
                                   Inizio()
                                   misure.Add(pt(1).Size)
                               Next
                               Assert.Equal(misure(0), misure(1))
                           Next
                       End Sub)
    End Sub

    ''' <summary>
    ''' 54 to Fine: two exercises skipped with conta_es (20 points each), the last product typed
    ''' right; Fine saves the score on line 54 of voti.txt.
    ''' </summary>
    <Fact>
    Public Sub Screen54ReachesFineAndSavesTheScore()
        FormThread.Run(Sub()
                           FormThread.Apri(54)
                           Inizio()
                           Dim p = CInt(F.punti.Text)
                           Alza(F.conta_es, "OnClick", EventArgs.Empty)
                           Alza(F.conta_es, "OnClick", EventArgs.Empty)
                           Assert.Equal(3, esercx)
                           Scrivi(F.t, "63141-0000-8607639027,")
                           Assert.Equal("Fine", F.inizio.Text)
                           Assert.Equal(CStr(p - 40), F.punti.Text)
                           Assert.Equal(CStr(p - 40), IO.File.ReadAllLines("voti.txt")(53))
                       End Sub)
    End Sub

    ''' <summary>
    ''' 56, step 9 (entered as prep_int enters a step): the answer is written in the sentence in
    ''' place of the dots.
    ''' </summary>
    <Fact>
    Public Sub Screen56AnswerSentenceIsCompletedInPlace()
        FormThread.Run(Sub()
                           FormThread.Apri(56)
                           Inizio()
                           ActivityStep = 9 : sotto_es = 1
                           Inizio()
                           Scrivi(ResultTable(5), "3000")
                           Alza(F.OkButton, "OnClick", EventArgs.Empty)
                           Esatta("Continua")
                           Assert.Equal("In tutto possiedo 3000 figurine.", ResultTable(5).Text)
                       End Sub)
    End Sub
End Class
