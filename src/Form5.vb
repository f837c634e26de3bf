' SKELETON (to be replaced)
Public Class Form5
    Inherits System.Windows.Forms.Form
    Friend WithEvents TreeView1 As New System.Windows.Forms.TreeView
    Friend WithEvents Timer2 As New System.Windows.Forms.Timer
    Public Sub cicloa()
    End Sub
End Class
