Module prep_ins
    ''' <summary>
    ''' Places two stretched images at the two given positions and sizes through ArrangeLines, which
    ''' takes parallel arrays with one element per picture; the one-element size-mode and back
    ''' arrays are shared by both pictures.
    ''' </summary>
    Sub p_2elliss(x1, x2, y1, y2, alt1, alt2, larg1, larg2, color1, color2, spess)
        Dim mat_larg, mat_alt, mat_x, mat_y, mat_image, mat_sizeMode, mat_back As Object
        mat_back = New Integer() {0}
        mat_sizeMode = New PictureBoxSizeMode() {PictureBoxSizeMode.StretchImage}
        mat_larg = New Object() {larg1, larg2}
        mat_alt = New Object() {alt1, alt2}
        mat_x = New Object() {x1, x2}
        mat_y = New Object() {y1, y2}
        mat_image = New Object() {mag_imm_picturebox(86).Image, mag_imm_picturebox(87).Image}
        ArrangeLines(mat_alt, mat_larg, mat_x, mat_y, mat_image, mat_sizeMode, mat_back)
        ' Both slots get a transparent background and slot 2 is raised, so where the two images
        ' overlap the second is drawn over the first.
        StripLines(1).backcolor = Color.Transparent
        StripLines(2).backcolor = Color.Transparent
        StripLines(2).BringToFront()
    End Sub

    ''' <summary>
    ''' Same setup as p_2elliss, but the pictures are placed through ArrangeEllipses and the
    ''' elliss_t slots are adjusted instead of StripLines.
    ''' </summary>
    Sub p_2elliss_bis(x1, x2, y1, y2, alt1, alt2, larg1, larg2, color1, color2, spess)
        Dim mat_larg, mat_alt, mat_x, mat_y, mat_image, mat_sizeMode, mat_back As Object
        mat_back = New Integer() {0}
        mat_sizeMode = New PictureBoxSizeMode() {PictureBoxSizeMode.StretchImage}
        mat_larg = New Object() {larg1, larg2}
        mat_alt = New Object() {alt1, alt2}
        mat_x = New Object() {x1, x2}
        mat_y = New Object() {y1, y2}
        mat_image = New Object() {mag_imm_picturebox(86).Image, mag_imm_picturebox(87).Image}
        ArrangeEllipses(mat_alt, mat_larg, mat_x, mat_y, mat_image, mat_sizeMode, mat_back)
        elliss_t(1).backcolor = Color.Transparent
        elliss_t(2).backcolor = Color.Transparent
        elliss_t(2).BringToFront()
    End Sub

    Sub p_elliss(x, y, alt, larg, color_a, spess)
        Dim mat_image, mat_sizeMode, mat_back As Object
        mat_sizeMode = New PictureBoxSizeMode() {PictureBoxSizeMode.StretchImage}
        mat_back = New Integer() {0}
        ' The scalar arguments are wrapped in one-element arrays so the single picture can go
        ' through the same array-based ArrangeLines call as the two-picture routines.
        larg = New Object() {larg}
        alt = New Object() {alt}
        x = New Object() {x}
        y = New Object() {y}
        ' An image is chosen only when the color is red and spess is greater than 1.
        If CType(color_a, Color) = Color.Red And spess > 1 Then
            mat_image = New Object() {mag_imm_picturebox(86).image}
        End If
        ArrangeLines(alt, larg, x, y, mat_image, mat_sizeMode, mat_back)
    End Sub


    ''' <summary>
    ''' dx and dy each hold either one offset shared by every picture or one offset per picture;
    ''' with any other length the matching coordinates are left unshifted.
    ''' </summary>
    Sub p_blocc_log(dx, dy, x, y, grand, imm)
        Dim m1, m2, m4, m5, mat_x, mat_y, mat_imm
        Dim mx, my, mx_n As Object
        ' Arrays are reference types, so mx and my point at the caller's x and y arrays and the
        ' shifted coordinates are written back into them.
        mx = x
        my = y
        mx_n = imm

        ' A single offset moves every picture: dx = {5} with x = {10, 20} gives {15, 25}.
        If UBound(dx) = 0 Then
            For CurrentIndex = 0 To UBound(x)
                mx(CurrentIndex) = x(CurrentIndex) + dx(0)
            Next
        End If
        ' One offset per picture: dx = {1, 2} with x = {10, 20} gives {11, 22}.
        If UBound(dx) > 0 And UBound(dx) = UBound(x) Then

            For CurrentIndex = 0 To UBound(x)

                mx(CurrentIndex) = x(CurrentIndex) + dx(CurrentIndex)
            Next
        End If

        If UBound(dy) = 0 Then
            For CurrentIndex = 0 To UBound(x)
                my(CurrentIndex) = y(CurrentIndex) + dy(0)
            Next
        End If
        If UBound(dy) > 0 And UBound(dy) = UBound(x) Then
            For CurrentIndex = 0 To UBound(x)
                my(CurrentIndex) = y(CurrentIndex) + dy(CurrentIndex)
            Next
        End If
        m1 = New Integer() {0}
        m2 = New Boolean() {0}
        m4 = New Integer() {35}
        m5 = New Integer() {35}
        mat_x = mx
        mat_y = my
        mat_imm = mx_n


        ' Only the shifted coordinates, the images, grand and m1 are passed on.
        p_im2(mat_x, mat_y, mat_imm, grand, m1)

    End Sub

    ''' <summary>
    ''' Puts the labels "A" and "B" in 40 by 40 boxes at (x1, y1) and (x2, y2), both using the one
    ''' bold font and the given color.
    ''' </summary>
    Sub p_nome_ins(x1, y1, x2, y2, color)
        Dim mat_larg, mat_alt, mat_x, mat_y, mat_font, mat_nome As Object
        mat_larg = New Integer() {40, 40}
        mat_alt = New Integer() {40, 40}
        mat_x = New Object() {x1, x2}
        mat_y = New Object() {y1, y2}
        mat_nome = New String() {"A", "B"}
        ' The font size scales with HeightScale, so a value of 1.5 gives 27 points.
        mat_font = New Font() {New Font("arial", 18 * HeightScale, FontStyle.Bold)}
        Dim m3, m4 As Object
        m3 = New Integer() {2}
        m4 = New Integer() {1}
        Dim mat_color As Object
        mat_color = New Object() {color}
        Dim mat_Appb As Object
        mat_Appb = New Object() {color.Black}
        ApplyLabelLayoutWithText(mat_larg, mat_alt, mat_nome, mat_x, mat_y, mat_font, m3, m4, mat_color, mat_Appb)
        ' Raises both label slots above the other controls in their container so the letters stay
        ' visible over the drawing.
        Line2Cells(1).BringToFront()
        Line2Cells(2).BringToFront()
    End Sub
End Module
