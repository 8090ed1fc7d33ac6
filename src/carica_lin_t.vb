''' <summary>
''' Creates the picture boxes used as strip lines, keeps them in StripLines at slots 1 to 30, puts
''' them on MainForm and hides them. No handlers: the lines take no input. Their Tag stays Nothing,
''' so the counts of lines tagged "attiva" start at 0.
''' </summary>
Module carica_lin_t
    Sub carica_10lin()
        For slot As Integer = 1 To 30
            StripLines(slot) = New PictureBox
            MainForm.Controls.Add(StripLines(slot))
            StripLines(slot).Visible = False
        Next
    End Sub
End Module
