''' <summary>
''' All 84 picture boxes come from InitializeComponent; PictureBox84 gets no image.
''' </summary>
Public Class MagnifierForm4

End Class
