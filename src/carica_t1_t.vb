''' <summary>
''' Creates ten text boxes on the MainForm default instance, keeps them in the shared TextSlotGroup1
''' array at slots 1 to 10 and then hides them.
''' </summary>
Module carica_t1_t
    ''' <summary>
    ''' Each box is added to the form first and then stored, so the form and the array share one
    ''' control. TextSlotGroup1 needs an upper bound of at least 10.
    ''' </summary>
    Sub carica_10textbox1()
        Dim nuovaTextBox1 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox1)
        TextSlotGroup1(1) = nuovaTextBox1

        Dim nuovaTextBox2 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox2)
        TextSlotGroup1(2) = nuovaTextBox2

        Dim nuovaTextBox3 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox3)
        TextSlotGroup1(3) = nuovaTextBox3

        Dim nuovaTextBox4 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox4)
        TextSlotGroup1(4) = nuovaTextBox4

        Dim nuovaTextBox5 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox5)
        TextSlotGroup1(5) = nuovaTextBox5

        Dim nuovaTextBox6 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox6)
        TextSlotGroup1(6) = nuovaTextBox6

        Dim nuovaTextBox7 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox7)
        TextSlotGroup1(7) = nuovaTextBox7

        Dim nuovaTextBox8 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox8)
        TextSlotGroup1(8) = nuovaTextBox8

        Dim nuovaTextBox9 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox9)
        TextSlotGroup1(9) = nuovaTextBox9

        Dim nuovaTextBox10 As New TextBox
        MathExercises.MainForm.Controls.Add(nuovaTextBox10)
        TextSlotGroup1(10) = nuovaTextBox10

        ' Reuses the shared CurrentIndex counter, overwriting its earlier value and leaving it at
        ' 11. Because the test follows the body, slots 1 to 10 are each hidden once.
        CurrentIndex = 1
        Do
            TextSlotGroup1(CurrentIndex).visible = False
            CurrentIndex = CurrentIndex + 1
        Loop While CurrentIndex <= 10

    End Sub

End Module
