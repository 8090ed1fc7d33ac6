''' <summary>
''' Builds the fifty picture boxes that the rest of the program reaches through the shared array
''' p3_t, placing each on MainForm and leaving all of them hidden. The single routine first creates
''' and registers every box, then walks slots 1 through 50 with the shared counter SharedIndex to
''' hide them. The array must already exist with room for index 50 before the call.
''' </summary>
Module carica_p3_t
    ''' <summary>
    ''' Each call makes fresh controls: a second call would add another fifty boxes to MainForm and
    ''' overwrite the array slots, while the earlier boxes stay in the form's Controls collection.
    ''' No position, size or image is set here, so whatever shows them must set those first.
    ''' </summary>
    Public Sub carica_picturebox3()
        ' Every box goes through the same three steps: it is created, added to MainForm.Controls
        ' so the form holds and draws it, and then stored in p3_t.
        Dim picture_box_t As New PictureBox
        MainForm.Controls.Add(picture_box_t)
        ' The slot number is one more than the variable suffix, so slot 0 of p3_t is never filled
        ' by this routine: picture_box_t lands in slot 1 and picture_box_t49 in slot 50.
        p3_t(1) = picture_box_t
        Dim picture_box_t1 As New PictureBox
        MainForm.Controls.Add(picture_box_t1)
        p3_t(2) = picture_box_t1
        Dim picture_box_t2 As New PictureBox
        MainForm.Controls.Add(picture_box_t2)
        p3_t(3) = picture_box_t2
        Dim picture_box_t3 As New PictureBox
        MainForm.Controls.Add(picture_box_t3)
        p3_t(4) = picture_box_t3
        Dim picture_box_t4 As New PictureBox
        MainForm.Controls.Add(picture_box_t4)
        p3_t(5) = picture_box_t4
        Dim picture_box_t5 As New PictureBox
        MainForm.Controls.Add(picture_box_t5)
        p3_t(6) = picture_box_t5

        ' Slots 7 to 11 follow. The blank lines only split the run into groups and mean nothing to
        ' the code.
        Dim picture_box_t6 As New PictureBox
        MainForm.Controls.Add(picture_box_t6)
        p3_t(7) = picture_box_t6
        Dim picture_box_t7 As New PictureBox
        MainForm.Controls.Add(picture_box_t7)
        p3_t(8) = picture_box_t7
        Dim picture_box_t8 As New PictureBox
        MainForm.Controls.Add(picture_box_t8)
        p3_t(9) = picture_box_t8
        Dim picture_box_t9 As New PictureBox
        MainForm.Controls.Add(picture_box_t9)
        p3_t(10) = picture_box_t9
        Dim picture_box_t10 As New PictureBox
        MainForm.Controls.Add(picture_box_t10)
        p3_t(11) = picture_box_t10

        Dim picture_box_t11 As New PictureBox
        MainForm.Controls.Add(picture_box_t11)
        p3_t(12) = picture_box_t11
        Dim picture_box_t12 As New PictureBox
        MainForm.Controls.Add(picture_box_t12)
        p3_t(13) = picture_box_t12
        Dim picture_box_t13 As New PictureBox
        MainForm.Controls.Add(picture_box_t13)
        p3_t(14) = picture_box_t13
        Dim picture_box_t14 As New PictureBox
        MainForm.Controls.Add(picture_box_t14)
        p3_t(15) = picture_box_t14
        Dim picture_box_t15 As New PictureBox
        MainForm.Controls.Add(picture_box_t15)
        p3_t(16) = picture_box_t15

        ' Until the loop below runs, these boxes sit on the form with the control's default
        ' visibility, so nothing between here and the loop should rely on them being hidden.
        Dim picture_box_t16 As New PictureBox
        MainForm.Controls.Add(picture_box_t16)
        p3_t(17) = picture_box_t16
        Dim picture_box_t17 As New PictureBox
        MainForm.Controls.Add(picture_box_t17)
        p3_t(18) = picture_box_t17
        Dim picture_box_t18 As New PictureBox
        MainForm.Controls.Add(picture_box_t18)
        p3_t(19) = picture_box_t18
        Dim picture_box_t19 As New PictureBox
        MainForm.Controls.Add(picture_box_t19)
        p3_t(20) = picture_box_t19
        Dim picture_box_t20 As New PictureBox
        MainForm.Controls.Add(picture_box_t20)
        p3_t(21) = picture_box_t20

        Dim picture_box_t21 As New PictureBox
        MainForm.Controls.Add(picture_box_t21)
        p3_t(22) = picture_box_t21
        Dim picture_box_t22 As New PictureBox
        MainForm.Controls.Add(picture_box_t22)
        p3_t(23) = picture_box_t22
        Dim picture_box_t23 As New PictureBox
        MainForm.Controls.Add(picture_box_t23)
        p3_t(24) = picture_box_t23
        Dim picture_box_t24 As New PictureBox
        MainForm.Controls.Add(picture_box_t24)
        p3_t(25) = picture_box_t24
        Dim picture_box_t25 As New PictureBox
        MainForm.Controls.Add(picture_box_t25)
        p3_t(26) = picture_box_t25

        Dim picture_box_t26 As New PictureBox
        MainForm.Controls.Add(picture_box_t26)
        p3_t(27) = picture_box_t26
        Dim picture_box_t27 As New PictureBox
        MainForm.Controls.Add(picture_box_t27)
        p3_t(28) = picture_box_t27
        Dim picture_box_t28 As New PictureBox
        MainForm.Controls.Add(picture_box_t28)
        p3_t(29) = picture_box_t28
        Dim picture_box_t29 As New PictureBox
        MainForm.Controls.Add(picture_box_t29)
        p3_t(30) = picture_box_t29
        Dim picture_box_t30 As New PictureBox
        MainForm.Controls.Add(picture_box_t30)
        p3_t(31) = picture_box_t30

        ' From slot 32 onward the boxes are added in one unbroken run up to slot 50, the highest
        ' index the hiding loop touches.
        Dim picture_box_t31 As New PictureBox
        MainForm.Controls.Add(picture_box_t31)
        p3_t(32) = picture_box_t31
        Dim picture_box_t32 As New PictureBox
        MainForm.Controls.Add(picture_box_t32)
        p3_t(33) = picture_box_t32
        Dim picture_box_t33 As New PictureBox
        MainForm.Controls.Add(picture_box_t33)
        p3_t(34) = picture_box_t33
        Dim picture_box_t34 As New PictureBox
        MainForm.Controls.Add(picture_box_t34)
        p3_t(35) = picture_box_t34
        Dim picture_box_t35 As New PictureBox
        MainForm.Controls.Add(picture_box_t35)
        p3_t(36) = picture_box_t35
        Dim picture_box_t36 As New PictureBox
        MainForm.Controls.Add(picture_box_t36)
        p3_t(37) = picture_box_t36
        Dim picture_box_t37 As New PictureBox
        MainForm.Controls.Add(picture_box_t37)
        p3_t(38) = picture_box_t37
        Dim picture_box_t38 As New PictureBox
        MainForm.Controls.Add(picture_box_t38)
        p3_t(39) = picture_box_t38
        Dim picture_box_t39 As New PictureBox
        MainForm.Controls.Add(picture_box_t39)
        p3_t(40) = picture_box_t39
        Dim picture_box_t40 As New PictureBox
        MainForm.Controls.Add(picture_box_t40)
        p3_t(41) = picture_box_t40
        Dim picture_box_t41 As New PictureBox
        MainForm.Controls.Add(picture_box_t41)
        p3_t(42) = picture_box_t41
        Dim picture_box_t42 As New PictureBox
        MainForm.Controls.Add(picture_box_t42)
        p3_t(43) = picture_box_t42
        Dim picture_box_t43 As New PictureBox
        MainForm.Controls.Add(picture_box_t43)
        p3_t(44) = picture_box_t43
        Dim picture_box_t44 As New PictureBox
        MainForm.Controls.Add(picture_box_t44)
        p3_t(45) = picture_box_t44
        Dim picture_box_t45 As New PictureBox
        MainForm.Controls.Add(picture_box_t45)
        p3_t(46) = picture_box_t45
        Dim picture_box_t46 As New PictureBox
        MainForm.Controls.Add(picture_box_t46)
        p3_t(47) = picture_box_t46
        Dim picture_box_t47 As New PictureBox
        MainForm.Controls.Add(picture_box_t47)
        p3_t(48) = picture_box_t47
        Dim picture_box_t48 As New PictureBox
        MainForm.Controls.Add(picture_box_t48)
        p3_t(49) = picture_box_t48
        Dim picture_box_t49 As New PictureBox
        MainForm.Controls.Add(picture_box_t49)
        ' Slot 50 is the last one filled. With an upper bound below 50, p3_t would throw an
        ' index-out-of-range error before any box is hidden.
        p3_t(50) = picture_box_t49

        ' SharedIndex is a counter shared beyond this module, so this loop overwrites whatever it
        ' held. On return it is 51, one past the last slot hidden.
        SharedIndex = 1
        Do
            ' The body runs before the test, which works here because the counter starts at 1.
            ' Index 50 is still hidden: the counter reaches 51 only after that pass, and 51 <= 50
            ' ends the loop.
            p3_t(SharedIndex).visible = False
            SharedIndex = SharedIndex + 1
        Loop While SharedIndex <= 50
    End Sub
End Module
