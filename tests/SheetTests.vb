''' <summary>
''' Figures drawn once through CreateGraphics must still be on the screen after the window's own
''' pending paint has run: what the pupil sees is read back from the screen, not from the controls.
''' </summary>
Public Class SheetTests
    ''' <summary>
    ''' Lets the pending paint run, then counts the pixels of the given colour that the screen shows
    ''' inside the rectangle r of ctl, as far as the form's window shows it.
    ''' </summary>
    Private Function Pixel(ctl As Control, r As Rectangle, colore As Color) As Integer
        For k = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
        r = Rectangle.Intersect(ctl.RectangleToScreen(r), FormThread.F.RectangleToScreen(FormThread.F.ClientRectangle))
        Dim n = 0
        Using bmp As New Bitmap(r.Width, r.Height)
            Using g = Graphics.FromImage(bmp)
                g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            End Using
            For x = 0 To r.Width - 1
                For y = 0 To r.Height - 1
                    If bmp.GetPixel(x, y).ToArgb() = colore.ToArgb() Then n += 1
                Next
            Next
        End Using
        Return n
    End Function

    ''' <summary>
    ''' 39: the rectangle (filled GreenYellow) stays on the sheet p once the sheet has painted.
    ''' </summary>
    <Fact>
    Public Sub Screen39KeepsTheRectangleOnTheSheet()
        FormThread.Run(Sub()
                           FormThread.Apri(39)
                           FormThread.Inizio()
                           Assert.True(Pixel(FormThread.F.p, FormThread.F.p.ClientRectangle, Color.GreenYellow) > 5000)
                       End Sub)
    End Sub

    ''' <summary>
    ''' 51: the grid drawn on the form (left 100, bottom 520, 8 by 6 cells of 50) keeps its lines
    ''' once the cards placed on it have been hidden.
    ''' </summary>
    <Fact>
    Public Sub Screen51KeepsTheGridLines()
        FormThread.Run(Sub()
                           FormThread.Apri(51)
                           FormThread.Inizio()
                           Dim griglia = Rectangle.FromLTRB(CInt(110 * rs), CInt(215 * HeightScale), CInt(490 * rs), CInt(510 * HeightScale))
                           Assert.True(Pixel(FormThread.F, griglia, Color.Black) > 1000)
                       End Sub)
    End Sub
End Class
