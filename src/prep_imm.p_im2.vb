Partial Module prep_imm

    '==============================================
    '       PREPARAZIONE AMBIENTE
    '==============================================
    Public Sub p_im2(ByVal x, ByVal y, ByVal imm, ByVal coeff, ByVal bordo)
        ' Counts the visible slots among 1 to 40, so the new pictures go into the slots right
        ' after them.
        Dim a, b
        Dim c
        Dim d
        d = 0
        For c = 1 To 40
            If pt(c).visible = True Then
                d = d + 1
            End If
        Next
        ' With a zero-based x, the first slot is d + 1. For example, 3 visible slots and a
        ' four-item x (UBound 3) give a = 4 and b = 7.
        a = LBound(x) + 1 + d
        ' Makes b - a + 1 equal the number of items in x, so item c - a pairs with slot c.
        b = a + UBound(x)
        For c = a To b

            pt(c).Left = ((x(c - a)) * rs)
        Next
        ' A y with as many items as x sets each slot's Top on its own. Otherwise every slot uses
        ' y(0). The border, image and scale steps below follow the same rule.
        If Not UBound(y) <> UBound(x) Then
            For c = a To b

                pt(c).Top = ((y(c - a)) * HeightScale)
            Next
        End If
        If UBound(y) <> UBound(x) Then
            For c = a To b

                pt(c).Top = ((y(0)) * HeightScale)
            Next
        End If
        If Not UBound(bordo) <> UBound(x) Then
            For c = a To b

                pt(c).BorderStyle = bordo(c - a)
            Next
        End If
        If UBound(bordo) <> UBound(x) Then
            For c = a To b

                pt(c).BorderStyle = bordo(0)
            Next
        End If

        For c = a To b

            ' AutoSize makes the image's own size each slot's PreferredSize, which the loops at 72
            ' and 75 then read (Mono does not resize a hidden slot to it).
            pt(c).SizeMode = PictureBoxSizeMode.AutoSize
        Next
        If Not UBound(imm) <> UBound(x) Then
            For c = a To b

                pt(c).image = mag_imm_picturebox(((imm(c - a)))).image
            Next
        End If
        If UBound(imm) <> UBound(x) Then
            For c = a To b

                pt(c).image = mag_imm_picturebox((imm(0))).image
            Next
        End If
        Dim e()
        Dim g()
        ReDim e(UBound(x))
        ReDim g(UBound(x))
        ' Stores each slot's image size (its AutoSize size, which Mono does not apply to a hidden
        ' box), so they can be scaled before StretchImage changes the sizing mode.
        For c = 0 To UBound(x)
            e(c) = pt(a + c).PreferredSize.Width
        Next
        For c = 0 To UBound(x)
            g(c) = pt(a + c).PreferredSize.Height
        Next
        If UBound(coeff) = UBound(x) Then
            For c = 0 To UBound(x)
                e(c) = e(c) * (coeff(c))
            Next
        End If
        If Not (UBound(coeff) = UBound(x)) Then
            For c = 0 To UBound(x)
                e(c) = e(c) * (coeff(0))
            Next
        End If
        If UBound(coeff) = UBound(x) Then
            For c = 0 To UBound(x)
                g(c) = g(c) * (coeff(c))
            Next
        End If
        If Not (UBound(coeff) = UBound(x)) Then
            For c = 0 To UBound(x)
                g(c) = g(c) * (coeff(0))
            Next
        End If
        ' StretchImage makes the image fill the scaled size instead of its own size.
        For c = a To b
            pt(c).sizemode = PictureBoxSizeMode.StretchImage

        Next
        For c = a To b

            ' A 50-pixel image with coeff 2 and rs 1.5 gets Width 150.
            pt(c).Width = e(c - a) * rs
        Next
        For c = a To b

            pt(c).Height = g(c - a) * HeightScale
        Next
        ' Sets the image again after the switch to StretchImage, using the same shared-or-own
        ' rule.
        If UBound(imm) = UBound(x) Then
            For c = a To b
                pt(c).image = mag_imm_picturebox(((imm(c - a)))).image
            Next
        End If
        If Not (UBound(imm) = UBound(x)) Then
            For c = a To b
                pt(c).image = mag_imm_picturebox(((imm(0)))).image
            Next
        End If
        For c = a To b

            ' Must come after the height is set: it lifts the slot by its height, so y marks the
            ' bottom edge.
            pt(c).Top = pt(c).Top - pt(c).Height
        Next
        For c = a To b

            pt(c).Visible = (True)
        Next
        For c = a To b

            pt(c).Enabled = True
        Next
        For c = a To b

            ' Slots are brought forward in order, so later pictures end up above earlier ones.
            pt(c).BringToFront()
        Next

        For c = a To b

            pt(c).backcolor = (Color.Transparent)
        Next
    End Sub

End Module
