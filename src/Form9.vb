' SKELETON (to be replaced)
Public Class Form9
    Inherits System.Windows.Forms.Form
    Friend WithEvents TreeView1 As New System.Windows.Forms.TreeView
End Class
