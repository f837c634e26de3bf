' Stand-in for the sharpPDF library, which no package registry serves: a small replacement written
' for this project from the report's calls (MDIParent1.StampaValutazioneToolStripMenuItem_Click),
' with only the members it calls. It writes real PDF 1.4 files: A4 pages, y counting up from the
' bottom of the page, text in the standard Helvetica fonts (not embedded, WinAnsiEncoding, so
' Italian accented letters print), images embedded once as JPEG and drawn one point per pixel.
' Content streams stay uncompressed, so the text can be read back from the file.
Namespace sharpPDF
    Namespace Enumerators
        ''' <summary>The standard fonts a page writes with.</summary>
        Public Enum predefinedFont
            csHelvetica
            csHelveticaBold
        End Enum
    End Namespace

    Namespace Elements
        ''' <summary>An image stored once in the document (as JPEG) and drawn by reference.</summary>
        Public Class pdfImageReference
            Friend ReadOnly nome As String
            Friend ReadOnly risorsa As String
            Friend ReadOnly larghezza, altezza As Integer
            Friend ReadOnly dati As Byte()

            Friend Sub New(ByVal immagine As Image, ByVal nome As String, ByVal risorsa As String)
                Me.nome = nome
                Me.risorsa = risorsa
                larghezza = immagine.Width
                altezza = immagine.Height
                ' Drawn on white first, so that transparent pixels do not turn black in the JPEG.
                Using copia As New Bitmap(larghezza, altezza, Imaging.PixelFormat.Format24bppRgb)
                    Using g As Graphics = Graphics.FromImage(copia)
                        g.Clear(Color.White)
                        g.DrawImage(immagine, 0, 0, larghezza, altezza)
                    End Using
                    Using flusso As New MemoryStream
                        copia.Save(flusso, Imaging.ImageFormat.Jpeg)
                        dati = flusso.ToArray()
                    End Using
                End Using
            End Sub
        End Class
    End Namespace

    ''' <summary>A fill colour for text.</summary>
    Public Class pdfColor
        Friend ReadOnly rgb As String

        Private Sub New(ByVal rgb As String)
            Me.rgb = rgb
        End Sub

        Public Shared ReadOnly Property Black As pdfColor
            Get
                Return New pdfColor("0 0 0")
            End Get
        End Property
    End Class

    ''' <summary>One of the two standard fonts, named /F1 or /F2 in the page resources.</summary>
    Public Class pdfFontReference
        Friend ReadOnly risorsa As String

        Friend Sub New(ByVal font As Enumerators.predefinedFont)
            risorsa = If(font = Enumerators.predefinedFont.csHelveticaBold, "F2", "F1")
        End Sub
    End Class

    ''' <summary>A page: the drawing operators of its content stream, one byte per character.</summary>
    Public Class pdfPage
        Friend ReadOnly contenuto As New StringBuilder

        ''' <summary>Writes text with its baseline starting at x, y (y from the bottom of the page).</summary>
        Public Sub addText(ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal font As pdfFontReference, ByVal size As Integer, Optional ByVal color As pdfColor = Nothing)
            If color Is Nothing Then color = pdfColor.Black
            contenuto.Append("BT " & color.rgb & " rg /" & font.risorsa & " " & size & " Tf " & x & " " & y & " Td " & pdfDocument.testo(text) & " Tj ET" & vbLf)
        End Sub

        ''' <summary>Draws the image with its bottom left corner at x, y, one point per pixel.</summary>
        Public Sub addImage(ByVal reference As Elements.pdfImageReference, ByVal x As Integer, ByVal y As Integer)
            contenuto.Append("q " & reference.larghezza & " 0 0 " & reference.altezza & " " & x & " " & y & " cm /" & reference.risorsa & " Do Q" & vbLf)
        End Sub
    End Class

    ''' <summary>The document: its pages and images, written out by createPDF.</summary>
    Public Class pdfDocument
        Private ReadOnly titolo, autore As String
        Private ReadOnly pagine As New List(Of pdfPage)
        Private ReadOnly immagini As New List(Of Elements.pdfImageReference)

        ' Unicode of the WinAnsiEncoding codes 128 to 159 (0 where the code is unused); codes
        ' 160 to 255 are the same as Unicode.
        Private Shared ReadOnly winansi As Integer() = {&H20AC, 0, &H201A, &H192, &H201E, &H2026, &H2020, &H2021,
            &H2C6, &H2030, &H160, &H2039, &H152, 0, &H17D, 0, 0, &H2018, &H2019, &H201C, &H201D, &H2022,
            &H2013, &H2014, &H2DC, &H2122, &H161, &H203A, &H153, 0, &H17E, &H178}

        Public Sub New(ByVal title As String, ByVal author As String)
            titolo = title
            autore = author
        End Sub

        Public Function addPage() As pdfPage
            Dim pagina As New pdfPage
            pagine.Add(pagina)
            Return pagina
        End Function

        Public Sub addImageReference(ByVal image As Image, ByVal name As String)
            immagini.Add(New Elements.pdfImageReference(image, name, "I" & (immagini.Count + 1)))
        End Sub

        Public Function getImageReference(ByVal name As String) As Elements.pdfImageReference
            Return immagini.Find(Function(i) i.nome = name)
        End Function

        Public Function getFontReference(ByVal font As Enumerators.predefinedFont) As pdfFontReference
            Return New pdfFontReference(font)
        End Function

        ''' <summary>A PDF string literal of the text in WinAnsiEncoding, one byte per character.</summary>
        Friend Shared Function testo(ByVal s As String) As String
            Dim risultato As New StringBuilder("(")
            For Each c As Char In If(s, "")
                Dim codice As Integer = AscW(c)
                If codice >= 128 AndAlso codice < 160 OrElse codice > 255 Then
                    codice = Array.IndexOf(winansi, codice)
                    codice = If(codice < 0, AscW("?"c), codice + 128)
                ElseIf codice < 32 Then
                    codice = 32
                End If
                If c = "\"c OrElse c = "("c OrElse c = ")"c Then risultato.Append("\")
                risultato.Append(ChrW(codice))
            Next
            Return risultato.Append(")").ToString()
        End Function

        ''' <summary>Writes the file: catalog, page tree, info, fonts, resources, images, pages.</summary>
        Public Sub createPDF(ByVal path As String)
            Dim posizioni As New List(Of Long)
            Using file As New FileStream(path, FileMode.Create, FileAccess.Write)
                Dim scrivi = Sub(s As String)
                                 Dim b(s.Length - 1) As Byte
                                 For i As Integer = 0 To s.Length - 1
                                     b(i) = CByte(AscW(s(i)))
                                 Next
                                 file.Write(b, 0, b.Length)
                             End Sub
                Dim oggetto = Sub(s As String)
                                  posizioni.Add(file.Position)
                                  scrivi(posizioni.Count & " 0 obj" & vbLf & s & vbLf & "endobj" & vbLf)
                              End Sub
                Dim primaImmagine As Integer = 7
                Dim primaPagina As Integer = primaImmagine + immagini.Count
                scrivi("%PDF-1.4" & vbLf & "%" & ChrW(226) & ChrW(227) & ChrW(207) & ChrW(211) & vbLf)
                oggetto("<< /Type /Catalog /Pages 2 0 R >>")
                Dim figli As New StringBuilder
                For p As Integer = 0 To pagine.Count - 1
                    figli.Append(" " & (primaPagina + 2 * p) & " 0 R")
                Next
                oggetto("<< /Type /Pages /Kids [" & figli.ToString() & " ] /Count " & pagine.Count & " /MediaBox [0 0 595 842] >>")
                oggetto("<< /Title " & testo(titolo) & " /Author " & testo(autore) & " >>")
                oggetto("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
                oggetto("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica-Bold /Encoding /WinAnsiEncoding >>")
                Dim xobject As New StringBuilder
                For i As Integer = 0 To immagini.Count - 1
                    xobject.Append(" /" & immagini(i).risorsa & " " & (primaImmagine + i) & " 0 R")
                Next
                oggetto("<< /Font << /F1 4 0 R /F2 5 0 R >> /XObject <<" & xobject.ToString() & " >> >>")
                For Each immagine In immagini
                    posizioni.Add(file.Position)
                    scrivi(posizioni.Count & " 0 obj" & vbLf & "<< /Type /XObject /Subtype /Image /Width " & immagine.larghezza &
                           " /Height " & immagine.altezza & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " &
                           immagine.dati.Length & " >>" & vbLf & "stream" & vbLf)
                    file.Write(immagine.dati, 0, immagine.dati.Length)
                    scrivi(vbLf & "endstream" & vbLf & "endobj" & vbLf)
                Next
                For p As Integer = 0 To pagine.Count - 1
                    Dim flusso As String = pagine(p).contenuto.ToString()
                    oggetto("<< /Type /Page /Parent 2 0 R /Resources 6 0 R /Contents " & (primaPagina + 2 * p + 1) & " 0 R >>")
                    oggetto("<< /Length " & flusso.Length & " >>" & vbLf & "stream" & vbLf & flusso & "endstream")
                Next
                Dim xref As Long = file.Position
                scrivi("xref" & vbLf & "0 " & (posizioni.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each posizione In posizioni
                    scrivi(posizione.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                scrivi("trailer" & vbLf & "<< /Size " & (posizioni.Count + 1) & " /Root 1 0 R /Info 3 0 R >>" & vbLf &
                       "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            End Using
        End Sub
    End Class
End Namespace
