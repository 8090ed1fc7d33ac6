Option Strict Off
Option Explicit On

Partial Module prep_imm

    ''' <summary>
    ''' Lays out the UBound(x)+1 boxes that follow those already in use; y, imm, coeff, bordo and
    ''' vis each give one value per box when their upper bound equals that of x, otherwise their
    ''' element 0 is used for every box.
    ''' </summary>
    Public Sub p_im3_6(ByVal x, ByVal y, ByVal imm, ByVal coeff, ByVal bordo, ByVal vis)

        Dim il, fl, i, ni As Object, mioarr(), miolarr()

        ' Boxes in use are counted only by their "attiva" tag among slots 1 to 90; this method
        ' never sets that tag.
        ni = 0
        For i = 1 To 90
            If pt(i).tag = "attiva" Then ni = ni + 1
        Next i
        ' With a zero-based x of three values and four active slots, il = 0+1+4 = 5 and fl = 5+2 =
        ' 7.
        il = LBound(x) + 1 + ni
        fl = il + UBound(x)
        For i = il To fl
            pt(i).Left = x(i - il) * rs
        Next i
        If UBound(y) = UBound(x) Then
            For i = il To fl
                pt(i).Top = y(i - il) * HeightScale
            Next i
        Else
            For i = il To fl
                pt(i).Top = y(0) * HeightScale
            Next i
        End If
        If UBound(bordo) = UBound(x) Then
            For i = il To fl
                pt(i).BorderStyle = bordo(i - il)
            Next i
        Else
            For i = il To fl
                pt(i).BorderStyle = bordo(0)
            Next i
        End If
        ' AutoSize makes each image's natural size the box's PreferredSize, read below as the starting
        ' size (Mono does not resize a hidden box to it).
        For i = il To fl
            pt(i).SizeMode = PictureBoxSizeMode.AutoSize
        Next i
        If UBound(imm) = UBound(x) Then
            For i = il To fl
                pt(i).image = mag_imm_picturebox(imm(i - il)).image
            Next i
        Else
            For i = il To fl
                pt(i).image = mag_imm_picturebox(imm(0)).image
            Next i
        End If
        ' The current width and height of each box are copied, then multiplied by its coefficient;
        ' a width of 40 with coeff 1.5 gives 60.
        ReDim mioarr(UBound(x))
        ReDim miolarr(UBound(x))
        For i = 0 To UBound(x)
            mioarr(i) = pt(il + i).PreferredSize.Width
        Next i
        For i = 0 To UBound(x)
            miolarr(i) = pt(il + i).PreferredSize.Height
        Next i
        If UBound(coeff) = UBound(x) Then
            For i = 0 To UBound(x)
                mioarr(i) = mioarr(i) * coeff(i)
            Next i
        Else
            For i = 0 To UBound(x)
                mioarr(i) = mioarr(i) * coeff(0)
            Next i
        End If
        If UBound(coeff) = UBound(x) Then
            For i = 0 To UBound(x)
                miolarr(i) = miolarr(i) * coeff(i)
            Next i
        Else
            For i = 0 To UBound(x)
                miolarr(i) = miolarr(i) * coeff(0)
            Next i
        End If
        For i = il To fl
            pt(i).sizemode = PictureBoxSizeMode.StretchImage
        Next i
        For i = il To fl
            ' The scaled sizes are multiplied by rs and HeightScale, like the positions.
            pt(i).Width = mioarr(i - il) * rs
        Next i
        For i = il To fl
            pt(i).Height = miolarr(i - il) * HeightScale
        Next i
        ' The images are assigned again now that the boxes stretch them to their new size.
        If UBound(imm) = UBound(x) Then
            For i = il To fl
                pt(i).image = mag_imm_picturebox(imm(i - il)).image
            Next i
        Else
            For i = il To fl
                pt(i).image = mag_imm_picturebox(imm(0)).image
            Next i
        End If

        ' Moving each box up by its height makes y its bottom edge; a Top of 300 and a height of
        ' 60 give 240.
        For i = il To fl
            pt(i).Top = pt(i).Top - pt(i).Height
        Next i
        If UBound(vis) = UBound(x) Then
            For i = il To fl
                pt(i).Visible = vis(i - il)
            Next i
        Else
            For i = il To fl
                pt(i).Visible = vis(0)
            Next i
        End If
        ' Every placed box is enabled and raised above the other controls, even when vis hides it.
        For i = il To fl
            pt(i).Enabled = True
        Next i
        For i = il To fl
            pt(i).BringToFront()
        Next i
        For i = il To fl
            pt(i).backcolor = Color.Transparent
        Next i

    End Sub

End Module
