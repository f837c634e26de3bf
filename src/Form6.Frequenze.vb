Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills one force-frequency dropdown from the choice index indiceca. ca has the form
    ''' "prefix-n". Only the prefixes Fp14 (cb1, right side) and Fp15 (ocb1, left side) with n of
    ''' 7, 9, 11, 13 or 15 are handled, and n is also the slot refilled. So that array must hold
    ''' filled entries up to index 15 before this runs. Any other ca leaves every list as it was.
    ''' </summary>
    Public Sub cambiaval1(ByVal ca As String, ByVal indiceca As Integer)
        ' A value with no "-" gives a one-element array, so ar(0) is the whole string and no
        ' branch below matches it.
        Dim ar As String() = Split(ca, "-")
        ' Fp14 and Fp15 refill the same slots of cb1 and ocb1 with the same lists. A change to one
        ' group's options must be repeated in the other to keep them alike.
        If ar(0) = "Fp14" Then
            ' Example: "Fp14-7" with indiceca 4 turns cb1(7) into the blank entry plus four
            ' shares of time.
            If ca = "Fp14-7" Then
                ' Indices 2 and 3 (near-maximal, intense force) get the short frequencies and 4
                ' (moderate force) the shares of time. 0 and 1 (no choice, no force) get
                ' only the blank entry. Any other index keeps the current items.
                If indiceca = 3 Or indiceca = 2 Then
                    ' Clearing first stops repeated calls from piling up duplicate entries. It
                    ' also drops the current selection, so a frequency must be chosen again after
                    ' the force changes.
                    cb1(7).Items.Clear()
                    ' The blank entry is always item 0, so picking it means no frequency. The real
                    ' options start at item 1.
                    cb1(7).Items.Add("")
                    ' Fixed numbers and percentages sit between texts from generale, so only the
                    ' words follow the active language.
                    cb1(7).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    cb1(7).Items.Add("1% " & generale(84))
                    cb1(7).Items.Add("5% " & generale(84))
                    cb1(7).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                ' The shares of time are as many as the short frequencies: five items
                ' counting the blank one.
                If indiceca = 4 Then
                    cb1(7).Items.Clear()
                    cb1(7).Items.Add("")
                    cb1(7).Items.Add("1/3 " & generale(84))
                    cb1(7).Items.Add(generale(86))
                    cb1(7).Items.Add(generale(87))
                    cb1(7).Items.Add(generale(88))
                End If
                ' These choices allow no frequency, so the list is left holding only the blank
                ' entry.
                If indiceca = 0 Or indiceca = 1 Then
                    cb1(7).Items.Clear()
                    cb1(7).Items.Add("")
                End If
            End If
            If ca = "Fp14-9" Then
                If indiceca = 3 Or indiceca = 2 Then
                    cb1(9).Items.Clear()
                    cb1(9).Items.Add("")
                    cb1(9).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    cb1(9).Items.Add("1% " & generale(84))
                    cb1(9).Items.Add("5% " & generale(84))
                    cb1(9).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    cb1(9).Items.Clear()
                    cb1(9).Items.Add("")
                    cb1(9).Items.Add("1/3 " & generale(84))
                    cb1(9).Items.Add(generale(86))
                    cb1(9).Items.Add(generale(87))
                    cb1(9).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    cb1(9).Items.Clear()
                    cb1(9).Items.Add("")
                End If
            End If
            If ca = "Fp14-11" Then
                ' Here 3 and 2 are tested in separate blocks, but both fill the same list as the
                ' combined test in the other slots.
                If indiceca = 3 Then
                    cb1(11).Items.Clear()
                    cb1(11).Items.Add("")
                    cb1(11).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    cb1(11).Items.Add("1% " & generale(84))
                    cb1(11).Items.Add("5% " & generale(84))
                    cb1(11).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 2 Then
                    cb1(11).Items.Clear()
                    cb1(11).Items.Add("")
                    cb1(11).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    cb1(11).Items.Add("1% " & generale(84))
                    cb1(11).Items.Add("5% " & generale(84))
                    cb1(11).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    cb1(11).Items.Clear()
                    cb1(11).Items.Add("")
                    cb1(11).Items.Add("1/3 " & generale(84))
                    cb1(11).Items.Add(generale(86))
                    cb1(11).Items.Add(generale(87))
                    cb1(11).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    cb1(11).Items.Clear()
                    cb1(11).Items.Add("")
                End If
            End If
            If ca = "Fp14-13" Then
                If indiceca = 3 Or indiceca = 2 Then
                    cb1(13).Items.Clear()
                    cb1(13).Items.Add("")
                    cb1(13).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    cb1(13).Items.Add("1% " & generale(84))
                    cb1(13).Items.Add("5% " & generale(84))
                    cb1(13).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    cb1(13).Items.Clear()
                    cb1(13).Items.Add("")
                    cb1(13).Items.Add("1/3 " & generale(84))
                    cb1(13).Items.Add(generale(86))
                    cb1(13).Items.Add(generale(87))
                    cb1(13).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    cb1(13).Items.Clear()
                    cb1(13).Items.Add("")
                End If
            End If
            If ca = "Fp14-15" Then
                If indiceca = 3 Or indiceca = 2 Then
                    cb1(15).Items.Clear()
                    cb1(15).Items.Add("")
                    cb1(15).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    cb1(15).Items.Add("1% " & generale(84))
                    cb1(15).Items.Add("5% " & generale(84))
                    cb1(15).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    cb1(15).Items.Clear()
                    cb1(15).Items.Add("")
                    cb1(15).Items.Add("1/3 " & generale(84))
                    cb1(15).Items.Add(generale(86))
                    cb1(15).Items.Add(generale(87))
                    cb1(15).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    cb1(15).Items.Clear()
                    cb1(15).Items.Add("")
                End If
            End If
        End If
        ' Same scheme as the Fp14 group above, applied to the Fp15 values of the left side (ocb1).
        If ar(0) = "Fp15" Then
            If ca = "Fp15-7" Then
                ' Same index rules as for Fp14: 2 and 3 short frequencies, 4 shares of time, 0 and 1 blank
                ' only.
                If indiceca = 3 Or indiceca = 2 Then
                    ocb1(7).Items.Clear()
                    ocb1(7).Items.Add("")
                    ocb1(7).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    ocb1(7).Items.Add("1% " & generale(84))
                    ocb1(7).Items.Add("5% " & generale(84))
                    ocb1(7).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    ocb1(7).Items.Clear()
                    ocb1(7).Items.Add("")
                    ocb1(7).Items.Add("1/3 " & generale(84))
                    ocb1(7).Items.Add(generale(86))
                    ocb1(7).Items.Add(generale(87))
                    ocb1(7).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    ocb1(7).Items.Clear()
                    ocb1(7).Items.Add("")
                End If
            End If
            If ca = "Fp15-9" Then
                If indiceca = 3 Or indiceca = 2 Then
                    ocb1(9).Items.Clear()
                    ocb1(9).Items.Add("")
                    ocb1(9).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    ocb1(9).Items.Add("1% " & generale(84))
                    ocb1(9).Items.Add("5% " & generale(84))
                    ocb1(9).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    ocb1(9).Items.Clear()
                    ocb1(9).Items.Add("")
                    ocb1(9).Items.Add("1/3 " & generale(84))
                    ocb1(9).Items.Add(generale(86))
                    ocb1(9).Items.Add(generale(87))
                    ocb1(9).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    ocb1(9).Items.Clear()
                    ocb1(9).Items.Add("")
                End If
            End If
            If ca = "Fp15-11" Then
                If indiceca = 3 Or indiceca = 2 Then
                    ocb1(11).Items.Clear()
                    ocb1(11).Items.Add("")
                    ocb1(11).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    ocb1(11).Items.Add("1% " & generale(84))
                    ocb1(11).Items.Add("5% " & generale(84))
                    ocb1(11).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    ocb1(11).Items.Clear()
                    ocb1(11).Items.Add("")
                    ocb1(11).Items.Add("1/3 " & generale(84))
                    ocb1(11).Items.Add(generale(86))
                    ocb1(11).Items.Add(generale(87))
                    ocb1(11).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    ocb1(11).Items.Clear()
                    ocb1(11).Items.Add("")
                End If
            End If
            If ca = "Fp15-13" Then
                If indiceca = 3 Or indiceca = 2 Then
                    ocb1(13).Items.Clear()
                    ocb1(13).Items.Add("")
                    ocb1(13).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    ocb1(13).Items.Add("1% " & generale(84))
                    ocb1(13).Items.Add("5% " & generale(84))
                    ocb1(13).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    ocb1(13).Items.Clear()
                    ocb1(13).Items.Add("")
                    ocb1(13).Items.Add("1/3 " & generale(84))
                    ocb1(13).Items.Add(generale(86))
                    ocb1(13).Items.Add(generale(87))
                    ocb1(13).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    ocb1(13).Items.Clear()
                    ocb1(13).Items.Add("")
                End If
            End If
            If ca = "Fp15-15" Then
                If indiceca = 3 Or indiceca = 2 Then
                    ocb1(15).Items.Clear()
                    ocb1(15).Items.Add("")
                    ocb1(15).Items.Add("2 " & generale(83) & " 10 " & generale(81))
                    ocb1(15).Items.Add("1% " & generale(84))
                    ocb1(15).Items.Add("5% " & generale(84))
                    ocb1(15).Items.Add(generale(85) & " 10% " & generale(84))
                End If
                If indiceca = 4 Then
                    ocb1(15).Items.Clear()
                    ocb1(15).Items.Add("")
                    ocb1(15).Items.Add("1/3 " & generale(84))
                    ocb1(15).Items.Add(generale(86))
                    ocb1(15).Items.Add(generale(87))
                    ocb1(15).Items.Add(generale(88))
                End If
                If indiceca = 0 Or indiceca = 1 Then
                    ocb1(15).Items.Clear()
                    ocb1(15).Items.Add("")
                End If
            End If

        End If

    End Sub

End Class
