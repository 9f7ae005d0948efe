' Saves a quote shown on the form back to the database and keeps the year and month pickers in
' step with the stored quotes. Choosing a year fills the month list through riempimesi and resets
' the number picker. emettifattura then uses the chosen number and year to find the quote's ID,
' and rewrites its header, its company block, its customer block and every content row. Both
' routines work on the shared objConnection, opening it on entry and closing it on the normal
' path. Errors are shown in a message box and appended to Error.log beside the executable.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The quote ID is looked up first because every later update and insert filters on it as
    ''' Fattura. No transaction wraps the statements, so when a later step fails the statements
    ''' already run stay in the database and the handler at Errore reports the failure.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo Errore
        Dim PERCIVA As Double
        Dim NomeDitta, localita, civico, via, nazione, codicefisc, partitaiva, logo, capsociale, regimeimpo As String
        Dim commandofattura, commandoditta, commandocliente, commandocontenuto, commandoclientepreventivo, commandoquoterichiesta As OleDb.OleDbCommand
        Dim readercliente, readerditta As OleDb.OleDbDataReader
        Dim numfattura As Integer
        Dim Descrizione, unit, quantita, prezzo, prezzovendita, aliq, sconto As String
        Dim causale As String
        Dim readerrubrica As OleDb.OleDbDataReader
        Dim adapcontenuto, adapcliente3, adapdatiditta, adaprecapito As OleDb.OleDbDataAdapter
        Dim datafattura As Date
        Dim giornoemissione, meseemissione, annoemissione As Integer
        Dim comandoreadercli As OleDb.OleDbCommand
        Dim comandoinsreg As OleDb.OleDbCommand
        Dim adapterinsreg As OleDb.OleDbDataAdapter
        commandofattura = New OleDb.OleDbCommand
        ' Open is called without checking the state, so the connection must be closed when this
        ' runs; if it is already open the call fails and control jumps to Errore.
        objConnection.Open()
        commandofattura.Connection = objConnection
        datafattura = Date.Now.Date
        giornoemissione = datafattura.Day
        meseemissione = datafattura.Month
        annoemissione = datafattura.Year
        ' The quote is found by the number in ComboBox7 and the year in ComboBox1. If no row
        ' matches, Read returns False and reading Item(0) raises an error, which ends the method
        ' at Errore before anything is written.
        Dim sqlfattura As String = "SELECT ID FROM Preventivi WHERE Numero=? AND Anno=?"
        Dim commandoreadernumfattura As New OleDb.OleDbCommand(sqlfattura, objConnection)
        commandoreadernumfattura.Parameters.AddWithValue("?", ComboBox7.Text)
        commandoreadernumfattura.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim readernumfattura As OleDb.OleDbDataReader
        readernumfattura = commandoreadernumfattura.ExecuteReader
        readernumfattura.Read()
        numfattura = readernumfattura.Item(0)
        readernumfattura.Close()
        'PARTE PER AGGIORNARE IL NUMERO FATTURA
        sqlfattura = "UPDATE Preventivi SET Numero=?,Giorno=" & GIORNO & ",Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=" & numfattura & ""
        ' OleDb parameters are positional, so the AddWithValue calls must follow the question
        ' marks in order: number, month from ComboBox9, year, payment from ComboBox4, then ST, SIN
        ' and SIM from TextBox15 to TextBox17. Giorno and the ID are concatenated into the text
        ' instead.
        commandoquoterichiesta = New OleDb.OleDbCommand(sqlfattura, objConnection)
        commandoquoterichiesta.Parameters.AddWithValue("?", ComboBox7.Text)
        commandoquoterichiesta.Parameters.AddWithValue("?", ComboBox9.Text)
        commandoquoterichiesta.Parameters.AddWithValue("?", ComboBox1.Text)
        commandoquoterichiesta.Parameters.AddWithValue("?", ComboBox4.Text)
        commandoquoterichiesta.Parameters.AddWithValue("?", TextBox15.Text)
        commandoquoterichiesta.Parameters.AddWithValue("?", TextBox16.Text)
        commandoquoterichiesta.Parameters.AddWithValue("?", TextBox17.Text)
        adaprecapito = commandoquoterichiesta.ExecuteScalar()
        'FINE AGGIORNAMENTO DELLA FATTURA
        sqlfattura = "SELECT * FROM DatiPreventivi"
        ' Only the first row of DatiPreventivi is read, and column 0 is skipped. Columns 1 to 10
        ' supply the company's name, street, number, postcode, city, country, VAT number, tax
        ' code, tax regime and logo.
        commandoditta = New OleDb.OleDbCommand(sqlfattura, objConnection)
        readerditta = commandoditta.ExecuteReader
        readerditta.Read()
        NomeDitta = readerditta.Item(1).ToString
        via = readerditta.Item(2).ToString
        civico = readerditta.Item(3).ToString
        capsociale = readerditta.Item(4).ToString
        localita = readerditta.Item(5).ToString
        nazione = readerditta.Item(6).ToString
        partitaiva = readerditta.Item(7).ToString
        codicefisc = readerditta.Item(8).ToString
        regimeimpo = readerditta.Item(9).ToString
        logo = readerditta.Item(10).ToString
        readerditta.Close()
        ' The company data is copied into the IntestazionePreventivo row whose Fattura equals the
        ' quote ID. Because this is an UPDATE, nothing is written if that row does not exist.
        sqlfattura = "UPDATE IntestazionePreventivo SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=" & numfattura & ""
        commandoditta = New OleDb.OleDbCommand(sqlfattura, objConnection)
        commandoditta.Parameters.AddWithValue("?", NomeDitta)
        commandoditta.Parameters.AddWithValue("?", via)
        commandoditta.Parameters.AddWithValue("?", civico)
        commandoditta.Parameters.AddWithValue("?", capsociale)
        commandoditta.Parameters.AddWithValue("?", localita)
        commandoditta.Parameters.AddWithValue("?", nazione)
        commandoditta.Parameters.AddWithValue("?", partitaiva)
        commandoditta.Parameters.AddWithValue("?", codicefisc)
        commandoditta.Parameters.AddWithValue("?", regimeimpo)
        commandoditta.Parameters.AddWithValue("?", logo)
        adapdatiditta = commandoditta.ExecuteScalar()
        'PARTE PER CONTROLLARE SE L'UTENTE HA SELEZIONATO UN CLIENTE AUTOMATICO O NO
        sqlfattura = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        ' The count tells whether the customer whose ID CLIENTE gives for the ComboBox8 selection
        ' is still in Anagrafica. A count of exactly 1 takes the stored record; any other count
        ' takes the values typed on the form.
        comandoreadercli = New OleDb.OleDbCommand(sqlfattura, objConnection)
        readercliente = comandoreadercli.ExecuteReader
        readercliente.Read()

        If readercliente.Item(0) = 1 Then

            sqlfattura = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            commandocliente = New OleDb.OleDbCommand(sqlfattura, objConnection)
            readerrubrica = commandocliente.ExecuteReader
            readerrubrica.Read()

            Dim regime As Object
            ' Anagrafica columns are read by position. Columns 1 to 7 give name, street, number,
            ' postcode, city, VAT number and tax code, column 11 gives the country, and column 31
            ' gives the value sent to Prov.
            NomeDitta = readerrubrica.Item(1).ToString
            via = readerrubrica.Item(2).ToString
            civico = readerrubrica.Item(3).ToString
            capsociale = readerrubrica.Item(4).ToString
            localita = readerrubrica.Item(5).ToString
            partitaiva = readerrubrica.Item(6).ToString
            codicefisc = readerrubrica.Item(7).ToString
            regime = readerrubrica.Item(31).ToString
            nazione = readerrubrica.Item(11).ToString
            readerrubrica.Close()
            Dim intclifatt As Object
            intclifatt = ""
            ' Intestazione is "R" when RadioButton1 is checked and "CN" otherwise; the Else branch
            ' repeats the same rule.
            If RadioButton1.Checked = True Then
                intclifatt = "R"
            Else
                intclifatt = "CN"
            End If
            sqlfattura = "UPDATE ClientePreventivo SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?  WHERE Fattura=" & numfattura & ""
            commandoclientepreventivo = New OleDb.OleDbCommand(sqlfattura, objConnection)
            commandoclientepreventivo.Parameters.AddWithValue("?", NomeDitta)
            commandoclientepreventivo.Parameters.AddWithValue("?", via)
            commandoclientepreventivo.Parameters.AddWithValue("?", civico)
            commandoclientepreventivo.Parameters.AddWithValue("?", capsociale)
            commandoclientepreventivo.Parameters.AddWithValue("?", localita)
            commandoclientepreventivo.Parameters.AddWithValue("?", partitaiva)
            commandoclientepreventivo.Parameters.AddWithValue("?", codicefisc)
            commandoclientepreventivo.Parameters.AddWithValue("?", nazione)
            commandoclientepreventivo.Parameters.AddWithValue("?", regime)
            commandoclientepreventivo.Parameters.AddWithValue("?", intclifatt)
            adapcliente3 = commandoclientepreventivo.ExecuteScalar()
        Else
            ' With no stored record, the customer block is filled from the form controls in the
            ' same parameter order as the branch above.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & ControlChars.Cr & "Il preventivo sarà emessa con i dati visualizzati.", vbExclamation)

            Dim IntClients As Object
            IntClients = ""

            If RadioButton1.Checked = True Then
                IntClients = "R"
            Else
                IntClients = "CN"
            End If

            sqlfattura = "UPDATE ClientePreventivo SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=? WHERE Fattura=" & numfattura & ""
            commandoclientepreventivo = New OleDb.OleDbCommand(sqlfattura, objConnection)
            commandoclientepreventivo.Parameters.AddWithValue("?", ComboBox1.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox8.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox3.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox4.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox5.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox7.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox9.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox18.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", TextBox22.Text)
            commandoclientepreventivo.Parameters.AddWithValue("?", IntClients)
            adapcliente3 = commandoclientepreventivo.ExecuteScalar()

        End If
        'FINE PER SALVARE DATI DEL CLIENTE
        sqlfattura = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & numfattura & ""
        ' All content rows of the quote are deleted and then rewritten from the grid. Rows removed
        ' in the grid therefore disappear, and an empty grid leaves the quote with no lines.
        commandocontenuto = New OleDb.OleDbCommand(sqlfattura, objConnection)
        adapcontenuto = commandocontenuto.ExecuteScalar()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            ' Grid cells map by index: 3 is the description, 0 the unit, 1 the quantity, 4 the
            ' sale price stored as PrezzoUni, 6 the VAT rate and 7 the discount.
            Descrizione = DataGridView1.Rows(i).Cells(3).Value
            unit = DataGridView1.Rows(i).Cells(0).Value
            quantita = DataGridView1.Rows(i).Cells(1).Value
            prezzo = DataGridView1.Rows(i).Cells(2).Value
            prezzovendita = DataGridView1.Rows(i).Cells(4).Value
            aliq = DataGridView1.Rows(i).Cells(6).Value
            sconto = DataGridView1.Rows(i).Cells(7).Value
            ' A numeric rate is taken as a percentage: "22" is stored as 0.22. "Esente" and an
            ' empty cell give 0.
            If IsNumeric(aliq) Then PERCIVA = CDbl(aliq) / 100 Else PERCIVA = 0
            ' PERCIVA is passed as a number, so the current culture does not affect it.
            sqlfattura = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & numfattura & ",?,?,?,?,?,?)"
            commandocontenuto = New OleDb.OleDbCommand(sqlfattura, objConnection)
            commandocontenuto.Parameters.AddWithValue("?", Descrizione)
            commandocontenuto.Parameters.AddWithValue("?", unit)
            commandocontenuto.Parameters.AddWithValue("?", quantita)
            commandocontenuto.Parameters.AddWithValue("?", prezzovendita)
            commandocontenuto.Parameters.AddWithValue("?", PERCIVA)
            commandocontenuto.Parameters.AddWithValue("?", sconto)
            adapcontenuto = commandocontenuto.ExecuteScalar()
        Next i
        ' Reopens the connection only if it was closed during the loop, so the log insert below
        ' has a connection to run on.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'PARTE PER SALVARE L'OPERAZIONE EFFETTUATA DALL'UTENTE---------------------------------------------------------------------------------------------------
        causale = Principale.TextBox6.Text
        ' Date and time are concatenated into the SQL text, and hour and minute are not
        ' zero-padded, so 9:05 is stored as "9:5". The user name comes from TextBox6 on the
        ' Principale form.
        sqlfattura = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        comandoinsreg = New OleDb.OleDbCommand(sqlfattura, objConnection)
        comandoinsreg.Parameters.AddWithValue("?", "Eliminata il preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        comandoinsreg.Parameters.AddWithValue("?", causale)
        adapterinsreg = comandoinsreg.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        'FINE PER SALVARE L'OPERAZIONE DELL'UTENTE----------------------------------------------------------------------------------------------------------------
        readercliente.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' Reached in two ways: by falling through on success, when Err.Number is 0 and nothing is
' reported, or by a jump from any runtime error after On Error GoTo.
Errore:
        If Err.Number <> 0 Then
            ' Closing here lets the next call's unconditional Open succeed.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each error appends one line to Error.log in the application folder, with the date,
            ' time, error number, form name and description. AppendAllText creates the file if it
            ' does not exist.
            Dim percorso1 As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(percorso1, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        Exit Sub
    End Sub


    ''' <summary>
    ''' Setting Handled discards the keystroke. Text pasted into the box does not raise KeyPress, so
    ''' it is not filtered.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only allow digits, backspace and the decimal comma.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            ' It's not a digit, backspace or comma.
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Only the exact text "0,00" is cleared. Any other value is kept.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
        Return
    End Sub

    ''' <summary>
    ''' Applies the same key filter as TextBox15 to the SIN amount that emettifattura saves.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Only allow digits, backspace and the decimal comma.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            ' It's not a digit, backspace or comma.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the 0,00 default on click, as TextBox15 does, lets a value be typed straight away.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
        Return
    End Sub

    ''' <summary>
    ''' Applies the same key filter to the SIM amount that emettifattura saves.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Only allow digits, backspace and the decimal comma.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            ' It's not a digit, backspace or comma.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the SIM box only while it still holds the 0,00 default.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
        Return
    End Sub

    ''' <summary>
    ''' Runs on each year selection except the placeholder "Selezionare". The months for that year
    ''' are reloaded into ComboBox9, and the quote number is cleared and disabled, so a number from
    ''' the previous year cannot stay selected.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub


    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have quotes in the year shown in ComboBox1. A
    ''' count query runs first, and the list query is then read exactly that many times. For
    ''' example, a year with quotes in March and June gives a count of 2, so two items are added.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo Errore
        Dim command, commandocombo2 As OleDb.OleDbCommand
        Dim nummesi, y As Integer
        Dim sql As String
        Dim readernuomese As OleDb.OleDbDataReader
        command = New OleDb.OleDbCommand

        ' The connection is opened only when closed, so this routine can also be called while it
        ' is already open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        command.Connection = objConnection

        sql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
        commandocombo2 = New OleDb.OleDbCommand(sql, objConnection)
        commandocombo2.Parameters.AddWithValue("?", ComboBox1.Text)
        readernuomese = commandocombo2.ExecuteReader
        readernuomese.Read()
        nummesi = CInt(readernuomese.Item(0))

        readernuomese.Close()

        ' The list is cleared before the branch, so months of a previous year never remain,
        ' including when the new year has none.
        ComboBox9.Items.Clear()

        If nummesi <> 0 Then
            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
            Dim readerlistamese As OleDb.OleDbDataReader
            Dim commandolistamese As OleDb.OleDbCommand
            commandolistamese = New OleDb.OleDbCommand(sql, objConnection)
            commandolistamese.Parameters.AddWithValue("?", ComboBox1.Text)
            readerlistamese = commandolistamese.ExecuteReader
            ' If the list query returns fewer rows than the earlier count, a Read past the end
            ' makes Item fail, and control goes to Errore.
            For y = 0 To nummesi - 1
                readerlistamese.Read()
                ComboBox9.Items.Add(readerlistamese.Item(0))
            Next y
            readerlistamese.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' With a count of 0, the placeholder text tells the user there are no quotes and the
            ' box is disabled.
            ComboBox9.Text = "Nessun Preventivo"
            ComboBox9.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' Errors are shown and appended to Error.log in the same format as in emettifattura.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim percorso1 As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(percorso1, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        Exit Sub
    End Sub

End Class
