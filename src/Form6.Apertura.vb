' Form6 sets up its window and controls at start-up. richiamo18 sets formazioni, dacaricare and
' vengoda to 18 and comandapuls to 1, then calls singoli. Form6_Load takes button captions from
' the generale array and sizes the form from Panel7. It shows or hides buttons depending on
' stosumetodi, reads table 5 through a JET OLE DB connection to the file in nomefera, then builds
' controls with creoelementiocra1 or creoelementi.
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    Public Sub richiamo18()
        comandapuls = 1
        formazioni = 18
        dacaricare = 18
        vengoda = 18
        singoli()
    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Button1's caption depends on formazioni: 18 gives generale(79), 25 is caught by the
        ' later check and gives generale(3), and 10 gives generale(3).
        If (formazioni > 13) Then
            Button1.Text = generale(79)
            Label1.Text = ""
        Else
            Button1.Text = generale(3)
        End If
        If (formazioni > 22) Then
            Button1.Text = generale(3)
        End If
        Label1.Text = generale(130)
        Button3.Text = generale(117)
        Button2.Text = generale(79)
        Button4.Text = generale(119)
        Button5.Text = generale(120)
        Button6.Text = generale(121)
        Button7.Text = generale(122)
        Button9.Text = generale(111)
        Button8.Text = generale(124)
        Button10.Text = generale(110)
        Button3.BackColor = Color.Orange
        Dim c As OleDb.OleDbDataReader
        Dim y
        Dim com3 As OleDb.OleDbCommand
        Dim conn
        conn = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
        Dim objConnee As New OleDb.OleDbConnection(conn)
        ' The form is 50 pixels wider than Panel7, and its height reaches 150 pixels past Panel7's
        ' top.
        Me.Width = Panel7.Width + 50
        Me.Height = Panel7.Top + 150
        Me.Top = 5
        Me.Left = 2
        ' When stosumetodi is 1, only Button10 is shown among Button3 to Button10. Any other value
        ' shows Button3 to Button9 and hides Button10.
        If (stosumetodi = 1) Then
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False
            Button7.Visible = False
            Button8.Visible = False
            Button9.Visible = False
            Button10.Visible = True
        Else
            Button3.Visible = True
            Button4.Visible = True
            Button5.Visible = True
            Button6.Visible = True
            Button7.Visible = True
            Button8.Visible = True
            Button9.Visible = True
            Button9.Visible = True
            Button10.Visible = False
        End If
        objConnee.Open()
        com3 = New OleDb.OleDbCommand("SELECT * FROM 5 order by id asc", objConnee)
        c = com3.ExecuteReader()
        y = 0
        Do While c.Read
        Loop
        objConnee.Close()

        If azionecorrente <> 1 Then
        End If
        ' When stosumetodi is 1 and formazioni is 14, TabControl1 replaces TabControl2 and Panel1,
        ' creoelementiocra1 builds the controls, and Button2 replaces Button1. Any other
        ' stosumetodi value sets vengoda to 6 before calling creoelementi.
        If stosumetodi = 1 Then
            If (formazioni = 14) Then
                TabControl1.Left = 2
                TabControl1.Top = 12
                TabControl1.Visible = True
                TabControl2.Visible = False
                Panel1.Visible = False

                creoelementiocra1()
                Button1.Visible = False
                Button2.Visible = True
            Else
                creoelementi()
            End If
        Else
            vengoda = 6
            creoelementi()
        End If
        ' Panel1 is placed at (0,12) after every branch, at the same top as TabControl1.
        Panel1.Left = 0
        Panel1.Top = 12
    End Sub
End Class
