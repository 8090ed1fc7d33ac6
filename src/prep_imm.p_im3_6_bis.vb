Partial Module prep_imm
    ''' <summary>
    ''' Lays out one box for each element of x in the slots after those already in use. Each of y,
    ''' bordo, imm, coeff and vis either has the same upper bound as x, giving one value per box, or
    ''' otherwise only its element 0 is used for every box.
    ''' </summary>
    Public Sub p_im3_6_bis(x, y, imm, coeff, bordo, vis)

        Dim contatore As Object
        Dim attive As Object = 0
        For contatore = 1 To 50
            ' Slots 1 to 50 tagged "attiva" are counted as already in use, and the new boxes are
            ' placed after them.
            If p3_t(contatore).tag = "attiva" Then
                attive += 1
            End If
        Next
        ' With 3 active slots and x running from 0 to 2, primo is 4 and ultimo is 6, so contatore
        ' - primo indexes the lists from 0 to 2.
        Dim primo As Object = LBound(x) + 1 + attive
        Dim ultimo As Object = primo + UBound(x)

        For contatore = primo To ultimo
            ' List values are multiplied by rs horizontally and by HeightScale vertically
            ' to get pixels.
            p3_t(contatore).Left = x(contatore - primo) * rs
        Next
        If UBound(y) = UBound(x) Then
            For contatore = primo To ultimo
                p3_t(contatore).Top = y(contatore - primo) * HeightScale
            Next
        Else
            For contatore = primo To ultimo
                p3_t(contatore).Top = y(0) * HeightScale
            Next
        End If
        If UBound(bordo) = UBound(x) Then
            For contatore = primo To ultimo
                p3_t(contatore).BorderStyle = bordo(contatore - primo)
            Next
        Else
            For contatore = primo To ultimo
                p3_t(contatore).BorderStyle = bordo(0)
            Next
        End If
        For contatore = primo To ultimo
            ' AutoSize makes the natural size of the image assigned below each box's PreferredSize,
            ' which is then read as the starting size (Mono does not resize a hidden box to it).
            p3_t(contatore).SizeMode = PictureBoxSizeMode.AutoSize
        Next
        If UBound(imm) = UBound(x) Then
            For contatore = primo To ultimo
                p3_t(contatore).image = mag_imm_picturebox(imm(contatore - primo)).image
            Next
        Else
            For contatore = primo To ultimo
                p3_t(contatore).image = mag_imm_picturebox(imm(0)).image
            Next
        End If


        Dim xl(UBound(x)) As Object
        Dim yl(UBound(x)) As Object

        'imposta le dimensioni x e y iniziali
        For contatore = 0 To UBound(x) Step 1
            xl(contatore) = p3_t(primo + contatore).PreferredSize.Width
        Next
        For contatore = 0 To UBound(x) Step 1
            yl(contatore) = p3_t(primo + contatore).PreferredSize.Height
        Next

        'imposta le dimensioni del coeff
        If UBound(coeff) = UBound(x) Then
            'vale X
            For contatore = 0 To UBound(x) Step 1
                ' Width and height are scaled by the same coefficient, so proportions are kept: a
                ' 40 by 30 image with coeff 1.5 becomes 60 by 45 before the rs and
                ' HeightScale factors.
                xl(contatore) *= coeff(contatore)
            Next
        Else 'vale 1 e deve essere ripetuto per tutti i valori
            For contatore = 0 To UBound(x) Step 1
                xl(contatore) *= coeff(0)
            Next
        End If
        If UBound(coeff) = UBound(x) Then
            For contatore = 0 To UBound(x) Step 1 'vale X
                yl(contatore) *= coeff(contatore)
            Next
        Else 'vale 1 e deve essere ripetuto per tutti i valori
            For contatore = 0 To UBound(x) Step 1
                yl(contatore) *= coeff(0)
            Next
        End If

        'imposta le dimensioni x e y
        For contatore = primo To ultimo Step 1
            ' StretchImage is set before the new size, so the box keeps the given size and the
            ' image fills it.
            p3_t(contatore).sizemode = PictureBoxSizeMode.StretchImage
        Next
        For contatore = primo To ultimo Step 1
            p3_t(contatore).Width = xl(contatore - primo) * rs
        Next
        For contatore = primo To ultimo Step 1
            p3_t(contatore).Height = yl(contatore - primo) * HeightScale
        Next


        If UBound(imm) = UBound(x) Then
            For contatore = primo To ultimo
                p3_t(contatore).image = mag_imm_picturebox(imm(contatore - primo)).image
            Next
        Else
            For contatore = primo To ultimo
                p3_t(contatore).image = mag_imm_picturebox(imm(0)).image
            Next
        End If
        For contatore = primo To ultimo
            ' Moving each box up by its height makes y its bottom edge, so boxes of different
            ' heights share a baseline: y gives 200, height 60, top becomes 140.
            p3_t(contatore).Top = p3_t(contatore).Top - p3_t(contatore).Height
        Next
        If UBound(vis) = UBound(x) Then
            For contatore = primo To ultimo
                p3_t(contatore).Visible = vis(contatore - primo)
            Next
        Else
            For contatore = primo To ultimo
                p3_t(contatore).Visible = vis(0)
            Next
        End If
        For contatore = primo To ultimo
            p3_t(contatore).Enabled = True
            p3_t(contatore).tag = "attiva"
        Next
        For contatore = primo To ultimo
            ' Boxes are brought forward in list order, so later boxes end up above earlier ones.
            p3_t(contatore).BringToFront()
        Next
        For contatore = primo To ultimo
            p3_t(contatore).backcolor = Color.Transparent
        Next

    End Sub

End Module
