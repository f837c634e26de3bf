'------------------------------------------------------------------------------
' The project's own resources, in the form of the generated Resources module: the images of
' the evaluation report, the cover logo (loghi1) and the bar segment (_1). They are blank
' placeholder PNGs under src/Resources, embedded in the assembly under their file names
' (EmbeddedResource items of WindowsApplication1.vbproj).
'------------------------------------------------------------------------------
Namespace My.Resources
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private Function immagine(ByVal nome As String) As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream(nome))
        End Function

        ''' <summary>The logo on the report's cover.</summary>
        Friend ReadOnly Property loghi1() As System.Drawing.Bitmap
            Get
                Return immagine("loghi1.png")
            End Get
        End Property

        ''' <summary>One segment of a percentage bar in the report.</summary>
        Friend ReadOnly Property _1() As System.Drawing.Bitmap
            Get
                Return immagine("1.png")
            End Get
        End Property
    End Module
End Namespace
