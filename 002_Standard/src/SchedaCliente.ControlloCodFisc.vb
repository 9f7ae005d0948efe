' Checks an Italian codice fiscale typed into TextBox7 and, when it is valid, fills
' DateTimePicker1 with the birth date read from it. It also brings decimal amounts in two grids
' and four text boxes to a comma separator, two decimals and an explicit sign. The fiscal code
' path is TextBox7_TextChanged, then controlloCODFISC for the check character, then calcoladati,
' which runs only when that check passes. The grid helpers read TastoADDdx and TastoADDsx to
' decide which cell to change, and the four Leave handlers repeat the same padding and sign test
' inline. Edits in those text boxes set NuovaLACAperta to 1, and Button32 clears it after saving
' and reloading.
Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form


    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

        ' The check runs only when exactly 16 characters are present, which controlloCODFISC and
        ' calcoladati both need because they index up to position 15; shorter text typed so far
        ' produces no message.
        If TextBox7.Text.Length = 16 Then

            ' A failed check only warns, and the date picker keeps whatever value it already had.
            If controlloCODFISC(TextBox7.Text) = True Then

                calcoladati(TextBox7.Text)

            Else
                MsgBox("ATTENZIONE!!!" & Chr(13) & "Il Codice Fiscale inserito non è corretto.", MsgBoxStyle.Exclamation)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads birth data from fixed positions of a code already accepted by controlloCODFISC:
    ''' characters 6-7 hold the two-digit year, 8 the month letter and 9-10 the day.
    ''' </summary>
    Private Sub calcoladati(ByVal stringa As String)

        ' For 'AAABBB85T52C000X' the year is 85 and the raw day field is 52.
        Dim iAnno As Integer = Int(stringa.Substring(6, 2))
        Dim iGiorno As Integer = Int(stringa.Substring(9, 2))
        Dim iMese As Integer
        ' Day fields of 40 or more are reduced by 40, so 52 becomes 12, while a field of 10 stays
        ' 10.
        If iGiorno > 39 Then iGiorno = iGiorno - 40

        ' Only the twelve letters listed map to a month, so 'T' gives 12; any other letter leaves
        ' iMese at 0.
        Dim sMese As String = stringa.Substring(8, 1)
        Select Case sMese
            Case "A"
                iMese = 1
            Case "B"
                iMese = 2
            Case "C"
                iMese = 3
            Case "D"
                iMese = 4
            Case "E"
                iMese = 5
            Case "H"
                iMese = 6
            Case "L"
                iMese = 7
            Case "M"
                iMese = 8
            Case "P"
                iMese = 9
            Case "R"
                iMese = 10
            Case "S"
                iMese = 11
            Case "T"
                iMese = 12
        End Select

        ' The day/month/year string is turned into a Date by Visual Basic's implicit conversion. A
        ' month of 0 or an impossible date such as 31/4 throws and lands in the Catch, which shows
        ' a warning. With the example above the string is '12/12/85'.
        Try
            DateTimePicker1.Value = iGiorno & "/" & iMese & "/" & iAnno
        Catch ex As Exception
            MsgBox("Verificare il Codice Fiscale.", MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when character 15 equals the check letter computed from characters 0 to 14
    ''' with the value tables of the codice fiscale check rule; it assumes at least 16 characters.
    ''' Having no declared type, it returns an Object holding a Boolean, which the caller compares
    ''' with True.
    ''' </summary>
    Function controlloCODFISC(ByVal stringa As String)

        Dim PariTOTALE As Integer = 0
        Dim DispariTOTALE As Integer = 0
        Dim SOMMATOTALE As Integer = 0
        Dim ControlloCF As Integer = 0

        ' Odd zero-based indices 1, 3 ... 13 (seven characters) use the plain table, where digits
        ' count their own value and letters A to Z count 0 to 25, so 'K' adds 10. A character that
        ' matches no Case adds nothing.
        For i = 1 To 13 Step 2
            Select Case stringa.Chars(i)

                Case "0"
                    PariTOTALE += 0
                Case "1"
                    PariTOTALE += 1
                Case "2"
                    PariTOTALE += 2
                Case "3"
                    PariTOTALE += 3
                Case "4"
                    PariTOTALE += 4
                Case "5"
                    PariTOTALE += 5
                Case "6"
                    PariTOTALE += 6
                Case "7"
                    PariTOTALE += 7
                Case "8"
                    PariTOTALE += 8
                Case "9"
                    PariTOTALE += 9

                Case "A"
                    PariTOTALE += 0
                Case "B"
                    PariTOTALE += 1
                Case "C"
                    PariTOTALE += 2
                Case "D"
                    PariTOTALE += 3
                Case "E"
                    PariTOTALE += 4
                Case "F"
                    PariTOTALE += 5
                Case "G"
                    PariTOTALE += 6
                Case "H"
                    PariTOTALE += 7
                Case "I"
                    PariTOTALE += 8
                Case "J"
                    PariTOTALE += 9
                Case "K"
                    PariTOTALE += 10
                Case "L"
                    PariTOTALE += 11
                Case "M"
                    PariTOTALE += 12
                Case "N"
                    PariTOTALE += 13
                Case "O"
                    PariTOTALE += 14
                Case "P"
                    PariTOTALE += 15
                Case "Q"
                    PariTOTALE += 16
                Case "R"
                    PariTOTALE += 17
                Case "S"
                    PariTOTALE += 18
                Case "T"
                    PariTOTALE += 19
                Case "U"
                    PariTOTALE += 20
                Case "V"
                    PariTOTALE += 21
                Case "W"
                    PariTOTALE += 22
                Case "X"
                    PariTOTALE += 23
                Case "Y"
                    PariTOTALE += 24
                Case "Z"
                    PariTOTALE += 25
            End Select
        Next i

        ' Even zero-based indices 0, 2 ... 14 (eight characters) use a separate irregular table in
        ' which each digit and the letter at the same place in A to J share a value: both '2' and
        ' 'C' add 5, and both '1' and 'B' add 0.
        For ii = 0 To 14 Step 2

            Select Case stringa.Chars(ii)
                Case "0"
                    DispariTOTALE = DispariTOTALE + 1
                Case "1"
                    DispariTOTALE = DispariTOTALE
                Case "2"
                    DispariTOTALE = DispariTOTALE + 5
                Case "3"
                    DispariTOTALE = DispariTOTALE + 7
                Case "4"
                    DispariTOTALE = DispariTOTALE + 9
                Case "5"
                    DispariTOTALE = DispariTOTALE + 13
                Case "6"
                    DispariTOTALE = DispariTOTALE + 15
                Case "7"
                    DispariTOTALE = DispariTOTALE + 17
                Case "8"
                    DispariTOTALE = DispariTOTALE + 19
                Case "9"
                    DispariTOTALE = DispariTOTALE + 21

                Case "A"
                    DispariTOTALE = DispariTOTALE + 1
                Case "B"
                    DispariTOTALE = DispariTOTALE + 0
                Case "C"
                    DispariTOTALE = DispariTOTALE + 5
                Case "D"
                    DispariTOTALE = DispariTOTALE + 7
                Case "E"
                    DispariTOTALE = DispariTOTALE + 9
                Case "F"
                    DispariTOTALE = DispariTOTALE + 13
                Case "G"
                    DispariTOTALE = DispariTOTALE + 15
                Case "H"
                    DispariTOTALE = DispariTOTALE + 17
                Case "I"
                    DispariTOTALE = DispariTOTALE + 19
                Case "J"
                    DispariTOTALE = DispariTOTALE + 21
                Case "K"
                    DispariTOTALE = DispariTOTALE + 2
                Case "L"
                    DispariTOTALE = DispariTOTALE + 4
                Case "M"
                    DispariTOTALE = DispariTOTALE + 18
                Case "N"
                    DispariTOTALE = DispariTOTALE + 20
                Case "O"
                    DispariTOTALE = DispariTOTALE + 11
                Case "P"
                    DispariTOTALE = DispariTOTALE + 3
                Case "Q"
                    DispariTOTALE = DispariTOTALE + 6
                Case "R"
                    DispariTOTALE = DispariTOTALE + 8
                Case "S"
                    DispariTOTALE = DispariTOTALE + 12
                Case "T"
                    DispariTOTALE = DispariTOTALE + 14
                Case "U"
                    DispariTOTALE = DispariTOTALE + 16
                Case "V"
                    DispariTOTALE = DispariTOTALE + 10
                Case "W"
                    DispariTOTALE = DispariTOTALE + 22
                Case "X"
                    DispariTOTALE = DispariTOTALE + 25
                Case "Y"
                    DispariTOTALE = DispariTOTALE + 24
                Case "Z"
                    DispariTOTALE = DispariTOTALE + 23

            End Select
        Next ii

        SOMMATOTALE = PariTOTALE + DispariTOTALE
        ' DivRem stores the remainder of the sum divided by 26 in ControlloCF; a total of 100
        ' gives 100 - 3*26 = 22.
        Math.DivRem(SOMMATOTALE, 26, ControlloCF)
        ' Each remainder from 0 to 25 expects the letter at that place in A to Z at index 15, so
        ' 22 requires 'W' and 0 requires 'A'.
        Select Case ControlloCF
            Case 0
                If stringa(15) = "A" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 1
                If stringa(15) = "B" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 2
                If stringa(15) = "C" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 3
                If stringa(15) = "D" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 4
                If stringa(15) = "E" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 5
                If stringa(15) = "F" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 6
                If stringa(15) = "G" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 7
                If stringa(15) = "H" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 8
                If stringa(15) = "I" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 9
                If stringa(15) = "J" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 10
                If stringa(15) = "K" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 11
                If stringa(15) = "L" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 12
                If stringa(15) = "M" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 13
                If stringa(15) = "N" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 14
                If stringa(15) = "O" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 15
                If stringa(15) = "P" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 16
                If stringa(15) = "Q" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 17
                If stringa(15) = "R" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 18
                If stringa(15) = "S" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 19
                If stringa(15) = "T" Then
                    Return (True)
                Else
                    Return (False)
                End If

            Case 20
                If stringa(15) = "U" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 21
                If stringa(15) = "V" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 22
                If stringa(15) = "W" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 23
                If stringa(15) = "X" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 24
                If stringa(15) = "Y" Then
                    Return (True)
                Else
                    Return (False)
                End If


            Case 25
                If stringa(15) = "Z" Then
                    Return (True)
                Else
                    Return (False)
                End If

            Case Else
                Return (False)

        End Select

    End Function

    ''' <summary>
    ''' Maps character codes 97 to 122 (a to z) to their upper-case codes by subtracting 32, so 98
    ''' becomes 66; any other code is returned unchanged. IIf evaluates both branches and returns an
    ''' Object.
    ''' </summary>
    Function Maius(ByVal KeyAscii As Integer)
        Return IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
    End Function

    ''' <summary>
    ''' Plays the click sound, then closes _21punti before setting Principale as its MDI parent and
    ''' showing it, so each click goes through a close before the show.
    ''' </summary>
    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        Principale.Audio("Click")
        _21punti.Close()
        _21punti.MdiParent = Principale
        _21punti.Show()
    End Sub

    ''' <summary>
    ''' Pads the value of the current DataGridView1 cell to two decimals with a comma separator and
    ''' writes the result back into the same cell; column 2 is left untouched.
    ''' </summary>
    Private Sub controlloGrigliaD()

        Dim stringa As String = ""
        Dim colonna, Riga As Integer
        colonna = DataGridView1.CurrentCell.OwningColumn.Index
        Riga = DataGridView1.CurrentCell.OwningRow.Index
        ' When TastoADDdx is 1 the cursor position is ignored and the cell at column 0, row 2 is
        ' processed instead.
        If TastoADDdx = 1 Then colonna = 0 : Riga = 2

        If colonna <> 2 Then

            ' Dots become commas first, so '3.5' is handled like '3,5'.
            Dim vale As String = DataGridView1(colonna, Riga).Value.ToString.Replace(".", ",")
            ' With exactly one comma, one digit after it gets '0' ('3,5' becomes '3,50'), no digit
            ' gets '00' ('3,' becomes '3,00'), and two or more digits get nothing ('3,50' and
            ' '3,125' stay as they are).
            If UBound(Split(vale, ",")) = 1 Then
                If vale.LastIndexOf(",") = vale.Length - 2 Then
                    stringa = "0"
                ElseIf vale.LastIndexOf(",") = vale.Length - 1 Then
                    stringa = "00"
                Else
                    stringa = ""
                End If
            Else
                ' No comma, or more than one, appends ',00': '7' becomes '7,00' and '1,2,3'
                ' becomes '1,2,3,00'.
                stringa = ",00"
            End If

            DataGridView1(colonna, Riga).Value = vale & stringa
        End If


    End Sub

    ''' <summary>
    ''' Applies the padding of controlloGrigliaD to DataGridView2, where TastoADDsx = 1 forces
    ''' column 0, row 2.
    ''' </summary>
    Private Sub controlloGrigliaS()

        Dim stringa As String = ""
        Dim colonna, Riga As Integer
        colonna = DataGridView2.CurrentCell.OwningColumn.Index
        Riga = DataGridView2.CurrentCell.OwningRow.Index
        If TastoADDsx = 1 Then colonna = 0 : Riga = 2

        If colonna <> 2 Then

            Dim vale As String = DataGridView2(colonna, Riga).Value.ToString.Replace(".", ",")
            If UBound(Split(vale, ",")) = 1 Then
                If vale.LastIndexOf(",") = vale.Length - 2 Then
                    stringa = "0"
                ElseIf vale.LastIndexOf(",") = vale.Length - 1 Then
                    stringa = "00"
                Else
                    stringa = ""
                End If
            Else
                stringa = ",00"
            End If

            DataGridView2(colonna, Riga).Value = vale & stringa
        End If

    End Sub

    ''' <summary>
    ''' Prefixes '+' to the current DataGridView1 value in columns 0 and 1 when it has no leading
    ''' sign, so '2,50' becomes '+2,50'. TastoADDdx = 1 redirects to column 0, row 2, as in
    ''' controlloGrigliaD.
    ''' </summary>
    Private Sub controlloSEGNOD()

        Dim colonna, Riga As Integer
        colonna = DataGridView1.CurrentCell.OwningColumn.Index
        Riga = DataGridView1.CurrentCell.OwningRow.Index
        If TastoADDdx = 1 Then colonna = 0 : Riga = 2

        If colonna < 2 Then
            ' The empty Then branch leaves values starting with '+' or '-' alone, and exactly
            ' '0,00' too; only the Else writes to the cell.
            If DataGridView1(colonna, Riga).Value.ToString.Substring(0, 1) = "+" Or DataGridView1(colonna, Riga).Value.ToString.Substring(0, 1) = "-" Or _
            DataGridView1(colonna, Riga).Value.ToString = "0,00" Then

            Else
                DataGridView1(colonna, Riga).Value = "+" & DataGridView1(colonna, Riga).Value
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the sign rule of controlloSEGNOD to DataGridView2, using TastoADDsx for the
    ''' redirect.
    ''' </summary>
    Private Sub controlloSEGNOS()

        Dim colonna, Riga As Integer
        colonna = DataGridView2.CurrentCell.OwningColumn.Index
        Riga = DataGridView2.CurrentCell.OwningRow.Index
        If TastoADDsx = 1 Then colonna = 0 : Riga = 2

        If colonna < 2 Then
            If DataGridView2(colonna, Riga).Value.ToString.Substring(0, 1) = "+" Or DataGridView2(colonna, Riga).Value.ToString.Substring(0, 1) = "-" Or _
            DataGridView2(colonna, Riga).Value.ToString = "0,00" Then

            Else
                DataGridView2(colonna, Riga).Value = "+" & DataGridView2(colonna, Riga).Value
            End If
        End If

    End Sub

    ''' <summary>
    ''' On leaving the box the text is rewritten in place: dots become commas, anything IsNumeric
    ''' rejects is replaced by '0,00', and decimals are padded by the rules of controlloGrigliaD, so
    ''' '4.5' becomes '4,50'.
    ''' </summary>
    Private Sub TextBox69_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox69.Leave

        TextBox69.Text = TextBox69.Text.Replace(".", ",")
        Dim add As String = ""
        ' Text replaced with '0,00' also passes the sign test below, because '0,00' is accepted
        ' without a sign.
        If Not IsNumeric(TextBox69.Text) Then TextBox69.Text = "0,00"
        Dim vale As String = TextBox69.Text
        If UBound(Split(vale, ",")) = 1 Then
            If vale.LastIndexOf(",") = vale.Length - 2 Then
                add = "0"
            ElseIf vale.LastIndexOf(",") = vale.Length - 1 Then
                add = "00"
            Else
                add = ""
            End If
        Else
            add = ",00"
        End If
        TextBox69.Text = vale & add

        ' No '+' is added here, unlike controlloSEGNOD: an unsigned value such as '4,50' stays as
        ' typed and only raises a warning, and focus still moves on because Leave cannot be
        ' cancelled.
        If TextBox69.Text.Substring(0, 1) = "+" Or TextBox69.Text.Substring(0, 1) = "-" Or _
        TextBox69.Text = "0,00" Then
            'ok
        Else
            MsgBox("Valore sprovvisto di segno!", MsgBoxStyle.Exclamation)
            Return
        End If

    End Sub

    ''' <summary>
    ''' Any edit sets NuovaLACAperta to 1, including a rewrite by the Leave handler that changes the
    ''' text; Button32_Click sets it back to 0 after saving.
    ''' </summary>
    Private Sub TextBox69_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox69.TextChanged
        NuovaLACAperta = 1
    End Sub

    ''' <summary>
    ''' Applies the normalisation and sign warning of TextBox69_Leave to TextBox68.
    ''' </summary>
    Private Sub TextBox68_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox68.Leave

        TextBox68.Text = TextBox68.Text.Replace(".", ",")
        Dim add As String = ""
        If Not IsNumeric(TextBox68.Text) Then TextBox68.Text = "0,00"
        Dim vale As String = TextBox68.Text
        If UBound(Split(vale, ",")) = 1 Then
            If vale.LastIndexOf(",") = vale.Length - 2 Then
                add = "0"
            ElseIf vale.LastIndexOf(",") = vale.Length - 1 Then
                add = "00"
            Else
                add = ""
            End If
        Else
            add = ",00"
        End If
        TextBox68.Text = vale & add

        If TextBox68.Text.Substring(0, 1) = "+" Or TextBox68.Text.Substring(0, 1) = "-" Or _
       TextBox68.Text = "0,00" Then
            'ok
        Else
            MsgBox("Valore sprovvisto di segno!", MsgBoxStyle.Exclamation)
            Return
        End If

    End Sub

    ''' <summary>
    ''' Marks pending edits exactly as TextBox69_TextChanged does.
    ''' </summary>
    Private Sub TextBox68_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox68.TextChanged
        NuovaLACAperta = 1
    End Sub

    ''' <summary>
    ''' Applies the normalisation and sign warning of TextBox69_Leave to TextBox58.
    ''' </summary>
    Private Sub TextBox58_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox58.Leave

        TextBox58.Text = TextBox58.Text.Replace(".", ",")
        Dim add As String = ""
        If Not IsNumeric(TextBox58.Text) Then TextBox58.Text = "0,00"
        Dim vale As String = TextBox58.Text
        If UBound(Split(vale, ",")) = 1 Then
            If vale.LastIndexOf(",") = vale.Length - 2 Then
                add = "0"
            ElseIf vale.LastIndexOf(",") = vale.Length - 1 Then
                add = "00"
            Else
                add = ""
            End If
        Else
            add = ",00"
        End If
        TextBox58.Text = vale & add

        If TextBox58.Text.Substring(0, 1) = "+" Or TextBox58.Text.Substring(0, 1) = "-" Or _
       TextBox58.Text = "0,00" Then
            'ok
        Else
            MsgBox("Valore sprovvisto di segno!", MsgBoxStyle.Exclamation)
            Return
        End If

    End Sub

    ''' <summary>
    ''' Marks pending edits exactly as TextBox69_TextChanged does.
    ''' </summary>
    Private Sub TextBox58_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox58.TextChanged
        NuovaLACAperta = 1
    End Sub

    ''' <summary>
    ''' Applies the normalisation and sign warning of TextBox69_Leave to TextBox57.
    ''' </summary>
    Private Sub TextBox57_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox57.Leave

        TextBox57.Text = TextBox57.Text.Replace(".", ",")
        Dim add As String = ""
        If Not IsNumeric(TextBox57.Text) Then TextBox57.Text = "0,00"
        Dim vale As String = TextBox57.Text
        If UBound(Split(vale, ",")) = 1 Then
            If vale.LastIndexOf(",") = vale.Length - 2 Then
                add = "0"
            ElseIf vale.LastIndexOf(",") = vale.Length - 1 Then
                add = "00"
            Else
                add = ""
            End If
        Else
            add = ",00"
        End If
        TextBox57.Text = vale & add

        If TextBox57.Text.Substring(0, 1) = "+" Or TextBox57.Text.Substring(0, 1) = "-" Or _
       TextBox57.Text = "0,00" Then
            'ok
        Else
            MsgBox("Valore sprovvisto di segno!", MsgBoxStyle.Exclamation)
            Return
        End If

    End Sub

    ''' <summary>
    ''' Marks pending edits exactly as TextBox69_TextChanged does.
    ''' </summary>
    Private Sub TextBox57_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox57.TextChanged
        NuovaLACAperta = 1
    End Sub

    ''' <summary>
    ''' Plays the insert sound, then saves, possibly synchronises and reloads; salvanuovelentine
    ''' runs before riempilentine, so the reload reads what was just saved.
    ''' </summary>
    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        Principale.Audio("Insert")
        salvanuovelentine()
        ' Synchronisation through SincronizzaAOL for the current ID runs only when Principale's
        ' ToolStripStatusLabel2 reads exactly 'Rete On Line ON'; any other text skips it without a
        ' message.
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then SincronizzaAOL.ModClienteAOL(ID)
        riempilentine()
        ' Because the reset comes after riempilentine, any TextChanged event raised during the
        ' reload is also cleared.
        NuovaLACAperta = 0
    End Sub

End Class
