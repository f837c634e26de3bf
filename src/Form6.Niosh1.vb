Imports sharpPDF
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

    Sub creoelementiniosh1()
        Dim cicoli As OleDb.OleDbDataReader
        Dim myconx As OleDb.OleDbConnection
        Dim annosel As OleDb.OleDbCommand

        'onnessione al data base di access
        Dim strconn As Object
        'provider sviluppato per micro$oft office basato su driver del database di ms-access
        strconn = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        'andiamo a legare la variabile directory.current-directory per capire dove si trova l'applicazione, poi si concatena con il file di access e il connection string che stabilisce la connmo
        strconn = strconn & nomefera
        myconx = New OleDb.OleDbConnection(strconn)
        'apriamo connessione
        'choptime---------------------------

        myconx.Open()
        'creiamo il comando per prelevare il nome dell'azienda
        annosel = New System.Data.OleDb.OleDbCommand("SELECT * FROM 5 where id =" & ciclochiuso + 1 & " order by id asc", myconx)
        'ciclie prende i dati da access
        cicoli = annosel.ExecuteReader()
        cicoli.Read()
        ' Only the first matching row is read; its column "1" is the action name used in the
        ' window title. If no row matches, Item throws outside the Try.
        nomeaz = cicoli.Item("1")
        'andiamo a chiudere la connessine 
        myconx.Close()

        strconn = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        'andiamo a legare la variabile directory.current-directory per capire dove si trova l'applicazione, poi si concatena con il file di access e il connection string che stabilisce la connmo
        strconn = strconn & nomefera
        ' This connection stays open through the loop because reader1 is read while controls are
        ' built; it is closed after the loop.
        myconx = New OleDb.OleDbConnection(strconn)
        'apriamo connessione
        'choptime---------------------------

        myconx.Open()


        Dim cmd As OleDb.OleDbCommand
        Dim sql As String = "SELECT COUNT(*) FROM 4 where id = " & ciclochiuso + 1
        cmd = New OleDb.OleDbCommand(sql, myconx)

        Dim total As Object = cmd.ExecuteScalar()
        ' total holds the row count from the query above; every If total > 0 below leaves the
        ' fields empty when no saved row exists.
        Dim sql1 As String = "SELECT * FROM 4 where id = " & ciclochiuso + 1
        Dim answer1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql1, myconx)
        Dim reader1 As OleDb.OleDbDataReader = answer1.ExecuteReader()

        'colleghiamo i dati di cicli e reader
        reader1.Read()


        'assegniamo al primo FP una posizione nel pannello e gli attribuiamo nome e dimensione

        pp7(cicli) = New FlowLayoutPanel
        pp7(cicli).Parent = Panel2
        pp7(cicli).Size = New Size(902, 454)
        pp7(cicli).BorderStyle = BorderStyle.FixedSingle
        pp7(cicli).Name = String.Format("Fp" & formazioni & "-{0}", cicli)
        pp7(cicli).Left = 0

        'creo una prima matrice ampia che avrà le parole derivante dai dati in quella specifica colonna fino a 100 ( aumentare ncontrolli4 se si vede che llo spazio non è sufficiente )
        Dim array1(100) As String
        Dim cccc As String
        Dim cg
        Dim cg_
        Dim cgp1 As Integer
        Dim testoapp

        'creo un ciclo con oggetto streamreader che mi permette di leggere datirigaperriga inserendo tutto ciò che è tra un ritorno e l'altro

        'intercettiamo le celle a disposizione e variamo la lingua dello stream egli innesti

        Dim cg2
        Dim myArray2

        Dim reader As System.IO.StreamReader
        ' Only file parsing and control building are inside Try; a short line, a non-numeric index
        ' or a bad saved value jumps to the Catch, which shows the error and closes the file and
        ' the connection, skipping the remaining lines and the height.
        Try

            reader = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)


            ncontrolli4 = 0
            Do
                'stringa che si riproduce secondo il numero del ciclo per ogni riga
                cccc = reader.ReadLine
                ' At end of file ReadLine returns Nothing, which VB compares equal to "", so the
                ' final pass and blank lines add nothing and the loop then stops.
                If cccc = "" Then

                Else
                    Dim c_g

                    'cg è l'intera riga del file txt di lingua
                    cg = Split(cccc, ";")

                    'cgp  è il percorso del pannello che sta nelle prime due colonne
                    Dim cgp = cg(0)
                    Dim cgp2 = Split(cgp, ".")

                    'prendiamo la prima metà da modificare nella variabile del pannellosal cellulare che in questo caso sarà pp7(0) senza indice inteso come tipo di oggetto
                    Dim cgp0 = cgp2(0)

                    'trasformiamo la seconda metà cioè la cella in un valore intero che in questo caso è il secondo quindi indice
                    ' Assigning to an Integer converts the text after the dot; a non-numeric value
                    ' throws.
                    cgp1 = cgp2(1)

                    'possiamo adesso scriverla in maniera tradizionale
                    testoapp = cg(1)
                    ' Every non-empty line needs at least three ';' fields, and lines with an
                    ' index above 0 need six, because cg(5) is read for them.
                    cg2 = cg(2)

                    myArray2 = Split(cg2, "--")
                    c_g = 0
                    For Each Value As Object In myArray2
                        If c_g = 0 Then
                            cg_ = Value
                        Else

                            array1(c_g) = Value
                        End If

                        c_g = c_g + 1
                    Next

                    ' Index 0 is the title line: its text followed by the action name read from
                    ' table 5.
                    If cgp1 = 0 Then
                        Me.Text = testoapp.ToString + " " + nomeaz


                    End If




                    If cgp1 > 0 Then

                        sext(cgp1) = cg(5)


                        ' Counts only lines with an index above 0, whatever their type.
                        ncontrolli4 = ncontrolli4 + 1


                        If cg_ = "tb" Then

                            pb(cgp1) = New PictureBox
                            pb(cgp1).Size = New Size(20, 20)
                            pb(cgp1).Parent = pp7(cicli)

                            ' A help flag of "0" leaves the 20x20 box empty and without a click
                            ' handler; the box is still added and takes its place in the layout.
                            If sext(cgp1) <> "0" Then
                                pb(cgp1).Load(Application.StartupPath + "/images/" + "help.png")
                                pb(cgp1).Name = String.Format("p2-{0}", cgp1)


                                AddHandler pb(cgp1).Click, AddressOf eventoesteso
                            End If
                            lb1(cgp1) = New Label
                            ' Only the first text-box label gets a 10-pixel top margin.
                            If cgp1 = 1 Then
                                lb1(cgp1).Margin = New Padding(3, 10, 3, 3)
                            End If
                            lb1(cgp1).AutoSize = True
                            lb1(cgp1).Parent = pp7(cicli)
                            lb1(cgp1).Text = testoapp.ToString
                            lb1(cgp1).Name = String.Format("l-{0}", cgp1)
                            AddHandler lb1(cgp1).MouseHover, AddressOf evidenzia

                            tb1(cgp1) = New TextBox
                            tb1(cgp1).Parent = pp7(cicli)
                            tb1(cgp1).Margin = New Padding(3, 3, 3, 10)
                            tb1(cgp1).Name = String.Format("Fp" & formazioni & "-{0}", cgp1)
                            tb1(cgp1).Width = 200
                            'andiamo a leggere il file di access per la variazione dei tempi di chiusura di quella determinata cella
                            'selezioniamo il file access

                            If total > 0 Then
                                ' Line index N reads the zero-based column N - 1, so a line "x.3"
                                ' fills its box from column 2.
                                tb1(cgp1).Text = reader1.Item(cgp1 - 1)

                            End If


                        End If


                        If cg_ = "cb" Then


                            pp1(cgp1) = New FlowLayoutPanel
                            pp1(cgp1).Parent = pp7(cicli)
                            pp1(cgp1).Size = New Size(800, 60)
                            pp1(cgp1).BorderStyle = BorderStyle.FixedSingle
                            pp1(cgp1).Name = String.Format("Fp" & formazioni & "-{0}", cgp1)
                            AddHandler pp1(cgp1).MouseHover, AddressOf evidenzia

                            pb(cgp1) = New PictureBox
                            pb(cgp1).Size = New Size(20, 20)
                            pb(cgp1).Parent = pp1(cgp1)

                            If sext(cgp1) <> "0" Then
                                pb(cgp1).Load(Application.StartupPath + "/images/" + "help.png")
                                pb(cgp1).Name = String.Format("p2-{0}", cgp1)


                                AddHandler pb(cgp1).Click, AddressOf eventoesteso

                            End If
                            lb1(cgp1) = New Label
                            If cgp1 = 1 Then
                            End If
                            lb1(cgp1).AutoSize = True
                            lb1(cgp1).Parent = pp1(cgp1)
                            lb1(cgp1).Text = testoapp.ToString
                            lb1(cgp1).Name = String.Format("l-{0}", cgp1)

                            ' Switching AutoSize off after setting the text fixes the label at
                            ' 350x60, so long text wraps inside the 60-pixel row.
                            lb1(cgp1).AutoSize = False
                            lb1(cgp1).Width = 350
                            lb1(cgp1).Height = 60
                            AddHandler lb1(cgp1).MouseHover, AddressOf evidenzia

                            cb1(cgp1) = New ComboBox
                            cb1(cgp1).Parent = pp1(cgp1)
                            cb1(cgp1).Margin = New Padding(3, 3, 3, 10)
                            cb1(cgp1).Name = String.Format("Fp" & formazioni & "-{0}", cgp1)
                            cb1(cgp1).Width = 200
                            ' The two handlers run in the order added: attivadisattiva before
                            ' cambiaval.
                            AddHandler cb1(cgp1).SelectionChangeCommitted, AddressOf attivadisattiva
                            AddHandler cb1(cgp1).SelectionChangeCommitted, AddressOf cambiaval
                            AddHandler cb1(cgp1).MouseHover, AddressOf evidenzia


                            c_g = 0
                            For Each Value As Object In myArray2


                                If c_g = 0 Then
                                    ' The type element at position 0 becomes an empty first item,
                                    ' so item k is option k of the line; the saved value "k--..."
                                    ' selects it by its first part.
                                    cb1(cgp1).Items.Add("")
                                Else
                                    cb1(cgp1).Items.Add(Value)

                                End If
                                c_g = c_g + 1
                            Next

                            'quì iniziamo a leggere i dati della access
                            If total > 0 Then
                                'andiamo a selezionare l'indice in base a come è stato scritto nel database nella posizione corrispondente al valore
                                Dim s_p
                                s_p = Split(reader1(cgp1 - 1).ToString, "--")
                                cb1(cgp1).SelectedIndex = s_p(0)
                            End If


                        End If


                        If cg_ = "op" Then

                            pp1(cgp1) = New FlowLayoutPanel
                            pp1(cgp1).Parent = pp7(cicli)
                            pp1(cgp1).Size = New Size(517, 60)
                            pp1(cgp1).BorderStyle = BorderStyle.FixedSingle
                            pp1(cgp1).Name = String.Format("Fp" & formazioni & "-{0}", cgp1)
                            AddHandler pp1(cgp1).MouseHover, AddressOf evidenzia
                            pb(cgp1) = New PictureBox
                            pb(cgp1).Size = New Size(20, 20)
                            pb(cgp1).Parent = pp1(cgp1)

                            If sext(cgp1) <> "0" Then
                                pb(cgp1).Load(Application.StartupPath + "/images/" + "help.png")
                                pb(cgp1).Name = String.Format("p2-{0}", cgp1)

                                AddHandler pb(cgp1).Click, AddressOf eventoesteso


                            End If
                            lb1(cgp1) = New Label
                            If cgp1 = 1 Then
                            End If
                            lb1(cgp1).AutoSize = True
                            lb1(cgp1).Parent = pp1(cgp1)
                            lb1(cgp1).Text = testoapp.ToString
                            lb1(cgp1).Name = String.Format("l-{0}", cgp1)
                            lb1(cgp1).AutoSize = False
                            lb1(cgp1).Width = 468
                            lb1(cgp1).Height = 60
                            AddHandler lb1(cgp1).MouseHover, AddressOf evidenzia


                            c_g = 0
                            For Each Value As Object In myArray2
                                If c_g > 0 Then

                                    'dobbiamo dare un nome a ogni controllo 
                                    Dim chiave As Object = CDbl(cgp1 & c_g)
                                    cp1(chiave) = New RadioButton
                                    cp1(chiave).Parent = pp1(cgp1)
                                    cp1(chiave).Margin = New Padding(3, 3, 3, 10)
                                    ' The saved column holds the name of the checked button, so
                                    ' this name pattern must match what is written to the
                                    ' database.
                                    cp1(chiave).Name = String.Format("Fp" & formazioni & "-{0}-" & c_g, cgp1)
                                    'SE SCENDE SE SCENDENDO LEGGIAMO IL FILE TROVIAMO IL NOME DEL CONTROLLO CHECKED SE UGUALE AL NOME DEL RADIO IN QUEL DETERMINATO MOMENTO SETTIAMO CP1 NAME.CHECKED=TRUE
                                    If total > 0 Then
                                        If reader1(cgp1 - 1).ToString = cp1(chiave).Name Then
                                            cp1(chiave).Checked = True
                                        End If

                                    End If

                                    cp1(chiave).Width = 50
                                    cp1(chiave).Text = Value
                                    AddHandler cp1(chiave).MouseHover, AddressOf evidenzia
                                    AddHandler cp1(chiave).Click, AddressOf attivadisattiva

                                End If

                                c_g = c_g + 1
                            Next
                        End If
                    End If
                End If

            Loop While cccc IsNot Nothing


            ' Height uses the index of the last non-empty line read, not the number of controls: a
            ' last line "x.6" gives 420 pixels.
            pp7(cicli).Height = 70 * cgp1


            reader.Close()


            myconx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            If reader IsNot Nothing Then reader.Close()
            myconx.Close()
        End Try
        ' Runs even after a caught exception; failures in the database reads above the Try are not
        ' caught here.
        formazioni = 18
    End Sub

End Class
