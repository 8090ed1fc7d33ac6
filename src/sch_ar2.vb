''' <summary>
''' An empty class that declares no fields, methods or events.
''' </summary>
Public Class sch_ar2

End Class
