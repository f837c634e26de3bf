' Runs the main MDI window, where the user creates or opens an .euf file that is used as a Jet
' database, and keeps a navigation TreeView that is rebuilt from the language-specific trw.txt.
' Creating and opening both store the chosen path in nomefera, close the child forms, show Panel1,
' rebuild the tree and show Form1 as an MDI child. Creating copies the template db1.mdb to a path
' that does not yet exist. Opening, and aggiorna, also read table 5 of that database and hang one
' node per row under a(3). apertura is 1 after an open and 0 after a new file or a cancelled open.
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses in this class can bind their Click handlers
    ''' to these menu items and buttons.
    ''' </summary>
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Panel1 is made visible and resized whenever a file is created or opened, and Form1 is then
    ''' placed at left 260.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents StampaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChecklistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StampaValutazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuidaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' azzera runs only when the user confirms the dialog, and it runs before any child form is
    ''' closed. Nothing is written to disk until the end, after the tree is rebuilt.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click
        Dim d As New SaveFileDialog()
        Dim sda As String
        d.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        d.Filter = "File di Erauf (*.euf)|*.euf|Tutti i file (*.*)|*.*"
        If d.ShowDialog(Me) = DialogResult.OK Then
            sda = d.FileName
            azzera()
        End If

        ' A cancelled dialog leaves sda as Nothing, which VB compares equal to "", so the method
        ' stops here and the current file, tree and forms stay as they were.
        If sda = "" Then Exit Sub

        nomefera = sda
        ' apertura 0 marks a new file, and unlike OpenFile no database rows are added to the tree.
        apertura = 0
        Form1.Close()
        Form2.Close()
        Form3.Close()
        Form4.Close()
        Form5.Close()
        Form6.Close()
        Form8.Close()
        grafici.Close()
        Panel1.Visible = True
        Form2.Hide()
        Form3.Hide()
        Form4.Hide()
        Form5.Hide()
        cicli = 0
        ' For a 600-pixel-high window the panel becomes 495 pixels high.
        Panel1.Height = Me.Height - 105

        ' Every node is re-added with Nodes.Add, so without clearing first a second New would
        ' duplicate the whole tree.
        TreeView1.Nodes.Clear()

        ' leggo il file txt della treeview
        Dim linea As String
        Dim St As System.IO.StreamReader
        ' Each non-empty line of trw.txt needs at least four fields separated by ";": node key,
        ' parent key, text and a key suffix. A parent key of "0" makes a root node. Any other
        ' parent must appear on an earlier line, because it is looked up in a.
        St = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\" & "trw.txt", System.Text.Encoding.UTF8)

        Dim sp As Array
        Dim nodon, nodop, testo As String
        Dim tag
        Do
            linea = St.ReadLine()
            sp = Split(linea, ";")
            ' Blank lines are skipped. At end of file ReadLine returns Nothing, which VB string
            ' comparison treats as "", so the last pass adds nothing and the Until test ends the
            ' loop.
            If linea <> "" Then
                nodon = sp(0)
                nodop = sp(1)
                testo = sp(2)
                tag = sp(3)

                If nodop = "0" Then
                    a(nodon) = TreeView1.Nodes.Add(nodon & "-" & tag, testo)

                Else
                    a(nodon) = (a(nodop).Nodes.Add(nodon & "-" & tag, testo))
                End If

            End If

        Loop Until linea Is Nothing
        St.Close()
        TreeView1.ExpandAll()
        Try
            ' The template is copied from the program folder only when the chosen path does not
            ' exist, so picking an existing file keeps its data.
            If System.IO.File.Exists(nomefera) = False Then
                System.IO.File.Copy(Application.StartupPath & "\db1.mdb", nomefera, True)
            End If

            ' As an MDI child, Form1 opens inside this window. If the copy fails, Form1 is not
            ' shown and only the message box appears.
            Form1.MdiParent = Me
            Form1.Show()
            Form1.Left = 260
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' The order matters here: nomefera is set before azzera and Form8.caricad run, the tree is
    ''' rebuilt before database rows are attached under a(3), and caricad runs last.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        apertura = 0
        Dim OpenFileDialog As New OpenFileDialog()
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "File di testo (*.euf)|*.euf|Tutti i file (*.*)|*.*"
        If OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then
            Dim FileName As String = OpenFileDialog.FileName
            nomefera = FileName
            azzera()
            ' The database block further down runs only when apertura is 1. It is reset to 0 at
            ' entry, so a cancelled dialog leaves it at 0.
            apertura = 1
            Form1.Close()
            Form2.Close()
            Form3.Close()
            Form4.Close()
            Form5.Close()
            Form6.Close()
            Form8.Close()
            grafici.Close()
            Form8.caricad()
            Panel1.Visible = True

            TreeView1.Nodes.Clear()
            Form1.MdiParent = Me

            Form1.Show()
            Form1.Left = 260
            Form2.Hide()
            Form3.Hide()
            Form4.Hide()
            Form5.Hide()
            cicli = 0
            Panel1.Height = Me.Height - 105

            ' leggo il file txt della treeview
            Dim linea, nodon, nodop, testo As String
            Dim St As System.IO.StreamReader
            St = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\" & "trw.txt", System.Text.Encoding.UTF8)
            Dim sp As Array
            Dim tag
            Do
                linea = St.ReadLine()
                sp = Split(linea, ";")
                If linea <> "" Then
                    nodon = sp(0)
                    nodop = sp(1)
                    testo = sp(2)
                    tag = sp(3)
                    If nodop = "0" Then
                        a(nodon) = TreeView1.Nodes.Add(nodon & "-" & tag, testo)

                    Else
                        a(nodon) = (a(nodop).Nodes.Add(nodon & "-" & tag, testo))
                    End If

                End If
            Loop Until linea Is Nothing
            St.Close()

            ' Each row of table 5, read in ascending id order, becomes a child of a(3) keyed "7" &
            ' id & "-azione" with column 1 as its text. For example, id 4 gives the key 74-azione.
            ' ncicli goes up by one for each row.
            If apertura = 1 Then
                Dim conSTRING As String
                conSTRING = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
                conSTRING = conSTRING & nomefera
                Dim connessione As New OleDb.OleDbConnection(conSTRING)
                ' No Try surrounds this block, so an exception from opening or reading a file that
                ' is not a readable Jet database leaves the handler.
                connessione.Open()
                ' dataadapter crea un contenitore per istruzioni e o stored procedures inerenti ai dati
                Dim datadapterproc1 As New OleDb.OleDbCommand("SELECT * FROM 5 order by id asc", connessione)

                Dim dr1 As OleDb.OleDbDataReader
                dr1 = datadapterproc1.ExecuteReader()
                Do While dr1.Read()
                    a(3).Nodes.Add("7" & dr1("id") & "-" & "azione", dr1("1"))
                    ncicli = ncicli + 1
                Loop
                connessione.Close()

            End If
            TreeView1.ExpandAll()
        Else
            ' On cancel the method exits only when no file has been loaded yet. With a file
            ' already loaded, it falls through and caricad runs again on the current nomefera.
            If nomefera = "" Then Exit Sub
        End If
        Call caricad()

    End Sub


    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim d As New SaveFileDialog()
        d.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        d.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
        If d.ShowDialog(Me) = DialogResult.OK Then
            Dim FileName As String = d.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Close all child forms of the parent.
        Dim ChildForm As Form
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' The toolbar help button calls the menu's handler directly, so both run the same help action.
    ''' </summary>
    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        GuidaToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu.Click

    End Sub

    ''' <summary>
    ''' Performs the same two steps as OpenFile, rebuilding the tree from trw.txt and then appending
    ''' the rows of table 5. There is no apertura check here, so nomefera must name an existing Jet
    ''' database whenever this is called.
    ''' </summary>
    Sub aggiorna()
        Dim linea
        ' Clearing first keeps a repeated refresh from duplicating every node.
        TreeView1.Nodes.Clear()
        Dim St As System.IO.StreamReader
        St = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\" & "trw.txt", System.Text.Encoding.UTF8)
        Dim nodon, nodop, testo, sp, tag
        Do
            linea = St.ReadLine()
            sp = Split(linea, ";")
            If linea <> "" Then
                nodon = sp(0)
                nodop = sp(1)
                testo = sp(2)
                tag = sp(3)

                If nodop = "0" Then
                    a(nodon) = TreeView1.Nodes.Add(nodon & "-" & tag, testo)
                Else
                    a(nodon) = (a(nodop).Nodes.Add(nodon & "-" & tag, testo))
                End If
            End If
        Loop Until linea Is Nothing
        St.Close()
        Dim conSTRING As String
        conSTRING = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        conSTRING = conSTRING & nomefera
        Dim connessione As New OleDb.OleDbConnection(conSTRING)
        connessione.Open()
        ' dataadapter crea un contenitore per istruzioni e o stored procedures inerenti ai dati
        Dim datadapterproc1 As New OleDb.OleDbCommand("SELECT * FROM 5 order by id asc", connessione)

        Dim dr1 As OleDb.OleDbDataReader
        dr1 = datadapterproc1.ExecuteReader()
        Do While dr1.Read()
            a(3).Nodes.Add("7" & dr1("id") & "-" & "azione", dr1("1"))
            ncicli = ncicli + 1
        Loop
        connessione.Close()
        TreeView1.ExpandAll()

    End Sub

End Class
