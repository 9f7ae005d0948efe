' Handles input on an invoice-editing form and saves the edited invoice to a remote MySQL
' database. The key-press handlers block typing in two combo boxes. The text and selection
' handlers show or hide the heading choice and enable or disable the line-add button.
' UpFatturaOnLine builds its connection from settings on Principale and starts one transaction. It
' then inserts the invoice header, reads back its ID, and inserts the customer, each grid line, a
' note row and an optional article row before committing or rolling back. SbloccaFattureOnline
' clears the block flag for the current circuit, and the split-payment path appends a grid line
' that carries the summed VAT.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key press is marked handled, so typed text never reaches ComboBox10 and its value
    ''' changes only by picking from the list.
    ''' </summary>
    Private Sub ComboBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each new selection reruns riempicombofatture.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()
    End Sub
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        ' There are three cases. If company, surname and first name are all filled, the heading
        ' choice is shown. If the company is filled but surname or first name is empty, the choice
        ' is hidden and RadioButton1 is forced ("R" when saved). Otherwise, with no company, it is
        ' hidden and RadioButton2 is forced ("CN"). Example: TextBox20="X", TextBox19="" gives the
        ' second case.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' Runs after every branch, so it sees the check state each branch may have forced.
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' As with ComboBox10, typing is suppressed and only list selection changes ComboBox2.
    ''' </summary>
    Private Sub ComboBox2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' If TextBox14 or TextBox12 is not numeric, CDbl fails and the assignment is skipped, so
        ' that variable stays 0 and the test below still runs.
        On Error Resume Next
        Dim Valore, uu As Double
        Valore = CDbl(TextBox14.Text)
        uu = CDbl(TextBox12.Text)
        ' Button5 is enabled only when all six fields are non-empty and the TextBox14 value does
        ' not exceed TextBox12, or TextBox12 is negative. Example: 5 vs 10 enables, 15 vs 10
        ' disables, 15 vs -10 enables.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (Not (Valore > uu) Or uu < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the form's invoice and all its related rows in one transaction. It relies on the
    ''' Principale connection settings and on the grid column layout used below.
    ''' </summary>
    Private Sub UpFatturaOnLine()
        'CONNESSIONE AL DATABASE PER APPROVARE I CAMBIAMENTI
        Dim Connessione As New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        ' From here on, any runtime error jumps to ErrorHandler, which closes readers, rolls back
        ' and logs. Building the connection above happens before this handler is active.
        On Error GoTo ErrorHandler
        Dim LastComma, Month, Day, TipoPagamento, TipoPag, codiceprot, CodiceIban As String
        Dim Prez2, Des, Pezzo As String
        Dim Anno, NCliente, maxfattura As Integer
        Dim Eq As String
        Dim reader As MySqlDataReader
        Dim apar, apar1 As String
        Dim rs2 As MySqlDataAdapter
        Dim Numify, Quantify, ssss, Descrizione As String
        Dim myReader As MySqlDataReader
        Dim ID As String
        Dim finoame As Integer
        Dim dataprossimo As String
        Dim Query As String
        Dim cmd, cmd2 As MySqlCommand
        Dim reader133 As MySqlDataReader
        Dim cmd111 As MySqlCommand
        Dim last As Integer
        Dim o As Double
        Dim Transazione As MySqlTransaction = Nothing

        CodiceIban = ""
        TipoPagamento = ""
        LastComma = ""
        Day = ""
        Month = ""
        ID = ""
        apar = ""
        apar1 = ""
        TipoPag = ""
        codiceprot = ""

        If Connessione.State = ConnectionState.Closed Then
            Connessione.Open()
        End If

        If Connessione.State = ConnectionState.Closed Then
            Connessione.Open()
        End If
        ' All later commands run on this same connection, so the header, customer, line, note and
        ' article writes are committed or rolled back together.
        Transazione = Connessione.BeginTransaction()

        ' By position in the INSERT below, TextBox1 fills Giorno, ComboBox9 fills Mese and
        ' ComboBox1 fills Anno. maxfattura is also the Anno used in the ID lookup after the
        ' insert.
        Anno = CInt(TextBox1.Text)
        NCliente = CInt(ComboBox9.Text)
        maxfattura = CInt(ComboBox1.Text)

        Dim ListaNomeColonneIns As Object
        ListaNomeColonneIns = ""

        Dim ListaValoreColonneIns As Object
        ListaValoreColonneIns = ""

        ' Builds the NegozioN column list from 1 to TextBoxNMaxFatture. Only the column equal to
        ' TextBoxNegozioFatture gets its own number; the others get '0'. Example: max 3, shop 2
        ' gives ",Negozio1,Negozio2,Negozio3" and ",'0','2','0'". If max is below 1, both lists
        ' stay empty.
        For ind As Integer = 1 To Int(Principale.TextBoxNMaxFatture.Text)
            'Lista nome Colonne 
            ListaNomeColonneIns = ListaNomeColonneIns & ",Negozio" & CStr(ind)

            'Lista valore Colonne
            If ind = Int(Principale.TextBoxNegozioFatture.Text) Then
                ListaValoreColonneIns = ListaValoreColonneIns & ",'" & CStr(ind) & "'"
            Else
                ListaValoreColonneIns = ListaValoreColonneIns & ",'0'"
            End If
        Next

        ' Both lists start with a comma, so they append directly after the fixed columns.
        ' Operazione is always written as 'MOD'.
        Query = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione" & ListaNomeColonneIns & ") VALUES " &
                "(@Numero," & Anno & "," & NCliente & "," & maxfattura & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'MOD'" & ListaValoreColonneIns & ")"

        Dim cmd1666 = New MySqlCommand(Query, Connessione)
        cmd1666.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd1666.Parameters.AddWithValue("@Pagamento", ComboBox4.Text) 'Descrizione Pagamento
        ' Comma is swapped for a dot, so a locale-formatted "12,50" reaches the database as
        ' "12.50". The same applies to the other amounts below.
        cmd1666.Parameters.AddWithValue("@ST", TextBox15.Text.Replace(",", "."))
        cmd1666.Parameters.AddWithValue("@SIN", TextBox16.Text.Replace(",", "."))
        cmd1666.Parameters.AddWithValue("@SIM", TextBox17.Text.Replace(",", "."))
        cmd1666.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        cmd1666.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        cmd1666.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        ' The INSERT is executed through ExecuteScalar only for its effect; the returned value is
        ' not used.
        Dim rs66 As MySqlDataAdapter = cmd1666.ExecuteScalar

        'RECUPERA IL VALORE DELLA FATTURA 
        Query = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=" & CStr(maxfattura) & " AND Numerazione=@Numerazione AND Circuito=@Circuito"
        ' Finds the header by number, year, numbering series and circuit. Only the first row read
        ' is used. If none matches, Read returns False and Item(0) raises an error, which rolls
        ' everything back.
        cmd = New MySqlCommand(Query, Connessione)
        cmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        cmd.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        reader = cmd.ExecuteReader
        reader.Read()
        finoame = CInt(reader.Item(0))
        reader.Close()

        dataprossimo = ""

        If dataprossimo = "0" Then
        End If

        'INSERIMENTO DELLA TABELLA CLIENTE FATTURA
        Dim tipointest As Object = ""
        ' Intestazione is stored as "R" when RadioButton1 is checked, otherwise "CN".
        If RadioButton1.Checked = True Then tipointest = "R" Else tipointest = "CN"

        Dim cmd3333 As MySqlCommand
        Dim rs8 As MySqlDataAdapter

        ' The customer row is linked to the invoice through finoame, the ID found by the lookup
        ' above.
        Query = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (" & finoame & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione,@Circuito)"
        cmd3333 = New MySqlCommand(Query, Connessione)
        cmd3333.Parameters.AddWithValue("@RagSociale", TextBox20.Text) 'Ragione Sociale
        cmd3333.Parameters.AddWithValue("@Cognome", TextBox19.Text) 'Cognome
        cmd3333.Parameters.AddWithValue("@Nome", TextBox21.Text) 'Nome
        cmd3333.Parameters.AddWithValue("@Via", TextBox4.Text)
        cmd3333.Parameters.AddWithValue("@N", TextBox5.Text)
        cmd3333.Parameters.AddWithValue("@CAP", TextBox7.Text)
        cmd3333.Parameters.AddWithValue("@Citta", TextBox3.Text)
        cmd3333.Parameters.AddWithValue("@Piva", TextBox8.Text)
        cmd3333.Parameters.AddWithValue("@CF", TextBox9.Text)
        cmd3333.Parameters.AddWithValue("@Stato", TextBox18.Text)
        cmd3333.Parameters.AddWithValue("@Provincia", TextBox22.Text)
        cmd3333.Parameters.AddWithValue("@Intestazione", tipointest)
        cmd3333.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        rs8 = cmd3333.ExecuteScalar

        'NISTRIAMO QUI ALL'INTERNO ADESSO  INIZIAMO A SCRIVERE IL CONTENUTO
        For xxa = 0 To DataGridView1.RowCount - 1
            ' Grid column mapping for each line: 3 goes to Descrizione, 0 to Un, 1 to Quantità, 2
            ' to CODICE, 4 to PrezzoUni, 6 to AliquotaIVA, 7 to Sconto and 9 to Prez3.
            Eq = CStr(DataGridView1.Rows(xxa).Cells(3).Value)
            Descrizione = DataGridView1.Rows(xxa).Cells(0).Value
            Pezzo = DataGridView1.Rows(xxa).Cells(1).Value
            Des = DataGridView1.Rows(xxa).Cells(2).Value
            Prez2 = DataGridView1.Rows(xxa).Cells(4).Value
            Quantify = DataGridView1.Rows(xxa).Cells(6).Value
            Numify = DataGridView1.Rows(xxa).Cells(7).Value
            ssss = DataGridView1.Rows(xxa).Cells(9).Value

            ' The VAT cell is forced through CDbl, so a non-numeric rate raises an error and rolls
            ' back. ToString uses the current culture, hence the comma replacement when it is
            ' passed.
            o = CDbl(DataGridView1.Rows(xxa).Cells(6).Value)

            Query = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Circuito,Prez3) VALUES (" & finoame & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Circuito,@Prez3)"

            Dim cmd5 = New MySqlCommand(Query, Connessione)
            cmd5.Parameters.AddWithValue("@Descrizione", Eq)
            cmd5.Parameters.AddWithValue("@Un", Descrizione)
            ' An empty cell yields Nothing, and calling Replace on it raises an error. That aborts
            ' the whole save rather than skipping the line.
            cmd5.Parameters.AddWithValue("@Quantita", Pezzo.Replace(",", "."))
            cmd5.Parameters.AddWithValue("@PrezzoUni", Prez2.Replace(",", "."))
            cmd5.Parameters.AddWithValue("@AliquotaIVA", o.ToString.Replace(",", "."))
            cmd5.Parameters.AddWithValue("@Sconto", Numify.Replace(",", "."))
            cmd5.Parameters.AddWithValue("@CODICE", Des)
            cmd5.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            cmd5.Parameters.AddWithValue("@Prez3", ssss.Replace(",", "."))
            Dim rs55 As MySqlDataAdapter = cmd5.ExecuteScalar
        Next

        'RECUPERO L'ULTIMA FATTURA INSERITA
        Query = "SELECT ID FROM Fatture WHERE ID=" & CStr(cmd1666.LastInsertedId) & " AND Circuito=@Circuito"
        ' Table01 and Table03 are keyed by the ID of the Fatture row inserted above on this
        ' connection, read back after the line inserts, not by finoame.
        cmd = New MySqlCommand(Query, Connessione)
        cmd.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        myReader = cmd.ExecuteReader
        myReader.Read()
        ' If the header ID is not found for this circuit, Read returns False, Item(0) fails and
        ' the transaction is rolled back.
        last = CInt(myReader.Item(0))
        myReader.Close()

        Dim xAnn As String
        ' The TextBox23 text is saved as CampoA2 in the Table01 row tied to the invoice ID.
        xAnn = TextBox23.Text

        Query = "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES ('" & last & "',@CampoA2,@Circuito)"
        cmd2 = New MySqlCommand(Query, Connessione)
        cmd2.Parameters.AddWithValue("@CampoA2", xAnn)
        cmd2.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        rs2 = cmd2.ExecuteScalar

        Dim Articolo, NArticolo As String

        ' The Table03 row and the ARTIVA update happen only while ComboBox6 is visible; otherwise
        ' ARTIVA keeps the ComboBox6 text written in the header insert.
        If ComboBox6.Visible = True Then

            Articolo = ""
            NArticolo = ""

            Articolo = ComboBox6.Text
            ' Typographic apostrophes are turned into straight ones, and the cleaned text is also
            ' written back to TextBox13.
            TextBox13.Text = (TextBox13.Text).Replace("’", "'")
            NArticolo = CStr(TextBox13.Text)

            Query = "INSERT INTO Table03 (Codice,CampoA1,Note1,Circuito) VALUES ('" & last.ToString & "',@CampoA1,@Note1,@Circuito)"
            Dim cmd41333 = New MySqlCommand(Query, Connessione)
            cmd41333.Parameters.AddWithValue("@CampoA1", Articolo)
            cmd41333.Parameters.AddWithValue("@Note1", NArticolo)
            cmd41333.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim rs541 As MySqlDataAdapter = cmd41333.ExecuteScalar


            ' Reads back the new Table03 row through its Codice, which holds the invoice ID. The
            ' first matching row is taken.
            Query = "SELECT ID FROM Table03 WHERE Codice='" & last & "' AND Circuito=@Circuito"
            cmd111 = New MySqlCommand(Query, Connessione)
            cmd111.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            reader133 = cmd111.ExecuteReader
            reader133.Read()
            Dim number2 = reader133.Item(0)
            reader133.Close()

            ' Overwrites the header's ARTIVA with the Table03 row ID, so the invoice points to its
            ' note row instead of the raw ComboBox6 text.
            Query = "UPDATE Fatture SET ARTIVA=@ARTIVA WHERE ID=" & last & " AND Circuito=@Circuito"
            Dim cmd1555 = New MySqlCommand(Query, Connessione)
            cmd1555.Parameters.AddWithValue("@ARTIVA", number2.ToString)
            cmd1555.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim rs55 As MySqlDataAdapter = cmd1555.ExecuteScalar

        End If
        ' Reached only when every step above succeeded.
        Transazione.Commit()

        If Connessione.State = ConnectionState.Open Then
            Connessione.Close()
        End If

        ' Immediata is reset only on a successful save; the error path leaves it unchanged.
        Immediata = 0

        Exit Sub

' Readers are closed before Rollback because a MySQL connection cannot run another command while a
' data reader is open on it.
ErrorHandler:
        'Call that error handler
        If Not reader Is Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If Not myReader Is Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If Not reader133 Is Nothing AndAlso Not reader133.IsClosed Then reader133.Close()
        ' Rollback is attempted only if a transaction was started and the connection is still
        ' open.
        If Transazione IsNot Nothing AndAlso Connessione.State = ConnectionState.Open Then Transazione.Rollback()
        If Connessione.State = ConnectionState.Open Then
            Connessione.Close()
        End If
        ' Shows the error number and appends a line to Error.log in the startup folder, with date,
        ' time, error number, form name and description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim Testo As String
            Testo = Windows.Forms.Application.StartupPath & "\Error.log"

            File.AppendAllText(Testo, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Counts the TABBloccoFatture rows for the current circuit and, if there are any, sets Blocco
    ''' to '0' on all of them. Runs without a transaction.
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        'CONNESSIONE AL DATABASE PER APPROVARE I CAMBIAMENTI
        Dim Connessione As New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Try
            Dim Query As String
            Dim cmd11 As MySqlCommand
            Dim myReader11 As MySqlDataReader
            Dim NumRecord As Integer
            If Connessione.State = ConnectionState.Closed Then
                Connessione.Open()
            End If
            Query = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            cmd11 = New MySqlCommand(Query, Connessione)
            cmd11.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            myReader11 = cmd11.ExecuteReader
            myReader11.Read()
            NumRecord = CInt(myReader11.Item(0))
            myReader11.Close()
            ' With no matching rows nothing is written; no block row is created here.
            If NumRecord > 0 Then
                Query = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim cmd151 = New MySqlCommand(Query, Connessione)
                cmd151.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim rs55 As MySqlDataAdapter = cmd151.ExecuteScalar
            End If
            If Connessione.State = ConnectionState.Open Then
                Connessione.Close()
            End If
        Catch ex As Exception
            ' Inside this Catch, Err reflects the caught exception, so the message and log show
            ' its number and description.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Testo As String
            Testo = Windows.Forms.Application.StartupPath & "\Error.log"
            File.AppendAllText(Testo, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Refuses an empty grid, then asks a Yes/No question (style 4, exclamation 48 for the
    ''' warning). Only a Yes answer (6) adds the split-payment line.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        'Controllo che la fattura non sia vuota
        If DataGridView1.RowCount <= 0 Then
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", 48)
            Exit Sub
        End If
        If MsgBox("Applicare la riga di fattura 'split payment' ex art. 17-ter, DPR n. 633/72 ?", 4) = 6 Then
            InserireSplitPayment()
        End If
    End Sub
    ''' <summary>
    ''' The line must be added before sistemadecimali runs, so the decimal fix also covers the new
    ''' row.
    ''' </summary>
    Private Sub InserireSplitPayment()
        'Inserisco la riga tramite la funzione
        inseriscirigaSplitPayment()
        'Chiamo la funzione per sistemare i decimali
        sistemadecimali()
    End Sub
    ''' <summary>
    ''' Fills the entry fields with a zero-priced, zero-quantity line described as the art.17-ter
    ''' VAT note, then adds it to the grid through inserisciriga.
    ''' </summary>
    Private Sub inseriscirigaSplitPayment()
        ComboBox2.Text = "" 'Codice articolo
        TextBox10.Text = "0" 'CE
        ComboBox5.Text = ""  'udm
        TextBox11.Text = "IVA a Vs. carico ex art.17-ter,DPR n.633/72" 'Descrizione
        TextBox12.Text = "0" 'prezzo
        ComboBox3.Text = "0" ' quantità
        TextBox14.Text = "0" ' sconto

        Dim IVArow As Double
        ' VAT is summed before the new line is added, so the total covers only the existing rows.
        ' The Double result goes through ToString and back into a Double.
        IVArow = SommaIva().ToString

        'Inserisco la riga della tastiera nella griglia
        inserisciriga()

        'Aggiorno i totali
        aggiornatotali()

        'Aggiornata la riga di fattura contenente l'importo calcolato
        'dell'art.17-ter,DPR n.633/72 agendo sulla griglia:
        DataGridView1.Item(8, (DataGridView1.Rows.Count - 1)).Value = IVArow
        ' Columns 8 and 9 of the last row are set after aggiornatotali has run, so the totals
        ' grids are adjusted by hand below instead of recomputed.
        DataGridView1.Item(9, (DataGridView1.Rows.Count - 1)).Value = IVArow

        DataGridView2.Item(3, 0).Value = IVArow.ToString()
        ' Subtracts the VAT from the total in DataGridView3. Example: 122 with VAT 22 becomes 100.
        DataGridView3.Item(1, 0).Value = 1 * (DataGridView3.Item(1, 0).Value - IVArow)

    End Sub
    ''' <summary>
    ''' For each grid row, adds column 8 minus column 5 and returns the sum rounded to 2 decimals,
    ''' with halves rounded away from zero.
    ''' </summary>
    Function SommaIva() As Double
        'Funzione che calcola l'ammontare IVA da applicare con lo split payment
        SommaIva = 0
        Dim stringa2
        Dim x As Integer
        For x = 0 To DataGridView1.RowCount - 1
            SommaIva = (SommaIva + (DataGridView1.Item(8, x).Value - DataGridView1.Item(5, x).Value))
        Next x
        ' Checks whether the sum's text contains a single comma decimal separator and otherwise
        ' appends ",00". Example: 22 gives "22,00". With a comma culture it is read back as 22,
        ' while "21,456" rounds to 21.46.
        If UBound(Split(SommaIva.ToString, ",")) = 1 Then stringa2 = "" Else stringa2 = ",00"
        SommaIva = (Math.Round(SommaIva, 2, MidpointRounding.AwayFromZero).ToString() & stringa2)
    End Function
End Class
