Partial Module prep_imm
    Sub p_im2_6_bis_tag(x, y, imm, coeff, bordo, vis)
        Dim j, k, attive As Object, di
        attive = 0
        For k = 1 To 170
            If pt(k).tag = "attiva" Then attive += 1
        Next k
        ' Free slots are assumed to follow the active ones from slot 1, so with a zero-based x the
        ' run starts at attive + 1. Example: 3 active slots and x with UBound 3 give di = 4 and j
        ' = 7, filling slots 4 to 7.
        di = LBound(x) + 1 + attive
        j = di + UBound(x)

        ' Tagging the run marks it as taken, so the next call counts these slots too and starts
        ' after them.
        For k = di To j
            pt(k).tag = "attiva"
        Next k

        For k = di To j
            pt(k).Left = x(k - di) * rs
        Next k
        ' y, bordo, imm, coeff and vis all follow one rule: if the array has as many entries as x,
        ' each picture gets its own value; otherwise element 0 is shared by all of them.
        If UBound(y) = UBound(x) Then
            For k = di To j
                pt(k).Top = y(k - di) * HeightScale
            Next k
        Else
            For k = di To j
                pt(k).Top = y(0) * HeightScale
            Next k
        End If
        If UBound(bordo) = UBound(x) Then
            For k = di To j
                pt(k).BorderStyle = bordo(k - di)
            Next k
        Else
            For k = di To j
                pt(k).BorderStyle = bordo(0)
            Next k
        End If

        ' AutoSize makes the image's natural size the PreferredSize, which the scaling below reads
        ' back (Mono does not resize a hidden slot to it).
        For k = di To j
            pt(k).SizeMode = PictureBoxSizeMode.AutoSize
        Next k

        If UBound(imm) = UBound(x) Then
            For k = di To j
                pt(k).image = mag_imm_picturebox(imm(k - di)).image
            Next k
        Else
            For k = di To j
                pt(k).image = mag_imm_picturebox(imm(0)).image
            Next k
        End If
        ' lsw and lsh hold each picture's natural size, then multiply it by its coefficient.
        ' Example: width 40 with coeff 1.5 becomes 60, which is then multiplied by rs.
        Dim lsw(UBound(x)), lsh(UBound(x))
        For k = 0 To UBound(x)
            lsw(k) = pt(di + k).PreferredSize.Width
        Next k

        For k = 0 To UBound(x)
            lsh(k) = pt(di + k).PreferredSize.Height
        Next k


        If UBound(coeff) = UBound(x) Then
            For k = 0 To UBound(x)
                lsw(k) *= coeff(k)
            Next k
        Else
            For k = 0 To UBound(x)
                lsw(k) *= coeff(0)
            Next k
        End If

        If UBound(coeff) = UBound(x) Then
            For k = 0 To UBound(x)
                lsh(k) *= coeff(k)
            Next k
        Else
            For k = 0 To UBound(x)
                lsh(k) *= coeff(0)
            Next k
        End If
        ' Switching to StretchImage keeps the AutoSize size fixed and stretches the image to fill
        ' the scaled box set next.
        For k = di To j
            pt(k).sizemode = PictureBoxSizeMode.StretchImage
        Next k
        For k = di To j
            pt(k).Width = lsw(k - di) * rs
        Next k
        For k = di To j
            pt(k).Height = lsh(k - di) * HeightScale
        Next k

        If UBound(imm) = UBound(x) Then
            For k = di To j
                pt(k).image = mag_imm_picturebox(imm(k - di)).image
            Next k
        Else
            For k = di To j
                pt(k).image = mag_imm_picturebox(imm(0)).image
            Next k
        End If
        ' The given y becomes the picture's bottom edge, because Top is raised by the scaled
        ' height.
        For k = di To j
            pt(k).Top = pt(k).Top - pt(k).Height
        Next k

        If UBound(vis) = UBound(x) Then
            For k = di To j
                pt(k).Visible = vis(k - di)
            Next k
        Else
            For k = di To j
                pt(k).Visible = vis(0)
            Next k
        End If


        For k = di To j
            pt(k).Enabled = True
        Next k


        ' Bringing the slots to the front draws them over controls they overlap.
        For k = di To j
            pt(k).BringToFront()
        Next k

        For k = di To j
            pt(k).backcolor = Color.Transparent
        Next
    End Sub
End Module
