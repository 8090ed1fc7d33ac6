''' <summary>
''' Empty user half of the form; its default constructor runs InitializeComponent, which builds
''' every tile.
''' </summary>
Public Class MagnifierForm1

End Class
