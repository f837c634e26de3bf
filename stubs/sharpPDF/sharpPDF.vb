' SKELETON (to be replaced by the sharpPDF stand-in)
Namespace sharpPDF
    Namespace Enumerators
        Public Enum predefinedFont
            csHelvetica
            csHelveticaBold
        End Enum
    End Namespace
    Namespace Elements
        Public Class pdfImageReference
        End Class
    End Namespace
    Public Class pdfColor
        Public Shared ReadOnly Property Black As pdfColor
            Get
                Return New pdfColor
            End Get
        End Property
    End Class
    Public Class pdfFontReference
    End Class
    Public Class pdfPage
        Public Sub addText(ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal font As pdfFontReference, ByVal size As Integer)
        End Sub
        Public Sub addText(ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal font As pdfFontReference, ByVal size As Integer, ByVal color As pdfColor)
        End Sub
        Public Sub addImage(ByVal reference As Elements.pdfImageReference, ByVal x As Integer, ByVal y As Integer)
        End Sub
    End Class
    Public Class pdfDocument
        Public Sub New(ByVal title As String, ByVal author As String)
        End Sub
        Public Function addPage() As pdfPage
            Return New pdfPage
        End Function
        Public Sub addImageReference(ByVal image As System.Drawing.Image, ByVal name As String)
        End Sub
        Public Function getImageReference(ByVal name As String) As Elements.pdfImageReference
            Return Nothing
        End Function
        Public Function getFontReference(ByVal font As Enumerators.predefinedFont) As pdfFontReference
            Return Nothing
        End Function
        Public Sub createPDF(ByVal path As String)
        End Sub
    End Class
End Namespace
