
''' <summary>Form6, the question sheets of an action, through its own buttons and handlers.</summary>
Public Class Schede
    ''' <summary>Starts the program on a fresh evaluation (opened from Form8) holding action 1.</summary>
    Private Sub Nuova()
        ' Chiudi comes first, because a test may call Nuova several times and the forms of the
        ' previous pass must be disposed.
        Chiudi()
        Dim file = Prepara()
        ' Action 1 is written before Avvia, so the evaluation opens with the one action that Apri
        ' shows.
        Comando("Insert into 5(id,1) values(?,?)", 1, "Imballaggio").ExecuteNonQuery()
        Avvia(file)
    End Sub

    <Fact>
    Public Sub AvantiSalvaLaSchedaCheSiRiapreUguale()
        Esegui(Sub()
                   Nuova()
                   ' Apri clears Form6's default instance before showing it; Apri(6, 0) opens
                   ' sheet 6 outside methods mode.
                   Dim f = Apri(6, 0)
                   f.tb1(1).Text = "3"
                   f.cb1(4).SelectedIndex = 2
                   f.cp1(62).Checked = True
                   ' Avanti saves sheet 6 and moves formazioni to 7; the controls now belong to
                   ' sheet 7, and cp1(131) is named "Fp7-13-1".
                   f.Button1.PerformClick()
                   Assert.Equal(7, formazioni)
                   Assert.Equal("Fp7-13-1", f.cp1(131).Name)
                   ' Exactly one row for id 1 in table 6 shows that Avanti inserted the sheet
                   ' once.
                   Assert.Equal(1, CInt(Comando("SELECT COUNT(*) FROM 6 WHERE id = ?", 1).ExecuteScalar()))
                   ' Apri builds a new Form6, so the values checked below can only come from the
                   ' saved row.
                   f = Apri(6, 0)
                   Assert.Equal("3", f.tb1(1).Text)
                   Assert.Equal(2, f.cb1(4).SelectedIndex)
                   Assert.True(f.cp1(62).Checked)
                   ' Options 71 and 72 stay unchecked, so the saved choice for 62 did not reach
                   ' the other rows.
                   Assert.False(f.cp1(71).Checked Or f.cp1(72).Checked)
                   Chiudi()
               End Sub)
    End Sub

    <Fact>
    Public Sub NoAlTrainoSpegneLeRighe14a25ESiRicorda()
        Esegui(Sub()
                   Nuova()
                   Dim f = Apri(7, 0)
                   f.cp1(141).Checked = True
                   ' Option 141 is checked first; clicking 132 must then disable rows 14 to 25 and
                   ' clear 141.
                   f.cp1(132).PerformClick()
                   For r = 14 To 25
                       Assert.False(f.pp1(r).Enabled)
                   Next
                   Assert.False(f.cp1(141).Checked)
                   ' The choice is kept in two places: attiva(7, 13) reads 0, and table attiva
                   ' holds one row with sender "Fp7-13-2" and ind "713".
                   Assert.Equal(0, attiva(7, 13))
                   Assert.Equal(1, CInt(Comando("SELECT COUNT(*) FROM attiva WHERE sender = ? AND ind = ?", "Fp7-13-2", "713").ExecuteScalar()))
                   ' Saving and reopening must restore both the choice on 132 and the disabled
                   ' rows, of which row 20 is sampled.
                   f.Button1.PerformClick()
                   f = Apri(7, 0)
                   Assert.True(f.cp1(132).Checked)
                   Assert.False(f.pp1(20).Enabled)
                   Chiudi()
               End Sub)
    End Sub

    <Fact>
    Public Sub OcraLaFrequenzaSeguelaForzaESiSalva()
        Esegui(Sub()
                   Nuova()
                   ' Apri(14, 1) sets stosumetodi, which makes Button2 visible.
                   Dim f = Apri(14, 1)
                   Assert.True(f.Button2.Visible)
                   f.cb1(6).SelectedIndex = 2
                   ' cambiaval is called by hand with the combo as its sender, as the change
                   ' handler would be; choice 2 of cb1(6) gives cb1(7) five items, and item 2 is
                   ' "1% " with generale(84).
                   f.cambiaval(f.cb1(6), EventArgs.Empty)
                   Assert.Equal(5, f.cb1(7).Items.Count)
                   Assert.Equal("1% " & generale(84), f.cb1(7).Items(2))
                   f.ocb1(6).SelectedIndex = 4
                   ' Changing ocb1(6) to choice 4 rebuilds only ocb1(7), so its item 2 becomes
                   ' generale(86) while cb1(7) keeps its own list.
                   f.cambiaval(f.ocb1(6), EventArgs.Empty)
                   Assert.Equal(generale(86), f.ocb1(7).Items(2))
                   Assert.Equal("1% " & generale(84), f.cb1(7).Items(2))
                   f.cb1(7).SelectedIndex = 3
                   f.Button2.PerformClick()
                   ' Button2 saves and sets stosumetodi back to 0; on reopening, both cb1(7)'s
                   ' index and ocb1(7)'s rebuilt list come back.
                   Assert.Equal(0, stosumetodi)
                   f = Apri(14, 1)
                   Assert.Equal(3, f.cb1(7).SelectedIndex)
                   Assert.Equal(generale(86), f.ocb1(7).Items(2))
                   Chiudi()
               End Sub)
    End Sub

    <Fact>
    Public Sub IlLatoSinistroRipeteLeRisposteDelDestro()
        Esegui(Sub()
                   Nuova()
                   Dim f = Apri(14, 1)
                   f.cb1(1).SelectedIndex = 2
                   f.cb1(6).SelectedIndex = 4
                   f.cambiaval(f.cb1(6), EventArgs.Empty)
                   f.cb1(7).SelectedIndex = 1
                   f.cp1(173).Checked = True
                   ' Selecting TabPage2 raises a message box; the Yes answer makes the o-side
                   ' controls copy the answers given on the first side.
                   Rispondi(Function(m)
                                If m.GetType().Name <> "MessageBoxForm" Then Return False
                                m.Controls.OfType(Of Button)().First(Function(b) b.Text = "Yes").PerformClick()
                                Return True
                            End Function)
                   f.TabControl1.SelectedTab = f.TabPage2
                   Assert.Equal(2, f.ocb1(1).SelectedIndex)
                   Assert.Equal(1, f.ocb1(7).SelectedIndex)
                   ' Choice 4 of cb1(6) builds a list whose item 1 reads "1/3 " with generale(84),
                   ' unlike the "1% " list of choice 2.
                   Assert.Equal("1/3 " & generale(84), f.ocb1(7).Text)
                   Assert.True(f.ocp1(173).Checked)
                   Chiudi()
               End Sub)
    End Sub
    <Fact>
    Public Sub OcraSenzaIlFileDiUnaPaginaLoDice()
        Esegui(Sub()
                   ' Each pass calls Nuova, whose Prepara copies the language folder back, so only
                   ' the one page file deleted in that pass is missing; Apri must then raise
                   ' exactly one message.
                   For Each pagina In {14, 15, 16}
                       Nuova()
                       IO.File.Delete(FileLingua("f" & pagina & "-it.txt"))
                       Dim messaggi As New List(Of String)
                       Rispondi(ChiudiMessaggio(messaggi))
                       Apri(14, 1)
                       Assert.Single(messaggi)
                   Next
                   Chiudi()
               End Sub)
    End Sub

    ''' <summary>
    ''' Rows added to the complementary factors after the page was saved open empty, and every row
    ''' of that page highlights its question.
    ''' </summary>
    <Fact>
    Public Sub OcraRigheAggiunteDopoIlSalvataggioSiApronoVuoteEEvidenziano()
        Esegui(Sub()
                   Nuova()
                   ' The page is saved before rows a.8 and a.9 are added to f16-it.txt, so the
                   ' saved data holds no answers for them; "cb--sì--no" gives the combo its
                   ' options.
                   Apri(14, 1).Button2.PerformClick()
                   IO.File.AppendAllText(FileLingua("f16-it.txt"), "a.8;Nota;tb;;;0" & vbLf & "a.9;Scelta;cb--sì--no;;;0" & vbLf)
                   Dim f = Apri(14, 1)
                   ' The added rows open empty: a blank text box and a combo at index 0.
                   Assert.Equal({"", "0"}, {f.utb1(8).Text, CStr(f.ucb1(9).SelectedIndex)})
                   ' OnMouseHover is protected, so it is invoked through reflection; the second
                   ' dash-separated part of each row's Name gives the lb1 index whose label must
                   ' turn bold.
                   Dim passa = GetType(Control).GetMethod("OnMouseHover", BindingFlags.NonPublic Or BindingFlags.Instance)
                   For Each riga In New Control() {f.upp1(8), f.upp1(9), f.ulb1(1)}
                       passa.Invoke(riga, {EventArgs.Empty})
                       Assert.True(f.lb1(CInt(Split(riga.Name, "-")(1))).Font.Bold, riga.Name)
                   Next
                   Chiudi()
               End Sub)
    End Sub

    <Fact>
    Public Sub NioshUnSoloOperatoreSalvatoERiaperto()
        Esegui(Sub()
                   Nuova()
                   Dim f = Apri(18, 1)
                   ' After options 11 and 21, option 32 is checked by the form, tb1(4) is enabled
                   ' and tb1(9) is not.
                   f.cp1(11).PerformClick()
                   f.cp1(21).PerformClick()
                   Assert.True(f.cp1(32).Checked)
                   Assert.Equal({True, False}, {f.tb1(4).Enabled, f.tb1(9).Enabled})
                   f.tb1(4).Text = "12"
                   f.cb1(8).SelectedIndex = 1
                   f.Button1.PerformClick()
                   ' In methods mode, Button1 saves and closes Form6, leaving it disposed.
                   Assert.True(f.IsDisposed)
                   f = Apri(18, 1)
                   ' Index 1 of cb1(8) reads back as "145 cm"; after reopening, cb1(8) is enabled
                   ' and cb1(13) is not.
                   Assert.Equal({"12", "145 cm"}, {f.tb1(4).Text, f.cb1(8).Text})
                   Assert.Equal({True, False}, {f.cb1(8).Enabled, f.cb1(13).Enabled})
                   Chiudi()
               End Sub)
    End Sub
End Class
