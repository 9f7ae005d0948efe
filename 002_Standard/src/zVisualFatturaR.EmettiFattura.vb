' Saves an invoice shown on the form back to MySQL and fills the month list when a year is picked.
' The year combo's change handler resets the dependent controls and calls riempimesi, which lists
' the months that have invoices for that year; emettifattura then looks up the invoice by number
' and year and rewrites its header, issuer, supplier and line-item rows. Both database routines
' share the form-level objConnection, opening it and closing it again before they return. Both
' send any runtime error to an errore label that closes the connection, shows a message and
' appends a line to Error.log. The KeyPress and MouseClick handlers keep three amount boxes to
' digits, backspace and comma, and clear their "0,00" placeholder on click.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the invoice, written as text to FattureR.Giorno; this file only reads it.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' Rewrites the invoice picked by number (ComboBox7) and year (ComboBox1): header, issuer,
    ''' supplier and line items, then writes a line to Operazioni. Header, issuer and supplier
    ''' statements run on their own, so an error jumps to errore with those already executed; the
    ''' line items are rewritten inside one transaction.
    ''' </summary>
    Private Sub emettifattura()
        ' Any runtime error jumps to errore; on success, execution also falls through into that
        ' block, where Err.Number is 0, so nothing more happens.
        On Error GoTo errore
        Dim objCommand As New MySqlCommand
        ' Opened without a state check, so the connection must be closed on entry; if it is
        ' already open, Open raises and control goes to errore before anything is written.
        objConnection.Open()
        Dim ALIQUOTA As Double
        objCommand.Connection = objConnection
        '######  Ricerca ID Fattura  ######
        Dim mysql As String = "SELECT ID FROM FattureR WHERE Numero=@Numero AND Anno=@Anno"
        Dim objCommand2 As New MySqlCommand(mysql, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objReader2 As MySqlDataReader
        objReader2 = objCommand2.ExecuteReader()
        ' Read's result is not checked: if no row matches the number and year, Item(0) raises and
        ' the routine stops before any update.
        objReader2.Read()
        Dim ID_FATTURA As Integer = objReader2.Item(0)
        objReader2.Close()
        '######  Aggiornamento Dati Fattura  ######
        mysql = "UPDATE FattureR SET Numero=@Numero,Giorno=@Giorno,Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=@ID"
        Dim objCommand3 As New MySqlCommand(mysql, objConnection)
        objCommand3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        ' GIORNO is converted to text for the Giorno column; the month, payment and the three
        ' amount boxes are passed as raw control text.
        objCommand3.Parameters.AddWithValue("@Giorno", CStr(GIORNO))
        objCommand3.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objCommand3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand3.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        objCommand3.Parameters.AddWithValue("@ST", TextBox15.Text)
        objCommand3.Parameters.AddWithValue("@SIN", TextBox16.Text)
        objCommand3.Parameters.AddWithValue("@SIM", TextBox17.Text)
        objCommand3.Parameters.AddWithValue("@ID", ID_FATTURA)
        Dim objAdapter3 As MySqlDataAdapter
        objAdapter3 = objCommand3.ExecuteScalar
        '######  Aggiornamento Dati Emittente  ######
        mysql = "SELECT * FROM DatiFatture"
        Dim objCommand4 As New MySqlCommand(mysql, objConnection)
        Dim objReader4 As MySqlDataReader
        objReader4 = objCommand4.ExecuteReader()
        ' Only the first row of DatiFatture is read, and its fields are taken by position from
        ' column 1 to 10 (column 0 is skipped), so the issuer data depends on that table's column
        ' order.
        objReader4.Read()
        Dim NOME_D As String = objReader4.Item(1).ToString
        Dim VIA_D As String = objReader4.Item(2).ToString
        Dim N_D As String = objReader4.Item(3).ToString
        Dim CAP_D As String = objReader4.Item(4).ToString
        Dim CITTA_D As String = objReader4.Item(5).ToString
        Dim STATO_D As String = objReader4.Item(6).ToString
        Dim PIVA_D As String = objReader4.Item(7).ToString
        Dim CF_D As String = objReader4.Item(8).ToString
        Dim REG_D As String = objReader4.Item(9).ToString
        Dim LOGO_D As String = objReader4.Item(10).ToString
        objReader4.Close()
        mysql = "UPDATE IntestazioneFatturaR SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=@Fattura"
        Dim objCommand5 As New MySqlCommand(mysql, objConnection)
        objCommand5.Parameters.AddWithValue("@Nome", NOME_D)
        objCommand5.Parameters.AddWithValue("@Via", VIA_D)
        objCommand5.Parameters.AddWithValue("@N", N_D)
        objCommand5.Parameters.AddWithValue("@CAP", CAP_D)
        objCommand5.Parameters.AddWithValue("@Citta", CITTA_D)
        objCommand5.Parameters.AddWithValue("@Stato", STATO_D)
        objCommand5.Parameters.AddWithValue("@Piva", PIVA_D)
        objCommand5.Parameters.AddWithValue("@CF", CF_D)
        objCommand5.Parameters.AddWithValue("@Reg", REG_D)
        objCommand5.Parameters.AddWithValue("@Logo", LOGO_D)
        objCommand5.Parameters.AddWithValue("@Fattura", ID_FATTURA)
        Dim objAdapter5 As MySqlDataAdapter
        objAdapter5 = objCommand5.ExecuteScalar
        '######  Aggiornamento Dati Cliente  ######
        mysql = "SELECT count(*) FROM Fornitori WHERE ID=@ID"
        Dim objCommand7 As New MySqlCommand(mysql, objConnection)
        objCommand7.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        Dim objReader7 As MySqlDataReader
        objReader7 = objCommand7.ExecuteReader()
        objReader7.Read()
        Dim TROVATI As Object = objReader7.Item(0)
        objReader7.Close()
        ' Only a count of exactly 1 copies the supplier from Fornitori; a count of 0 (record
        ' deleted) or any other count takes the Else branch, which warns and saves the values
        ' shown on the form.
        If TROVATI = 1 Then
            mysql = "SELECT * FROM Fornitori WHERE ID=@ID"
            Dim objCommand6 As New MySqlCommand(mysql, objConnection)
            objCommand6.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
            Dim objReader6 As MySqlDataReader
            objReader6 = objCommand6.ExecuteReader()
            objReader6.Read()
            Dim NOME_FT As String = objReader6.Item(1).ToString
            Dim VIA_FT As String = objReader6.Item(2).ToString
            Dim N_CIV_FT As String = objReader6.Item(3).ToString
            Dim CAP_FT As String = objReader6.Item(4).ToString
            Dim CITTA_FT As String = objReader6.Item(5).ToString
            Dim PIVA_FT As String = objReader6.Item(6).ToString
            Dim CF_FT As String = objReader6.Item(7).ToString
            ' Fornitori fields are read by position, so province comes from column 31 and country
            ' from column 11; a change in that table's column layout shifts these values.
            Dim PROV_FT = objReader6.Item(31).ToString
            Dim STATO_FT As String = objReader6.Item(11).ToString
            objReader6.Close()
            Dim INTESTAZIONE As String = ""
            ' Intestazione is "R" when RadioButton1 is checked and "CN" in every other case, in
            ' both branches.
            If RadioButton1.Checked = True Then
                INTESTAZIONE = "R"
            Else
                INTESTAZIONE = "CN"
            End If
            mysql = "UPDATE ClienteFatturaR SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Prov=@Prov,Intestazione=@Intestazione WHERE Fattura=@Fattura"
            Dim objCommand10 As New MySqlCommand(mysql, objConnection)
            objCommand10.Parameters.AddWithValue("@Nome", NOME_FT)
            objCommand10.Parameters.AddWithValue("@Via", VIA_FT)
            objCommand10.Parameters.AddWithValue("@N", N_CIV_FT)
            objCommand10.Parameters.AddWithValue("@CAP", CAP_FT)
            objCommand10.Parameters.AddWithValue("@Citta", CITTA_FT)
            objCommand10.Parameters.AddWithValue("@Piva", PIVA_FT)
            objCommand10.Parameters.AddWithValue("@CF", CF_FT)
            objCommand10.Parameters.AddWithValue("@Stato", STATO_FT)
            objCommand10.Parameters.AddWithValue("@Prov", PROV_FT)
            objCommand10.Parameters.AddWithValue("@Intestazione", INTESTAZIONE)
            objCommand10.Parameters.AddWithValue("@Fattura", ID_FATTURA)
            Dim objAdapter6 As MySqlDataAdapter
            objAdapter6 = objCommand10.ExecuteScalar
        Else
            ' The user is told the supplier record is gone, and the update continues with the
            ' form's text boxes.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            '######  Aggiornamento Dati Cliente  ######
            Dim INTESTAZIONE As String = ""
            If RadioButton1.Checked = True Then
                INTESTAZIONE = "R"
            Else
                INTESTAZIONE = "CN"
            End If
            mysql = "UPDATE ClienteFatturaR SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Prov=@Prov,Intestazione=@Intestazione WHERE Fattura=@Fattura"
            Dim objCommand6 As New MySqlCommand(mysql, objConnection)
            objCommand6.Parameters.AddWithValue("@Nome", ComboBox1.Text)
            objCommand6.Parameters.AddWithValue("@Via", TextBox8.Text)
            objCommand6.Parameters.AddWithValue("@N", TextBox3.Text)
            objCommand6.Parameters.AddWithValue("@CAP", TextBox4.Text)
            objCommand6.Parameters.AddWithValue("@Citta", TextBox5.Text)
            objCommand6.Parameters.AddWithValue("@Piva", TextBox7.Text)
            objCommand6.Parameters.AddWithValue("@CF", TextBox9.Text)
            objCommand6.Parameters.AddWithValue("@Stato", TextBox18.Text)
            objCommand6.Parameters.AddWithValue("@Prov", TextBox22.Text)
            objCommand6.Parameters.AddWithValue("@Intestazione", INTESTAZIONE)
            objCommand6.Parameters.AddWithValue("@Fattura", ID_FATTURA)
            Dim objAdapter6 As MySqlDataAdapter
            objAdapter6 = objCommand6.ExecuteScalar
        End If
        '######  Inserimento Corpo Fattura  ######
        Dim objTrans As MySqlTransaction = objConnection.BeginTransaction()
        ' All existing rows for this invoice are removed first, so the grid becomes the complete
        ' new set of line items rather than being merged with the old ones.
        mysql = "DELETE FROM ContenutoFatturaR WHERE Fattura=@Fattura"
        Dim objCommand8 As New MySqlCommand(mysql, objConnection)
        objCommand8.Transaction = objTrans
        objCommand8.Parameters.AddWithValue("@Fattura", ID_FATTURA)
        Dim objReader8 As MySqlDataAdapter
        objReader8 = objCommand8.ExecuteScalar()
        Dim contatore As Integer
        Dim Descrizione As String
        Dim Un As String
        Dim Quantita As String
        Dim PrezzoUnitario As String
        Dim VAT As String
        Dim AliquotaVat As String
        Dim Sconto As String
        ' Each grid row becomes one ContenutoFatturaR row; the cells are read by index (0 unit, 1
        ' quantity, 2 unit price, 3 description, 4, 6 VAT label, 7 discount).
        For contatore = 0 To DataGridView1.RowCount - 1
            Descrizione = DataGridView1.Rows(contatore).Cells(3).Value
            Un = DataGridView1.Rows(contatore).Cells(0).Value
            Quantita = DataGridView1.Rows(contatore).Cells(1).Value
            PrezzoUnitario = DataGridView1.Rows(contatore).Cells(2).Value
            AliquotaVat = DataGridView1.Rows(contatore).Cells(4).Value
            VAT = DataGridView1.Rows(contatore).Cells(6).Value
            Sconto = DataGridView1.Rows(contatore).Cells(7).Value
            ' Maps the VAT label to a rate: "4" gives 0.04, "10" gives 0.1, "20" gives 0.2 and
            ' "Esente" gives 0. Any other label leaves ALIQUOTA unchanged, so it keeps the
            ' previous row's rate, or 0 on the first row.
            If VAT = "4" Then
                ALIQUOTA = 0.04
            End If
            If VAT = "10" Then
                ALIQUOTA = 0.1
            End If
            If VAT = "20" Then
                ALIQUOTA = 0.2
            End If
            If VAT = "Esente" Then
                ALIQUOTA = 0
            End If
            mysql = "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto)"
            Dim objCommand9 As New MySqlCommand(mysql, objConnection)
            objCommand9.Transaction = objTrans
            objCommand9.Parameters.AddWithValue("@Fattura", ID_FATTURA)
            objCommand9.Parameters.AddWithValue("@Descrizione", Descrizione)
            objCommand9.Parameters.AddWithValue("@Un", Un)
            objCommand9.Parameters.AddWithValue("@Quantita", Quantita)
            objCommand9.Parameters.AddWithValue("@PrezzoUni", AliquotaVat)
            ' The rate is stored as text through CStr, which formats the decimal separator
            ' according to the current culture.
            objCommand9.Parameters.AddWithValue("@AliquotaIVA", CStr(ALIQUOTA))
            objCommand9.Parameters.AddWithValue("@Sconto", Sconto)
            Dim objReader9 As MySqlDataAdapter
            objReader9 = objCommand9.ExecuteScalar()
        Next
        ' The line items are committed only after every grid row has been inserted without error.
        objTrans.Commit()
        '###### Registra Operazione ######
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The operator name logged with the operation is read from the main form's TextBox6.
        Dim Host As String = Principale.TextBox6.Text
        mysql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        Dim objCommand11 As New MySqlCommand(mysql, objConnection)
        objCommand11.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' Hour, minute and second are joined without zero padding, so 09:05:03 is written as
        ' "9:5:3" after the date formatted by Principale.DataMySql.
        objCommand11.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute & ":" & DateAndTime.Now.Second)
        ' The log text names the invoice by the number and year selected on the form.
        objCommand11.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        objCommand11.Parameters.AddWithValue("@Utente", Host)
        Dim objAdapter11 As MySqlDataAdapter
        objAdapter11 = objCommand11.ExecuteScalar
        ' Closes the connection on the success path, so the next call that opens it
        ' unconditionally does not fail.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        objReader7.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            ' Closes the connection first, so a later call can open it again.
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & (Me.Name.ToString) & vbCr & vbLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The error log sits in the application's startup folder, and each failure appends one
            ' line with the date, time, error number, form name and description.
            Dim filename As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        End If
    End Sub

    ''' <summary>
    ''' Suppresses every key except digits, backspace (code 8) and comma (code 44); for example "."
    ''' is dropped and "," is accepted, so decimals are entered with a comma.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the box on click only when it still holds the "0,00" placeholder; any other text is
    ''' left for editing.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click, like TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click, like TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Ignores the "Selezionare" placeholder. For a real year it enables the month combo,
        ' refills it, and disables and clears the number combo, so a number from the previous year
        ' cannot stay selected.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            ' riempimesi may disable ComboBox9 again when the year has no matching invoices,
            ' overriding the line above.
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            ' cancellafattura runs after every real year change.
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Uses two queries: the first counts the distinct months so the second can read exactly that
    ''' many rows into ComboBox9.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errore
        Dim objCommand1 As New MySqlCommand
        Dim Tabella As Integer
        Dim mysql As String
        ' Opens the connection only when it is closed, so this works whether or not the caller
        ' left it open; it is closed again at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand1.Connection = objConnection
        ' Counts distinct months of the chosen year among the FattureR rows whose Numerazione is
        ' empty.
        mysql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@Anno AND Numerazione ='') AS Mesi"
        Dim objCommand5 As New MySqlCommand(mysql, objConnection)
        objCommand5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objReader5 As MySqlDataReader
        objReader5 = objCommand5.ExecuteReader()
        objReader5.Read()
        Tabella = objReader5.Item(0)
        objReader5.Close()
        ' The list is cleared before either branch, so months from the previously chosen year
        ' never remain.
        ComboBox9.Items.Clear()
        ' A count of 0 shows "Nessuna fattura" and disables the combo instead of offering an empty
        ' list.
        If Tabella <> 0 Then
            mysql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@Anno AND Numerazione ='') AS Mesi"
            Dim objCommand As New MySqlCommand(mysql, objConnection)
            objCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim objReader As MySqlDataReader
            objReader = objCommand.ExecuteReader()
            Dim contatore As Integer
            ' Reads exactly the counted number of rows without checking Read's result, so the list
            ' relies on both queries returning the same months.
            For contatore = 0 To Tabella - 1
                objReader.Read()
                ComboBox9.Items.Add(objReader.Item(0))
            Next
            objReader.Close()
            ' "Selezionare" is shown as the combo text until the user picks a month.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        ' Same handler as in emettifattura: it closes the connection, shows the error and appends
        ' it to Error.log.
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & (Me.Name.ToString) & vbCr & vbLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        End If
    End Sub
End Class
