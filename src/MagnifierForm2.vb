''' <summary>
''' Picture store for slots 101 to 200 of mag_imm_picturebox: carica_mag_imm puts PictureBoxN of
''' this form in slot 100 + N. The first commit had no such form, so every box holds a blank
''' placeholder picture (all of them point at Resources\blank.png in MagnifierForm2.resx) until the
''' real pictures are put back.
''' </summary>
Public Class MagnifierForm2

End Class
