Module prep_rtbox
    Public Sub p_rtb(alt, larg, x, y, back_color, testo, fine_testo)
        With MainForm.rtb
            .Enabled = True
            ' Height and Top are scaled by HeightScale, while Width and Left are scaled by
            ' rs, so alt = 3 gives a height of 3 × HeightScale.
            .Height = alt * HeightScale
            .Width = larg * rs
            .Left = x * rs
            .Top = y * HeightScale
            .BackColor = back_color
            Dim testo1, testo2

            Dim testo11, testo22
            testo11 = testo
            testo22 = fine_testo
            ' The file is reloaded on every call, so the hidden box's text and selection are fresh
            ' before the markers are searched.
            MainForm.rtbm.LoadFile("spieg2.rtf")
            ' The start offset skips the start marker and the two characters after it: a marker
            ' found at 40 with length 6 gives 40 + 6 + 2 = 48.
            testo1 = MainForm.rtbm.Find(testo11) + Len(testo11) + 2
            ' Find searches from the beginning, so the end marker's first occurrence must lie
            ' after the start offset; otherwise the selection length below goes negative.
            testo2 = MainForm.rtbm.Find(testo22)
            MainForm.rtbm.SelectionStart = testo1
            MainForm.rtbm.SelectionLength = testo2 - testo1
            ' SelectedRtf keeps the passage's formatting, and assigning it replaces everything
            ' previously shown in the visible panel.
            .RTF = MainForm.rtbm.SelectedRtf
            .Visible = True
            .Enabled = True
        End With
    End Sub
    Public Sub HighlightTextInPreviewCopy(alt, larg, x, y, back_color, testo, fine_testo)
        With MainForm.rtb
            .Enabled = True
            .Height = alt * HeightScale
            .Width = larg * rs
            .Left = x * rs
            .Top = y * HeightScale
            .BackColor = back_color
            Dim testo1, testo2

            Dim testo11, testo22
            testo11 = testo
            testo22 = fine_testo
            ' The steps match the first routine, using the same hidden box and the same output
            ' panel.
            MainForm.rtbm.LoadFile("spieg2.rtf")
            testo1 = MainForm.rtbm.Find(testo11) + Len(testo11) + 2
            testo2 = MainForm.rtbm.Find(testo22)
            MainForm.rtbm.SelectionStart = testo1
            MainForm.rtbm.SelectionLength = testo2 - testo1
            .RTF = MainForm.rtbm.SelectedRtf
            .Visible = True
            .Enabled = True
        End With
    End Sub
    Public Sub p_rtb2(alt, larg, x, y, back_color, testo, fine_testo)
        With MainForm.rtb
            .Enabled = True
            .Height = alt * HeightScale
            .Width = larg * rs
            .Left = x * rs
            .Top = y * HeightScale
            .BackColor = back_color
            Dim testo1, testo2

            Dim testo11, testo22
            testo11 = testo
            testo22 = fine_testo
            ' Only the hidden box differs here: rtbm2 holds the loaded document, but the text
            ' still goes to rtb.
            MainForm.rtbm2.LoadFile("spieg2.rtf")
            testo1 = MainForm.rtbm2.Find(testo11) + Len(testo11) + 2
            testo2 = MainForm.rtbm2.Find(testo22)
            MainForm.rtbm2.SelectionStart = testo1
            MainForm.rtbm2.SelectionLength = testo2 - testo1
            .RTF = MainForm.rtbm2.SelectedRtf
            .Visible = True
            .Enabled = True
        End With
    End Sub
End Module
