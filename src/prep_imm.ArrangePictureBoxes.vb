#Disable Warning IDE1006
Partial Friend Module prep_imm
    ''' <summary>
    ''' Places a group of slots from pt after those already visible, then sets each one's
    ''' left, bottom, border, image, scale and visibility. Each of y, bordo, imm, coeff and vis is
    ''' per item when its upper bound matches x's; otherwise its element 0 applies to every slot.
    ''' </summary>
    Public Sub ArrangePictureBoxes(x, y, imm, coeff, bordo, vis)
        Dim i, o, k, n As Object : n = 0
        Dim tabx(), taby()
        ' The count n of visible slots among 1 to 40 decides where the new group starts.
        For k = 1 To 40
            If pt(k).visible = True Then n = n + 1
        Next k
        ' With a zero-based x of two items and three visible slots, i is 4 and o is 5.
        i = LBound(x) + 1 + n
        o = i + UBound(x)
        For k = i To o
            pt(k).Left = x(k - i) * rs
        Next k
        If UBound(y) = UBound(x) Then For k = i To o : pt(k).Top = y(k - i) * HeightScale : Next k
        If UBound(y) <> UBound(x) Then For k = i To o : pt(k).Top = y(0) * HeightScale : Next k
        If UBound(bordo) = UBound(x) Then For k = i To o : pt(k).BorderStyle = bordo(k - i) : Next k
        If UBound(bordo) <> UBound(x) Then For k = i To o : pt(k).BorderStyle = bordo(0) : Next k
        ' AutoSize makes the image assignment below give each slot its image's own pixel size as
        ' PreferredSize, which is read back into tabx and taby (Mono does not resize a hidden slot).
        For k = i To o : pt(k).SizeMode = PictureBoxSizeMode.AutoSize : Next k
        If UBound(imm) = UBound(x) Then For k = i To o : pt(k).image = mag_imm_picturebox(imm(k - i)).image : Next k
        If UBound(imm) <> UBound(x) Then For k = i To o : pt(k).image = mag_imm_picturebox(imm(0)).image : Next k
        ReDim tabx(UBound(x)) : ReDim taby(UBound(x))
        For k = 0 To UBound(x)
            tabx(k) = pt(i + k).PreferredSize.Width
        Next k
        For k = 0 To UBound(x)
            taby(k) = pt(i + k).PreferredSize.Height
        Next k
        ' A natural width of 50 with coeff 2 gives 100 before the display factor is applied.
        If UBound(coeff) = UBound(x) Then For k = 0 To UBound(x) : tabx(k) = tabx(k) * coeff(k) : Next k
        If UBound(coeff) <> UBound(x) Then For k = 0 To UBound(x) : tabx(k) = tabx(k) * coeff(0) : Next k
        If UBound(coeff) = UBound(x) Then For k = 0 To UBound(x) : taby(k) = taby(k) * coeff(k) : Next k
        If UBound(coeff) <> UBound(x) Then For k = 0 To UBound(x) : taby(k) = taby(k) * coeff(0) : Next k
        ' StretchImage lets the image fill the scaled size instead of resizing the box back to the
        ' image.
        For k = i To o : pt(k).sizemode = PictureBoxSizeMode.StretchImage : Next k
        For k = i To o : pt(k).Width = tabx(k - i) * rs : Next k
        For k = i To o : pt(k).Height = taby(k - i) * HeightScale : Next k
        If UBound(imm) = UBound(x) Then For k = i To o : pt(k).image = mag_imm_picturebox(imm(k - i)).image : Next k
        If UBound(imm) <> UBound(x) Then For k = i To o : pt(k).image = mag_imm_picturebox(imm(0)).image : Next k
        ' Each slot is raised by its final height, so y gives the bottom edge rather than the top.
        For k = i To o
            pt(k).Top = pt(k).Top - pt(k).Height
        Next k
        If UBound(vis) = UBound(x) Then For k = i To o : pt(k).Visible = vis(k - i) : Next k
        If UBound(vis) <> UBound(x) Then For k = i To o : pt(k).Visible = vis(0) : Next k
        For k = i To o
            pt(k).Enabled = True
        Next k
        For k = i To o
            pt(k).BringToFront()
        Next k
        For k = i To o
            pt(k).backcolor = Color.Transparent
        Next k
    End Sub
End Module
