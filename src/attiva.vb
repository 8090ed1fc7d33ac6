' Runs a drag-and-drop placement exercise as a state machine keyed on the shared sotto_es value.
' State 1 takes the target layout and the cell array, state 2 waits for a press on an unplaced
' tile, state 3 follows the drag and judges the drop, and state 4 waits for a click on the start
' control to finish. Tiles sit in the third band of the cell array and their targets in the second
' band, each band as long as the layout array. When every tile is tagged as placed, p_inizio(4,
' True) is called; otherwise control returns to state 2 for the next drag.
Imports System.Math

Partial Module attiva
    ''' <summary>
    ''' Indexed by a tile's zero-based position in the third band; each entry gives its target's
    ''' offset in the second band. Its length n sets the size of every band.
    ''' </summary>
    Private TileLayout As Object
    ''' <summary>
    ''' Cell index of the tile being dragged, set on mousedown and used by mousemove to move that
    ''' same tile.
    ''' </summary>
    Private DraggedIndex As Object
    Private TileControls As Object
    ''' <summary>
    ''' Where the dragged tile started, so a wrong drop can put it back.
    ''' </summary>
    Private OriginalLeft As Object
    Private OriginalTop As Object
    ''' <summary>
    ''' Cursor-to-corner distance at press time, subtracted on every move so the tile does not jump
    ''' to the cursor.
    ''' </summary>
    Private GrabOffsetX As Object
    Private GrabOffsetY As Object
    Private PieceSlots As Object
    Private DraggedPieceIndex As Object
    Private PiecePictures As Object
    Private PieceStartLeft As Object
    Private PieceStartTop As Object
    Private PieceScrollFlag As Object
    Private PieceGrabOffsetX As Object
    Private PieceGrabOffsetY As Object
    Private TypingAnswers As Object
    Private TypingBoxes As Object
    Private TypingBoxesDone As Object
    Private TypingPrefillLengths As Object
    Private TypingKeys As Object
    Private TypingSecondsLeft As Object
    Private SumAnswers As Object
    Private SumBoxes As Object
    Private SumAnswersDone As Object
    Private SumPrefillLengths As Object
    Private SumKeys As Object
    Private SumSecondsLeft As Object
    Private DigitsToType As Object
    Private DigitCellNumbers As Object
    Private DigitCells As Object
    Private DigitsTyped As Object
    Private GuideLinesShown As Object
    Private GuideLineBase As Object
    Private GuideLineTriggers As Object
    Private HintTriggers As Object
    Private HintTexts As Object
    Private HintsShown As Object
    Private OvalMembers As Object
    Private DraggedOvalIndex As Object
    Private OvalPictures As Object
    Private OvalShape As Object
    Private OvalGrabOffsetX As Object
    Private OvalGrabOffsetY As Object
    Private EllipseMembers As Object
    Private EllipseExpectedCount As Object
    Private DraggedEllipseIndex As Object
    Private EllipsePictures As Object
    Private EllipseShape As Object
    Private EllipseScrollFlag As Object
    Private EllipseGrabOffsetX As Object
    Private EllipseGrabOffsetY As Object
    Private FirstAreaMembers As Object
    Private SecondAreaMembers As Object
    Private DraggedAreaIndex As Object
    Private AreaPictures As Object
    Private FirstAreaShape As Object
    Private SecondAreaShape As Object
    Private AreaScrollFlag As Object
    Private AreaGrabOffsetX As Object
    Private AreaGrabOffsetY As Object
    Private FirstGroupMembers As Object
    Private SecondGroupMembers As Object
    Private DraggedCardIndex As Object
    Private CardLabels As Object
    Private FirstGroupShape As Object
    Private SecondGroupShape As Object
    Private CardScrollFlag As Object
    Private CardGrabOffsetX As Object
    Private CardGrabOffsetY As Object
    Private RevealTargetCount As Object
    Private RevealFirstIndex As Object
    Private RevealLastIndex As Object
    Private RevealPictures As Object
    Private RevealDirection As Object
    Private RevealNextIndex As Object
    Private DraggedMovableIndex As Object
    Private MovablePictures As Object
    Private MovableGrabOffsetX As Object
    Private MovableGrabOffsetY As Object
    Private DraggedLabelIndex As Object
    Private LabelGrabOffsetX As Object
    Private LabelGrabOffsetY As Object

    ''' <summary>
    ''' Receives every event of the exercise, and acts on it according to the current sotto_es
    ''' state.
    ''' </summary>
    Public Sub HandleLevelTwoEvent(ByVal pos)
        Select Case sotto_es
            Case 1
                ' The first call passes the layout rather than an event, and moves the machine to
                ' state 2 so that later calls read events.
                TileLayout = pos
                TileControls = Line2Cells
                MainForm.inizio.Text = ""
                ' The start control is blanked and disabled while the tiles are in play; state 4
                ' waits for a click on it.
                MainForm.inizio.Enabled = False
                sotto_es = 2
            Case 2
                ' Name, event type and cell index of the current event are read back through
                ' memorizza; each value is chosen by which optional argument is set to True.
                Dim nome As Object = memorizza(, , , , , , , , , , , True)
                Dim evento As Object = memorizza(, , , , , , , , , , , , , True)
                Dim indice As Object = memorizza(, , , , , , , , True)
                Dim valore2 As Object = memorizza(, , , , , , , , , True)
                Dim valore3 As Object = memorizza(, , , , , , , , , , True)
                If nome = "l2" Then
                    If evento = "mousedown" Then
                        ' With n tiles, only indices from 2n+1 to 3n, the third band, are
                        ' draggable. For example, with n = 4 that is cells 9 to 12.
                        If indice <= (UBound(TileLayout) + 1) * 3 Then
                            If indice > (UBound(TileLayout) + 1) * 2 Then
                                ' Only tiles still tagged "no" can be picked up; a placed tile is
                                ' tagged "si" and stays fixed.
                                If TileControls(indice).tag = "no" Then
                                    GrabOffsetX = Control.MousePosition.X - TileControls(indice).Left
                                    GrabOffsetY = Control.MousePosition.Y - TileControls(indice).top
                                    DraggedIndex = indice
                                    OriginalLeft = TileControls(indice).Left
                                    OriginalTop = TileControls(indice).Top
                                    ' Raising the tile keeps it drawn above the other cells while
                                    ' it moves.
                                    TileControls(DraggedIndex).BringToFront()
                                    ' State 3 then takes both the mousemove and the mouseup
                                    ' events.
                                    sotto_es = 3
                                End If
                            End If
                        End If
                    End If
                End If
            Case 3
                Dim nome As Object = memorizza(, , , , , , , , , , , True)
                Dim evento As Object = memorizza(, , , , , , , , , , , , , True)
                Dim indice As Object = memorizza(, , , , , , , , True)
                Dim valore2 As Object = memorizza(, , , , , , , , , True)
                Dim valore3 As Object = memorizza(, , , , , , , , , , True)
                If nome = "l2" Then
                    If evento = "mousemove" Then
                        If indice <= (UBound(TileLayout) + 1) * 3 Then
                            If indice > (UBound(TileLayout) + 1) * 2 Then
                                ' The tile is placed so the cursor keeps the grab offset measured
                                ' at mousedown.
                                TileControls(DraggedIndex).location = New System.Drawing.Point(Control.MousePosition.X - GrabOffsetX, Control.MousePosition.Y - GrabOffsetY)
                            End If
                        End If
                    End If
                End If
                If nome = "l2" Then
                    If evento = "mouseup" Then
                        If indice <= (UBound(TileLayout) + 1) * 3 Then
                            If indice > (UBound(TileLayout) + 1) * 2 Then
                                Dim senzamemo As Object = False
                                Dim senzamemo2 As Object = False
                                Dim senzamemo3 As Object = False
                                ' The drop counts as correct if the tile is within a third of the
                                ' cell's size on each axis. For example, a 60-pixel-wide cell
                                ' allows 20 pixels of error horizontally.
                                Dim dx As Object = Line2Cells(indice).Width / 3
                                Dim dy As Object = Line2Cells(indice).Height / 3
                                ' ponte is the tile's one-based position in its band, and the
                                ' target's cell is n past the layout entry. For example, with n =
                                ' 4 and indice 10, ponte is 2, and if TileLayout(1) is 3, pv2 is
                                ' 7.
                                Dim ponte As Object = indice - (UBound(TileLayout) + 1) * 2
                                Dim pv1 As Object = TileLayout(ponte - 1)
                                Dim pv2 As Object = pv1 + ((UBound(TileLayout) + 1) * 1)
                                If Abs(TileControls(indice).Left - TileControls(pv2).Left) <= dx Then
                                    senzamemo = True
                                End If
                                If Abs(TileControls(indice).Left - TileControls(pv2).Left) > dx Then
                                    senzamemo = False
                                End If
                                If Abs(TileControls(indice).Top - TileControls(pv2).Top) <= dy Then
                                    senzamemo2 = True
                                End If
                                If Abs(TileControls(indice).Top - TileControls(pv2).Top) > dy Then
                                    senzamemo2 = False
                                End If
                                ' Both axes must be within tolerance; a miss on either one fails
                                ' the drop.
                                If senzamemo = True And senzamemo2 = True Then
                                    senzamemo3 = True
                                End If
                                If senzamemo3 = False Then
                                    ' A wrong drop sends the tile back to where the drag began and
                                    ' calls errore.
                                    TileControls(indice).location = New System.Drawing.Point(OriginalLeft, OriginalTop)
                                    errore()
                                End If
                                If senzamemo3 = True Then
                                    ' A correct drop snaps the tile exactly onto its target and
                                    ' tags it "si", so state 2 will not pick it up again.
                                    TileControls(indice).location = New System.Drawing.Point(TileControls(pv2).Left, TileControls(pv2).Top)
                                    TileControls(indice).tag = "si"
                                    esatto()
                                End If
                                ' Every third-band tile is counted after each drop, so a wrong
                                ' drop also checks whether the exercise is complete.
                                Dim cont As Object = 0
                                For SharedIndex = 1 To UBound(TileLayout) + 1
                                    If TileControls((UBound(TileLayout) + 1) * 2 + SharedIndex).tag = "si" Then
                                        cont = cont + 1
                                    End If
                                Next SharedIndex
                                ' With tiles still unplaced, the machine goes back to waiting for
                                ' the next press.
                                If cont <> UBound(TileLayout) + 1 Then sotto_es = 2
                                If cont = UBound(TileLayout) + 1 Then p_inizio(4, True)
                            End If
                        End If
                    End If
                End If
            Case 4
                Dim nome As Object = memorizza(, , , , , , , , , , , True)
                ' After completion, a click on the start control ends the exercise through fine.
                If nome = "inizio" Then
                    fine()
                End If
        End Select
    End Sub
End Module
