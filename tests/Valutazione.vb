
''' <summary>
''' The evaluation file as the program opens it at start (Form8, open): the methods come from
''' attiva, Form1 saves table 1 and shows it again.
''' </summary>
Public Class Valutazione

    ''' <summary>
    ''' Opening a file first loads the rows stored in attiva, and opening a second file with no rows
    ''' clears those flags again.
    ''' </summary>
    <Fact>
    Public Sub AprireUnaValutazioneAttivaIMetodiSceltiEUnAltraLiAzzera()
        Esegui(Sub()
                   Dim file = Prepara()
                   Aggiungi("Taglio", "Cucitura")
                   Chiudi()
                   ' The copy is taken before the attiva rows are inserted, so it keeps the
                   ' actions but has no rows in attiva.
                   Dim senza = IO.Path.GetTempFileName()
                   IO.File.Copy(file, senza, True)
                   ' The ? placeholders are positional, so the values must follow the column order
                   ' sender, cicloc, selezione, ind.
                   Dim scelta = "Insert into attiva (sender,cicloc,selezione,ind) values(?,?,?,?)"
                   Comando(scelta, "Fp9-12-1", "2", "-", "912").ExecuteNonQuery()
                   Comando(scelta, "Fp8-2-1", "3", "-", "82").ExecuteNonQuery()
                   ' The sender values contain 9-12 and 8-2, matching the attiva(9, 12) and
                   ' attiva(8, 2) checked below; the indices 2 and 3 match each row's cicloc.
                   Avvia(file)
                   Assert.Equal("Taglio", Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1).Nodes(0).Text)
                   Assert.Equal({1, 1, 0}, {nioshattivo(2), attiva(9, 12), ocrasi(2)})
                   Assert.Equal({1, 1, 1, 0}, {ocrasi(3), rulasi(3), attiva(8, 2), nioshattivo(3)})
                   ' File > Open of an evaluation with the same actions and no methods clears them.
                   Rispondi(ScegliFile(senza))
                   Forme.MDIParent1.OpenToolStripMenuItem.PerformClick()
                   Assert.Equal(senza, nomefera)
                   ' halsi(3) is checked here too, although it was not set before.
                   Assert.Equal({0, 0, 0, 0, 0, 0}, {nioshattivo(2), attiva(9, 12), ocrasi(3), rulasi(3), halsi(3), attiva(8, 2)})
                   Chiudi()
               End Sub)
    End Sub

    <Fact>
    Public Sub Form1SalvaLaTabella1EPoiLaAggiorna()
        ' Two passes: the first saves "Ditta" into an empty table, and the second must show that
        ' saved row before overwriting it.
        Esegui(Sub()
                   Avvia(Prepara())
                   Dim messaggi As New List(Of String)
                   For Each nome In {"Ditta", "Altra ditta"}
                       Dim f1 = Forme.Form1
                       f1.MdiParent = Forme.MDIParent1
                       f1.Show()
                       Assert.Equal(If(nome = "Ditta", {"", ""}, {"Ditta", "nota"}), {f1.tb1(2).Text, f1.tb1(7).Text})
                       f1.tb1(2).Text = nome
                       f1.tb1(7).Text = "nota"
                       ' The handler is set before the click so that any message shown during the
                       ' save is recorded.
                       Rispondi(ChiudiMessaggio(messaggi))
                       f1.Button2.PerformClick()
                       Assert.Empty(messaggi)
                       ' The count stays 1 after both passes, so saving replaces the row rather
                       ' than adding a second one.
                       Assert.Equal(1, CInt(Comando("SELECT COUNT(*) FROM 1").ExecuteScalar()))
                       Dim riga = Comando("SELECT * FROM 1").ExecuteReader()
                       riga.Read()
                       Assert.Equal({nomefera, nome, "", "nota"}, {CStr(riga("1")), CStr(riga("2")), CStr(riga("3")), CStr(riga("7"))})
                       Forme.Form1 = Nothing
                   Next
                   Assert.Same(Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1), Forme.MDIParent1.TreeView1.SelectedNode)
                   Chiudi()
               End Sub)
    End Sub
End Class
