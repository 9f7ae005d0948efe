' Loads a saved receipt into the form so it can be reviewed before deletion. Choosing a month
' lists that year and month's receipt numbers; picking a number reads the receipt header, then
' uses its ID to fetch the VAT rates, exemption note, client, rows and receipt number from their
' own tables. Each row is shown with its computed amounts and summed into DataGridView2, one line
' per rate in the order of the four rates, and into the overall totals in DataGridView3. All
' routines share objConnection, opening it only when it is closed and closing it afterwards;
' errors go to Errore.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ' The receipt to delete is picked by year (ComboBox1), month (ComboBox9) and number (ComboBox7),
    ' as in zDelRicevutaFiscale: the month lists the numbers, the number loads the receipt.

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' Any receipt on show is cleared on every month change; choosing "Selezionare" stops there
        ' and leaves the previous number list in ComboBox7.
        If ComboBox7.Enabled = True Then cancellafattura()
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            ' Cleared first: riempinumeri selects the first number and loads it.
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    Private Sub riempinumeri()
        On Error GoTo errore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ComboBox7.Items.Clear()
        ' OleDb placeholders are positional, so the year must be added before the month. A
        ' non-numeric year or month makes CInt fail and sends control to errore.
        Dim cmd As New OleDbCommand("SELECT Numero FROM RicevuteFiscali WHERE Anno=? AND Mese=? ORDER BY Numero", objConnection)
        cmd.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        cmd.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
        Dim numeri As OleDbDataReader = cmd.ExecuteReader()
        While numeri.Read()
            ComboBox7.Items.Add(numeri(0))
        End While
        numeri.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Setting SelectedIndex raises ComboBox7's SelectedIndexChanged, which loads the first
        ' receipt; with no numbers the list shows "Nessuna ricevuta" and is disabled instead.
        If ComboBox7.Items.Count > 0 Then
            ComboBox7.SelectedIndex = 0
        Else
            ComboBox7.Text = "Nessuna ricevuta"
            ComboBox7.Enabled = False
        End If
        Exit Sub
