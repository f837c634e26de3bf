' Builds a data-entry page inside Panel2 from a semicolon-separated UTF-8 text file chosen by
' language and `formazioni`, and prefills it from the row of table 14 whose id is ciclochiuso + 1.
' Each file line gives a position and a control kind ("tb", "cb" or "op"). For each such line the
' code adds a bordered FlowLayoutPanel row holding an optional help icon, a label, and a TextBox,
' a ComboBox or a set of RadioButtons. These controls go into the shared arrays pp1, pb, lb1, tb1,
' cb1 and cp1, indexed by position. When the file is exhausted it sets formazioni to 15 and hands
' over to creoelementiocra2, so that stage sees the state left here.
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Partial Public Class Form6
    Inherits Form

#Region "Ocra"
    Public Sub creoelementiocra1()
        Label1.Visible = False
        vengoda = 14
        Dim fieldsArrayocra
        Dim ficf, colonne, etichetta, nomecontrolloocra, spezzaocra
        Dim stringciclo As String
        Dim vecchio, ncol0, voci
        Dim partenza As Integer
        Dim commaocra() As String
        Dim lin4, ncol As Object
        Dim sqlocra2 As String
        Dim commandd4, command3 As OleDbCommand
        Dim connessionecca4, connessionessal As OleDbConnection
        Dim datareader1ocra, datareaderocra4 As OleDbDataReader
        Dim connessioneocra As String
        ' Two connections open the same Jet file. connessionecca4 keeps datareader1ocra open for
        ' the whole build, so the title lookup in table 5 runs on connessionessal instead.
        connessioneocra = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        connessioneocra = connessioneocra & nomefera
        connessionecca4 = New OleDbConnection(connessioneocra)
        connessionessal = New OleDbConnection(connessioneocra)
        connessionecca4.Open()
        ' The row count goes into vecchio, and every prefill below is guarded by vecchio > 0. For
        ' example, ciclochiuso = 0 queries id 1, and a count of 0 leaves every control empty.
        sqlocra2 = "SELECT COUNT(*) FROM 14 Where id = " & (ciclochiuso + 1)
        command3 = New OleDbCommand(sqlocra2, connessionecca4)
        vecchio = command3.ExecuteScalar
        sqlocra2 = "SELECT * FROM 14 Where id = " & (ciclochiuso + 1)
        command3 = New OleDbCommand(sqlocra2, connessionecca4)
        datareader1ocra = command3.ExecuteReader()
        ' The reader stays positioned on this one row until the end, and each control reads column
        ' partenza - 1 from it.
        datareader1ocra.Read()
        pp7(cicli) = New FlowLayoutPanel
        pp7(cicli).Parent = Panel2
        pp7(cicli).Size = New Size(902, 454)
        pp7(cicli).BorderStyle = BorderStyle.None
        pp7(cicli).Name = String.Format("Fp" & formazioni & "-{0}", cicli)
        pp7(cicli).Left = 0
        ' Slots 1 to 100 receive the items after the kind token, so a line may carry at most 101
        ' "--" pieces before the index overflows.
        ReDim commaocra(100)
        Dim letturaocra As StreamReader
        Try
            ' The path is AllUsersApplicationData\Lingua\<variabilelingua>\f<formazioni>-it.txt.
            ' If it cannot be opened, the message is shown and the connection is closed before
            ' leaving.
            letturaocra = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch ex As Exception
            MsgBox(ex.Message)
            connessionecca4.Close()
            Exit Sub
        End Try
        Try
            letturaocra.Close()
            letturaocra = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch ex As Exception
        End Try
        ' Counts only lines with a position above 0, which are the lines that create controls.
        ncontrolli4 = 0
        Do
            ' At end of file ReadLine returns Nothing. In VB, Nothing <> "" is False, so that last
            ' pass does nothing and the Loop Until test ends the loop. Blank lines are skipped the
            ' same way.
            stringciclo = letturaocra.ReadLine
            If stringciclo <> "" Then
                ' Expected layout is "prefix.position;label;kind--item1--item2;...;...;helpflag".
                ' For example, "f.3;Name;cb--A--B;x;y;1" gives ficf "f", partenza 3, ncol0 "cb",
                ' commaocra(1)="A", commaocra(2)="B" and a help flag of "1". Position lines need
                ' at least six fields.
                colonne = Split(stringciclo, ";")
                nomecontrolloocra = colonne(0)
                spezzaocra = Split(nomecontrolloocra, ".")
                ficf = spezzaocra(0)
                partenza = CInt(spezzaocra(1))
                etichetta = colonne(1)
                fieldsArrayocra = colonne(2)
                voci = Split(fieldsArrayocra, "--")
                ncol = 0
                For Each lin4 In voci
                    If ncol = 0 Then
                        ncol0 = lin4
                    Else
                        commaocra(ncol) = lin4
                    End If
                    ncol = ncol + 1
                Next
                ' Position 0 is the header line: it creates no control, only sets the title from
                ' the action name in table 5.
                If partenza = 0 Then
                    connessionessal.Open()
                    commandd4 = New OleDbCommand("SELECT * FROM 5 where id =" & (ciclochiuso + 1) & " order by id asc", connessionessal)
                    datareaderocra4 = commandd4.ExecuteReader()
                    datareaderocra4.Read()
                    nomeaz = datareaderocra4("1")
                    connessionessal.Close()
                    Me.Text = "Ocra " & nomeaz
                End If
                If partenza > 0 Then
                    ' A help flag of "0" leaves the PictureBox blank. Any other value loads
                    ' help.png, names it "p<formazioni>-<position>" and wires the click to
                    ' eventoesteso.
                    sext(partenza) = colonne(5)
                    ncontrolli4 = ncontrolli4 + 1
                    If ncol0 = "tb" Then
                        pp1(partenza) = New FlowLayoutPanel
                        pp1(partenza).Parent = pp7(cicli)
                        pp1(partenza).Size = New Size(800, 60)
                        pp1(partenza).BorderStyle = BorderStyle.FixedSingle
                        pp1(partenza).Name = String.Format("Fp" & formazioni & "-{0}", partenza)
                        pb(partenza) = New PictureBox
                        pb(partenza).Size = New Size(20, 20)
                        pb(partenza).Parent = pp1(partenza)
                        If sext(partenza) <> "0" Then
                            pb(partenza).Load(Application.StartupPath & "/images/help.png")
                            pb(partenza).Name = String.Format("p" & formazioni & "-{0}", partenza)
                            AddHandler pb(partenza).Click, AddressOf eventoesteso
                        End If
                        lb1(partenza) = New Label
                        ' Only the first row's label gets the extra top margin of 10.
                        If partenza = 1 Then
                            lb1(partenza).Margin = New Windows.Forms.Padding(3, 10, 3, 3)
                        End If
                        lb1(partenza).AutoSize = True
                        lb1(partenza).Parent = pp1(partenza)
                        lb1(partenza).Text = etichetta.ToString
                        lb1(partenza).Name = String.Format("l-{0}", partenza)
                        ' After the text is set, AutoSize is turned off so every label keeps a
                        ' fixed 360 by 60 box and the inputs line up.
                        lb1(partenza).AutoSize = False
                        lb1(partenza).Width = 360
                        lb1(partenza).Height = 60
                        tb1(partenza) = New TextBox
                        tb1(partenza).Parent = pp1(partenza)
                        tb1(partenza).Margin = New Windows.Forms.Padding(3, 3, 3, 10)
                        ' The input shares the name pattern "Fp<formazioni>-<position>" with its
                        ' row panel.
                        tb1(partenza).Name = String.Format("Fp" & formazioni & "-{0}", partenza)
                        tb1(partenza).Width = 200
                        If vecchio > 0 Then
                            ' Position 1 reads column 0, position 2 reads column 1, and so on.
                            tb1(partenza).Text = datareader1ocra(partenza - 1).ToString
                        End If
                    End If

                    If ncol0 = "cb" Then
                        pp1(partenza) = New FlowLayoutPanel
                        pp1(partenza).Parent = pp7(cicli)
                        pp1(partenza).FlowDirection = FlowDirection.LeftToRight
                        pp1(partenza).Size = New Size(800, 60)
                        pp1(partenza).BorderStyle = BorderStyle.FixedSingle
                        pp1(partenza).Name = String.Format("Fp" & formazioni & "-{0}", partenza)
                        pb(partenza) = New PictureBox
                        pb(partenza).Size = New Size(20, 20)
                        pb(partenza).Parent = pp1(partenza)
                        If sext(partenza) <> "0" Then
                            pb(partenza).Load(Application.StartupPath & "/images/help.png")
                            pb(partenza).Name = String.Format("p" & formazioni & "-{0}", partenza)
                            AddHandler pb(partenza).Click, AddressOf eventoesteso
                        End If
                        lb1(partenza) = New Label
                        If partenza = 1 Then
                        End If
                        lb1(partenza).AutoSize = True
                        lb1(partenza).Parent = pp1(partenza)
                        lb1(partenza).Text = etichetta.ToString
                        lb1(partenza).Name = String.Format("l-{0}", partenza)
                        lb1(partenza).AutoSize = False
                        lb1(partenza).Width = 360
                        lb1(partenza).Height = 60
                        cb1(partenza) = New ComboBox
                        cb1(partenza).Parent = pp1(partenza)
                        cb1(partenza).Margin = New Windows.Forms.Padding(3, 3, 3, 10)
                        cb1(partenza).Name = String.Format("Fp" & formazioni & "-{0}", partenza)
                        cb1(partenza).Width = 390
                        ' Both handlers fire, in this order, when the user commits a choice.
                        ' Setting SelectedIndex from code at the prefill below does not raise
                        ' SelectionChangeCommitted.
                        AddHandler cb1(partenza).SelectionChangeCommitted, AddressOf attivadisattiva
                        AddHandler cb1(partenza).SelectionChangeCommitted, AddressOf cambiaval
                        ncol = 0
                        ' For these positions the kind token is replaced by an empty first entry.
                        ' Item k therefore matches commaocra(k), and voci {"cb","A","B"} yields
                        ' "", "A", "B".
                        If partenza = 1 Or partenza = 2 Or partenza = 3 Or partenza = 4 Or partenza = 5 Or partenza = 6 Or partenza = 10 Or partenza = 8 Or partenza = 12 Or partenza = 14 Or partenza = 16 Then
                            For Each lin4 In voci
                                If ncol = 0 Then
                                    cb1(partenza).Items.Add("")
                                Else
                                    cb1(partenza).Items.Add(lin4)
                                End If
                                ncol = ncol + 1
                            Next
                        End If
                        If partenza = 7 Or partenza = 9 Or partenza = 11 Or partenza = 13 Or partenza = 15 Then
                            ' These positions depend on the combo one position earlier. Its
                            ' SelectedIndex is already set because file lines are handled in
                            ' order, so that combo must come earlier in the file.
                            Dim t As Object = cb1(partenza - 1).SelectedIndex
                            ' Index 2 or 3 and index 4 each give a blank plus four entries built
                            ' from generale. Index 0 or 1 gives only a blank. Any other value,
                            ' such as -1 when nothing was selected, adds no items.
                            If t = 3 Or t = 2 Then
                                cb1(partenza).Items.Clear()
                                cb1(partenza).Items.Add("")
                                cb1(partenza).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                                cb1(partenza).Items.Add("1% " & generale(84))
                                cb1(partenza).Items.Add("5% " & generale(84))
                                cb1(partenza).Items.Add(generale(85) & " 10% " & generale(84))
                            End If
                            If t = 4 Then
                                cb1(partenza).Items.Clear()
                                cb1(partenza).Items.Add("")
                                cb1(partenza).Items.Add("1/3 " & generale(84))
                                cb1(partenza).Items.Add(generale(86))
                                cb1(partenza).Items.Add(generale(87))
                                cb1(partenza).Items.Add(generale(88))
                            End If
                            If t = 0 Or t = 1 Then
                                cb1(partenza).Items.Clear()
                                cb1(partenza).Items.Add("")
                            End If
                        End If
                        If vecchio > 0 Then
                            Dim sq4
                            ' The stored value is split on "--" and its first piece becomes the
                            ' index; "2--x" selects item 2. Val of an empty string is 0. The index
                            ' must exist in the list filled above.
                            sq4 = Split(datareader1ocra(partenza - 1).ToString, "--")
                            cb1(partenza).SelectedIndex = Val(sq4(0))
                        End If
                    End If
                    If ncol0 = "op" Then
                        pp1(partenza) = New FlowLayoutPanel
                        pp1(partenza).Parent = pp7(cicli)
                        ' Option rows are 39 high, and their labels widen to 560.
                        pp1(partenza).Size = New Size(800, 39)
                        pp1(partenza).BorderStyle = BorderStyle.FixedSingle
                        pp1(partenza).Name = String.Format("Fp" & formazioni & "-{0}", partenza)

                        pb(partenza) = New PictureBox
                        pb(partenza).Size = New Size(20, 20)
                        pb(partenza).Parent = pp1(partenza)
                        If sext(partenza) <> "0" Then
                            pb(partenza).Load(Application.StartupPath & "/images/help.png")
                            pb(partenza).Name = String.Format("p" & formazioni & "-{0}", partenza)
                            AddHandler pb(partenza).Click, AddressOf eventoesteso
                        End If
                        lb1(partenza) = New Label
                        If partenza = 1 Then
                        End If
                        lb1(partenza).AutoSize = True
                        lb1(partenza).Parent = pp1(partenza)
                        lb1(partenza).Text = etichetta.ToString
                        lb1(partenza).Name = String.Format("l-{0}", partenza)
                        lb1(partenza).AutoSize = False
                        lb1(partenza).Width = 560
                        lb1(partenza).Height = 60
                        ncol = 0
                        For Each lin3 As Object In voci
                            If ncol > 0 Then
                                ' The key joins the digits of position and item number, so
                                ' position 3 with item 2 gives 32.
                                Dim chiave As Object = CDbl(partenza & ncol)
                                cp1(chiave) = New RadioButton
                                ' All buttons of one row share pp1(partenza) as parent, which
                                ' makes them mutually exclusive within that row.
                                cp1(chiave).Parent = pp1(partenza)
                                cp1(chiave).Margin = New Windows.Forms.Padding(3, 3, 3, 10)
                                ' The name "Fp<formazioni>-<position>-<n>" is also the stored
                                ' value, so the button whose name equals the saved column is
                                ' checked.
                                cp1(chiave).Name = String.Format("Fp" & formazioni & "-{0}-" & ncol, partenza)
                                If vecchio > 0 Then
                                    If datareader1ocra(partenza - 1).ToString = cp1(chiave).Name Then cp1(chiave).Checked = True
                                End If
                                cp1(chiave).Width = 50
                                cp1(chiave).Text = lin3
                                AddHandler cp1(chiave).Click, AddressOf attivadisattiva
                            End If
                            ncol = ncol + 1
                        Next
                    End If
                End If
            End If
        Loop Until stringciclo Is Nothing
        ' partenza still holds the position from the last non-blank line, so a file ending at
        ' position 16 gives a page 1280 high.
        pp7(cicli).Height = 80 * partenza
        letturaocra.Close()
        connessionecca4.Close()
        ' creoelementiocra2 runs with formazioni already set to 15.
        formazioni = 15
        creoelementiocra2()
    End Sub
#End Region
End Class
