' Adds to the sales form the step that turns the current sale into a fiscal receipt, plus checks
' on the health-card and amount fields. GeneraRicevutaFiscale first checks that Principale's
' invoicing menu item is enabled, then opens the InsRicevutaFiscale form inside Principale. It
' copies the customer, the payment method and the identifier into that form, and then replays each
' grid row through the receipt form's InserimentoRiga. The code typed or swiped into TextBox20 is
' checked by controlloCODFISC, which recomputes the check letter of a 16-character Italian tax
' code. The remaining handlers colour required fields red while they are empty and show a help
' list of expense-type codes.
Partial Public Class Vendita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaves without opening anything when Principale's invoicing menu item is disabled, which the
    ''' message treats as the accounting module being absent. Otherwise it fills InsRicevutaFiscale
    ''' one row at a time, so every field for a row must be set before InserimentoRiga is called for
    ''' that row.
    ''' </summary>
    Private Sub GeneraRicevutaFiscale()
        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" + vbCrLf + "Non si dispone del Modulo Contabilità!" + vbCrLf + "Impossibile generare la ricevuta fiscale.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Making the form an MDI child of Principale keeps the receipt window inside the main
        ' window. Both are used as default form instances, so any later call to this method works
        ' on the same InsRicevutaFiscale object.
        InsRicevutaFiscale.MdiParent = Principale
        InsRicevutaFiscale.Show()
        Dim i As Integer
        i = 0
        ' Loops until the receipt form reports itself visible, and only then writes to its
        ' controls. The two counter statements cancel each other, so each pass leaves i at 0.
        Do Until InsRicevutaFiscale.Visible = True
            i = i - 1
            i = i + 1
        Loop
        ' Unless CheckBox2 is ticked, the customer is carried over by position: the index chosen
        ' in ComboBox3 is applied to ComboBox1. This only picks the same customer if both lists
        ' hold the same items in the same order.
        If CheckBox2.Checked = False Then
            InsRicevutaFiscale.ComboBox1.SelectedIndex = ComboBox3.SelectedIndex
        End If
        ' If no payment radio button is checked, MezzoPag stays an empty string and ComboBox4 is
        ' cleared. If more than one were checked, the last test wins and Carta takes precedence.
        Dim MezzoPag As String
        MezzoPag = ""
        If RadioButton3.Checked = True Then
            MezzoPag = "Contanti"
        End If
        If RadioButton4.Checked = True Then
            MezzoPag = "Assegno"
        End If
        If RadioButton5.Checked = True Then
            MezzoPag = "Carta"
        End If

        InsRicevutaFiscale.ComboBox4.Text = MezzoPag
        InsRicevutaFiscale.RadioButton1.Checked = True

        InsRicevutaFiscale.TextBox23.Text = TextBox23.Text
        Dim h As Integer
        ' Reads columns 2, 4 and 8 of each grid row, so the grid's column order is a precondition.
        ' For each row it sets the VAT rate, the unit "n°" and TextBox10, then commits the row.
        For h = 0 To DataGridView1.RowCount - 1
            ' When IVAOK returns False for the rate in column 4, SalvaIVA is called with that rate
            ' before it is selected in ComboBox5.
            If IVAOK(DataGridView1.Item(4, h).Value) = False Then SalvaIVA(DataGridView1.Item(4, h).Value)
            InsRicevutaFiscale.ComboBox5.SelectedItem = DataGridView1.Item(4, h).Value
            InsRicevutaFiscale.ComboBox2.SelectedItem = "n°"
            InsRicevutaFiscale.TextBox10.Text = DataGridView1.Item(2, h).Value
            ' A non-empty column 8 is appended to TextBox11 in parentheses padded with spaces.
            ' Because it uses &=, it is added to whatever text TextBox11 already holds rather than
            ' replacing it.
            If DataGridView1.Item(8, h).Value <> "" Then InsRicevutaFiscale.TextBox11.Text &= " (" & DataGridView1.Item(8, h).Value & ") "
            InsRicevutaFiscale.InserimentoRiga()
        Next h
        InsRicevutaFiscale.TextBox23.Enabled = False
    End Sub

    ''' <summary>
    ''' Paints the field red while it is empty and white once it has any text, so a missing required
    ''' value is visible at a glance.
    ''' </summary>
    Private Sub TextBox23_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Reads the card swipe through an InputBox; pressing Cancel returns an empty string and clears
    ''' the field. Writing to TextBox20 fires TextBox20_TextChanged. For example, a 20-character
    ''' swipe first fires it with 20 characters, which are not checked, then again after the cut
    ''' with 16, which are checked.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox20.Text = InputBox("Strisciare la Tessera Sanitaria:", "Sistema Tessera Sanitaria")
        If TextBox20.Text.Length > 16 Then
            TextBox20.Text = TextBox20.Text.Substring(0, 16)
        End If
    End Sub

    ''' <summary>
    ''' Validates only when the text is exactly 16 characters, so partial typing raises no message.
    ''' A wrong code is reported but left in the field.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        If TextBox20.Text.Length = 16 Then
            If controlloCODFISC(TextBox20.Text) = False Then
                MsgBox("ATTENZIONE!!!" + vbCr + "Il Codice Fiscale inserito non è corretto.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the 16th character matches the check letter computed from the first 15. No
    ''' As clause is given, so the result is an Object holding a Boolean. The string needs at least
    ''' 16 characters, or Chars throws. Only the digits 0-9 and uppercase A-Z score: any other
    ''' character, including lowercase, adds nothing. Example: for "AAAAAAAAAAAAAAAI", the seven
    ''' characters at indexes 1 to 13 score 0 each and the eight at indexes 0 to 14 score 1 each.
    ''' That gives 8, and 8 mod 26 = 8 maps to I, so the result is True.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String)
        Dim i As Integer
        Dim CodControllo As Integer
        CodControllo = 0
        Dim SommaCaratteriDispariCF As Integer
        SommaCaratteriDispariCF = 0
        Dim SommaTotaleCF As Integer
        SommaTotaleCF = 0
        Dim Resto As Integer
        Resto = 0
        'CALCOLATORE CARATTERI DISPARI------------------------------------------------------------------------------------------------------------
        i = 1
        ' Visits indexes 1, 3, 5, 7, 9, 11 and 13, which are the 2nd, 4th, ... 14th characters. A
        ' digit scores its own value, A-J score 0-9 and K-Z score 10-25.
        Do While i <= 13
            Select Case stringa.Chars(i)
                Case "0"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 0
                Case "1"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 1
                Case "2"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 2
                Case "3"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 3
                Case "4"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 4
                Case "5"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 5
                Case "6"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 6
                Case "7"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 7
                Case "8"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 8
                Case "9"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 9
                Case "A"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 0
                Case "B"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 1
                Case "C"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 2
                Case "D"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 3
                Case "E"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 4
                Case "F"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 5
                Case "G"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 6
                Case "H"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 7
                Case "I"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 8
                Case "J"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 9
                Case "K"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 10
                Case "L"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 11
                Case "M"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 12
                Case "N"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 13
                Case "O"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 14
                Case "P"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 15
                Case "Q"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 16
                Case "R"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 17
                Case "S"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 18
                Case "T"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 19
                Case "U"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 20
                Case "V"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 21
                Case "W"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 22
                Case "X"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 23
                Case "Y"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 24
                Case "Z"
                    SommaCaratteriDispariCF = SommaCaratteriDispariCF + 25
            End Select
            ' Two increments per pass step to the next index of the same parity; the loop ends
            ' after index 13.
            i = i + 1
            i = i + 1
        Loop
        'CALCOLATORE CARATTERI PARI---------------------------------------------------------------------------------------------------------------
        i = 0
        ' Visits indexes 0, 2, ... 14, which are the 1st, 3rd, ... 15th characters, using a second
        ' table. In that table each digit scores the same as the letter in its position, so 0 and
        ' A both score 1 and 9 and J both score 21.
        Do While i <= 14
            Select Case stringa.Chars(i)
                Case "0"
                    CodControllo = CodControllo + 1
                Case "1"
                    CodControllo = CodControllo + 0
                Case "2"
                    CodControllo = CodControllo + 5
                Case "3"
                    CodControllo = CodControllo + 7
                Case "4"
                    CodControllo = CodControllo + 9
                Case "5"
                    CodControllo = CodControllo + 13
                Case "6"
                    CodControllo = CodControllo + 15
                Case "7"
                    CodControllo = CodControllo + 17
                Case "8"
                    CodControllo = CodControllo + 19
                Case "9"
                    CodControllo = CodControllo + 21
                Case "A"
                    CodControllo = CodControllo + 1
                Case "B"
                    CodControllo = CodControllo + 0
                Case "C"
                    CodControllo = CodControllo + 5
                Case "D"
                    CodControllo = CodControllo + 7
                Case "E"
                    CodControllo = CodControllo + 9
                Case "F"
                    CodControllo = CodControllo + 13
                Case "G"
                    CodControllo = CodControllo + 15
                Case "H"
                    CodControllo = CodControllo + 17
                Case "I"
                    CodControllo = CodControllo + 19
                Case "J"
                    CodControllo = CodControllo + 21
                Case "K"
                    CodControllo = CodControllo + 2
                Case "L"
                    CodControllo = CodControllo + 4
                Case "M"
                    CodControllo = CodControllo + 18
                Case "N"
                    CodControllo = CodControllo + 20
                Case "O"
                    CodControllo = CodControllo + 11
                Case "P"
                    CodControllo = CodControllo + 3
                Case "Q"
                    CodControllo = CodControllo + 6
                Case "R"
                    CodControllo = CodControllo + 8
                Case "S"
                    CodControllo = CodControllo + 12
                Case "T"
                    CodControllo = CodControllo + 14
                Case "U"
                    CodControllo = CodControllo + 16
                Case "V"
                    CodControllo = CodControllo + 10
                Case "W"
                    CodControllo = CodControllo + 22
                Case "X"
                    CodControllo = CodControllo + 25
                Case "Y"
                    CodControllo = CodControllo + 24
                Case "Z"
                    CodControllo = CodControllo + 23
            End Select
            i = i + 1
            i = i + 1
        Loop
        ' The two partial sums are independent, so the order of the two loops does not matter.
        SommaTotaleCF = SommaCaratteriDispariCF + CodControllo
        ' DivRem returns the quotient and writes the remainder into Resto by reference. Only the
        ' remainder is used. The sums can never be negative, so it lies between 0 and 25.
        Math.DivRem(SommaTotaleCF, 26, Resto)
        ' Remainder n maps to the nth letter counted from 0, so 0 needs A and 25 needs Z, compared
        ' with the character at index 15.
        Select Case Resto
            Case 0
                If stringa(15) = "A" Then
                    Return True
                Else
                    Return False
                End If

            Case 1
                If stringa(15) = "B" Then
                    Return True
                Else
                    Return False
                End If

            Case 2
                If stringa(15) = "C" Then
                    Return True
                Else
                    Return False
                End If

            Case 3
                If stringa(15) = "D" Then
                    Return True
                Else
                    Return False
                End If

            Case 4
                If stringa(15) = "E" Then
                    Return True
                Else
                    Return False
                End If

            Case 5
                If stringa(15) = "F" Then
                    Return True
                Else
                    Return False
                End If

            Case 6
                If stringa(15) = "G" Then
                    Return True
                Else
                    Return False
                End If

            Case 7
                If stringa(15) = "H" Then
                    Return True
                Else
                    Return False
                End If

            Case 8
                If stringa(15) = "I" Then
                    Return True
                Else
                    Return False
                End If

            Case 9
                If stringa(15) = "J" Then
                    Return True
                Else
                    Return False
                End If

            Case 10
                If stringa(15) = "K" Then
                    Return True
                Else
                    Return False
                End If

            Case 11
                If stringa(15) = "L" Then
                    Return True
                Else
                    Return False
                End If

            Case 12
                If stringa(15) = "M" Then
                    Return True
                Else
                    Return False
                End If

            Case 13
                If stringa(15) = "N" Then
                    Return True
                Else
                    Return False
                End If

            Case 14
                If stringa(15) = "O" Then
                    Return True
                Else
                    Return False
                End If

            Case 15
                If stringa(15) = "P" Then
                    Return True
                Else
                    Return False
                End If

            Case 16
                If stringa(15) = "Q" Then
                    Return True
                Else
                    Return False
                End If

            Case 17
                If stringa(15) = "R" Then
                    Return True
                Else
                    Return False
                End If

            Case 18
                If stringa(15) = "S" Then
                    Return True
                Else
                    Return False
                End If

            Case 19
                If stringa(15) = "T" Then
                    Return True
                Else
                    Return False
                End If

            Case 20
                If stringa(15) = "U" Then
                    Return True
                Else
                    Return False
                End If

            Case 21
                If stringa(15) = "V" Then
                    Return True
                Else
                    Return False
                End If

            Case 22
                If stringa(15) = "W" Then
                    Return True
                Else
                    Return False
                End If

            Case 23
                If stringa(15) = "X" Then
                    Return True
                Else
                    Return False
                End If

            Case 24
                If stringa(15) = "Y" Then
                    Return True
                Else
                    Return False
                End If

            Case 25
                If stringa(15) = "Z" Then
                    Return True
                Else
                    Return False
                End If

            ' Stays False for any remainder outside the 26 handled cases.
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Builds a help text listing the expense-type codes and what each covers, and shows it as an
    ''' information box.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim Messaggio As String
        Messaggio = ""
        Messaggio = "Il Campo assume i seguenti valori:" + vbCrLf + vbCrLf
        Messaggio += "TK= Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" + vbCrLf + vbCrLf
        Messaggio += "FC= Farmaco, anche omeopatico" + vbCrLf + vbCrLf
        Messaggio += "FV = Farmaco per uso veterinario" + vbCrLf + vbCrLf
        Messaggio += "SV= Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" + vbCrLf + vbCrLf
        Messaggio += "SP=Prestazioni Sanitarie" + vbCrLf + vbCrLf
        Messaggio += "AD= Acquisto o affitto di dispositivo medico CE" + vbCrLf + vbCrLf
        Messaggio += "AS= Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" + vbCrLf + vbCrLf
        Messaggio += "SR= Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." + vbCrLf + vbCrLf
        Messaggio += "CT= Cure Termali" + vbCrLf + vbCrLf
        Messaggio += "PI= protesica e integrativa" + vbCrLf + vbCrLf
        Messaggio += "IC= Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" + vbCrLf + vbCrLf
        Messaggio += "AA= Altre spese" + vbCrLf + vbCrLf
        MsgBox(Messaggio, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub

    ''' <summary>
    ''' Empties the field when IsNumeric rejects the text. The emptying fires this handler again
    ''' with an empty string, and that second pass turns the field red. Text that IsNumeric accepts,
    ''' including decimal and signed values, is kept.
    ''' </summary>
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        If IsNumeric(TextBox21.Text) = False Then
            TextBox21.Text = ""
        End If

        If TextBox21.Text = "" Then
            TextBox21.BackColor = Color.Red
        Else
            TextBox21.BackColor = Color.White
        End If
    End Sub

End Class
