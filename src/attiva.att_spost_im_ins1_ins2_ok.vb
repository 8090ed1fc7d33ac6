' Runs one drag-and-check exercise as a state machine keyed on sotto_es. The first call stores the
' two member lists, the two strip shapes and the picture array, then tags pictures and shows OK.
' Later calls read the last event through memorizza. They either start a drag, move the dragged
' picture, or check the layout when OK is pressed. The grab offset and the dragged index live in
' shared fields between the mousedown in state 2 and the mousemove events in state 3. The check
' accepts only when each area holds exactly its listed pictures.
Imports System.Math

Partial Module attiva

#Region "Spostamento immagini inserimento prima immagine su seconda (solo spostamento)"
    Public Sub att_spost_im_ins1_ins2_ok(Quali1, quali2, scroll)

        'Inizializzazione
        Select Case sotto_es
            Case 1
                FirstAreaMembers = Quali1
                SecondAreaMembers = quali2
                AreaScrollFlag = scroll
                FirstAreaShape = StripLines(1)
                SecondAreaShape = StripLines(2)
                AreaPictures = pt

                MainForm.inizio.Text = "" : MainForm.inizio.Enabled = False
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True : MainForm.OkButton.Focus()

                ' The second tagging loop runs after the first, so a picture listed in both areas
                ' ends up tagged "dentro2".
                For SharedIndex = 0 To UBound(FirstAreaMembers)
                    AreaPictures(FirstAreaMembers(SharedIndex)).Tag = "dentro1"
                Next
                For SharedIndex = 0 To UBound(SecondAreaMembers)
                    AreaPictures(SecondAreaMembers(SharedIndex)).Tag = "dentro2"
                Next

                sotto_es = 2

            Case 2
                Dim ogg, tip As Object
                Dim pref As Object
                Dim x_ As Object
                Dim x1, y1, x2, x3, stp, dentro1, dentro1rif, dentro2rif As Object

                ' Each memorizza call with a single True in a different position returns one field
                ' of the last event: its kind, its type, the picture index and the coordinates.
                ogg = memorizza(, , , , , , , , , , , True)
                tip = memorizza(, , , , , , , , , , , , , True)
                pref = memorizza(, , , , , , , , True)
                x1 = memorizza(, , , , , , , , , True)
                y1 = memorizza(, , , , , , , , , , True)

                If ogg = "im" Then
                    If tip = "mousedown" Then
                        ' Storing the cursor's distance from the picture's corner lets state 3
                        ' move the picture without it jumping to the cursor.
                        AreaGrabOffsetX = Control.MousePosition.X - AreaPictures(pref).Left
                        AreaGrabOffsetY = Control.MousePosition.Y - AreaPictures(pref).Top
                        DraggedAreaIndex = pref
                        AreaPictures(DraggedAreaIndex).BringToFront()
                        sotto_es = 3
                    End If
                End If

                If ogg = "ok" Then

                    ' Counts the visible pictures from index 1. The loops below then scan indices
                    ' 1 to that count.
                    dentro1 = 0
                    For SharedIndex = 1 To UBound(AreaPictures)
                        If AreaPictures(SharedIndex).visible = True Then dentro1 += 1
                    Next

                    ' Tags are written again before each check, since the second area's loop
                    ' overwrites tags shared with the first.
                    For SharedIndex = 0 To UBound(FirstAreaMembers)
                        AreaPictures(FirstAreaMembers(SharedIndex)).Tag = "dentro1"
                    Next

                    ' calc_fuochi's four results are read as two points, (x_(0), x_(1)) and
                    ' (x_(2), x_(3)).
                    x_ = calc_fuochi(FirstAreaShape)
                    For SharedIndex = 1 To dentro1
                        x1 = (AreaPictures(SharedIndex).Left + (AreaPictures(SharedIndex).Width / 2))
                        y1 = (AreaPictures(SharedIndex).Top + (AreaPictures(SharedIndex).Height / 2))
                        x2 = Sqrt(((x1) - x_(0)) ^ 2 + ((y1) - x_(1)) ^ 2)
                        x3 = Sqrt(((x1) - x_(2)) ^ 2 + ((y1) - x_(3)) ^ 2)
                        stp = x2 + x3
                        ' A centre lies inside the ellipse when its distances to the two points
                        ' add up to less than the shape's width. For example, with width 200 and
                        ' points (60,100) and (140,100), the centre (100,100) gives 40+40=80,
                        ' which is inside. The centre (210,100) gives 150+70=220, which is
                        ' outside.
                        If stp < (FirstAreaShape.Width) Then
                            If AreaPictures(SharedIndex).Tag = "dentro1" Then
                                ' dentro1rif starts as Nothing, and late-bound addition treats
                                ' Nothing as 0, so the first hit gives 1.
                                dentro1rif += 1
                            End If
                            If AreaPictures(SharedIndex).Tag <> "dentro1" Then
                                ' Setting -1 marks a picture that does not belong here. It can
                                ' never equal a member count, so the check below fails.
                                dentro1rif = -1
                                Exit For
                            End If
                        End If
                    Next

                    For SharedIndex = 0 To UBound(SecondAreaMembers)
                        AreaPictures(SecondAreaMembers(SharedIndex)).Tag = "dentro2"
                    Next

                    x_ = calc_fuochi(SecondAreaShape)
                    For SharedIndex = 1 To dentro1
                        x1 = (AreaPictures(SharedIndex).Left + (AreaPictures(SharedIndex).Width / 2))
                        y1 = (AreaPictures(SharedIndex).Top + (AreaPictures(SharedIndex).Height / 2))
                        x2 = Sqrt(((x1) - x_(0)) ^ 2 + ((y1) - x_(1)) ^ 2)
                        x3 = Sqrt(((x1) - x_(2)) ^ 2 + ((y1) - x_(3)) ^ 2)
                        stp = x2 + x3
                        ' This is the same ellipse test, made against the second shape and its
                        ' "dentro2" tags.
                        If stp < (SecondAreaShape.Width) Then
                            If AreaPictures(SharedIndex).Tag = "dentro2" Then
                                dentro2rif += 1
                            End If
                            If AreaPictures(SharedIndex).Tag <> "dentro2" Then
                                dentro2rif = -1
                                Exit For
                            End If
                        End If
                    Next

                    ' Each count must equal its list length. For example, a list with UBound 2
                    ' needs exactly 3 tagged pictures inside its ellipse.
                    If dentro1rif <> UBound(FirstAreaMembers) + 1 Or dentro2rif <> UBound(SecondAreaMembers) + 1 Then errore()

                    ' Only when both counts match is esatto called and p_inizio invoked with 4 and
                    ' False.
                    If dentro1rif = UBound(FirstAreaMembers) + 1 And dentro2rif = UBound(SecondAreaMembers) + 1 Then esatto() : p_inizio(4, False)
                End If

            Case 3
                Dim ogg, tip, pref, mx, my, mousex, mousey As Object

                ogg = memorizza(, , , , , , , , , , , True)
                tip = memorizza(, , , , , , , , , , , , , True)
                pref = memorizza(, , , , , , , , True)
                mx = memorizza(, , , , , , , , , True)
                my = memorizza(, , , , , , , , , , True)

                If ogg = "im" Then
                    If tip = "mousemove" Then
                        mousex = AreaPictures(DraggedAreaIndex).Left
                        mousey = AreaPictures(DraggedAreaIndex).Top
                        ' The new position is the cursor minus the stored grab offset, so the grab
                        ' point stays under the cursor.
                        AreaPictures(DraggedAreaIndex).Location = New System.Drawing.Point(CInt(Control.MousePosition.X - AreaGrabOffsetX), CInt(Control.MousePosition.Y - AreaGrabOffsetY))
                    End If
                    If tip = "mouseup" Then
                        ' On mouseup, control returns to state 2, where the next mousedown or OK
                        ' is awaited.
                        sotto_es = 2
                    End If
                End If

            Case 4
                Dim ok As Object
                ok = memorizza(, , , , , , , , , , , True)
                ' In state 4, only an event whose first field is "inizio" ends the exercise
                ' through fine.
                If ok = "inizio" Then
                    fine()
                End If

        End Select

    End Sub
#End Region


End Module
