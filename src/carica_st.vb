''' <summary>
''' Creates twenty picture boxes, keeps them in the shared Shapes array at slots 1 to 20, puts them
''' on the MainForm default instance and then hides them all.
''' </summary>
Module carica_st
    ''' <summary>
    ''' Adding each box to MainForm.Controls makes MainForm its parent, so the form draws it and
    ''' disposes it along with itself. Shapes only holds a second reference to the same control and
    ''' needs an upper bound of at least 20.
    ''' </summary>
    Sub carica_20s()
        Shapes(1) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(1))
        Shapes(2) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(2))
        Shapes(3) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(3))
        Shapes(4) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(4))
        Shapes(5) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(5))
        Shapes(6) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(6))
        Shapes(7) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(7))
        Shapes(8) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(8))
        Shapes(9) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(9))
        Shapes(10) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(10))
        Shapes(11) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(11))
        Shapes(12) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(12))
        Shapes(13) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(13))
        Shapes(14) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(14))
        Shapes(15) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(15))
        Shapes(16) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(16))
        Shapes(17) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(17))
        Shapes(18) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(18))
        Shapes(19) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(19))
        Shapes(20) = New PictureBox
        MathExercises.MainForm.Controls.Add(Shapes(20))

        ' Reuses the shared CurrentIndex counter, so its earlier value is lost and it ends at 21.
        CurrentIndex = 1
        ' Do ... Loop While tests after the body, so slots 1 to 20 are each hidden once before the
        ' counter passes 20.
        Do
            Shapes(CurrentIndex).visible = False
            CurrentIndex = CurrentIndex + 1
        Loop While CurrentIndex <= 20
    End Sub
End Module
