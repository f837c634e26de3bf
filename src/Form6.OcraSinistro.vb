' Builds, at run time, a scrollable page of labelled input rows from a text file in the shared
' application-data folder, picked by the current language and form number. Each non-empty line
' names a row number, a label, a control kind with its choices, and a help flag, and becomes a
' bordered row panel inside a new page panel hung on Panel3. The controls go into form-level
' arrays indexed by row number and get event handlers wired up. After the page is sized from the
' last row number read, caricalelementiocra is called to continue the work.
Imports System.IO

Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the field-definition file for the current formazioni and cicli values and turns each
    ''' line into a row of controls; returns early if the file cannot be opened.
    ''' </summary>
    Sub creoelementiocra2()

        ' Grows the page array to end at cicli while keeping earlier pages, so every call adds one
        ' page panel at index cicli.
        ReDim Preserve opp7(0 To cicli)
        opp7(cicli) = New FlowLayoutPanel
        opp7(cicli).Parent = Panel3
        opp7(cicli).Size = New Size(902, 400)
        opp7(cicli).BorderStyle = Windows.Forms.BorderStyle.None
        opp7(cicli).Name = (String.Format("Fp" & formazioni & "-{0}", cicli))
        opp7(cicli).Left = 0

        Dim etichetta, tipo, campotipo, var(0 To 100) As String
        Dim linea As String
        Dim dbt As Object
        Dim num As Integer
        Dim stream As StreamReader
        Try
            ' If the file cannot be opened, its message is shown and the method exits before any
            ' row is built, leaving only the empty page panel.
            stream = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        Try
            ' Closes the first reader and opens the same file again, so reading starts from a
            ' fresh reader; any error in this step is ignored.
            stream.Close()
            stream = New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Catch ex As Exception

        End Try

        ' Counts the rows built from this file; only lines with a row number above zero add to it.
        ncontrolli4 = 0
        Do
            linea = stream.ReadLine

            ' ReadLine returns Nothing at end of file, and VB treats Nothing as equal to "", so
            ' the final read skips this block and the loop then ends.
            If linea <> "" Then

                ' A line such as "x.3;Name;cb--Red--Blue;;;1" gives row number 3, label "Name",
                ' kind "cb" with choices Red and Blue, and help flag "1" from the sixth field.
                Dim campi() As String = Split(linea, ";")
                Dim param As Object = campi(0)
                Dim prima() As String = Split(param, ".")
                num = prima(1)

                etichetta = campi(1)
                campotipo = campi(2)
                ' The first "--" piece is the control kind, and later pieces are the choices,
                ' stored in var from index 1.
                Dim voci() As String = Split(campotipo, "--")
                dbt = 0

                For Each voce In voci
                    If dbt = 0 Then
                        tipo = voce
                    Else
                        var(dbt) = voce
                    End If
                    dbt = dbt + 1
                Next

                If num = 0 Then
                End If
                ' Row number 0 produces no controls.
                If num > 0 Then
                    ' osext keeps the help flag per row; "0" means the row gets no help icon.
                    osext(num) = campi(5)

                    ncontrolli4 += 1
                    ' Text-box row: a 3D-bordered panel, an optional help icon, a 550-wide label
                    ' and a 200-wide text box.
                    If tipo = "tb" Then
                        ReDim Preserve opp1(0 To num)
                        opp1(num) = New FlowLayoutPanel
                        opp1(num).Parent = opp7(cicli)
                        opp1(num).Size = New Size(800, 39)
                        opp1(num).BorderStyle = Windows.Forms.BorderStyle.Fixed3D
                        opp1(num).Name = (String.Format("Fp" & formazioni & "-{0}", num))

                        ReDim Preserve opb(0 To num)
                        opb(num) = New PictureBox
                        opb(num).Size = New Size(20, 20)
                        opb(num).Parent = opp1(num)
                        ' The icon box is always created to hold its place in the row, but it only
                        ' gets the image, a name and the click handler when the flag is not "0".
                        If osext(num) <> "0" Then
                            opb(num).Load(Application.StartupPath & "/images/help.png")
                            opb(num).Name = (String.Format("p" & formazioni & "-{0}", num))
                            AddHandler opb(num).Click, AddressOf eventoesteso
                        End If
                        ReDim Preserve olb1(0 To num)

                        olb1(num) = New Label
                        ' Only the first row's label gets an extra top margin of 10.
                        If num = 1 Then
                            olb1(num).Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
                        End If
                        olb1(num).AutoSize = True
                        olb1(num).Parent = opp1(num)
                        olb1(num).Text = etichetta.ToString
                        olb1(num).Name = (String.Format("l-{0}", num))

                        ' AutoSize is switched off after the text is set so that the fixed width
                        ' and height below take effect and long labels wrap.
                        olb1(num).AutoSize = False
                        olb1(num).Width = 550
                        olb1(num).Height = 60

                        ReDim Preserve otb1(0 To num)
                        otb1(num) = New TextBox
                        otb1(num).Parent = opp1(num)
                        otb1(num).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                        ' The text box gets the same name as its row panel, "Fp" plus formazioni
                        ' plus "-" plus the row number.
                        otb1(num).Name = (String.Format("Fp" & formazioni & "-{0}", num))
                        otb1(num).Width = 200

                    End If


                    ' Combo-box row: a taller, single-bordered panel, a 468-wide label and a
                    ' 280-wide drop-down.
                    If tipo = "cb" Then
                        ReDim Preserve opp1(0 To num)
                        opp1(num) = New FlowLayoutPanel
                        opp1(num).Parent = opp7(cicli)

                        opp1(num).FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
                        opp1(num).Size = New Size(800, 60)

                        opp1(num).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        opp1(num).Name = (String.Format("Fp" & formazioni & "-{0}", num))

                        ReDim Preserve opb(0 To num)
                        opb(num) = New PictureBox
                        opb(num).Size = New Size(20, 20)
                        opb(num).Parent = opp1(num)
                        If osext(num) <> "0" Then
                            opb(num).Load(Application.StartupPath & "/images/help.png")
                            opb(num).Name = (String.Format("p" & formazioni & "-{0}", num))
                            AddHandler opb(num).Click, AddressOf eventoesteso
                        End If

                        ReDim Preserve olb1(0 To num)

                        olb1(num) = New Label
                        If num = 1 Then
                        End If
                        olb1(num).AutoSize = True
                        olb1(num).Parent = opp1(num)
                        olb1(num).Text = etichetta.ToString
                        olb1(num).Name = (String.Format("l-{0}", num))
                        olb1(num).AutoSize = False
                        olb1(num).Width = 468
                        olb1(num).Height = 60

                        ReDim Preserve ocb1(0 To num)
                        ocb1(num) = New ComboBox()
                        ocb1(num).Parent = opp1(num)
                        ocb1(num).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                        ocb1(num).Name = (String.Format("Fp" & formazioni & "-{0}", num))
                        ocb1(num).Width = 280
                        ' Both handlers run when the user commits a choice, attivadisattiva first
                        ' and then cambiaval.
                        AddHandler ocb1(num).SelectionChangeCommitted, AddressOf attivadisattiva
                        AddHandler ocb1(num).SelectionChangeCommitted, AddressOf cambiaval
                        dbt = 0
                        For Each voce In voci
                            If dbt = 0 Then
                                ' The kind piece is replaced by an empty item, so item 0 is blank
                                ' and item k matches var(k); "cb--Red--Blue" gives "", "Red",
                                ' "Blue".
                                ocb1(num).Items.Add("")
                            Else
                                ocb1(num).Items.Add(voce)
                            End If
                            dbt = dbt + 1
                        Next

                    End If

                    ' Option row: one 50-wide radio button per choice after the kind, all in the
                    ' same row panel, so they form one exclusive group.
                    If tipo = "op" Then

                        ReDim Preserve opp1(0 To num)
                        opp1(num) = New FlowLayoutPanel
                        opp1(num).Parent = opp7(cicli)
                        opp1(num).Size = New Size(800, 39)
                        opp1(num).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        opp1(num).Name = (String.Format("Fp" & formazioni & "-{0}", num))

                        ReDim Preserve opb(0 To num)
                        opb(num) = New PictureBox
                        opb(num).Size = New Size(20, 20)
                        opb(num).Parent = opp1(num)
                        If osext(num) <> "0" Then
                            opb(num).Load(Application.StartupPath & "/images/help.png")
                            opb(num).Name = (String.Format("p" & formazioni & "-{0}", num))
                            AddHandler opb(num).Click, AddressOf eventoesteso
                        End If

                        ReDim Preserve olb1(0 To num)

                        olb1(num) = New Label
                        If num = 1 Then

                        End If
                        olb1(num).AutoSize = True
                        olb1(num).Parent = opp1(num)
                        olb1(num).Text = etichetta.ToString
                        olb1(num).Name = (String.Format("l-{0}", num))

                        olb1(num).AutoSize = False
                        olb1(num).Width = 468
                        olb1(num).Height = 60


                        dbt = 0

                        For Each voce In voci
                            If dbt > 0 Then

                                ' The key joins the row number and the choice index as digits and
                                ' converts the result, so row 4 choice 2 gives key 42.
                                Dim chiave As Object = CDbl(num & dbt)
                                ocp1(chiave) = New RadioButton
                                ocp1(chiave).Parent = opp1(num)
                                ocp1(chiave).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                                ' Each button's name adds the choice index to the row name, for
                                ' example "Fp5-4-2" for formazioni 5, row 4, choice 2.
                                ocp1(chiave).Name = (String.Format("Fp" & formazioni & "-{0}-" & dbt, num))
                                ocp1(chiave).Width = 50
                                ocp1(chiave).Text = voce
                                AddHandler ocp1(chiave).Click, AddressOf attivadisattiva
                            End If
                            dbt = dbt + 1
                        Next

                    End If

                End If

            End If
        Loop Until linea Is Nothing
        ' The page height comes from the row number on the last parsed line, not from the count of
        ' rows, so a file ending with row 7 gives 560 pixels.
        opp7(cicli).Height = 80 * num
        stream.Close()
        ' caricalelementiocra runs only after every row exists and the file is closed.
        caricalelementiocra()
    End Sub
End Class
