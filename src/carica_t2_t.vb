Module carica_t2_t
    Sub carica_textbox2() 'metodo che carica nell' array creato le textbox create dopo
        ' As New applies to every name in this list, so each of the twenty variables gets its own
        ' separate TextBox.
        Dim t2_t1, t2_t2, t2_t3, t2_t4, t2_t5, t2_t6, t2_t7, t2_t8, t2_t9, t2_t10, t2_t11, t2_t12, t2_t13, t2_t14, t2_t15, t2_t16, t2_t17, t2_t18, t2_t19, t2_t20 As New TextBox
        ' Adding to MainForm.Controls puts the box on the main window; the array slot keeps a
        ' reference so other forms can reach it by index.
        MainForm.Controls.Add(t2_t1) : TextSlotGroup2(1) = t2_t1
        MainForm.Controls.Add(t2_t2) : TextSlotGroup2(2) = t2_t2
        MainForm.Controls.Add(t2_t3) : TextSlotGroup2(3) = t2_t3
        MainForm.Controls.Add(t2_t4) : TextSlotGroup2(4) = t2_t4
        MainForm.Controls.Add(t2_t5) : TextSlotGroup2(5) = t2_t5
        MainForm.Controls.Add(t2_t6) : TextSlotGroup2(6) = t2_t6
        MainForm.Controls.Add(t2_t7) : TextSlotGroup2(7) = t2_t7
        MainForm.Controls.Add(t2_t8) : TextSlotGroup2(8) = t2_t8
        MainForm.Controls.Add(t2_t9) : TextSlotGroup2(9) = t2_t9
        MainForm.Controls.Add(t2_t10) : TextSlotGroup2(10) = t2_t10
        MainForm.Controls.Add(t2_t11) : TextSlotGroup2(11) = t2_t11
        MainForm.Controls.Add(t2_t12) : TextSlotGroup2(12) = t2_t12
        MainForm.Controls.Add(t2_t13) : TextSlotGroup2(13) = t2_t13
        MainForm.Controls.Add(t2_t14) : TextSlotGroup2(14) = t2_t14
        MainForm.Controls.Add(t2_t15) : TextSlotGroup2(15) = t2_t15
        MainForm.Controls.Add(t2_t16) : TextSlotGroup2(16) = t2_t16
        MainForm.Controls.Add(t2_t17) : TextSlotGroup2(17) = t2_t17
        MainForm.Controls.Add(t2_t18) : TextSlotGroup2(18) = t2_t18
        MainForm.Controls.Add(t2_t19) : TextSlotGroup2(19) = t2_t19
        MainForm.Controls.Add(t2_t20) : TextSlotGroup2(20) = t2_t20
        ' The loop counter is the shared CurrentIndex, so after this sub it holds 21, which any
        ' form reading it later will see.
        For CurrentIndex = 1 To 20
            ' Hiding happens after all twenty are added; calling the sub again adds twenty more
            ' boxes and overwrites the slots.
            TextSlotGroup2(CurrentIndex).visible = False
        Next
    End Sub
End Module
