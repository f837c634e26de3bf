''' <summary>Stampa valutazione: the report of an evaluation, written as a PDF where the user says.</summary>
Public Class Stampa
    Private Shared Sub Inserisci(ByVal tabella As String, ByVal colonne As String, ByVal valori As IEnumerable(Of Object))
        Comando("Insert into " & tabella & "(" & colonne & ") values(" & String.Join(",", valori.Select(Function(v) "?")) & ")", valori.ToArray()).ExecuteNonQuery()
    End Sub

    ''' <summary>A line of text as the PDF's content stream holds it.</summary>
    Private Shared Function Riga(ByVal s As String) As String
        Return "(" & s.Replace("(", "\(").Replace(")", "\)") & ")"
    End Function

    <Fact>
    Public Sub StampaLaValutazioneConLeAzioniELeRisposte()
        Dim pdf As String = IO.Path.GetTempFileName() & ".pdf"
        Dim attese As New List(Of String)
        Dim messaggi As New List(Of String)
        Esegui(Sub()
                   Dim file = Prepara()
                   Inserisci("1", "1,2,3,4,5,6,7", {"Uffici 2024", "Officina Rossi", "Via Po 1", "Amministrazione", "3/5/2024", "Carla Verdi", "Nessuna"})
                   attese.AddRange({Riga(generale(136)), Riga(generale(137)), ": Officina Rossi)", ": Carla Verdi)", Riga(generale(8)), Riga(generale(13))})
                   ' Sheet 6 of each action answers every position by its type, as Form6 saves it.
                   Dim righe = IO.File.ReadAllLines(FileLingua("f6-it.txt")).Skip(1)
                   For id As Integer = 1 To 2
                       Inserisci("5", "id,1,2,3,4,5", {id, "Azione " & id, "Descrizione " & id, "", "Mario", "Bianchi"})
                       attese.Add(Riga(generale(10) & ": Azione " & id))
                       Dim valori As New List(Of Object)
                       For Each r In righe
                           Dim campi = r.Split(";"c), tipo = campi(2).Split({"--"}, StringSplitOptions.None)
                           Dim posizione = valori.Count + 1
                           ' Action 2 leaves its op rows unanswered ("-"): they print an empty answer.
                           valori.Add(If(tipo(0) = "tb", "risposta " & posizione & "-" & id, If(tipo(0) = "cb", "0--" & tipo(1), If(id = 1, "Fp6-" & posizione & "-1", "-"))))
                           attese.Add(Riga(" - " & campi(1) & ": " & If(tipo(0) = "tb", valori.Last(), If(tipo(0) = "op" AndAlso id = 2, "", tipo(1)))))
                       Next
                       Dim colonne = String.Join(",", Enumerable.Range(1, valori.Count)) & ",id"
                       valori.Add(id)
                       Inserisci("6", colonne, valori)
                   Next
                   ' Six actions do not fit on the page of the list.
                   For id As Integer = 3 To 6
                       Inserisci("5", "id,1,2,3,4,5", {id, "Azione " & id, "Descrizione " & id, "", "Mario", "Bianchi"})
                       attese.Add(Riga(generale(10) & ": Azione " & id))
                   Next
                   ' A heading after the answers of table 1 and of sheet 6.
                   IO.File.AppendAllText(FileLingua("f1-it.txt"), "b.0;Fine dati generali;tb" & vbLf)
                   IO.File.AppendAllText(FileLingua("f6-it.txt"), "b.0;Fine operatori;tb;;;0" & vbLf)
                   attese.AddRange({Riga("Fine dati generali"), Riga("Fine operatori Azione 2")})
                   ' Action 1's OCRA pages and NIOSH sheet, saved with Form6's own Salva.
                   Avvia(file)
                   Apri(14, 1).Button2.PerformClick()
                   Apri(18, 1).Button1.PerformClick()
                   attese.Add(Riga(IO.File.ReadAllLines(FileLingua("f18-it.txt"))(0).Split(";"c)(1) & " Azione 1"))
                   Rispondi(ScegliFile(pdf))
                   Rispondi(ChiudiMessaggio(messaggi))
                   Try
                       Forme.MDIParent1.PrintToolStripButton.PerformClick()
                   Finally
                       Chiudi()
                   End Try
               End Sub)
        Dim testo = IO.File.ReadAllText(pdf, Text.Encoding.GetEncoding(28591))
        IO.File.Delete(pdf)
        For Each attesa In attese
            Assert.Contains(attesa, testo)
        Next
        ' Each answer prints once, the last one of a table too, and no line falls below the footer.
        Dim volte = Function(s As String) (testo.Length - testo.Replace(s, "").Length) \ s.Length
        Assert.Equal(1, volte(": Nessuna)"))
        For Each attesa In attese.Where(Function(a) a.StartsWith("( - "))
            Assert.Equal(attese.Where(Function(a) a = attesa).Count(), volte(attesa))
        Next
        For Each y As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(testo, " (-?\d+) Td ")
            Assert.InRange(CInt(y.Groups(1).Value), 10, 842)
        Next
        ' Every page carries its number.
        Dim pagine = CInt(Text.RegularExpressions.Regex.Match(testo, "/Count (\d+)").Groups(1).Value)
        For numero As Integer = 1 To pagine
            Assert.Contains(Riga(generale(7) & numero), testo)
        Next
    End Sub

    <Fact>
    Public Sub UnSalvataggioAnnullatoNonScriveNienteENonApre()
        Dim messaggi As New List(Of String)
        Esegui(Sub()
                   Prepara()
                   Rispondi(Function(f)
                                If f.GetType().Name <> "DialogForm" Then Return False
                                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Cancel").PerformClick()
                                Return True
                            End Function)
                   Rispondi(ChiudiMessaggio(messaggi))
                   Forme.MDIParent1.PrintToolStripButton.PerformClick()
                   Chiudi()
               End Sub)
        Assert.Empty(messaggi)
    End Sub
End Class
