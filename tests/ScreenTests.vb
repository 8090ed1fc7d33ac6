''' <summary>
''' Walks screen numbers -7 to 60 on the forms' thread, opening each one. For the exercise screens
''' it also presses Inizio and checks that porta_cons has text.
''' </summary>
Public Class ScreenTests
    ''' <summary>
    ''' Every screen from -7 to 60 that entrata dispatches opens, and each exercise screen prepares
    ''' its first step when Inizio is pressed.
    ''' </summary>
    <Fact>
    Public Sub EveryScreenOpens()
        FormThread.Run(Sub()
                           Dim falliti As New List(Of String)
                           Dim f = MathExercises.My.MyProject.Forms.MainForm
                           For n = -7 To 60
                               ' Screen -4 is left out of the walk.
                               If {-4}.Contains(n) Then Continue For
                               Try
                                   FormThread.Apri(n)
                                   ' Only positive numbers are exercise screens with an Inizio
                                   ' button.
                                   If n > 0 Then
                                       Assert.True(f.inizio.Visible, "Inizio")
                                       FormThread.Solleva(f.inizio, "OnClick", EventArgs.Empty)
                                       Assert.NotEqual("", f.porta_cons.Text)
                                   End If
                               Catch ex As Exception
                                   ' Failures are collected rather than thrown, so one broken
                                   ' screen does not hide the others.
                                   falliti.Add(n & ": " & ex.ToString())
                               End Try
                           Next
                           ' Goes back to the menu before the final assert, so a failure still
                           ' leaves the program where the next test expects it.
                           FormThread.Apri(-1)
                           Assert.True(falliti.Count = 0, String.Join(vbLf, falliti))
                       End Sub)
    End Sub
End Class
