' Computes the risk result texts for one action and reloads the localized interface of the MDI
' parent form. risulta first fills each result field with a default text from generale, chosen by
' per-action flag arrays. It then reads completion flags from tables 14 to 21 and scores from the
' rischio table of the Jet database named by nomefera, and replaces a default with a banded text
' only when that step's flag is "1". generale has to be loaded by ricaricamidi, from the
' language's it-gen.txt, before risulta indexes it. ricaricamidi also relabels the menus, rebuilds
' TreeView1 from trw.txt and shows Form8.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the localized risk texts for one action id. It first sets defaults from the
    ''' per-action flags, then lets the database overwrite each text when the matching step is
    ''' marked complete.
    ''' </summary>
    Private Sub risulta(ByVal indice As Integer)
        Dim reader As OleDb.OleDbDataReader
        Dim myConnection As OleDb.OleDbConnection
        Dim myCommand As OleDb.OleDbCommand
        Dim conStr As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        ' These are declared As Object so they can hold whatever the reader returns. The later
        ' comparisons with "1" and with numbers rely on Visual Basic's late-bound conversion.
        Dim fine, verifica, oca, nioshcalcolato, nioshprogetto, carico, prossimo, massacom, ocrad, spocras As Object

        verifiche(indice)
        risultatoniosh = ""
        ' The NIOSH default works like this: an active action whose verification flag is 1 or
        ' whose verification result is 0 gets generale(24); an active action with any other result
        ' gets generale(25) plus motivoniosh(1); an inactive action gets generale(26).
        If nioshattivo(indice) = 1 Then
            If verificaniosh(indice) = 1 Then
                risultatoniosh = generale(24)

            Else
                If risultatoverifica(indice) = 0 Then
                    risultatoniosh = generale(24)
                Else
                    risultatoniosh = generale(25) & motivoniosh(1)

                End If
            End If
        Else
            risultatoniosh = generale(26)
        End If


        ' Both OCRA texts share the single ocrasi flag, so they always start with the same
        ' default.
        If ocrasi(indice) = 1 Then
            risultatoocrad = generale(24)

            risultatoocras = generale(24)
        Else
            risultatoocrad = generale(26)

            risultatoocras = generale(26)
        End If


        ' This uses the same pattern as the NIOSH default, but with the strain flag and result,
        ' and with generale(27) plus motivostrain(1) for a failed verification.
        If lmattivo(indice) = 1 Then
            If verificastrain(indice) = 1 Then
                risultatolm = generale(24)

            Else
                If risultatoverifica1(indice) = 0 Then
                    risultatolm = generale(24)
                Else
                    risultatolm = generale(27) & motivostrain(1)

                End If
            End If
        Else
            risultatolm = generale(26)
        End If

        ' The remaining three texts only choose between generale(24) and generale(26) by their own
        ' flag.
        If sindexsi(indice) = 1 Then
            risultatosit = generale(24)

        Else
            risultatosit = generale(26)
        End If

        If rulasi(indice) = 1 Then
            risultatoru = generale(24)

        Else
            risultatoru = generale(26)
        End If

        If halsi(indice) = 1 Then
            risultatoha = generale(24)

        Else
            risultatoha = generale(26)
        End If

        ' The step flags start at 0, so a failed read below leaves them unequal to "1" and the
        ' matching database override is skipped.
        fine = 0 : verifica = 0 : oca = 0 : nioshcalcolato = 0 : nioshprogetto = 0 : carico = 0 : massacom = 0 : prossimo = 0
        ' nomefera is appended as the Data Source, so it must be the path of the Jet database
        ' file.
        conStr = conStr & nomefera
        With Me
            myConnection = New OleDbConnection(conStr)
            myConnection.Open()

            ' Each of tables 14 to 21 gives only the fine column of the row for this id. If the
            ' table, row or column is missing, the Read or the lookup throws, and the empty Catch
            ' keeps the flag at 0.
            myCommand = New OleDbCommand("SELECT * FROM 14 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                fine = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            ' Table 15 supplies verifica, which joins fine and oca in gating the OCRA override.
            myCommand = New OleDbCommand("SELECT * FROM 15 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                verifica = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            myCommand = New OleDbCommand("SELECT * FROM 16 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                oca = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            ' Tables 17 and 18 gate the NIOSH and lm overrides respectively.
            myCommand = New OleDbCommand("SELECT * FROM 17 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                nioshcalcolato = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            myCommand = New OleDbCommand("SELECT * FROM 18 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                nioshprogetto = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            ' Tables 19, 20 and 21 gate the si, ha and ru overrides respectively.
            myCommand = New OleDbCommand("SELECT * FROM 19 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                carico = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            myCommand = New OleDbCommand("SELECT * FROM 20 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                prossimo = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            myCommand = New OleDbCommand("SELECT * FROM 21 where id = " & indice, myConnection)

            Try
                reader = myCommand.ExecuteReader()
                reader.Read()
                massacom = reader("fine")
            Catch

            End Try
            myConnection.Close()

            myConnection.Open()

            ' Unlike the flag reads, this query and its Read are outside any Try, so an error here
            ' propagates to the caller. The later reads of lm and niosh are unguarded too.
            myCommand = New OleDbCommand("SELECT * FROM rischio where id = " & indice, myConnection)
            reader = myCommand.ExecuteReader()
            reader.Read()

            Try
                spocras = reader("spocras")
                ocrad = reader("ocrad")

            Catch ex As Exception

            End Try

            ' This override runs only when tables 14, 15 and 16 all report "1". The checks run in
            ' order, so later bands overwrite earlier ones: 12 gives the "molto lieve" text, 15
            ' first matches > 11 and is then replaced by "medio", and 25 ends on generale(38).
            If fine = "1" And verifica = "1" And oca = "1" Then

                If ocrad >= 0 And ocrad <= 11 Then
                    risultatoocrad = generale(42) & "- valore " & ocrad
                End If
                If ocrad > 11 Then
                    risultatoocrad = "Rischio molto lieve- valore " & ocrad
                End If
                If ocrad >= 14.1 And ocrad <= 22.5 Then
                    risultatoocrad = "Rischio medio- valore " & ocrad
                End If
                If ocrad > 22.5 Then
                    risultatoocrad = generale(38) & "- valore " & ocrad

                End If
                ' spocras uses the same banding as ocrad, so 13 ends as "molto lieve" and 20 ends
                ' as "medio".
                If spocras >= 0 And spocras <= 11 Then
                    risultatoocras = generale(42) & "- valore " & spocras

                End If

                If spocras > 11 Then
                    risultatoocras = "Rischio molto lieve- valore " & spocras
                End If
                If spocras >= 14.1 And spocras <= 22.5 Then
                    risultatoocras = "Rischio medio- valore " & spocras
                End If
                If spocras > 22.5 Then
                    risultatoocras = generale(38) & "- valore " & spocras
                End If


            End If
            ' la is converted to Decimal. For example, 0.5 gives generale(28), 1.0 gives
            ' generale(29), 2 gives generale(30), and 4 gives generale(31) with the value
            ' appended. Because the last test runs after the bands, 0 or -1 clears the text.
            If nioshprogetto = "1" Then
                Dim la As Decimal
                la = reader("lm")

                If la <= 0.75 Then
                    risultatolm = generale(28)
                End If
                If la > 0.75 And la <= 1.25 Then
                    risultatolm = generale(29)
                End If
                If la > 1.25 And la <= 3 Then
                    risultatolm = generale(30)
                End If
                If la > 3 Then
                    risultatolm = generale(31) & "- valore " & la
                End If
                If la = -1 Or la = 0 Then
                    risultatolm = ""
                End If
            End If
            ' Bands here: 0.5 gives generale(33) with the value, 0.9 gives generale(34) with the
            ' value, and 1.2 gives the literal text with the value. -1 and 0 first match <= 0.75
            ' and are then cleared.
            If nioshcalcolato = "1" Then

                Dim l As Object
                l = reader("niosh")
                If l <= 0.75 Then

                    risultatoniosh = generale(33) & " - valore " & l
                End If
                If l > 0.75 And l <= 1 Then
                    risultatoniosh = generale(34) & "- valore " & l
                End If
                If l > 1 Then
                    risultatoniosh = "Rischio! Prevenzione primaria. priorità a situazioni con indice più elevato.  Sorveglianza sanitaria (annuale) Formazione e training- valore " & l
                End If
                If l = -1 Then
                    risultatoniosh = ""
                End If
                If l = -1 Or l = 0 Then
                    risultatoniosh = ""
                End If
            End If
            ' An si value of 3 gives generale(35), 4 gives generale(36), 6 gives generale(37) and
            ' 8 gives generale(38). -1 first matches <= 3 and is then cleared. A missing column or
            ' a non-numeric value falls into the empty Catch and keeps the sindexsi default.
            Try
                Dim dato As Object
                dato = reader("si")
                If carico = "1" Then

                    If dato <= 3 Then

                        risultatosit = generale(35)

                    End If
                    If dato > 3 And dato <= 5 Then
                        risultatosit = generale(36)
                    End If
                    If dato > 5 And dato <= 7 Then
                        risultatosit = generale(37)
                    End If
                    If dato > 7 Then
                        risultatosit = generale(38)

                    End If
                    If dato = -1 Then
                        risultatosit = ""

                    End If
                End If
            Catch

            End Try
            ' ha values: 0.5 gives generale(39), 0.7 gives generale(40) and 0.9 gives
            ' generale(41). -1 first matches < 0.56 and is then cleared.
            Try
                Dim dato As Object
                dato = reader("ha")
                If prossimo = "1" Then

                    If dato < 0.56 Then
                        risultatoha = generale(39)

                    End If
                    If dato >= 0.56 And dato <= 0.78 Then
                        risultatoha = generale(40)
                    End If

                    If dato > 0.78 Then
                        risultatoha = generale(41)
                    End If
                    If dato = -1 Then
                        risultatoha = ""

                    End If
                End If
            Catch

            End Try
            Try

                Dim largh As Object

                ' ru is matched in discrete steps: 1–2 give generale(42), 3–4 give generale(43),
                ' 5–6 give generale(44), 7 and up give generale(45), and -1 clears the text. A
                ' value such as 0 or 2.5 matches no test and keeps the rulasi default.
                largh = reader("ru")
                If massacom = "1" Then

                    If largh = 1 Or largh = 2 Then

                        risultatoru = generale(42)

                    End If
                    If largh = 3 Or largh = 4 Then
                        risultatoru = generale(43)
                    End If

                    If largh = 5 Or largh = 6 Then
                        risultatoru = generale(44)
                    End If
                    If largh >= 7 Then
                        risultatoru = generale(45)

                    End If
                    If largh = -1 Then
                        risultatoru = ""

                    End If
                End If
            Catch

            End Try
            ' One Close ends the rischio query, which serves all the score reads above.
            myConnection.Close()
        End With
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' This has no Handles clause. It only forwards its arguments to the print-assessment handler.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StampaValutazioneToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub GuidaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuidaToolStripMenuItem1.Click
        Dim proc As New System.Diagnostics.Process()
        ' The guide PDF is expected in the application's startup folder. The "open" verb lets the
        ' shell start whatever viewer is associated with PDF files.
        proc.StartInfo.FileName = Application.StartupPath & "\Guida_ERA_Ufficio_1.0.pdf"
        proc.StartInfo.Verb = "open"
        proc.Start()
        proc = Nothing
    End Sub

    Public Sub ricaricamidi()
        Dim lettura As Object
        Dim testo As Object
        Dim stringaext As Array
        Dim nome, desc, livello As String
        Dim tag As Object
        Dim ng As Integer


        ' Line N of it-gen.txt lands in generale(N), and index 0 is never filled. The array grows
        ' by one per line, and the Nothing returned after the last line is stored one slot past
        ' the end. For example, a 104-line file fills generale(1) to generale(104) and sets
        ' generale(105) to Nothing.
        lettura = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\it-gen.txt", System.Text.Encoding.UTF8)
        ng = 0
        Do
            testo = lettura.ReadLine
            Try
                ng = ng + 1
                ReDim Preserve generale(ng)
                generale(ng) = testo
            Catch ex As Exception

            End Try

        Loop Until testo Is Nothing
        lettura.Close()
        ' The labels below use indexes up to 104, so it-gen.txt needs at least 104 lines, or one
        ' of these reads goes past the array's end.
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
        With Me

            Panel1.Visible = False
            Panel1.Visible = True
            Form2.Hide()
            Form3.Hide()
            Form4.Hide()
            Form5.Hide()
            cicli = 0

            Panel1.Height = .Height - 122

            ' Each line holds nome;livello;desc;tag. Livello "0" adds a root node. Any other
            ' livello names the parent, which must appear earlier in the file.
            TreeView1.Nodes.Clear()
            lettura = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\trw.txt", System.Text.Encoding.UTF8)
            Do
                testo = lettura.ReadLine
                ' Split of Nothing yields a single empty field, and Nothing compares equal to ""
                ' in Visual Basic. The end-of-file read and any blank line are therefore skipped
                ' by the test below.
                stringaext = Split(testo, ";")
                If testo <> "" Then
                    ' A non-blank line with fewer than four fields makes these indexes throw, and
                    ' nothing here catches that.
                    nome = stringaext(0)
                    livello = stringaext(1)
                    desc = stringaext(2)
                    tag = stringaext(3)
                    If livello = "0" Then
                        ' nome and livello are used as indexes into a, so they must be numeric and
                        ' within a's bounds. The node key is nome-tag.
                        a(nome) = TreeView1.Nodes.Add(nome & "-" & tag, desc)
                    Else
                        ' For example, the line "5;2;Text;x" adds a node keyed "5-x" under the
                        ' node stored in a(2), then stores the new node in a(5) so later lines can
                        ' hang children on it.
                        a(nome) = a(livello).Nodes.Add(nome & "-" & tag, desc)
                    End If


                End If
            Loop Until testo Is Nothing
            lettura.Close()
            ' The whole rebuilt tree is expanded so every action is visible at once.
            TreeView1.ExpandAll()


            With Form8
                ' Form8 already open as the modal start dialog (its Lingua button) stays modal.
                If Not .Modal Then .MdiParent = Me
                .Show()
                Form8.Left = 260
                .Text = generale(46)

                .Button1.Text = generale(47)
                .Button2.Text = generale(48)
                .Button3.Text = generale(49)
                .Button4.Text = generale(50)

                .Button5.Text = generale(78)
                ' The form is sized from Button4's position. If Button4.Left is 300 and
                ' Button4.Top is 150, the form becomes 550 wide and 350 high.
                .Width = .Button4.Left + 250

                Form8.Height = .Button4.Top + 200

            End With
        End With
    End Sub

End Class
