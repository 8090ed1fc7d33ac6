Module carica_t3_t
    Sub carica_textbox3() 'metodo che carica nell' array creato le textbox create dopo
        ' Twenty distinct TextBox instances, one per variable, as with the second group.
        Dim t3_t1, t3_t2, t3_t3, t3_t4, t3_t5, t3_t6, t3_t7, t3_t8, t3_t9, t3_t10, t3_t11, t3_t12, t3_t13, t3_t14, t3_t15, t3_t16, t3_t17, t3_t18, t3_t19, t3_t20 As New TextBox
        ' Slot n of TextSlotGroup3 always holds box t3_tn, so index 1 to 20 maps to a fixed box on
        ' MainForm.
        MainForm.Controls.Add(t3_t1) : TextSlotGroup3(1) = t3_t1
        MainForm.Controls.Add(t3_t2) : TextSlotGroup3(2) = t3_t2
        MainForm.Controls.Add(t3_t3) : TextSlotGroup3(3) = t3_t3
        MainForm.Controls.Add(t3_t4) : TextSlotGroup3(4) = t3_t4
        MainForm.Controls.Add(t3_t5) : TextSlotGroup3(5) = t3_t5
        MainForm.Controls.Add(t3_t6) : TextSlotGroup3(6) = t3_t6
        MainForm.Controls.Add(t3_t7) : TextSlotGroup3(7) = t3_t7
        MainForm.Controls.Add(t3_t8) : TextSlotGroup3(8) = t3_t8
        MainForm.Controls.Add(t3_t9) : TextSlotGroup3(9) = t3_t9
        MainForm.Controls.Add(t3_t10) : TextSlotGroup3(10) = t3_t10
        MainForm.Controls.Add(t3_t11) : TextSlotGroup3(11) = t3_t11
        MainForm.Controls.Add(t3_t12) : TextSlotGroup3(12) = t3_t12
        MainForm.Controls.Add(t3_t13) : TextSlotGroup3(13) = t3_t13
        MainForm.Controls.Add(t3_t14) : TextSlotGroup3(14) = t3_t14
        MainForm.Controls.Add(t3_t15) : TextSlotGroup3(15) = t3_t15
        MainForm.Controls.Add(t3_t16) : TextSlotGroup3(16) = t3_t16
        MainForm.Controls.Add(t3_t17) : TextSlotGroup3(17) = t3_t17
        MainForm.Controls.Add(t3_t18) : TextSlotGroup3(18) = t3_t18
        MainForm.Controls.Add(t3_t19) : TextSlotGroup3(19) = t3_t19
        MainForm.Controls.Add(t3_t20) : TextSlotGroup3(20) = t3_t20
        ' Using CurrentIndex as the counter changes the shared variable, leaving it at 21 when the
        ' loop ends.
        For CurrentIndex = 1 To 20
            ' Visible is set through Object, so it binds at run time; these boxes stay hidden
            ' until another form shows them.
            TextSlotGroup3(CurrentIndex).visible = False
        Next
    End Sub
End Module
