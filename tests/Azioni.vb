
''' <summary>Form5 adds actions to table 5 and the main tree; Form11 reorders them.</summary>
Public Class Azioni
    Private Shared Function Valore(ByVal sql As String) As Object
        Dim conn As New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
        conn.Open()
        Try
            Return New OleDbCommand(sql, conn).ExecuteScalar()
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Opens the main window (Form8 closed), goes on from Form1 to Form5 with Avanti and adds one
    ''' action per name there.
    ''' </summary>
    Private Shared Sub Aggiungi(ByVal ParamArray nomi() As String)
        Rispondi(Function(f)
                     If f.Name <> "Form8" Then Return False
                     f.Close()
                     Return True
                 End Function)
        Forme.MDIParent1.Show()
        Forme.Form1.Button2.PerformClick()
        For Each nome In nomi
            Dim campi = Forme.Form5.FlowLayoutPanel2.Controls
            campi(0).Text = nome
            campi(campi.Count - 1).Text = "Rossi"
            Forme.Form5.Button1.PerformClick()
        Next
    End Sub

    Private Shared Sub Chiudi()
        Forme.Form11 = Nothing
        Forme.Form5 = Nothing
        Forme.Form1 = Nothing
        Forme.MDIParent1 = Nothing
    End Sub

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
                       Assert.Equal("Taglio", Valore("SELECT [1] FROM 5 WHERE id = 1"))
                       Assert.Equal("Cucitura", Valore("SELECT [1] FROM 5 WHERE id = 2"))
                       Assert.Equal("Rossi", Valore("SELECT [5] FROM 5 WHERE id = 2"))
                       Dim azioni = Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1).Nodes
                       Assert.Equal({"Taglio", "Cucitura"}, azioni.Cast(Of TreeNode).Select(Function(n) n.Text))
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
                       Rispondi(ChiudiMessaggio(messaggi))
                       Forme.Form5.Button1.PerformClick()
                       Assert.Single(messaggi)
                       Assert.Equal(0, CInt(Valore("SELECT COUNT(*) FROM 5")))
                       Assert.Empty(Forme.Form5.TreeView1.Nodes)
                   Finally
                       Chiudi()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Form11SpostaGiuScambiaLeAzioni()
        Esegui(Sub()
                   Prepara()
                   Try
                       Aggiungi("Taglio", "Cucitura")
                       Dim conn As New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
                       conn.Open()
                       For Each t In {6, 23}
                           For Each riga In {New Object() {"taglio", 1}, New Object() {"cucitura", 2}}
                               Dim cmd As New OleDbCommand("Insert into " & t & "(1,id) values(?,?)", conn)
                               cmd.Parameters.AddWithValue("?", riga(0))
                               cmd.Parameters.AddWithValue("?", riga(1))
                               cmd.ExecuteNonQuery()
                           Next
                       Next
                       conn.Close()
                       Forme.MDIParent1.OrdineAzioniToolStripMenuItem.PerformClick()
                       Dim f = Forme.Form11
                       Clic(f, f.TreeView1, f.TreeView1.Nodes("1"))
                       f.Button2.PerformClick()
                       Assert.Equal("Cucitura", Valore("SELECT [1] FROM 5 WHERE id = 1"))
                       Assert.Equal("Taglio", Valore("SELECT [1] FROM 5 WHERE id = 2"))
                       Assert.Equal("cucitura", Valore("SELECT [1] FROM 6 WHERE id = 1"))
                       Assert.Equal("taglio", Valore("SELECT [1] FROM 23 WHERE id = 2"))
                       Assert.Equal("Cucitura", Forme.MDIParent1.TreeView1.Nodes(0).Nodes(1).Nodes(0).Text)
                       Assert.Equal("Cucitura", Forme.Form5.TreeView1.Nodes(0).Text)
                   Finally
                       Chiudi()
                   End Try
               End Sub)
    End Sub
End Class
