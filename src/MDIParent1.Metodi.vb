' The partial form class clears shared session state, opens the help PDF and the about box, and
' derives per-action flags from an Access database opened through the Jet OLE DB provider at the
' path held in nomefera. verifiche reads an action's row in tables 22 and 23 and checks its
' columns against the keys listed in language text files, recording whether the NIOSH and strain
' checks apply and, if not, why. caricad reads table attiva and turns selected Fp8 and Fp9 answer
' codes into 1 flags in the per-action arrays and in the attiva matrix. caricad only ever sets
' these flags to 1, while azzera sets them back to 0 along with the other counters.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports SharpPDF
Imports SharpPDF.Enumerators
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts counters, flags and buffers back to zero or empty. The loop writes indices 0 to 100, so
    ''' every array it touches must hold at least 101 elements or it throws.
    ''' </summary>
    Public Sub azzera()
        Dim i As Integer
        ciao = ""
        nomea = ""
        contarisposte = 0
        ' Array.Clear zeroes every element of attiva and attiva1 whatever their rank and keeps
        ' their size, so later indexing such as attiva(8, n) still works.
        Array.Clear(attiva, 0, attiva.Length)
        Array.Clear(attiva1, 0, attiva1.Length)
        ncontrolli1 = 0
        ncontrolli2 = 0
        ncontrolli3 = 0
        ncontrolli4 = 0
        cicli = 0
        ' bytearray becomes Nothing rather than an empty array, so any code that reads it next has
        ' to handle Nothing.
        bytearray = Nothing
        nomeim = ""
        stosumetodi = 0
        contrnuovaazione = 0
        via = 0
        ciclochiuso = 0
        mostra7 = 0
        comandaf = 0
        formazioni = 0
        For i = 0 To 100
            sostanzep(i) = 0
            contasostanzep(i) = 0
            ergopo(i) = 0
            contaergopo(i) = 0
            dpi(i) = 0
            contadpi(i) = 0
            azea(i) = 0
            contaazea(i) = 0
            fisica(i) = 0
            contafisica(i) = 0
            azorg(i) = 0
            contaazorg(i) = 0
            ocrasi(i) = 0
            sindexsi(i) = 0
            halsi(i) = 0
            rulasi(i) = 0
            nioshattivo(i) = 0
            lmattivo(i) = 0
        Next
        vengoda = 0
        dacaricare = 0
        comandapuls = 0
        diretto = 0
        particolare = 0
        nicb1 = 0
        nicb2 = 0
        nicb3 = 0
        nicb4 = 0
        nicb5 = 0
        nicb6 = 0
        nicb14 = 0
        nitb15 = 0
        azionecorrente = 0
        spinta = 0
    End Sub

    Private Sub StampaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StampaToolStripMenuItem.Click
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
    End Sub

    Private Sub GuidaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuidaToolStripMenuItem.Click
        ' Opens the help PDF from the application folder with the shell "open" verb, so the
        ' program registered for PDF files shows it. If the file is missing, Start throws and
        ' nothing here catches it.
        Dim pdf As New Process
        pdf.StartInfo.FileName = Application.StartupPath + "\Guida_ERA_Ufficio_1.0.pdf"
        pdf.StartInfo.Verb = "open"
        pdf.Start()
        pdf = Nothing
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' ShowDialog blocks the parent form until the about box closes.
        AboutBox1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Decides whether NIOSH (table 22) and strain (table 23) apply to action indice. A flag of
    ''' 0 means the method does not apply, and the motivo arrays hold the reasons.
    ''' </summary>
    Public Sub verifiche(ByVal indice As Integer)
        ' These are Object variables under Option Strict Off, so Open, ExecuteReader, Read and the
        ' column lookups are bound at run time.
        Dim stringa, mycmd, mycnn, basebase As Object
        Dim spl As StreamReader
        ' Both results are cleared first, so an action with no row in a table ends with result 0.
        ' The verificaniosh and verificastrain flags are then left unchanged.
        risultatoverifica(indice) = 0
        risultatoverifica1(indice) = 0
        'verifica indicazione NIOSH 1
        Dim somma As Integer
        somma = 0
        Dim st4 As Object
        Dim Str9 As String
        stringa = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        stringa = stringa & nomefera
        Str9 = ""
        mycnn = New OleDbConnection(stringa)
        mycnn.Open()
        mycmd = New OleDbCommand("SELECT * FROM 22 where id=" & indice, mycnn)
        basebase = mycmd.ExecuteReader()
        Dim st, sp As Object
        While basebase.Read            'carica la prima parte di question sulla base della lingua

            Try
                ' If the language file cannot be opened, the error is shown, the connection is
                ' closed and the sub exits. Both results then stay 0.
                spl = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f22-it.txt", System.Text.Encoding.UTF8)

            Catch ex As Exception
                MsgBox(ex.Message)
                mycnn.Close()
                Exit Sub
            End Try
            Try
                spl.Close()
                spl = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f22-it.txt", System.Text.Encoding.UTF8)

            Catch ex As Exception

            End Try
            ncontrolli4 = 0
            Do
                ' Each line reads "key.N;label", and N names a column of the row. Example: the
                ' line "a.5;Load" with column "5" holding "Fp22-5-1" adds 1 to somma and appends
                ' ", Load". The final ReadLine returns Nothing, which VB compares as equal to "",
                ' so the body skips it and the loop ends.
                sp = spl.ReadLine()
                If sp <> "" Then
                    st = Split(sp, ";")
                    st4 = Split(st(0), ".")
                    ' CInt throws on a line with no dot or a non-numeric second part, and no
                    ' handler covers this loop.
                    If CInt(st4(1)) > 0 Then
                        If basebase(st4(1)) = "Fp22-" & st4(1) & "-1" Then
                            somma = somma + 1
                            Str9 = Str9 & ", " & st(1)
                        End If
                    End If
                End If
            Loop While sp IsNot Nothing
            spl.Close()
            ' Any matching column marks NIOSH as not applicable (flag 0) and stores the reasons,
            ' which begin with ", ". somma and Str9 are not reset between rows with the same id,
            ' so they accumulate if several rows match.
            If (somma > 0) Then
                verificaniosh(indice) = 0
                motivoniosh(indice) = Str9
                risultatoverifica(indice) = 1
            Else
                verificaniosh(indice) = 1
                risultatoverifica(indice) = 0
            End If
        End While

        '******************************** trainnnn*****************************************
        mycnn.Close()
        ' The counters are reset so reasons from table 22 do not carry into table 23. A fresh
        ' connection is opened for the second query.
        Str9 = ""
        somma = 0
        mycnn = New OleDbConnection(stringa)
        mycnn.Open()

        mycmd = New OleDbCommand("SELECT * FROM 23 where id=" & indice, mycnn)

        basebase = mycmd.ExecuteReader()
        While basebase.Read

            'carica la prima parte di question sulla base della lingua

            Try
                ' A failure here exits after the NIOSH results are already written, so only the
                ' strain result stays at its cleared value.
                spl = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f23-it.txt", System.Text.Encoding.UTF8)
            Catch ex As Exception
                MsgBox(ex.Message)
                mycnn.Close()
                Exit Sub
            End Try
            'carica la prima parte di question sulla base della lingua

            Try
                spl.Close()
                spl = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f23-it.txt", System.Text.Encoding.UTF8)
            Catch ex As Exception

            End Try
            ncontrolli4 = 0
            Do
                sp = spl.ReadLine()
                If sp <> "" Then
                    st = Split(sp, ";")
                    st4 = Split(st(0), ".")
                    If CInt(st4(1)) > 0 Then
                        ' Same rule as table 22, with the expected value prefixed "Fp23-".
                        If basebase(st4(1)) = "Fp23-" & st4(1) & "-1" Then
                            somma = somma + 1
                            Str9 = Str9 & ", " & st(1)
                        End If
                    End If
                End If
            Loop While sp IsNot Nothing
            spl.Close()
            ' A match marks strain as not applicable (flag 0), stores the reasons and sets
            ' risultatoverifica1 to 1. With no match the flag is 1.
            If (somma > 0) Then
                verificastrain(indice) = 0
                motivostrain(indice) = Str9
                risultatoverifica1(indice) = 1
            Else
                verificastrain(indice) = 1
                risultatoverifica1(indice) = 0
            End If

        End While
        '******************************** trainssssss*****************************************

        mycnn.Close()
    End Sub

    Public Sub caricad()
        Dim mycmd As OleDbCommand
        Dim myrec As OleDbDataReader
        Dim pc1, d1 As OleDbConnection
        Dim cmd1 As OleDbCommand
        Dim str As String

        '**************************************************************************

        str = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        str = str + nomefera
        pc1 = New OleDbConnection(str)
        d1 = New OleDbConnection(str)
        d1.Open()
        '********************
        mycmd = New OleDbCommand("SELECT * FROM 5 order by id asc", d1)
        Dim idc As Object
        Dim compos As Object
        Dim attivaattiva As OleDbDataReader
        Dim selezione As Object

        myrec = mycmd.ExecuteReader
        pc1.Open()
        While myrec.Read = True
            'NIOSH
            idc = myrec("id")
            cmd1 = New OleDbCommand("SELECT * FROM attiva", pc1)
            attivaattiva = cmd1.ExecuteReader
            While attivaattiva.Read
                compos = attivaattiva("sender")
                ' The id taken from table 5 is replaced by each attiva row's cicloc, so the flags
                ' are indexed by cicloc. cicloc must fall within the bounds of the flag arrays.
                idc = attivaattiva("cicloc")
                selezione = attivaattiva("selezione")
                Dim st2 As Object
                ' A code such as "Fp9-12-1" splits into form "Fp9", question "12" and answer "1".
                ' The string "12" is converted at run time to index attiva(9, 12).
                st2 = Split(compos, "-")
                If (st2(0)) = ("Fp8") Then
                    ' Answers 1 and 2 of Fp8 (codes ending "-1") set ocrasi, sindexsi and halsi,
                    ' and question 2 also sets rulasi.
                    If compos = "Fp8-1-1" Then
                        ocrasi(idc) = 1
                        sindexsi(idc) = 1
                        halsi(idc) = 1
                        attiva(8, st2(1)) = 1
                    End If
                    If compos = "Fp8-2-1" Then
                        ocrasi(idc) = 1
                        sindexsi(idc) = 1
                        halsi(idc) = 1
                        rulasi(idc) = 1
                        attiva(8, st2(1)) = 1
                    End If
                End If
                '**************************************************************************
                'se ho scelto il manipolatore 
                If st2(0) = "Fp9" Then
                    ' Fp9 question 12 sets only nioshattivo. Questions 27, 29, 34 and 35 set
                    ' ocrasi, sindexsi and halsi.
                    If compos = "Fp9-12-1" Then
                        nioshattivo(idc) = 1
                        attiva(9, st2(1)) = 1
                    End If
                    If compos = "Fp9-27-1" Then
                        ocrasi(idc) = 1
                        sindexsi(idc) = 1
                        halsi(idc) = 1
                        attiva(9, st2(1)) = 1
                    End If
                    If compos = "Fp9-29-1" Then
                        ocrasi(idc) = 1
                        sindexsi(idc) = 1
                        halsi(idc) = 1
                        attiva(9, st2(1)) = 1
                    End If
                    If compos = "Fp9-34-1" Then
                        ocrasi(idc) = 1
                        sindexsi(idc) = 1
                        halsi(idc) = 1
                        attiva(9, st2(1)) = 1
                    End If
                    If compos = "Fp9-35-1" Then
                        ocrasi(idc) = 1
                        sindexsi(idc) = 1
                        halsi(idc) = 1
                        attiva(9, st2(1)) = 1
                    End If

                End If

            End While
            ' The inner reader must be closed before the next table 5 row runs a new command on
            ' pc1.
            attivaattiva.Close()
            '**************************************************************************
        End While
        ' Closing both connections also ends the outer reader on d1.
        pc1.Close()
        d1.Close()
        '**********************************************************************************
    End Sub
End Class
