''' <summary>
''' Holds no code of its own; InitializeComponent builds every picture box from the form's embedded
''' resources.
''' </summary>
Public Class sch_ar

End Class
