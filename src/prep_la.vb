''' <summary>
''' Fills blocks of pre-built form controls from parallel arrays. Each routine counts how many
''' controls in its slot array are already visible, takes the next run of slots after that count,
''' and gives each slot a size, position, font, text, colors, alignment and border. Heights and tops
''' are multiplied by HeightScale, and widths and lefts by rs. An array whose upper bound matches x
''' supplies one value per slot, while any other length makes element 0 apply to every slot. No
''' routine here hides a control, so repeated calls on the same array append block after block, and
''' ApplyDefaultLabelLayout fixes most styling before handing off to ApplyLabelLayoutWithText.
''' </summary>
Module prep_la
    ''' <summary>
    ''' Places one block of LabelSlots controls, one per element of x. Every argument is read
    ''' through UBound and an index, so each is expected to be an array. The parameter order differs
    ''' from the other routines: back_color comes right after y and before font, and fore_c comes
    ''' last. Callers must match this order exactly.
    ''' </summary>
    Sub ApplyLabelLayout(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal back_color, ByVal font, ByVal align, ByVal bordo, ByVal fore_c)
        ' The number of visible slots among LabelSlots(1) to LabelSlots(70) is used as the offset,
        ' so the block starts right after them on the assumption that they fill slots 1 upward.
        ' With 3 visible and x indexed 0 to 3, istart = 0 + 1 + 3 = 4 and iend = 4 + 3 = 7.
        ' Element i then goes to slot istart + i.
        Dim temp = 0 : For SharedIndex = 1 To 70 : If LabelSlots(SharedIndex).visible = True Then temp = temp + 1
        Next : Dim istart = LBound(x) + 1 + temp, iend = istart + UBound(x)
        ' If alt has as many elements as x, each slot gets its own height; otherwise the Not
        ' branch uses alt(0) for all of them. With x of 3 elements and alt of 2, UBound 1 differs
        ' from 2, so alt(0) is used everywhere and alt(1) is ignored.
        If UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                ' Heights and tops scale by HeightScale, widths and lefts by rs, so the two axes can
                ' stretch differently. For example, alt 30 with HeightScale 1.2 gives Height 36, and
                ' larg 100 with rs 1.5 gives Width 150.
                LabelSlots(SharedIndex).Height = alt(SharedIndex - istart) * HeightScale
            Next
        End If
        ' The two conditions negate each other, so exactly one of this pair of blocks runs. The
        ' same pairing repeats for every property that follows.
        If Not UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Height = alt(0) * HeightScale
            Next
        End If
        ' Widths follow the same per-slot-or-first rule as heights, but are scaled by rs instead
        ' of HeightScale.
        If UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Width = larg(SharedIndex - istart) * rs
            Next
        End If
        If Not UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Width = larg(0) * rs
            Next
        End If
        ' Left has no fallback branch, because x sets the size of the block and so always has one
        ' value per slot.
        For SharedIndex = istart To iend
            LabelSlots(SharedIndex).Left = x(SharedIndex - istart) * rs : Next
        ' Tops scale with HeightScale like heights, so y 10 with HeightScale 2 puts the label at
        ' Top 20.
        If UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Top = y(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Top = y(0) * HeightScale
            Next
        End If
        ' Font objects are assigned as given, with no scaling. When the single-font branch runs,
        ' every slot in the block is handed the same font(0) object.
        If UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).font = font(SharedIndex - istart)
            Next
        End If
        If Not UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).font = font(0)
            Next
        End If
        ' Only this routine applies the same-length rule to text. The others copy dati over its
        ' own index range.
        If UBound(dati) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).text = dati(SharedIndex - istart)
            Next
        End If
        If Not UBound(dati) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).text = dati(0)
            Next
        End If
        ' Text color uses the same-length rule, so a one-element fore_c colors the whole block.
        If UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).ForeColor = fore_c(SharedIndex - istart)
            Next
        End If
        If Not UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).ForeColor = fore_c(0)
            Next
        End If
        If UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).TextAlign = align(SharedIndex - istart)
            Next
        End If
        If Not UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).TextAlign = align(0)
            Next
        End If
        If UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BorderStyle = bordo(SharedIndex - istart)
            Next
        End If
        If Not UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BorderStyle = bordo(0)
            Next
        End If
        ' Background color is the last property set before the block is shown.
        If UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BackColor = back_color(SharedIndex - istart)
            Next
        End If
        If Not UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BackColor = back_color(0)
            Next
        End If
        ' The slots are shown only after every property is set. Showing them also marks them
        ' occupied for the next call on LabelSlots, which includes calls to p_l_trasp.
        For SharedIndex = istart To iend
            LabelSlots(SharedIndex).Visible = True : Next
    End Sub
    ''' <summary>
    ''' Uses the same placement and scaling as ApplyLabelLayout, but on Line2Cells with 90 candidate
    ''' slots. Its parameter order puts font after y and back_color before fore_c, and it copies
    ''' text by dati's own index rather than by the same-length rule.
    ''' </summary>
    Sub ApplyLabelLayoutWithText(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal font, ByVal align, ByVal bordo, ByVal back_color, ByVal fore_c)
        ' The count of visible Line2Cells among 1 to 90 sets istart, in the same way as in
        ' ApplyLabelLayout.
        Dim temp = 0 : For SharedIndex = 1 To 90 : If Line2Cells(SharedIndex).visible = True Then temp = temp + 1
        Next : Dim istart = LBound(x) + 1 + temp, iend = istart + UBound(x)
        If UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).Height = alt(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).Height = alt(0) * HeightScale
            Next
        End If
        ' A larg of one element gives every cell the same width, larg(0) * rs.
        If UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).Width = larg(SharedIndex - istart) * rs
            Next
        End If
        If Not UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).Width = larg(0) * rs
            Next
        End If
        ' The cells are positioned horizontally from x alone. With rs 1.5, x 40 puts a cell at
        ' Left 60.
        For SharedIndex = istart To iend
            Line2Cells(SharedIndex).Left = x(SharedIndex - istart) * rs : Next
        If UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).Top = y(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).Top = y(0) * HeightScale
            Next
        End If
        ' The font comes from ApplyDefaultLabelLayout when called through it; that array has one
        ' element, so font(0) is used unless x also has one element.
        If UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).font = font(SharedIndex - istart)
            Next
        End If
        If Not UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).font = font(0)
            Next
        End If
        ' This loop is driven by dati's bounds, not by x, and element k goes to Line2Cells(istart
        ' + k). A zero-based dati of 2 elements fills istart and istart + 1, and any later cells
        ' in the block keep the text they already had. The loop also runs when x is empty.
        For SharedIndex = LBound(dati) To UBound(dati)
            Line2Cells(istart + SharedIndex).text = dati(SharedIndex)
        Next
        ' Text color is set before the background color here, which is the reverse of the
        ' parameter order.
        If UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).ForeColor = fore_c(SharedIndex - istart)
            Next
        End If
        If Not UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).ForeColor = fore_c(0)
            Next
        End If
        ' Background color applies per cell when back_color matches x in length, and otherwise
        ' uses back_color(0).
        If UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).BackColor = back_color(SharedIndex - istart)
            Next
        End If
        If Not UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).BackColor = back_color(0)
            Next
        End If
        If UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).TextAlign = align(SharedIndex - istart)
            Next
        End If
        If Not UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).TextAlign = align(0)
            Next
        End If
        ' Border is the final styling step, placed just before the visibility loop that the
        ' existing note explains.
        If UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).BorderStyle = bordo(SharedIndex - istart)
            Next
        End If
        If Not UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                Line2Cells(SharedIndex).BorderStyle = bordo(0)
            Next
        End If
        ' Visibility comes last: under Mono a new BorderStyle remakes a shown cell's window on top of
        ' the others, while showing a cell puts it back in its place in the form's z-order.
        For SharedIndex = istart To iend
            Line2Cells(SharedIndex).Visible = True : Next
    End Sub
    ''' <summary>
    ''' Same placement logic, applied to l3_t and scanning 600 candidate slots, with the
    ''' ApplyLabelLayoutWithText parameter order. Here the slots are made visible right after their
    ''' text is set, so the colors, alignment and border are applied to controls that are already
    ''' shown.
    ''' </summary>
    Sub ApplyControlLayout(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal font, ByVal align, ByVal bordo, ByVal back_color, ByVal fore_c)
        ' Visible controls among l3_t(1) to l3_t(600) determine the start of the new block.
        Dim temp = 0 : For SharedIndex = 1 To 600 : If l3_t(SharedIndex).Visible = True Then temp = temp + 1
        Next : Dim istart = LBound(x) + 1 + temp, iend = istart + UBound(x)
        ' Height uses alt per slot when lengths match, and otherwise alt(0), always times
        ' HeightScale.
        If UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Height = alt(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Height = alt(0) * HeightScale
            Next
        End If
        If UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Width = larg(SharedIndex - istart) * rs
            Next
        End If
        If Not UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Width = larg(0) * rs
            Next
        End If
        ' With rs 2, x values 5 and 50 give Left 10 and 100.
        For SharedIndex = istart To iend
            l3_t(SharedIndex).Left = x(SharedIndex - istart) * rs : Next
        If UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Top = y(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Top = y(0) * HeightScale
            Next
        End If
        ' This property is written with a capital F (Font), unlike the lower-case font used
        ' elsewhere; the assignment is otherwise the same.
        If UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Font = font(SharedIndex - istart)
            Next
        End If
        If Not UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).Font = font(0)
            Next
        End If
        ' Text is copied by dati's index into l3_t(istart + k), independent of the length of x.
        For SharedIndex = LBound(dati) To UBound(dati)
            l3_t(istart + SharedIndex).Text = dati(SharedIndex)
        Next
        ' From this point the block counts as occupied for later calls, even though the remaining
        ' properties are not yet set.
        For SharedIndex = istart To iend
            l3_t(SharedIndex).Visible = True : Next
        If UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).ForeColor = fore_c(SharedIndex - istart)
            Next
        End If
        If Not UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).ForeColor = fore_c(0)
            Next
        End If
        ' Background color is applied after the text color, following the same-length rule.
        If UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).BackColor = back_color(SharedIndex - istart)
            Next
        End If
        If Not UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).BackColor = back_color(0)
            Next
        End If
        If UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).TextAlign = align(SharedIndex - istart)
            Next
        End If
        If Not UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).TextAlign = align(0)
            Next
        End If
        ' Border is applied last, to controls that are already visible.
        If UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).BorderStyle = bordo(SharedIndex - istart)
            Next
        End If
        If Not UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                l3_t(SharedIndex).BorderStyle = bordo(0)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills LabelSlots, the same 70 slots that ApplyLabelLayout uses, so blocks from either
    ''' routine stack after each other. Unlike ApplyLabelLayout, it takes the
    ''' ApplyLabelLayoutWithText parameter order, copies dati by index, and shows the slots before
    ''' setting colors, alignment and border.
    ''' </summary>
    Sub p_l_trasp(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal font, ByVal align, ByVal bordo, ByVal back_color, ByVal fore_c)
        Dim temp = 0 : For SharedIndex = 1 To 70 : If LabelSlots(SharedIndex).visible = True Then temp = temp + 1
        Next : Dim istart = LBound(x) + 1 + temp, iend = istart + UBound(x)
        ' Heights follow the shared rule: one per slot when alt matches x, otherwise alt(0) times
        ' HeightScale.
        If UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Height = alt(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Height = alt(0) * HeightScale
            Next
        End If
        If UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Width = larg(SharedIndex - istart) * rs
            Next
        End If
        If Not UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Width = larg(0) * rs
            Next
        End If
        ' Left always comes from x, scaled by rs.
        For SharedIndex = istart To iend
            LabelSlots(SharedIndex).Left = x(SharedIndex - istart) * rs : Next
        If UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Top = y(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).Top = y(0) * HeightScale
            Next
        End If
        ' Font assignment uses the same-length rule, with no size scaling applied here.
        If UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).font = font(SharedIndex - istart)
            Next
        End If
        If Not UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).font = font(0)
            Next
        End If
        ' The k-th element of dati becomes the text of LabelSlots(istart + k).
        For SharedIndex = LBound(dati) To UBound(dati)
            LabelSlots(istart + SharedIndex).text = dati(SharedIndex)
        Next
        ' The slots become visible before their styling is complete, which marks them as taken for
        ' the next LabelSlots call.
        For SharedIndex = istart To iend
            LabelSlots(SharedIndex).Visible = True : Next
        If UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).ForeColor = fore_c(SharedIndex - istart)
            Next
        End If
        If Not UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).ForeColor = fore_c(0)
            Next
        End If
        ' Background color is chosen per slot or taken from back_color(0), depending on whether
        ' its length matches x.
        If UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BackColor = back_color(SharedIndex - istart)
            Next
        End If
        If Not UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BackColor = back_color(0)
            Next
        End If
        If UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).TextAlign = align(SharedIndex - istart)
            Next
        End If
        If Not UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).TextAlign = align(0)
            Next
        End If
        ' The border is set last, after the slots are already shown.
        If UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BorderStyle = bordo(SharedIndex - istart)
            Next
        End If
        If Not UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                LabelSlots(SharedIndex).BorderStyle = bordo(0)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Works on l1_t and counts l1_t(1) to l1_t(50) as possibly occupied, as
    ''' ApplyCompactLabelLayout does on the same array, so calls to either routine stack on the
    ''' same slots.
    ''' </summary>
    Sub p_l_traspbis(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal font, ByVal align, ByVal bordo, ByVal back_color, ByVal fore_c)
        ' Two visible slots and an x of 3 elements give istart 0 + 1 + 2 = 3 and iend 3 + 2 = 5,
        ' so l1_t(3) to l1_t(5) are filled.
        Dim temp = 0 : For SharedIndex = 1 To 50 : If l1_t(SharedIndex).visible = True Then temp = temp + 1
        Next : Dim istart = LBound(x) + 1 + temp, iend = istart + UBound(x)
        If UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Height = alt(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Height = alt(0) * HeightScale
            Next
        End If
        ' Width is per slot when larg matches x, and otherwise larg(0) times rs.
        If UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Width = larg(SharedIndex - istart) * rs
            Next
        End If
        If Not UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Width = larg(0) * rs
            Next
        End If
        ' Horizontal position comes from x, scaled by rs.
        For SharedIndex = istart To iend
            l1_t(SharedIndex).Left = x(SharedIndex - istart) * rs : Next
        If UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Top = y(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Top = y(0) * HeightScale
            Next
        End If
        ' A one-element font array styles the whole block unless x also has one element.
        If UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).font = font(SharedIndex - istart)
            Next
        End If
        If Not UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).font = font(0)
            Next
        End If
        ' Text is copied by dati's own index range, so its length need not match x.
        For SharedIndex = LBound(dati) To UBound(dati)
            l1_t(istart + SharedIndex).text = dati(SharedIndex)
        Next
        For SharedIndex = istart To iend
            l1_t(SharedIndex).Visible = True : Next
        ' Text color applies to controls that are already visible, because the visibility loop
        ' runs first.
        If UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).ForeColor = fore_c(SharedIndex - istart)
            Next
        End If
        If Not UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).ForeColor = fore_c(0)
            Next
        End If
        If UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BackColor = back_color(SharedIndex - istart)
            Next
        End If
        If Not UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BackColor = back_color(0)
            Next
        End If
        If UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).TextAlign = align(SharedIndex - istart)
            Next
        End If
        If Not UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).TextAlign = align(0)
            Next
        End If
        ' The border follows the same-length rule and is the final step.
        If UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BorderStyle = bordo(SharedIndex - istart)
            Next
        End If
        If Not UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BorderStyle = bordo(0)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body matches p_l_traspbis step for step on the same l1_t slots, but the last two
    ''' parameters are fore_c then back_color, the reverse of p_l_traspbis. Passing arguments in the
    ''' other routine's order swaps the text and background colors.
    ''' </summary>
    Sub ApplyCompactLabelLayout(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal font, ByVal align, ByVal bordo, ByVal fore_c, ByVal back_color)
        Dim temp = 0 : For SharedIndex = 1 To 50 : If l1_t(SharedIndex).visible = True Then temp = temp + 1
        Next : Dim istart = LBound(x) + 1 + temp, iend = istart + UBound(x)
        ' Heights for the l1_t block are scaled by HeightScale, as in every routine here.
        If UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Height = alt(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Height = alt(0) * HeightScale
            Next
        End If
        If UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Width = larg(SharedIndex - istart) * rs
            Next
        End If
        If Not UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Width = larg(0) * rs
            Next
        End If
        ' Left is taken per slot from x, scaled by rs.
        For SharedIndex = istart To iend
            l1_t(SharedIndex).Left = x(SharedIndex - istart) * rs : Next
        If UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Top = y(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).Top = y(0) * HeightScale
            Next
        End If
        If UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).font = font(SharedIndex - istart)
            Next
        End If
        If Not UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).font = font(0)
            Next
        End If
        ' Element k of dati goes to l1_t(istart + k).
        For SharedIndex = LBound(dati) To UBound(dati)
            l1_t(istart + SharedIndex).text = dati(SharedIndex)
        Next
        ' Showing the slots here makes them count toward the start of the next l1_t call, whether
        ' that call comes from this routine or from p_l_traspbis.
        For SharedIndex = istart To iend
            l1_t(SharedIndex).Visible = True : Next
        ' fore_c is the ninth argument in this signature, so the caller's ninth array sets the
        ' text color.
        If UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).ForeColor = fore_c(SharedIndex - istart)
            Next
        End If
        If Not UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).ForeColor = fore_c(0)
            Next
        End If
        ' The background color comes from the tenth argument.
        If UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BackColor = back_color(SharedIndex - istart)
            Next
        End If
        If Not UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BackColor = back_color(0)
            Next
        End If
        If UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).TextAlign = align(SharedIndex - istart)
            Next
        End If
        If Not UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).TextAlign = align(0)
            Next
        End If
        ' The border follows the same-length rule.
        If UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BorderStyle = bordo(SharedIndex - istart)
            Next
        End If
        If Not UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                l1_t(SharedIndex).BorderStyle = bordo(0)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same scheme on op_t with 100 candidate slots, using the ApplyCompactLabelLayout parameter
    ''' order, with fore_c before back_color.
    ''' </summary>
    Sub ApplyOptionLayout(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal font, ByVal align, ByVal bordo, ByVal fore_c, ByVal back_color)
        ' The count of visible op_t controls among 1 to 100 sets where this block begins.
        Dim temp = 0 : For SharedIndex = 1 To 100 : If op_t(SharedIndex).visible = True Then temp = temp + 1
        Next : Dim istart = LBound(x) + 1 + temp, iend = istart + UBound(x)
        If UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).Height = alt(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(alt) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).Height = alt(0) * HeightScale
            Next
        End If
        ' Width is per slot or from larg(0), times rs.
        If UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).Width = larg(SharedIndex - istart) * rs
            Next
        End If
        If Not UBound(larg) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).Width = larg(0) * rs
            Next
        End If
        ' Left comes from x times rs, one value per slot.
        For SharedIndex = istart To iend
            op_t(SharedIndex).Left = x(SharedIndex - istart) * rs : Next
        If UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).Top = y(SharedIndex - istart) * HeightScale
            Next
        End If
        If Not UBound(y) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).Top = y(0) * HeightScale
            Next
        End If
        ' The font follows the same-length rule, with no size scaling here.
        If UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).font = font(SharedIndex - istart)
            Next
        End If
        If Not UBound(font) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).font = font(0)
            Next
        End If
        ' Text is copied by dati's index into op_t(istart + k).
        For SharedIndex = LBound(dati) To UBound(dati)
            op_t(istart + SharedIndex).text = dati(SharedIndex)
        Next
        ' The controls are shown before their colors, alignment and border are applied.
        For SharedIndex = istart To iend
            op_t(SharedIndex).Visible = True : Next
        If UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).ForeColor = fore_c(SharedIndex - istart)
            Next
        End If
        If Not UBound(fore_c) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).ForeColor = fore_c(0)
            Next
        End If
        ' Background color is per slot when back_color matches x, and otherwise back_color(0).
        If UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).BackColor = back_color(SharedIndex - istart)
            Next
        End If
        If Not UBound(back_color) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).BackColor = back_color(0)
            Next
        End If
        If UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).TextAlign = align(SharedIndex - istart)
            Next
        End If
        If Not UBound(align) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).TextAlign = align(0)
            Next
        End If
        ' The border follows the same-length rule and is the last assignment.
        If UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).BorderStyle = bordo(SharedIndex - istart)
            Next
        End If
        If Not UBound(bordo) = UBound(x) Then
            For SharedIndex = istart To iend
                op_t(SharedIndex).BorderStyle = bordo(0)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fixes the font family and style, alignment, border and text color, and leaves sizes,
    ''' positions, text, the font size car and back_color to the caller. In this signature x and y
    ''' come before dati, whereas ApplyLabelLayoutWithText takes dati before x.
    ''' </summary>
    Sub ApplyDefaultLabelLayout(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal dati, ByVal car, ByVal back_color)
        ' The font size is scaled once here, so car 12 with HeightScale 1.5 gives an 18-point font;
        ' label heights are scaled by HeightScale separately. Each of these arrays holds one value,
        ' so it applies to every slot whatever the length of x.
        Dim fonts = {New Font("arial", CType(car * HeightScale, Single), FontStyle.Bold)}, align = {2}, bordo = {1}, fore_c = {Color.Black}
        ' The arguments are reordered to match the callee's signature: dati moves before x, fonts
        ' follows y, and back_color precedes fore_c. Because fonts, align, bordo and fore_c each
        ' have upper bound 0, they match x only when x has one element, and either way every cell
        ' gets the same value.
        ApplyLabelLayoutWithText(alt, larg, dati, x, y, fonts, align, bordo, back_color, fore_c)
    End Sub
End Module
