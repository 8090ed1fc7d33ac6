Partial Module prep_imm

    ''' <summary>
    ''' Lays out a run of picture slots from the global pt array on the exercise screen. It
    ''' counts the visible slots among 1 to 170 and starts filling at the next index, so already
    ''' visible slots must be a contiguous block starting at 1. It fills one slot per element of x.
    ''' For every other property list, an upper bound equal to x's means one value per slot; any
    ''' other length means element 0 is shared by all slots. Heights and tops are multiplied by
    ''' HeightScale, and widths and lefts by rs. Finally it shows and enables the slots and
    ''' makes their backgrounds transparent.
    ''' </summary>
    Public Sub p_im(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal imm, ByVal adatt, ByVal bordo)
        Dim ic, fi, i As Object
        Dim j As Object
        j = 0
        ' j ends as the number of visible slots in this range. It is used as an offset, so a
        ' hidden slot between visible ones would let the next layout overwrite a visible slot.
        For i = 1 To 170 Step 1
            If (variabili_public.pt(i).visible = True) Then
                j = j + 1
            End If
        Next
        ' Worked example: three visible slots and x indexed 0 to 3 give ic = 1 + 3 = 4 and fi = 4
        ' + 3 = 7. Slots 4 to 7 are filled, and i - ic maps them back to list indices 0 to 3.
        ic = (LBound(x) + 1) + j
        fi = ic + UBound(x)
        ' A one-element alt list has an upper bound of 0, which does not match x's 3 in that
        ' example, so alt(0) is used for every height.
        If UBound(alt) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).Height = alt(i - ic) * variabili_public.HeightScale
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).Height = alt(0) * variabili_public.HeightScale
            Next i
        End If
        If UBound(larg) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).Width = larg(i - ic) * variabili_public.rs
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).Width = larg(0) * variabili_public.rs
            Next i
        End If
        ' x has no shared-value branch, because its length decides how many slots are used.
        For i = ic To fi Step 1
            variabili_public.pt(i).Left = x(i - ic) * variabili_public.rs
        Next i
        If UBound(y) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).Top = y(i - ic) * variabili_public.HeightScale
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).Top = y(0) * variabili_public.HeightScale
            Next i
        End If
        If UBound(bordo) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).BorderStyle = bordo(i - ic)
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).BorderStyle = bordo(0)
            Next i
        End If
        If UBound(adatt) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).SizeMode = adatt(i - ic)
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).SizeMode = adatt(0)
            Next i
        End If
        ' Assignments are late bound on Object parameters, so each list element must convert at
        ' run time to the property's type.
        If UBound(imm) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).image = imm(i - ic)
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).image = imm(0)
            Next i
        End If
        ' Slots are made visible only after they are sized and placed, so the next call's count
        ' includes them.
        For i = ic To fi Step 1
            variabili_public.pt(i).Visible = True
        Next i
        For i = ic To fi Step 1
            variabili_public.pt(i).Enabled = True
        Next i
        ' Comes last, so any background colour previously left on a reused slot is replaced.
        For i = ic To fi Step 1
            variabili_public.pt(i).backcolor = Color.Transparent
        Next i

    End Sub

    ''' <summary>
    ''' Same layout as p_im, but sets no image and assigns BackColor from back_color
    ''' with the same one-per-slot or shared rule. BackColor is not reset to transparent.
    ''' </summary>
    Public Sub p_im_bis(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal adatt, ByVal bordo, ByVal back_color)
        Dim ic, fi, i As Object
        Dim j As Object
        j = 0
        ' The visible-slot count here scans slots 1 to 170, as in p_im.
        For i = 1 To 170 Step 1
            If (variabili_public.pt(i).visible = True) Then
                j = j + 1
            End If
        Next
        ic = (LBound(x) + 1) + j
        fi = ic + UBound(x)
        If UBound(alt) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).Height = alt(i - ic) * variabili_public.HeightScale
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).Height = alt(0) * variabili_public.HeightScale
            Next i
        End If
        If UBound(larg) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).Width = larg(i - ic) * variabili_public.rs
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).Width = larg(0) * variabili_public.rs
            Next i
        End If
        For i = ic To fi Step 1
            variabili_public.pt(i).Left = x(i - ic) * variabili_public.rs
        Next i
        If UBound(y) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).Top = y(i - ic) * variabili_public.HeightScale
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).Top = y(0) * variabili_public.HeightScale
            Next i
        End If
        If UBound(bordo) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).BorderStyle = bordo(i - ic)
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).BorderStyle = bordo(0)
            Next i
        End If
        If UBound(adatt) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).SizeMode = adatt(i - ic)
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).SizeMode = adatt(0)
            Next i
        End If
        ' A single colour in back_color paints every slot. A list as long as x paints slot ic + k
        ' with element k.
        If UBound(back_color) = UBound(x) Then
            For i = ic To fi Step 1
                variabili_public.pt(i).BackColor = back_color(i - ic)
            Next i
        Else
            For i = ic To fi Step 1
                variabili_public.pt(i).BackColor = back_color(0)
            Next i
        End If
        ' Visible and Enabled are set last, after the colour is assigned.
        For i = ic To fi Step 1
            variabili_public.pt(i).Visible = True
        Next i
        For i = ic To fi Step 1
            variabili_public.pt(i).Enabled = True
        Next i
    End Sub
End Module
