Partial Module prep_imm
    ''' <summary>
    ''' Places new picture slots after the ones already visible. It counts the visible slots, takes
    ''' the next block of indices sized by x, and sets each layout property from a per-slot value or
    ''' one shared value. It then shows and enables the block. Every other array is checked against
    ''' x to choose between per-slot and shared values.
    ''' </summary>
    Public Sub p_p1_t(alt, larg, x, y, adatt, bordo, back_color)
        ' Only slots 1 to 10 are counted, so qnt is at most 10.
        Dim qnt = 0
        For t = 1 To 10
            If FirstPanelSlots(t).visible = True Then qnt += 1
        Next

        ' With a zero-based x of three values and two slots visible, n0 is 3 and n1 is 5, so slots
        ' 3, 4 and 5 are filled.
        Dim n0 = LBound(x) + 1 + qnt
        Dim n1 = n0 + UBound(x)

        ' When alt has as many entries as x, slot t takes alt(t - n0); otherwise every slot takes
        ' alt(0), which must then exist.
        If UBound(alt) = UBound(x) Then
            For t = n0 To n1
                FirstPanelSlots(t).Height = alt(t - n0) * HeightScale
            Next
        Else
            For t = n0 To n1
                FirstPanelSlots(t).Height = alt(0) * HeightScale
            Next
        End If


        If UBound(larg) = UBound(x) Then
            For t = n0 To n1
                FirstPanelSlots(t).Width = larg(t - n0) * rs
            Next
        Else
            For t = n0 To n1
                FirstPanelSlots(t).Width = larg(0) * rs
            Next
        End If


        ' Left has no shared form: x always supplies one value per slot.
        For t = n0 To n1
            FirstPanelSlots(t).Left = x(t - n0) * rs
        Next
        If UBound(y) = UBound(x) Then
            For t = n0 To n1
                FirstPanelSlots(t).Top = y(t - n0) * HeightScale
            Next
        Else
            For t = n0 To n1
                FirstPanelSlots(t).Top = y(0) * HeightScale
            Next
        End If

        If UBound(bordo) = UBound(x) Then
            For t = n0 To n1
                FirstPanelSlots(t).BorderStyle = bordo(t - n0)
            Next
        Else
            For t = n0 To n1
                FirstPanelSlots(t).BorderStyle = bordo(0)
            Next
        End If

        If UBound(adatt) = UBound(x) Then
            For t = n0 To n1
                FirstPanelSlots(t).SizeMode = adatt(t - n0)
            Next
        Else
            For t = n0 To n1
                FirstPanelSlots(t).SizeMode = adatt(0)
            Next
        End If

        If UBound(back_color) = UBound(x) Then
            For t = n0 To n1
                FirstPanelSlots(t).BackColor = back_color(t - n0)
            Next
        Else
            For t = n0 To n1
                FirstPanelSlots(t).BackColor = back_color(0)
            Next
        End If


        ' Slots are shown only after every property is set.
        For t = n0 To n1
            FirstPanelSlots(t).Visible = True
        Next

        For t = n0 To n1
            FirstPanelSlots(t).Enabled = True
        Next

    End Sub


End Module
