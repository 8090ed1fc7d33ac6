' Runs three exercise handlers, each a state machine stepped by the shared sotto_es value and
' called again for every event: state 1 prepares the form and OK button, state 2 waits for an
' input read back from memorizza, and state 3 follows a held mouse button. One handler grows or
' shrinks a visible run of pictures, one per 200 ms timer tick while the mouse is held on the
' form, and on OK compares where that run ends with a target. The other two let the user drag
' pictures or l1_t labels tagged "dentro" while keeping the grab offset, and pass OK on to
' memorizza and ritorno. SharedIndex and the Reveal, Movable and Label fields live outside these
' routines and persist between calls.
Partial Module attiva

    ''' <summary>
    ''' Case 1 must run first: it stores num as the target, iniz to fin as the index range and pt as
    ''' the pictures that later clicks, timer ticks and OK act on.
    ''' </summary>
    Sub att_rendi_vis_im_timer_ok(num, iniz, fin)
Dim dato, cosa, tipo, evento
dato = memorizza(, , , , , , , , True)
Select Case sotto_es
Case 1
 RevealTargetCount = num
 RevealFirstIndex = iniz
 RevealLastIndex = fin
 ' -1 means no step has been computed yet; each click recomputes it from which pictures are
 ' visible.
 RevealNextIndex = -1
 RevealPictures = pt

 ' istruzioni per la prima volta ===============================
 MainForm.inizio.Text = ""
 MainForm.inizio.Enabled = False
 MainForm.OkButton.Visible = True
 MainForm.OkButton.Enabled = True
 ' As the AcceptButton, OkButton is also triggered by pressing Enter.
 MainForm.AcceptButton = MainForm.OkButton
 MainForm.OkButton.Focus()
 sotto_es = 2

 ' codice che deve essere eseguito all'attivazione' ============
Case 2
 cosa = memorizza(, , , , , , , , , , , True)
 tipo = memorizza(, , , , , , , True)
 evento = memorizza(, , , , , , , , , , , , , True)

 If cosa = "form" Then
  If evento = "mousedown" Or evento = "dblclick" Then
   ' tipo 1 reveals the next hidden picture and tipo 2 hides the last visible one; any other value
   ' changes nothing but still starts the timer.
   RevealDirection = tipo
   ' RevealNextIndex becomes the first hidden index, which is the next picture to show, and
   ' RevealNextIndex - 1 is the last visible one. If no picture is hidden, it is one past the last
   ' index.
   RevealNextIndex = RevealLastIndex + 1
   For SharedIndex = RevealFirstIndex To RevealLastIndex
    If RevealPictures(SharedIndex).Visible = False Then
     RevealNextIndex = SharedIndex
     Exit For
    End If
   Next SharedIndex
   ' One step is applied at once, so even a quick click changes a picture before the first timer
   ' tick.
   If RevealDirection = 1 Then ' ampliamento
    If RevealNextIndex <= RevealLastIndex Then
     RevealPictures(RevealNextIndex).Visible = True
     RevealNextIndex = RevealNextIndex + 1
    End If
   End If
   If RevealDirection = 2 Then ' riduzione
    If RevealNextIndex > RevealFirstIndex Then
     RevealPictures(RevealNextIndex - 1).Visible = False
     RevealNextIndex = RevealNextIndex - 1
    End If
   End If
   MainForm.esatt.Text = CStr(RevealNextIndex)
   ' The timer repeats the same step every 200 ms in state 3 until mouseup.
   MainForm.timer.Enabled = True
   MainForm.timer.Interval = 200
   sotto_es = 3
  End If
 End If

 If cosa = "ok" Then
  ' num_ar is the index just before the first hidden picture. Example: with iniz = 1 and fin = 9,
  ' if pictures 1 to 4 are visible and 5 is hidden, then num_ar = 4, which must equal num. If all
  ' are visible num_ar = fin, if picture iniz is hidden it is iniz - 1, and if iniz > fin it stays
  ' 0.
  Dim num_ar As Integer = 0 : Dim ok As Boolean = True
  For SharedIndex = RevealFirstIndex To RevealLastIndex
   If RevealPictures(SharedIndex).Visible = False Then
    num_ar = SharedIndex - 1
    Exit For
   End If
   If SharedIndex = RevealLastIndex Then
    num_ar = RevealLastIndex
   End If
  Next SharedIndex
  If num_ar = RevealTargetCount Then ok = True
  If num_ar <> RevealTargetCount Then ok = False
  If ok = True Then
   esatto()
   p_inizio(4, True)
  End If
  ' On an error sotto_es stays 2, so the user can adjust the pictures and press OK again.
  If ok = False Then errore()
 End If
