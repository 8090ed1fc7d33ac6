''' <summary>
''' Creates twenty picture boxes, keeps them in ShapeSlots at slots 1 to 20, puts them on MainForm
''' and hides them, as carica_st does for Shapes. No handlers: picks go through pt.
''' </summary>
Module carica_s1_t
    Sub carica_20s1()
        For slot As Integer = 1 To 20
            ShapeSlots(slot) = New PictureBox
            MainForm.Controls.Add(ShapeSlots(slot))
            ShapeSlots(slot).Visible = False
        Next
    End Sub
End Module
