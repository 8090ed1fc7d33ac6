''' <summary>
''' Screens 23 to 34 (not 29): each opens behind the licence, and its first step charges a wrong
''' answer and accepts a right one.
''' </summary>
Public Class Screens7Tests
    Private Shared ReadOnly Property F As MathExercises.MainForm
        Get
            Return MathExercises.My.MyProject.Forms.MainForm
        End Get
    End Property

    Private Shared Sub Inizio()
        FormThread.Solleva(F.inizio, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Sub Scrivi(casella As Object, testo As String)
        For Each ch In testo
            FormThread.Solleva(casella, "OnKeyPress", New KeyPressEventArgs(ch))
        Next
    End Sub

    Private Shared Sub Ok()
        FormThread.Solleva(F.OkButton, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A wrong answer: Sbagliato, and punti falls by the screen's penalty.
    ''' </summary>
    Private Shared Sub Sbagliato(prima As Integer)
        Assert.Equal("Sbagliato", F.esatt.Text)
        Assert.Equal(prima - CInt(F.val.Text), CInt(F.punti.Text))
    End Sub

    <Fact>
    Public Sub Screen23StripFractionsChosenByClick()
        FormThread.Run(Sub()
                           FormThread.Apri(23)
                           Inizio()
                           FormThread.Premi(Cells(2), MouseButtons.Left, "OnMouseUp")
                           Sbagliato(100)
                           For Each k In {1, 5, 7, 12, 13, 17}
                               FormThread.Premi(Cells(k), MouseButtons.Left, "OnMouseUp")
                           Next
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub
    <Fact>
    Public Sub Screen25HistogramQuestionsTyped()
        FormThread.Run(Sub()
                           FormThread.Apri(25)
                           Inizio()
                           Scrivi(ResultTable(1), "X")
                           Sbagliato(100)
                           For Each r In {"Giulia", "Marco", "6", "5"}
                               Scrivi(ResultTable(Array.IndexOf({"Giulia", "Marco", "6", "5"}, r) + 1), r)
                               Ok()
                           Next
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen27OperationOfEachProblemChosen()
        FormThread.Run(Sub()
                           FormThread.Apri(27)
                           Inizio()
                           FormThread.Premi(Cells(1))
                           Sbagliato(100)
                           FormThread.Premi(Cells(4))
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Continua", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen31CommutedAdditionsAnswered()
        FormThread.Run(Sub()
                           FormThread.Apri(31)
                           Inizio()
                           FormThread.Premi(Cells(1))
                           Sbagliato(100)
                           FormThread.Premi(Cells(2))
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen33SubtractionProblemAnswersChosen()
        FormThread.Run(Sub()
                           FormThread.Apri(33)
                           Inizio()
                           FormThread.Premi(Cells(3), MouseButtons.Left, "OnMouseUp")
                           Sbagliato(100)
                           For Each k In {1, 2, 6, 7, 11}
                               FormThread.Premi(Cells(k), MouseButtons.Left, "OnMouseUp")
                           Next
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub
    <Fact>
    Public Sub Screen24StripFractionsTypedOnTheCards()
        FormThread.Run(Sub()
                           FormThread.Apri(24)
                           Inizio()
                           Scrivi(Table7Cells(2), "9")
                           Sbagliato(100)
                           Dim celle = {2, 10, 3, 11, 4, 12, 5, 13, 6, 14, 7, 15, 8, 16}
                           Dim cifre = {"1", "3", "2", "4", "4", "5", "2", "2", "2", "3", "3", "4", "3", "9"}
                           For k = 0 To 13
                               Scrivi(Table7Cells(celle(k)), cifre(k))
                               Ok()
                           Next
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen26DiagramDataTyped()
        FormThread.Run(Sub()
                           FormThread.Apri(26)
                           Inizio()
                           Scrivi(Table7Cells(2), "5")
                           Sbagliato(100)
                           Scrivi(Table7Cells(2), "x")
                           Ok()
                           Scrivi(Table7Cells(3), "7")
                           Ok()
                           Assert.Equal("Continua", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen28CountingByNineAgainstTheClock()
        FormThread.Run(Sub()
                           FormThread.Apri(28)
                           Inizio()
                           Scrivi(ResultTable(2), "5")
                           Assert.Equal("Sbagliato", F.esatt.Text)
                           Dim serie = {"169", "178", "187", "196", "205", "214", "223", "232", "241"}
                           For k = 0 To 8
                               Scrivi(ResultTable(k + 2), serie(k))
                           Next
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen30SideOfTheTriangleMeasured()
        FormThread.Run(Sub()
                           FormThread.Apri(30)
                           Inizio()
                           Assert.Equal("Continua", F.inizio.Text)
                           Inizio()
                           Scrivi(t8_t(1), "5")
                           Sbagliato(100)
                           Scrivi(t8_t(1), "11")
                           Ok()
                           Assert.Equal("AB = 11 cm", t8_t(1).Text)
                           Assert.Equal("Continua", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen34InvariantSubtractionsRewritten()
        FormThread.Run(Sub()
                           FormThread.Apri(34)
                           Inizio()
                           Scrivi(ResultTable(4), "5")
                           Sbagliato(100)
                           For Each r In {"8-7=", "6-5=", "16-10="}
                               Scrivi(ResultTable(4 + 2 * Array.IndexOf({"8-7=", "6-5=", "16-10="}, r)), r)
                               Ok()
                           Next
                           Assert.Equal("Continua", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub
    <Fact>
    Public Sub Screen32DecimalAdditionColumnedAndAdded()
        FormThread.Run(Sub()
                           FormThread.Apri(32)
                           Inizio()
                           Assert.Equal("Continua", F.inizio.Text)
                           Inizio()
                           Scrivi(F.t, "7")
                           Sbagliato(100)
                           Scrivi(F.t, "4,595=233,6")
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub
End Class
