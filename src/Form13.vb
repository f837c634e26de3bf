''' <summary>
''' Language picker: lists the language folders under Lingua and writes the chosen code to
''' setuplingue.txt. The menus, the tree and Form8 then take the new texts through
''' MDIParent1.ricaricamidi.
''' </summary>
Public Class Form13

    Private Sub Form13_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        For Each cartella As String In My.Computer.FileSystem.GetDirectories(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua")
            ListBox1.Items.Add(My.Computer.FileSystem.GetName(cartella))
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With no language chosen the button does nothing, and the current language stays.
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        variabilelingua = ListBox1.SelectedItem.ToString
        System.IO.File.WriteAllText(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\setuplingue.txt", variabilelingua)
        Me.Close()
        MDIParent1.ricaricamidi()
    End Sub

End Class
