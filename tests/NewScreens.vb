''' <summary>
''' The four screens 20, 29, 40 and 51: each opens behind the licence, Inizio
''' prepares its first step, a wrong answer costs the screen's penalty and a right one is accepted.
''' </summary>
Public Class NewScreensTests
    ''' <summary>
    ''' Raises a mouse event at a chosen point of the control. FormThread.Premi always uses the
    ''' point (2, 2), but the sheet p needs real coordinates.
    ''' </summary>
    Private Sub Premi(ctl As Control, evento As String, Optional x As Integer = 0, Optional y As Integer = 0, Optional tasto As MouseButtons = MouseButtons.Left)
        FormThread.Solleva(ctl, evento, New MouseEventArgs(tasto, 1, x, y, 0))
    End Sub

    ''' <summary>
    ''' Clicks the vertices on the sheet p, then presses OK, or Invio on the sheet.
    ''' </summary>
    Private Sub Disegna(punti As Integer(,), Optional invio As Boolean = False)
        ' Each row of punti is one x, y pair, so GetUpperBound(0) is the last row. Five vertices
        ' give k = 0 to 4.
        For k = 0 To punti.GetUpperBound(0)
            Premi(f.p, "OnMouseDown", punti(k, 0), punti(k, 1))
        Next
        ' Invio on the sheet and the OK button are two ways to confirm the figure, so each can be
        ' tested.
        If invio Then
            FormThread.Solleva(f.p, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Else
            FormThread.Solleva(f.OkButton, "OnClick", EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Opens the screen directly rather than through the menu and the start screen, then presses
    ''' Inizio so the first step is ready.
    ''' </summary>
    Private Sub Apri(n As Integer)
        FormThread.Apri(n)
        FormThread.Solleva(f.inizio, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' punti is compared as text. The tests here pass "98" after a single wrong answer.
    ''' </summary>
    Private Sub AssertSbagliato(punti As String)
        Assert.Equal("Sbagliato", f.esatt.Text)
        Assert.Equal(punti, f.punti.Text)
    End Sub

    ''' <summary>
    ''' The text of inizio after a right answer tells which button the screen offers next, Continua
    ''' or Procedi.
    ''' </summary>
    Private Sub AssertEsatto(pulsante As String)
        Assert.Equal("Esatto", f.esatt.Text)
        Assert.Equal(pulsante, f.inizio.Text)
    End Sub

    <Fact>
    Public Sub Screen20PicksTheQuadrilaterals()
        FormThread.Run(Sub()
                           Apri(20)
                           ' Releasing on pt(1) is a wrong pick, so it is charged before any right
                           ' pick is made.
                           Premi(pt(1), "OnMouseUp")
                           AssertSbagliato("98")
                           ' Pictures 3, 9 and 17 are the right picks, and Esatto is expected only
                           ' after all three.
                           For Each n In {3, 9, 17}
                               Premi(pt(n), "OnMouseUp")
                           Next
                           AssertEsatto("Procedi")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen29AcceptsATrapezoidNotASquareAndInvioConfirms()
        FormThread.Run(Sub()
                           Apri(29)
                           ' A square closed on its first vertex is still refused.
                           Disegna({{100, 100}, {300, 100}, {300, 300}, {100, 300}, {100, 100}})
                           AssertSbagliato("98")
                           For k = 1 To 5
                               FormThread.Solleva(f.p, "OnKeyDown", New KeyEventArgs(Keys.Space))
                           Next
                           ' The top side is 200 wide and the bottom side 300, both horizontal.
                           ' This makes a trapezoid that is not a square, closed on its first
                           ' vertex and confirmed with Invio.
                           Disegna({{100, 100}, {300, 100}, {350, 300}, {50, 300}, {100, 100}}, invio:=True)
                           AssertEsatto("Continua")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen29RefusesAFigureLeftOpen()
        FormThread.Run(Sub()
                           Apri(29)
                           ' The last click is under the first vertex, not on it.
                           Disegna({{100, 100}, {300, 100}, {350, 300}, {50, 300}, {100, 250}})
                           ' A figure left open is charged like a wrong one.
                           AssertSbagliato("98")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen40FindsTheAcuteAngles()
        FormThread.Run(Sub()
                           Apri(40)
                           ' A point 50 units from a centre, at a given direction, in p's pixels.
                           Dim punto = Sub(cx As Integer, cy As Integer, gradi As Double)
                                           ' Converts degrees to radians, then scales by
                                           ' HeightScale. For example, (260, 110, 260) gives about
                                           ' (251.3, 60.8) before scaling.
                                           Premi(f.p, "OnMouseDown", CInt((cx + 50 * Math.Cos(gradi * Math.PI / 180)) * HeightScale), CInt((cy + 50 * Math.Sin(gradi * Math.PI / 180)) * HeightScale))
                                       End Sub
                           ' The wrong pick comes first so the charge can be read from 100.
                           punto(260, 110, 260)
                           AssertSbagliato("98")
                           punto(90, 110, 325) : punto(430, 110, 305) : punto(260, 270, 25)
                           AssertEsatto("Continua")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen40AcceptsTheGiroAfterAWidenTooMany()
        FormThread.Run(Sub()
                           Apri(40)
                           ' Sets the exercise, step and sub-exercise directly before Inizio,
                           ' which skips the earlier steps.
                           esercx = 2 : ActivityStep = 3 : sotto_es = 1
                           FormThread.Inizio()
                           ' 21 presses widen 45 to 360 degrees; the 22nd finds it already at 360.
                           For k = 1 To 22
                               Premi(f.p, "OnMouseDown", 100, 100)
                               Premi(f.p, "OnMouseUp", 100, 100)
                           Next
                           FormThread.Ok()
                           AssertEsatto("Procedi")
                       End Sub)
    End Sub

    <Fact>
    Public Sub Screen51BuildsTheArrayOfAProduct()
        FormThread.Run(Sub()
                           Apri(51)
                           ' A release on the form over the cell at column c and row r of the grid.
                           Dim cella = Sub(c As Integer, r As Integer)
                                           ' Columns are 50 wide from x = 100, and rows are 50
                                           ' high going up from y = 520. Taking c - 0.5 aims at
                                           ' the cell's centre. For example, cella(3, 4) puts the
                                           ' cursor at 225·rs, 345·HeightScale.
                                           Cursor.Position = New Point(CInt((100 + 50 * (c - 0.5)) * rs), CInt((520 - 50 * (r - 0.5)) * HeightScale))
                                           Premi(f, "OnMouseUp")
                                           FormThread.Solleva(f.OkButton, "OnClick", EventArgs.Empty)
                                       End Sub
                           ' Three columns by four rows is refused and four by three is accepted,
                           ' so the order of the factors matters.
                           cella(3, 4)
                           AssertSbagliato("98")
                           cella(4, 3)
                           AssertEsatto("Continua")
                       End Sub)
    End Sub
End Class
