''' <summary>
''' Screens 35 to 46 (not 40), behind the licence: each opened with FormThread.Apri, its first
''' step answered once wrong and once right through the real controls.
''' </summary>
Public Class Screens8Tests
    Private Shared testi As List(Of String)

    ''' <summary>
    ''' What esatt showed since the last look: temporizz2 overwrites it 200 ms after each answer.
    ''' </summary>
    Private Shared Function Mostrato() As List(Of String)
        If testi Is Nothing Then
            testi = New List(Of String)
            AddHandler F.esatt.TextChanged, Sub() testi.Add(F.esatt.Text)
        End If
        Dim visti = New List(Of String)(testi)
        testi.Clear()
        F.esatt.Text = ""
        Return visti
    End Function

    Private Shared Sub Esatto(Optional inizio As String = "Continua")
        Assert.Contains("Esatto", Mostrato())
        Assert.Equal(inizio, F.inizio.Text)
    End Sub

    ''' <summary>
    ''' A click on a button: the press, then the release unless the press disabled it.
    ''' </summary>
    Private Shared Sub Clic(ctl As Control)
        FormThread.Premi(ctl)
        If ctl.Enabled Then FormThread.Premi(ctl, , "OnMouseUp")
    End Sub

    Private Shared Sub Sbagliato(punti As Integer)
        Assert.Contains("Sbagliato", Mostrato())
        Assert.Equal(CStr(punti), F.punti.Text)
    End Sub

    ''' <summary>
    ''' 35: the first column of the bar chart is raised by holding its label pressed while the
    ''' timer ticks; OK checks its height (classe I, 50 / 5 = 10 rows).
    ''' </summary>
    <Fact>
    Public Sub BarChartColumnIsCheckedOnOk()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(35)
                           Inizio()
                           Inizio()
                           Ok()
                           Sbagliato(100 - CInt(F.val.Text))
                           FormThread.Premi(l1_t(16))
                           Dim obiettivo = 10 * 20 * HeightScale
                           For k = 1 To 1000
                               If pt(1).Height >= obiettivo - 2 Then Exit For
                               FormThread.Solleva(F.esercit, "OnClick", EventArgs.Empty)
                           Next
                           FormThread.Premi(l1_t(16), , "OnMouseUp")
                           Ok()
                           Esatto()
                       End Sub)
    End Sub

    ''' <summary>
    ''' 36: the data of the first problem are typed into the four cells, each closed with OK.
    ''' </summary>
    <Fact>
    Public Sub ThreeOperationProblemDataAreTyped()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(36)
                           Inizio()
                           Inizio()
                           Scrivi(ResultTable(1), "9")
                           Sbagliato(100 - CInt(F.val.Text))
                           For Each r In {"7", "12", "1600€", "1200€"}
                               Scrivi(ResultTable(Array.IndexOf({"7", "12", "1600€", "1200€"}, r) + 1), r)
                               Ok()
                           Next
                           Esatto()
                       End Sub)
    End Sub

    ''' <summary>
    ''' 37: the first problem's answer is picked among four buttons ("6 kg", the third).
    ''' </summary>
    <Fact>
    Public Sub WeighingAnswerIsPicked()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(37)
                           Inizio()
                           Clic(Cells(1))
                           Sbagliato(97)
                           Clic(Cells(3))
                           Esatto("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 38: counting by 35, each number is typed into its cell or clicked on the on-screen keypad;
    ''' a wrong digit is refused and the tenth number ends the exercise.
    ''' </summary>
    <Fact>
    Public Sub CountingBy35IsTypedAndClicked()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(38)
                           Inizio()
                           Scrivi(ResultTable(2), "8")
                           Assert.Contains("Sbagliato", Mostrato())
                           Assert.Equal("", ResultTable(2).Text)
                           Clic(Cells(8))
                           Clic(Cells(1))
                           Assert.Equal("70", ResultTable(2).Text)
                           Dim risposte = {"105", "140", "175", "210", "245", "280", "315", "350"}
                           For i = 0 To 7
                               Scrivi(ResultTable(i + 3), risposte(i))
                           Next
                           Esatto("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 39: the rectangle's perimeter is typed into the gap of "P = .. cm" and confirmed with OK.
    ''' </summary>
    <Fact>
    Public Sub PerimeterIsTypedIntoTheGap()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(39)
                           Inizio()
                           Scrivi(ResultTable(1), "4")
                           Sbagliato(97)
                           Scrivi(ResultTable(1), "36")
                           Ok()
                           Assert.Equal("P = 36 cm", ResultTable(1).Text)
                           Esatto("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 43: the fraction left to colour (3/5) is picked among three buttons.
    ''' </summary>
    <Fact>
    Public Sub ComplementaryFractionIsPicked()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(43)
                           Inizio()
                           Clic(Cells(2))
                           Sbagliato(99)
                           Clic(Cells(1))
                           Esatto()
                       End Sub)
    End Sub

    ''' <summary>
    ''' 45: after the first diagram is shown, the block that comes first is picked among the labels.
    ''' </summary>
    <Fact>
    Public Sub FlowchartBlockIsPicked()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(45)
                           Inizio()
                           Inizio()
                           Clic(l1_t(1))
                           Sbagliato(98)
                           Clic(l1_t(3))
                           Esatto()
                       End Sub)
    End Sub

    ''' <summary>
    ''' 46: the first operation of the problem (an equivalence) is written in the first label.
    ''' </summary>
    <Fact>
    Public Sub NetWeightFirstOperationIsWritten()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(46)
                           Inizio()
                           Inizio()
                           TextSlotGroup2(1).Text = "30hg=30kg"
                           Ok()
                           Sbagliato(97)
                           TextSlotGroup2(1).Text = "30hg=3kg"
                           Ok()
                           Esatto()
                       End Sub)
    End Sub

    ''' <summary>
    ''' 42: after the subtraction is shown, its result is typed digit by digit from the units.
    ''' </summary>
    <Fact>
    Public Sub DoubleBorrowSubtractionIsTyped()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(42)
                           Inizio()
                           Inizio()
                           Scrivi(F.t, "7")
                           Sbagliato(99)
                           Scrivi(F.t, "851")
                           Assert.Equal("8", op_t(22).Text)
                           Esatto("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 44: 5/4 of a four-part circle cannot be coloured, so OK is taken whatever is coloured; the
    ''' next step asks whether it was possible.
    ''' </summary>
    <Fact>
    Public Sub ImproperFractionIsNotPossibleOnOneCircle()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(44)
                           Inizio()
                           Ok()
                           Assert.Equal("Continua", F.inizio.Text)
                           Inizio()
                           Clic(Cells(1))
                           Sbagliato(99)
                           Clic(Cells(2))
                           Esatto("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' 41: a third of the 18 balls is coloured green with the left button (the right one takes
    ''' the colour off) and checked with 'Invio'.
    ''' </summary>
    <Fact>
    Public Sub ThirdOfTheBallsIsColoured()
        FormThread.Run(Sub()
                           Mostrato()
                           FormThread.Apri(41)
                           Inizio()
                           For i = 1 To 7
                               Clic(pt(i))
                           Next
                           Ok()
                           Sbagliato(98)
                           FormThread.Premi(pt(7), MouseButtons.Right)
                           Ok()
                           Esatto()
                       End Sub)
    End Sub

    ''' <summary>
    ''' 38 to Fine: conta_es skips five exercises at 20 points each; the last column, counted by
    ''' 240 from 1200, ends the screen and its score is saved on line 38 of voti.txt.
    ''' </summary>
    <Fact>
    Public Sub CountingScreenReachesFineAndSavesTheScore()
        FormThread.Run(Sub()
                           FormThread.Apri(38)
                           Inizio()
                           For k = 1 To 5
                               FormThread.Solleva(F.conta_es, "OnClick", EventArgs.Empty)
                           Next
                           Assert.Equal(6, esercx)
                           Assert.Equal("0", F.punti.Text)
                           Dim risposte = {"1440", "1680", "1920", "2160", "2400", "2640", "2880", "3120", "3360"}
                           For i = 0 To 8
                               Scrivi(ResultTable(i + 2), risposte(i))
                           Next
                           Assert.Equal("Fine", F.inizio.Text)
                           Assert.Equal("0", IO.File.ReadAllLines("voti.txt")(37))
                       End Sub)
    End Sub

    ''' <summary>
    ''' 46, the whole first problem: two operations written in the white labels, then the two
    ''' answers typed into the gaps of the yellow sentences, until Procedi.
    ''' </summary>
    <Fact>
    Public Sub NetWeightProblemIsSolvedToProcedi()
        FormThread.Run(Sub()
                           FormThread.Apri(46)
                           Inizio()
                           Inizio()
                           TextSlotGroup2(1).Text = "30hg=3kg"
                           Ok()
                           Inizio()
                           TextSlotGroup2(2).Text = "3+25=28"
                           Ok()
                           Inizio()
                           Scrivi(ResultTable(1), "3")
                           Ok()
                           Assert.Equal(" La cassetta pesa 3 kg.", ResultTable(1).Text)
                           Inizio()
                           Scrivi(ResultTable(2), "28")
                           Ok()
                           Assert.Equal(" Il peso lordo della merce è 28 kg.", ResultTable(2).Text)
                           Inizio()
                           Assert.Equal("Procedi", F.inizio.Text)
                           Assert.Equal("100", F.punti.Text)
                       End Sub)
    End Sub
End Class
