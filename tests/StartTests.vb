''' <summary>
''' Checks what the program shows before any screen is opened. n_intervento is -1, the sixty
''' numbered buttons are visible, and four commands follow them. Pressing the first command twice
''' hides or shows the explanation box and then restores it.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub TheStartOpensTheMenu()
        FormThread.Run(Sub()
                           Assert.Equal(-1, n_intervento)
                           For n = 1 To 60
                               Assert.Equal(CStr(n), Cells(n).Text)
                               Assert.True(Cells(n).Visible)
                           Next
                           ' The commands continue the same Cells array after the sixty screens.
                           Dim comandi = {"Spiegazioni", "Obiettivi", "Esiti delle esercitazioni", "Chiudi"}
                           For n = 0 To 3
                               ' Command n sits in cell 61 + n, so n = 0 expects Spiegazioni in
                               ' cell 61 and n = 3 expects Chiudi in cell 64.
                               Assert.Equal(comandi(n), Cells(61 + n).Text)
                               Assert.True(Cells(61 + n).Visible)
                           Next
                       End Sub)
    End Sub

    <Fact>
    Public Sub SpiegazioniShowsAndHidesTheExplanation()
        FormThread.Run(Sub()
                           Dim f = MathExercises.My.MyProject.Forms.MainForm
                           ' The starting visibility is recorded and only its change is asserted,
                           ' so the test holds whether rtb starts shown or hidden.
                           Dim prima = f.rtb.Visible
                           FormThread.Premi(Cells(61))
                           Assert.NotEqual(prima, f.rtb.Visible)
                           FormThread.Premi(Cells(61))
                           Assert.Equal(prima, f.rtb.Visible)
                           Assert.Contains("esercizi", f.rtb.Text)
                       End Sub)
    End Sub
End Class
