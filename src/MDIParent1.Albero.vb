' Main MDI window that loads the chosen language, labels its menus from a text file, builds a
' navigation tree from a second file plus optional database rows, and swaps child forms when a
' tree node is clicked. Load reads setuplingue.txt to pick a language folder, fills generale from
' it-gen.txt, then reads trw.txt into TreeView1 through array a. When apertura is 1 it also
' appends one action node per row of table 5. Each node name carries its routing: after the "-"
' comes a form number or "azione", and a leading part above 70 marks an action that Form5 replays
' through globals such as ciclochiuso and mostra7.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.IO
Imports sharpPDF
Imports System.Security.Permissions


Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tree nodes indexed by the node number from trw.txt, so a child line can find its parent
    ''' node; it must already be large enough for the highest number used.
    ''' </summary>
    Public a() As TreeNode

    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton


    ''' <summary>
    ''' On first run, with no language file, only Form13 is shown and the rest of loading is skipped
    ''' until a later load finds the file.
    ''' </summary>
    Private Sub MDIParent1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'recupero variabile linguistica
        If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\setuplingue.txt") Then

        Else
            Form13.MdiParent = Me
            Form13.Show()
            Form13.Left = 360
            Exit Sub
        End If

        'carica lingua
        Dim avv As Object
        Dim linea As String
        avv = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\setuplingue.txt", System.Text.Encoding.UTF8)
        ' Every line exactly two characters long overwrites variabilelingua, so the last such line
        ' wins. The Try swallows the error raised when ReadLine returns Nothing at end of file.
        Do
            linea = avv.ReadLine
            Try
                If linea.ToString.Length = 2 Then
                    variabilelingua = linea
                End If
            Catch ex As Exception

            End Try

        Loop While Not linea Is Nothing
        avv.Close()
        'prelievo testi dal file lingua che si intende
        avv = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\" + variabilelingua + "\it-gen.txt", System.Text.Encoding.UTF8)
        ' conta is raised before storing, so line n of it-gen.txt lands in generale(n) and index 0
        ' stays unused. The closing Nothing is stored too, one slot past the last line.
        Dim conta As Integer = 0
        Do
            linea = avv.ReadLine
            Try
                conta += 1
                'variabile a array
                ReDim Preserve generale(conta)
                generale(conta) = linea
            Catch ex As Exception
            End Try
        Loop While Not linea Is Nothing
        avv.Close()
        'assegna a menu principale testi dalla lingua corrente
        FileMenu.Text = generale(1)
        StampaToolStripMenuItem.Text = generale(2)
        StampaValutazioneToolStripMenuItem.Text = generale(96)
        GuidaToolStripMenuItem.Text = generale(103)
        ChecklistToolStripMenuItem.Text = generale(98)
        ToolsMenu.Text = generale(97)
        OpenToolStripMenuItem.Text = generale(99)
        SaveToolStripMenuItem.Text = generale(100)
        SaveAsToolStripMenuItem.Text = generale(101)
        ExitToolStripMenuItem.Text = generale(102)
        OrdineAzioniToolStripMenuItem.Text = generale(104)

        AboutToolStripMenuItem.Text = generale(144)
        GuidaToolStripMenuItem.Text = generale(145)
        NewToolStripButton.ToolTipText = generale(146)
        OpenToolStripButton.ToolTipText = generale(147)
        PrintToolStripButton.ToolTipText = generale(148)

        GuidaToolStripMenuItem1.Text = generale(145)

        'prelievo le funzioni vedi modulo form8
        Panel1.Visible = 0
        ' ShowDialog is modal, so Load pauses here with Panel1 hidden until Form8 closes, and the
        ' position is set only afterwards.
        Form8.ShowDialog()
        Form8.Left = 260
        Panel1.Visible = 1

        'la maschera principale la faccio rimanere aperta
        If cambiolingua = 0 Then
            'apro la maschera per inserimento anagrafica cliente
            Form1.MdiParent = Me
            Form1.Show()
        End If
        ' When cambiolingua is nonzero, Form1 is not shown again, only moved. The flag is cleared
        ' at the end of Load.
        Form1.Left = Panel1.Width + 100
        Form2.Hide()
        Form3.Hide()
        Form4.Hide()
        Form5.Hide()

        cicli = 0

        Panel1.Height = Me.Height - 122


        'struttura treeview

        TreeView1.Nodes.Clear()
        avv = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\" + variabilelingua + "\trw.txt", System.Text.Encoding.UTF8)

        ' Each line is "number;parent;text;tag". A parent of "0" makes a root node, and any other
        ' parent must appear on an earlier line. For example, "3;1;Azioni;5" adds a node keyed
        ' "3-5" under a(1) and stores it in a(3). A blank line, or the Nothing read at end of
        ' file, is skipped because Nothing equals "" in VB. A non-blank line with fewer than four
        ' fields throws.
        Do
            linea = avv.ReadLine
            Dim risultato As Array
            risultato = Split(linea, ";")

            Dim nodon As String
            Dim nodop As String
            Dim testo As String


            If linea <> "" Then
                nodon = risultato(0)
                nodop = risultato(1)
                testo = risultato(2)
                Dim tag As Object = risultato(3)

                If nodop = "0" Then
                    a(nodon) = TreeView1.Nodes.Add(nodon + "-" & tag, testo)
                Else
                    a(nodon) = a(nodop).Nodes.Add(nodon + "-" & tag, testo)

                End If
            End If


        Loop While Not linea Is Nothing


        avv.Close()


        If apertura = 1 Then


            Dim stringa As Object
            ' nomefera is used as the Jet database path, so it must point at a file that the Jet
            ' 4.0 provider can open.
            stringa = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
            stringa &= nomefera
            Dim con As New System.Data.OleDb.OleDbConnection(stringa)
            con.Open()
            Dim comandoSelect As New System.Data.OleDb.OleDbCommand("SELECT * FROM 5 order by id asc", con)
            Dim mydatareader As System.Data.OleDb.OleDbDataReader
            mydatareader = comandoSelect.ExecuteReader()

            While mydatareader.Read()


                ' Database rows hang under node 3, so trw.txt must define it. For id 4 the name is
                ' "74-azione", and a click takes the id after the 7, less one: 3.
                a(3).Nodes.Add("7" & mydatareader("id") & "-" & "azione", mydatareader("1"))
                ' ncicli is not reset here, so it counts up across every load that reads the
                ' database.
                ncicli = ncicli + 1

            End While
            con.Close()

        End If

        TreeView1.ExpandAll()


        Form8.MdiParent = Me
        cambiolingua = 0

    End Sub

    Private Sub MDIParent1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the side panel's height tied to the window, using the same offset as Load.
        Panel1.Height = Me.Height - 122
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' comandaf is cleared on every click, so the action branch at the end is normally reached.
        comandaf = 0
        If stosumetodi = 1 Then
            MsgBox("In questa fase non è possibile passare ad altra funzione senza interrompere la compilazione della scheda corrente, se si intende passare ad altra funzione chiudere la scheda corrente", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Form6.Close()

        Dim avvam As Object
        Dim risultato1 As Object
        ' The text after "-" in the node name chooses the behaviour: "azione" for a database
        ' action, otherwise a number from trw.txt.
        risultato1 = Split(e.Node.Name, "-")

        If risultato1(1) = "azione" Then
            Form8.Close()
            Form9.Close()
            grafici.Close()
        End If

        If risultato1(1) <> "azione" Then
            If risultato1(1) <> "" Then
                ' Int of a tag that is not numeric throws. Tags 1 to 7 each show one child form
                ' and hide or close the others, while any other number changes nothing. For
                ' example, "3-5" shows Form5 with ciclochiuso reset to 0.
                avvam = Int(risultato1(1))
                If avvam = 1 Then
                    Form1.MdiParent = Me
                    Form1.Show()
                    Form1.Left = 260
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf avvam = 2 Then
                    Form2.MdiParent = Me
                    Form2.Show()
                    Form2.Left = 260
                    Form1.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf avvam = 3 Then
                    Form3.MdiParent = Me
                    Form3.Show()
                    Form3.Left = 260
                    Form1.Hide()
                    Form2.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf avvam = 4 Then
                    Form4.MdiParent = Me
                    Form4.Show()
                    Form4.Left = 260
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf avvam = 5 Then
                    Form5.MdiParent = Me
                    ciclochiuso = 0
                    Form5.Show()
                    Form5.Left = Panel1.Width + 50
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf avvam = 6 Then
                    Form9.MdiParent = Me
                    Form9.Show()
                    Form9.Left = Panel1.Width + 50
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    grafici.Close()
                ElseIf avvam = 7 Then
                    grafici.MdiParent = Me
                    grafici.Show()
                    grafici.Left = Panel1.Width + 50
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()

                End If

            End If
        End If

        If stosumetodi = 1 Then
            Exit Sub
        End If
        ' The first part of the name is tested again, so tree nodes from trw.txt numbered above 70
        ' would also take the action path below.
        formazioni = 6
        avvam = Split(e.Node.Name, "-")

        If comandaf = 0 Then


            ' Any database action qualifies, since its key starts with "7" followed by an id of at
            ' least one digit, giving 71 or more for id 1.
            If CDbl(avvam(0)) > 70 Then
                Form6.Close()
                Form5.MdiParent = Me

                Form1.Hide()
                Form2.Hide()
                Form3.Hide()
                Form4.Hide()
                Form9.Hide()
                Form8.Hide()
                grafici.Hide()

                Form5.Show()
                Form5.Left = Panel1.Width + 50
                ' ciclochiuso and mostra7 are set before cicloa runs, because Form5 reads them as
                ' globals. An action's key is "7" & id & "-azione": ciclochiuso is that id less one.
                ciclochiuso = CDbl(Mid(avvam(0), 2)) - 1
                mostra7 = 1

                Form5.cicloa()

                Exit Sub
            End If

        End If

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        ' The Options menu item is wired but does nothing.
        Exit Sub
    End Sub

    Private Sub OrdineAzioniToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdineAzioniToolStripMenuItem.Click
        Form11.MdiParent = Me
        Form11.Show()
        Form11.Left = Panel1.Width + 50
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        TreeView1.ExpandAll()
    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        ' The toolbar button runs the same handler as the Stampa Valutazione menu item.
        StampaValutazioneToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ChecklistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecklistToolStripMenuItem.Click
        ' Opens the checklist PDF beside the executable with the shell "open" verb, so the
        ' system's default PDF handler shows it. Process.Start throws if the file is missing.
        Dim prc As New Process()
        prc.StartInfo.FileName = Application.StartupPath + "\ERA_Ufficio_sopralluogo.pdf"
        prc.StartInfo.Verb = "open"

        'open pdf file
        prc.Start()
        prc = Nothing
        Exit Sub

    End Sub


End Class