errore:
        Errore()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows: 20 rows give Int(1 + 1 - 0,01) = Int(1,99) = 1 page, 21 rows give
        ' Int(2,04) = 2, and no rows give Int(0,99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the receipt picked: payment and expenses, its VAT rates, the exemption note, the client
    ''' saved with it, its rows with their totals and its receipt number (Table01).
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errore
        ' The form is cleared first, so no value from the previous receipt remains when a field of
        ' the new one is missing.
        cancellafattura()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The receipt is matched by number and year only, and the month is not part of the key. If
        ' no row matches, Read returns False, and reading testata(0) then raises an error that
        ' ends in errore.
        Dim cmd As New OleDbCommand("SELECT ID,Pagamento,ST,SIN,SIM,ARTIVA,Giorno FROM RicevuteFiscali WHERE Numero=? AND Anno=?", objConnection)
        cmd.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        cmd.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim testata As OleDbDataReader = cmd.ExecuteReader()
        testata.Read()
        ' This ID links the receipt to IvaRicFisc, Table03RF, ClienteRicevutaFiscale,
        ' ContenutoRicevutaFiscale and Table01; Table03RF and Table01 compare it as quoted text.
        Dim id As Integer = testata(0)
        ComboBox4.Text = testata(1).ToString
        TextBox15.Text = testata(2).ToString
        TextBox16.Text = testata(3).ToString
        TextBox17.Text = testata(4).ToString
        Dim artiva As String = testata(5).ToString
        GIORNO = testata(6)
        testata.Close()

        ' The VAT rates saved with the receipt, else the current ones.
        Dim aliquote As OleDbDataReader = New OleDbCommand("SELECT IVA1,IVA2,IVA3,IVA4 FROM IvaRicFisc WHERE IDFattura=" & id, objConnection).ExecuteReader()
        If aliquote.Read() Then
            riempiiva(aliquote(0), aliquote(1), aliquote(2), aliquote(3))
        Else
            riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        End If
        aliquote.Close()
        ' The rates go into column 1 of rows 0 to 3, the same rows the loop below uses to sum each
        ' line under its rate.
        For Each aliquota As Integer In {0, 1, 2, 3}
            DataGridView2.Rows(aliquota).Cells(1).Value = {FIVA1, FIVA2, FIVA3, FIVA4}(aliquota) & "%"
        Next

        ' The exemption fields are shown only when the receipt has an ARTIVA value and a matching
        ' note exists; otherwise they keep their cleared state.
        If artiva <> "" Then
            Dim nota As OleDbDataReader = New OleDbCommand("SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & id & "'", objConnection).ExecuteReader()
            If nota.Read() Then
                ComboBox6.Visible = True
                TextBox13.Visible = True
                ComboBox6.Text = nota(0).ToString
                TextBox13.Text = nota(1).ToString
            End If
            nota.Close()
        End If

        Dim cliente As OleDbDataReader = New OleDbCommand("SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia FROM ClienteRicevutaFiscale WHERE Fattura=" & id, objConnection).ExecuteReader()
        ' Without a client row, the client fields keep their cleared values.
        If cliente.Read() Then
            ' The list shows "Cognome Nome", or "RagSociale (Cognome Nome)" for a company.
            If cliente(0).ToString = "" Then
                ComboBox8.SelectedItem = cliente(1).ToString & " " & cliente(2).ToString
            Else
                ComboBox8.SelectedItem = cliente(0).ToString & " (" & cliente(1).ToString & " " & cliente(2).ToString & ")"
            End If
            TextBox20.Text = cliente(0).ToString
            TextBox19.Text = cliente(1).ToString
            TextBox21.Text = cliente(2).ToString
            TextBox4.Text = cliente(3).ToString
            TextBox5.Text = cliente(4).ToString
            TextBox7.Text = cliente(5).ToString
            TextBox3.Text = cliente(6).ToString
            TextBox8.Text = cliente(7).ToString
            TextBox9.Text = cliente(8).ToString
            TextBox18.Text = cliente(9).ToString
            TextBox22.Text = cliente(10).ToString
        End If
        cliente.Close()
        riempicampicliente()

        ' The rows: unit, quantity, code, description, price, amount, VAT, discount, total; each is
        ' added to its VAT rate's line and to the totals.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim righe As OleDbDataReader = New OleDbCommand("SELECT Un,Quantità,CODICE,Descrizione,Prez3,AliquotaIVA,Sconto FROM ContenutoRicevutaFiscale WHERE Fattura=" & id & " ORDER BY ID", objConnection).ExecuteReader()
        While righe.Read()
            ' The "0" prefix turns an empty field into 0 instead of a conversion error; "12,35"
            ' becomes "012,35", which is the same value.
            Dim prezzo As Double = CDbl("0" & righe(4).ToString)
            Dim quantita As Double = CDbl("0" & righe(1).ToString)
            Dim sconto As Double = CDbl("0" & righe(6).ToString)
            ' The rate is stored as a fraction, so 0,04 becomes 4, the value then looked up among
            ' the four rates.
            Dim iva As Integer = CDbl("0" & righe(5).ToString) * 100
            Dim riga As Integer = DataGridView1.Rows.Add(righe(0).ToString, righe(1).ToString, righe(2).ToString, righe(3).ToString)
            DataGridView1.Rows(riga).Cells(4).Value = Math.Round(prezzo, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(riga).Cells(5).Value = Math.Round(prezzo * quantita, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(riga).Cells(6).Value = iva
            DataGridView1.Rows(riga).Cells(7).Value = sconto
            ' With price 12,35, quantity 3, discount 2 and rate 4, cell 5 is 37,05, and cell 8 is
            ' (37,05 - 2) × 1,04 = 36,452, rounded to 36,45.
            DataGridView1.Rows(riga).Cells(8).Value = Math.Round((prezzo * quantita - sconto) * (1 + iva / 100), 2, MidpointRounding.AwayFromZero)
            Dim aliquota As Integer = Array.IndexOf({FIVA1, FIVA2, FIVA3, FIVA4}, iva)
            ' A rate not among the four gives -1, so the line is counted on row 0.
            If aliquota < 0 Then aliquota = 0
            DataGridView2.Rows(aliquota).Cells(0).Value = (DataGridView2.Rows(aliquota).Cells(0).Value + DataGridView1.Rows(riga).Cells(5).Value) * 1
            DataGridView2.Rows(aliquota).Cells(2).Value = (DataGridView2.Rows(aliquota).Cells(2).Value + sconto) * 1
            DataGridView2.Rows(aliquota).Cells(3).Value = (DataGridView2.Rows(aliquota).Cells(3).Value + DataGridView1.Rows(riga).Cells(8).Value) * 1
            DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + sconto) * 1
            DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(riga).Cells(8).Value) * 1
            sistemadecimaliLOAD(riga)
        End While
        righe.Close()

        ' ExecuteScalar gives Nothing when Table01 has no matching row, which leaves TextBox23
        ' unchanged.
        Dim scontrino As Object = New OleDbCommand("SELECT CampoA8 FROM Table01 WHERE CampoA7='" & id & "'", objConnection).ExecuteScalar()
        If scontrino IsNot Nothing Then TextBox23.Text = scontrino.ToString
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
errore:
        Errore()
    End Sub

    ' The error shown and written to Error.log, as the form's other routines do.
    Private Sub Errore()
        ' Str puts a space before a positive number, so the message reads "Unexpected error 5"
        ' rather than running the words together.
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' AppendAllText creates Error.log if it is missing; each error adds one line with
        ' day/month/year, hour:minute, the error number and its description.
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

End Class
