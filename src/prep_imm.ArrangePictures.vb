Partial Module prep_imm
    Public Sub ArrangePictures(x, y, imm, coeff, bordo, vis)
        Dim Q1, Q2, I, c As Object
        c = 0
        ' Counts every visible slot among 1 to 50 wherever it sits, so the new batch goes just
        ' past that count.
        For I = 1 To 50
            If variabili_public.pt(I).visible = True Then
                c = c + 1
            End If
        Next
        ' With x bounded 0 to 2 and 3 slots visible, Q1 = 0 + 1 + 3 = 4 and Q2 = 4 + 2 = 6, so
        ' slots 4 to 6 take x(0) to x(2).
        Q1 = LBound(x) + 1 + c
        Q2 = Q1 + UBound(x)

        For I = Q1 To Q2
            variabili_public.pt(I).Left = x(I - Q1) * variabili_public.rs
        Next
        ' When y has as many entries as x, each slot gets its own value; otherwise every slot
        ' shares y(0). Border, image, coeff and vis follow the same rule.
        If UBound(y) = UBound(x) Then
            For I = Q1 To Q2
                variabili_public.pt(I).Top = y(I - Q1) * variabili_public.HeightScale
            Next
        Else
            For I = Q1 To Q2
                variabili_public.pt(I).Top = y(0) * variabili_public.HeightScale
            Next
        End If

        If UBound(bordo) = UBound(x) Then
            For I = Q1 To Q2
                variabili_public.pt(I).BorderStyle = bordo(I - Q1)
            Next
        Else
            For I = Q1 To Q2
                variabili_public.pt(I).BorderStyle = bordo(0)
            Next
        End If

        For I = Q1 To Q2
            ' AutoSize makes each box's image's natural size its PreferredSize, which the reads
            ' below pick up as the base size (Mono does not resize a hidden box to it).
            variabili_public.pt(I).SizeMode = PictureBoxSizeMode.AutoSize
        Next

        If UBound(imm) = UBound(x) Then
            For I = Q1 To Q2
                variabili_public.pt(I).Image = variabili_public.mag_imm_picturebox(imm(I - Q1)).Image
            Next
        Else
            For I = Q1 To Q2
                variabili_public.pt(I).Image = variabili_public.mag_imm_picturebox(imm(0)).Image
            Next
        End If

        Dim den(UBound(x)), q4(UBound(x)) As Object

        ' den and q4 hold base widths and heights indexed from 0, matching x, before coeff scales
        ' them.
        For c = 0 To UBound(x)
            den(c) = variabili_public.pt(Q1 + c).PreferredSize.Width
        Next
        For c = 0 To UBound(x)
            q4(c) = variabili_public.pt(Q1 + c).PreferredSize.Height
        Next

        If UBound(coeff) = UBound(x) Then
            For c = 0 To UBound(x)
                den(c) = den(c) * coeff(c)
            Next
        Else
            For c = 0 To UBound(x)
                den(c) = den(c) * coeff(0)
            Next
        End If

        If UBound(coeff) = UBound(x) Then
            For c = 0 To UBound(x)
                q4(c) = q4(c) * coeff(c)
            Next
        Else
            For c = 0 To UBound(x)
                q4(c) = q4(c) * coeff(0)
            Next
        End If

        For I = Q1 To Q2
            ' StretchImage lets the box take the scaled size below, with the image stretched to
            ' fill it.
            variabili_public.pt(I).sizemode = PictureBoxSizeMode.StretchImage
        Next

        For I = Q1 To Q2
            ' Width uses rs and Height uses HeightScale, the same factors as Left and Top,
            ' so sizes and positions scale alike.
            variabili_public.pt(I).Width = den(I - Q1) * variabili_public.rs
        Next
        For I = Q1 To Q2
            variabili_public.pt(I).Height = q4(I - Q1) * variabili_public.HeightScale
        Next

        If UBound(imm) = UBound(x) Then
            For I = Q1 To Q2
                variabili_public.pt(I).Image = variabili_public.mag_imm_picturebox(imm(I - Q1)).Image
            Next
        Else
            For I = Q1 To Q2
                variabili_public.pt(I).Image = variabili_public.mag_imm_picturebox(imm(0)).Image
            Next
        End If

        For I = Q1 To Q2
            ' Subtracting the final height makes the given y the bottom edge of each box, so this
            ' must follow the height assignment.
            variabili_public.pt(I).Top = variabili_public.pt(I).Top - variabili_public.pt(I).Height
        Next

        If UBound(vis) = UBound(x) Then
            For I = Q1 To Q2
                variabili_public.pt(I).Visible = vis(I - Q1)
            Next
        Else
            For I = Q1 To Q2
                variabili_public.pt(I).Visible = vis(0)
            Next
        End If

        For I = Q1 To Q2
            variabili_public.pt(I).enabled = True
        Next
        For I = Q1 To Q2
            ' Later slots are brought forward last, so where boxes overlap the highest slot ends
            ' up on top.
            variabili_public.pt(I).BringToFront()
        Next
        For I = Q1 To Q2
            variabili_public.pt(I).backcolor = Color.Transparent
        Next

    End Sub

End Module
