' Builds a data-entry sheet at run time. It reads a language-specific layout text file and creates
' one bordered row per listed position inside a new flow panel. Each row holds a text box, a combo
' box or a set of radio buttons, filled from a saved Jet database row when one exists for the
' current record. The record is chosen by ciclochiuso, whose database id is ciclochiuso + 1, and
' the sheet kind by formazioni, which names both the layout file and the table holding saved
' values. Counts in tables 7 to 11 first switch Buttons 4 to 8 on or off, and table 5 supplies the
' name appended to the window title. Controls go into shared arrays indexed by position (cp1 by
' position and choice), so other handlers in the class can reach them; the method ends by
' selecting the record's tree node in MDIParent1 and calling riprendiattiva.
Imports System.IO
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs formazioni, ciclochiuso, cicli, nomefera and variabilelingua set before it runs. Array
    ''' slots are overwritten by position on every call, so building again with the same cicli
    ''' replaces the stored references to the previous sheet's controls.
    ''' </summary>
    Public Sub creoelementi()
        numero7 = 28
        numero8 = 16
        numero9 = 72
        numero10 = 1
        Dim scelta
        Dim linea As String
        Dim stringa As String
        Dim com As OleDb.OleDbCommand
        Dim myreader2 As OleDb.OleDbDataReader
        Dim lineeint
        Dim contat3
        Dim aciclo As Object = 21
        numero18 = 8
        Label1.Visible = True
        ' Sheet 17 hides Label1; sheet 18 also hides Buttons 3 to 8, although the counts below
        ' still set their Enabled state.
        If formazioni = 17 Then
            Label1.Visible = False
        End If
        If formazioni = 18 Then
            Label1.Visible = False
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False
            Button7.Visible = False
            Button8.Visible = False
        End If
        ' comandaf holds 1 only while Panel1 is moved back to the left edge and is reset to 0
        ' straight after.
        comandaf = 1
        Panel1.Left = 0
        comandaf = 0
        ' Container for the whole sheet, stored at slot cicli inside Panel1; its height is set
        ' after the loop. Its name joins sheet and slot, e.g. formazioni 17 and cicli 2 give
        ' "Fp17-2".
        pp7(cicli) = New System.Windows.Forms.FlowLayoutPanel()
        pp7(cicli).Parent = Panel1
        pp7(cicli).Size = New System.Drawing.Size(902, 454)
        pp7(cicli).BorderStyle = Windows.Forms.BorderStyle.None
        pp7(cicli).Name = String.Format("Fp" & formazioni & "-{0}", cicli)
        pp7(cicli).Left = 0
        Dim vett(100) As String
        Dim var6
        ' Jet 4.0 OLE DB connection string for the database file in nomefera; both connections
        ' below use it.
        var6 = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        var6 = var6 & nomefera
        Dim connqq As New OleDb.OleDbConnection(var6)
        connqq.Open()
        ' Tables 7 to 11 are each counted for id ciclochiuso + 1, and a nonzero count enables the
        ' matching button: 7 gives Button4, 8 Button5, 9 Button6, 10 Button7, 11 Button8. Table 7
        ' also sets ricarica to 1 or 0 along with Button4. Each count opens and closes the
        ' connection around one scalar call.
        stringa = "SELECT COUNT(*) FROM 7 WHERE id= " & ciclochiuso + 1
        com = New OleDb.OleDbCommand(stringa, connqq)
        Dim varstoria5 = com.ExecuteScalar
        connqq.Close()
        If varstoria5 > 0 Then
            Button4.Enabled = True
            ricarica = 1
        Else
            Button4.Enabled = False
            ricarica = 0
        End If
        connqq.Open()
        stringa = "SELECT COUNT(*) FROM 8 WHERE id= " & ciclochiuso + 1
        com = New OleDb.OleDbCommand(stringa, connqq)
        varstoria5 = com.ExecuteScalar
        connqq.Close()
        If varstoria5 > 0 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        connqq.Open()
        stringa = "SELECT COUNT(*) FROM 9 WHERE id= " & ciclochiuso + 1
        com = New OleDb.OleDbCommand(stringa, connqq)
        varstoria5 = com.ExecuteScalar
        connqq.Close()
        If varstoria5 > 0 Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        connqq.Open()
        stringa = "SELECT COUNT(*) FROM 10 WHERE id= " & ciclochiuso + 1
        com = New OleDb.OleDbCommand(stringa, connqq)
        varstoria5 = com.ExecuteScalar
        connqq.Close()
        If varstoria5 > 0 Then
            Button7.Enabled = True
        Else
            Button7.Enabled = False
        End If
        ' Second connection on the same string; it serves table 11, table 5 and the sheet's own
        ' table, and stays open through the layout loop because the saved-row reader depends on
        ' it.
        Dim connag As New OleDb.OleDbConnection(var6)
        connag.Open()
        stringa = "SELECT COUNT(*) FROM 11 WHERE id= " & ciclochiuso + 1
        com = New OleDb.OleDbCommand(stringa, connag)
        varstoria5 = com.ExecuteScalar
        connag.Close()
        If varstoria5 > 0 Then
            Button8.Enabled = True
        Else
            Button8.Enabled = False
        End If
        connag.Open()
        ' Column "1" of the first row for this id becomes nomeaz, shown in the window title; the
        ' code expects such a row to exist in table 5.
        com = New OleDb.OleDbCommand("SELECT * FROM 5 where id =" & ciclochiuso + 1 & " order by id asc", connag) 'connessione per leggere
        myreader2 = com.ExecuteReader
        myreader2.Read()
        nomeaz = myreader2.Item("1")
        connag.Close()
        connag.Open()
        ' varstoria5 now holds how many saved rows this record has in the table named by
        ' formazioni; from here on it only decides whether controls are filled from saved values.
        stringa = "SELECT COUNT(*) FROM " & formazioni & " Where id = " & ciclochiuso + 1
        com = New OleDb.OleDbCommand(stringa, connag)
        varstoria5 = com.ExecuteScalar
        ' Read moves to the first saved row, which stays current for the whole loop; when there is
        ' none, varstoria5 is 0 and no column is read.
        stringa = "SELECT * FROM " & formazioni & " Where id = " & ciclochiuso + 1
        com = New OleDb.OleDbCommand(stringa, connag)
        myreader2 = com.ExecuteReader
        myreader2.Read()
        Dim MyR As StreamReader = Nothing
        Try
            ' Layout path: the common application data folder, then Lingua, the folder named by
            ' variabilelingua, and "f" plus formazioni plus "-it.txt", e.g. f18-it.txt for sheet
            ' 18. If opening fails, the message is shown, the connection closed and nothing is
            ' built.
            MyR = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch ex As Exception
            MsgBox(ex.Message)
            connag.Close()
            Exit Sub
        End Try
        ' Closes and reopens the same file so reading starts from its first line; a failure at
        ' this step is ignored.
        Try
            MyR.Close()
            MyR = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch ex As Exception
        End Try
        ' ncontrolli4 ends up counting the layout lines whose position is above 0.
        ncontrolli4 = 0
        Do
            ' VB's = treats Nothing as equal to "", so blank lines and the end of file both take
            ' the empty branch, and the loop stops once ReadLine has returned Nothing.
            linea = MyR.ReadLine()
            If linea = "" Then
            Else
                ' Layout line: field 0 is text, a dot and the position; field 1 the caption; field
                ' 2 the control type and its choices joined by "--"; field 5 the help flag. Fields
                ' 3 and 4 are not used here, but a line needs at least six fields. Example:
                ' "x.4;Colour;cb--Red--Blue;;;0" gives position 4, caption Colour, type cb,
                ' choices Red and Blue, and no help icon.
                lineeint = Split(linea, ";")
                Dim lineanuova = lineeint(0)
                Dim lineaint2 = Split(lineanuova, ".")
                Dim linefera = lineaint2(0)
                posizione = lineaint2(1)
                Dim nomelinea = lineeint(1)
                Dim vartipo = lineeint(2)
                Dim divisione = Split(vartipo, "--")
                Dim contatot
                contatot = 0
                ' The first token is the control type (tb, cb or op); the remaining tokens go into
                ' vett from index 1 upward.
                For Each scel In divisione
                    If contatot = 0 Then
                        scelta = scel
                    Else
                        vett(contatot) = scel
                    End If
                    contatot += 1
                Next
                ' Position 0 is the title line: the window shows its caption, a dash and nomeaz.
                If posizione = 0 Then
                    Me.Text = nomelinea.ToString & " - " & nomeaz
                End If
                If posizione > 0 Then
                    ' sext keeps field 5 for each position; any value but "0" turns on the help
                    ' icon for that row.
                    sext(posizione) = lineeint(5)
                    ncontrolli4 = ncontrolli4 + 1
                    ' Text row: a 550-wide label and a 200-wide text box in an 800 by 60 bordered
                    ' panel; the panel and the text box share the name "Fp" & formazioni & "-" &
                    ' position.
                    If scelta = "tb" Then
                        pp1(posizione) = New System.Windows.Forms.FlowLayoutPanel()
                        pp1(posizione).Parent = pp7(cicli)
                        pp1(posizione).Size = New System.Drawing.Size(800, 60)
                        pp1(posizione).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        pp1(posizione).Name = String.Format("Fp" & formazioni & "-{0}", posizione)
                        AddHandler pp1(posizione).MouseHover, AddressOf evidenzia
                        ' The picture box is added in every row so captions line up; only rows
                        ' whose help flag is not "0" load the image, get a name and run
                        ' eventoesteso on click.
                        pb(posizione) = New System.Windows.Forms.PictureBox()
                        pb(posizione).Size = New System.Drawing.Size(20, 20)
                        pb(posizione).Parent = pp1(posizione)
                        If sext(posizione) <> "0" Then
                            pb(posizione).Load(Application.StartupPath & "/images/help.png")
                            pb(posizione).Name = String.Format("p" & formazioni & "-{0}", posizione)
                            AddHandler pb(posizione).Click, AddressOf eventoesteso
                        End If
                        lb1(posizione) = New Label()
                        ' Only the first position's label gets an extra 10-pixel top margin.
                        If posizione = 1 Then
                            lb1(posizione).Margin = New Padding(3, 10, 3, 3)
                        End If
                        lb1(posizione).AutoSize = True
                        lb1(posizione).Parent = pp1(posizione)
                        lb1(posizione).Text = nomelinea.ToString
                        lb1(posizione).Name = String.Format("l-{0}", posizione)
                        lb1(posizione).AutoSize = False
                        lb1(posizione).Width = 550
                        lb1(posizione).Height = 60
                        AddHandler lb1(posizione).MouseHover, AddressOf evidenzia
                        tb1(posizione) = New TextBox()
                        tb1(posizione).Parent = pp1(posizione)
                        tb1(posizione).Margin = New Padding(3, 3, 3, 10)
                        tb1(posizione).Name = String.Format("Fp" & formazioni & "-{0}", posizione)
                        tb1(posizione).Width = 200
                        If varstoria5 > 0 Then
                            ' Saved columns follow field order: position N is column N - 1. A null
                            ' column (a row added to the file after the save) shows empty.
                            tb1(posizione).Text = myreader2(posizione - 1).ToString
                        End If
                    End If
                    ' Combo row: a 410-wide label and a 340-wide combo. Committing a selection
                    ' runs attivadisattiva and then cambiaval, in the order the handlers are
                    ' added.
                    If scelta = "cb" Then
                        pp1(posizione) = New System.Windows.Forms.FlowLayoutPanel()
                        pp1(posizione).Parent = pp7(cicli)
                        pp1(posizione).Size = New System.Drawing.Size(800, 60)
                        pp1(posizione).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        pp1(posizione).Name = String.Format("Fp" & formazioni & "-{0}", posizione)
                        AddHandler pp1(posizione).MouseHover, AddressOf evidenzia
                        pb(posizione) = New System.Windows.Forms.PictureBox()
                        pb(posizione).Size = New System.Drawing.Size(20, 20)
                        pb(posizione).Parent = pp1(posizione)
                        If sext(posizione) <> "0" Then
                            pb(posizione).Load(Application.StartupPath & "/images/help.png")
                            pb(posizione).Name = String.Format("p" & formazioni & "-{0}", posizione)
                            AddHandler pb(posizione).Click, AddressOf eventoesteso
                        End If
                        lb1(posizione) = New Label()
                        If posizione = 1 Then
                        End If
                        lb1(posizione).AutoSize = True
                        lb1(posizione).Parent = pp1(posizione)
                        lb1(posizione).Text = nomelinea.ToString
                        lb1(posizione).Name = String.Format("l-{0}", posizione)
                        lb1(posizione).AutoSize = False
                        lb1(posizione).Width = 410
                        lb1(posizione).Height = 60
                        AddHandler lb1(posizione).MouseHover, AddressOf evidenzia
                        cb1(posizione) = New ComboBox()
                        cb1(posizione).Parent = pp1(posizione)
                        cb1(posizione).Margin = New Padding(3, 3, 3, 10)
                        cb1(posizione).Name = String.Format("Fp" & formazioni & "-{0}", posizione)
                        cb1(posizione).Width = 340
                        AddHandler cb1(posizione).SelectionChangeCommitted, AddressOf attivadisattiva
                        AddHandler cb1(posizione).SelectionChangeCommitted, AddressOf cambiaval
                        AddHandler cb1(posizione).MouseHover, AddressOf evidenzia
                        ' Item 0 is a blank in place of the type token, so item k is the k-th
                        ' choice and index 0 means nothing chosen; "cb--Red--Blue" gives the items
                        ' "", Red and Blue.
                        contatot = 0
                        For Each scel In divisione
                            If contatot = 0 Then
                                cb1(posizione).Items.Add("")
                            Else
                                cb1(posizione).Items.Add(scel)
                            End If
                            contatot += 1
                        Next
                        If varstoria5 > 0 Then
                            ' The saved value is split on "--" and its first part, read with Val,
                            ' is the index to select: "2--Blue" selects item 2, while an empty or
                            ' non-numeric value gives 0, the blank.
                            Dim division3 = Split(myreader2.Item(posizione - 1).ToString, "--")
                            ' On sheet 18 some lists are replaced before the saved index is
                            ' applied. Positions 7 and 12 read the index already restored at
                            ' positions 6 and 11, so those lines must come earlier in the file and
                            ' be combo rows. An index of 0 or above 6 keeps the list read from the
                            ' file.
                            If formazioni = 18 Then
                                If posizione = 7 Then
                                    ' Indexes 1 to 3 put two numbers with generale(82) before the
                                    ' shared tail, giving 8 items counting the blank; 4 and 5 keep
                                    ' only the tail, 6 items; 6 also drops the "1" entry, 5 items.
                                    ' A saved index of 7, for example, only fits the 8-item lists.
                                    If cb1(posizione - 1).SelectedIndex = 1 Then
                                        cb1(7).Items.Clear()
                                        cb1(7).Items.Add("")
                                        cb1(7).Items.Add("6 " & generale(82))
                                        cb1(7).Items.Add("12 " & generale(82))
                                        cb1(7).Items.Add("1 " & generale(80))
                                        cb1(7).Items.Add("2 " & generale(81))
                                        cb1(7).Items.Add("5 " & generale(81))
                                        cb1(7).Items.Add("30 " & generale(81))
                                        cb1(7).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 2 Then
                                        cb1(7).Items.Clear()
                                        cb1(7).Items.Add("")
                                        cb1(7).Items.Add("15 " & generale(82))
                                        cb1(7).Items.Add("22 " & generale(82))
                                        cb1(7).Items.Add("1 " & generale(80))
                                        cb1(7).Items.Add("2 " & generale(81))
                                        cb1(7).Items.Add("5 " & generale(81))
                                        cb1(7).Items.Add("30 " & generale(81))
                                        cb1(7).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 3 Then
                                        cb1(7).Items.Clear()
                                        cb1(7).Items.Add("")
                                        cb1(7).Items.Add("25 " & generale(82))
                                        cb1(7).Items.Add("35 " & generale(82))
                                        cb1(7).Items.Add("1 " & generale(80))
                                        cb1(7).Items.Add("2 " & generale(81))
                                        cb1(7).Items.Add("5 " & generale(81))
                                        cb1(7).Items.Add("30 " & generale(81))
                                        cb1(7).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 4 Then
                                        cb1(7).Items.Clear()
                                        cb1(7).Items.Add("")
                                        cb1(7).Items.Add("1 " & generale(80))
                                        cb1(7).Items.Add("2 " & generale(81))
                                        cb1(7).Items.Add("5 " & generale(81))
                                        cb1(7).Items.Add("30 " & generale(81))
                                        cb1(7).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 5 Then
                                        cb1(7).Items.Clear()
                                        cb1(7).Items.Add("")
                                        cb1(7).Items.Add("1 " & generale(80))
                                        cb1(7).Items.Add("2 " & generale(81))
                                        cb1(7).Items.Add("5 " & generale(81))
                                        cb1(7).Items.Add("30 " & generale(81))
                                        cb1(7).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 6 Then
                                        cb1(7).Items.Clear()
                                        cb1(7).Items.Add("")
                                        cb1(7).Items.Add("2 " & generale(81))
                                        cb1(7).Items.Add("5 " & generale(81))
                                        cb1(7).Items.Add("30 " & generale(81))
                                        cb1(7).Items.Add("8 " & generale(131))
                                    End If
                                End If
                                ' Same rule as position 7, driven by the combo at position 11.
                                If posizione = 12 Then
                                    If cb1(posizione - 1).SelectedIndex = 1 Then
                                        cb1(12).Items.Clear()
                                        cb1(12).Items.Add("")
                                        cb1(12).Items.Add("6 " & generale(82))
                                        cb1(12).Items.Add("12 " & generale(82))
                                        cb1(12).Items.Add("1 " & generale(80))
                                        cb1(12).Items.Add("2 " & generale(81))
                                        cb1(12).Items.Add("5 " & generale(81))
                                        cb1(12).Items.Add("30 " & generale(81))
                                        cb1(12).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 2 Then
                                        cb1(12).Items.Clear()
                                        cb1(12).Items.Add("")
                                        cb1(12).Items.Add("15 " & generale(82))
                                        cb1(12).Items.Add("22 " & generale(82))
                                        cb1(12).Items.Add("1 " & generale(80))
                                        cb1(12).Items.Add("2 " & generale(81))
                                        cb1(12).Items.Add("5 " & generale(81))
                                        cb1(12).Items.Add("30 " & generale(81))
                                        cb1(12).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 3 Then
                                        cb1(12).Items.Clear()
                                        cb1(12).Items.Add("")
                                        cb1(12).Items.Add("25 " & generale(82))
                                        cb1(12).Items.Add("35 " & generale(82))
                                        cb1(12).Items.Add("1 " & generale(80))
                                        cb1(12).Items.Add("2 " & generale(81))
                                        cb1(12).Items.Add("5 " & generale(81))
                                        cb1(12).Items.Add("30 " & generale(81))
                                        cb1(12).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 4 Then
                                        cb1(12).Items.Clear()
                                        cb1(12).Items.Add("")
                                        cb1(12).Items.Add("1 " & generale(80))
                                        cb1(12).Items.Add("2 " & generale(81))
                                        cb1(12).Items.Add("5 " & generale(81))
                                        cb1(12).Items.Add("30 " & generale(81))
                                        cb1(12).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 5 Then
                                        cb1(12).Items.Clear()
                                        cb1(12).Items.Add("")
                                        cb1(12).Items.Add("1 " & generale(80))
                                        cb1(12).Items.Add("2 " & generale(81))
                                        cb1(12).Items.Add("5 " & generale(81))
                                        cb1(12).Items.Add("30 " & generale(81))
                                        cb1(12).Items.Add("8 " & generale(131))
                                    End If
                                    If cb1(posizione - 1).SelectedIndex = 6 Then
                                        cb1(12).Items.Clear()
                                        cb1(12).Items.Add("")
                                        cb1(12).Items.Add("2 " & generale(81))
                                        cb1(12).Items.Add("5 " & generale(81))
                                        cb1(12).Items.Add("30 " & generale(81))
                                        cb1(12).Items.Add("8 " & generale(131))
                                    End If
                                End If
                                ' Positions 8 and 13 pick a list by contat3, which is set when the
                                ' saved radio at position 1 is restored. A value of 1 gives 145,
                                ' 95 and 65 cm; anything else gives 135, 90 and 60 cm, including
                                ' when contat3 was never set and compares as 0.
                                If posizione = 8 Then
                                    If contat3 = 1 Then
                                        cb1(8).Items.Clear()
                                        cb1(8).Items.Add("")
                                        cb1(8).Items.Add("145 cm")
                                        cb1(8).Items.Add("95 cm")
                                        cb1(8).Items.Add("65 cm")
                                    Else
                                        cb1(8).Items.Clear()
                                        cb1(8).Items.Add("")
                                        cb1(8).Items.Add("135 cm")
                                        cb1(8).Items.Add("90 cm")
                                        cb1(8).Items.Add("60 cm")
                                    End If
                                End If
                                If posizione = 13 Then
                                    If contat3 = 1 Then
                                        cb1(13).Items.Clear()
                                        cb1(13).Items.Add("")
                                        cb1(13).Items.Add("145 cm")
                                        cb1(13).Items.Add("95 cm")
                                        cb1(13).Items.Add("65 cm")
                                    Else
                                        cb1(13).Items.Clear()
                                        cb1(13).Items.Add("")
                                        cb1(13).Items.Add("135 cm")
                                        cb1(13).Items.Add("90 cm")
                                        cb1(13).Items.Add("60 cm")
                                    End If
                                End If
                            End If
                            ' Runs for every restored combo, after any list replacement above; the
                            ' index must fall within the list now in place, or setting it raises
                            ' ArgumentOutOfRangeException.
                            cb1(posizione).SelectedIndex = Val(division3(0))
                        End If
                    End If
                    ' Radio row: a 570-wide label then one radio per choice, each running
                    ' attivadisattiva on click. Radios sharing pp1(position) as parent form one
                    ' group, so at most one per row is checked.
                    If scelta = "op" Then
                        pp1(posizione) = New System.Windows.Forms.FlowLayoutPanel()
                        pp1(posizione).Parent = pp7(cicli)
                        pp1(posizione).Size = New System.Drawing.Size(800, 60)
                        pp1(posizione).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        pp1(posizione).Name = String.Format("Fp" & formazioni & "-{0}", posizione)
                        AddHandler pp1(posizione).MouseHover, AddressOf evidenzia
                        pb(posizione) = New System.Windows.Forms.PictureBox()
                        pb(posizione).Size = New System.Drawing.Size(20, 20)
                        pb(posizione).Parent = pp1(posizione)
                        If sext(posizione) <> "0" Then
                            pb(posizione).Load(Application.StartupPath & "/images/help.png")
                            pb(posizione).Name = String.Format("p" & formazioni & "-{0}", posizione)
                            AddHandler pb(posizione).Click, AddressOf eventoesteso
                        End If
                        lb1(posizione) = New Label()
                        If posizione = 1 Then
                        End If
                        lb1(posizione).AutoSize = True
                        lb1(posizione).Parent = pp1(posizione)
                        lb1(posizione).Text = nomelinea.ToString
                        lb1(posizione).Name = String.Format("l-{0}", posizione)
                        lb1(posizione).AutoSize = False
                        lb1(posizione).Width = 570
                        lb1(posizione).Height = 60
                        AddHandler lb1(posizione).MouseHover, AddressOf evidenzia
                        contatot = 0
                        For Each scel In divisione
                            If contatot > 0 Then
                                ' The key joins position and choice number as text before
                                ' converting: position 3, choice 2 gives "32", so 32; position 1,
                                ' choice 1 gives 11.
                                Dim chiave = CDbl(posizione & contatot)
                                cp1(chiave) = New RadioButton()
                                cp1(chiave).Parent = pp1(posizione)
                                cp1(chiave).Margin = New Padding(3, 3, 3, 10)
                                cp1(chiave).AutoSize = True
                                ' The name adds the choice number, e.g. "Fp18-1-2" for sheet 18,
                                ' position 1, choice 2. The saved column holds such a name, and
                                ' the radio whose name matches it is checked.
                                cp1(chiave).Name = String.Format("Fp" & formazioni & "-{0}-" & contatot, posizione)
                                If varstoria5 > 0 Then
                                    If myreader2(posizione - 1).ToString = cp1(chiave).Name Then
                                        cp1(chiave).Checked = True
                                        If formazioni = 18 And posizione = 1 Then
                                            ' Key 11 is position 1, choice 1. Storing it selects
                                            ' the first length list for positions 8 and 13. The
                                            ' other choice of position 1 selects the second.
                                            If chiave = 11 Then
                                                contat3 = 1
                                            Else
                                                contat3 = 2
                                            End If
                                        End If
                                    End If
                                End If
                                cp1(chiave).Width = 50
                                cp1(chiave).Text = scel.ToString
                                AddHandler cp1(chiave).MouseHover, AddressOf evidenzia
                                AddHandler cp1(chiave).Click, AddressOf attivadisattiva
                            End If
                            contatot += 1
                        Next
                    End If
                End If
            End If
        Loop Until linea Is Nothing
        ' Sheet height allows 70 pixels per row using the position of the last non-blank line
        ' read, e.g. 15 gives 1050, so the file's last line is expected to carry its highest
        ' position.
        pp7(cicli).Height = 70 * posizione
        MyR.Close()
        ' Closing this connection also ends use of the saved-row reader that stayed open through
        ' the loop.
        connag.Close()
        ' The tree node index ciclochiuso is zero-based while the database id is ciclochiuso + 1;
        ' the node is looked up under the second child of the first root node.
        My.Forms.MDIParent1.TreeView1.SelectedNode = My.Forms.MDIParent1.TreeView1.Nodes(0).Nodes(1).Nodes(ciclochiuso)
        ' Called last, once the sheet, the button states and the tree selection are in place.
        riprendiattiva()
    End Sub
End Class
