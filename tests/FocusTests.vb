''' <summary>
''' Invio given to the card that has the focus, through the form's own key processing (as the
''' message loop hands a key down to the focused control), where the form's AcceptButton is OkButton.
''' </summary>
Public Class FocusTests
    Private Shared Sub Invio()
        Dim m = Message.Create(F.ActiveControl.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
        F.ActiveControl.PreProcessMessage(m)
    End Sub

    ''' <summary>
    ''' Screen 12, step 1: a wrong Invio costs val once and leaves the focus in the card, so the
    ''' pupil goes on typing there and a second Invio accepts the answer.
    ''' </summary>
    <Fact>
    Public Sub WrongInvioLeavesTheFocusInTheCard()
        FormThread.Run(Sub()
                           FormThread.Apri(12)
                           Inizio()
                           Assert.Same(t8_t(1), F.ActiveControl)
                           Scrivi(t8_t(1), "zero")
                           Invio()
                           Assert.Equal(100 - CInt(F.val.Text), CInt(F.punti.Text))
                           Assert.Same(t8_t(1), F.ActiveControl)
                           Scrivi(F.ActiveControl, "ecinquedecimi")
                           Invio()
                           Assert.Equal("zeroecinquedecimi", t8_t(1).Text)
                           Assert.Equal("Continua", F.inizio.Text)
                           Assert.Equal(100 - CInt(F.val.Text), CInt(F.punti.Text))
                       End Sub)
    End Sub
End Class
