''' <summary>
''' Screens 11 to 22: each is opened behind the licence as the program does, Inizio pressed, and
''' its first step answered once wrong (Sbagliato, punti falls by val) and once right (Esatto, the
''' inizio button offers the next step or exercise).
''' </summary>
Public Class Screens6Tests
    Implements IDisposable

    ''' <summary>
    ''' Back to the menu after each test, where StartTests expects the program to be, with the
    ''' verdict timer as the designer sets it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        FormThread.Run(Sub()
                           F.temporizz2.Interval = 200
                           FormThread.Apri(-1)
                       End Sub)
    End Sub

    ''' <summary>
    ''' Opens screen n and presses Inizio; returns the points before any answer. The verdict's
    ''' one-shot timer is slowed so that it cannot replace Esatto/Sbagliato before the asserts.
    ''' </summary>
    Private Shared Function Inizia(n As Integer) As Integer
        F.temporizz2.Interval = 60000
        FormThread.Apri(n)
        FormThread.Solleva(F.inizio, "OnClick", EventArgs.Empty)
        Return CInt(F.punti.Text)
    End Function

    ''' <summary>
    ''' The pointer dragged over a cell with the left button down, as the form reports it.
    ''' </summary>
    Private Shared Sub Colora(cella As Control)
        FormThread.Solleva(F, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, cella.Left + cella.Width \ 2, cella.Top + cella.Height \ 2, 0))
    End Sub

    Private Shared Sub Sbagliato(prima As Integer)
        Assert.Equal("Sbagliato", F.esatt.Text)
        Assert.Equal(prima - CInt(F.val.Text), CInt(F.punti.Text))
    End Sub

    Private Shared Sub Esatto(pulsante As String)
        Assert.Equal("Esatto", F.esatt.Text)
        Assert.Equal(pulsante, F.inizio.Text)
    End Sub

    <Fact>
    Public Sub Screen11OneTenthColouredIsChecked()
        FormThread.Run(Sub()
                           Dim prima = Inizia(11)
                           Ok()
                           Sbagliato(prima)
                           Colora(Line2Cells(1))
                           Ok()
                           Esatto("Continua")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen12TabletsWrittenInWords()
        FormThread.Run(Sub()
                           Dim prima = Inizia(12)
                           Scrivi(t8_t(1), "x")
                           Sbagliato(prima)
                           Scrivi(t8_t(1), "zeroecinquedecimi")
                           Ok()
                           Assert.Equal("zeroecinquedecimi", t8_t(1).Text)
                           Esatto("Continua")
                       End Sub)
    End Sub

    ''' <summary>
    ''' The starting number shows with the comma that the pupil types (Italian culture).
    ''' </summary>
    <Fact>
    Public Sub Screen13AddOneTenthToTheTablets()
        FormThread.Run(Sub()
                           Dim prima = Inizia(13)
                           Assert.Contains(LabelSlots, Function(l) l IsNot Nothing AndAlso l.Visible AndAlso l.Text = "1,7")
                           Ok()
                           Sbagliato(prima)
                           Colora(Line2Cells(18))
                           Ok()
                           Esatto("Continua")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen14HundredIsMadeOfTenTens()
        FormThread.Run(Sub()
                           Dim prima = Inizia(14)
                           Assert.Equal("Da dieci decine", Cells(1).Text)
                           FormThread.Premi(Cells(2))
                           Sbagliato(prima)
                           FormThread.Premi(Cells(1))
                           Esatto("Continua")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen15TrianglesDraggedIntoTheSet()
        FormThread.Run(Sub()
                           Dim prima = Inizia(15)
                           Ok()
                           Sbagliato(prima)
                           Dim insieme As Control = StripLines(1)
                           For k = 3 To 7
                               pt(k).Location = New Point(insieme.Left + (insieme.Width - pt(k).Width) \ 2, insieme.Top + (insieme.Height - pt(k).Height) \ 2)
                           Next
                           Ok()
                           Esatto("Procedi")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen16ProblemDataWrittenInTheTable()
        FormThread.Run(Sub()
                           Inizia(16)
                           Assert.Equal("Continua", F.inizio.Text)
                           FormThread.Solleva(F.inizio, "OnClick", EventArgs.Empty)
                           Dim prima = CInt(F.punti.Text)
                           Scrivi(ResultTable(1), "8")
                           Sbagliato(prima)
                           Dim dati = {"7", "85€", "160€"}
                           For k = 0 To 2
                               Scrivi(ResultTable(k + 1), dati(k))
                               Ok()
                           Next
                           Assert.Equal("Chitarre vendute       = 7", ResultTable(1).Text)
                           Esatto("Continua")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen17DiagramCellsFilledInOrder()
        FormThread.Run(Sub()
                           Dim prima = Inizia(17)
                           Scrivi(Table7Cells(2), ":")
                           Sbagliato(prima)
                           Dim celle = {2, 3, 4, 6, 5, 7}, valori = {"x", "4", "2000", "5000", "-", "3000"}
                           For k = 0 To 5
                               Scrivi(Table7Cells(celle(k)), valori(k))
                               Ok()
                           Next
                           Esatto("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' A wrong key is only marked; the time running out costs val and asks to start again.
    ''' </summary>
    <Fact>
    Public Sub Screen18TableOfSixAgainstTheClock()
        FormThread.Run(Sub()
                           Dim prima = Inizia(18)
                           Scrivi(ResultTable(1), "7")
                           Assert.Equal("Sbagliato", F.esatt.Text)
                           Assert.Equal(prima, CInt(F.punti.Text))
                           For k = 0 To 20
                               FormThread.Solleva(F.esercit, "OnClick", EventArgs.Empty)
                           Next
                           Sbagliato(prima)
                           Assert.Equal("Continua", F.inizio.Text)
                           FormThread.Solleva(F.inizio, "OnClick", EventArgs.Empty)
                           Dim risposte = {"6", "12", "18", "24", "30", "36", "42", "48", "54", "60"}
                           For k = 0 To 9
                               Scrivi(ResultTable(k + 1), risposte(k))
                           Next
                           Esatto("Procedi")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen19ConcaveAnglesCounted()
        FormThread.Run(Sub()
                           Dim prima = Inizia(19)
                           Scrivi(TextSlotGroup4(1), "3")
                           Sbagliato(prima)
                           Dim valori = {"1", "2", "0", "0", "2", "3", "0", "0"}
                           For k = 0 To 7
                               Scrivi(TextSlotGroup4(k + 1), valori(k))
                               Ok()
                           Next
                           Esatto("Procedi")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen21AddOneHundredthAcrossTheUnit()
        FormThread.Run(Sub()
                           Dim prima = Inizia(21)
                           Scrivi(ResultTable(7), "1")
                           Sbagliato(prima)
                           Dim valori = {"0,99", "1", "1,01", "1,02", "9,99", "10", "10,01", "10,02", "99,99", "100", "100,01", "100,02", "0,1", "0,11", "0,12", "0,13"}
                           Dim celle = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
                           For k = 0 To 15
                               Scrivi(ResultTable(celle(k)), valori(k))
                               Ok()
                           Next
                           Esatto("Procedi")
                       End Sub)
    End Sub

    ''' <summary>
    ''' A card dropped where it was taken goes back (Sbagliato); dropped on its number's grey box it
    ''' stays. Tile 11 shows 40+6+0,8+0,02, which belongs to 46,82 (box 7).
    ''' </summary>
    <Fact>
    Public Sub Screen22DecompositionCardJoinedToItsNumber()
        FormThread.Run(Sub()
                           Dim prima = Inizia(22)
                           Assert.Equal("40+6+0,8+0,02", Line2Cells(11).Text)
                           FormThread.Premi(Line2Cells(11))
                           FormThread.Premi(Line2Cells(11), MouseButtons.Left, "OnMouseUp")
                           Sbagliato(prima)
                           FormThread.Premi(Line2Cells(11))
                           Line2Cells(11).Location = Line2Cells(7).Location
                           FormThread.Premi(Line2Cells(11), MouseButtons.Left, "OnMouseUp")
                           Assert.Equal("Esatto", F.esatt.Text)
                           Assert.Equal("si", Line2Cells(11).Tag)
                       End Sub)
    End Sub

    ''' <summary>
    ''' conta_es skips to the last exercise for 20 points each; answering its yes/no problems from
    ''' spieg2.rtf right ends the screen on Fine and writes the points to line 15 of voti.txt.
    ''' </summary>
    <Fact>
    Public Sub Screen15LastExerciseEndsOnFineAndSavesThePoints()
        FormThread.Run(Sub()
                           Dim prima = Inizia(15)
                           For k = 1 To 9
                               FormThread.Solleva(F.conta_es, "OnClick", EventArgs.Empty)
                           Next
                           Assert.Equal(10, esercx)
                           Assert.Equal(prima - 9 * 20, CInt(F.punti.Text))
                           Assert.Contains("Un rettangolo ha 4 lati e 4 angoli retti?", F.rtb.Text)
                           Dim risposte = {"no", "no", "sì", "sì"}
                           For k = 0 To 3
                               Scrivi(ResultTable(k + 1), risposte(k))
                               Ok()
                           Next
                           Assert.Equal("Fine", F.inizio.Text)
                           Assert.Equal(F.punti.Text, IO.File.ReadAllLines("voti.txt")(14))
                       End Sub)
    End Sub

    ''' <summary>
    ''' Under Mono the wrong cell, disabled on its press, still reports the release: the whole
    ''' click must cost val once. The pointer crossing the form first must not upset the check.
    ''' </summary>
    <Fact>
    Public Sub Screen14WrongClickCostsValOnce()
        FormThread.Run(Sub()
                           Dim prima = Inizia(14)
                           FormThread.Solleva(F, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
                           FormThread.Premi(Cells(2))
                           FormThread.Premi(Cells(2), MouseButtons.Left, "OnMouseUp")
                           Sbagliato(prima)
                       End Sub)
    End Sub
End Class