Case 3
 ' in attesa di un evento ======================================
 cosa = memorizza(, , , , , , , , , , , True)
 evento = memorizza(, , , , , , , , , , , , , True)

 ' Each tick moves one more picture in the clicked direction and stops at either end of the range
 ' while the timer keeps running.
 If cosa = "timer" Then
  If RevealDirection = 1 Then ' ampliamento
   If RevealNextIndex <= RevealLastIndex Then
    RevealPictures(RevealNextIndex).Visible = True
    RevealNextIndex = RevealNextIndex + 1
   End If
  End If
  If RevealDirection = 2 Then ' riduzione
   If RevealNextIndex > RevealFirstIndex Then
    RevealPictures(RevealNextIndex - 1).Visible = False
    RevealNextIndex = RevealNextIndex - 1
   End If
  End If
 End If

 If cosa = "form" Then
  If evento = "mouseup" Then
   MainForm.timer.Enabled = False
   sotto_es = 2
  End If
 End If
Case 4
 ' istruzioni per la chiusura =================================
 ' istruzioni da eseguire al cambio di esercizio
 cosa = memorizza(, , , , , , , , , , , True)

 ' Case 4 is not entered from this routine's own states; it only reacts to inizio by calling
 ' fine().
 If cosa = "inizio" Then
  fine()
 End If

End Select

End Sub

    ''' <summary>
    ''' quali holds the indices of pt that may be dragged, and only pictures tagged in Case 1
    ''' respond to mousedown.
    ''' </summary>
    Sub att_spost_im(quali)
Select Case sotto_es
Case 1
 ' istruzioni per la prima volta ===============================
 MovablePictures = pt

 MainForm.inizio.Text = ""
 MainForm.inizio.Enabled = False
 MainForm.OkButton.Visible = True
 MainForm.OkButton.Enabled = True
 MainForm.OkButton.Focus()

 'prende solo quelli che sono dentro
 For SharedIndex = 0 To UBound(quali)
  MovablePictures(quali(SharedIndex)).tag = "dentro"
 Next SharedIndex
 sotto_es = 2

 ' codice che deve essere eseguito all'attivazione' ============
Case 2
 Dim cosa, x, y, evento, id_

 cosa = memorizza(, , , , , , , , , , , True)
 evento = memorizza(, , , , , , , , , , , , , True)
 id_ = memorizza(, , , , , , , , True)
 x = memorizza(, , , , , , , , , True)
 y = memorizza(, , , , , , , , , , True)

 If cosa = "im" Then
  If evento = "mousedown" Then
   If MovablePictures(id_).tag = "dentro" Then
    ' The offset is taken between the screen cursor and the picture's corner. Example: cursor X
    ' 500 and Left 420 give 80, so moving the cursor to 530 puts Left at 450.
    MovableGrabOffsetX = Control.MousePosition.X - MovablePictures(id_).Left
    MovableGrabOffsetY = Control.MousePosition.Y - MovablePictures(id_).top
    DraggedMovableIndex = id_
    MovablePictures(DraggedMovableIndex).BringToFront()
    sotto_es = 3
   End If
  End If
 End If

 If cosa = "ok" Then
  ' This routine has no case for state 4, so after OK every later call does nothing.
  sotto_es = 4
  memorizza(True, , "ok")
  ritorno()
 End If
