''' <summary>
''' A form class with no code of its own.
''' </summary>
Public Class Form1

End Class
