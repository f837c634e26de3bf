' Lets the user choose the data file to work on, then closes. Button1 copies the db1.mdb template
' next to the executable to a new path, and Button2 opens an existing file and loads flags from it
' through caricad. Both buttons store the path in the shared nomefera and set apertura, 0 for a
' new file and 1 for an opened one. The other buttons open the PDF guide, end the program, or set
' giasettato and show Form13. All captions come from the shared generale array when the form
' loads.
Imports System.Data.OleDb
Imports sharpPDF
Imports System.IO

Public Class Form8

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        apertura = 0
        Dim sSelectedPath As String

        Dim objDialog As New SaveFileDialog

        objDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        objDialog.Filter = "File di Erauf (*.euf)|*.euf|Tutti i file (*.*)|*.*"

        If (objDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then

            ' popola il path che è stato selezionato dall'utente
            sSelectedPath = objDialog.FileName
        End If

        ' If the dialog is cancelled, sSelectedPath is never assigned, so it is Nothing, and in
        ' Visual Basic Nothing equals "", so the sub exits here.
        If sSelectedPath = "" Then Exit Sub

        nomefera = sSelectedPath

        Try
            ' An existing file is kept as it is, and only a missing one is created from the
            ' template.
            If System.IO.File.Exists(nomefera) = False Then
                System.IO.File.Copy(Application.StartupPath & "\db1.mdb", nomefera, True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ' The form stays open after a failed copy, but nomefera already holds the new path.
            Exit Sub

        End Try

        '''''''''''''''''FINE SCELTA'''''''''''''''''''
        Me.Close()


    End Sub

    Private Sub Form8_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = generale(46)
        Button1.Text = generale(47)
        Button2.Text = generale(48)
        Button3.Text = generale(49)
        Button4.Text = generale(50)
        Button5.Text = generale(78)

        ' The form is sized from Button4's position, so if Button4.Left is 300, the width becomes
        ' 550.
        Me.Width = Button4.Left + 250
        Me.Height = Button4.Top + 200

    End Sub


    ''' <summary>
    ''' End stops the whole process at once, without closing the other forms.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        End
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        apertura = 0
        Dim sSelectedPath As String

        Dim objDialog As New OpenFileDialog

        objDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        objDialog.Filter = "File di testo (*.euf)|*.euf|Tutti i file (*.*)|*.*"

        If (objDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then

            ' popola il path che è stato selezionato dall'utente
            sSelectedPath = objDialog.FileName
            nomefera = sSelectedPath
            apertura = 1
            caricad()
        Else
            ' After a cancel, the form stays open only if no file has been chosen yet; otherwise
            ' it closes and keeps the earlier path.
            If nomefera = "" Then Exit Sub
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' For each row of table 5, this reads the whole attiva table again. The outer cicloc is
    ''' overwritten by each attiva row's value, so table 5 only sets how many times the pass runs.
    ''' Each sender string picks which per-cycle flags are set to 1 at index cicloc.
    ''' </summary>
    Sub caricad()

        Dim cicloc
        Dim al
        Dim sender
        Dim cm
        Dim sgn As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        sgn = sgn & nomefera

        Dim m2 As New OleDbConnection(sgn)
        ' There are two connections on the same file because an OleDb connection allows one open
        ' reader at a time, and o stays open while the inner query runs.
        Dim m22 As New OleDbConnection(sgn)
        m22.Open()

        Dim sqll As String
        Dim c2 As OleDbCommand
        Dim c22 As OleDbCommand
        Dim n As OleDbDataReader
        Dim o As OleDbDataReader
        sqll = "SELECT * FROM 5 order by id asc"
        c2 = New OleDbCommand(sqll, m22)
        o = c2.ExecuteReader()

        m2.Open()

        While o.Read
            cicloc = o.Item("id")
            sqll = "SELECT * FROM attiva"
            c22 = New OleDbCommand(sqll, m2)
            n = c22.ExecuteReader()
            While n.Read
                sender = n.Item("sender")
                cicloc = n.Item("cicloc")
                al = n.Item("selezione")
                ' For example, "Fp9-12-1" splits into {"Fp9","12","1"}. The first part picks the
                ' group, and the middle part, converted to 12, indexes attiva(9, 12).
                cm = Split(sender, "-")

                If cm(0) = "Fp8" Then
                    If sender = "Fp8-1-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(8, cm(1)) = 1

                    End If
                    If sender = "Fp8-2-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        rulasi(cicloc) = 1
                        attiva(8, cm(1)) = 1

                    End If
                End If

                If cm(0) = "Fp9" Then
                    If sender = "Fp9-12-1" Then
                        nioshattivo(cicloc) = 1
                        attiva(9, cm(1)) = 1

                    End If
                    If sender = "Fp9-27-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(9, cm(1)) = 1

                    End If
                    If sender = "Fp9-29-1" Then

                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1

                        attiva(9, cm(1)) = 1

                    End If
                    If sender = "Fp9-34-1" Then

                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(9, cm(1)) = 1

                    End If

                    If sender = "Fp9-35-1" Then

                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(9, cm(1)) = 1

                    End If

                End If
            End While
            ' The inner reader must be closed here so that m2 can run the next pass.
            n.Close()
        End While
        m2.Close()
        m22.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim myProc As Process
        myProc = New Process
        ' The PDF is expected in the executable's folder, and the "open" verb hands it to the
        ' program registered for PDFs.
        myProc.StartInfo.FileName = Application.StartupPath & "\Guida_ERA_abbigliamento.pdf"
        myProc.StartInfo.Verb = "open"
        myProc.Start()
        myProc = Nothing
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' giasettato is set before Form13 opens modally, so Form13 already sees the value.
        giasettato = 1
        Form13.ShowDialog()
    End Sub

End Class
