' Builds a multi-page PDF report with sharpPDF from the Jet database whose path is in nomefera,
' then asks where to save it and opens the saved file. The click handler works in stages. First
' comes a cover page, then the fields of table 1 laid out by a language file, then a listing of
' the records of table 5. After that, each table 5 record gets the rows of tables 6 to 18 that
' share its id, and the report ends with percentage bars per record built from the ergoazioni
' table. All stages share the current page, the vertical position finecicloriga and the page
' counter contatore41, and each page break prints the counter at the foot of the old page before
' adding the new one. Labels come from the generale array and from text files in a language folder
' under the all-users application data folder, chosen by variabilelingua.
Imports System.IO
Imports System.Data.OleDb
Imports sharpPDF

Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report at once: every query, layout file read and drawing call happens before
    ''' the save dialog appears, and the document exists only in memory until createPDF writes it.
    ''' </summary>
    Private Sub StampaValutazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StampaValutazioneToolStripMenuItem.Click
        ' Jet 4.0 OLE DB opens the Access database named by nomefera; this provider is available
        ' only to 32-bit processes. The same string is built again for the last section.
        Dim connezione1 As Object = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        connezione1 = connezione1 & nomefera
        ' Most locals are Object, so arithmetic and comparisons on them are late-bound, which
        ' needs Option Strict off. A variable never assigned starts as Nothing, which late-bound
        ' arithmetic treats as 0 and string comparison treats as an empty string.
        Dim contatoreform As Object
        Dim fine18 As Object
        Dim uno As Object
        Dim contatoregen As Object
        Dim puntoPOOL As Object
        Dim tipo As Object
        Dim lista As Object
        Dim campotipo As Object
        Dim split5 As Object
        Dim nomeazione As Object
        Dim mags As OleDbDataReader
        Dim nominativo As Object
        Dim campi As Object
        Dim parole As Object
        Dim pos As sharpPDF.Elements.pdfImageReference
        Dim dato1 As Object
        Dim quale As Object
        Dim ancora As Object
        Dim y As Object
        Dim splt As Object
        Dim contavoci As Object
        Dim contatoreparametri As Object
        Dim descrizione As Object
        Dim split4 As Object
        Dim numeroazione As Object
        Dim nomefile As Object
        Dim Numero_di_pagina As Object = 1
        ' Page counter printed at the foot of each page; it starts as Nothing, so the first
        ' increment makes it 1 and the cover page is numbered 1.
        Dim contatore41 As Object
        Dim ncomando1 As OleDbCommand
        Dim ncomando2 As OleDbCommand
        Dim ncomando4 As OleDbCommand
        Dim nconnezione1 As OleDbConnection
        Dim nconnezione2 As OleDbConnection
        Dim nconnezione4 As OleDbConnection
        Dim lim(100) As String
        Dim conte As Object
        Dim collau As System.Windows.Forms.FlowLayoutPanel() = New System.Windows.Forms.FlowLayoutPanel(100) {}
        Dim punti As Object
        Dim elencoazioni As OleDbDataReader
        Dim ergo As OleDbDataReader
        Dim teorata As Object
        Dim verifica As Object
        Dim x As Object
        Dim riga As Object
        Dim query19 As String
        Dim dato2 As Object
        Dim stampa3 As Object
        Dim ultimo As Object
        Dim stampa1 As Object
        Dim stampa2 As Object
        Dim Apraticata As Object
        Dim puntipr As Object
        Dim puntipr2 As Object
        Dim puntipr3 As Object
        Dim puntipr5 As Object
        Dim puntipr7 As Object
        Dim puntipr9 As Object
        Dim puntipr10 As Object
        Dim inizioriga As Object
        Dim finecicloriga As Object
        Dim ripeti As Object
        Dim dato As String
        Dim ordine As Integer
        Dim lettore As StreamReader
        Dim generalevalida6 As Integer
        Dim ordine2 As Integer
        Dim dato4 As String
        Dim lettore4 As StreamReader
        Dim value As Object
        Dim value2 As Object
        Dim value3 As Object
        Dim value5 As Object
        Dim value7 As Object
        Dim value9 As Object
        Dim value10 As Object
        Dim path As String
        ' Three connections to one file are needed because an OleDb connection cannot run another
        ' command while one of its DataReaders is open. nconnezione4 holds the table 5 reader
        ' during the per-record stage while nconnezione1 queries tables 6 to 18, and nconnezione2
        ' serves ergoazioni while the last stage's reader keeps nconnezione1 busy.
        nconnezione1 = New OleDbConnection(connezione1)
        nconnezione2 = New OleDbConnection(connezione1)
        nconnezione4 = New OleDbConnection(connezione1)
        ' Declared as Object, so every call on document below is late-bound and checked only at
        ' run time.
        Dim document As Object = New pdfDocument("Eraph", "ME")
        Dim page As sharpPDF.pdfPage = document.addPage()
        ' Registers the embedded logo under the key loghi1 so its reference can be fetched back
        ' and drawn; the key must match in both calls.
        document.addImageReference(My.Resources.loghi1, "loghi1")
        pos = document.getImageReference("loghi1")
        page.addImage(pos, 50, 700)
        ' Cover text from generale(136) and generale(137) in 20-point Helvetica, well below the
        ' logo at y 700: positions grow upward from the foot, where page numbers sit at y 10.
        page.addText(generale(136), 120, 300, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 20, pdfColor.Black)
        page.addText(generale(137), 140, 270, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 20, pdfColor.Black)
        ' Runs once, for table 1; the table name is the loop number, joined into the SQL text.
        For oo As Integer = 1 To 1
            nconnezione1.Open()
            query19 = "SELECT COUNT(*) FROM " & oo
            ncomando1 = New OleDbCommand(query19, nconnezione1)
            conte = ncomando1.ExecuteScalar()
            ' When table 1 has rows, the cover page is numbered and closed, and table 1 starts on
            ' a fresh page at y 750.
            If conte > 0 Then
                contatore41 = contatore41 + 1
                page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                page = document.addPage()
                finecicloriga = 750
            End If
            ' Only the first row is used: Read is called once and every field below comes from it.
            ' When the table is empty conte is 0, and none of the branches below read from mags.
            query19 = "SELECT * FROM " & oo
            ncomando1 = New OleDbCommand(query19, nconnezione1)
            mags = ncomando1.ExecuteReader()
            mags.Read()
            stampa1 = ""
            stampa2 = ""
            ' The layout file is the language folder's f1-it.txt, read as UTF-8. Each non-empty
            ' line has the form prefix.order;label;type--option1--option2, and the order of the
            ' lines decides the order of printing.
            lettore = New StreamReader(My.Computer.FileSystem.SpecialDirectories _
                  .AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & oo & "-it.txt", System.Text.Encoding.UTF8)
            ncontrolli4 = 0
            ' Reads until ReadLine returns Nothing at end of file; the test sits at the bottom, so
            ' that last pass still runs and still moves the position down 20.
            Do
                dato = lettore.ReadLine()
                riga = ""
                ' Nothing equals an empty string in Visual Basic comparisons, so both blank lines
                ' and the end-of-file pass skip parsing.
                If dato <> "" Then
                    campi = Split(dato, ";")
                    y = campi(0)
                    splt = Split(y, ".")
                    dato1 = splt(0)
                    ' The number after the dot places the field. 0 marks a section heading, and n
                    ' greater than 0 means column n-1 of the row, so a prefix written x.4 prints
                    ' column 3.
                    ordine = splt(1)
                    dato2 = campi(1)
                    campotipo = campi(2)
                    ' lista(0) is the field type (tb, cb or op) and lista(1) onward are the
                    ' options, so an op value's option number indexes lista directly.
                    lista = Split(campotipo, "--")
                    contavoci = 0
                    For Each elem As Object In lista
                        If contavoci = 0 Then
                            tipo = elem
                        Else
                            lim(contavoci) = elem
                        End If
                        contavoci = contavoci + 1
                    Next
                    Select Case ordine
                        ' A heading moves 20 down and prints bold at size 10. Clearing stampa1
                        ' stops a field line from printing, so with the move at the end of the
                        ' loop a heading takes 40 units.
                        Case 0
                            inizioriga = 10
                            finecicloriga = finecicloriga - 20
                            page.addText(dato2.ToString, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelveticaBold), 10)
                            stampa1 = ""
                        Case Is > 0
                            ' tb prints the stored column as it is.
                            If tipo = "tb" Then
                                If conte > 0 Then
                                    stampa1 = dato2.ToString
                                    stampa2 = mags(ordine - 1)
                                End If
                            End If
                            ' cb values are stored as two parts joined by --; only the part after
                            ' the first -- is printed, so a stored A--B prints B.
                            If tipo = "cb" Then
                                If conte > 0 Then
                                    stampa1 = dato2.ToString
                                    split4 = Split(mags(ordine - 1).ToString, "--")
                                    stampa2 = split4(1)
                                End If
                            End If
                            ' op values hold parts split on single dashes, the third being the
                            ' chosen option number. For example, with type text op--Yes--No and
                            ' stored value x-y-2, quale is 2 and lista(2) is No.
                            If tipo = "op" Then
                                If conte > 0 Then
                                    stampa1 = dato2.ToString
                                    stampa2 = ""
                                    ' A stored lone - means no choice was made and prints the
                                    ' label with an empty value.
                                    If mags(ordine - 1).ToString <> "-" Then
                                        split5 = Split(mags(ordine - 1).ToString, "-")
                                        quale = split5(2)
                                        stampa2 = lista(quale)
                                    End If
                                End If
                            End If
                    End Select
                    ' Prints label: value at size 8 at the current position, then the position
                    ' steps down below.
                    If stampa1 <> "" Then
                        riga = stampa1 & ": " & stampa2
                        page.addText(riga, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    End If
                End If
                ' Every pass, blank lines included, steps 20 units down.
                inizioriga = 10
                finecicloriga = finecicloriga - 20
            Loop Until dato Is Nothing
            lettore.Close()
            nconnezione1.Close()

        Next

        ' Table 5 stage: the same count-then-new-page rule as for table 1, on nconnezione1 opened
        ' again after the loop closed it.
        nconnezione1.Open()
        query19 = "SELECT COUNT(*) FROM 5"
        ncomando1 = New OleDbCommand(query19, nconnezione1)
        conte = ncomando1.ExecuteScalar()
        If conte > 0 Then
            contatore41 = contatore41 + 1
            page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
            page = document.addPage()
            finecicloriga = 750
        End If


        ' Rows come in ascending id, the order every later stage also uses for table 5.
        query19 = "SELECT * FROM 5 order by id asc"
        ncomando1 = New OleDbCommand(query19, nconnezione1)
        mags = ncomando1.ExecuteReader()
        ' The table 5 heading from generale(8) goes 20 below the current position in bold.
        inizioriga = 10
        finecicloriga = finecicloriga - 20
        page.addText(generale(8), inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelveticaBold), 10)
        ' Each record takes 140 units (five steps of 20 and one of 40), its last line 80 below where
        ' it starts. Below the heading at 730 five records fit; a record that would print under the
        ' 50 margin used elsewhere starts a new page.
        While mags.Read()
            If finecicloriga < 130 Then
                contatore41 = contatore41 + 1
                page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                page = document.addPage()
                finecicloriga = 750
            End If
            inizioriga = 10
            finecicloriga = finecicloriga - 20
            stampa1 = ""
            stampa2 = ""
            ' Columns 0, 1 and 2, then columns 4 and 5 joined by a space, are printed with labels
            ' generale(9) to generale(12); column 3 is not printed.
            numeroazione = mags(0)
            page.addText(generale(9) & ": " & numeroazione, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
            inizioriga = 10
            finecicloriga = finecicloriga - 20
            nomeazione = mags(1)
            page.addText(generale(10) & ": " & nomeazione, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
            inizioriga = 10
            finecicloriga = finecicloriga - 20
            descrizione = mags(2)
            page.addText(generale(11) & ": " & descrizione, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
            inizioriga = 10
            finecicloriga = finecicloriga - 20
            nominativo = mags(4) & " " & mags(5)
            page.addText(generale(12) & ": " & nominativo, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
            inizioriga = 10
            finecicloriga = finecicloriga - 20

            inizioriga = 10
            finecicloriga = finecicloriga - 40

        End While
        nconnezione1.Close()
        nconnezione4.Open()
        query19 = "SELECT * FROM 5 order by id asc"
        ncomando4 = New OleDbCommand(query19, nconnezione4)
        Dim ncontform4 As OleDbDataReader = ncomando4.ExecuteReader()
        Dim punteggio(100) As Integer
        nconnezione1.Open()
        While ncontform4.Read
            uno = 0
            contatoregen = 0
            puntoPOOL = 0
        End While
        nconnezione4.Close()
        nconnezione1.Close()
        ' Per-record detail: table 5 is read again on nconnezione4, and that reader stays open for
        ' the whole loop. Each table is therefore queried on nconnezione1, which is opened and
        ' closed once per table.
        nconnezione4.Open()
        query19 = "SELECT * FROM " & 5 & " order by id asc"
        ncomando4 = New OleDbCommand(query19, nconnezione4)
        ncontform4 = ncomando4.ExecuteReader()

        ' For each record, tables 6 to 18 are visited in order, each filtered by the record's id.
        While ncontform4.Read
            contatoreform = 0
            fine18 = 0
            For generalevalida6 = 6 To 18
                nconnezione1.Open()

                ' The ? placeholder is positional in OleDb: the name passed to AddWithValue is
                ' ignored and the value binds by order, here the id of the current table 5 row.
                query19 = "SELECT COUNT(*) FROM " & generalevalida6 & " where id = ?"
                ncomando1 = New OleDbCommand(query19, nconnezione1)
                ncomando1.Parameters.AddWithValue("?", ncontform4("id"))
                conte = ncomando1.ExecuteScalar()
                ' Each table with at least one row for this id starts on a new page; a table with
                ' none continues on the current page.
                If conte > 0 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 750
                End If

                query19 = "SELECT * FROM " & generalevalida6 & " where id = ?"
                ncomando1 = New OleDbCommand(query19, nconnezione1)
                ncomando1.Parameters.AddWithValue("?", ncontform4("id"))
                mags = ncomando1.ExecuteReader()
                ' Only the first matching row is used; the field branches below read it only when
                ' conte is above 0.
                mags.Read()
                ' Only table 18 is read for "fine". The Try turns a missing column, or no matching
                ' row, into "0". fine18 is reset to 0 for each record at the start of the loop.
                If generalevalida6 > 16 Then
                    If generalevalida6 = 18 Then
                        fine18 = "0"
                        Try
                            fine18 = mags("fine")
                        Catch
                            fine18 = "0"
                        End Try
                    End If
                End If
                stampa1 = ""
                stampa2 = ""

                ' Layout files are read only for tables 6 to 11 and 18. Tables 12 to 17 print
                ' nothing, though their rows can still start a new page above.
                If generalevalida6 < 12 Or generalevalida6 = 18 Then
                    lettore4 = New StreamReader(My.Computer.FileSystem.SpecialDirectories _
                   .AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & generalevalida6 & "-it.txt", System.Text.Encoding.UTF8)
                    ncontrolli4 = 0
                    Do

                        ' Each line is parsed exactly as in the table 1 stage, with ordine2 as the
                        ' field position.
                        dato4 = lettore4.ReadLine()
                        If dato4 <> "" Then
                            campi = Split(dato4, ";")
                            y = campi(0)
                            splt = Split(y, ".")
                            dato1 = splt(0)
                            ordine2 = splt(1)
                            dato2 = campi(1)
                            campotipo = campi(2)
                            lista = Split(campotipo, "--")
                            contavoci = 0
                            For Each elem2 As Object In lista
                                If contavoci = 0 Then
                                    tipo = elem2
                                Else
                                    lim(contavoci) = elem2
                                End If
                                contavoci = contavoci + 1
                            Next
                            ' A heading line prints its label followed by the column named 1 of
                            ' the current table 5 row, in bold at size 10.
                            If ordine2 = 0 Then
                                inizioriga = 10
                                finecicloriga = finecicloriga - 20

                                page.addText(dato2.ToString & " " & ncontform4("1"), inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelveticaBold), 10)
                                stampa3 = ""
                                ' For table 18 the heading is followed by a text from risulta: it
                                ' is called with the record's id, and the result is read from
                                ' risultatolm.
                                If generalevalida6 = 18 Then
                                    risulta(ncontform4("id"))
                                    stampa3 = risultatolm
                                    ' Text over 150 characters is split on spaces: words 0 to 15
                                    ' go on one line at size 8 and the rest on the next at size 9.
                                    ' For example, a 200-character text of 30 words prints words 0
                                    ' to 15, then words 16 to 29 ten units lower.
                                    If Len(stampa3) > 150 Then
                                        inizioriga = 10
                                        finecicloriga = finecicloriga - 10
                                        parole = Split(stampa3, " ")
                                        ultimo = UBound(parole)
                                        stampa3 = ""
                                        For contoq As Integer = 0 To 15
                                            stampa3 = stampa3 & parole(contoq) & " "
                                        Next
                                        page.addText(stampa3 & " ", inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                        stampa3 = ""
                                        For contoq As Integer = 16 To UBound(parole)
                                            stampa3 = stampa3 & parole(contoq) & " "

                                        Next
                                    End If
                                    ' The short text, or the remaining words, goes 10 below; text
                                    ' steps in this part are 10 rather than 20.
                                    inizioriga = 10
                                    finecicloriga = finecicloriga - 10
                                    page.addText(stampa3, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 9)
                                End If
                                stampa3 = ""
                                stampa1 = ""
                                stampa2 = ""
                            End If

                            ' Field lines print for tables up to 13, which with the file check
                            ' above means 6 to 11. For table 18 they print only when its fine
                            ' column is 1; otherwise table 18 shows only its heading and risulta
                            ' text.
                            If generalevalida6 <= 13 Or fine18 = "1" Then
                                If ordine2 > 0 Then
                                    If tipo = "tb" Then
                                        If conte > 0 Then
                                            stampa1 = dato2.ToString
                                            stampa2 = mags(ordine2 - 1)
                                        End If
                                    End If
                                    If tipo = "cb" Then
                                        If conte > 0 Then
                                            stampa1 = dato2.ToString
                                            split4 = Split(mags(ordine2 - 1).ToString, "--")
                                            stampa2 = split4(1)
                                        End If
                                    End If
                                    If tipo = "op" Then
                                        If conte > 0 Then
                                            stampa1 = dato2.ToString
                                            stampa2 = ""
                                            If mags(ordine2 - 1).ToString <> "-" Then
                                                ' Here a malformed op value is caught and the value
                                                ' stays empty, while the table 1 stage has no such
                                                ' guard.
                                                Try
                                                    split5 = Split(mags(ordine2 - 1).ToString, "-")
                                                    quale = split5(2)
                                                    stampa2 = lista(quale)
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If
                                    End If
                                End If

                                ' Every line that gets here, heading or field, moves 20 down
                                ' before the foot check. Below 50 the page is numbered and
                                ' replaced, and the field prints at 750.
                                inizioriga = 10
                                finecicloriga = finecicloriga - 20
                                If finecicloriga < 50 Then

                                    contatore41 = contatore41 + 1
                                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                    page = document.addPage()
                                    finecicloriga = 750
                                End If
                                If Len(stampa1 & ": " & stampa2) > 160 Then


                                    ' A label over 150 characters is split after its first 11
                                    ' words, prefixed with a dash; the remainder ends with a colon
                                    ' on the next line.
                                    If Len(stampa1) > 150 Then
                                        parole = Split(stampa1, " ")
                                        ultimo = UBound(parole)
                                        stampa1 = ""
                                        For contoq As Integer = 0 To 10
                                            stampa1 = stampa1 & parole(contoq) & " "
                                        Next
                                        page.addText(" - " & stampa1 & " ", inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                        stampa1 = ""
                                        For contoq As Integer = 11 To UBound(parole)
                                            stampa1 = stampa1 & parole(contoq) & " "

                                        Next
                                        inizioriga = 10
                                        finecicloriga = finecicloriga - 10

                                        page.addText(stampa1 & ": ", inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                        inizioriga = 10
                                        finecicloriga = finecicloriga - 10
                                        ' In this branch a value over 150 characters is likewise
                                        ' split after its first 11 words, with the remainder
                                        ' printed 10 lower.
                                        If Len(stampa2) > 150 Then
                                            parole = Split(stampa2, " ")
                                            ultimo = UBound(parole)
                                            stampa2 = ""
                                            For contoq As Integer = 0 To 10

                                                stampa2 = stampa2 & parole(contoq) & " "
                                            Next
                                            page.addText(stampa2 & " ", inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                            stampa2 = ""
                                            For contoq As Integer = 11 To UBound(parole)
                                                stampa2 = stampa2 & parole(contoq) & " "

                                            Next
                                            finecicloriga = finecicloriga - 10
                                        End If
                                        page.addText(stampa2, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)

                                    Else
                                        ' With a short label, the label prints alone 10 below and
                                        ' the value follows on its own line. A value of 150
                                        ' characters or fewer prints whole, even though the total
                                        ' passed 160.
                                        inizioriga = 10
                                        finecicloriga = finecicloriga - 10
                                        page.addText(" - " & stampa1 & ": ", inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                        If Len(stampa2) > 150 Then
                                            parole = Split(stampa2, " ")
                                            ultimo = UBound(parole)
                                            stampa2 = ""
                                            For contoq As Integer = 0 To 15
                                                stampa2 = stampa2 & parole(contoq) & " "
                                            Next
                                            inizioriga = 10
                                            finecicloriga = finecicloriga - 10
                                            page.addText(stampa2 & " ", inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                            stampa2 = ""
                                            For contoq As Integer = 16 To UBound(parole)
                                                stampa2 = stampa2 & parole(contoq) & " "
                                            Next
                                        End If
                                        inizioriga = 10
                                        finecicloriga = finecicloriga - 10
                                        page.addText(stampa2, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                                    End If
                                ElseIf stampa1 <> "" Then
                                    ' A line of 160 characters or fewer prints as a dash, the
                                    ' label and the value at the position set above.
                                    page.addText(" - " & stampa1 & ": " & stampa2, inizioriga, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)

                                End If

                                contatoreparametri = contatoreparametri + 1
                            End If
                        End If
                    Loop Until dato4 Is Nothing
                    lettore4.Close()

                End If
                ' The connection is closed after each table so the next table can reopen it; the
                ' table 5 reader on nconnezione4 is not affected.
                nconnezione1.Close()
                If generalevalida6 = 16 Then
                    punteggio(ncontform4("id")) = 0
                End If

                'disciplina 
                If generalevalida6 = 11 Then

                    ' Counts the whole of table 18, not only this id's rows, right after table 11.
                    ' When it is empty a new page starts here; when it has rows, only the per-id
                    ' count for table 18 can start one.
                    query19 = "SELECT COUNT(*) FROM 18"
                    nconnezione1.Open()
                    ncomando1 = New OleDbCommand(query19, nconnezione1)
                    conte = ncomando1.ExecuteScalar()
                    If conte = 0 Then
                        contatore41 = contatore41 + 1
                        page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                        page = document.addPage()
                        finecicloriga = 750
                    End If
                    nconnezione1.Close()
                End If

            Next

        End While
        nconnezione4.Close()

        ' The last stage always starts on a new page, headed by generale(13) in bold.
        contatore41 = contatore41 + 1
        page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
        page = document.addPage()
        finecicloriga = 750
        page.addText(generale(13), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelveticaBold), 10)
        ' A fresh connection object replaces nconnezione1, opened on the same file.
        connezione1 = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        connezione1 = connezione1 & nomefera
        nconnezione1 = New OleDbConnection(connezione1)

        ' The image _1 is the unit of every bar: one copy is drawn every 2 units along the line.
        document.addImageReference(My.Resources._1, "_1")
        pos = document.getImageReference("_1")
        conte = 0
        nconnezione1.Open()
        ncomando1 = New OleDbCommand("SELECT * FROM 5 order by id asc", nconnezione1)
        Try
            elencoazioni = ncomando1.ExecuteReader()
            ' One block per table 5 record, in id order; the column named 1 gives the name printed
            ' after Azione and id links to ergoazioni.
            While elencoazioni.Read()
                ' verifica records whether any bar was drawn for this record, so the total bar
                ' below appears only when at least one form row was found.
                verifica = 0
                ripeti = elencoazioni("1")
                ancora = elencoazioni("id")
                ' Six queries follow, one for each form from 6 to 11. Each runs on nconnezione2,
                ' opened and closed around it, while elencoazioni keeps nconnezione1 busy.
                nconnezione2.Open()
                ncomando2 = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='6'", nconnezione2)
                ncomando2.Parameters.AddWithValue("?", ancora)
                Try
                    ergo = ncomando2.ExecuteReader()
                    ' Only the first matching row is used. When none matches, the first column
                    ' access throws and the empty Catch skips that bar, leaving the running totals
                    ' unchanged.
                    ergo.Read()

                    ' Breaks in this stage test against 70 and restart at 700, not 750.
                    If finecicloriga < 70 Then
                        contatore41 = contatore41 + 1
                        page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                        page = document.addPage()
                        finecicloriga = 700

                    End If
                    ' The form 6 percentage is sp over tsp, times 100, rounded to a whole number.
                    ' For example, tsp 8 and sp 6 give 100 / 8 = 12.5 and 12.5 × 6 = 75.
                    punti = 100 / ergo("tsp")
                    puntipr = Math.Round(punti * ergo("sp"), 0)

                    ' Each form row adds all eight of its t-prefixed columns to teorata and the
                    ' eight matching columns to Apraticata, whichever form it is for; the total
                    ' bar is computed from these sums.
                    teorata = teorata + ergo("tsp") + ergo("tep") + ergo("teas") + ergo("teaa") +
                    ergo("tef") + ergo("teo") + ergo("tdpi") + ergo("tesec")
                    Apraticata = Apraticata + ergo("sp") + ergo("ep") + ergo("eas") + ergo("eaa") +
                                                                        ergo("ef") + ergo("eo") + ergo("dpi") + ergo("esec")

                    ' The first form also prints the action's name line, so its block takes 75
                    ' units and each later form block takes 50.
                    finecicloriga = finecicloriga - 25
                    page.addText("Azione: " & ripeti, 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelveticaBold), 10)
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    page.addText(generale(15), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    ' Draws one image every 2 units from x 10 to 10 plus twice the percentage, so
                    ' 100 percent spans 200 units. For 75 this draws 76 images at 10, 12, up to
                    ' 160; x ends at 160, so the 75% label goes at 170. Even 0 percent draws one
                    ' image at 10.
                    For value = 10 To (puntipr * 2) + 10 Step 2
                        verifica = 1
                        page.addImage(pos, value, finecicloriga)
                        x = value
                    Next
                    page.addText(puntipr & "%", (x + 10), finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)

                Catch
                End Try
                nconnezione2.Close()
                ' The same foot check is repeated between forms.
                If finecicloriga < 70 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If
                nconnezione2.Open()
                ncomando2 = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='7'", nconnezione2)
                ncomando2.Parameters.AddWithValue("?", ancora)
                Try
                    ergo = ncomando2.ExecuteReader()
                    ergo.Read()
                    ' Form 7 uses ep over tep with label generale(17); the next blocks repeat the
                    ' pattern for the other forms.
                    punti = 100 / ergo("tep")
                    puntipr2 = Math.Round(punti * ergo("ep"), 0)
                    teorata = teorata + ergo("tsp") + ergo("tep") + ergo("teas") + ergo("teaa") +
                    ergo("tef") + ergo("teo") + ergo("tdpi") + ergo("tesec")
                    Apraticata = Apraticata + ergo("sp") + ergo("ep") + ergo("eas") + ergo("eaa") +
                                                                        ergo("ef") + ergo("eo") + ergo("dpi") + ergo("esec")
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    page.addText(generale(17), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    For value2 = 10 To (puntipr2 * 2) + 10 Step 2
                        verifica = 1
                        page.addImage(pos, value2, finecicloriga)
                        x = value2
                    Next
                    page.addText(puntipr2 & "%", (x + 10), finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                Catch
                End Try

                nconnezione2.Close()

                If finecicloriga < 70 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If

                nconnezione2.Open()
                ncomando2 = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='8'", nconnezione2)
                ncomando2.Parameters.AddWithValue("?", ancora)
                Try
                    ergo = ncomando2.ExecuteReader()
                    ergo.Read()
                    ' Form 8 uses eas over teas, with label generale(18).
                    punti = 100 / ergo("teas")
                    puntipr3 = Math.Round(punti * ergo("eas"), 0)
                    teorata = teorata + ergo("tsp") + ergo("tep") + ergo("teas") + ergo("teaa") +
                    ergo("tef") + ergo("teo") + ergo("tdpi") + ergo("tesec")
                    Apraticata = Apraticata + ergo("sp") + ergo("ep") + ergo("eas") + ergo("eaa") +
                                                                        ergo("ef") + ergo("eo") + ergo("dpi") + ergo("esec")
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    page.addText(generale(18), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    For value3 = 10 To (puntipr3 * 2) + 10 Step 2
                        verifica = 1
                        page.addImage(pos, value3, finecicloriga)
                        x = value3
                    Next
                    page.addText(puntipr3 & "%", (x + 10), finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                Catch
                End Try
                nconnezione2.Close()

                If finecicloriga < 70 Then

                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If


                nconnezione2.Open()
                ncomando2 = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='9'", nconnezione2)
                ncomando2.Parameters.AddWithValue("?", ancora)
                Try
                    ergo = ncomando2.ExecuteReader()
                    ergo.Read()
                    ' Form 9 uses eaa over teaa, with label generale(19).
                    punti = 100 / ergo("teaa")
                    puntipr5 = Math.Round(punti * ergo("eaa"), 0)
                    teorata = teorata + ergo("tsp") + ergo("tep") + ergo("teas") + ergo("teaa") +
                    ergo("tef") + ergo("teo") + ergo("tdpi") + ergo("tesec")
                    Apraticata = Apraticata + ergo("sp") + ergo("ep") + ergo("eas") + ergo("eaa") +
                                                                        ergo("ef") + ergo("eo") + ergo("dpi") + ergo("esec")
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    page.addText(generale(19), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    For value5 = 10 To (puntipr5 * 2) + 10 Step 2
                        verifica = 1
                        page.addImage(pos, value5, finecicloriga)
                        x = value5
                    Next
                    page.addText(puntipr5 & "%", (x + 10), finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                Catch
                End Try
                nconnezione2.Close()

                If finecicloriga < 70 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If

                nconnezione2.Open()
                ncomando2 = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='10'", nconnezione2)
                ncomando2.Parameters.AddWithValue("?", ancora)
                Try
                    ergo = ncomando2.ExecuteReader()
                    ergo.Read()
                    ' Form 10 uses ef over tef, with label generale(20).
                    punti = 100 / ergo("tef")
                    puntipr7 = Math.Round(punti * ergo("ef"), 0)
                    teorata = teorata + ergo("tsp") + ergo("tep") + ergo("teas") + ergo("teaa") +
                    ergo("tef") + ergo("teo") + ergo("tdpi") + ergo("tesec")
                    Apraticata = Apraticata + ergo("sp") + ergo("ep") + ergo("eas") + ergo("eaa") +
                                                                        ergo("ef") + ergo("eo") + ergo("dpi") + ergo("esec")
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    page.addText(generale(20), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    For value7 = 10 To (puntipr7 * 2) + 10 Step 2
                        verifica = 1
                        page.addImage(pos, value7, finecicloriga)
                        x = value7
                    Next

                    page.addText(puntipr7 & "%", (x + 10), finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                Catch
                End Try
                nconnezione2.Close()
                If finecicloriga < 70 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If

                nconnezione2.Open()
                ncomando2 = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='11'", nconnezione2)
                ncomando2.Parameters.AddWithValue("?", ancora)
                Try
                    ergo = ncomando2.ExecuteReader()
                    ergo.Read()
                    ' Form 11 uses eo over teo, with label generale(22).
                    punti = 100 / ergo("teo")
                    puntipr9 = Math.Round(punti * ergo("eo"), 0)
                    teorata = teorata + ergo("tsp") + ergo("tep") + ergo("teas") + ergo("teaa") +
                    ergo("tef") + ergo("teo") + ergo("tdpi") + ergo("tesec")
                    Apraticata = Apraticata + ergo("sp") + ergo("ep") + ergo("eas") + ergo("eaa") +
                                                                        ergo("ef") + ergo("eo") + ergo("dpi") + ergo("esec")

                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    page.addText(generale(22), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                    inizioriga = 10
                    finecicloriga = finecicloriga - 25
                    For value9 = 10 To (puntipr9 * 2) + 10 Step 2
                        verifica = 1
                        page.addImage(pos, value9, finecicloriga)
                        x = value9
                    Next

                    page.addText(puntipr9 & "%", (x + 10), finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                Catch
                End Try
                nconnezione2.Close()
                If finecicloriga < 70 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If


                If finecicloriga < 70 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If
                If finecicloriga < 70 Then
                    contatore41 = contatore41 + 1
                    page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
                    page = document.addPage()
                    finecicloriga = 700
                End If


                Try
                    ' The total bar compares the summed columns. For example, sums of 40 and 30
                    ' give 100 / 40 × 30 = 75 percent, drawn like the other bars under
                    ' generale(23).
                    If verifica = 1 Then

                        inizioriga = 10
                        finecicloriga = finecicloriga - 25
                        punti = 100 / teorata
                        puntipr10 = Math.Round(punti * Apraticata, 0)
                        page.addText(generale(23), 10, finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                        inizioriga = 10
                        finecicloriga = finecicloriga - 25
                        For value10 = 10 To (puntipr10 * 2) + 10 Step 2
                            verifica = 1
                            page.addImage(pos, value10, finecicloriga)
                            x = value10
                        Next
                        page.addText(puntipr10 & "%", (x + 10), finecicloriga, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 7)
                        ' The totals are cleared once they are drawn, so the next record's total
                        ' covers only its own form rows.
                        teorata = 0
                        Apraticata = 0
                    End If
                Catch

                End Try
                ' 35 units separate one record's block from the next.
                inizioriga = 10
                finecicloriga = finecicloriga - 35
            End While
        Catch ex As Exception
            ' An error reading the table 5 list ends this stage with a message, and the document
            ' built so far is still offered for saving.
            MsgBox(ex.Message)
        End Try
        nconnezione1.Close()

        Try
            ' The last page gets its number before the document is saved.
            contatore41 = contatore41 + 1
            page.addText(generale(7) & contatore41, 300, 10, document.getFontReference(sharpPDF.Enumerators.predefinedFont.csHelvetica), 8)
            Dim SaveFileDialog As SaveFileDialog = New SaveFileDialog
            SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            SaveFileDialog.Filter = "File PDF (*.pdf)|*.pdf|Tutti i file (*.*)|*.*"
            ' If the dialog is cancelled, path stays Nothing, which equals an empty string, so
            ' nothing is written.
            If SaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                path = SaveFileDialog.FileName
            End If
            nomefile = path
            If path = "" Then
            Else
                ' createPDF writes the whole document to the chosen path.
                document.createPDF(nomefile)
                Dim SecondProcess As Process = New Process()
                nconnezione4.Close()
                SecondProcess.StartInfo.FileName = nomefile
                ' The open verb has the shell open the saved file with the program registered for
                ' its extension.
                SecondProcess.StartInfo.Verb = "open"
                SecondProcess.Start()
                SecondProcess = Nothing

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
