''' <summary>
''' The actions of the evaluation: lists the rows of table 5, adds a new one from the fields of
''' f5-it.txt and opens the sheets of the action clicked.
''' </summary>
Public Class Form5
    Public tb1(1000) As TextBox
    Public lb1(1000) As Label

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = Button1.Left + Button1.Width + 40
        Me.Height = Button1.Top + Button1.Height + 60
        creoelementi()
        caricaazioni()
    End Sub

    ''' <summary>
    ''' One node per row of table 5 in id order; the key is the id, as Form11 builds it.
    ''' </summary>
    Public Sub caricaazioni()
        Dim chh As String
        Dim MyConnection As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand
        Dim MyReader As OleDb.OleDbDataReader
        chh = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
        MyConnection = New OleDb.OleDbConnection(chh)
        MyConnection.Open()
        cmd = New OleDb.OleDbCommand("SELECT * FROM 5 order by id asc", MyConnection)
        MyReader = cmd.ExecuteReader()
        TreeView1.Nodes.Clear()
        While MyReader.Read()
            TreeView1.Nodes.Add(MyReader("id"), MyReader("1"))
        End While
        MyConnection.Close()
    End Sub

    ''' <summary>
    ''' Labels go to FlowLayoutPanel1 and text boxes to FlowLayoutPanel2, in file order, as in
    ''' Form1; position 0 is the caption.
    ''' </summary>
    Public Sub creoelementi()
        Dim linea As String
        Dim sr As System.IO.StreamReader
        Dim riga As Object, STRUTTURA As Object
        Dim puntatore As Integer
        Try
            sr = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f5-it.txt", System.Text.Encoding.UTF8)
            Do
                linea = sr.ReadLine()
                If linea <> "" Then
                    riga = Split(linea, ";")
                    STRUTTURA = Split(riga(0), ".")
                    puntatore = CInt(STRUTTURA(1))
                    If puntatore = 0 Then
                        Me.Text = riga(1).ToString
                    End If
                    If puntatore > 0 Then
                        lb1(puntatore) = New Label
                        lb1(puntatore).AutoSize = True
                        lb1(puntatore).Height = 20
                        lb1(puntatore).Padding = New System.Windows.Forms.Padding(3, 3, 3, 17)
                        lb1(puntatore).Parent = Me.FlowLayoutPanel1
                        lb1(puntatore).Text = riga(1).ToString
                        lb1(puntatore).Name = String.Format("l{0}", puntatore)
                        If riga(2) = "tb" Then
                            tb1(puntatore) = New TextBox
                            tb1(puntatore).Parent = Me.FlowLayoutPanel2
                            tb1(puntatore).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                            tb1(puntatore).Name = String.Format("F5-{0}", puntatore)
                            tb1(puntatore).Width = 200
                        End If
                    End If
                End If
            Loop Until (linea Is Nothing)
            sr.Close()
        Catch e As Exception
            MsgBox(e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the fields as a new row of table 5 with the next id (ids run 1 to n, as Form11
    ''' expects); the text box in position p fills column p.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim c As Control
        Dim chh As String
        Dim scriviinsert As String, domande As String
        Dim contatore_record As Integer
        Dim valori As New List(Of String)
        Dim cmd As OleDb.OleDbCommand
        Dim MyConnection As OleDb.OleDbConnection
        scriviinsert = "Insert into 5(id"
        domande = "?"
        contatore_record = 1
        For Each c In FlowLayoutPanel2.Controls
            If contatore_record = 1 And c.Text = "" Then
                MsgBox("Nome azione Obbligatorio")
                Exit Sub
            End If
            scriviinsert = scriviinsert & "," & contatore_record
            domande = domande & ",?"
            valori.Add(c.Text)
            contatore_record = contatore_record + 1
        Next
        scriviinsert = scriviinsert & ") values(" & domande & ")"
        chh = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
        MyConnection = New OleDb.OleDbConnection(chh)
        MyConnection.Open()
        Try
            cmd = New OleDb.OleDbCommand("SELECT COUNT(*) FROM 5", MyConnection)
            Dim nuovo As Integer = CInt(cmd.ExecuteScalar()) + 1
            cmd = New OleDb.OleDbCommand(scriviinsert, MyConnection)
            cmd.Parameters.AddWithValue("?", nuovo)
            For Each valore As String In valori
                cmd.Parameters.AddWithValue("?", valore)
            Next
            cmd.ExecuteNonQuery()
            For Each c In FlowLayoutPanel2.Controls
                c.Text = ""
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        MyConnection.Close()
        caricaazioni()
        MDIParent1.aggiorna()
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' The node key is the id, and ciclochiuso holds the id minus one.
        ciclochiuso = CInt(e.Node.Name) - 1
        cicloa()
    End Sub

    ''' <summary>
    ''' Opens the sheets of action ciclochiuso + 1, starting from sheet 6.
    ''' </summary>
    Public Sub cicloa()
        Form6.Close()
        stosumetodi = 0
        formazioni = 6
        Form6.MdiParent = MDIParent1
        Form6.Show()
    End Sub
End Class
