' Runs a drag-and-drop placement exercise as a step machine held in sotto_es. Step 1 stores the
' slot table and piece pictures, step 2 waits for a press on an unplaced piece, and step 3 drags
' that piece. On release, step 3 either snaps the piece into its target cell or sends it back to
' where it started. Event details come from ExerciseEngine.memorizza calls, each with a different
' argument set to True. When every piece is tagged "si", p_inizio is called with 4, and step 4
' calls ExerciseEngine.fine once memorizza reports "inizio".
Partial Module attiva

   ''' <summary>
   ''' pos and scroll are read only on step 1, which keeps them in module state for all later calls.
   ''' </summary>
   Public Sub HandleInput(pos As Object, scroll As Object)
      Dim s1, s2, s3, s4, s5, s6, s7, s8, s9, s10, ck_no, ck_si, ck_dentro_s, ck_dentro_i
      Select Case sotto_es
         Case 1
            PieceScrollFlag = scroll
            PieceSlots = pos
            PiecePictures = pt
            MainForm.inizio.Text = "" : MainForm.inizio.Enabled = False
            sotto_es = 2
         Case 2
            'primo clic (?)
            s1 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            s2 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
            s3 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            s4 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            s5 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            ' Only a mousedown on a piece tagged "no" (not yet placed) starts a drag; any other
            ' event leaves the step at 2.
            If s1 = "im" Then
               If s2 = "mousedown" Then
                  If PiecePictures(s3).tag = "no" Then
                     ' The cursor-to-corner offset keeps the grabbed point under the cursor while
                     ' moving, and the start position is kept for snapping back on a miss.
                     PieceGrabOffsetX = Control.MousePosition.X - PiecePictures(s3).Left
                     PieceGrabOffsetY = Control.MousePosition.Y - PiecePictures(s3).top
                     DraggedPieceIndex = s3
                     PieceStartLeft = PiecePictures(s3).Left
                     PieceStartTop = PiecePictures(s3).Top
                     PiecePictures(DraggedPieceIndex).BringToFront()
                     sotto_es = 3
                  End If
               End If
            End If

         Case 3
            '2 clic
            s6 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            s7 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
            s8 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            s9 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            s10 = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            If s6 = "im" Then
               If s7 = "mousemove" Then
                  ' The piece follows the screen cursor minus the grab offset, so a grab 15,10
                  ' inside the piece stays 15,10 inside it.
                  PiecePictures(DraggedPieceIndex).location = New Point(Control.MousePosition.X - PieceGrabOffsetX, Control.MousePosition.Y - PieceGrabOffsetY)

               End If
            End If

            If s6 = "im" Then
               If s7 = "mouseup" Then
                  Dim inblocco As Object = False
                  ' Pieces are numbered from 1 while PieceSlots starts at 0, hence the minus
                  ' one.
                  ck_no = PieceSlots(s8 - 1)
                  ' The target cell lies one full piece count further on; with 3 pieces and
                  ' PieceSlots(0) = 2, the cell is 5.
                  ck_si = ck_no + (UBound(PieceSlots) + 1) * 1
                  ' ck_h is the vertical slack between cell and piece: a cell at Top 100, height
                  ' 60 and a piece 40 high give 20, so the drop counts only if the piece's Top is
                  ' strictly between 100 and 120; horizontal position is not checked.
                  Dim ck_h = Line2Cells(ck_si).Height - PiecePictures(s8).Height
                  If PiecePictures(s8).Top > Line2Cells(ck_si).Top Then ck_dentro_s = True
                  If PiecePictures(s8).Top < Line2Cells(ck_si).Top + ck_h Then ck_dentro_i = True
                  If ck_dentro_s = True And ck_dentro_i = True Then inblocco = True
                  ' On a miss the piece returns to its mousedown position and keeps tag "no", so
                  ' it can be dragged again.
                  If inblocco = False Then
                     PiecePictures(s8).location = New Point(PieceStartLeft, PieceStartTop)
                     ExerciseEngine.errore()
                  End If
                  If inblocco = True Then
                     ' The piece is aligned to the cell's left edge and centred vertically, giving
                     ' Top 110 in the example above; hiding the cell and tagging "si" stops it
                     ' being picked up again in step 2.
                     PiecePictures(s8).location = New Point(Line2Cells(ck_si).Left, Line2Cells(ck_si).Top + ((Line2Cells(ck_si).Height - PiecePictures(s8).Height) / 2))
                     Line2Cells(ck_si).Visible = False
                     PiecePictures(s8).tag = "si"
                     ExerciseEngine.esatto()
                  End If

                  Dim ck_num As Object = 0
                  ' Counts placed pieces over indexes 1 to the slot count, matching the one-based
                  ' piece numbering.
                  For SharedIndex = 1 To UBound(PieceSlots) + 1
                     If PiecePictures(SharedIndex).tag = "si" Then ck_num += 1
                  Next
                  ' A miss also lands here, so while any piece is unplaced the machine goes back
                  ' to waiting for a press.
                  If ck_num <> UBound(PieceSlots) + 1 Then
                     sotto_es = 2
                  End If
                  If ck_num = UBound(PieceSlots) + 1 Then
                     p_inizio(4, PieceScrollFlag)
                  End If
               End If
            End If

         Case 4
            ' Step 4 reacts only when this value is "inizio"; other events are ignored.
            Dim f_es = ExerciseEngine.memorizza(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            If f_es = "inizio" Then ExerciseEngine.fine()

      End Select

   End Sub

End Module
