''' <summary>
''' A screen that the tree and the File menu only open, hide and close.
''' </summary>
Public Class Form4
    Inherits System.Windows.Forms.Form
End Class
