Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the page shown on Panel1 with the sheet of the current formazioni.
    ''' </summary>
    Public Sub singoli()
        Do While Panel1.Controls.Count > 0
            Panel1.Controls(0).Dispose()
        Loop
        creoelementi()
    End Sub

    ''' <summary>
    ''' A combo's choice refills the combo that follows it: "Fp14-6" hands its index to
    ''' cambiaval1 as "Fp14-7".
    ''' </summary>
    Public Sub cambiaval(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pezzetti = Split(sender.name, "-")
        cambiaval1(pezzetti(0) & "-" & (CInt(pezzetti(1)) + 1), sender.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Copies the right-side answers (table 14's page) into the left-side controls of the same
    ''' position. Combos go in position order, so each one's list is refilled from the combo
    ''' before it (cambiaval) before its index is copied.
    ''' </summary>
    Public Sub salvaparziale()
        For i As Integer = 1 To UBound(otb1)
            If otb1(i) IsNot Nothing AndAlso tb1(i) IsNot Nothing Then otb1(i).Text = tb1(i).Text
        Next
        For i As Integer = 1 To UBound(ocb1)
            If ocb1(i) IsNot Nothing AndAlso cb1(i) IsNot Nothing Then
                ocb1(i).SelectedIndex = cb1(i).SelectedIndex
                cambiaval(ocb1(i), EventArgs.Empty)
            End If
        Next
        For i As Integer = 1 To UBound(ocp1)
            If ocp1(i) IsNot Nothing AndAlso cp1(i) IsNot Nothing Then ocp1(i).Checked = cp1(i).Checked
        Next
    End Sub

    ''' <summary>
    ''' Avanti: saves the sheet and opens the next one; after sheet 11 the form closes. In methods
    ''' mode it saves and goes back to Form9 as Annulla does.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        salvascheda(formazioni, tb1, cb1, cp1)
        If stosumetodi = 1 Then
            Button10_Click(Button10, e)
            Exit Sub
        End If
        Select Case formazioni
            Case 6
                Button4_Click(Button4, e)
            Case 7
                Button5_Click(Button5, e)
            Case 8
                Button6_Click(Button6, e)
            Case 9
                Button7_Click(Button7, e)
            Case 10
                Button8_Click(Button8, e)
            Case Else
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Saves one sheet to table tabella for record ciclochiuso + 1, one column per position of
    ''' f&lt;tabella&gt;-it.txt: a tb its text, a cb "index--text", an op the Name of its checked
    ''' radio or "-". The row is updated, or inserted when there is none.
    ''' </summary>
    Private Sub salvascheda(ByVal tabella As Integer, ByVal stb() As TextBox, ByVal scb() As ComboBox, ByVal scp() As RadioButton)
        Dim linea As String
        Dim campi, voci As Object
        Dim pos, righe As Integer
        Dim valore As String
        Dim valori As New List(Of String)
        Dim scriviinsert As String = "Insert into " & tabella & "("
        Dim segni As String = ""
        Dim virgola As String = ""
        Dim scriviupdate As String = "UPDATE " & tabella & " SET "
        Dim sr As New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & tabella & "-it.txt", System.Text.Encoding.UTF8)
        Do
            linea = sr.ReadLine()
            If linea <> "" Then
                campi = Split(linea, ";")
                pos = Split(campi(0), ".")(1)
                voci = Split(campi(2), "--")
                valore = Nothing
                If pos > 0 And voci(0) = "tb" Then valore = stb(pos).Text
                If pos > 0 And voci(0) = "cb" Then valore = scb(pos).SelectedIndex & "--" & scb(pos).Text
                If pos > 0 And voci(0) = "op" Then
                    valore = "-"
                    For k As Integer = 1 To UBound(voci)
                        If scp(CInt(pos & k)).Checked Then valore = scp(CInt(pos & k)).Name
                    Next
                End If
                If valore IsNot Nothing Then
                    valori.Add(valore)
                    scriviinsert = scriviinsert & pos & ","
                    segni = segni & "?,"
                    scriviupdate = scriviupdate & virgola & "[" & pos & "]= ?"
                    virgola = ", "
                End If
            End If
        Loop Until linea Is Nothing
        sr.Close()
        scriviinsert = scriviinsert & "id) values(" & segni & "?)"
        scriviupdate = scriviupdate & " where id = ?"
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
        Dim cm As New OleDb.OleDbCommand(scriviinsert, cn)
        Dim cm1 As New OleDb.OleDbCommand(scriviupdate, cn)
        For Each v As String In valori
            cm.Parameters.AddWithValue("?", v)
            cm1.Parameters.AddWithValue("?", v)
        Next
        cm.Parameters.AddWithValue("?", ciclochiuso + 1)
        cm1.Parameters.AddWithValue("?", ciclochiuso + 1)
        Try
            cn.Open()
            righe = cm1.ExecuteNonQuery()
            If righe <> 1 Then cm.ExecuteNonQuery()
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
