' Builds one page of input rows inside Panel4 from a UTF-8 text description file and fills them
' from a stored database row. It first reads the record of table 16 whose id is ciclochiuso + 1.
' It then walks the description file line by line, and for each numbered line it creates a
' bordered FlowLayoutPanel row holding a help icon slot, a label, and a text box, combo box or
' radio buttons. The controls go into the shared arrays upp7, upp1, upb, ulb1, utb1, ucb1 and
' ucp1, with the matching sext entry, indexed by the line number. They are wired to evidenzia,
' eventoesteso, attivadisattiva and cambiaval, and stored values map back by position, so line
' number n reads column n - 1.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs nomefera, ciclochiuso, cicli, formazioni and variabilelingua set before the call;
    ''' formazioni is used for the file name and every control name, and is overwritten with 16 only
    ''' at the end.
    ''' </summary>
    Public Sub creoelementiocra3()

        Dim tipo As Object
        Dim mycommand As OleDbCommand
        Dim myreader As OleDbDataReader
        Dim rigo As String
        Dim chiave, x3 As Object
        Dim x, d, a, c, x4, voci, valsel As Object
        Dim index As Object
        Dim x7 As Integer
        Dim arraylegge() As String

        Dim oleConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
        oleConnection.Open()
        'controlla se db vuoto
        Dim sql As String = "SELECT COUNT(*) FROM 16 where id = " & ciclochiuso + 1
        mycommand = New OleDbCommand(sql, oleConnection)
        ' gg is the only check made before any field of the record is read, so with no record for
        ' this id every control is left empty.
        Dim gg As Object = mycommand.ExecuteScalar

        sql = "SELECT * FROM 16  where id = " & ciclochiuso + 1
        mycommand = New OleDbCommand(sql, oleConnection)
        myreader = mycommand.ExecuteReader()
        ' Positions the reader on the matching record; its fields are read further down only under
        ' gg > 0.
        myreader.Read()

        ' Container for this cycle, stored in slot cicli of upp7; its height is recomputed after
        ' the loop from the last row number.
        upp7(cicli) = New FlowLayoutPanel
        upp7(cicli).Parent = Panel4
        upp7(cicli).Size = New Size(902, 454)
        upp7(cicli).BorderStyle = BorderStyle.None
        upp7(cicli).Name = String.Format("Fp" & formazioni & "-{0}", cicli)
        upp7(cicli).Left = 0

        ' Holds the options of the current line from index 1 up; index 0 is skipped because the
        ' first "--" element is the control type.
        ReDim arraylegge(100)
        Dim sr As StreamReader
        Try
            ' For example, with variabilelingua "en" and formazioni 5, this opens
            ' Lingua\en\f5-it.txt under the all-users application data folder.
            sr = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch Err As Exception
            ' The connection is closed before leaving, but the empty container created above stays
            ' in Panel4.
            MsgBox(Err.Message)
            oleConnection.Close()
            Exit Sub
        End Try

        Try
            sr.Close()
            sr = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch Err As Exception
        End Try


        ' Counts every line with a positive number, whatever its type.
        ncontrolli4 = 0

        Do
            'qua si comincia a leggere la stringa
            rigo = sr.ReadLine
            If rigo = "" Then
            Else
                ' A line such as "s.3;Question text;cb--Yes--No;;;1" gives x7 = 3, label text
                ' "Question text", type "cb", options Yes and No, and sext(3) = "1"; at least six
                ' fields are needed because field 5 is read.
                x = Split(rigo, ";")
                x3 = x(0)
                a = Split(x3, ".")
                d = a(0)
                ' Converts the text after the dot to Integer; this number is the row's index in
                ' every control array.
                x7 = a(1)
                x4 = x(1)
                c = x(2)
                voci = Split(c, "--")

                index = 0

                For Each x2 In voci
                    If index = 0 Then
                        tipo = x2
                    Else
                        arraylegge(index) = x2
                    End If
                    index = index + 1
                Next

                ' Lines numbered 0 or below are parsed but create no controls.
                If x7 = 0 Then
                End If

                If x7 > 0 Then
                    sext(x7) = x(5)
                    ncontrolli4 = ncontrolli4 + 1
                    If tipo = "tb" Then
                        upp1(x7) = New FlowLayoutPanel
                        upp1(x7).Parent = upp7(cicli)
                        upp1(x7).Size = New Size(800, 39)
                        upp1(x7).BorderStyle = BorderStyle.FixedSingle
                        upp1(x7).Name = String.Format("Fp" & formazioni & "-{0}", x7)
                        AddHandler upp1(x7).MouseHover, AddressOf evidenzia
                        upb(x7) = New PictureBox
                        upb(x7).Size = New Size(20, 20)
                        upb(x7).Parent = upp1(x7)
                        ' The PictureBox is created for every row, so the label lines up the same
                        ' way; only a sext value other than "0" loads the icon and makes it
                        ' clickable through eventoesteso.
                        If sext(x7) = "0" Then
                        Else
                            upb(x7).Load(Application.StartupPath + "/images/help.png")
                            upb(x7).Name = String.Format("p" & formazioni & "-{0}", x7)
                            AddHandler upb(x7).Click, AddressOf eventoesteso
                        End If

                        ulb1(x7) = New Label
                        ' Only the first text-box row gets an extra top margin of 10.
                        If x7 = 1 Then
                            ulb1(x7).Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
                        End If
                        ulb1(x7).AutoSize = True
                        ulb1(x7).Parent = upp1(x7)
                        ulb1(x7).Text = x4.ToString
                        ulb1(x7).Name = String.Format("l-{0}", x7)
                        ' AutoSize is turned off again so the label keeps the fixed 550 by 60 size
                        ' and long text wraps inside it.
                        ulb1(x7).AutoSize = False
                        ulb1(x7).Width = 550
                        ulb1(x7).Height = 60
                        AddHandler ulb1(x7).MouseHover, AddressOf evidenzia

                        utb1(x7) = New TextBox
                        utb1(x7).Parent = upp1(x7)
                        utb1(x7).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                        utb1(x7).Name = String.Format("Fp" & formazioni & "-{0}", x7)
                        utb1(x7).Width = 200

                        If gg > 0 Then
                            ' Columns are zero-based, so row 4 reads the record's column 3.
                            utb1(x7).Text = myreader(x7 - 1).ToString
                        End If
                    End If

                    If tipo = "cb" Then
                        upp1(x7) = New FlowLayoutPanel
                        upp1(x7).Parent = upp7(cicli)
                        upp1(x7).Size = New Size(800, 60)
                        upp1(x7).FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
                        upp1(x7).BorderStyle = BorderStyle.FixedSingle
                        upp1(x7).Name = String.Format("Fp" & formazioni & "-{0}", x7)
                        AddHandler upp1(x7).MouseHover, AddressOf evidenzia
                        upb(x7) = New PictureBox
                        upb(x7).Size = New Size(20, 20)
                        upb(x7).Parent = upp1(x7)


                        If sext(x7) = "0" Then
                        Else
                            upb(x7).Load(Application.StartupPath + "/images/help.png")
                            upb(x7).Name = String.Format("p" & formazioni & "-{0}", x7)
                            AddHandler upb(x7).Click, AddressOf eventoesteso
                        End If


                        ulb1(x7) = New Label
                        If x7 = 1 Then
                        End If
                        ulb1(x7).AutoSize = True
                        ulb1(x7).Parent = upp1(x7)
                        ulb1(x7).Text = x4.ToString
                        ulb1(x7).Name = String.Format("l-{0}", x7)
                        ulb1(x7).AutoSize = False
                        ulb1(x7).Width = 468
                        ulb1(x7).Height = 60
                        AddHandler ulb1(x7).MouseHover, AddressOf evidenzia

                        ucb1(x7) = New ComboBox
                        ucb1(x7).Parent = upp1(x7)
                        ucb1(x7).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                        ucb1(x7).Name = String.Format("Fp" & formazioni & "-{0}", x7)
                        ucb1(x7).Width = 280
                        ' Both handlers run on the same committed selection, in the order they are
                        ' added.
                        AddHandler ucb1(x7).SelectionChangeCommitted, AddressOf attivadisattiva
                        AddHandler ucb1(x7).SelectionChangeCommitted, AddressOf cambiaval
                        AddHandler ucb1(x7).MouseHover, AddressOf evidenzia
                        index = 0

                        ' The type element becomes a blank first item, so item index k matches
                        ' option k of the line.
                        For Each x2 In voci
                            If index = 0 Then
                                ucb1(x7).Items.Add("")
                            Else
                                ucb1(x7).Items.Add(x2)
                            End If
                            index = index + 1
                        Next

                        If gg > 0 Then
                            ' The stored value starts with the selected index before "--";
                            ' "2--Yes" selects item 2, and an empty value gives Val 0, the blank
                            ' item.
                            valsel = Split(myreader(x7 - 1).ToString, "--")
                            ucb1(x7).SelectedIndex = Val(valsel(0))

                        End If
                    End If


                    If tipo = "op" Then

                        upp1(x7) = New FlowLayoutPanel
                        upp1(x7).Parent = upp7(cicli)
                        upp1(x7).Size = New Size(800, 39)
                        upp1(x7).BorderStyle = BorderStyle.FixedSingle
                        upp1(x7).Name = String.Format("Fp" & formazioni & "-{0}", x7)
                        AddHandler upp1(x7).MouseHover, AddressOf evidenzia
                        upb(x7) = New PictureBox
                        upb(x7).Size = New Size(20, 20)
                        upb(x7).Parent = upp1(x7)


                        If sext(x7) = "0" Then
                        Else
                            upb(x7).Load(Application.StartupPath + "/images/help.png")
                            upb(x7).Name = String.Format("p" & formazioni & "-{0}", x7)
                            AddHandler upb(x7).Click, AddressOf eventoesteso
                        End If

                        ulb1(x7) = New Label
                        If x7 = 1 Then
                        End If

                        ulb1(x7).AutoSize = True
                        ulb1(x7).Parent = upp1(x7)
                        ulb1(x7).Text = x4.ToString
                        ulb1(x7).Name = String.Format("l-{0}", x7)
                        ulb1(x7).AutoSize = False
                        ulb1(x7).Width = 568
                        ulb1(x7).Height = 60

                        AddHandler ulb1(x7).MouseHover, AddressOf evidenzia


                        index = 0

                        For Each x2 In voci
                            If index > 0 Then
                                ' The key joins row and option numbers as digits: row 3, option 2
                                ' gives "32", stored as 32.
                                chiave = CDbl(x7 & index)
                                ucp1(chiave) = New RadioButton
                                ucp1(chiave).Parent = upp1(x7)
                                ucp1(chiave).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                                ' With formazioni 5, row 3 and option 2 the name is "Fp5-3-2"; the
                                ' stored column value is compared with this name to restore the
                                ' checked button.
                                ucp1(chiave).Name = String.Format("Fp" & formazioni & "-{0}-" & index, x7)

                                If gg > 0 Then
                                    If myreader(x7 - 1).ToString = (ucp1(chiave).Name) Then
                                        ucp1(chiave).Checked = True
                                    Else
                                    End If
                                End If

                                ucp1(chiave).Width = 50
                                ucp1(chiave).Text = x2
                                AddHandler ucp1(chiave).MouseHover, AddressOf evidenzia
                                AddHandler ucp1(chiave).Click, AddressOf attivadisattiva
                            End If
                            index = index + 1
                        Next

                    End If

                End If

            End If
        Loop While rigo IsNot Nothing
        ' Uses the number of the last non-blank line read, 70 pixels per row, so row 12 as the
        ' last line gives 840.
        upp7(cicli).Height = 70 * x7
        sr.Close()
        oleConnection.Close()
        formazioni = 16
        ' When riapertura is 1 the second tab is shown once the page is built.
        If riapertura = 1 Then
            TabControl1.SelectedTab = TabPage2
        End If

    End Sub
End Class
