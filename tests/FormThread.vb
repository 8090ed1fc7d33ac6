''' <summary>
''' The program's forms live on one thread, as they do when it runs: every test hands its work to
''' that thread. Start opens the program once, as its start does (MainForm shown, so its Load runs
''' entrata.partenza), in the folder that holds spieg.rtf.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Module FormThread
    Private ReadOnly lavori As New Collections.Concurrent.BlockingCollection(Of Action)
    Private filo As Threading.Thread

    Sub Run(lavoro As Action)
        SyncLock lavori
            If filo Is Nothing Then
                filo = New Threading.Thread(Sub()
                                                For Each a In lavori.GetConsumingEnumerable()
                                                    a()
                                                Next
                                            End Sub)
                filo.SetApartmentState(Threading.ApartmentState.STA)
                filo.IsBackground = True
                filo.Start()
            End If
        End SyncLock
        Dim errore As Exception = Nothing
        Dim fatto As New Threading.ManualResetEventSlim()
        lavori.Add(Sub()
                       Try
                           Start()
                           lavoro()
                           Application.DoEvents()
                       Catch ex As Exception
                           errore = ex
                       Finally
                           ' Every test ends on the menu, where the program starts.
                           If n_intervento <> -1 Then Apri(-1)
                           fatto.Set()
                       End Try
                   End Sub)
        fatto.Wait()
        If errore IsNot Nothing Then Throw New Exception(errore.ToString())
    End Sub

    Private Sub Start()
        If MathExercises.My.MyProject.Forms.MainForm.Visible Then Exit Sub
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        MathExercises.My.MyProject.Forms.MainForm.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A press of the mouse button on a control, raised on the control itself so that the
    ''' program's own handler reports it to the engine. No messages are pumped here, so a timer
    ''' (temporizz2 rewrites esatt 200 ms after an answer) cannot change the screen mid-test.
    ''' </summary>
    Sub Premi(ctl As Control, Optional tasto As MouseButtons = MouseButtons.Left, Optional evento As String = "OnMouseDown")
        Solleva(ctl, evento, New MouseEventArgs(tasto, 1, 2, 2, 0))
    End Sub

    Sub Solleva(ctl As Control, evento As String, e As EventArgs)
        GetType(Control).GetMethod(evento, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    ''' <summary>
    ''' Opens screen n as the program does: everything cleared, n_intervento set, entrata.comincia.
    ''' </summary>
    Sub Apri(n As Integer)
        ExerciseEngine.scarica_tutto()
        n_intervento = n
        entrata.comincia()
    End Sub

    ReadOnly Property F As MathExercises.MainForm
        Get
            Return MathExercises.My.MyProject.Forms.MainForm
        End Get
    End Property

    Sub Inizio()
        Solleva(F.inizio, "OnClick", EventArgs.Empty)
    End Sub

    Sub Ok()
        Solleva(F.OkButton, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Types testo into a text box, one key press at a time, as the pupil does.
    ''' </summary>
    Sub Scrivi(casella As Control, testo As String)
        For Each ch In testo
            Solleva(casella, "OnKeyPress", New KeyPressEventArgs(ch))
        Next
    End Sub
End Module
