Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a hint dialog for the clicked control, based on its late-bound Name, so the sender
    ''' must expose a Name containing at least one "-". Each If tests the whole name on its own, so
    ''' only a listed name loads an image. Whatever the name, Form10 then shows the label text and
    ''' opens modally, and this call blocks until Form10 is closed.
    ''' </summary>
    Public Sub eventoesteso(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Hide the picture first, so an image left over from an earlier click is not shown for a
        ' name with no image of its own.
        Form10.PictureBox1.Visible = False

        If (sender.name = "p19-4") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/estensione_polso.gif")
        End If
        If (sender.name = "p19-5") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/flessione_polso.gif")
        End If

        If (sender.name = "p19-6") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/deviazione_ulnare.gif")
        End If

        ' These two names match but do nothing, so they reach the dialog with the picture hidden
        ' and only the label filled in.
        If (sender.name = "p10-15") Then
        End If
        If (sender.name = "p10-16") Then
        End If


        If (sender.name = "p22-17") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/3a.gif")
        End If

        ' The p14 and p15 families map suffixes 17, 18, 19 and 20 to the same four images; p22-17
        ' shares the image used for suffix 17.
        If (sender.name = "p14-17") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/3a.gif")
        End If
        If (sender.name = "p14-18") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/2a.gif")
        End If
        If (sender.name = "p14-19") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/p2.gif")
        End If
        If (sender.name = "p14-20") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/d1.gif")
        End If
        If (sender.name = "p15-17") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/3a.gif")
        End If
        If (sender.name = "p15-18") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/2a.gif")
        End If
        If (sender.name = "p15-19") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/p2.gif")
        End If
        If (sender.name = "p15-20") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/d1.gif")
        End If
        ' For example, "p17-3" splits into "p17" and "3". Every p17 name therefore shows the same
        ' image whatever its suffix, and the second piece picks the label text below.
        Dim pezzetti = Split(sender.name, "-")
        If (pezzetti(0) = "p17") Then
            Form10.PictureBox1.Visible = True
            Form10.PictureBox1.Load(Application.StartupPath + "/images/niosh.jpg")
        End If
        Form10.Text = "ERAuf Suggerimenti"
        Form10.Label1.Visible = True
        ' The key passed to sext is the text after the first "-", e.g. "18" for "p14-18".
        Form10.Label1.Text = sext(pezzetti(1))
        Form10.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handles the choice controls named "Fp&lt;group&gt;-&lt;item&gt;-&lt;choice&gt;". Most
    ''' branches call salvaattiva with the sender name, ciclochiuso, "-" and formazioni joined to
    ''' the item. For groups 7 and 8, choice 1 enables a block of pp1 rows and choice 2 disables
    ''' them and clears their cp1 entries. For group 18, the choices swap list options or switch
    ''' between two field groups.
    ''' </summary>
    Public Sub attivadisattiva(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim pezzetti = Split(sender.name, "-")

        If (sender.name = "Fp7-13-1") Then

            ' Here pezzetti(1) is "13", so the last argument is formazioni followed by "13".
            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))
            ' numero7 is 28 when enabled and 16 when disabled; the difference of 12 equals the
            ' rows 14 to 25 switched below.
            numero7 = 28
            lmattivo(ciclochiuso) = 1

            For t As Integer = 14 To 25

                pp1(t).Enabled = True
            Next
            ' pezzetti(1) is a string and converts implicitly to the index 13 here.
            attiva(7, pezzetti(1)) = 1
        End If


        If (sender.name = "Fp7-13-2") Then
            numero7 = 16


            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))

            Dim campo

            ' cp1 keys are strings built from the row and a suffix, e.g. t = 14 gives "142" and
            ' "141". Both are cleared before the row is disabled, so no stale answer stays on a
            ' disabled row.
            For t As Integer = 14 To 25
                campo = CStr(t) + "2"
                cp1(campo).Checked = False

                campo = CStr(t) + "1"
                cp1(campo).Checked = False
                pp1(t).Enabled = False
            Next

            attiva(7, pezzetti(1)) = 0
        End If

        If (sender.name = "Fp8-8-1") Then

            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))
            ' numero8 is 16 when enabled and 11 when disabled; the difference of 5 equals rows 9
            ' to 13.
            numero8 = 16
            For t As Integer = 9 To 13

                pp1(t).Enabled = True
            Next
            attiva(8, pezzetti(1)) = 1
        End If


        If (sender.name = "Fp8-8-2") Then
            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))

            numero8 = 11
            Dim campo
            For t As Integer = 9 To 13
                campo = CStr(t) + "2"
                cp1(campo).Checked = False

                campo = CStr(t) + "1"
                cp1(campo).Checked = False
                pp1(t).Enabled = False
            Next
            attiva(8, pezzetti(1)) = 0
        End If

        ' The item choices only swap the option sets of cb1(8) and cb1(13). They call no
        ' salvaattiva and leave numero18 alone.
        If (sender.name = "Fp18-1-1") Then
            Dim cb1appo
            Dim cb1appox
            ' Selections are saved before Clear and restored afterwards. Both sets have four
            ' entries with a blank first, so an index carries over to the matching position: index
            ' 2, "95 cm", becomes "90 cm".
            cb1appo = cb1(8).SelectedIndex
            cb1appox = cb1(13).SelectedIndex

            cb1(13).Items.Clear()
            cb1(13).Items.Add("")
            cb1(13).Items.Add("145 cm")
            cb1(13).Items.Add("95 cm")
            cb1(13).Items.Add("65 cm")


            cb1(8).Items.Clear()
            cb1(8).Items.Add("")
            cb1(8).Items.Add("145 cm")
            cb1(8).Items.Add("95 cm")
            cb1(8).Items.Add("65 cm")

            cb1(8).SelectedIndex = cb1appo
            cb1(13).SelectedIndex = cb1appox

        End If
        If (sender.name = "Fp18-1-2") Then

            Dim cb1appo
            Dim cb1appox
            cb1appo = cb1(8).SelectedIndex
            cb1appox = cb1(13).SelectedIndex
            cb1(13).Items.Clear()
            cb1(13).Items.Add("")
            cb1(13).Items.Add("135 cm")
            cb1(13).Items.Add("90 cm")
            cb1(13).Items.Add("60 cm")


            cb1(8).Items.Clear()
            cb1(8).Items.Add("")
            cb1(8).Items.Add("135 cm")
            cb1(8).Items.Add("90 cm")
            cb1(8).Items.Add("60 cm")
            cb1(8).SelectedIndex = cb1appo
            cb1(13).SelectedIndex = cb1appox
        End If

        ' Fp18-2 and Fp18-3 each choose between fields 4 to 8 and fields 9 to 13. Fp18-2-1 and
        ' Fp18-3-2 enable the first group, and the other two enable the second. Each branch also
        ' checks its own cp1 entry: 32, 31, 22 or 21.
        If (sender.name = "Fp18-2-1") Then
            numero18 = 8
            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))

            ' When ricarica is 0, fields 9 and 10 are emptied; when it is 1, their values are
            ' kept. No other field text is touched.
            If (ricarica = 1) Then
            End If
            If (ricarica = 0) Then
                tb1(9).Text = ""
                tb1(10).Text = ""
            End If
            cp1(32).Checked = True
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

        End If
        If (sender.name = "Fp18-2-2") Then
            numero18 = 8
            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))
            If (ricarica = 0) Then
                tb1(9).Text = ""
                tb1(10).Text = ""
            End If
            cp1(31).Checked = True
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


        End If

        If (sender.name = "Fp18-3-1") Then
            numero18 = 8
            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))
            If (ricarica = 0) Then
                tb1(9).Text = ""
                tb1(10).Text = ""
            End If
            cp1(22).Checked = True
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


        End If
        If (sender.name = "Fp18-3-2") Then
            numero18 = 8
            salvaattiva(sender.name, ciclochiuso, "-", formazioni & pezzetti(1))
            If (ricarica = 0) Then
                tb1(9).Text = ""
                tb1(10).Text = ""
            End If
            cp1(21).Checked = True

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
        End If
    End Sub
    ''' <summary>
    ''' Bolds the lb1 entry whose index is the text after the "-" in the sender name, after setting
    ''' entries 1 to ncontrolli4 back to regular.
    ''' </summary>
    Public Sub evidenzia(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pezzetti = Split(sender.name, "-")
        Dim ida

        ' Static locals are created on the first call and reused after that, so no new Font is
        ' made on each call.
        Static grassetto As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Static normale As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)


        For i As Integer = 1 To ncontrolli4
            ' A failure on any single entry is swallowed, so the loop always covers the whole
            ' range.
            Try
                lb1(i).Font = normale
            Catch ex As Exception
            End Try

        Next

        ' CDbl turns "5" into 5; a second piece that is not numeric throws here.
        ida = CDbl(pezzetti(1))
        lb1(ida).Font = grassetto
    End Sub

    ''' <summary>
    ''' Salva e chiudi of the OCRA pages: saves the right side, the left side and the
    ''' complementary factors to tables 14, 15 and 16, then goes back to Form9 as Annulla does.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' All three saves finish before Button10's handler runs. It is called directly with
        ' Button10 as the sender.
        salvascheda(14, tb1, cb1, cp1)
        salvascheda(15, otb1, ocb1, ocp1)
        salvascheda(16, utb1, ucb1, ucp1)
        Button10_Click(Button10, e)
    End Sub

    ''' <summary>
    ''' The handler is wired to Panel1.Paint but draws nothing, so the panel keeps its default
    ''' painting.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles Panel1.Paint


    End Sub


    ''' <summary>
    ''' It has no Handles clause and an empty body, so it runs only if attached with AddHandler and
    ''' then does nothing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
