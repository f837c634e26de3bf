' Loads, restores and saves per-record answers for Form6 from a Jet OLE DB database whose file
' path is held in nomefera. Selecting a tree node sets ciclochiuso and azionecorrente, and the
' database row used is always id ciclochiuso + 1. caricalelementiocra reads the description file
' for the current section number (formazioni) and fills text boxes, combo boxes and option buttons
' from the matching row of table 15. It then switches formazioni to 16 and calls
' creoelementiocra3. Buttons 3 to 8 each pick a section from 6 to 11; buttons 4 and 5 also call
' riprendiattiva, which reapplies saved choices that enable or disable dependent controls.
' salvaattiva writes a row of table attiva by trying an UPDATE first and inserting only when that
' does not match exactly one row.
Imports sharpPDF
Imports System.Data.OleDb
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects ciclochiuso to be set already, normally by TreeView1_AfterSelect. Every description
    ''' line with a positive control index sets osext for that index and increments ncontrolli4.
    ''' </summary>
    Public Sub caricalelementiocra()

        Dim preparaazione As Object
        Dim insieme1 As Object
        Dim corrente3 As Object
        Dim conta4 As Object
        Dim tipo As Object
        Dim str1 As Object
        Dim comandolocale3 As OleDbCommand
        Dim dtr3 As OleDbDataReader


        Dim chiave As Object
        Dim inpanelop As Object

        Dim strConnection4 As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        strConnection4 = strConnection4 & nomefera

        Dim objConnection4 As OleDbConnection
        objConnection4 = New OleDbConnection(strConnection4)

        objConnection4.Open()
        ' The table name 15 is fixed and does not depend on formazioni. For example, ciclochiuso 4
        ' counts rows with id 5.
        Dim sqltext4 As String = "SELECT COUNT(*) FROM 15 where id = " & ciclochiuso + 1

        comandolocale3 = New OleDbCommand(sqltext4, objConnection4)

        Dim str11 As Object = comandolocale3.ExecuteScalar

        ' The count is stored in ppiena and kept in str11. Every later read of dtr3 is gated on
        ' str11 > 0, because when no row exists Read returns False and its fields cannot be read.
        ppiena = str11

        sqltext4 = "SELECT * FROM 15 where id = " & ciclochiuso + 1


        comandolocale3 = New OleDbCommand(sqltext4, objConnection4)
        dtr3 = comandolocale3.ExecuteReader()
        ' Only the first row with this id is read.
        dtr3.Read()
        ' Option labels are stored from index 1 upward, because slot 0 of the split list holds the
        ' control kind instead.
        Dim mioarray20(100) As String



        ' The file name is built from the section number. For example, formazioni 6 opens
        ' f6-it.txt under the Lingua folder for the current variabilelingua, read as UTF-8.
        Dim lettore As New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Dim linea As String
        Dim campi As Object
        Dim parti As Object

        Dim c As Object
        Dim str5 As Object
        Dim detect1 As Object
        Dim control3 As Integer

        ncontrolli4 = 0

        ' At end of file ReadLine returns Nothing. VB treats Nothing <> "" as False, so that last
        ' pass skips the body before the loop condition ends it.
        Do

            linea = lettore.ReadLine()

            If linea <> "" Then


                ' Each line is split on ";". Field 0 is "prefix.index", field 2 is the kind
                ' followed by option labels joined by "--", and field 5 is copied into osext.
                campi = Split(linea, ";")

                parti = Split(campi(0), ".")
                detect1 = parti(0)

                ' Field 0 must contain a dot followed by an integer. Without the dot, parti(1)
                ' does not exist; with a non-numeric part, CInt throws.
                control3 = CInt(parti(1))

                c = campi(1)

                str5 = campi(2)

                insieme1 = Split(str5, "--")

                ' The first "--" item becomes tipo ("tb", "cb" or "op"). The rest fill
                ' mioarray20(1), mioarray20(2), and so on.
                conta4 = 0

                For Each corrente3 In insieme1

                    If conta4 = 0 Then
                        tipo = corrente3
                    Else
                        mioarray20(conta4) = corrente3
                    End If


                    conta4 = conta4 + 1
                Next corrente3

                If control3 = 0 Then
                End If


                ' Index 0 lines are read but do not touch any control.
                If control3 > 0 Then
                    osext(control3) = campi(5)

                    ncontrolli4 = ncontrolli4 + 1
                    If tipo = "tb" Then

                        If str11 > 0 Then

                            ' Control n shows zero-based column n - 1 of the row. For example,
                            ' control 3 reads dtr3(2).
                            otb1(control3).Text = dtr3(control3 - 1)

                        End If


                    End If

                    If tipo = "cb" Then


                        ' Combos 7, 9, 11, 13 and 15 depend on the combo just before them. Their
                        ' item list is rebuilt from the localized strings in generale according to
                        ' that combo's SelectedIndex.
                        If (control3 = 7 Or control3 = 9 Or control3 = 11 Or control3 = 13 Or control3 = 15) Then

                            str1 = ocb1(control3 - 1).SelectedIndex

                            ' Indices 2 and 3 give one five-entry list, 4 gives another, and 0 or
                            ' 1 leaves only a blank entry. Any other value, such as -1 with
                            ' nothing selected, keeps the current items.
                            If (str1 = 3 Or str1 = 2) Then
                                ocb1(control3).Items.Clear()
                                ocb1(control3).Items.Add("")
                                ocb1(control3).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                                ocb1(control3).Items.Add("1% " & generale(84))
                                ocb1(control3).Items.Add("5% " & generale(84))
                                ocb1(control3).Items.Add(generale(85) + " 10% " & generale(84))


                            End If
                            If str1 = 4 Then
                                ocb1(control3).Items.Clear()
                                ocb1(control3).Items.Add("")
                                ocb1(control3).Items.Add("1/3 " & generale(84))
                                ocb1(control3).Items.Add(generale(86))
                                ocb1(control3).Items.Add(generale(87))
                                ocb1(control3).Items.Add(generale(88))


                            End If


                            If (str1 = 0 Or str1 = 1) Then
                                ocb1(control3).Items.Clear()
                                ocb1(control3).Items.Add("")
                            End If


                        End If


                        If str11 > 0 Then
                            ' The stored value starts with the selected index before the first
                            ' "--". For example, "2--x" selects item 2; the text converts
                            ' implicitly to the integer index.
                            preparaazione = Split(dtr3(control3 - 1).ToString, "--")
                            ocb1(control3).SelectedIndex = preparaazione(0)

                        End If


                    End If
                    If tipo = "op" Then

                        ' Walks the same option list again; every item after the kind is one
                        ' option button.
                        conta4 = 0

                        For Each corrente3 In insieme1

                            If conta4 > 0 Then


                                ' The key is the control index and the option position joined as
                                ' text, then converted to a number. For example, control 12 with
                                ' option 3 gives 123.
                                chiave = CDbl(control3 & conta4)

                                ' Moves the button into the panel for this control and gives it
                                ' extra bottom spacing.
                                ocp1(chiave).Parent = opp1(control3)
                                ocp1(chiave).Margin = New Padding(3, 3, 3, 10)
                                ' Builds the stored answer code. For example, formazioni 7,
                                ' control 13 and option 1 give "Fp7-13-1", the same form
                                ' riprendiattiva compares against.
                                inpanelop = String.Format("Fp" & formazioni & "-{0}-" & conta4, control3)

                                If str11 > 0 Then

                                    ' Only the button whose code equals the saved column value is
                                    ' checked; the others keep their current state.
                                    If dtr3(control3 - 1).ToString = inpanelop Then

                                        ocp1(chiave).Checked = True

                                    End If
                                End If


                            End If
                            conta4 = conta4 + 1
                        Next corrente3

                    End If


                End If


            End If


        Loop While linea IsNot Nothing

        lettore.Close()

        ' formazioni is set to 16 after the connection is closed and before creoelementiocra3
        ' runs, so that call and anything after it see section 16.
        objConnection4.Close()
        formazioni = 16
        creoelementiocra3()

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The node Name must be integer text. Node "5" gives ciclochiuso 4 and azionecorrente 5,
        ' and the queries then use id 5.
        ciclochiuso = CInt(e.Node.Name) - 1


        azionecorrente = CInt(e.Node.Name)


    End Sub
    Private Sub TreeView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseClick

    End Sub
    ''' <summary>
    ''' Saves one record keyed by ind. Nothing arguments become "", and cicloc is stored as text.
    ''' </summary>
    Private Sub salvaattiva(ByVal ogged As String, ByVal cicloc As Integer, ByVal selez As String, ByVal ind As String)

        Dim cm As OleDbCommand

        Dim cn As OleDbConnection
        Dim righe As Integer
        Dim cm1 As OleDbCommand

        Dim strConnection As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        Dim strInsert As String = "Insert into attiva (sender,cicloc,selezione,ind) values("
        strInsert = strInsert & "?"
        strInsert = strInsert & ",?"
        strInsert = strInsert & ",?"
        strInsert = strInsert & ",?"
        strInsert = strInsert & ")"
        Dim sqltext1 As String = "UPDATE attiva SET "
        sqltext1 = sqltext1 & "sender = ?,"
        sqltext1 = sqltext1 & "cicloc = ?,"
        sqltext1 = sqltext1 & "selezione = ? where ind = ?"

        strConnection = strConnection & nomefera
        cn = New OleDbConnection(strConnection)
        cn.Open()
        cm = New OleDbCommand(strInsert, cn)
        ' OLE DB binds ? placeholders by position, so the parameter names are ignored and the Add
        ' order must match the placeholder order in each statement.
        cm.Parameters.AddWithValue("@sender", If(ogged, ""))
        cm.Parameters.AddWithValue("@cicloc", CStr(cicloc))
        cm.Parameters.AddWithValue("@selezione", If(selez, ""))
        cm.Parameters.AddWithValue("@ind", If(ind, ""))
        cm1 = New OleDbCommand(sqltext1, cn)
        cm1.Parameters.AddWithValue("@sender", If(ogged, ""))
        cm1.Parameters.AddWithValue("@cicloc", CStr(cicloc))
        cm1.Parameters.AddWithValue("@selezione", If(selez, ""))
        cm1.Parameters.AddWithValue("@ind", If(ind, ""))
        Try


            ' If exactly one row is updated the record already existed and the method stops. Zero
            ' rows, or any other count, falls through to the INSERT.
            righe = cm1.ExecuteNonQuery()
            If righe = 1 Then

                cn.Close()
                Exit Sub
            End If


            righe = cm.ExecuteNonQuery()

            cn.Close()
        Catch ex As Exception
            ' Errors are only shown in a message box and the connection closed; the caller is not
            ' told the save failed.
            MsgBox(ex.Message)
            cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reapplies saved option choices for sections 7, 8 and 18 from the table named after
    ''' formazioni, using row id ciclochiuso + 1.
    ''' </summary>
    Private Sub riprendiattiva()

        Dim strConnection1 As String
        Dim cn As OleDbConnection
        Dim cn1 As OleDbConnection
        Dim cicloc As Object
        Dim comandolocale As OleDbCommand
        Dim str1 As Object
        Dim dtr As OleDbDataReader


        Dim mioarray6 As Object
        Dim contatore5 As Integer

        Dim control5 As Object
        strConnection1 = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        strConnection1 = strConnection1 & nomefera

        cn = New OleDbConnection(strConnection1)
        cn1 = New OleDbConnection(strConnection1)

        cn1.Open()



        cn.Open()
        cicloc = ciclochiuso + 1

        If formazioni = 7 Then

            ' The table name is the section number, so formazioni 7 queries table 7.
            comandolocale = New OleDbCommand("SELECT * FROM " & formazioni & " where id=" & cicloc, cn)
            dtr = comandolocale.ExecuteReader()
            Do While dtr.Read

                ' In section 7, answer "Fp7-13-1" sets numero7 to 28, marks lmattivo for this
                ' record and sets attiva(7, 13) to 1. Here str1(1) is "13".
                If dtr("13") = "Fp7-13-1" Then
                    numero7 = 28

                    For contatore5 = 14 To 25

                    Next

                    lmattivo(ciclochiuso) = 1
                    str1 = Split(dtr("13"), "-")
                    attiva(7, str1(1)) = 1

                End If
                ' Answer "Fp7-13-2" clears both option buttons of controls 14 to 25 and disables
                ' their panels. For control 14 the keys are "142" and "141". It also sets numero7
                ' to 16 and attiva(7, 13) to 0.
                If dtr("13") = "Fp7-13-2" Then
                    numero7 = 16

                    For contatore5 = 14 To 25

                        control5 = CStr(contatore5) + "2"
                        cp1(control5).Checked = False
                        control5 = CStr(contatore5) + "1"
                        cp1(control5).Checked = False
                        pp1(contatore5).Enabled = False

                    Next

                    str1 = Split(dtr("13"), "-")

                    attiva(7, str1(1)) = 0

                End If
            Loop
        End If
        ' Closing and reopening cn releases the previous reader before the next command runs on
        ' the same connection.
        cn.Close()
        cn.Open()


        If formazioni = 8 Then

            comandolocale = New OleDbCommand("SELECT * FROM " & formazioni & " where id=" & cicloc, cn)
            dtr = comandolocale.ExecuteReader()


            Do While dtr.Read

                ' In section 8, only answer "Fp8-8-2" is handled. It disables controls 9 to 13,
                ' sets numero8 to 16 and sets attiva(8, 8) to 0.
                If dtr("8") = "Fp8-8-2" Then
                    numero8 = 16

                    For contatore5 = 9 To 13

                        control5 = CStr(contatore5) + "2"
                        cp1(control5).Checked = False
                        control5 = CStr(contatore5) + "1"
                        cp1(control5).Checked = False
                        pp1(contatore5).Enabled = False

                    Next

                    str1 = Split(dtr("8"), "-")

                    attiva(8, str1(1)) = 0

                End If
            Loop
        End If
        cn.Close()
        cn.Open()
        If formazioni = 18 Then
            comandolocale = New OleDbCommand("SELECT * FROM " & formazioni & " where id=" & cicloc, cn)
            dtr = comandolocale.ExecuteReader()
            Do While dtr.Read
                If dtr("1") = "Fp18-1-1" Then
                    mioarray6 = 1
                Else
                    mioarray6 = 2
                End If
                ' In section 18, column "2" chooses which group is editable. "Fp18-2-1" enables
                ' controls 4 to 8 and disables 9 to 13, and "Fp18-2-2" does the reverse.
                ' attiva(18, 2) records 1 or 0 accordingly.
                If dtr("2") = "Fp18-2-1" Then
                    numero18 = 8
                    tb1(4).Enabled = True
                    tb1(5).Enabled = True
                    cb1(6).Enabled = True
                    cb1(7).Enabled = True
                    cb1(8).Enabled = True
                    tb1(9).Enabled = False
                    tb1(10).Enabled = False
                    cb1(11).Enabled = False
                    cb1(12).Enabled = False
                    cb1(13).Enabled = False

                    str1 = Split(dtr("2"), "-")
                    attiva(18, str1(1)) = 1

                End If
                If dtr("2") = "Fp18-2-2" Then
                    numero18 = 8
                    tb1(4).Enabled = False
                    tb1(5).Enabled = False
                    cb1(6).Enabled = False
                    cb1(7).Enabled = False
                    cb1(8).Enabled = False
                    tb1(9).Enabled = True
                    tb1(10).Enabled = True
                    cb1(11).Enabled = True
                    cb1(12).Enabled = True
                    cb1(13).Enabled = True

                    str1 = Split(dtr("2"), "-")
                    attiva(18, str1(1)) = 0


                End If
            Loop
        End If
        cn.Close()
        cn1.Close()
    End Sub


    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' Selects section 6. formazioni and dacaricare are set before singoli is called, and this
    ''' section does not call riprendiattiva.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        comandapuls = 1
        Button1.Visible = True
        Button2.Visible = False
        formazioni = 6
        dacaricare = 6

        singoli()
        vengoda = 6


        ' All six section buttons are reset to LemonChiffon, then the clicked one is turned orange
        ' to mark the active section.
        Button3.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.LemonChiffon
        Button3.BackColor = Color.Orange


    End Sub

    ''' <summary>
    ''' Selects section 7. riprendiattiva runs after singoli with formazioni still 7, so it takes
    ''' its section 7 branch.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        comandapuls = 1
        Button1.Visible = True
        Button2.Visible = False
        formazioni = 7
        dacaricare = 7

        singoli()

        vengoda = 7
        riprendiattiva()
        Button3.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.Orange


    End Sub

    ''' <summary>
    ''' Selects section 8. As with section 7, saved choices are reapplied through riprendiattiva
    ''' after singoli.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        comandapuls = 1
        Button1.Visible = True
        Button2.Visible = False
        formazioni = 8
        dacaricare = 8

        singoli()

        vengoda = 8
        riprendiattiva()
        Button3.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.Orange
    End Sub

    ''' <summary>
    ''' Selects section 9 without calling riprendiattiva.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Button1.Visible = True
        Button2.Visible = False
        comandapuls = 1
        formazioni = 9
        dacaricare = 9

        singoli()

        vengoda = 9
        Button3.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.Orange


    End Sub


    ''' <summary>
    ''' Selects section 10 without calling riprendiattiva.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        comandapuls = 1
        Button1.Visible = True
        Button2.Visible = False
        formazioni = 10
        dacaricare = 10

        singoli()
        vengoda = 10
        Button3.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.Orange


    End Sub

    ''' <summary>
    ''' Selects section 11 without calling riprendiattiva.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        comandapuls = 1
        Button1.Visible = True
        Button2.Visible = False
        formazioni = 11
        dacaricare = 11
        singoli()
        vengoda = 11
        Button3.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.Orange


    End Sub

End Class
