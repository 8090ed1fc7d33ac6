Partial Module prep_imm

    ''' <summary>
    ''' Places a block of pictures from the shared pt pool. It counts the slots already
    ''' tagged "attiva", claims the next UBound(x)+1 slots and fills them from the parallel arrays
    ''' x, y, bordo, imm and coeff. Positions and sizes are scaled by rs across and
    ''' HeightScale down. Each slot is first auto-sized to read its image's own size, then resized
    ''' by coeff with stretching.
    ''' </summary>
    Public Sub p_im2_tag(x, y, imm, coeff, bordo)  'x left, y top, imm immagine, coeff coeff dimensione
        Dim pt_inat, in1, in2, i

        ' Only slots 1 to 40 are counted, so the count is at most 40.
        pt_inat = 0
        For i = 1 To 40
            If pt(i).tag = "attiva" Then
                pt_inat = pt_inat + 1
            End If
        Next
        ' The new block starts right after the count of tagged slots: with five tagged and x
        ' holding three values (LBound 0, UBound 2), in1 is 6 and in2 is 8.
        in1 = LBound(x) + 1 + pt_inat
        in2 = in1 + UBound(x)
        For i = in1 To in2
            pt(i).tag = "attiva"
        Next
        For i = in1 To in2
            pt(i).Left = x(i - in1) * rs
        Next
        ' For y, bordo, imm and coeff alike, an array the same length as x gives one value per
        ' slot; any other length gives every slot element 0.
        If UBound(y) = UBound(x) Then
            For i = in1 To in2
                pt(i).Top = y(i - in1) * HeightScale
            Next
        End If
        If UBound(y) <> UBound(x) Then
            For i = in1 To in2
                pt(i).Top = y(0) * HeightScale
            Next
        End If
        If UBound(bordo) = UBound(x) Then
            For i = in1 To in2
                pt(i).BorderStyle = bordo(i - in1)
            Next
        End If
        If UBound(bordo) <> UBound(x) Then
            For i = in1 To in2
                pt(i).BorderStyle = bordo(0)
            Next
        End If
        ' AutoSize makes the image's own size the slot's PreferredSize, which the loops below read
        ' as the base for scaling. Mono does not resize a hidden slot to it, so Width and Height
        ' would still hold the size of the last call and grow at every call.
        For i = in1 To in2
            pt(i).SizeMode = PictureBoxSizeMode.AutoSize
        Next
        If UBound(imm) = UBound(x) Then
            For i = in1 To in2
                pt(i).image = mag_imm_picturebox(imm(i - in1)).image
            Next
        End If
        If UBound(imm) <> UBound(x) Then
            For i = in1 To in2
                pt(i).image = mag_imm_picturebox(imm(0)).image
            Next
        End If
        Dim l1(UBound(x)) As Object
        Dim l2(UBound(x)) As Object
        For i = 0 To UBound(x)
            l1(i) = pt(in1 + i).PreferredSize.Width
        Next
        For i = 0 To UBound(x)
            l2(i) = pt(in1 + i).PreferredSize.Height
        Next
        If UBound(coeff) = UBound(x) Then
            For i = 0 To UBound(x)
                l1(i) = l1(i) * coeff(i)
            Next
        End If
        If UBound(coeff) <> UBound(x) Then
            For i = 0 To UBound(x)
                l1(i) = l1(i) * coeff(0)
            Next
        End If
        If UBound(coeff) = UBound(x) Then
            For i = 0 To UBound(x)
                l2(i) = l2(i) * coeff(i)
            Next
        End If
        If UBound(coeff) <> UBound(x) Then
            For i = 0 To UBound(x)
                l2(i) = l2(i) * coeff(0)
            Next
        End If
        For i = in1 To in2
            pt(i).sizemode = PictureBoxSizeMode.StretchImage
        Next
        For i = in1 To in2
            ' A 40-pixel-wide image with coeff 0.5 gives l1 of 20, which is then multiplied by
            ' rs as the position was.
            pt(i).Width = l1(i - in1) * rs
        Next
        For i = in1 To in2
            pt(i).Height = l2(i - in1) * HeightScale
        Next
        If UBound(imm) = UBound(x) Then
            For i = in1 To in2
                pt(i).image = mag_imm_picturebox(imm(i - in1)).image
            Next
        End If
        If UBound(imm) <> UBound(x) Then
            For i = in1 To in2
                pt(i).image = mag_imm_picturebox(imm(0)).image
            Next
        End If
        ' Subtracting the height makes y mark each picture's bottom edge rather than its top.
        For i = in1 To in2
            pt(i).Top = pt(i).Top - pt(i).Height
        Next
        For i = in1 To in2
            pt(i).Visible = True
        Next
        For i = in1 To in2
            pt(i).Enabled = True
        Next
        For i = in1 To in2
            pt(i).BringToFront()
        Next
        For i = in1 To in2
            pt(i).backcolor = Color.Transparent
        Next


    End Sub


End Module
