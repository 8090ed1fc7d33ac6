''' <summary>
''' Screens 1 to 10: each opens, Inizio prepares its first step, a wrong answer is charged
''' (Sbagliato, punti less the screen's val) and a right one accepted (Esatto, inizio on Continua).
''' </summary>
Public Class Screens5Tests
    ''' <summary>
    ''' Runs a test on the forms' thread with the one-shot esatt refresh (temporizz2, 200 ms) held
    ''' off, so a slow run cannot overwrite Esatto/Sbagliato before it is read. Afterwards the menu is
    ''' open and the last menu choice (salva_int) is as it was, so the other classes see the program
    ''' as they would without these tests.
    ''' </summary>
    Private Shared Sub Prova(lavoro As Action)
        FormThread.Run(Sub()
                           Dim intervallo = F.temporizz2.Interval, scelta = salva_int
                           F.temporizz2.Interval = 600000
                           Try
                               lavoro()
                           Finally
                               F.temporizz2.Interval = intervallo
                               FormThread.Apri(-1)
                               salva_int = scelta
                           End Try
                       End Sub)
    End Sub

    ''' <summary>
    ''' Opens screen n as the pupil does: its menu button, Esercitazione on the start screen, Inizio.
    ''' </summary>
    Private Shared Sub Apri(n As Integer)
        FormThread.Apri(-1)
        FormThread.Premi(Cells(n))
        FormThread.Premi(Cells(1))
        Assert.Equal(n, n_intervento)
        FormThread.Solleva(F.inizio, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Sub Sbagliato()
        Assert.Equal("Sbagliato", F.esatt.Text)
        Assert.Equal(100 - CInt(F.val.Text), CInt(F.punti.Text))
    End Sub

    Private Shared Sub Esatto(Optional bottone As String = "Continua")
        Assert.Equal("Esatto", F.esatt.Text)
        Assert.Equal(bottone, F.inizio.Text)
    End Sub

    <Fact>
    Public Sub Screen1BlocksUnitsZone()
        Prova(Sub()
            Apri(1)
            FormThread.Premi(pt(39), MouseButtons.Left, "OnMouseUp")
            Sbagliato()
            FormThread.Premi(pt(40), MouseButtons.Left, "OnMouseUp")
            Esatto()
        End Sub)
    End Sub

    <Fact>
    Public Sub Screen2WhatMakesATen()
        Prova(Sub()
            Apri(2)
            FormThread.Premi(Cells(2))
            Sbagliato()
            FormThread.Premi(Cells(1))
            Esatto()
        End Sub)
    End Sub

    <Fact>
    Public Sub Screen3CountOnByOne()
        Prova(Sub()
            Apri(3)
            FormThread.Solleva(ResultTable(7), "OnKeyPress", New KeyPressEventArgs("3"c))
            Sbagliato()
            Dim celle = {7, 8, 9, 10, 12, 13, 14, 15, 17, 18, 19, 20, 22, 23, 24, 25}
            Dim numeri = {"200", "201", "202", "203", "998", "999", "1000", "1001", "5999", "6000", "6001", "6002", "100", "101", "102", "103"}
            For k = 0 To 15
                For Each c In numeri(k)
                    FormThread.Solleva(ResultTable(celle(k)), "OnKeyPress", New KeyPressEventArgs(c))
                Next
                FormThread.Solleva(F.OkButton, "OnClick", EventArgs.Empty)
            Next
            Assert.Equal("1001", ResultTable(15).Text.Trim())
            Esatto("Procedi")
        End Sub)
    End Sub

    <Fact>
    Public Sub Screen4JoinNumberAndDecomposition()
        Prova(Sub()
            Apri(4)
            FormThread.Premi(Line2Cells(11))
            FormThread.Premi(Line2Cells(11), MouseButtons.Left, "OnMouseUp")
            Sbagliato()
            Dim bersagli = {2, 5, 3, 1, 4}
            For k = 0 To 4
                FormThread.Premi(Line2Cells(11 + k))
                Line2Cells(11 + k).Location = Line2Cells(5 + bersagli(k)).Location
                FormThread.Premi(Line2Cells(11 + k), MouseButtons.Left, "OnMouseUp")
            Next
            Esatto("Procedi")
        End Sub)
    End Sub

    <Fact>
    Public Sub Screen5VennDiagramTwoSets()
        Prova(Sub()
            Apri(5)
            FormThread.Solleva(F.OkButton, "OnClick", EventArgs.Empty)
            Sbagliato()
            Dim a = StripLines(1), b = StripLines(2)
            Dim y = a.Top + a.Height \ 2
            For k = 1 To 16
                Dim x = If(k < 8, (a.Left + b.Left) \ 2, If(k < 12, (b.Left + a.Right) \ 2, (a.Right + b.Right) \ 2))
                FormThread.Premi(l1_t(k))
                l1_t(k).Location = New Point(x - l1_t(k).Width \ 2, y - l1_t(k).Height \ 2)
                FormThread.Premi(l1_t(k), MouseButtons.Left, "OnMouseUp")
            Next
            FormThread.Solleva(F.OkButton, "OnClick", EventArgs.Empty)
            Esatto()
        End Sub)
    End Sub
    Private Shared Sub Digita(t As Control, testo As String)
        For Each c In testo
            FormThread.Solleva(t, "OnKeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    ''' <summary>
    ''' A problem screen: step 1 only shows the text (Continua), step 2 asks for the data.
    ''' </summary>
    Private Shared Sub ProblemData(n As Integer, dati As String())
        Apri(n)
        Esatto()
        FormThread.Solleva(F.inizio, "OnClick", EventArgs.Empty)
        Assert.Equal(2, ActivityStep)
        Digita(ResultTable(1), "9")
        Sbagliato()
        For k = 0 To 2
            Digita(ResultTable(k + 1), dati(k))
            FormThread.Solleva(F.OkButton, "OnClick", EventArgs.Empty)
        Next
        Assert.EndsWith(dati(2), ResultTable(3).Text)
        Esatto()
    End Sub

    <Fact>
    Public Sub Screen6ProblemArmchairsData()
        Prova(Sub() ProblemData(6, {"500€", "4", "5000€"}))
    End Sub

    <Fact>
    Public Sub Screen7ProblemParkData()
        Prova(Sub() ProblemData(7, {"531", "235", "1245"}))
    End Sub

    ''' <summary>
    ''' The timed column: a wrong digit shows Sbagliato without a charge (only running out of time
    ''' costs points); the keypad buttons and the keyboard both fill the column.
    ''' </summary>
    <Fact>
    Public Sub Screen8AddTenAgainstTheClock()
        Prova(Sub()
            Apri(8)
            Digita(ResultTable(2), "9")
            Assert.Equal("Sbagliato", F.esatt.Text)
            Assert.Equal("100", F.punti.Text)
            FormThread.Premi(Cells(4), MouseButtons.Left, "OnMouseUp")
            FormThread.Premi(Cells(8), MouseButtons.Left, "OnMouseUp")
            Assert.Equal("37", ResultTable(2).Text)
            Dim colonna = {"47", "57", "67", "77", "87", "97", "107", "117"}
            For k = 0 To 7
                Digita(ResultTable(k + 3), colonna(k))
            Next
            Esatto("Procedi")
            Assert.False(F.timer.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub Screen9MultiplesOfTheMetreCards()
        Prova(Sub()
            Apri(9)
            FormThread.Premi(Line2Cells(7))
            FormThread.Premi(Line2Cells(7), MouseButtons.Left, "OnMouseUp")
            Sbagliato()
            Dim bersagli = {2, 1, 3}
            For k = 0 To 2
                FormThread.Premi(Line2Cells(7 + k))
                Line2Cells(7 + k).Location = Line2Cells(3 + bersagli(k)).Location
                FormThread.Premi(Line2Cells(7 + k), MouseButtons.Left, "OnMouseUp")
            Next
            Esatto("Procedi")
        End Sub)
    End Sub

    <Fact>
    Public Sub Screen10MetreEquivalences()
        Prova(Sub()
            Apri(10)
            Digita(ResultTable(1), "5")
            Sbagliato()
            Dim metri = {"30", "120", "1230", "600", "1200", "1000", "6000", "16000", "30000", "123000"}
            For k = 0 To 9
                Digita(ResultTable(k + 1), metri(k))
                FormThread.Solleva(F.OkButton, "OnClick", EventArgs.Empty)
            Next
            Assert.Equal("3 dam = 30 m", ResultTable(1).Text.Trim())
            Esatto()
        End Sub)
    End Sub

    ''' <summary>
    ''' Screen 8's own scoring: the countdown starts with the first right digit, and when it runs
    ''' out the screen charges val and offers Continua, which lays the column out afresh.
    ''' </summary>
    <Fact>
    Public Sub Screen8TimeRunsOut()
        Prova(Sub()
            Apri(8)
            Digita(ResultTable(2), "3")
            Assert.True(F.timer.Enabled)
            For k = 1 To 21
                FormThread.Solleva(F.esercit, "OnClick", EventArgs.Empty)
            Next
            Sbagliato()
            Assert.False(F.timer.Enabled)
            Assert.Equal("Continua", F.inizio.Text)
            FormThread.Solleva(F.inizio, "OnClick", EventArgs.Empty)
            Assert.Equal("", ResultTable(2).Text)
            Assert.Equal("20", Line2Cells(3).Text)
        End Sub)
    End Sub

    ''' <summary>
    ''' conta_es skips to the next exercise for 20 points; the last exercise of screen 9, answered
    ''' with its three true equivalences, ends on Fine and writes the score to line 9 of voti.txt.
    ''' </summary>
    <Fact>
    Public Sub Screen9SkipsToTheLastExerciseAndSavesAtFine()
        Prova(Sub()
            Apri(9)
            For k = 1 To 16
                FormThread.Solleva(F.conta_es, "OnClick", EventArgs.Empty)
            Next
            Assert.Equal(17, esercx)
            Assert.Equal("-220", F.punti.Text)
            FormThread.Premi(Cells(3), MouseButtons.Left, "OnMouseUp")
            Assert.Equal("-221", F.punti.Text)
            For Each c In {6, 1, 2}
                FormThread.Premi(Cells(c), MouseButtons.Left, "OnMouseUp")
            Next
            Assert.Equal("Fine", F.inizio.Text)
            Assert.Equal("-221", IO.File.ReadAllLines("voti.txt")(8))
        End Sub)
    End Sub
End Class
