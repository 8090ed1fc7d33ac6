Module prep_ass
    ''' <summary>
    ''' Lays out n = UBound(dati2) + 1 rows, all of height alt and spaced by dist_vert, in three
    ''' columns: dati1's text at x with width larg1, an empty grey answer column right after it at x
    ''' + larg1 with width larg2, and dati2's text at x + dist_or.
    ''' </summary>
    Public Sub p_ass_vert_l2_12(ByVal x As Object, ByVal y As Object, ByVal larg1 As Object, ByVal larg2 As Object, ByVal alt As Object, ByVal dist_or As Object, ByVal dist_vert As Object, ByVal car As Object, ByVal dati1 As Object, ByVal dati2 As Object, ByVal sf1 As Object, ByVal sf2 As Object)
        Dim x1 As Object, y1 As Object, num_vert_3 As Object, larg As Object
        num_vert_3 = New Object() {alt}
        larg = New Object() {larg1}
        x1 = ExerciseEngine.calc_posx(x, dist_vert, UBound(dati2) + 1, 1)
        y1 = ExerciseEngine.calc_posy(y, dist_vert, UBound(dati2) + 1, 1)
        prep_la.ApplyLabelLayoutWithText(num_vert_3, larg, dati1, x1, y1, New Font() {New Font("arial", car * HeightScale, FontStyle.Bold)}, New Integer() {2}, New Integer() {1}, sf1, New Color() {Color.Black})
        ' This runs after the first layout, so the first column is built with dati1's real text.
        ' The blanked array then supplies empty cells for the answer column. The loop is bounded
        ' by dati2, so dati1 needs at least as many entries.
        For CurrentIndex = 0 To UBound(dati2)
            dati1(CurrentIndex) = "" ' solo per pulire
        Next
        num_vert_3 = New Object() {alt}
        larg = New Object() {larg2}
        x1 = ExerciseEngine.calc_posx(x + larg1, dist_vert, UBound(dati2) + 1, 1)
        y1 = ExerciseEngine.calc_posy(y, dist_vert, UBound(dati2) + 1, 1)
        ' A fixed DarkGray background, instead of a colour from the caller, is what sets the
        ' answer column apart.
        prep_la.ApplyLabelLayoutWithText(num_vert_3, larg, dati1, x1, y1, New Font() {New Font("arial", car * HeightScale, FontStyle.Bold)}, New Integer() {2}, New Integer() {1}, New Color() {Color.DarkGray}, New Color() {Color.Black})

        num_vert_3 = New Object() {alt}
        larg = New Object() {larg2}
        x1 = ExerciseEngine.calc_posx(x + dist_or, dist_vert, UBound(dati2) + 1, 1)
        y1 = ExerciseEngine.calc_posy(y, dist_vert, UBound(dati2) + 1, 1)
        prep_la.ApplyLabelLayoutWithText(num_vert_3, larg, dati2, x1, y1, New Font() {New Font("arial", car * HeightScale, FontStyle.Bold)}, New Integer() {2}, New Integer() {1}, sf2, New Color() {Color.Black})
        ' Tags the third block of n slots. With 4 rows, indices 9 to 12 get "no".
        For CurrentIndex = 1 To UBound(dati2) + 1
            Line2Cells(((UBound(dati2) + 1) * 2) + CurrentIndex).Tag = "no"
        Next
    End Sub
    ''' <summary>
    ''' Uses the same three-column layout as p_ass_vert_l2_12, except that the second column is the
    ''' pictures in imm, scaled by coeff. The label columns take their row count from dati1 and the
    ''' picture column takes it from imm.
    ''' </summary>
    Public Sub p_ass_vert_im_11(ByVal x As Object, ByVal y As Object, ByVal larg1 As Object, ByVal larg2 As Object, ByVal alt As Object, ByVal dist_or As Object, ByVal dist_vert As Object, ByVal coeff As Object, ByVal car As Object, ByVal dati1 As Object, ByVal imm As Object, ByVal sf1 As Object)
        Dim x1 As Object, y1 As Object, num_vert_3 As Object, larg As Object
        num_vert_3 = New Object() {alt}
        larg = New Object() {larg1}
        x1 = ExerciseEngine.calc_posx(x, dist_vert, UBound(dati1) + 1, 1)
        y1 = ExerciseEngine.calc_posy(y, dist_vert, UBound(dati1) + 1, 1)
        prep_la.ApplyLabelLayoutWithText(num_vert_3, larg, dati1, x1, y1, New Font() {New Font("arial", car * HeightScale, FontStyle.Bold)}, New Integer() {2}, New Integer() {1}, sf1, New Color() {Color.Black})
        ' This clear must come after the first layout. The emptied array becomes the text of the
        ' grey answer column.
        For CurrentIndex = 0 To UBound(dati1)
            dati1(CurrentIndex) = "" ' solo per pulire
        Next

        num_vert_3 = New Object() {alt}
        larg = New Object() {larg2}
        x1 = ExerciseEngine.calc_posx(x + larg1, dist_vert, UBound(dati1) + 1, 1)
        y1 = ExerciseEngine.calc_posy(y, dist_vert, UBound(dati1) + 1, 1)
        prep_la.ApplyLabelLayoutWithText(num_vert_3, larg, dati1, x1, y1, New Font() {New Font("arial", car * HeightScale, FontStyle.Bold)}, New Integer() {2}, New Integer() {1}, New Color() {Color.DarkGray}, New Color() {Color.Black})

        Dim sf(0) As Integer
        x1 = ExerciseEngine.calc_posx(x + dist_or, dist_vert, UBound(imm) + 1, 1)
        ' p_im2 takes y as the pictures' bottom edge, so adding num_vert_3(0), the row height alt,
        ' sets each picture on its row's bottom, level with the label columns.
        y1 = ExerciseEngine.calc_posy(y + num_vert_3(0), dist_vert, UBound(imm) + 1, 1)
        prep_imm.p_im2(x1, y1, imm, New Object() {coeff}, sf)

        ' Tags panel slots 1 to n, with n taken from dati1, not from imm.
        For CurrentIndex = 1 To UBound(dati1) + 1
            pt(CurrentIndex).tag = "no"
        Next
    End Sub
End Module
