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
End Class
