''' <summary>
''' Screens 23 to 34 (not 29): each opens behind the licence, and its first step charges a wrong
''' answer and accepts a right one.
''' </summary>
Public Class Screens7Tests
    ''' <summary>
    ''' Raises the event on the control as FormThread.Solleva does, but without DoEvents after it:
    ''' temporizz2 would otherwise overwrite esatt 200 ms after an answer, before it is read.
    ''' </summary>
    Private Shared Sub Alza(ctl As Object, evento As String, e As EventArgs)
        ' Finds the protected On… method that Control declares, by name, as a non-public instance
        ' member, and invokes it on ctl with e as its only argument, so the form's handlers run at
        ' once on the calling thread. A name that Control does not declare makes GetMethod return
        ' Nothing, and the call then throws.
        GetType(Control).GetMethod(evento, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    ''' <summary>
    ''' Presses by default; tests pass "OnMouseUp" for screens whose cells answer on the release.
    ''' </summary>
    Private Shared Sub Premi(ctl As Object, Optional evento As String = "OnMouseDown")
        ' Left button, one click, at point (2,2) of the control's own area, with no wheel delta.
        Alza(ctl, evento, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
    End Sub

    ''' <summary>
    ''' A wrong answer: Sbagliato, and punti falls by the screen's penalty.
    ''' </summary>
    Private Shared Sub Sbagliato(prima As Integer)
        ' Uses the local Alza path, so esatt still holds the verdict when it is read here.
        Assert.Equal("Sbagliato", F.esatt.Text)
        ' val is read after the answer, as the screen's penalty: with prima 100 and val 3, punti
        ' must read 97. The tests pass 100 as the points right after Inizio.
        Assert.Equal(prima - CInt(F.val.Text), CInt(F.punti.Text))
    End Sub

    <Fact>
    Public Sub Screen23StripFractionsChosenByClick()
        ' Each test opens its screen, presses Inizio, and ends with Apri(-1) to go back to the
        ' menu.
        FormThread.Run(Sub()
                           FormThread.Apri(23)
                           Inizio()
                           ' Releasing the second cell is the wrong choice that is charged first.
                           Premi(Cells(2), "OnMouseUp")
                           Sbagliato(100)
                           ' The six right cells are released in turn; after the last one, the
                           ' screen shows Esatto and offers Procedi.
                           For Each k In {1, 5, 7, 12, 13, 17}
                               Premi(Cells(k), "OnMouseUp")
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
                           ' Array.IndexOf on the same literal gives the answer's position 0 to 3,
                           ' so "Giulia" goes into ResultTable(1) and "5" into ResultTable(4).
                           ' Each one is confirmed with Ok.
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
                           ' This screen answers on the press (the default OnMouseDown): Cells(1)
                           ' is wrong and Cells(4) is right.
                           Premi(Cells(1))
                           Sbagliato(100)
                           Premi(Cells(4))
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
                           ' Cells(1) is the wrong button and Cells(2) the right one, both
                           ' pressed, not released.
                           Premi(Cells(1))
                           Sbagliato(100)
                           Premi(Cells(2))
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
                           ' Cells(3) is wrong; cells 1, 2, 6, 7 and 11 together make the right
                           ' answer.
                           Premi(Cells(3), "OnMouseUp")
                           Sbagliato(100)
                           For Each k In {1, 2, 6, 7, 11}
                               Premi(Cells(k), "OnMouseUp")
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
                           ' The k-th digit goes into the k-th cell, in pairs (2 with 10, 3 with
                           ' 11, up to 8 with 16), and each is confirmed by Ok; at the end the
                           ' screen offers Procedi.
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
                           ' "5" in cell 2 is charged; "x" there is accepted, then "7" in cell 3
                           ' completes the step and offers Continua.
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
                           ' The start number shows at a font of 24 scaled by HeightScale. CSng
                           ' matches Font.Size, which is a Single: a HeightScale of 1.5 gives 36.
                           Assert.Equal("40", Line2Cells(3).Text)
                           Assert.Equal(CSng(HeightScale * 24), Line2Cells(3).Font.Size)
                           ' On this timed screen the wrong entry is only checked for Sbagliato,
                           ' not for points.
                           Scrivi(ResultTable(2), "5")
                           Assert.Equal("Sbagliato", F.esatt.Text)
                           ' The series 169 to 241 goes up by 9 into cells 2 to 10 without Ok; the
                           ' ninth entry brings Esatto.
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
                           ' The first Inizio only leaves Continua; the second starts the
                           ' measuring step.
                           Assert.Equal("Continua", F.inizio.Text)
                           Inizio()
                           Scrivi(t8_t(1), "5")
                           Sbagliato(100)
                           Scrivi(t8_t(1), "11")
                           Ok()
                           ' The typed number ends up inside the cell's own sentence.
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
                               ' Positions 0, 1 and 2 map to cells 4, 6 and 8: every other cell of
                               ' ResultTable.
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
                           ' The whole column result is typed into F.t at once and accepted
                           ' without Ok.
                           Scrivi(F.t, "4,595=233,6")
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Procedi", F.inizio.Text)
                           FormThread.Apri(-1)
                       End Sub)
    End Sub
    ''' <summary>
    ''' conta_es skips five exercises at 20 points each; the last one answered right ends the
    ''' screen with Fine and writes the score to line 28 of voti.txt.
    ''' </summary>
    <Fact>
    Public Sub Screen28LastExerciseEndsWithFineAndSavesTheScore()
        FormThread.Run(Sub()
                           FormThread.Apri(28)
                           Dim voti(59) As String
                           voti(27) = "55"
                           IO.File.WriteAllLines("voti.txt", voti)
                           Inizio()
                           ' Five skips from 100 points at 20 each: 100 - 5 × 20 = 0, with esercx
                           ' at 6.
                           For k = 1 To 5
                               Alza(F.conta_es, "OnClick", EventArgs.Empty)
                           Next
                           Assert.Equal(6, esercx)
                           Assert.Equal("0", F.punti.Text)
                           ' The series 180 to 500 goes up by 40 into cells 2 to 10; the ninth
                           ' entry ends the screen with Fine.
                           Dim serie = {"180", "220", "260", "300", "340", "380", "420", "460", "500"}
                           For k = 0 To 8
                               Scrivi(ResultTable(k + 2), serie(k))
                           Next
                           Assert.Equal("Fine", F.inizio.Text)
                           Assert.Equal("0", IO.File.ReadAllLines("voti.txt")(27))
                           FormThread.Apri(-1)
                       End Sub)
    End Sub
    ''' <summary>
    ''' Exercise 8: a left click on a cell of Line2Cells colours it (the loader reports the button as 1,
    ''' not MouseButtons.Left), so two cells of strip 5 answer 2/10.
    ''' </summary>
    <Fact>
    Public Sub Screen23StripColouredByClickingItsCells()
        FormThread.Run(Sub()
                           FormThread.Apri(23)
                           Inizio()
                           ' Seven skips bring punti to 100 - 7 × 20 = -40 before exercise 8 is
                           ' answered.
                           For k = 1 To 7
                               Alza(F.conta_es, "OnClick", EventArgs.Empty)
                           Next
                           ' Ok with nothing coloured is wrong, so punti must drop to -40 minus
                           ' val.
                           Ok()
                           Sbagliato(-40)
                           ' Pressing two cells of the strip with the default OnMouseDown colours
                           ' them. Ok then checks the 2/10 answer and offers Continua.
                           Premi(Line2Cells(41))
                           Premi(Line2Cells(42))
                           Ok()
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("Continua", F.inizio.Text)
                       End Sub)
    End Sub
End Class
