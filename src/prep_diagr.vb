''' <summary>
''' Computes label layouts for four fixed diagram shapes and passes each one to PrepareLabels7. Each
''' Sub takes an origin in x and y and a scale factor coeff. It multiplies fixed offsets by coeff to
''' place 7 or 10 labels, and gives every label one of two sizes. It then sends index-aligned width,
''' height and position arrays, together with a single colour, a black text colour and a bold Arial
''' font sized car * HeightScale, to PrepareLabels7. On entry x and y are scalar origins; they are
''' later replaced by position arrays.
''' </summary>
Module prep_diagr
    ''' <summary>
    ''' Places seven labels. For example, with x = 10 and coeff = 2, x2 is 10 + 104 * 2 = 218.
    ''' </summary>
    Public Sub p_diagr1(x, y, coeff, color_a, dati, car)
        Dim xr1 = x
        Dim c1 = coeff
        Dim yr1 = y
        Dim x1 = xr1
        ' Labels 3 and 7 share the x offset 151, and labels 1 and 3 both sit on the origin row.
        Dim x2 = xr1 + 104 * c1
        Dim x3 = xr1 + 151 * c1
        Dim x4 = xr1 + 76 * c1
        Dim x5 = xr1 + 178 * c1
        Dim x6 = xr1 + 226 * c1
        Dim x7 = xr1 + 151 * c1
        Dim y1 = yr1
        Dim y2 = yr1 + 41 * c1
        Dim y3 = yr1
        Dim y4 = yr1 + 85 * c1
        Dim y5 = yr1 + 123 * c1
        Dim y6 = yr1 + 83 * c1
        Dim y7 = yr1 + 167 * c1


        ' There are two label sizes. At coeff = 1 a wide label is 77 by 29 and a narrow one is 22
        ' by 28.
        Dim dx = 77 * coeff
        Dim dx1 = 22 * coeff
        Dim dy = 29 * coeff
        Dim dy1 = 28 * coeff
        Dim dati_alfa(0) As Color
        Dim font_alfa(0) As Font
        dati_alfa(0) = Color.Black
        ' The Font constructor throws ArgumentException when car * HeightScale is not a positive
        ' finite size.
        font_alfa(0) = New Font("arial", car * HeightScale, FontStyle.Bold)
        ' w and h line up index by index with the x and y arrays built below, so label i is w(i)
        ' by h(i). Entries 1 and 4 are narrow.
        Dim w(6)
        Dim h(6)
        w(0) = dx
        w(1) = dx1
        w(2) = dx
        w(3) = dx
        w(4) = dx1
        w(5) = dx
        w(6) = dx
        h(0) = dy
        h(1) = dy1
        h(2) = dy
        h(3) = dy
        h(4) = dy1
        h(5) = dy
        h(6) = dy
        ' The origin was already copied into xr1 and yr1, so overwriting x and y with the position
        ' arrays is safe only after every offset has been computed. Because the parameters are
        ' ByVal, the caller's variables keep their values.
        x = New Object() {x1, x2, x3, x4, x5, x6, x7}


        y = New Object() {y1, y2, y3, y4, y5, y6, y7}
        ' alfa, dati_alfa and font_alfa each hold a single element: one fill colour, black text
        ' and one font.
        Dim alfa(0)
        alfa(0) = color_a
        dati = dati
        PrepareLabels7(h, w, dati, x, y, alfa, dati_alfa, font_alfa)

    End Sub
    ''' <summary>
    ''' Uses the same seven-label layout as p_diagr1, except that labels 5 to 7 sit at or left of
    ''' the origin. x7 is offset by an unscaled 1. For example, with x = 100 and coeff = 2, x6 = 48
    ''' and x7 = 99.
    ''' </summary>
    Public Sub p_diagr2(x, y, coeff, color_a, dati, car)
        Dim xr1 = x
        Dim c1 = coeff
        Dim yr1 = y
        Dim x1 = xr1
        Dim x2 = xr1 + 104 * c1
        Dim x3 = xr1 + 151 * c1
        Dim x4 = xr1 + 76 * c1
        Dim x5 = xr1 + 28 * c1
        Dim x6 = xr1 - 76 * c1
        Dim x7 = xr1 - 1
        Dim y1 = yr1
        Dim y2 = yr1 + 41 * c1
        Dim y3 = yr1
        Dim y4 = yr1 + 85 * c1
        Dim y5 = yr1 + 123 * c1
        Dim y6 = yr1 + 85 * c1
        Dim y7 = yr1 + 169 * c1


        ' Here dy is 28, the same as dy1, so every label has the same height.
        Dim dx = 76 * coeff
        Dim dx1 = 22 * coeff
        Dim dy = 28 * coeff
        Dim dy1 = 28 * coeff
        Dim dati_alfa(0) As Color
        Dim font_alfa(0) As Font
        dati_alfa(0) = Color.Black
        font_alfa(0) = New Font("arial", car * HeightScale, FontStyle.Bold)
        Dim w(6)
        Dim h(6)
        w(0) = dx
        w(1) = dx1
        w(2) = dx
        w(3) = dx
        w(4) = dx1
        w(5) = dx
        w(6) = dx
        h(0) = dy
        h(1) = dy1
        h(2) = dy
        h(3) = dy
        h(4) = dy1
        h(5) = dy
        h(6) = dy
        x = New Object() {x1, x2, x3, x4, x5, x6, x7}


        y = New Object() {y1, y2, y3, y4, y5, y6, y7}
        Dim alfa(0)
        alfa(0) = color_a
        dati = dati
        PrepareLabels7(h, w, dati, x, y, alfa, dati_alfa, font_alfa)

    End Sub
    ''' <summary>
    ''' Uses the p_diagr1 layout with three more labels added further right and lower, making ten in
    ''' all.
    ''' </summary>
    Public Sub p_diagr4(x, y, coeff, color_a, dati, car)
        Dim xr1 = x
        Dim c1 = coeff
        Dim yr1 = y
        Dim x1 = xr1
        Dim x2 = xr1 + 104 * c1
        Dim x3 = xr1 + 151 * c1
        Dim x4 = xr1 + 76 * c1
        Dim x5 = xr1 + 178 * c1
        Dim x6 = xr1 + 226 * c1
        Dim x7 = xr1 + 151 * c1
        Dim x8 = xr1 + 255 * c1
        Dim x9 = xr1 + 302 * c1
        Dim x10 = xr1 + 227 * c1

        Dim y1 = yr1
        Dim y2 = yr1 + 41 * c1
        Dim y3 = yr1
        Dim y4 = yr1 + 85 * c1
        Dim y5 = yr1 + 123 * c1
        Dim y6 = yr1 + 84 * c1
        Dim y7 = yr1 + 167 * c1
        Dim y8 = yr1 + 207 * c1
        Dim y9 = yr1 + 168 * c1
        Dim y10 = yr1 + 253 * c1

        Dim dx = 77 * coeff
        Dim dx1 = 22 * coeff
        Dim dy = 29 * coeff
        Dim dy1 = 28 * coeff
        Dim dati_alfa(0) As Color
        Dim font_alfa(0) As Font
        dati_alfa(0) = Color.Black
        font_alfa(0) = New Font("arial", car * HeightScale, FontStyle.Bold)
        ' Dim w(9) gives ten entries, one for each of the ten positions. Entries 1, 4 and 7 are
        ' narrow.
        Dim w(9)
        Dim h(9)
        w(0) = dx
        w(1) = dx1
        w(2) = dx
        w(3) = dx
        w(4) = dx1
        w(5) = dx
        w(6) = dx
        w(7) = dx1
        w(8) = dx
        w(9) = dx
        h(0) = dy
        h(1) = dy1
        h(2) = dy
        h(3) = dy
        h(4) = dy1
        h(5) = dy
        h(6) = dy
        h(7) = dy1
        h(8) = dy
        h(9) = dy

        x = New Object() {x1, x2, x3, x4, x5, x6, x7, x8, x9, x10}

        y = New Object() {y1, y2, y3, y4, y5, y6, y7, y8, y9, y10}

        Dim alfa(0)
        alfa(0) = color_a
        dati = dati
        PrepareLabels7(h, w, dati, x, y, alfa, dati_alfa, font_alfa)

    End Sub
    ''' <summary>
    ''' Places ten labels in a different arrangement. Labels 1, 3, 5 and 7 share the origin row, and
    ''' labels 9 and 10 fall lower, at 150 and 195 times coeff.
    ''' </summary>
    Public Sub p_diagr3(x, y, coeff, color_a, dati, car)
        Dim xr1 = x
        Dim c1 = coeff
        Dim yr1 = y
        Dim x1 = xr1
        Dim x2 = xr1 + 104 * c1
        Dim x3 = xr1 + 151 * c1
        Dim x4 = xr1 + 76 * c1
        Dim x5 = xr1 + 285 * c1
        Dim x6 = xr1 + 389 * c1
        Dim x7 = xr1 + 438 * c1
        Dim x8 = xr1 + 360 * c1
        Dim x9 = xr1 + 246 * c1
        Dim x10 = xr1 + 218 * c1

        Dim y1 = yr1
        Dim y2 = yr1 + 41 * c1
        Dim y3 = yr1
        Dim y4 = yr1 + 84 * c1
        Dim y5 = yr1
        Dim y6 = yr1 + 41 * c1
        Dim y7 = yr1
        Dim y8 = yr1 + 84 * c1
        Dim y9 = yr1 + 150 * c1
        Dim y10 = yr1 + 195 * c1

        Dim dx = 77 * coeff
        Dim dx1 = 22 * coeff
        Dim dy = 29 * coeff
        Dim dy1 = 28 * coeff
        Dim dati_alfa(0) As Color
        Dim font_alfa(0) As Font
        dati_alfa(0) = Color.Black
        font_alfa(0) = New Font("arial", car * HeightScale, FontStyle.Bold)
        ' Here the narrow entries are 1, 5 and 8, which differs from p_diagr4, so each index must
        ' still match its position in x and y.
        Dim w(9)
        Dim h(9)
        w(0) = dx
        w(1) = dx1
        w(2) = dx
        w(3) = dx
        w(4) = dx
        w(5) = dx1
        w(6) = dx
        w(7) = dx
        w(8) = dx1
        w(9) = dx
        h(0) = dy
        h(1) = dy1
        h(2) = dy
        h(3) = dy
        h(4) = dy
        h(5) = dy1
        h(6) = dy
        h(7) = dy
        h(8) = dy1
        h(9) = dy

        x = New Object() {x1, x2, x3, x4, x5, x6, x7, x8, x9, x10}

        y = New Object() {y1, y2, y3, y4, y5, y6, y7, y8, y9, y10}

        Dim alfa(0)
        alfa(0) = color_a
        dati = dati
        PrepareLabels7(h, w, dati, x, y, alfa, dati_alfa, font_alfa)

    End Sub
End Module
