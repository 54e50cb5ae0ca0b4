''' <summary>
''' An empty form class with no code of its own.
''' </summary>
Public Class My_Info_Form
End Class
