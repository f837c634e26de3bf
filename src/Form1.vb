''' <summary>
''' Builds a data-entry form at load time from a language-specific text file and saves the entered
''' values to table 1 of a Jet database. creoelementi reads the file line by line, turning each
''' numbered entry into a label in FlowLayoutPanel1 and a text box or combo box in FlowLayoutPanel2,
''' and prefills text boxes from the first stored record. Button2_Click walks FlowLayoutPanel2's
''' controls in that same order and binds them by position to columns [1], [2] and so on, so the
''' file's line order decides which field lands in which column. After a successful save the form
''' hides and Form5 is shown inside MDIParent1.
''' </summary>
Public Class Form1
    Public a(10000) As TreeNode
    ''' <summary>
    ''' tb1, cb1 and lb1 are indexed by the number after the dot in each file key, so a key above
    ''' 1000 falls outside them.
    ''' </summary>
    Public tb1(1000) As TextBox
    Public cb1(1000) As ComboBox
    Public lb1(1000) As Label
    Public textBox1(1000) As TextBox

    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MdiParent = MDIParent1
        Button2.Text = generale(3)
        ' Sizing the form from Button2's position keeps the button inside it, with 140 pixels of
        ' room to the right and 100 below.
        Me.Width = Button2.Left + 140
        Me.Height = Button2.Top + 100
        ' Controls are created only after the caption and size are set; Button2_Click depends on
        ' them already existing in FlowLayoutPanel2.
        creoelementi()
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim tipo1 As String, ii As Object, Index As Object, descrizione As Object
        Dim testo As Object, i As Object, numero As Double
        Dim flp(100) As FlowLayoutPanel, periodo(100) As String
        FlowLayoutPanel1.Height = 850
        tipo1 = ""

        Dim riga As Object
        Dim linea As String
        Dim sr As System.IO.StreamReader
        Dim ind As Object, tag As Object
        Dim chiave As Object, STRUTTURA As Object
        Try

            ' Each line is expected as key;description;type with key written as tag.number; a line
            ' with fewer parts raises an exception that is shown in a message box and stops the
            ' reading.
            sr = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f1-it.txt", System.Text.Encoding.UTF8)
            Do
                linea = sr.ReadLine()
                ' At end of file ReadLine returns Nothing, which VB compares as equal to an empty
                ' string, so the last pass skips parsing and the Loop Until test then ends the
                ' loop.
                If linea <> "" Then
                    riga = Split(linea, ";")
                    chiave = riga(0)
                    STRUTTURA = Split(chiave, ".")
                    tag = STRUTTURA(0)
                    numero = STRUTTURA(1)
                    descrizione = riga(1)
                    Index = riga(2)
                    testo = Split(Index, "--")
                    i = 0
                    ' The type field is split on "--": for "cb--a--b", tipo1 becomes "cb",
                    ' periodo(1) becomes "a" and periodo(2) becomes "b".
                    For Each ii In testo
                        If i = 0 Then
                            tipo1 = ii
                        Else
                            periodo(i) = ii
                        End If
                        i = i + 1
                    Next
                    '---------------------------------
                    ' ora creo i controlli 
                    '---------------------------------
                    If numero > 0 Then
                        If tipo1 = "tb" Then
                        End If

                        If tipo1 = "cb" Then
                            i = 0
                            For Each ind In testo
                                If i = 0 Then
                                End If
                                i = i + 1
                            Next
                        End If
                    End If
                End If

            Loop Until (linea Is Nothing)
            sr.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            If sr IsNot Nothing Then sr.Close()
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim c As Control
        Dim chh As String
        Dim scriviinsert As String
        Dim scriviupdate As String
        Dim contatore_record
        Dim valori As New List(Of String)
        Dim cmd, cmd12 As OleDb.OleDbCommand
        Dim MyConnection As OleDb.OleDbConnection
        Dim righe As Integer
        chh = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        ' The column list is fixed at seven, while the loop below adds one placeholder per
        ' control.
        scriviinsert = "Insert into 1(1,2,3,4,5,6,7) values("
        scriviupdate = "UPDATE 1 SET "
        contatore_record = 1
        For Each c In FlowLayoutPanel2.Controls
            ' The first control is the one created from the file's first numbered line, so an
            ' empty value there stops the save before any database access.
            If contatore_record = 1 Then
                If c.Text = "" Then
                    MsgBox("Nome valutazione Obbligatorio")
                    Exit Sub
                Else
                    scriviinsert = scriviinsert & "?"
                    ' With three controls the loop yields values(?,?,?) and UPDATE 1 SET  [1]= ?,
                    ' [2]= ?, [3]= ?, while valori holds the three texts in the same order.
                    scriviupdate = scriviupdate & " [" & contatore_record & "]= ?"
                    valori.Add(c.Text)
                End If
            Else
                scriviinsert = scriviinsert & ",?"
                scriviupdate = scriviupdate & ", [" & contatore_record & "]= ?"
                valori.Add(c.Text)
            End If
            contatore_record = contatore_record + 1
            If Len(c.Name) > 2 Then
            End If
        Next
        scriviinsert = scriviinsert & ")"
        chh = chh & nomefera
        MyConnection = New OleDb.OleDbConnection(chh)
        MyConnection.Open()
        cmd = New OleDb.OleDbCommand(scriviinsert, MyConnection)
        cmd12 = New OleDb.OleDbCommand(scriviupdate, MyConnection)
        ' OleDb binds ? placeholders by position, not by name, so both commands get the values in
        ' control order, each with its own parameter set.
        For Each valore As String In valori
            cmd.Parameters.AddWithValue("?", valore)
            cmd12.Parameters.AddWithValue("?", valore)
        Next
        Try
            ' The update runs first; when it reports exactly one affected row the insert is
            ' skipped, otherwise the insert adds the record.
            righe = cmd12.ExecuteNonQuery()
            If righe = 1 Then
                MyConnection.Close()
                Exit Try
            End If


            righe = cmd.ExecuteNonQuery()
            MyConnection.Close()
        Catch ex As Exception
            ' A failed save keeps this form open with what was typed.
            MsgBox(ex.Message)
            MyConnection.Close()
            Exit Sub
        End Try
        Form5.MdiParent = MDIParent1
        Form5.Show()
        Form5.Top = 0
        Form5.Left = MDIParent1.Panel1.Width + 50
        ' Nodes(0).Nodes(1) requires the tree to have a first root node with at least two
        ' children.
        MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(1)
        Me.Hide()
    End Sub
    Public Sub creoelementi()
        Dim cmd As OleDb.OleDbCommand, MyReader3 As OleDb.OleDbDataReader
        Dim MyConnection As OleDb.OleDbConnection, c As Object
        Dim Numero_valutazioni As Object, chh As Object, chhw As String
        Dim riga As Object, Index As Object, descrizione As Object
        Dim puntatore As Integer

        chh = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        chh = chh & nomefera
        MyConnection = New OleDb.OleDbConnection(chh)
        MyConnection.Open()

        ' This row count decides further down whether text boxes are prefilled from stored data.
        chhw = "SELECT COUNT(*) FROM 1"
        cmd = New OleDb.OleDbCommand(chhw, MyConnection)
        Numero_valutazioni = cmd.ExecuteScalar()
        '-----------------------
        chhw = "SELECT * FROM 1"
        cmd = New OleDb.OleDbCommand(chhw, MyConnection)
        Try
            ' Only the first record is read, and a failure here is swallowed, which leaves
            ' MyReader3 without a reader.
            MyReader3 = cmd.ExecuteReader()
            c = 1
            MyReader3.Read()
        Catch ex As Exception
        End Try
        Dim linea As String
        Dim sr As System.IO.StreamReader
        Dim tag As Object
        Dim chiave As Object, STRUTTURA As Object
        Try
            sr = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f1-it.txt", System.Text.Encoding.UTF8)
            Do
                linea = sr.ReadLine()
                If linea <> "" Then
                    riga = Split(linea, ";")
                    chiave = riga(0)
                    STRUTTURA = Split(chiave, ".")
                    tag = STRUTTURA(0)
                    ' A key such as "x.2" yields 2; the number 0 sets only the caption.
                    puntatore = CInt(STRUTTURA(1))
                    descrizione = riga(1)
                    Index = riga(2)
                    If puntatore = 0 Then
                        Me.Text = descrizione.ToString
                    End If
                    '---------------------------------

                    ' ora creo i controlli 

                    '--------------------
                    ' creo il controllo 
                    '--------------------

                    If puntatore > 0 Then
                        lb1(puntatore) = New Label
                        If puntatore = 1 Then
                        End If
                        lb1(puntatore).AutoSize = True
                        lb1(puntatore).Height = 20
                        lb1(puntatore).Padding = New System.Windows.Forms.Padding(3, 3, 3, 17)
                        ' Labels and fields sit in separate panels and line up only through
                        ' matching creation order and spacing.
                        lb1(puntatore).Parent = Me.FlowLayoutPanel1
                        lb1(puntatore).Text = descrizione.ToString
                        lb1(puntatore).Name = String.Format("l{0}", puntatore)

                        ' Here the type field must equal "tb" or "cb" exactly, with no "--"
                        ' splitting as in Button1_Click, so any other value yields a label with no
                        ' field.
                        If Index = "tb" Then
                            tb1(puntatore) = New TextBox
                            tb1(puntatore).Parent = Me.FlowLayoutPanel2
                            tb1(puntatore).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                            ' Text and combo boxes share the F1-n naming; Button2_Click relies
                            ' only on their order and Text, not on these names.
                            tb1(puntatore).Name = String.Format("F1-{0}", puntatore)
                            tb1(puntatore).Width = 200
                            If puntatore = 1 Then
                                tb1(puntatore).Text = nomefera
                            End If

                            If Numero_valutazioni > 0 And puntatore <> 1 Then
                                ' Field n shows reader column n - 1 of the first record, so number
                                ' 3 shows column ordinal 2; with an empty table only field 1 gets
                                ' text, from nomefera.
                                tb1(puntatore).Text = MyReader3(puntatore - 1).ToString
                            End If
                        End If
                        ' 
                        If Index = "cb" Then
                            cb1(puntatore) = New ComboBox
                            cb1(puntatore).Parent = Me.FlowLayoutPanel2
                            cb1(puntatore).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                            cb1(puntatore).Name = String.Format("F1-{0}", puntatore)
                            cb1(puntatore).Width = 200
                        End If
                    End If

                End If
            Loop Until (linea Is Nothing)
            sr.Close()
        Catch e As Exception
            MsgBox(e.Message)
            If sr IsNot Nothing Then sr.Close()
        End Try
        MyConnection.Close()

    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub
End Class