Case 3
 ' in attesa di un evento ======================================
 Dim cosa, x, y, evento, id_, x_, y_
 cosa = memorizza(, , , , , , , , , , , True)
 evento = memorizza(, , , , , , , , , , , , , True)
 id_ = memorizza(, , , , , , , , True)
 x = memorizza(, , , , , , , , , True)
 y = memorizza(, , , , , , , , , , True)

 If cosa = "im" Then
  If evento = "mousemove" Then
   x_ = MovablePictures(DraggedMovableIndex).Left
   y_ = MovablePictures(DraggedMovableIndex).Top
   ' The picture grabbed in state 2 is moved, whatever id_ the event carries.
   MovablePictures(DraggedMovableIndex).location = New Point(Control.MousePosition.X - MovableGrabOffsetX, Control.MousePosition.Y - MovableGrabOffsetY)
  End If
 End If

 If cosa = "im" Then
  If evento = "mouseup" Then
   sotto_es = 2
  End If
 End If

End Select

End Sub

    ''' <summary>
    ''' The same drag logic as att_spost_im is applied to l1_t labels with "l1" events, using
    ''' separate offsets and a separate dragged index.
    ''' </summary>
    Sub att_spost_l1(quali)
Select Case sotto_es
Case 1
 ' istruzioni per la prima volta ===============================

 MainForm.inizio.Text = ""
 MainForm.inizio.Enabled = False
 MainForm.OkButton.Visible = True
 MainForm.OkButton.Enabled = True
 MainForm.OkButton.Focus()

 'prende solo quelli che sono dentro
 For SharedIndex = 0 To UBound(quali)
  l1_t(quali(SharedIndex)).Tag = "dentro"
 Next SharedIndex
 sotto_es = 2

 ' codice che deve essere eseguito all'attivazione' ============
Case 2
 Dim cosa, x, y, evento, id_

 cosa = memorizza(, , , , , , , , , , , True)
 evento = memorizza(, , , , , , , , , , , , , True)
 id_ = memorizza(, , , , , , , , True)
 x = memorizza(, , , , , , , , , True)
 y = memorizza(, , , , , , , , , , True)

 If cosa = "l1" Then
  If evento = "mousedown" Then
   If l1_t(id_).Tag = "dentro" Then
    LabelGrabOffsetX = Control.MousePosition.X - l1_t(id_).Left
    LabelGrabOffsetY = Control.MousePosition.Y - l1_t(id_).top
    DraggedLabelIndex = id_
    l1_t(DraggedLabelIndex).BringToFront()
    sotto_es = 3
   End If
  End If
 End If

 If cosa = "ok" Then
  sotto_es = 4
  memorizza(True, , "ok")
  ritorno()
 End If
Case 3
 ' in attesa di un evento ======================================
 Dim cosa, x, y, evento, id_, x_, y_
 cosa = memorizza(, , , , , , , , , , , True)
 evento = memorizza(, , , , , , , , , , , , , True)
 id_ = memorizza(, , , , , , , , True)
 x = memorizza(, , , , , , , , , True)
 y = memorizza(, , , , , , , , , , True)

 If cosa = "l1" Then
  If evento = "mousemove" Then
   x_ = l1_t(DraggedLabelIndex).Left
   y_ = l1_t(DraggedLabelIndex).Top
   ' The label grabbed in state 2 is moved, keeping the offset recorded at mousedown.
   l1_t(DraggedLabelIndex).location = New Point(Control.MousePosition.X - LabelGrabOffsetX, Control.MousePosition.Y - LabelGrabOffsetY)
  End If
 End If

 If cosa = "l1" Then
  If evento = "mouseup" Then
   sotto_es = 2
  End If
 End If
End Select

End Sub

End Module
