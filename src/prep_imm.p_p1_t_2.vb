Partial Module prep_imm


    ''' <summary>
    ''' Lays out one run of FirstPanelSlots, one slot per element of x. Every other argument is
    ''' either a per-slot array with the same upper bound as x, or a single value in element 0 that
    ''' is applied to the whole run.
    ''' </summary>
    Public Sub p_p1_t_2(alt, larg, x, y, size_mode, bordo, back_color, imm)

        Dim firstIndex, lastIndex, i As Object



        Dim visibleCount As Object = 0

        ' Only slots 1 to 10 are counted. Because this call leaves its own run visible, a later
        ' call starts its run after this one.
        For i = 1 To 10

            If FirstPanelSlots(i).visible = True Then visibleCount += 1

        Next

        ' Example: a zero-based x with three elements and two visible slots gives firstIndex 0+1+2
        ' = 3 and lastIndex 3+2 = 5. Slots 3 to 5 are laid out, and i - firstIndex runs over x(0)
        ' to x(2).
        firstIndex = LBound(x, 1) + 1 + visibleCount
        lastIndex = firstIndex + UBound(x, 1)

        ' The blocks below follow the same pattern: a matching upper bound picks per-slot values,
        ' and any other bound repeats element 0. For example, alt = {1} with three slots gives
        ' every slot the height 1 * HeightScale.
        If UBound(alt, 1) = UBound(x, 1) Then
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)

                    .Height = alt(i - firstIndex) * HeightScale
                End With
            Next
        Else
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .Height = alt(0) * HeightScale
                End With
            Next
        End If

        If UBound(larg, 1) = UBound(x, 1) Then
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)

                    .Width = larg(i - firstIndex) * rs
                End With
            Next
        Else
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .Width = larg(0) * rs
                End With
            Next
        End If

        ' Left has no shared-value fallback, so x must hold one entry per slot. Width and Left are
        ' scaled by rs, while Height and Top are scaled by HeightScale.
        For i = firstIndex To lastIndex
            With FirstPanelSlots(i)

                .Left = x(i - firstIndex) * rs
            End With
        Next

        If UBound(y, 1) = UBound(x, 1) Then
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)

                    .Top = y(i - firstIndex) * HeightScale
                End With
            Next
        Else
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .Top = y(0) * HeightScale
                End With
            Next
        End If

        If UBound(bordo, 1) = UBound(x, 1) Then
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)

                    .BorderStyle = bordo(i - firstIndex)
                End With
            Next
        Else
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .BorderStyle = bordo(0)
                End With
            Next
        End If

        If UBound(size_mode, 1) = UBound(x, 1) Then
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .SizeMode = size_mode(i - firstIndex)

                End With
            Next
        Else
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .SizeMode = size_mode(0)
                End With
            Next
        End If

        If UBound(back_color, 1) = UBound(x, 1) Then
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .BackColor = back_color(i - firstIndex)

                End With
            Next
        Else
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .BackColor = back_color(0)
                End With
            Next
        End If

        ' Each imm entry is an index into mag_imm_picturebox, and the picture of that entry is
        ' assigned to the slot.
        If UBound(imm, 1) = UBound(x, 1) Then
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .image = mag_imm_picturebox(imm(i - firstIndex)).image
                End With
            Next
        Else
            For i = firstIndex To lastIndex
                With FirstPanelSlots(i)
                    .image = mag_imm_picturebox(imm(0)).image
                End With
            Next
        End If

        ' Slots are shown and enabled only after every property of the run has been set.
        For i = firstIndex To lastIndex
            With FirstPanelSlots(i)
                .Visible = True
            End With
        Next

        For i = firstIndex To lastIndex
            With FirstPanelSlots(i)
                .Enabled = True

            End With
        Next

    End Sub

End Module
