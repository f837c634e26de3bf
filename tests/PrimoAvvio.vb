
''' <summary>The language picker Form13: on the first start and from Form8's Lingua button.</summary>
Public Class PrimoAvvio
    ''' <summary>
    ''' The folder where Prepara installs the language files, and from which the program reads them.
    ''' </summary>
    Private ReadOnly lingua As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/Lingua"

    <Fact>
    Public Sub SenzaSetuplingueChiedeLaLinguaPoiMostraForm8()
        Esegui(Sub()
                   ' With False, Prepara deletes setuplingue.txt and writes no new one, so the
                   ' start finds no chosen language and must show Form13.
                   Prepara(False)
                   Try
                       Forme.MDIParent1.Show()
                       Assert.True(Forme.Form13.Visible)
                       Forme.Form13.ListBox1.SelectedItem = "it"
                       Forme.Form13.Button1.PerformClick()
                       ' Button1 writes the chosen code as the whole content of setuplingue.txt;
                       ' after that, Form8 opens.
                       Assert.Equal("it", File.ReadAllText(lingua & "/setuplingue.txt"))
                       Dim righe = File.ReadAllLines(lingua & "/it/it-gen.txt")
                       Assert.True(Forme.Form8.Visible)
                       Assert.Equal(righe(46), Forme.Form8.Button1.Text)
                       Assert.Equal(righe(77), Forme.Form8.Button5.Text)
                       ' Lingua again from this Form8: the tree is rebuilt, each node once.
                       Rispondi(Function(f)
                                    If TypeOf f IsNot Form13 Then Return False
                                    Forme.Form13.ListBox1.SelectedItem = "it"
                                    Forme.Form13.Button1.PerformClick()
                                    Return True
                                End Function)
                       Forme.Form8.Button5.PerformClick()
                       ' One root with three children, as on a fresh start, shows that choosing
                       ' the language again rebuilt the tree without duplicating nodes.
                       Assert.Equal(1, Forme.MDIParent1.TreeView1.Nodes.Count)
                       Assert.Equal(3, Forme.MDIParent1.TreeView1.Nodes(0).Nodes.Count)
                   Finally
                       Chiudi()
                   End Try
               End Sub)
    End Sub

    ''' <summary>A second language "zz" chosen from the modal start dialog: texts change without a restart.</summary>
    <Fact>
    Public Sub LinguaDaForm8CambiaITestiSenzaRiavvio()
        Dim zz = lingua & "/zz"
        Dim visto As String = Nothing
        Esegui(Sub()
                   Prepara()
                   My.Computer.FileSystem.CopyDirectory(lingua & "/it", zz, True)
                   Dim righe = File.ReadAllLines(zz & "/it-gen.txt")
                   righe(0) = "Archivio"
                   righe(46) = "Nuova"
                   File.WriteAllLines(zz & "/it-gen.txt", righe)
                   File.WriteAllText(zz & "/trw.txt", File.ReadAllText(zz & "/trw.txt").Replace("Azioni", "Attività"))
                   ' Both answers are queued before Show. Button5 is posted with BeginInvoke, so
                   ' this answer returns True and is removed first; otherwise Form13 would open
                   ' inside the tick while this answer was still at the head of the queue.
                   Rispondi(Function(f)
                                If f IsNot Forme.Form8 Then Return False
                                f.BeginInvoke(New Action(AddressOf Forme.Form8.Button5.PerformClick))
                                Return True
                            End Function)
                   Rispondi(Function(f)
                                If TypeOf f IsNot Form13 Then Return False
                                Forme.Form13.ListBox1.SelectedItem = "zz"
                                Forme.Form13.Button1.PerformClick()
                                ' visto is taken while Form8 is still open, to show that its texts
                                ' changed in place; closing Form8 then lets Show go on.
                                visto = Forme.Form8.Visible & " " & Forme.Form8.Button1.Text
                                Forme.Form8.Close()
                                Return True
                            End Function)
                   Try
                       Forme.MDIParent1.Show()
                       ' "True Nuova" means Form8 stayed visible and its Button1 already carried
                       ' the zz text.
                       Assert.Equal("True Nuova", visto)
                       Assert.Equal("zz", File.ReadAllText(lingua & "/setuplingue.txt"))
                       Assert.Equal("Archivio", Forme.MDIParent1.FileMenu.Text)
                       Assert.Equal(1, Forme.MDIParent1.TreeView1.Nodes.Count)
                       Assert.Equal(3, Forme.MDIParent1.TreeView1.Nodes(0).Nodes.Count)
                       Assert.Equal("Attività", Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1).Text)
                   Finally
                       Chiudi()
                       ' Prepara copies over the language folder but removes no extra folders, so
                       ' zz is deleted here to keep it from reaching later tests.
                       Directory.Delete(zz, True)
                   End Try
               End Sub)
    End Sub
End Class
