''' <summary>
''' Declares a form class that defines no members or event handlers of its own.
''' </summary>
Public Class Form10

End Class
