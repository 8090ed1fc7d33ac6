Partial Module prep_imm
    'visualizza e posiziona una griglia
    Sub p_im2_6_bis(ByVal x, y, imm, coeff, bordo, vis)
        ' Counts how many of slots 1 to 90 are already visible, so the new group goes into the
        ' slots that come right after them.
        Dim cont = 0
        Dim inf, sup, item
        For item = 1 To 90
            If pt(item).visible = True Then
                cont = cont + 1
            End If
        Next
        ' With LBound(x) = 0, 3 visible slots and four x values (UBound 3), inf = 4 and sup = 7,
        ' so slots 4 to 7 are filled and slot item reads entry item - inf of each array.
        inf = LBound(x) + 1 + cont
        sup = inf + UBound(x)
        'assegno le coordinate iniziali
        For item = inf To sup
            pt(item).Left = x(item - inf) * rs
        Next
        ' Here and in the same tests below, an array with as many entries as x gives each slot its
        ' own value, and any other length shares entry 0 with every slot.
        If UBound(y) = UBound(x) Then
            For item = inf To sup
                pt(item).Top = y(item - inf) * HeightScale
            Next
        Else
            For item = inf To sup
                pt(item).Top = y(0) * HeightScale
            Next
        End If

        If UBound(bordo) = UBound(x) Then
            For item = inf To sup
                pt(item).BorderStyle = bordo(item - inf)
            Next
        Else
            For item = inf To sup
                pt(item).BorderStyle = bordo(0)

            Next
        End If
        For item = inf To sup
            ' AutoSize makes the natural size of its image each slot's PreferredSize, so the image
            ' must be set before it is read below (Mono does not resize a hidden slot to it).
            pt(item).SizeMode = PictureBoxSizeMode.AutoSize
        Next
        If UBound(imm) = UBound(x) Then
            For item = inf To sup
                pt(item).image = mag_imm_picturebox(imm(item - inf)).image
            Next
        Else
            For item = inf To sup
                pt(item).image = mag_imm_picturebox(imm(0)).image
            Next
        End If
        ' These arrays hold the natural sizes and are indexed from 0, matching the offset item -
        ' inf.
        Dim originalwidth(UBound(x)), originalheigth(UBound(x))
        For item = 0 To UBound(x)
            originalwidth(item) = (pt(inf + item).PreferredSize.Width)
        Next
        For item = 0 To UBound(x)
            originalheigth(item) = (pt(inf + item).PreferredSize.Height)
        Next
        ' A natural width of 40 with coeff 0.5 becomes 20, and is then multiplied by rs
        ' when it is applied.
        If UBound(coeff) = UBound(x) Then
            For item = 0 To UBound(x)
                originalwidth(item) = originalwidth(item) * coeff(item)
            Next
        Else
            For item = 0 To UBound(x)
                originalwidth(item) = originalwidth(item) * coeff(0)
            Next
        End If

        If UBound(coeff) = UBound(x) Then
            For item = 0 To UBound(x)
                originalheigth(item) = originalheigth(item) * coeff(item)
            Next
        Else
            For item = 0 To UBound(x)
                originalheigth(item) = originalheigth(item) * coeff(0)
            Next
        End If
        For item = inf To sup
            ' StretchImage makes the image fill the scaled size instead of resetting the slot to
            ' the natural size.
            pt(item).sizemode = PictureBoxSizeMode.StretchImage
        Next
        For item = inf To sup
            pt(item).Width = originalwidth(item - inf) * rs
        Next
        For item = inf To sup
            pt(item).Height = originalheigth(item - inf) * HeightScale
        Next

        'assegnazione delle immagini
        If UBound(imm) = UBound(x) Then
            For item = inf To sup
                pt(item).image = mag_imm_picturebox(imm(item - inf)).image
            Next
        Else
            For item = inf To sup
                pt(item).image = mag_imm_picturebox(imm(0)).image
            Next
        End If

        'posizionamento
        For item = inf To sup
            ' Moving Top up by the height makes y mark the bottom edge: a top of 300 with height
            ' 50 becomes 250.
            pt(item).Top = pt(item).Top - pt(item).Height
        Next

        ' Slots made visible here add to the count taken at the start of the next call.
        If UBound(vis) = UBound(x) Then
            For item = inf To sup
                pt(item).Visible = vis(item - inf)
            Next
        Else
            For item = inf To sup
                pt(item).Visible = vis(0)
            Next
        End If
        For item = inf To sup
            pt(item).Enabled = True
        Next
        For item = inf To sup
            pt(item).BringToFront()
        Next
        For item = inf To sup
            pt(item).backcolor = Color.Transparent
        Next
    End Sub
End Module
