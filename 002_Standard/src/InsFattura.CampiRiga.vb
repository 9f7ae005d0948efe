' Handles entry of a single invoice line on the InsFattura form. Key filters and Leave handlers
' keep the quantity (TextBox10), price (TextBox12) and TextBox14 boxes to digits with at most one
' comma. Every change to a line field recomputes whether Button5 may be pressed. riempiMisura and
' riempiPagamento fill ComboBox2 and ComboBox4 from the Misura and Pagamento tables through
' objConnection, opening it only if it is closed and closing it again on exit or on error. Button5
' runs InserimentoRiga, which can tag the line text from ComboBox8 and then calls numerofattura,
' inserisciriga and aggiornatotali before sistemadecimali pads the new row and the totals to two
' decimals.
Imports System.Data
Imports System.Data.OleDb
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label

    ''' <summary>
    ''' Swallowing every typed character makes ComboBox3 selection-only, so its value changes by
    ''' picking an item, which is what ComboBox3_SelectedIndexChanged reacts to.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as ComboBox3: typed characters are discarded, so ComboBox2 only takes values from its
    ''' list, which riempiMisura fills.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

    End Sub

    ''' <summary>
    ''' Of the handlers here, only ComboBox1_SelectedIndexChanged enables Button3.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' A ComboBox1 pick reloads data through riempidaticlienti, and Button6 is enabled only when
    ''' DataGridView1 already has rows and ComboBox4, filled from the Pagamento table, has a value.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        Call riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggling CheckBox1 reruns the same reload as a ComboBox1 change but leaves Button3 and
    ''' Button6 as they are.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Call riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of Misura. A COUNT(*) query runs first and sets how
    ''' many rows are read; with zero rows the second query is skipped and the list stays empty.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler
        ComboBox2.Items.Clear()
        ' objConnection is used by riempiPagamento as well, so it is opened only if closed and is
        ' closed again before the sub returns.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim numero As Integer
        Dim indice As String
        Dim request As OleDbCommand
        Dim reader As OleDbDataReader
        indice = "SELECT count(*) FROM Misura "
        request = New OleDbCommand(indice, objConnection)
        reader = request.ExecuteReader
        reader.Read()
        ' reader(0) holds the single COUNT(*) value, and that reader is closed before the second
        ' command runs on the same connection.
        numero = CInt(reader(0))
        reader.Close()
        If numero > 0 Then
            indice = "SELECT Nome FROM Misura "
            Dim request1 As OleDbCommand = New OleDbCommand(indice, objConnection)
            Dim reader1 As OleDbDataReader = request1.ExecuteReader
            Dim j As Integer
            ' The loop does not check what Read returns, so the number of items added comes from
            ' the count query, not from the second reader.
            For j = 0 To numero - 1
                reader1.Read()
                ComboBox2.Items.Add(reader1(0))
            Next
            reader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Any failure above jumps here. The connection is closed if it is in any state other than Closed,
' then the error is shown and appended to Error.log in the application folder.
ErrorHandler:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        ' Err.Number <> Nothing compares against 0, the Integer default, so the message and the
        ' log line are written only for a real error number.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString _
                & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileError As String = Application.StartupPath & "\Error.log"
            ' AppendAllText creates Error.log on first use and adds one line per error; hours and
            ' minutes are not zero-padded, so 9:05 is written as 9:5.
            System.IO.File.AppendAllText(fileError, (System.DateTime.Now.Day).ToString & "/" & (Date.Now.Month).ToString & "/" & (System.DateTime.Now.Year).ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & CStr(Err.Erl()) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' There are no errors, so proceed.
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as riempiMisura, filling ComboBox4 from the Nome column of Pagamento; a
    ''' non-empty ComboBox4 is one of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim numero As Integer
        Dim indice As String
        Dim request As OleDbCommand
        Dim reader As OleDbDataReader
        indice = "SELECT count(*) FROM Pagamento "
        request = New OleDbCommand(indice, objConnection)
        reader = request.ExecuteReader
        reader.Read()
        numero = CInt(reader(0))
        reader.Close()
        If numero > 0 Then
            indice = "SELECT Nome FROM Pagamento "
            Dim request1 As OleDbCommand = New OleDbCommand(indice, objConnection)
            Dim reader1 As OleDbDataReader = request1.ExecuteReader
            Dim j As Integer
            For j = 0 To numero - 1
                reader1.Read()
                ComboBox4.Items.Add(reader1(0))
            Next
            reader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ErrorHandler:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString _
                & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileError As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(fileError, (System.DateTime.Now.Day).ToString & "/" & (Date.Now.Month).ToString & "/" & (System.DateTime.Now.Year).ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & CStr(Err.Erl()) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' There are no errors, so proceed.
        End If
    End Sub
    ''' <summary>
    ''' Quantity box: only digits, Backspace (8) and the comma (44) get through, so no minus sign
    ''' can be typed.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rejects a quantity with more than one comma: Split of '1,2,3' gives three parts, UBound 2,
    ''' so the box is cleared and a message shown, while '1,5' gives UBound 1 and is kept.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim parti() As String
        Dim contaparti As Integer
        parti = Split(TextBox10.Text, ",")
        contaparti = UBound(parti)
        If contaparti > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub


    ''' <summary>
    ''' Recomputes whether Button5, which runs InserimentoRiga, may be used. With On Error Resume
    ''' Next a failed CDbl skips its assignment, so an empty or malformed box leaves its variable at
    ''' 0. Button5 is enabled only when all six fields are filled and TextBox14 does not exceed
    ''' price times quantity, or that product is negative. For example, price 10,00 and quantity 2
    ''' give 20, so TextBox14 = 15 enables it and 25 disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

        Dim totalemerce As Double
        Dim totale As Double
        On Error Resume Next
        ' CDbl follows the current culture, so comma text such as '10,50' reads as 10.5 where the
        ' comma is the decimal separator.
        totalemerce = (CDbl(TextBox14.Text) * 1)
        totale = (CDbl(TextBox12.Text) * 1) * CDbl((TextBox10.Text))
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If totalemerce <= totale Or totale < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox11_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
        End If
    End Sub

    ''' <summary>
    ''' Same Button5 rule as TextBox10_TextChanged, rerun here because TextBox11 must also be
    ''' non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        Dim totalemerce As Double
        Dim totale As Double
        On Error Resume Next
        totalemerce = (CDbl(TextBox14.Text) * 1)
        totale = (CDbl(TextBox12.Text) * 1) * CDbl((TextBox10.Text))
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If totalemerce <= totale Or totale < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Price box: the minus sign (45) is accepted only while the box is empty, so it can only be
    ''' the first character. A negative price makes the product negative, and the Button5 rule then
    ''' enables the button whatever TextBox14 holds.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty or '0' becomes the '0,00' placeholder, and text with more than one comma is reset to
    ''' '0,00' with a message.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Or TextBox12.Text = "0" Then TextBox12.Text = "0,00"
        Dim parti() As String
        Dim contaparti As Integer
        parti = Split(TextBox12.Text, ",")
        contaparti = UBound(parti)
        If contaparti > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the '0,00' placeholder, so typing starts from an empty box, which also
    ''' allows a leading minus sign again.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' Besides the Button5 rule, Button4 is enabled when a price is present and ComboBox3 holds a
    ''' value other than 'Esente'.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        Dim totalemerce As Double
        Dim totale As Double
        On Error Resume Next
        totalemerce = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            totalemerce = CDbl(TextBox14.Text)
        End If
        totale = CDbl(TextBox12.Text) * 1 * CDbl((TextBox10.Text))
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If totalemerce <= totale Or totale < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox14 accepts digits, Backspace and comma only; unlike the price box, it never accepts a
    ''' minus sign.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder and single-comma check as the price box, except that a typed '0' is kept
    ''' rather than turned into '0,00'.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim parti() As String
        Dim contaparti As Integer
        parti = Split(TextBox14.Text, ",")
        contaparti = UBound(parti)
        If contaparti > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        Dim totalemerce As Double
        Dim totale As Double
        On Error Resume Next
        totalemerce = (CDbl(TextBox14.Text) * 1)
        totale = (CDbl(TextBox12.Text) * 1) * CDbl((TextBox10.Text))
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If totalemerce <= totale Or totale < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' Button9 is enabled only for a TextBox14 value above 0 and below 100.01. So 100 enables
        ' it, while 100,01, 0,00 or an unparsable box (read as 0) disable it.
        If totalemerce > 0 And totalemerce < 100.01 Then
            Button9.Enabled = True
        Else
            Button9.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A new ComboBox2 pick reruns the Button5 rule, since a value in ComboBox2 is one of its six
    ''' required fields.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim totalemerce As Double
        Dim totale As Double
        On Error Resume Next
        totalemerce = CDbl(TextBox14.Text)
        ' Here TextBox14 is compared with the price multiplied by the quantity.
        totale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If totalemerce <= totale Or totale < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' ComboBox3 drives three things: the Button5 rule, the visibility of ComboBox6, TextBox13,
    ''' Label17 and Label18, and the Button4 rule.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim totalemerce As Double
        Dim totale As Double
        On Error Resume Next
        totalemerce = CDbl(TextBox14.Text)
        ' Here too TextBox14 is compared with the price times the quantity.
        totale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If totalemerce <= totale Or totale < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' The value '0' shows the four extra controls. Any other value hides them only when ARTIVA
        ' is 0; with a non-zero ARTIVA they keep their current visibility.
        If ComboBox3.Text = "0" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        InserimentoRiga()
    End Sub
    ''' <summary>
    ''' Inserts the current line. The ComboBox8 tag step runs only when ComboBox3 is '4', ComboBox8
    ''' is filled and TextBox11 does not already contain the code in brackets, and the user must
    ''' confirm it. sistemadecimali formats only what the grids hold when it runs, so it stays after
    ''' inserisciriga and aggiornatotali.
    ''' </summary>
    Sub InserimentoRiga()
        If TextBox11.Text.Contains("(" & ComboBox8.Text & ")") = False And ComboBox8.Text <> "" And ComboBox3.Text = "4" Then
            If MsgBox("Impostare la riga di fattura come (" & ComboBox8.Text & ") per l'invio al Sistema TS?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Any of the twelve listed tags is removed before the new one is added, so a
                ' listed tag is replaced rather than stacked. For example, 'Visita (SV) ' loses '
                ' (SV) ' to become 'Visita', and code AA then gives 'Visita (AA) '. Tags match
                ' only with a space on each side, which is how the next lines append them.
                TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
                TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
                TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
                TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")
                ' A ComboBox8 value of two spaces strips the old tag and appends nothing.
                If ComboBox8.Text <> "  " Then TextBox11.Text = TextBox11.Text & " (" & ComboBox8.Text & ") "
            End If
        End If
        numerofattura()
        If ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        inserisciriga()
        aggiornatotali()

        ''Metto due decimali 
        sistemadecimali()
        Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Pads comma-decimal text to two decimals in place. A value without exactly one comma gets
    ''' ',00', so '12' becomes '12,00'. A single trailing digit gets '0' ('12,5' becomes '12,50'), a
    ''' trailing comma gets '00' ('12,' becomes '12,00'), and two or more decimals are left alone.
    ''' There is no error handler, so an empty DataGridView1 or a DataGridView2 with fewer than four
    ''' rows throws to the caller.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim decimali As Object = ""
        Dim stringa As String
        'PREZZO NETTO
        stringa = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        ' Only the last row of DataGridView1 is formatted, that is, the row present after
        ' inserisciriga has run; columns 4, 5, 7 and 8 go through the same four-way check.
        If Not UBound(Split(stringa, ",")) = 1 Then
            decimali = ",00"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 2 Then
            decimali = "0"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
            decimali = "00"
        Else
            decimali = ""
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = stringa & decimali

        'PREZZO LORDO
        stringa = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)
        decimali = ""
        If Not UBound(Split(stringa, ",")) = 1 Then
            decimali = ",00"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 2 Then
            decimali = "0"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
            decimali = "00"
        Else
            decimali = ""
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = stringa & decimali
        'IMPORTO NETTO
        stringa = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        decimali = ""
        If Not UBound(Split(stringa, ",")) = 1 Then
            decimali = ",00"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 2 Then
            decimali = "0"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
            decimali = "00"
        Else
            decimali = ""
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = stringa & decimali

        'IMPORTO LORDO
        stringa = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)
        decimali = ""
        If Not UBound(Split(stringa, ",")) = 1 Then
            decimali = ",00"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 2 Then
            decimali = "0"
        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
            decimali = "00"
        Else
            decimali = ""
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = stringa & decimali

        'IVE SOTTO
        stringa = ""
        Dim i1 As Integer
        Dim j1 As Integer
        ' DataGridView2 is read as at least four rows by four columns; column 1 of each row is
        ' skipped and keeps its value unpadded.
        For i1 = 0 To 3
            For j1 = 0 To 3
                If j1 <> 1 Then
                    stringa = CStr(DataGridView2.Rows(i1).Cells(j1).Value)
                    decimali = ""
                    If Not UBound(Split(stringa, ",")) = 1 Then
                        decimali = ",00"
                    ElseIf stringa.LastIndexOf(",") = stringa.Length - 2 Then
                        decimali = "0"
                    ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                        decimali = "00"
                    Else
                        decimali = ""
                    End If
                    DataGridView2.Rows(i1).Cells(j1).Value = stringa & decimali
                End If

            Next
        Next
        'AGGIORNA TOTALE IN ITALIANO
        stringa = ""
        Dim i2 As Integer

        ' In DataGridView3 only the first two cells of row 0 are padded.
        For i2 = 0 To 1
            stringa = CStr(DataGridView3.Rows(0).Cells(i2).Value)
            decimali = ""
            If Not UBound(Split(stringa, ",")) = 1 Then
                decimali = ",00"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 2 Then
                decimali = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
            DataGridView3.Rows(0).Cells(i2).Value = stringa & decimali
        Next
    End Sub


End Class
