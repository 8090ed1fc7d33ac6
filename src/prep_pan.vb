Module prep_pan
    Sub PreparePanels(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal back_ground_image, ByVal back_ground_image_layout, ByVal bordo)
        Dim i
        ' Visible slots among the first ten are counted, so the new panels start right after that
        ' many slots.
        Dim ii = 0 : For i = 1 To 10 : If PatternSlots(i).visible = True Then ii += 1
        Next i
        ' With a zero-based x, i1 = ii+1 and iN = ii+1+UBound(x), one slot per entry of x; two
        ' visible slots and three x values fill slots 3 to 5.
        Dim i1 = LBound(x) + 1 + ii
        Dim [iN] = i1 + UBound(x)

        ' Each property gives one value per panel when its array matches x in length; otherwise
        ' its first element goes to every panel, so alt = {4} sets all heights to 4*HeightScale.
        If UBound(alt) = UBound(x) Then For i = i1 To [iN] : PatternSlots(i).Height = alt(i - i1) * HeightScale : Next
        If UBound(alt) <> UBound(x) Then For i = i1 To [iN] : PatternSlots(i).Height = alt(0) * HeightScale : Next

        If UBound(larg) = UBound(x) Then For i = i1 To [iN] : PatternSlots(i).Width = larg(i - i1) * rs : Next
        If UBound(larg) <> UBound(x) Then For i = i1 To [iN] : PatternSlots(i).Width = larg(0) * rs : Next

        ' x is always read per panel, which is why it decides how many panels are laid out.
        For i = i1 To [iN] : PatternSlots(i).Left = x(i - i1) * rs : Next
        If UBound(y) = UBound(x) Then For i = i1 To [iN] : PatternSlots(i).Top = y(i - i1) * HeightScale : Next
        If UBound(y) <> UBound(x) Then For i = i1 To [iN] : PatternSlots(i).Top = y(0) * HeightScale : Next

        If UBound(bordo) = UBound(x) Then For i = i1 To [iN] : PatternSlots(i).BorderStyle = bordo(i - i1) : Next
        If UBound(bordo) <> UBound(x) Then For i = i1 To [iN] : PatternSlots(i).BorderStyle = bordo(0) : Next

        If UBound(back_ground_image_layout) = UBound(x) Then For i = i1 To [iN] : PatternSlots(i).backgroundimagelayout = back_ground_image_layout(i - i1) : Next
        If UBound(back_ground_image_layout) <> UBound(x) Then For i = i1 To [iN] : PatternSlots(i).backgroundimagelayout = back_ground_image_layout(0) : Next

        If UBound(back_ground_image) = UBound(x) Then For i = i1 To [iN] : PatternSlots(i).backgroundimage = back_ground_image(i - i1) : Next
        If UBound(back_ground_image) <> UBound(x) Then For i = i1 To [iN] : PatternSlots(i).backgroundimage = back_ground_image(0) : Next

        ' Panels are shown and enabled only after every size, position, border and image is set.
        For i = i1 To [iN] : PatternSlots(i).Visible = True : Next
        For i = i1 To [iN] : PatternSlots(i).Enabled = True : Next
    End Sub
End Module
