Module prep_sh
    ''' <summary>
    ''' Places one line picture control for each element of x, filling the slots that follow those
    ''' already tagged "attiva". Every other argument array either has the same upper bound as x,
    ''' giving one value per slot, or its element 0 is used for all slots. For example, with x = {1,
    ''' 2, 3} and alt = {4}, UBound(alt) is 0 and not 2, so all three slots get height 4 times
    ''' HeightScale.
    ''' </summary>
    Public Sub ArrangeLines(alt, larg, x, y, imm, adatt, bordo)
        Dim firstSlot, lastSlot, slot, cont
        cont = 0
        ' Slots 1 to 30 are counted here, and the count becomes an offset, so the slots in use
        ' must be exactly the first cont ones, with no gaps.
        For slot = 1 To 30
            If StripLines(slot).tag = "attiva" Then cont = cont + 1


        Next
        ' With cont = 2 and x running from 0 to 2, firstSlot is 0 + 1 + 2 = 3 and lastSlot is 3 +
        ' 2 = 5. Slots 3 to 5 are filled while slot - firstSlot walks x from 0 to 2, so the
        ' formula expects x to start at index 0.
        firstSlot = LBound(x) + 1 + cont
        lastSlot = firstSlot + UBound(x)


        For slot = firstSlot To lastSlot
            ' Later calls count this tag, so marking the slot here keeps the next call from
            ' placing over it.
            StripLines(slot).tag = "attiva"
            ' Vertical values (height and top) are scaled by HeightScale, and horizontal ones
            ' (width and left) by rs.
            If UBound(alt) = UBound(x) Then StripLines(slot).Height = alt(slot - firstSlot) * HeightScale Else StripLines(slot).Height = alt(0) * HeightScale
            If UBound(larg) = UBound(x) Then StripLines(slot).Width = larg(slot - firstSlot) * rs Else StripLines(slot).Width = larg(0) * rs
            ' x has no shared fallback, because its bounds set how many slots are filled, so each
            ' slot takes its own left position.
            StripLines(slot).Left = x(slot - firstSlot) * rs
            If UBound(y) = UBound(x) Then StripLines(slot).Top = y(slot - firstSlot) * HeightScale Else StripLines(slot).Top = y(0) * HeightScale
            If UBound(bordo) = UBound(x) Then StripLines(slot).BorderStyle = bordo(slot - firstSlot) Else StripLines(slot).BorderStyle = bordo(0)
            If UBound(adatt) = UBound(x) Then StripLines(slot).SizeMode = adatt(slot - firstSlot) Else StripLines(slot).SizeMode = adatt(0)
            'carica il framework vuoto adattabile
            If UBound(imm) = UBound(x) Then StripLines(slot).image = imm(slot - firstSlot) Else StripLines(slot).image = imm(0)

            StripLines(slot).Visible = True
            StripLines(slot).Enabled = True
        Next slot
    End Sub


    ''' <summary>
    ''' Places ellipses the same way as ArrangeLines, but finds the slots in use by Visible rather
    ''' than by tag and sets no tag. Hiding an ellipse therefore lowers the count that the next call
    ''' starts from.
    ''' </summary>
    Public Sub ArrangeEllipses(alt, larg, x, y, imm, adatt, bordo)

        Dim firstSlot, lastSlot, slot, cont
        cont = 0
        ' Only slots 1 to 10 are checked.
        For slot = 1 To 10
            If elliss_t(slot).visible = True Then cont = cont + 1


        Next
        firstSlot = LBound(x) + 1 + cont
        lastSlot = firstSlot + UBound(x)


        For slot = firstSlot To lastSlot
            If UBound(alt) = UBound(x) Then elliss_t(slot).Height = alt(slot - firstSlot) * HeightScale Else elliss_t(slot).Height = alt(0) * HeightScale
            If UBound(larg) = UBound(x) Then elliss_t(slot).Width = larg(slot - firstSlot) * rs Else elliss_t(slot).Width = larg(0) * rs
            elliss_t(slot).Left = x(slot - firstSlot) * rs
            If UBound(y) = UBound(x) Then elliss_t(slot).Top = y(slot - firstSlot) * HeightScale Else elliss_t(slot).Top = y(0) * HeightScale
            If UBound(bordo) = UBound(x) Then elliss_t(slot).BorderStyle = bordo(slot - firstSlot) Else elliss_t(slot).BorderStyle = bordo(0)
            If UBound(adatt) = UBound(x) Then elliss_t(slot).SizeMode = adatt(slot - firstSlot) Else elliss_t(slot).SizeMode = adatt(0)
            'carica il framework vuoto adattabile
            If UBound(imm) = UBound(x) Then elliss_t(slot).image = imm(slot - firstSlot) Else elliss_t(slot).image = imm(0)

            elliss_t(slot).Visible = True
            elliss_t(slot).Enabled = True
        Next slot
    End Sub

    ''' <summary>
    ''' Sizes and positions shape slots like the other subs, but fixes their border and size mode.
    ''' It gives every placed slot one image, chosen from forma, spess and border_c.
    ''' </summary>
    Public Sub ArrangeFirstSet(alt, larg, x, y, forma, spess, border_c)
        Dim firstSlot, lastSlot, slot, cont, img
        cont = 0
        For slot = 1 To 10
            ' Slots in use are the visible ones, and this sub makes its own slots visible only in
            ' the later loop, after sizing.
            If ShapeSlots(slot).visible = True Then cont = cont + 1


        Next
        firstSlot = LBound(x) + 1 + cont
        lastSlot = firstSlot + UBound(x)


        For slot = firstSlot To lastSlot
            If UBound(alt) = UBound(x) Then ShapeSlots(slot).Height = alt(slot - firstSlot) * HeightScale Else ShapeSlots(slot).Height = alt(0) * HeightScale
            If UBound(larg) = UBound(x) Then ShapeSlots(slot).Width = larg(slot - firstSlot) * rs Else ShapeSlots(slot).Width = larg(0) * rs
            ShapeSlots(slot).Left = x(slot - firstSlot) * rs
            If UBound(y) = UBound(x) Then ShapeSlots(slot).Top = y(slot - firstSlot) * HeightScale Else ShapeSlots(slot).Top = y(0) * HeightScale
            ' Border and size mode are fixed because this sub takes no bordo or adatt arguments.
            ShapeSlots(slot).BorderStyle = BorderStyle.None
            ShapeSlots(slot).SizeMode = PictureBoxSizeMode.StretchImage
        Next slot
        'PAERTE GRAFICA
        img = Nothing
        ' Each matching combination picks one entry of mag_imm_picturebox, from 86 to 89; for
        ' example, forma 2 with spess 1 and black takes entry 88. Any other combination, such as
        ' spess 2, leaves img as Nothing, so the slots show no image.
        If forma = 1 And spess = 1 And border_c = Color.Red Then img = mag_imm_picturebox(86).image
        If forma = 1 And spess = 1 And border_c = Color.Black Then img = mag_imm_picturebox(86 + 1).image
        If forma = 2 And spess = 1 And border_c = Color.Black Then img = mag_imm_picturebox(86 + 2).image
        If forma = 3 And spess = 1 And border_c = Color.Black Then img = mag_imm_picturebox(86 + 3).image

        'carica il framework 
        For slot = firstSlot To lastSlot
            ' The single image chosen above goes to every slot from firstSlot to lastSlot.
            ShapeSlots(slot).image = img
            ShapeSlots(slot).Visible = True
            ShapeSlots(slot).Enabled = True
        Next slot
        For slot = firstSlot To lastSlot
            ' The background is made transparent after the image is set, in a separate loop over
            ' the same slots.
            ShapeSlots(slot).backcolor = Color.Transparent
        Next slot

    End Sub

    ''' <summary>
    ''' Places controls the same way as ArrangeEllipses but on p2_t. Free slots are
    ''' found by Visible over slots 1 to 10, and each array is either per slot or shared through
    ''' element 0.
    ''' </summary>
    Public Sub ArrangeSecondSet(alt, larg, x, y, imm, adatt, bordo)

        Dim firstSlot, lastSlot, slot, cont
        cont = 0
        For slot = 1 To 10
            If p2_t(slot).visible = True Then cont = cont + 1


        Next
        firstSlot = LBound(x) + 1 + cont
        lastSlot = firstSlot + UBound(x)


        For slot = firstSlot To lastSlot
            If UBound(alt) = UBound(x) Then p2_t(slot).Height = alt(slot - firstSlot) * HeightScale Else p2_t(slot).Height = alt(0) * HeightScale
            If UBound(larg) = UBound(x) Then p2_t(slot).Width = larg(slot - firstSlot) * rs Else p2_t(slot).Width = larg(0) * rs
            p2_t(slot).Left = x(slot - firstSlot) * rs
            If UBound(y) = UBound(x) Then p2_t(slot).Top = y(slot - firstSlot) * HeightScale Else p2_t(slot).Top = y(0) * HeightScale
            If UBound(bordo) = UBound(x) Then p2_t(slot).BorderStyle = bordo(slot - firstSlot) Else p2_t(slot).BorderStyle = bordo(0)
            If UBound(adatt) = UBound(x) Then p2_t(slot).SizeMode = adatt(slot - firstSlot) Else p2_t(slot).SizeMode = adatt(0)
            'carica il framework vuoto adattabile
            If UBound(imm) = UBound(x) Then p2_t(slot).image = imm(slot - firstSlot) Else p2_t(slot).image = imm(0)

            p2_t(slot).Visible = True
            p2_t(slot).Enabled = True
        Next slot
    End Sub

    ''' <summary>
    ''' Places lines the same way as ArrangeLines, but counts only slots 1 to 10 to find where to
    ''' start, and sets the tag after the slot is shown rather than first.
    ''' </summary>
    Public Sub PrepareImage(alt, larg, x, y, imm, adatt, bordo)
        'locazione collegamento ad array di forms.. posizioni obbligata

        Dim firstSlot, lastSlot, slot, cont
        cont = 0
        For slot = 1 To 10
            If StripLines(slot).tag = "attiva" Then cont = cont + 1


        Next
        firstSlot = LBound(x) + 1 + cont
        lastSlot = firstSlot + UBound(x)


        For slot = firstSlot To lastSlot
            If UBound(alt) = UBound(x) Then StripLines(slot).Height = alt(slot - firstSlot) * HeightScale Else StripLines(slot).Height = alt(0) * HeightScale
            If UBound(larg) = UBound(x) Then StripLines(slot).Width = larg(slot - firstSlot) * rs Else StripLines(slot).Width = larg(0) * rs
            StripLines(slot).Left = x(slot - firstSlot) * rs
            If UBound(y) = UBound(x) Then StripLines(slot).Top = y(slot - firstSlot) * HeightScale Else StripLines(slot).Top = y(0) * HeightScale
            If UBound(bordo) = UBound(x) Then StripLines(slot).BorderStyle = bordo(slot - firstSlot) Else StripLines(slot).BorderStyle = bordo(0)
            If UBound(adatt) = UBound(x) Then StripLines(slot).SizeMode = adatt(slot - firstSlot) Else StripLines(slot).SizeMode = adatt(0)
            'carica il framework vuoto adattabile
            If UBound(imm) = UBound(x) Then StripLines(slot).image = imm(slot - firstSlot) Else StripLines(slot).image = imm(0)

            StripLines(slot).Visible = True
            StripLines(slot).Enabled = True
            ' The tag lets the next call to this sub or to ArrangeLines count the slot as in use.
            StripLines(slot).tag = "attiva"

        Next slot
    End Sub

End Module
