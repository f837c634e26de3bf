' Builds one section of the form at runtime from a semicolon-separated text file chosen by the
' current language and the formazioni number, then calls creoelementiniosh1 to build the next
' section. Each line of the file describes either the window title (index 0) or one question: a
' label with a text box, a combo box, or a row of radio buttons. Each control is stored in the
' shared control arrays under its line's index. All controls go into a new FlowLayoutPanel,
' pp7(cicli), inside Panel3, and the help icon, highlighting and enable/disable handlers are wired
' as each control is created. cicli, formazioni, variabilelingua and the arrays are shared form
' state, so they must be set before the call.
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    Sub creoelementiniosh2()
        pp7(cicli) = New FlowLayoutPanel
        pp7(cicli).Parent = Panel3
        pp7(cicli).Size = New Size(902, 35)
        pp7(cicli).BorderStyle = BorderStyle.FixedSingle
        ' The name uses the same Fp<formazioni>- prefix as the input controls below, but with
        ' cicli instead of a line index.
        pp7(cicli).Name = String.Format("Fp" & formazioni & "-{0}", cicli)
        pp7(cicli).Left = 0
        Dim b, a, c, nomec, ecco, nomett As Object
        Dim codice, etichetta, nome, chiave As Object
        Dim d() As String
        Dim nro As Double
        Dim elemento As String
        Dim strm As IO.StreamReader
        d = New String(100) {}
        Try
            ' The path is AllUsersApplicationData\Lingua\<variabilelingua>\f<formazioni>-it.txt; a
            ' missing file throws here, strm stays Nothing, and the Catch only shows the message.
            strm = New IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
            ' ncontrolli4 counts the lines with an index above 0 in this file, and is reset for
            ' each section.
            ncontrolli4 = 0
            Do
                ' ReadLine returns Nothing at end of file; VB compares Nothing as equal to an
                ' empty string, so that last pass skips the body and Loop Until ends the loop.
                elemento = strm.ReadLine
                If elemento <> "" Then
                    ' Field 0 is name.index, field 1 the label text, field 2 the control type and
                    ' its options joined by --, and field 5 the help flag; a line with too few
                    ' fields throws into the Catch.
                    a = Split(elemento, ";")
                    codice = a(0)
                    nomec = Split(codice, ".")
                    nomett = nomec(0)
                    ' The first field must be "name.number", and the number is the index into
                    ' every control array. Without a dot, or with a non-numeric part, this throws
                    ' and the Catch shows the error and drops the rest of the section.
                    nro = nomec(1)
                    etichetta = a(1)
                    c = a(2)
                    nome = Split(c, "--")
                    ecco = 0
                    ' The first part split on -- is the control type (tb, cb or op) and the rest
                    ' are options, e.g. "cb--Yes--No" gives type cb with the options Yes and No.
                    For Each x In nome
                        If ecco = 0 Then
                            b = x
                        Else
                            d(ecco) = x
                        End If

                        ecco += 1
                    Next
                    ' Index 0 is reserved for the window title and creates no control.
                    If nro = 0 Then
                        Me.Text = (etichetta.ToString)
                    End If
                    If nro > 0 Then
                        ' A help flag of "0" leaves the icon blank with no click handler; any
                        ' other value loads help.png and wires eventoesteso.
                        sext(nro) = a(5)
                        ncontrolli4 += 1
                        ' Text box: the icon, label and box are added straight to the row panel
                        ' and flow left to right, so they share the row with the other tb lines.
                        If b = "tb" Then
                            pb(nro) = New PictureBox
                            pb(nro).Size = New Size(20, 20)
                            pb(nro).Parent = pp7(cicli)
                            If sext(nro) <> "0" Then
                                pb(nro).Load(Application.StartupPath & "/images/help.png")
                                pb(nro).Name = String.Format("p2-{0}", nro)
                                AddHandler pb(nro).Click, AddressOf eventoesteso
                            End If
                            lb1(nro) = New Label
                            ' Only the first entry gets the extra top margin of 10.
                            If nro = 1 Then
                                lb1(nro).Margin = New Padding(3, 10, 3, 3)
                            End If
                            lb1(nro).AutoSize = True
                            lb1(nro).Parent = pp7(cicli)
                            lb1(nro).Text = etichetta.ToString
                            lb1(nro).Name = String.Format("l-{0}", nro)
                            AddHandler lb1(nro).MouseHover, AddressOf evidenzia
                            tb1(nro) = New TextBox
                            tb1(nro).Parent = pp7(cicli)
                            tb1(nro).Margin = New Padding(3, 3, 3, 10)
                            tb1(nro).Name = String.Format("Fp" & formazioni & "-{0}", nro)
                            tb1(nro).Width = 200

                        End If
                        ' Combo box: each gets its own bordered 800 by 60 sub-panel, so its
                        ' fixed-width label sits beside the 200 wide list.
                        If b = "cb" Then
                            pp1(nro) = New FlowLayoutPanel
                            pp1(nro).Parent = pp7(cicli)
                            pp1(nro).Size = New Size(800, 60)
                            pp1(nro).BorderStyle = BorderStyle.FixedSingle
                            pp1(nro).Name = String.Format("Fp" & formazioni & "-{0}", nro)
                            AddHandler pp1(nro).MouseHover, AddressOf evidenzia
                            pb(nro) = New PictureBox
                            pb(nro).Size = New Size(20, 20)
                            pb(nro).Parent = pp1(nro)
                            If sext(nro) <> "0" Then
                                pb(nro).Load(Application.StartupPath & "/images/help.png")
                                pb(nro).Name = String.Format("p2-{0}", nro)
                                AddHandler pb(nro).Click, AddressOf eventoesteso
                            End If
                            lb1(nro) = New Label
                            If nro = 1 Then
                            End If
                            lb1(nro).AutoSize = True
                            lb1(nro).Parent = pp1(nro)

                            lb1(nro).Text = etichetta.ToString
                            lb1(nro).Name = String.Format("l-{0}", nro)
                            ' AutoSize is switched off after the text is set, so the label keeps
                            ' the fixed size set next and wraps long text.
                            lb1(nro).AutoSize = False
                            lb1(nro).Width = 350
                            lb1(nro).Height = 60

                            AddHandler lb1(nro).MouseHover, AddressOf evidenzia

                            cb1(nro) = New ComboBox
                            cb1(nro).Parent = pp1(nro)
                            cb1(nro).Margin = New Padding(3, 3, 3, 10)
                            cb1(nro).Name = String.Format("Fp" & formazioni & "-{0}", nro)

                            cb1(nro).Width = 200
                            ' Both handlers run when the user commits a choice, in the order they
                            ' are added: attivadisattiva first, then cambiaval.
                            AddHandler cb1(nro).SelectionChangeCommitted, AddressOf attivadisattiva
                            AddHandler cb1(nro).SelectionChangeCommitted, AddressOf cambiaval
                            AddHandler cb1(nro).MouseHover, AddressOf evidenzia
                            ' The type part takes slot 0 as a blank item, so index 0 means no
                            ' answer and option n sits at index n; "cb--Yes--No" gives the items
                            ' "", Yes and No.
                            ecco = 0
                            For Each x In nome
                                If ecco = 0 Then
                                    cb1(nro).Items.Add("")
                                Else
                                    cb1(nro).Items.Add(x)
                                End If

                                ecco += 1

                            Next
                        End If
                        ' Radio group: a 568 wide label followed by one 50 wide radio button per
                        ' option, all in the same sub-panel.
                        If b = "op" Then
                            pp1(nro) = New FlowLayoutPanel
                            pp1(nro).Parent = pp7(cicli)
                            pp1(nro).Size = New Size(800, 60)
                            pp1(nro).BorderStyle = BorderStyle.FixedSingle
                            pp1(nro).Name = String.Format("Fp" & formazioni & "-{0}", nro)
                            AddHandler pp1(nro).MouseHover, AddressOf evidenzia
                            pb(nro) = New PictureBox
                            pb(nro).Size = New Size(20, 20)
                            pb(nro).Parent = pp1(nro)
                            If sext(nro) <> "0" Then
                                pb(nro).Load(Application.StartupPath & "/images/help.png")
                                pb(nro).Name = String.Format("p2-{0}", nro)
                                AddHandler pb(nro).Click, AddressOf eventoesteso
                            End If
                            lb1(nro) = New Label
                            If nro = 1 Then
                            End If
                            lb1(nro).AutoSize = True
                            lb1(nro).Parent = pp1(nro)

                            lb1(nro).Text = etichetta.ToString
                            lb1(nro).Name = String.Format("l-{0}", nro)
                            lb1(nro).AutoSize = False
                            lb1(nro).Width = 568
                            lb1(nro).Height = 60

                            AddHandler lb1(nro).MouseHover, AddressOf evidenzia
                            ecco = 0
                            For Each x In nome
                                If ecco > 0 Then
                                    ' The key joins the index and the option number as text and
                                    ' then converts it: index 3 with option 2 gives "32", so the
                                    ' button is stored in cp1 at 32.
                                    chiave = CDbl(nro & ecco)
                                    cp1(chiave) = New RadioButton
                                    cp1(chiave).Parent = pp1(nro)
                                    cp1(chiave).Margin = New Padding(3, 3, 3, 10)
                                    ' Radio names add the option number, e.g. Fp<formazioni>-3-2,
                                    ' while text boxes, combo boxes and sub-panels use
                                    ' Fp<formazioni>-3.
                                    cp1(chiave).Name = String.Format(("Fp" & formazioni) & "-{0}-" & ecco, nro)

                                    cp1(chiave).Width = 50
                                    cp1(chiave).Text = x
                                    AddHandler cp1(chiave).MouseHover, AddressOf evidenzia

                                    ' Unlike combo boxes, radio buttons call only attivadisattiva
                                    ' and not cambiaval.
                                    AddHandler cp1(chiave).Click, AddressOf attivadisattiva
                                End If

                                ecco += 1

                            Next
                        End If

                    End If


                End If
            Loop Until elemento Is Nothing
            ' nro still holds the index of the last non-empty line, so a file ending at index 5
            ' gives a height of 350; a file with no lines leaves nro at 0 and the panel at zero
            ' height.
            pp7(cicli).Height = 70 * nro
            strm.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' strm is Nothing when the StreamReader constructor itself failed, hence the check.
            If strm IsNot Nothing Then strm.Close()
        End Try
        ' This runs after the Try whether or not the file loaded, so formazioni is set to 17 and
        ' the next section is built even when this one failed.
        formazioni = 17
        creoelementiniosh1()
    End Sub

End Class
