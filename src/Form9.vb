''' <summary>
''' The methods of each action: a click on "OCRA" or "NIOSH" under an action opens its sheet.
''' </summary>
Public Class Form9

    Private Sub Form9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim chh As String
        Dim MyConnection As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand
        Dim MyReader As OleDb.OleDbDataReader
        Dim nodo As TreeNode
        chh = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
        MyConnection = New OleDb.OleDbConnection(chh)
        MyConnection.Open()
        cmd = New OleDb.OleDbCommand("SELECT * FROM 5 order by id asc", MyConnection)
        MyReader = cmd.ExecuteReader()
        TreeView1.Nodes.Clear()
        ' The action node's key is its id; the key of each child is the sheet it opens.
        While MyReader.Read()
            nodo = TreeView1.Nodes.Add(MyReader("id"), MyReader("1"))
            nodo.Nodes.Add("14", "OCRA")
            nodo.Nodes.Add("18", "NIOSH")
        End While
        MyConnection.Close()
        TreeView1.ExpandAll()
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        If e.Node.Parent Is Nothing Then Exit Sub
        Form6.Close()
        ciclochiuso = CInt(e.Node.Parent.Name) - 1
        stosumetodi = 1
        formazioni = CInt(e.Node.Name)
        Form6.MdiParent = MDIParent1
        Form6.Show()
        ' Form6's Annulla shows this form again.
        Me.Hide()
    End Sub
End Class
