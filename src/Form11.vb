' Lets the user reorder the rows of table 5 in the Access database at nomefera by moving one
' selected row up or down by one place. The rows are listed in TreeView1 with the id as node key,
' and clicking a node stores that id in the shared selsposta, which both move buttons read. A move
' swaps the id with its neighbour in table 5 and the matching keys in attiva, ergoazioni, rischio
' and tables 6 to 23. It then refills the lists here, in Form5 and in MDIParent1 and calls
' MDIParent1.aggiorna. Both buttons are disabled after each move, so a node must be clicked again
' before the next one.
Imports System.Data.OleDb
Imports System.IO
Public Class Form11
    ''' <summary>
    ''' Fills TreeView1 with one node per row of table 5 in ascending id order and stores the row
    ''' count in cicli; the move buttons start disabled because selsposta has not yet been set by a
    ''' click here.
    ''' </summary>
    Private Sub Form11_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = generale(104)
        Button1.Text = generale(67)
        Button2.Text = generale(68)
        Button3.Text = generale(50)
        Dim conn As OleDbConnection
        Dim nomedb As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
        conn = New System.Data.OleDb.OleDbConnection(nomedb)
        TreeView1.Nodes.Clear()
        conn.Open()
        Button1.Enabled = False
        Button2.Enabled = False
        TextBox1.Focus()

        Dim str As String = "SELECT * FROM 5 order by id Asc"

        Dim rs As OleDbDataReader
        Dim cmd = New OleDbCommand(str, conn)
        rs = cmd.ExecuteReader()
        While (rs.Read())
            ' The id becomes the node Name, which NodeMouseClick turns back into a number with
            ' CInt, so ids must be whole numbers.
            TreeView1.Nodes.Add(rs.Item("id"), rs.Item("1"))
        End While
        conn.Close()
        cicli = TreeView1.Nodes.Count

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub
    
    ''' <summary>
    ''' Stores the clicked node's id in selsposta and enables both move buttons; a node with an
    ''' empty Name is ignored and leaves selsposta unchanged.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        If e.Node.Name <> "" Then

            selsposta = CInt(e.Node.Name)

            Button1.Enabled = True
            Button2.Enabled = True
            Dim nomedb As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
            Dim sel As Object
            Dim selid As Object
            Dim conn As OleDbConnection
            conn = New System.Data.OleDb.OleDbConnection(nomedb)
            conn.Open()

            Dim sql As String = "SELECT COUNT(*) FROM 5"
            Dim cmd As OleDbCommand
            cmd = New OleDbCommand(sql, conn)
            selid = cmd.ExecuteScalar()
            sel = Replace(e.Node.Text, "'", "''")
            conn.Close()

        End If

    End Sub
    
    ''' <summary>
    ''' Moves the selected row up one place by swapping id selsposta with selsposta - 1 in every
    ''' linked table. Each swap takes three updates: park the selected row at 1000, shift the upper
    ''' neighbour into the freed id, then give the parked row the neighbour's old id. For selsposta
    ''' 4 that is 4 to 1000, 3 to 4, 1000 to 3, so the swap needs no row to be using 1000 already.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Ids are taken to run from 1 without gaps, so id 1 is the top row and has nothing above
        ' it.
        If selsposta = 1 Then
            MsgBox("Impossibile spostare su")
            TextBox1.Focus()
            Button1.Enabled = False
            Button2.Enabled = False
            Exit Sub
        End If

        Dim conn11 As OleDbConnection
        Dim provider As String
        provider = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        provider = provider & nomefera
        conn11 = New System.Data.OleDb.OleDbConnection(provider)
        conn11.Open()


        ' Each table is updated in its own Try block with an empty Catch, so a failing update ends
        ' only the rest of that block and the following tables are still processed.
        Try
            Dim cmd3 As OleDbCommand
      
            cmd3 = New OleDbCommand("update 5 SET id=1000 WHERE [id]=" & selsposta, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update 5 SET id=" & selsposta & "  WHERE [id]=" & selsposta - 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update 5 SET id=" & selsposta - 1 & "  WHERE [id]=1000", conn11)
            cmd3.ExecuteNonQuery()

        Catch
        End Try
        conn11.Close()

        conn11.Open()
        Try
            Dim cmd3 As OleDbCommand

            ' In attiva the exchanged cicloc values are one less than the ids, selsposta - 1 and
            ' selsposta - 2; for selsposta 4, cicloc 3 and 2 are swapped, and Button2 keeps the
            ' same offset.
            cmd3 = New OleDbCommand("update attiva SET cicloc=1000 WHERE [cicloc]=" & selsposta - 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update attiva SET cicloc=" & selsposta - 1 & "  WHERE [cicloc]=" & selsposta - 2, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update attiva SET cicloc=" & selsposta - 2 & "  WHERE [cicloc]=1000", conn11)
            cmd3.ExecuteNonQuery()

        Catch

        End Try
        conn11.Close()

        conn11.Open()
        Try
            Dim cmd3 As OleDbCommand

            cmd3 = New OleDbCommand("update ergoazioni SET idazione=1000 WHERE [idazione]=" & selsposta, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update ergoazioni SET idazione = " & selsposta & "  WHERE [idazione]=" & selsposta - 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update ergoazioni SET idazione=" & selsposta - 1 & "  WHERE [idazione]=1000", conn11)
            cmd3.ExecuteNonQuery()

        Catch

        End Try
        conn11.Close()

        conn11.Open()
        Try
            Dim cmd3 As OleDbCommand

            cmd3 = New OleDbCommand("update rischio SET id=1000 WHERE [id]=" & selsposta, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update rischio SET id=" & selsposta & "  WHERE [id]=" & selsposta - 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update rischio SET id=" & selsposta - 1 & "  WHERE [id]=1000", conn11)
            cmd3.ExecuteNonQuery()

        Catch

        End Try
        conn11.Close()

        ' Tables 6 through 23 are keyed by id in step with table 5 and get the same three-step
        ' swap, with the connection opened and closed for each table.
        For a = 6 To 23
            conn11.Open()
            Try
                Dim cmd3 As OleDbCommand

                cmd3 = New OleDbCommand("update " & a & " SET id=1000 WHERE [id]=" & selsposta, conn11)
                cmd3.ExecuteNonQuery()
                cmd3 = New OleDbCommand("update " & a & " SET id=" & selsposta & "  WHERE [id]=" & selsposta - 1, conn11)
                cmd3.ExecuteNonQuery()
                cmd3 = New OleDbCommand("update " & a & " SET id=" & selsposta - 1 & "  WHERE [id]=1000", conn11)
                cmd3.ExecuteNonQuery()

            Catch
            End Try
            conn11.Close()
        Next

        ' Rebuilds the main window's tree from trw.txt for the language in variabilelingua; each
        ' non-empty line must hold at least four semicolon-separated fields: node number, parent,
        ' text and a fourth value.
        MDIParent1.TreeView1.Nodes.Clear()
        Dim linea, nodon, testo, nodop As String
        Dim lines As String()
        Dim cont9 As Object
        Dim reader As StreamReader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\trw.txt", System.Text.Encoding.UTF8)

        ' ReadLine returns Nothing at end of file, and Nothing compares equal to an empty string,
        ' so that final pass and any blank lines add nothing before the loop ends.
        Do
            linea = reader.ReadLine()
            lines = Split(linea, ";")
            If linea <> "" Then
                nodon = lines(0)
                nodop = lines(1)
                testo = lines(2)
                cont9 = lines(3)
                If nodop <> "0" Then
                    ' Only for node 7 with a non-zero parent are the rows of table 5 read again in
                    ' their new id order and added under MDIParent1.a(7). Each is keyed 7, then a
                    ' running count from 1, then -azione, so the second row gets 72-azione.
                    If nodon = 7 Then
                        conn11.Open()
                        Dim str As String = "SELECT * FROM 5 order by id asc"
                        Dim rs As OleDbDataReader
                        Dim cmd1 As OleDbCommand
                        cmd1 = New OleDbCommand(str, conn11)
                        rs = cmd1.ExecuteReader()
                        Dim conta As Object = 0

                        While (rs.Read())
                            conta = conta + 1
                            MDIParent1.a(7).Nodes.Add("7" & conta & "-" & "azione", rs("1"))
                        End While
                        conn11.Close()
                    End If
                End If
            End If
        Loop Until linea Is Nothing
        reader.Close()
        MDIParent1.TreeView1.ExpandAll()

        ' TreeView1 and Form5's list are both refilled from table 5 so their order and node keys
        ' follow the new ids.
        TreeView1.Nodes.Clear()
        Form5.TreeView1.Nodes.Clear()
        conn11.Open()

        Dim str1 As String = "SELECT * FROM 5 order by id Asc"
        Dim rs1 As OleDbDataReader
        Dim cmd11 As OleDbCommand
        cmd11 = New OleDbCommand(str1, conn11)
        rs1 = cmd11.ExecuteReader()
        While (rs1.Read())
            TreeView1.Nodes.Add(rs1.Item("id"), rs1.Item("1"))
            Form5.TreeView1.Nodes.Add(rs1.Item("id"), rs1.Item("1"))
        End While
        conn11.Close()

        ' selsposta still holds the pre-move id and the clicked node has been replaced, so the
        ' buttons stay disabled until a new click.
        cicli = TreeView1.Nodes.Count
        Button1.Enabled = False
        Button2.Enabled = False
        TextBox1.Focus()
        MDIParent1.aggiorna()
    End Sub

    ''' <summary>
    ''' Moves the selected row down one place by swapping id selsposta with selsposta + 1, using the
    ''' same 1000 parking value and the same per-table Try blocks as Button1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' With ids 1 to N the last row's id equals the node count, so it has nothing below it;
        ' this also relies on the ids having no gaps.
        If selsposta = TreeView1.Nodes.Count Then
            MsgBox("Non esiste un livello più basso")
            TextBox1.Focus()
            Button1.Enabled = False
            Button2.Enabled = False
            Exit Sub
        End If

        Dim conn11 As OleDbConnection
        Dim provider As String
        provider = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        provider = provider & nomefera
        conn11 = New System.Data.OleDb.OleDbConnection(provider)
        conn11.Open()


        Try
            Dim cmd3 As OleDbCommand

            cmd3 = New OleDbCommand("update 5 SET id=1000 WHERE [id]=" & selsposta, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update 5 SET id=" & selsposta & "  WHERE [id]=" & selsposta + 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update 5 SET id=" & selsposta + 1 & "  WHERE [id]=1000", conn11)
            cmd3.ExecuteNonQuery()

        Catch
        End Try
        conn11.Close()

        conn11.Open()
        Try
            Dim cmd3 As OleDbCommand

            ' For selsposta 4 this exchanges cicloc 3 and 4, keeping the one-less offset from the
            ' ids used in Button1.
            cmd3 = New OleDbCommand("update attiva SET cicloc=1000 WHERE [cicloc]=" & selsposta - 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update attiva SET cicloc=" & selsposta - 1 & "  WHERE [cicloc]=" & selsposta, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update attiva SET cicloc=" & selsposta & "  WHERE [cicloc]=1000", conn11)
            cmd3.ExecuteNonQuery()

        Catch

        End Try
        conn11.Close()

        conn11.Open()
        Try
            Dim cmd3 As OleDbCommand

            cmd3 = New OleDbCommand("update ergoazioni SET idazione=1000 WHERE [idazione]=" & selsposta, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update ergoazioni SET idazione = " & selsposta & "  WHERE [idazione]=" & selsposta + 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update ergoazioni SET idazione=" & selsposta + 1 & "  WHERE [idazione]=1000", conn11)
            cmd3.ExecuteNonQuery()
        Catch

        End Try
        conn11.Close()

        conn11.Open()
        Try
            Dim cmd3 As OleDbCommand

            cmd3 = New OleDbCommand("update rischio SET id=1000 WHERE [id]=" & selsposta, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update rischio SET id=" & selsposta & "  WHERE [id]=" & selsposta + 1, conn11)
            cmd3.ExecuteNonQuery()
            cmd3 = New OleDbCommand("update rischio SET id=" & selsposta + 1 & "  WHERE [id]=1000", conn11)
            cmd3.ExecuteNonQuery()
        Catch

        End Try
        conn11.Close()

        ' Tables 6 through 23 get the same downward swap, each on its own opening of the
        ' connection.
        For a = 6 To 23
            conn11.Open()
            Try
                Dim cmd3 As OleDbCommand

                cmd3 = New OleDbCommand("update " & a & " SET id=1000 WHERE [id]=" & selsposta, conn11)
                cmd3.ExecuteNonQuery()
                cmd3 = New OleDbCommand("update " & a & " SET id=" & selsposta & "  WHERE [id]=" & selsposta + 1, conn11)
                cmd3.ExecuteNonQuery()
                cmd3 = New OleDbCommand("update " & a & " SET id=" & selsposta + 1 & "  WHERE [id]=1000", conn11)
                cmd3.ExecuteNonQuery()

            Catch
            End Try
            conn11.Close()
        Next

        ' Same rebuild of MDIParent1's tree as in Button1, except the tree is not expanded
        ' afterwards.
        MDIParent1.TreeView1.Nodes.Clear()
        Dim linea, nodon, testo, nodop As String
        Dim lines As String()
        Dim cont9 As Object
        Dim reader As StreamReader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\trw.txt", System.Text.Encoding.UTF8)

        Do
            linea = reader.ReadLine()
            lines = Split(linea, ";")
            If linea <> "" Then
                nodon = lines(0)
                nodop = lines(1)
                testo = lines(2)
                cont9 = lines(3)
                If nodop <> "0" Then
                    If nodon = 7 Then
                        conn11.Open()
                        Dim str As String = "SELECT * FROM 5 order by id asc"
                        Dim rs As OleDbDataReader
                        Dim cmd1 As OleDbCommand
                        cmd1 = New OleDbCommand(str, conn11)
                        rs = cmd1.ExecuteReader()
                        Dim conta As Object = 0

                        While (rs.Read())
                            conta = conta + 1
                            MDIParent1.a(7).Nodes.Add("7" & conta & "-" & "azione", rs("1"))
                        End While
                        conn11.Close()
                    End If
                End If
            End If
        Loop Until linea Is Nothing
        reader.Close()


        ' Both lists are refilled from table 5 so they show the new order.
        TreeView1.Nodes.Clear()
        Form5.TreeView1.Nodes.Clear()

        conn11.Open()

        Dim str1 As String = "SELECT * FROM 5 order by id Asc"

        Dim rs1 As OleDbDataReader
        Dim cmd11 As OleDbCommand
        cmd11 = New OleDbCommand(str1, conn11)
        rs1 = cmd11.ExecuteReader()
        While (rs1.Read())
            TreeView1.Nodes.Add(rs1.Item("id"), rs1.Item("1"))
            Form5.TreeView1.Nodes.Add(rs1.Item("id"), rs1.Item("1"))
        End While
        conn11.Close()

        cicli = TreeView1.Nodes.Count
        Button1.Enabled = False
        Button2.Enabled = False
        TextBox1.Focus()
        MDIParent1.aggiorna()
    End Sub

    ''' <summary>
    ''' Closes the form; each move was written to the database when its button was clicked, so
    ''' nothing is pending here.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()

    End Sub
End Class
