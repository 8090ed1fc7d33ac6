''' <summary>
''' Places exercise text boxes taken from fixed slot groups. Each Arrange routine counts the group's
''' boxes that are already visible, takes the next run of slots after them, copies size, position,
''' colours, font and text from parallel arrays onto that run, then shows it, so the next call on
''' the same group continues after these boxes. A property array with the same upper bound as x
''' gives one value per box, and any other length applies its first entry to every box. The wrapper
''' routines build bold Arial fonts and black text before delegating, and every loop shares the
''' module-wide CurrentIndex counter.
''' </summary>
Module prep_tx

      ''' <summary>
      ''' Fills the next free boxes of ResultTable, whose count loop scans indices 1 to 30. The
      ''' number of entries in x sets how many boxes are placed. alt, larg, y, back_c, fore_c, font
      ''' and dati are each either per-box arrays of x's length or arrays whose element 0 is applied
      ''' to all boxes. Every argument must be an array, since UBound is called on each. Unlike most
      ''' sibling routines, this one also enables the boxes, brings them to the front and makes them
      ''' multiline.
      ''' </summary>
      Sub PrepareTable(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            ' p and u are the first and last slot indices of the run to fill, and s counts the
            ' slots that are already visible.
            Dim p, u As Object
            Dim s As Object = 0
            ' CurrentIndex is shared module state rather than a local, so it must be reset here
            ' before counting. After the final loop it is left one past the last slot filled.
            CurrentIndex = 1
            ' Counts visible slots anywhere in 1 to 30. A box made visible by an earlier call, or
            ' shown by other code, counts as occupied whatever its position.
            Do While CurrentIndex <= 30
                  If ResultTable(CurrentIndex).visible = True Then
                        s = s + 1
                  End If

                  CurrentIndex = CurrentIndex + 1
            Loop
            ' With a zero-based x, LBound is 0, so p = s + 1 and u = s + the number of entries in
            ' x. Example: 3 slots already visible and x = {10, 40, 70, 100} give p = 4 and u = 7,
            ' so slots 4 to 7 are filled. The run starts right after the occupied boxes only when
            ' the visible ones are exactly slots 1 to s. Nothing here keeps u within 30.
            p = LBound(x) + 1 + s
            ' An empty x has UBound -1, which makes u = p - 1, so every For loop below runs zero
            ' times and no slot changes.
            u = p + UBound(x)

            ' Per-box case: alt has as many entries as x, so the box at slot CurrentIndex takes
            ' alt(CurrentIndex - p), its offset from the first filled slot. Example: alt(1) = 20
            ' with HeightScale = 1.5 gives slot p + 1 a Height of 30.
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            ' Broadcast case: alt of any other length, shorter or longer, uses only alt(0) for
            ' every box, so alt = {25} with four x entries sets all four heights to 25 *
            ' HeightScale. The two Ifs test opposite conditions, so exactly one of them runs. An
            ' empty alt with a non-empty x also lands here and reads alt(0), which raises
            ' IndexOutOfRangeException.
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            ' Widths follow the same per-box or broadcast rule as heights but are scaled by
            ' rs, the factor also used for Left. Vertical values use HeightScale instead.
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            ' x is always read per box and has no broadcast branch, because its length defines the
            ' run. Example: x(2) = 70 with rs = 2 puts slot p + 2 at Left 140.
            For CurrentIndex = p To u
                  ResultTable(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            ' Top uses y with the height factor HeightScale. A one-entry y places every box on
            ' one row, so y = {12} with HeightScale = 1.5 puts all tops at 18.
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            ' back_c entries go straight to BackColor without scaling, and a one-entry back_c
            ' paints every box the same colour.
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            ' fore_c follows the same rule. The wrapper routines always pass a one-entry array
            ' holding Color.Black, which takes the broadcast branch unless x also has one entry,
            ' and that gives the same result.
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            ' Fonts are not scaled here, because the wrapper routines already fold HeightScale
            ' into the point size when they build each Font.
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).Font = font(0)
                  Next
            End If
            ' Text is set before the boxes are shown, so they appear already filled. A one-entry
            ' dati repeats its text in every box.
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        ResultTable(CurrentIndex).text = dati(0)
                  Next
            End If
            ' Showing the run is also the bookkeeping step: these boxes now count as visible, so
            ' the next call on ResultTable starts after them. Boxes hidden by other code free their
            ' slots for that count.
            For CurrentIndex = p To u
                  ResultTable(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  ResultTable(CurrentIndex).Enabled = True
            Next
            ' BringToFront raises each box above overlapping sibling controls. Because it runs in
            ' slot order, a later box in the run ends up above an earlier one wherever they
            ' overlap.
            For CurrentIndex = p To u
                  ResultTable(CurrentIndex).BringToFront()
            Next
            ' Multiline lets the text wrap across several lines inside the height assigned above.
            For CurrentIndex = p To u
                  ResultTable(CurrentIndex).multiline = True
            Next

      End Sub

      ''' <summary>
      ''' Works like the thirty-box routine but on TextSlotGroup5, counting slots 1 to 10. It makes
      ''' the run visible and multiline but never sets Enabled or calls BringToFront, so the boxes
      ''' keep whatever enabled state and stacking order they already had.
      ''' </summary>
      Sub PrepareLabels5To10(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1


            ' Counting covers slots 1 to 10 only. With 6 visible, an x of five entries gives p = 7
            ' and u = 11, one beyond the range scanned here.
            Do While CurrentIndex <= 10
                  If TextSlotGroup5(CurrentIndex).visible = True Then
                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop


            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup5(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).Font = font(0)
                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup5(CurrentIndex).text = dati(0)
                  Next
            End If
            ' Visible is what marks these slots as taken for the next call on TextSlotGroup5.
            ' Enabled is left untouched.
            For CurrentIndex = p To u
                  TextSlotGroup5(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  TextSlotGroup5(CurrentIndex).multiline = True
            Next


      End Sub

      ''' <summary>
      ''' Variant for TextSlotGroup4, whose count loop scans 40 slots. Besides showing and enabling
      ''' the run, it turns AutoSize off and Multiline on. It is the only routine here that touches
      ''' AutoSize.
      ''' </summary>
      Sub p_t4(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1


            Do While CurrentIndex <= 40
                  If TextSlotGroup4(CurrentIndex).visible = True Then
                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop


            ' Example: 12 of the 40 slots visible and an x of 8 entries give p = 13 and u = 20.
            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup4(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).Font = font(0)
                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup4(CurrentIndex).text = dati(0)
                  Next
            End If
            ' Showing the run marks it as occupied for the next call on TextSlotGroup4, and
            ' enabling it lets the user interact with boxes that were disabled before.
            For CurrentIndex = p To u
                  TextSlotGroup4(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  TextSlotGroup4(CurrentIndex).Enabled = True
            Next
            ' With AutoSize off, a later Font change does not make a TextBox adjust its own
            ' height. This step runs after Height has already been assigned above.
            For CurrentIndex = p To u
                  TextSlotGroup4(CurrentIndex).autosize = False
            Next
            For CurrentIndex = p To u
                  TextSlotGroup4(CurrentIndex).multiline = True
            Next


      End Sub

      ''' <summary>
      ''' Variant for TextSlotGroup2 (slots 1 to 20), which p_t2_7 targets. It shows and enables the
      ''' run but leaves Multiline and stacking order unchanged.
      ''' </summary>
      Sub ArrangeTwentyTextBoxes(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1


            Do While CurrentIndex <= 20
                  If TextSlotGroup2(CurrentIndex).visible = True Then
                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop


            ' Example: no visible boxes and a one-entry x give p = 1 and u = 1. Any one-entry
            ' property array then has UBound 0 like x, so the per-box branches run and read
            ' element 0, the same value the broadcast branch would use.
            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup2(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).Font = font(0)
                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup2(CurrentIndex).text = dati(0)
                  Next
            End If
            ' Visible marks these slots as used for the next count, and Enabled re-enables any of
            ' them that had been disabled.
            For CurrentIndex = p To u
                  TextSlotGroup2(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  TextSlotGroup2(CurrentIndex).Enabled = True
            Next

      End Sub
      Sub p_t6_vecchia(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal color, ByVal car, ByVal font, ByVal grass, ByVal fore_c)

      End Sub

      ''' <summary>
      ''' Variant for TextSlotGroup6 with 10 slots. It ends by making the run visible and multiline
      ''' without touching Enabled, the same finishing steps as the group 5 and group 8 routines.
      ''' </summary>
      Sub ArrangeTenTextBoxesVariantSix(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1


            Do While CurrentIndex <= 10
                  If TextSlotGroup6(CurrentIndex).visible = True Then
                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop


            ' Example: 9 visible and an x of two entries give p = 10 and u = 11, so only the first
            ' of the two targets lies inside the scanned range.
            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup6(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).Font = font(0)
                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup6(CurrentIndex).text = dati(0)
                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup6(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  TextSlotGroup6(CurrentIndex).multiline = True
            Next
      End Sub

      ''' <summary>
      ''' Variant for Table7Cells, scanning 40 slots. Unlike the group 4 routine, it leaves
      ''' AutoSize and Enabled alone and only shows the run and makes it multiline.
      ''' </summary>
      Sub PrepareLabels7(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1


            Do While CurrentIndex <= 40
                  If Table7Cells(CurrentIndex).visible = True Then
                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop


            ' Example: 39 visible and a one-entry x give p = u = 40, the last slot the count loop
            ' scans.
            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            For CurrentIndex = p To u
                  Table7Cells(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).Font = font(0)
                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        Table7Cells(CurrentIndex).text = dati(0)
                  Next
            End If
            ' Visible makes the run count as occupied next time. Enabled is not set, so boxes
            ' disabled elsewhere stay disabled.
            For CurrentIndex = p To u
                  Table7Cells(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  Table7Cells(CurrentIndex).multiline = True
            Next
      End Sub
      ''' <summary>
      ''' Variant for t8_t with ten slots. It has the same finishing steps as the group 5
      ''' and group 6 routines: the run becomes visible and multiline, and Enabled is untouched.
      ''' </summary>
      Sub p_t8(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1


            Do While CurrentIndex <= 10
                  If t8_t(CurrentIndex).visible = True Then
                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop


            ' Example: 0 visible and an x of ten entries give p = 1 and u = 10, filling the whole
            ' group in one call.
            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            For CurrentIndex = p To u
                  t8_t(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).Font = font(0)
                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        t8_t(CurrentIndex).text = dati(0)
                  Next
            End If
            For CurrentIndex = p To u
                  t8_t(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  t8_t(CurrentIndex).multiline = True
            Next

      End Sub

      ''' <summary>
      ''' Single-size form of PrepareTable. Its argument order (alt, larg, x, y, dati,
      ''' car, back_c) differs from the target's, and the call below reorders them. alt, larg, x, y,
      ''' dati and back_c are passed through as received, so they must already be arrays as the
      ''' target expects, while car is a single number.
      ''' </summary>
      Sub p_t_7(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal dati, ByVal car, ByVal back_c)

            Dim alty(0), largy(0), xx(0), yy(0), datix(0), fontx(0), forey(0), back_cc(0) As Object
            alty(0) = alt
            largy(0) = larg
            xx(0) = x
            yy(0) = y
            datix(0) = dati
            back_cc(0) = back_c
            ' Point size is car scaled by HeightScale, the same factor used for heights, so text
            ' grows with the boxes. Example: car = 12 and HeightScale = 1.5 give bold Arial at 18
            ' points.
            fontx(0) = New Font("arial", car * HeightScale, FontStyle.Bold)
            ' Text colour is fixed to black, and the one-entry forey array is broadcast to every
            ' box in the run.
            forey(0) = Color.Black
            ' Arguments go in the target's order: alt, larg, dati, x, y, back_c, fore_c, font. The
            ' font array has one entry, so every box in the run gets the same bold font.
            PrepareTable(alt, larg, dati, x, y, back_c, forey, fontx)

      End Sub
      ''' <summary>
      ''' Works like the single-size form, but car is an array of sizes and one bold Arial font is
      ''' built per entry. If car has as many entries as x, each box gets its own size; otherwise
      ''' every box uses the font built from car(0).
      ''' </summary>
      Sub PrepareLabels7Bis(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal dati, ByVal car, ByVal back_c)

            ' fontx is dimensioned to UBound(car), giving exactly one element per size in car. Its
            ' upper bound therefore matches x's in the callee whenever car and x have the same
            ' length.
            Dim alty(0), largy(0), xx(0), yy(0), datix(0), fontx(UBound(car)), forey(0), back_cc(0) As Object
            ' This loop also uses the shared CurrentIndex, and PrepareTable resets it to
            ' 1 before counting, so the value left here has no effect. Example: car = {10, 14}
            ' with HeightScale = 2 yields fonts of 20 and 28 points.
            For CurrentIndex = 0 To UBound(car)
                  fontx(CurrentIndex) = New Font("arial", car(CurrentIndex) * HeightScale, FontStyle.Bold)
            Next
            alty(0) = alt
            largy(0) = larg
            xx(0) = x
            yy(0) = y
            datix(0) = dati
            back_cc(0) = back_c
            forey(0) = Color.Black
            PrepareTable(alt, larg, dati, x, y, back_c, forey, fontx)

      End Sub
      ''' <summary>
      ''' Builds per-entry bold Arial fonts from car as the thirty-slot font-array form does, but
      ''' delegates to ArrangeTwentyTextBoxesVariantThree. The boxes therefore come from
      ''' TextSlotGroup3, not the TextSlotGroup2 used by p_t2_7. Its
      ''' argument order matches the target's, except that car replaces the fore_c and font pair.
      ''' </summary>
      Sub ArrangeTwentyTextBoxesFromFontArray(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal car)
            Dim fontx(UBound(car)), forey(0) As Object
            For CurrentIndex = 0 To UBound(car)
                  fontx(CurrentIndex) = New Font("arial", car(CurrentIndex) * HeightScale, FontStyle.Bold)
            Next

            ' A one-entry forey is broadcast, so every box gets black text however many fonts car
            ' supplies.
            forey(0) = Color.Black
            ArrangeTwentyTextBoxesVariantThree(alt, larg, dati, x, y, back_c, forey, fontx)

      End Sub

      ''' <summary>
      ''' Single-size form that delegates to ArrangeTwentyTextBoxes on TextSlotGroup2. In this
      ''' signature the width array larg comes before the height array alt, and the call puts them
      ''' back into the target's alt, larg order, so callers must pass widths first.
      ''' </summary>
      Sub p_t2_7(ByVal larg, ByVal alt, ByVal x, ByVal y, ByVal back_c, ByVal dati, ByVal car)
            Dim forey(0), fontx(0) As Object
            forey(0) = Color.Black
            ' Point size is car times HeightScale, so car = 9 with HeightScale = 2 gives
            ' 18-point bold Arial for every box.
            fontx(0) = New Font("arial", car * HeightScale, FontStyle.Bold)
            ArrangeTwentyTextBoxes(alt, larg, dati, x, y, back_c, forey, fontx)

      End Sub

      ''' <summary>
      ''' Variant for TextSlotGroup1 with ten slots. It shows and enables the run but sets neither
      ''' Multiline nor stacking order, matching the group 2 and group 3 routines.
      ''' </summary>
      Sub p_t1_10(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1
            Do While CurrentIndex <= 10
                  If (TextSlotGroup1(CurrentIndex).visible = True) Then

                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop

            ' Example: 4 visible and an x of three entries give p = 5 and u = 7. A three-entry
            ' larg is then used per box, while a one-entry y puts all three boxes on one row.
            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Width = larg(CurrentIndex - p) * rs

                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Width = larg(0) * rs

                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup1(CurrentIndex).Left = x(CurrentIndex - p) * rs

            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale

                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Top = y(0) * HeightScale

                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Font = font(CurrentIndex - p)

                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).Font = font(0)

                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup1(CurrentIndex).text = dati(0)
                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup1(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  TextSlotGroup1(CurrentIndex).Enabled = True
            Next

      End Sub


      ''' <summary>
      ''' Variant for TextSlotGroup3 with twenty slots, called directly or through
      ''' ArrangeTwentyTextBoxesFromFontArray. It shows and enables the run and leaves Multiline
      ''' unchanged.
      ''' </summary>
      Sub ArrangeTwentyTextBoxesVariantThree(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_c, ByVal fore_c, ByVal font)

            Dim p, u As Object
            Dim s As Object = 0
            CurrentIndex = 1


            Do While CurrentIndex <= 20
                  If TextSlotGroup3(CurrentIndex).visible = True Then
                        s = s + 1
                  End If
                  CurrentIndex = CurrentIndex + 1
            Loop


            ' Example: 18 visible and an x of two entries give p = 19 and u = 20, the last two
            ' scanned slots. A font array built from a two-entry car then assigns one font to each
            ' box.
            p = LBound(x) + 1 + s
            u = p + UBound(x)
            If UBound(alt) = UBound(x) Then

                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Height = alt(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(alt) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Height = alt(0) * HeightScale
                  Next
            End If
            If UBound(larg) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Width = larg(CurrentIndex - p) * rs
                  Next
            End If
            If UBound(larg) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Width = larg(0) * rs
                  Next
            End If
            For CurrentIndex = p To u
                  TextSlotGroup3(CurrentIndex).Left = x(CurrentIndex - p) * rs
            Next
            If UBound(y) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Top = y(CurrentIndex - p) * HeightScale
                  Next
            End If
            If UBound(y) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Top = y(0) * HeightScale
                  Next
            End If
            If UBound(back_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).BackColor = back_c(CurrentIndex - p)
                  Next
            End If
            If UBound(back_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).BackColor = back_c(0)
                  Next
            End If
            If UBound(fore_c) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).ForeColor = fore_c(CurrentIndex - p)
                  Next
            End If
            If UBound(fore_c) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).ForeColor = fore_c(0)
                  Next
            End If
            If UBound(font) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Font = font(CurrentIndex - p)
                  Next
            End If
            If UBound(font) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).Font = font(0)
                  Next
            End If
            If UBound(dati) = UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).text = dati(CurrentIndex - p)
                  Next
            End If
            If UBound(dati) <> UBound(x) Then
                  For CurrentIndex = p To u
                        TextSlotGroup3(CurrentIndex).text = dati(0)
                  Next
            End If
            ' Once visible, these slots count toward s on the next call, so repeated calls place
            ' their runs one after another within group 3.
            For CurrentIndex = p To u
                  TextSlotGroup3(CurrentIndex).Visible = True
            Next
            For CurrentIndex = p To u
                  TextSlotGroup3(CurrentIndex).Enabled = True
            Next

      End Sub

End Module
