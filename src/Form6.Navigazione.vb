' Drives navigation between numbered screens: Button9 steps back one screen, Button10 moves on to
' Form9, and Button11/Button12 jump straight to screens 13 and 12. The shared fields formazioni
' and dacaricare are always set before singoli() is called, and vengoda is set only after it
' returns. A tab selection can trigger a partial save.
Partial Public Class Form6
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The highlight is applied before the decrement, so it marks the screen being left. Values 7
    ''' to 11 map to Button3 to Button7, and Button8 is only ever reset.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Button3.BackColor = Color.LemonChiffon
        Button4.BackColor = Color.LemonChiffon
        Button5.BackColor = Color.LemonChiffon
        Button6.BackColor = Color.LemonChiffon
        Button7.BackColor = Color.LemonChiffon
        Button8.BackColor = Color.LemonChiffon
        'colora l'attuale
        If formazioni = 7 Then
            Button3.BackColor = Color.Orange
        End If
        If formazioni = 8 Then
            Button4.BackColor = Color.Orange
        End If
        If formazioni = 9 Then
            Button5.BackColor = Color.Orange
        End If
        If formazioni = 10 Then
            Button6.BackColor = Color.Orange
        End If
        If formazioni = 11 Then
            Button7.BackColor = Color.Orange
        End If

        'PULSANTE PRECEDENTE
        If formazioni = 6 Or dacaricare = 6 Then Exit Sub
        ' When comandapuls is 1, the step starts from dacaricare; for example, 9 becomes 8.
        ' Otherwise it starts from formazioni, and comandapuls is then set to 1. Landing on 7
        ' calls riprendiattiva().
        If comandapuls = 1 Then
            dacaricare = dacaricare - 1
            formazioni = dacaricare
            Call singoli()
            vengoda = dacaricare
        Else
            dacaricare = formazioni - 1
            formazioni = dacaricare
            Call singoli()
            vengoda = dacaricare
            comandapuls = 1
            If formazioni = 7 Then
                riprendiattiva()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stops Form5's timer, shows Form9 as an MDI child placed 50 pixels right of Panel1, then
    ''' closes this form.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        'PULSANTE SUCCESSIVO
        stosumetodi = 0
        Form5.Timer2.Stop()

        Form9.MdiParent = MDIParent1
        Form9.Show()
        Form9.Left = MDIParent1.Panel1.Width + 50
        Form9.TreeView1.ExpandAll()
        Me.Close()

        Exit Sub
    End Sub


    Private Sub Panel7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting comandapuls to 1 makes a later Button9 click step back from dacaricare.
        comandapuls = 1
        Button1.Visible = True
        Button2.Visible = False

        formazioni = 13
        dacaricare = 13
        Call singoli()
        vengoda = 13
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        comandapuls = 1
        Button1.Visible = True
        Button2.Visible = False

        formazioni = 12
        dacaricare = 12
        Call singoli()
        vengoda = 12
    End Sub


    Private Sub TabControl1_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        'dopo l'inserimento delle risposte pongo in salva tutto
        If riapertura = 0 Then
            If TabControl1.SelectedTab.Text = "Attività ripetute con il lato sinistro" Then
                If MsgBox("Ripetere le risposte per date per il lato destro?", MsgBoxStyle.YesNo) = vbYes Then
                    salvaparziale()
                End If
            End If
            Exit Sub
        Else
            riapertura = 0
        End If
    End Sub

    Private Sub TabControl1_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.TabIndexChanged
    End Sub

End Class
