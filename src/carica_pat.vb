''' <summary>
''' Creates the ten panels held in the shared array PatternSlots, adds each to MainForm, and then
''' hides all of them. It follows the same create, register, store and hide order as the picture-box
''' loader.
''' </summary>
Module carica_pat
    Public Sub carica_10panel()
        Dim picture_pat1 As New Panel
        MainForm.Controls.Add(picture_pat1)
        ' PatternSlots needs an upper bound of at least 10; slot 0 is never filled here.
        PatternSlots(1) = picture_pat1
        Dim picture_pat2 As New Panel
        MainForm.Controls.Add(picture_pat2)
        PatternSlots(2) = picture_pat2
        Dim picture_pat3 As New Panel
        MainForm.Controls.Add(picture_pat3)
        PatternSlots(3) = picture_pat3
        Dim picture_pat4 As New Panel
        MainForm.Controls.Add(picture_pat4)
        PatternSlots(4) = picture_pat4
        Dim picture_pat5 As New Panel
        MainForm.Controls.Add(picture_pat5)
        PatternSlots(5) = picture_pat5
        Dim picture_pat6 As New Panel
        MainForm.Controls.Add(picture_pat6)
        PatternSlots(6) = picture_pat6
        Dim picture_pat7 As New Panel
        MainForm.Controls.Add(picture_pat7)
        PatternSlots(7) = picture_pat7
        Dim picture_pat8 As New Panel
        MainForm.Controls.Add(picture_pat8)
        PatternSlots(8) = picture_pat8
        Dim picture_pat9 As New Panel
        MainForm.Controls.Add(picture_pat9)
        PatternSlots(9) = picture_pat9
        Dim picture_pat10 As New Panel
        MainForm.Controls.Add(picture_pat10)
        PatternSlots(10) = picture_pat10

        ' Reuses the shared counter SharedIndex, which is left at 11 on return after slots 1 to 10
        ' are hidden.
        SharedIndex = 1
        Do
            PatternSlots(SharedIndex).visible = False
            SharedIndex = SharedIndex + 1
        Loop While SharedIndex <= 10
    End Sub
End Module
