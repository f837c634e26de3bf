''' <summary>The start: the main window in the set language, once Form8 has opened an evaluation.</summary>
Public Class Avvio
    <Fact>
    Public Sub LaFinestraPrincipaleSiApreNellaLinguaScelta()
        ' Prepara chooses "it", so the answers that Avvia queues reach Form8 and the file dialog,
        ' and the copied evaluation opens in Italian.
        Esegui(Sub()
                   Dim file = Prepara()
                   Try
                       Avvia(file)
                       Dim m = Forme.MDIParent1
                       Dim testi = IO.File.ReadAllLines(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/Lingua/it/it-gen.txt")
                       Assert.Equal({testi(0), testi(1), testi(95), testi(96), testi(98), testi(101)},
                                    {m.FileMenu.Text, m.StampaToolStripMenuItem.Text, m.StampaValutazioneToolStripMenuItem.Text, m.ToolsMenu.Text, m.OpenToolStripMenuItem.Text, m.ExitToolStripMenuItem.Text})
                       Dim radice = m.TreeView1.Nodes(0)
                       Assert.Equal({"Dati generali", "Azioni", "Metodi"}, radice.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                       Assert.Equal("3-5", radice.Nodes(1).Name)
                       Assert.True(Forme.Form1.Visible)
                   Finally
                       ' Chiudi runs in Finally, so the forms are disposed even when an assertion
                       ' fails, and the next test opens new ones.
                       Chiudi()
                   End Try
               End Sub)
    End Sub
End Class
