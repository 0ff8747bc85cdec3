''' <summary>
''' An empty form class with no members or event handlers.
''' </summary>
Public Class Form1

End Class
