
''' <summary>Form5 adds actions to table 5 and the main tree; Form11 reorders them.</summary>
Public Class Azioni
    ''' <summary>
    ''' The private NodeMouseClick handler is invoked through reflection with a built left click, so
    ''' a form reacts to a node without a real mouse event.
    ''' </summary>
    Private Shared Sub Clic(ByVal f As Form, ByVal albero As TreeView, ByVal nodo As TreeNode)
        f.GetType().GetMethod("TreeView1_NodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(f, {albero, New TreeNodeMouseClickEventArgs(nodo, MouseButtons.Left, 1, 0, 0)})
    End Sub

    <Fact>
    Public Sub DueAzioniHannoId1e2ENodiSottoAzioni()
        Esegui(Sub()
                   Prepara()
                   Try
                       Aggiungi("Taglio", "Cucitura")
                       ' Aggiungi adds the names in order, and table 5 takes them as ids 1 and 2;
                       ' Comando opens its own connection on nomefera.
                       Assert.Equal("Taglio", Comando("SELECT [1] FROM 5 WHERE id = 1").ExecuteScalar())
                       Assert.Equal("Cucitura", Comando("SELECT [1] FROM 5 WHERE id = 2").ExecuteScalar())
                       ' Aggiungi fills the last field of Form5 with "Rossi", and the test expects
                       ' that value in column [5].
                       Assert.Equal("Rossi", Comando("SELECT [5] FROM 5 WHERE id = 2").ExecuteScalar())
                       Dim azioni = Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1).Nodes
                       Assert.Equal({"Taglio", "Cucitura"}, azioni.Cast(Of TreeNode).Select(Function(n) n.Text))
                       ' Form5's own tree keys each node by the action id, while the main tree
                       ' under Azioni shows the names.
                       Assert.Equal({"1", "2"}, Forme.Form5.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))
                   Finally
                       Chiudi()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub PrimoCampoVuotoNonAggiunge()
        Esegui(Sub()
                   Prepara()
                   Dim messaggi As New List(Of String)
                   Try
                       Aggiungi()
                       ' This answer is queued after Aggiungi has returned, so Aggiungi's Form8
                       ' answer is already used, and this one closes the message that Button1
                       ' raises on the empty first field.
                       Rispondi(ChiudiMessaggio(messaggi))
                       Forme.Form5.Button1.PerformClick()
                       ' Exactly one message, and neither a row in table 5 nor a node in Form5's
                       ' tree, means that the empty name was refused before anything was written.
                       Assert.Single(messaggi)
                       Assert.Equal(0, CInt(Comando("SELECT COUNT(*) FROM 5").ExecuteScalar()))
                       Assert.Empty(Forme.Form5.TreeView1.Nodes)
                   Finally
                       Chiudi()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub IlClicSullaDecimaAzioneNellAlberoApreLaSuaScheda()
        Esegui(Sub()
                   Prepara()
                   Try
                       ' Ten names give "Azione 1" to "Azione 10"; position i sits at node index i
                       ' - 1, so the loop first clicks the last node, index 9, and then index 1,
                       ' checking that each click opens the sheet of its own action.
                       Aggiungi(Enumerable.Range(1, 10).Select(Function(i) "Azione " & i).ToArray())
                       Dim m = Forme.MDIParent1
                       For Each i In {10, 2}
                           Clic(m, m.TreeView1, m.TreeView1.Nodes(0).Nodes(1).Nodes(i - 1))
                           Assert.EndsWith(" - Azione " & i, Forme.Form6.Text)
                       Next
                   Finally
                       Chiudi()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Form11SpostaGiuESuScambiaLeAzioni()
        Esegui(Sub()
                   Prepara()
                   Try
                       ' A node 7 in the tree gets the actions when Form11 rebuilds it.
                       IO.File.AppendAllText(FileLingua("trw.txt"), "7;1;Elenco azioni;0" & vbLf)
                       Aggiungi("Taglio", "Cucitura")
                       For Each t In {6, 23}
                           ' Tables 6 and 23 get one row per action, keyed by the same id and in
                           ' lower case, so the test can see that the reorder also moves the rows
                           ' that hang on the id.
                           Comando("Insert into " & t & "(1,id) values(?,?)", "taglio", 1).ExecuteNonQuery()
                           Comando("Insert into " & t & "(1,id) values(?,?)", "cucitura", 2).ExecuteNonQuery()
                       Next
                       Forme.MDIParent1.OrdineAzioniToolStripMenuItem.PerformClick()
                       Dim f = Forme.Form11
                       ' Nodes("1") looks the node up by its key, the action id; Button2 then
                       ' moves it down, which swaps ids 1 and 2 in tables 5, 6 and 23 and rebuilds
                       ' both trees.
                       Clic(f, f.TreeView1, f.TreeView1.Nodes("1"))
                       f.Button2.PerformClick()
                       Assert.Equal("Cucitura", Comando("SELECT [1] FROM 5 WHERE id = 1").ExecuteScalar())
                       Assert.Equal("Taglio", Comando("SELECT [1] FROM 5 WHERE id = 2").ExecuteScalar())
                       Assert.Equal("cucitura", Comando("SELECT [1] FROM 6 WHERE id = 1").ExecuteScalar())
                       Assert.Equal("taglio", Comando("SELECT [1] FROM 23 WHERE id = 2").ExecuteScalar())
                       Assert.Equal("Cucitura", Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1).Nodes(0).Text)
                       Assert.Equal("Cucitura", Forme.Form5.TreeView1.Nodes(0).Text)
                       ' After the swap, Taglio is the node keyed "2", and Button1 moves it up
                       ' again, so every table and tree returns to the first order.
                       Clic(f, f.TreeView1, f.TreeView1.Nodes("2"))
                       f.Button1.PerformClick()
                       Assert.Equal("Taglio", Comando("SELECT [1] FROM 5 WHERE id = 1").ExecuteScalar())
                       Assert.Equal("taglio", Comando("SELECT [1] FROM 23 WHERE id = 1").ExecuteScalar())
                       Assert.Equal("Taglio", Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1).Nodes(0).Text)
                   Finally
                       Chiudi()
                   End Try
               End Sub)
    End Sub
End Class
