' Backs the electronic invoice entry form: event handlers here check input, fill in defaults and
' keep related controls in step. Money fields follow one cycle: Enter clears the "0.00"
' placeholder, and Leave formats the text through NumeroConDecimali. The tax amount is
' recalculated whenever the taxable amount or the rate text changes. A batch of invoices lives in
' DataGridView4, whose column 1 is the key that ComboBox24, TextBox176 and DataGridView1 use to
' refer to an invoice. Invoice numbers come from numerofattura, through objConnection, and country
' names come from RicavaPaese, through objConnectionFTPA.
Imports System.IO.Directory
Imports System.Security.Cryptography
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While the box is checked Timer1 runs and the manual refresh button is disabled. Unchecking
    ''' stops the timer, turns the button back on and rebuilds both previews once, so the display is
    ''' not left stale.
    ''' </summary>
    Private Sub CheckBox24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox24.CheckedChanged

        If CheckBox24.Checked = True Then
            Timer1.Start()
            Button13.Enabled = False
        Else
            Timer1.Stop()
            Button13.Enabled = True
            AggiornaVisulizzazioni2()
        End If

    End Sub

    ''' <summary>
    ''' Manual refresh of the plain-text and XML previews.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        AggiornaVisulizzazioni()
    End Sub

    ''' <summary>
    ''' The radio buttons come in pairs (3/4, 5/6, 7/8, 9/10). Checking the first of a pair enables
    ''' one text box and disables the other two; checking the second does the reverse. Only the
    ''' newly checked button acts, because each handler ignores the event raised when its button is
    ''' unchecked.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            TextBox45.Enabled = True
            TextBox46.Enabled = False
            TextBox47.Enabled = False
        End If
    End Sub


    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            TextBox45.Enabled = False
            TextBox46.Enabled = True
            TextBox47.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same single-field versus two-field switch, for TextBox54 against TextBox53 and TextBox52.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            TextBox54.Enabled = True
            TextBox53.Enabled = False
            TextBox52.Enabled = False
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            TextBox54.Enabled = False
            TextBox53.Enabled = True
            TextBox52.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same switch, for TextBox68 against TextBox67 and TextBox66.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked = True Then
            TextBox68.Enabled = True
            TextBox67.Enabled = False
            TextBox66.Enabled = False
        End If
    End Sub
    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        If RadioButton8.Checked = True Then
            TextBox68.Enabled = False
            TextBox67.Enabled = True
            TextBox66.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Same switch, for TextBox131 against TextBox130 and TextBox128.
    ''' </summary>
    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            TextBox131.Enabled = True
            TextBox130.Enabled = False
            TextBox128.Enabled = False
        End If
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked = True Then
            TextBox131.Enabled = False
            TextBox130.Enabled = True
            TextBox128.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Every typed character is passed by its code through Maius, and the result replaces the key
    ''' before the combo box receives it. ComboBox6, 7, 8 and 9 use the same filter.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString

    End Sub

    ''' <summary>
    ''' Keeps the selected code in VARCombobox2 and shows the matching country name next to it.
    ''' RicavaPaese returns an empty string for a code it does not find, so TextBox10 is simply
    ''' cleared.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        VARCombobox2 = ComboBox2.Text
        TextBox10.Text = RicavaPaese(ComboBox2.Text)
    End Sub

    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString

    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        VARCombobox6 = ComboBox6.Text
        TextBox42.Text = RicavaPaese(ComboBox6.Text)
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString

    End Sub

    ''' <summary>
    ''' A non-empty code clears and disables TextBox55. Clearing the combo box does not turn
    ''' TextBox55 back on here.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        VARCombobox7 = ComboBox7.Text
        If ComboBox7.Text <> "" Then
            TextBox55.Text = ""
            TextBox55.Enabled = False
        End If
        TextBox58.Text = RicavaPaese(ComboBox7.Text)
    End Sub

    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString

    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        VARCombobox9 = ComboBox9.Text
        TextBox71.Text = RicavaPaese(ComboBox9.Text)
    End Sub


    ''' <summary>
    ''' Marking every key as handled blocks typing, so a value can only be picked from the list. The
    ''' same trick is used on ComboBox4, 5, 10, 24 and 25.
    ''' </summary>
    Private Sub ComboBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox17.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox17_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox17.SelectedIndexChanged
        TextBox134.Text = RicavaPaese(ComboBox17.Text)
    End Sub

    ''' <summary>
    ''' "NNNNN" is the placeholder that TextBox4_Leave writes. It is removed on entry so the user
    ''' starts with an empty field.
    ''' </summary>
    Private Sub TextBox4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Enter
        If TextBox4.Text = "NNNNN" Then
            TextBox4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' "999999" is the default that TextBox6_Leave puts back when the field is left empty. It is
    ''' cleared on entry.
    ''' </summary>
    Private Sub TextBox6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Enter
        If TextBox6.Text = "999999" Then
            TextBox6.Text = ""
        End If
    End Sub

    'TextBox4 Rivenditore...serve ad avere il codice di codifica fisso di 5 caratteri
    Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave
        ' Empty or non-numeric input becomes the 5-character placeholder, so the checks below
        ' never pad it. Text that is already 5 or more characters long passes through unchanged.
        If TextBox4.Text = "" Or IsNumeric(TextBox4.Text) = False Then
            TextBox4.Text = "NNNNN"
        End If
        ' Numeric input is left-padded with zeros to exactly five characters. For example, "42"
        ' has length 2, so the result is "000" & "42" = "00042". Each check runs after the
        ' previous one, but padding always jumps straight to length 5, so no input is padded
        ' twice.
        If TextBox4.TextLength = 1 Then
            TextBox4.Text = "0000" & TextBox4.Text
        End If
        If TextBox4.TextLength = 2 Then
            TextBox4.Text = "000" & TextBox4.Text
        End If
        If TextBox4.TextLength = 3 Then
            TextBox4.Text = "00" & TextBox4.Text
        End If
        If TextBox4.TextLength = 4 Then
            TextBox4.Text = "0" & TextBox4.Text
        End If
    End Sub

    Private Sub TextBox6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Leave
        If TextBox6.Text = "" Then
            TextBox6.Text = "999999"
        End If
    End Sub

    ''' <summary>
    ''' An empty date field is refilled with the format hint "AAAA-MM-GG".
    ''' </summary>
    Private Sub TextBox21_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Leave
        If TextBox21.Text = "" Then
            TextBox21.Text = "AAAA-MM-GG"
        End If
    End Sub


    Private Sub TextBox36_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Leave
        TextBox36.Text = NumeroConDecimali(TextBox36.Text)
    End Sub

    ''' <summary>
    ''' Returns an amount as text with a dot separator and, in the usual case, exactly two decimals.
    ''' Non-numeric input gives "0.00". Worked examples: "5" becomes "5.00", "7," becomes "7." and
    ''' then "7.00", and "3.4" becomes "3.40". Two decimals come back unchanged. With more than two
    ''' decimals the result depends on Tronca, as explained below.
    ''' </summary>
    Public Function NumeroConDecimali(ByVal Numero As String) As String
        Numero.Replace(".", ",")
        If Not IsNumeric(Numero) Then
            Return "0.00"
        End If
        ' Commas are turned into dots before the checks, so every test below only looks for ".".
        Numero = Numero.Replace(",", ".")
        If Not Numero.Contains(".") Then
            Return Numero + ".00"
        ElseIf Numero.EndsWith(".") Then
            Return Numero + "00"
        Else
            ' Indexing from the end tells how many digits follow the dot: position Length-2 means
            ' one digit, Length-3 means two.
            If Numero(Numero.Length - 2) = "." Then
                Return Numero + "0"
            Else
                If Numero(Numero.Length - 3) = "." Then
                    Return Numero
                Else
                    ' With Tronca off, the text is cut 8 digits after the dot. If there are fewer,
                    ' Substring throws and the Catch returns the text as it is. For example,
                    ' "12.3456" asks for length 11 from a 7-character string, so "12.3456" comes
                    ' back whole.
                    If Tronca = False Then
                        Try
                            Return Numero.Substring(0, Numero.LastIndexOf(".") + 9)
                        Catch ex As Exception
                            Return Numero
                        End Try
                    Else
                        ' With Tronca on, the text is cut, not rounded, to two decimals. For
                        ' example, "12.3456" becomes "12.34" and "1.999" becomes "1.99".
                        Return Numero.Substring(0, Numero.LastIndexOf(".") + 3)
                    End If
                End If
            End If
        End If
    End Function

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Shows a description for the two known codes. Any other value leaves TextBox173 empty,
    ''' because the text is cleared first.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        VARCombobox4 = ComboBox4.Text
        TextBox173.Text = ""
        If ComboBox4.Text = "SU" Then
            TextBox173.Text = "Socio Unico"
        End If
        If ComboBox4.Text = "SM" Then
            TextBox173.Text = "Più Soci"
        End If
    End Sub

    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        VARCombobox5 = ComboBox5.Text
        TextBox174.Text = ""
        If ComboBox5.Text = "LS" Then
            TextBox174.Text = "In Liquidazione"
        End If
        If ComboBox5.Text = "LN" Then
            TextBox174.Text = "Non In Liquidazione"
        End If
    End Sub

    Private Sub ComboBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    ''' <summary>
    ''' TextBox59 is only enabled when the code is "IT".
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        VARCombobox8 = ComboBox8.Text
        If ComboBox8.Text <> "IT" Then
            TextBox59.Enabled = False
        Else
            TextBox59.Enabled = True
        End If
    End Sub

    Private Sub ComboBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as ComboBox4: the two-letter code is stored in VARCombobox10 and described in
    ''' TextBox175, or TextBox175 is left blank.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        VARCombobox10 = ComboBox10.Text
        TextBox175.Text = ""
        If ComboBox10.Text = "CC" Then
            TextBox175.Text = "Compilata dal cessionario/committente"
        End If
        If ComboBox10.Text = "TZ" Then
            TextBox175.Text = "Compilata da un soggetto terzo"
        End If
    End Sub

    ''' <summary>
    ''' Switches to single-invoice mode. If the batch grid holds more than one invoice, the user
    ''' must confirm, because every row is deleted. Declining checks RadioButton12 again, which runs
    ''' its own handler.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton11.CheckedChanged
        If RadioButton11.Checked = True Then
            If DataGridView4.RowCount > 1 Then
                If MsgBox("Continuando si perderanno tutte le fatture inserite nel lotto!!!" & vbCrLf & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    RadioButton12.Checked = True
                    Exit Sub
                End If
            End If
            ' Rebuilds the batch as exactly one invoice. The grid is cleared before
            ' AggiuntiFattura, so the new row gets position 1 and the first number from
            ' numerofattura. ComboBox24 is refilled with "1" only and locked.
            Panel41.Enabled = False
            NumericUpDown1.Value = 1
            DataGridView4.Rows.Clear()
            AggiuntiFattura()
            TextBox175.Text = ""
            TextBox41.Text = ""
            ComboBox24.Items.Clear()
            ComboBox24.Enabled = False
            ComboBox24.Items.Add("1")
            ComboBox24.SelectedIndex = ComboBox24.SelectionStart
            Panel41.Visible = False
        Else
            Panel41.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Back to batch mode: the batch panel and the invoice selector are enabled again. Panel41 is
    ''' made visible by RadioButton11's handler, which fires when that button is unchecked.
    ''' </summary>
    Private Sub RadioButton12_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton12.CheckedChanged
        If RadioButton12.Checked = True Then
            Panel41.Enabled = True
            TextBox175.Text = ""
            ComboBox24.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Adding invoices to a batch is allowed only when Principale.TextBox7 reads "SI". After the
    ''' row is added, NumericUpDown1 is set to the new invoice count.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If
        AggiuntiFattura()
        NumericUpDown1.Value = DataGridView4.RowCount

    End Sub
    ''' <summary>
    ''' Appends one invoice row to the batch. Column 0 and column 1 take the row's 1-based position;
    ''' column 1 is the key other controls use. Column 2 takes the invoice number followed by the
    ''' text of TextBox339.
    ''' </summary>
    Private Sub AggiuntiFattura()
        With DataGridView4
            .Rows.Add(1)
            ' numerofattura writes the first free number for the year and series into TextBox75.
            ' Adding RowCount-1 gives each row its own number. For example, if the highest saved
            ' number is 10, numerofattura gives 11, and the third row gets 11+3-1 = 13.
            numerofattura()
            TextBox75.Text = CInt(TextBox75.Text) + .RowCount - 1
            .Item(0, .RowCount - 1).Value = .RowCount
            .Item(1, .RowCount - 1).Value = .RowCount
            .Item(2, .RowCount - 1).Value = TextBox75.Text & TextBox339.Text
            DateTimePicker1.Value = Date.Today
            ComboBox24.Items.Add(.Item(1, .RowCount - 1).Value)
            ' TextBox339 is refreshed from ComboBox66 only after column 2 has been filled, so this
            ' row's number uses the text TextBox339 held before the call.
            TextBox339.Text = ComboBox66.Text
        End With
    End Sub
    ''' <summary>
    ''' Writes the next invoice number into TextBox75. When NewNum is 0, the number comes from the
    ''' Fatture table for the current year and the series in ComboBox66. Otherwise NewNum is used as
    ''' it is. objConnection is opened if needed and left open.
    ''' </summary>
    Private Sub numerofattura()
        If NewNum = 0 Then
            Dim AnnoCorrente As Integer
            AnnoCorrente = Date.Now.Date.Year
            Dim nfatture As Integer
            Dim comando As OleDb.OleDbCommand
            Dim risultato As OleDb.OleDbDataReader
            Dim num As Integer
            Dim conto As String

            'controlla se la connessione è aperta
            'se è chiusa la apre
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' Counting first avoids reading max(numero) when there are no rows, where the result
            ' would be empty rather than a number. With no invoices the result is 0+1 = 1; with a
            ' highest number of 27 it is 28.
            conto = "SELECT count(*) FROM Fatture WHERE Anno=? AND Numerazione=?"
            comando = New OleDb.OleDbCommand(conto, objConnection)
            comando.Parameters.AddWithValue("Anno", AnnoCorrente)
            comando.Parameters.AddWithValue("Numerazione", ComboBox66.Text)
            risultato = comando.ExecuteReader
            risultato.Read()
            nfatture = risultato.Item(0)
            risultato.Close()
            If nfatture = 0 Then
                num = nfatture
            Else
                conto = "SELECT max(numero) FROM Fatture WHERE Anno=? AND Numerazione=?"
                comando = New OleDb.OleDbCommand(conto, objConnection)
                comando.Parameters.AddWithValue("Anno", AnnoCorrente)
                comando.Parameters.AddWithValue("Numerazione", ComboBox66.Text)
                risultato = comando.ExecuteReader
                risultato.Read()
                num = risultato.Item(0)
                risultato.Close()
            End If
            TextBox75.Text = num + 1
        Else
            TextBox75.Text = NewNum
        End If
    End Sub
    ''' <summary>
    ''' Stores the clicked invoice's key (column 1) in TextBox176. Button17 uses it to know which
    ''' invoice to remove.
    ''' </summary>
    Private Sub DataGridView4_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        TextBox176.Text = DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick
    End Sub


    ''' <summary>
    ''' Removes the selected invoice from the batch after confirmation. The invoices that follow it
    ''' get their numbers lowered by one, and ComboBox24 is rebuilt without the removed key.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        If TextBox176.Text = "" Then
            MsgBox("Nessuna Fattura Selezionata.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        'sistema i numeri!!!!
        Dim ControlloPresenzaAltreFattureInseriteNelDatagrid1 As Boolean = ControlloEliminaFattura()
        If ControlloPresenzaAltreFattureInseriteNelDatagrid1 = True Then
            Exit Sub ' se non ci sono righe è inutile proseguire
        Else
            If MsgBox("Si è dedciso di rimuovere una fattura già compilata." & vbCrLf & "Continuando si perderanno tutti i dati relativi alla fattura " & TextBox176.Text & "." & vbCrLf & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If

            If DataGridView4.RowCount > DataGridView4.CurrentRow.Index Then
                ' Only the numbers move down: column 1 stays the key that the other grids keep
                ' for each invoice. The number keeps its series letters.
                For i = DataGridView4.CurrentRow.Index + 1 To DataGridView4.RowCount - 1
                    ' Val reads the leading digits only, and Mid keeps whatever follows them. For
                    ' example, "13A" gives 13, so the new value is "12" & Mid("13A", 3) = "12A".
                    Dim Numero As Integer = Val(DataGridView4.Item(2, i).Value)
                    DataGridView4.Item(2, i).Value = Numero - 1 & Mid(DataGridView4.Item(2, i).Value, Len(CStr(Numero)) + 1)
                Next
            End If
            ' Either way ComboBox24 is refilled with every key except the removed one. If the
            ' removed invoice was not the one selected, the earlier selection is found again by
            ' its text.
            If ComboBox24.Text <> DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value Then
                Dim Scelta As String
                Scelta = ComboBox24.Text
                ComboBox24.Items.Clear()
                For ii As Integer = 0 To DataGridView4.RowCount - 1
                    If ii <> DataGridView4.CurrentRow.Index Then ComboBox24.Items.Add(DataGridView4.Item(1, ii).Value)
                Next
                ComboBox24.SelectedIndex = ComboBox24.FindStringExact(Scelta)
            Else
                Dim Scelta As String
                Scelta = ComboBox24.Text
                ComboBox24.Items.Clear()
                For ii As Integer = 0 To DataGridView4.RowCount - 1
                    If ii <> DataGridView4.CurrentRow.Index Then ComboBox24.Items.Add(DataGridView4.Item(1, ii).Value)
                Next
                ' The removed invoice was the one loaded. TextBox41 is cleared before the new
                ' selection is set, so ComboBox24_SelectedIndexChanged takes its empty branch and
                ' records the new invoice without asking for confirmation.
                TextBox41.Text = ""
                If ComboBox24.Items.Count > 0 Then ComboBox24.SelectedIndex = ComboBox24.SelectionStart
            End If

            ' The row is deleted only after the numbers are shifted and the selector is rebuilt,
            ' because both of those steps read CurrentRow.Index.
            DataGridView4.Rows.RemoveAt(DataGridView4.CurrentRow.Index)
            TextBox176.Text = ""



        End If
    End Sub
    ''' <summary>
    ''' Returns False as soon as a DataGridView1 row has the key in TextBox176 in column 1. Returns
    ''' True when no row does, including when the grid is empty.
    ''' </summary>
    Public Function ControlloEliminaFattura()
        Dim NumeroPM As Integer = DataGridView1.RowCount
        Dim Riga As Integer
        If NumeroPM = 0 Then Return True
        For Riga = 0 To NumeroPM - 1
            If DataGridView1.Item(1, Riga).Value = TextBox176.Text Then Return False
        Next
        Return True
    End Function

    Private Sub Panel42_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel42.Paint

    End Sub



    Private Sub ComboBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox24.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox41 holds the key of the invoice now being edited. Moving to a different one needs
    ''' confirmation. If the user declines, the earlier entry is selected again; that fires this
    ''' handler a second time, but the item then matches TextBox41, so nothing is asked.
    ''' </summary>
    Private Sub ComboBox24_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox24.SelectedIndexChanged
        If TextBox41.Text <> "" Then
            'Controllo come sopra...
            If ComboBox24.SelectedItem <> TextBox41.Text Then
                If MsgBox("Attenzione!!!" & vbCrLf & "Cambiando la fattura selezionata si perderanno" & vbCrLf & "i dati non inseriti della precedente fattura selezionata." & vbCrLf & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TextBox41.Text = ComboBox24.Text
                Else
                    ComboBox24.SelectedIndex = ComboBox24.FindStringExact(TextBox41.Text)
                End If
            End If
        Else
            TextBox41.Text = ComboBox24.Text
        End If
    End Sub


    Private Sub ComboBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox25.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Any text in TextBox178 resets TextBox179 to "0.00", which recalculates the tax through
    ''' TextBox179_TextChanged, and turns TextBox183 on. Empty text turns TextBox183 off and clears
    ''' it.
    ''' </summary>
    Private Sub TextBox178_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox178.TextChanged
        If TextBox178.Text <> "" Then
            TextBox179.Text = "0.00"
            TextBox183.Enabled = True
        Else
            TextBox183.Enabled = False
            TextBox183.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter and Leave work as a pair: Enter removes the "0.00" placeholder, and Leave puts back a
    ''' formatted value through NumeroConDecimali.
    ''' </summary>
    Private Sub TextBox166_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox166.Enter
        If TextBox166.Text = "0.00" Then TextBox166.Text = ""
    End Sub

    Private Sub TextBox180_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox180.Enter
        If TextBox180.Text = "0.00" Then TextBox180.Text = ""
    End Sub
    Private Sub TextBox177_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox177.Enter
        If TextBox177.Text = "0.00" Then TextBox177.Text = ""
    End Sub

    ''' <summary>
    ''' The formatted amount is copied into TextBox179. That change starts CalcolaImposta, and then
    ''' the summary panel's state is checked again.
    ''' </summary>
    Private Sub TextBox166_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox166.Leave
        TextBox166.Text = NumeroConDecimali(TextBox166.Text)
        TextBox179.Text = TextBox166.Text
        ControlloDatiRiepilogo()
    End Sub

    Private Sub TextBox166_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox166.TextChanged

    End Sub

    Private Sub TextBox168_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox168.Leave
        ControlloDatiRiepilogo()
    End Sub

    Private Sub TextBox168_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox168.TextChanged

    End Sub
    ''' <summary>
    ''' Panel54 is enabled when there is an amount other than "0.00" in TextBox166 or any text in
    ''' TextBox168.
    ''' </summary>
    Private Sub ControlloDatiRiepilogo()
        If TextBox166.Text <> "0.00" Or TextBox168.Text <> "" Then
            Panel54.Enabled = True
        Else
            Panel54.Enabled = False
        End If
    End Sub

    Private Sub TextBox179_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox179.TextChanged
        CalcolaImposta()
    End Sub

    Private Sub TextBox181_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox181.Leave

    End Sub

    Private Sub TextBox181_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox181.TextChanged
        CalcolaImposta()
    End Sub
    ''' <summary>
    ''' Tax = rate / 100 × taxable amount. Dots become commas before each string is converted to
    ''' Double through the current culture. For example, a rate of "22" on "100.00" gives 22, which
    ''' is then formatted as "22.00". Text that cannot be converted raises an exception that is
    ''' ignored, so TextBox182 keeps its last value.
    ''' </summary>
    Private Sub CalcolaImposta()
        Try
            'calcola l'iva
            Dim IVA As Double = (TextBox181.Text.Replace(".", ",") / 100) * TextBox179.Text.Replace(".", ",")
            TextBox182.Text = NumeroConDecimali(IVA.ToString().Replace(",.", "."))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The handlers from here on format a money field on Leave. The matching Enter handlers further
    ''' down clear the "0.00" placeholder.
    ''' </summary>
    Private Sub TextBox76_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox76.Leave
        TextBox76.Text = NumeroConDecimali(TextBox76.Text)
    End Sub

    Private Sub TextBox76_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox76.TextChanged

    End Sub

    Private Sub TextBox77_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox77.Leave
        TextBox77.Text = NumeroConDecimali(TextBox77.Text)
    End Sub

    Private Sub TextBox77_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox77.TextChanged

    End Sub

    Private Sub TextBox79_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox79.Leave
        TextBox79.Text = NumeroConDecimali(TextBox79.Text)
    End Sub

    Private Sub TextBox79_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox79.TextChanged

    End Sub

    Private Sub TextBox87_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox87.Leave
        TextBox87.Text = NumeroConDecimali(TextBox87.Text)
    End Sub

    Private Sub TextBox87_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox87.TextChanged

    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on the Leave event.
    ''' </summary>
    Private Sub TextBox90_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox90.Leave
        TextBox90.Text = NumeroConDecimali(TextBox90.Text)
    End Sub

    Private Sub TextBox90_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox90.TextChanged

    End Sub

    Private Sub TextBox89_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox89.Leave
        TextBox89.Text = NumeroConDecimali(TextBox89.Text)
    End Sub

    Private Sub TextBox89_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox89.TextChanged

    End Sub

    Private Sub TextBox88_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox88.Leave
        TextBox88.Text = NumeroConDecimali(TextBox88.Text)
    End Sub

    Private Sub TextBox88_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox88.TextChanged

    End Sub

    Private Sub TextBox83_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox83.Leave
        TextBox83.Text = NumeroConDecimali(TextBox83.Text)
    End Sub

    Private Sub TextBox83_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox83.TextChanged

    End Sub

    Private Sub TextBox82_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox82.Leave
        TextBox82.Text = NumeroConDecimali(TextBox82.Text)
    End Sub

    Private Sub TextBox82_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox82.TextChanged

    End Sub

    Private Sub TextBox81_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox81.Leave
        TextBox81.Text = NumeroConDecimali(TextBox81.Text)
    End Sub

    Private Sub TextBox81_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox81.TextChanged

    End Sub

    Private Sub TextBox84_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox84.Leave
        TextBox84.Text = NumeroConDecimali(TextBox84.Text)
    End Sub

    Private Sub TextBox84_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox84.TextChanged

    End Sub
    Private Sub TextBox76_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox76.Enter
        If TextBox76.Text = "0.00" Then TextBox76.Text = ""
    End Sub

    Private Sub TextBox77_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox77.Enter
        If TextBox77.Text = "0.00" Then TextBox77.Text = ""
    End Sub

    Private Sub TextBox79_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox79.Enter
        If TextBox79.Text = "0.00" Then TextBox79.Text = ""
    End Sub

    Private Sub TextBox157_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox157.Enter
        If TextBox157.Text = "0.00" Then TextBox157.Text = ""
    End Sub

    Private Sub TextBox87_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox87.Enter
        If TextBox87.Text = "0.00" Then TextBox87.Text = ""
    End Sub

    Private Sub TextBox90_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox90.Enter
        If TextBox90.Text = "0.00" Then TextBox90.Text = ""
    End Sub

    Private Sub TextBox83_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox83.Enter
        If TextBox83.Text = "0.00" Then TextBox83.Text = ""
    End Sub

    Private Sub TextBox82_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox82.Enter
        If TextBox82.Text = "0.00" Then TextBox82.Text = ""
    End Sub

    Private Sub TextBox81_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox81.Enter
        If TextBox81.Text = "0.00" Then TextBox81.Text = ""
    End Sub

    Private Sub TextBox84_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox84.Enter
        If TextBox84.Text = "0.00" Then TextBox84.Text = ""
    End Sub

    Private Sub TextBox89_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox89.Enter
        If TextBox89.Text = "0.00" Then TextBox89.Text = ""
    End Sub

    Private Sub TextBox88_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox88.Enter
        If TextBox88.Text = "0.00" Then TextBox88.Text = ""
    End Sub

    Private Sub TextBox164_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox164.Enter
        If TextBox164.Text = "0.00" Then TextBox164.Text = ""
    End Sub

    Private Sub TextBox163_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox163.Enter
        If TextBox163.Text = "0.00" Then TextBox163.Text = ""
    End Sub

    Private Sub TextBox169_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox169.Enter
        If TextBox169.Text = "0.00" Then TextBox169.Text = ""
    End Sub

    Private Sub TextBox190_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox190.Enter
        If TextBox190.Text = "0.00" Then TextBox190.Text = ""
    End Sub

    Private Sub TextBox200_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox200.Enter
        If TextBox200.Text = "0.00" Then TextBox200.Text = ""
    End Sub

    Private Sub TextBox202_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox202.Enter
        If TextBox202.Text = "0.00" Then TextBox202.Text = ""
    End Sub

    ''' <summary>
    ''' After the quantity is formatted, the line total is worked out again.
    ''' </summary>
    Private Sub TextBox157_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox157.Leave
        TextBox157.Text = NumeroConDecimali(TextBox157.Text)
        CalcolaPrezzoTotaleLinea()
    End Sub


    ''' <summary>
    ''' Rigenera l'anteprima in chiaro e l'XML e li mostra in TextBox2 e TextBox172.
    ''' </summary>
    Private Sub AggiornaVisulizzazioni()
        AggiornaVisulizzazioni2()
    End Sub

    ''' <summary>
    ''' VisualizzazioneCiaro and VisualizzazioneXML fill VARTextbox2 and VARTextbox172, so both must
    ''' run before those values are copied to the screen.
    ''' </summary>
    Private Sub AggiornaVisulizzazioni2()
        VisualizzazioneCiaro()
        VisualizzazioneXML()
        TextBox2.Text = VARTextbox2
        TextBox172.Text = VARTextbox172
    End Sub

    ''' <summary>
    ''' PrezzoTotale della linea (TextBox165) = Quantità (TextBox157, se indicata) x PrezzoUnitario (TextBox162).
    ''' </summary>
    Private Sub CalcolaPrezzoTotaleLinea()
        ' An empty quantity or "0.00" counts as 1. Val reads a dot as the decimal separator
        ' whatever the culture, which fits NumeroConDecimali's output. For example, "2.50" ×
        ' "4.00" gives 10.
        Dim Quantita As Double = 1
        If TextBox157.Text <> "" And TextBox157.Text <> "0.00" Then Quantita = Val(TextBox157.Text)
        Dim Totale As Double = Math.Round(Quantita * Val(TextBox162.Text), 2)
        ' The invariant culture writes a dot, so NumeroConDecimali finds the separator. For
        ' example, 10 becomes "10" and then "10.00".
        TextBox165.Text = NumeroConDecimali(Totale.ToString(System.Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' Returns the country name stored in ISO31661ALPHA2 for a code, or an empty string when the
    ''' code is not there. The rows are counted first so the name is read only when a row exists.
    ''' objConnectionFTPA is opened if needed and is closed again at the end, whatever state it was
    ''' in before.
    ''' </summary>
    Public Function RicavaPaese(ByVal codice As String)
        Dim objCmd As OleDb.OleDbCommand
        Dim StringaStato As String = ""
        If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
        Dim strSQLdett As Object = "SELECT count(*) FROM ISO31661ALPHA2 WHERE codice=?"
        objCmd = New OleDb.OleDbCommand(strSQLdett, objConnectionFTPA)
        objCmd.Parameters.AddWithValue("?", codice)
        Dim objReader As OleDb.OleDbDataReader = objCmd.ExecuteReader()
        objReader.Read()
        Dim counter As Integer = objReader(0)
        objReader.Close()
        If counter > 0 Then
            strSQLdett = "SELECT stato FROM ISO31661ALPHA2 WHERE codice=?"
            Dim objCmdR As New OleDb.OleDbCommand(strSQLdett, objConnectionFTPA)
            objCmdR.Parameters.AddWithValue("?", codice)
            Dim objReaderL As OleDb.OleDbDataReader = objCmdR.ExecuteReader()
            objReaderL.Read()
            StringaStato = objReaderL(0).ToString
            objReaderL.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
        Return StringaStato
    End Function
End Class
