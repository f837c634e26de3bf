' SKELETON (to be replaced)
Namespace My.Resources
    Friend Module Resources
        Friend ReadOnly Property loghi1() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(1, 1)
            End Get
        End Property
        Friend ReadOnly Property _1() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(1, 1)
            End Get
        End Property
    End Module
End Namespace
