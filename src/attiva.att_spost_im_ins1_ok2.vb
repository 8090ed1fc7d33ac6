' Runs a drag-and-drop exercise as a state machine on sotto_es, and is called once for each
' recorded event. Step 1 stores the arguments in module fields, tags the chosen pictures "dentro"
' and enables the OK button. In step 2, a mouse-down on a tagged picture records the grab offset
' and moves to step 3. Step 3 makes the picture follow the mouse until mouse-up returns to step 2.
' Pressing OK tests which picture centres lie inside the ellipse in EllipseShape and calls esatto
' or errore. Step 4 calls fine when memorizza reports "inizio".
Partial Module attiva
    Public Sub att_spost_im_ins1_ok2(quali, quanti, contr_elliss, scroll)
        Select Case sotto_es
            Case 1
                EllipseMembers = quali 'oggetti da spostare 
                EllipseExpectedCount = quanti 'quanti di quelli da trovare
                EllipseScrollFlag = scroll
                ' contr_elliss is an index into StripLines, and the shape found there defines the
                ' target ellipse used by the OK check.
                EllipseShape = StripLines(CInt(contr_elliss))
                EllipsePictures = pt
                MainForm.inizio.Text = ""
                MainForm.inizio.Enabled = False
                MainForm.OkButton.Visible = True
                MainForm.OkButton.Enabled = True
                MainForm.OkButton.Focus()
                Dim uam As Integer = UBound(quali) 'fa in modo che la prop sia marcata 
                SharedIndex = 0
                While SharedIndex <= uam
                    ' Membership is kept in each picture's tag, so later steps read the tag rather
                    ' than EllipseMembers.
                    EllipsePictures(quali(SharedIndex)).tag = "dentro"
                    SharedIndex += 1
                End While
                sotto_es = 2

            Case 2

                ' Each memorizza call passes True in a different slot, and each result is used as
                ' one part of the last event: object kind, mouse action or picture index.
                Dim o1 = memorizza(, , , , , , , , , , , True)
                Dim mo = memorizza(, , , , , , , , , , , , , True)
                Dim ssx = memorizza(, , , , , , , , True)
                Dim sdx = memorizza(, , , , , , , , , True)
                Dim posi = memorizza(, , , , , , , , , , True)


                If o1 = "im" Then
                    If mo = "mousedown" Then
                        ' Only tagged pictures can be grabbed, so a mouse-down on any other
                        ' picture leaves the step unchanged.
                        If EllipsePictures(ssx).tag = "dentro" Then
                            ' The offset between the cursor and the picture's corner keeps the
                            ' grabbed point under the cursor while step 3 moves the picture.
                            EllipseGrabOffsetX = Control.MousePosition.X - EllipsePictures(ssx).Left
                            EllipseGrabOffsetY = Control.MousePosition.Y - EllipsePictures(ssx).Top
                            DraggedEllipseIndex = ssx
                            EllipsePictures(DraggedEllipseIndex).BringToFront()

                            sotto_es = 3
                        End If
                    End If
                End If
                'controllo della posizione relativa
                If o1 = "ok" Then
                    Dim xw = calc_fuochi(EllipseShape)

                    ' Only pictures 1 up to the index stored last in EllipseMembers are tested, so
                    ' that entry must be the highest one to check.
                    Dim u As Integer = CInt(EllipseMembers(UBound(EllipseMembers)))
                    SharedIndex = 1
                    Dim giusto = 0
                    While SharedIndex <= u
                        Dim xa = (EllipsePictures(SharedIndex).Left) + (EllipsePictures(SharedIndex).Width / 2)
                        Dim ya = (EllipsePictures(SharedIndex).Top) + (EllipsePictures(SharedIndex).Height / 2)
                        ' xw is read as two points, (xw(0), xw(1)) and (xw(2), xw(3)), used as the
                        ' foci.
                        Dim f1x = Math.Sqrt(CDbl((xa - xw(0)) ^ 2 + (ya - xw(1)) ^ 2))
                        Dim f2x = Math.Sqrt(CDbl((xa - xw(2)) ^ 2 + (ya - xw(3)) ^ 2))
                        Dim somma = f1x + f2x
                        ' A centre counts as inside when its two focus distances add up to less
                        ' than the width. For foci (40,50) and (160,50), width 200 and centre
                        ' (100,50), the sum is 60+60=120, so it is inside.
                        If somma < EllipseShape.Width Then
                            If EllipsePictures(SharedIndex).tag = "dentro" Then giusto += 1


                            If EllipsePictures(SharedIndex).tag <> "dentro" Then
                                ' An untagged picture inside makes the answer wrong, and -1 also
                                ' ends the loop early.
                                giusto = -1
                                Exit While
                            End If

                        End If
                        SharedIndex += 1
                    End While
                    If giusto <> EllipseExpectedCount Then errore()
                    ' The answer is correct only when the number of tagged pictures inside equals
                    ' the expected count.
                    If giusto = EllipseExpectedCount Then esatto() : p_inizio(4, EllipseScrollFlag)
                End If


            Case 3


                Dim o1 = memorizza(, , , , , , , , , , , True)
                Dim mo = memorizza(, , , , , , , , , , , , , True)
                Dim ssx = memorizza(, , , , , , , , True)
                Dim sdx = memorizza(, , , , , , , , , True)
                Dim posi = memorizza(, , , , , , , , , , True)


                If o1 = "im" Then
                    If mo = "mousemove" Then
                        Dim valx = EllipsePictures(DraggedEllipseIndex).Left
                        Dim valy = EllipsePictures(DraggedEllipseIndex).Top
                        EllipsePictures(DraggedEllipseIndex).location = New Point(CInt(Control.MousePosition.X - EllipseGrabOffsetX), CInt(Control.MousePosition.Y - EllipseGrabOffsetY))
                    End If
                End If

                If o1 = "im" Then
                    If mo = "mouseup" Then
                        ' Mouse-up leaves the picture where it is and waits for the next grab or
                        ' for OK.
                        sotto_es = 2
                    End If
                End If


            Case 4 'pulsante ok
                Dim ok = memorizza(, , , , , , , , , , , True)
                If ok = "inizio" Then fine()

        End Select
    End Sub


End Module
