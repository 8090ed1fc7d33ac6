''' <summary>
''' The fraction strips of p_strisce_fraz: each row shows its ten slots and widens the first
''' n_parti of them, so the wide parts must lie above the spare slots on the screen.
''' </summary>
Public Class StripTests
    ''' <summary>
    ''' 23, exercise 1, on cells as carica_l2_t leaves them (no border yet, as on a fresh start)
    ''' and stacked as screen 12 exercise 5 leaves them (slot 60 on top): strip 1 is 1/2, so the
    ''' middle of spare slot 3, still shown beneath, reads magenta on the screen, the colour of
    ''' part 1 that covers it.
    ''' </summary>
    <Fact>
    Public Sub Screen23WidePartsCoverTheSpareSlots()
        FormThread.Run(Sub()
                           For k = 1 To 90 : Line2Cells(k).BorderStyle = BorderStyle.None : Next
                           For k = 1 To 60 : Line2Cells(k).BringToFront() : Next
                           FormThread.Apri(23)
                           Inizio()
                           Dim parte = Line2Cells(1), riserva = Line2Cells(3)
                           Assert.True(parte.Visible And riserva.Visible)
                           Assert.Equal(CInt(rs * 550 / 2 + 2), parte.Width)
                           Assert.True(riserva.Left > parte.Left And riserva.Right < parte.Right)
                           F.Refresh()
                           Application.DoEvents()
                           Using schermo As New Bitmap(1, 1), g = Graphics.FromImage(schermo)
                               g.CopyFromScreen(riserva.PointToScreen(New Point(riserva.Width \ 2, riserva.Height \ 2)), Point.Empty, New Size(1, 1))
                               Assert.Equal(Color.Magenta.ToArgb(), schermo.GetPixel(0, 0).ToArgb())
                           End Using
                       End Sub)
    End Sub
End Class
