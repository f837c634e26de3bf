' SKELETON (to be replaced)
Partial Public Class Form6
    Public Sub singoli()
    End Sub
    Public Sub cambiaval(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Public Sub salvaparziale()
    End Sub
End Class
