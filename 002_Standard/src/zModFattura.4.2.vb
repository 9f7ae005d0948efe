' Saves the edits made on this invoice form back to an existing invoice, and handles input on some
' of the form's fields. The invoice's ID is looked up once, from the number, year and numbering
' combo boxes. That ID is then the key for every later statement: the header update, the issuer
' and recipient snapshots, the rebuilt line items, the Table01 and Table03 records and the entry
' in the operations log. All statements share objConnection, which is opened if closed and closed
' at the end or in the error handler. The remaining handlers let the three amount boxes accept
' only digits, comma and backspace, and reset the month and number choices when the year changes.
Imports MySql.Data.MySqlClient

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    Private Sub emettifattura()
        ' Any runtime error jumps to GestioneErrori. On success execution falls through to the
        ' same label, where Err.Number is 0 and nothing more happens.
        On Error GoTo GestioneErrori
        Dim Data As Date
        Dim x, Y, z As Integer
        Dim cmd1 As MySqlCommand
        Dim cmd3 As MySqlCommand
        Dim cmd4 As MySqlCommand
        Dim sSQL As String
        Dim dbRead1 As MySqlDataReader
        Dim dbRead2 As MySqlDataReader
        Dim dbRead3 As MySqlDataReader
        Dim Adattatore As MySqlDataAdapter
        Dim idfattura As Integer
        Dim IPCX As Integer
        Dim MARCHIOCE As String
        Dim FatturaXXX As Integer
        Dim causale As String
        Dim CLI As Integer
        Dim choice As Object
        Dim cmd5 As MySqlCommand
        Dim Adattatore1 As MySqlDataAdapter
        Dim RAGSOCIALE As String
        Dim COGNOME As String
        Dim NOME As String
        Dim VIA As String
        Dim N As String
        Dim CAP As String
        Dim CITTA As String
        Dim STATO As String
        Dim PIVA As String
        Dim CF As String
        Dim REG As String
        Dim LOGO As String
        Dim PROVINCIA As String
        Dim intestazione As Object
        Dim Rigo As Integer
        Dim Descrizione2 As String
        Dim Codice2 As String
        Dim PrezzoU As String
        Dim ALIQ As String
        Dim Un As String
        Dim PR3 As String
        Dim Quant As String
        Dim percentuale As Double
        Dim percentualestring As String
        Dim Codice As String
        Dim cmd8 As MySqlCommand
        Dim Adattatore4 As MySqlDataAdapter
        Dim cmd9 As MySqlCommand
        Dim Stringa As String
        Dim cmd10 As MySqlCommand
        Dim Adattatore6 As MySqlDataAdapter
        Dim cmd11 As MySqlCommand
        Dim Stringa1 As String
        Dim Stringa2 As String
        Dim Adattatore9 As MySqlDataAdapter
        Dim cmd14 As MySqlCommand
        Dim adattatore10 As MySqlDataAdapter
        '*************************************************************************
        'INIZIALIZZO IL NUMERO DELLA FATTURA
        '*************************************************************************
        RAGSOCIALE = ""
        COGNOME = ""
        NOME = ""
        VIA = ""
        N = ""
        CAP = ""
        CITTA = ""
        STATO = ""
        PIVA = ""
        CF = ""
        REG = ""
        LOGO = ""
        PROVINCIA = ""
        cmd1 = New MySqlCommand
        ' The connection may have been left closed by an earlier call, so it is opened here before
        ' any command uses it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd1.Connection = objConnection
        'END *********************************************************************
        '*************************************************************************
        'salvo la data odierna se la scadenza è stata tolta serve per i pagamenti
        '*************************************************************************
        Data = Date.Now.Date
        z = Data.Day
        Y = Data.Month
        x = Data.Year
        'END *********************************************************************
        '*************************************************************************
        'CHECK IMPOSTA PREAGATO LASCIATA IN
        '*************************************************************************
        IPCX = 0
        ' The two check boxes become the values stored in the IPC and MarchioCE columns: 1 or 0,
        ' and "SI" or "NO".
        If CheckBox4.Checked = True Then
            IPCX = 1
        End If
        MARCHIOCE = "NO"
        If CheckBox5.Checked = True Then
            MARCHIOCE = "SI"
        End If
        ' Resolves the invoice's ID from the three visible keys. Every following statement targets
        ' rows by this ID.
        sSQL = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione"
        cmd1 = New MySqlCommand(sSQL, objConnection)
        cmd1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        dbRead1 = cmd1.ExecuteReader
        ' If no invoice matches, Read returns False and reading column 0 throws. The handler then
        ' runs before anything has been written.
        dbRead1.Read()
        FatturaXXX = dbRead1(0)
        dbRead1.Close()
        ' GIORNO keeps whatever value it already had when TextBox1 is empty, and that value goes
        ' into the UPDATE below.
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If
        ' Giorno, IPC and MarchioCE are joined into the SQL text as literals, while the other
        ' columns are passed as parameters.
        sSQL = "UPDATE Fatture SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM,IPC=" & IPCX & ",MarchioCE='" & MARCHIOCE & "' WHERE ID=" & FatturaXXX & ""
        cmd1 = New MySqlCommand(sSQL, objConnection)
        cmd1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        cmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd1.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        cmd1.Parameters.AddWithValue("@ST", TextBox15.Text)
        cmd1.Parameters.AddWithValue("@SIN", TextBox16.Text)
        cmd1.Parameters.AddWithValue("@SIM", TextBox17.Text)
        Adattatore = cmd1.ExecuteScalar
        'END *********************************************************************
        '*************************************************************************
        'controllo anche che i dati della fattura siano ancora presenti
        '*************************************************************************
        sSQL = "SELECT count(*) FROM DatiFatture"
        ' The issuer details are copied only when DatiFatture holds exactly one row. With 0 or 2
        ' rows, for example, every field stays "", and the IntestazioneFattura update below writes
        ' blanks.
        cmd3 = New MySqlCommand(sSQL, objConnection)
        dbRead1 = cmd3.ExecuteReader()
        dbRead1.Read()
        choice = dbRead1(0)
        dbRead1.Close()
        If choice = 1 Then
            sSQL = "SELECT * FROM DatiFatture"
            cmd1 = New MySqlCommand(sSQL, objConnection)
            dbRead1 = cmd1.ExecuteReader()
            dbRead1.Read()
            ' Columns are read by position, starting at 1, so column 0 is skipped. This depends on
            ' the table's column order.
            NOME = dbRead1(1).ToString
            VIA = dbRead1(2).ToString
            N = dbRead1(3).ToString
            CAP = dbRead1(4).ToString
            CITTA = dbRead1(5).ToString
            STATO = dbRead1(6).ToString
            PIVA = dbRead1(7).ToString
            CF = dbRead1(8).ToString
            REG = dbRead1(9).ToString
            LOGO = dbRead1(10).ToString
            dbRead1.Close()
        End If
        ' Stores a copy of the issuer details against this invoice, so the invoice keeps them even
        ' if DatiFatture changes later.
        sSQL = "UPDATE IntestazioneFattura SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & FatturaXXX & ""
        cmd5 = New MySqlCommand(sSQL, objConnection)
        cmd5.Parameters.AddWithValue("@Nome", NOME)
        cmd5.Parameters.AddWithValue("@Via", VIA)
        cmd5.Parameters.AddWithValue("@N", N)
        cmd5.Parameters.AddWithValue("@CAP", CAP)
        cmd5.Parameters.AddWithValue("@Citta", CITTA)
        cmd5.Parameters.AddWithValue("@Stato", STATO)
        cmd5.Parameters.AddWithValue("@Piva", PIVA)
        cmd5.Parameters.AddWithValue("@CF", CF)
        cmd5.Parameters.AddWithValue("@Reg", REG)
        cmd5.Parameters.AddWithValue("@Logo", LOGO)
        Adattatore1 = cmd5.ExecuteScalar
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' INSERISCO DATI DESTINATARIO
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        sSQL = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        cmd8 = New MySqlCommand(sSQL, objConnection)
        dbRead2 = cmd8.ExecuteReader()
        dbRead2.Read()
        CLI = dbRead2(0)
        dbRead2.Close()
        ' Customer data is reloaded from Anagrafica only when the customer exists and CheckBox2 is
        ' ticked. In every other case the values typed on the form are used.
        If CLI = 1 And CheckBox2.Checked = True Then
            ' se è un cliente
            sSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            cmd9 = New MySqlCommand(sSQL, objConnection)
            dbRead3 = cmd9.ExecuteReader()
            dbRead3.Read()
            ' Anagrafica fields are read by ordinal position, for example 31 for the province, so
            ' these indexes must follow the table layout.
            RAGSOCIALE = dbRead3(1).ToString
            COGNOME = dbRead3(3).ToString
            NOME = dbRead3(2).ToString
            VIA = dbRead3(8).ToString
            N = dbRead3(9).ToString
            CAP = dbRead3(10).ToString
            CITTA = dbRead3(7).ToString
            PIVA = dbRead3(17).ToString
            CF = dbRead3(4).ToString
            PROVINCIA = dbRead3(31).ToString
            STATO = dbRead3(11).ToString
            dbRead3.Close()
            intestazione = ""
            ' The Intestazione column gets "R" when RadioButton1 is checked and "CN" otherwise.
            If RadioButton1.Checked = True Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If
            sSQL = "UPDATE ClienteFattura SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione='" & intestazione & "' WHERE Fattura=" & FatturaXXX
            cmd9 = New MySqlCommand(sSQL, objConnection)
            cmd9.Parameters.AddWithValue("@RagSociale", RAGSOCIALE)
            cmd9.Parameters.AddWithValue("@Cognome", COGNOME)
            cmd9.Parameters.AddWithValue("@Nome", NOME)
            cmd9.Parameters.AddWithValue("@Via", VIA)
            cmd9.Parameters.AddWithValue("@N", N)
            cmd9.Parameters.AddWithValue("@CAP", CAP)
            cmd9.Parameters.AddWithValue("@Citta", CITTA)
            cmd9.Parameters.AddWithValue("@Piva", PIVA)
            cmd9.Parameters.AddWithValue("@CF", CF)
            cmd9.Parameters.AddWithValue("@Stato", STATO)
            cmd9.Parameters.AddWithValue("@Provincia", PROVINCIA)
            Adattatore4 = cmd9.ExecuteScalar()
        Else
            'AVVISO CHE I DATI SARANNO PRESI DAL PROGRAMMA
            MsgBox("La fattura sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            RAGSOCIALE = TextBox20.Text
            COGNOME = TextBox19.Text
            NOME = TextBox21.Text
            VIA = TextBox4.Text
            N = TextBox5.Text
            CAP = TextBox7.Text
            CITTA = TextBox3.Text
            PIVA = TextBox8.Text
            CF = TextBox9.Text
            PROVINCIA = TextBox22.Text
            STATO = TextBox18.Text
            intestazione = ""
            If RadioButton1.Checked = True Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If

            sSQL = "UPDATE ClienteFattura SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione='" & intestazione & "' WHERE Fattura=" & FatturaXXX
            cmd8 = New MySqlCommand(sSQL, objConnection)
            cmd8.Parameters.AddWithValue("@RagSociale", RAGSOCIALE)
            cmd8.Parameters.AddWithValue("@Cognome", COGNOME)
            cmd8.Parameters.AddWithValue("@Nome", NOME)
            cmd8.Parameters.AddWithValue("@Via", VIA)
            cmd8.Parameters.AddWithValue("@N", N)
            cmd8.Parameters.AddWithValue("@CAP", CAP)
            cmd8.Parameters.AddWithValue("@Citta", CITTA)
            cmd8.Parameters.AddWithValue("@Piva", PIVA)
            cmd8.Parameters.AddWithValue("@CF", CF)
            cmd8.Parameters.AddWithValue("@Stato", STATO)
            cmd8.Parameters.AddWithValue("@Provincia", PROVINCIA)
            Adattatore4 = cmd8.ExecuteScalar()
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' FINE INSERIMENTO DATI DESTINATARIO
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''

        'END *****************************************************
        'CANCELLO CONTENUTO PER WRRE CON REPLACE
        '*************************************************************************
        sSQL = "DELETE FROM ContenutoFattura WHERE Fattura=" & FatturaXXX & ""
        cmd4 = New MySqlCommand(sSQL, objConnection)
        Adattatore = cmd4.ExecuteScalar
        'END *********************************************************************
        '*************************************************************************
        'INSERISCO IL CONTENUTO
        '*************************************************************************
        For Rigo = 0 To DataGridView1.RowCount - 1
            causale = DataGridView1.Rows(Rigo).Cells(3).Value
            Descrizione2 = DataGridView1.Rows(Rigo).Cells(0).Value
            ' Replacing the comma turns decimal text such as "12,50" into "12.50" before it is
            ' stored.
            PrezzoU = DataGridView1.Rows(Rigo).Cells(1).Value.ToString.Replace(",", ".")
            Un = DataGridView1.Rows(Rigo).Cells(2).Value
            ALIQ = DataGridView1.Rows(Rigo).Cells(4).Value.ToString.Replace(",", ".")
            PR3 = DataGridView1.Rows(Rigo).Cells(9).Value.ToString.Replace(",", ".")
            Codice = DataGridView1.Rows(Rigo).Cells(6).Value
            Quant = DataGridView1.Rows(Rigo).Cells(7).Value.ToString.Replace(",", ".")
            Codice2 = DataGridView1.Rows(Rigo).Cells(2).Value
            ' The cell value is divided by 100 and turned back into text with the current culture.
            ' For example, 22 gives 0.22, which may render as "0,22"; the next line turns that
            ' into "0.22".
            percentuale = DataGridView1.Rows(Rigo).Cells(6).Value / 100
            percentualestring = percentuale
            percentualestring = percentualestring.Replace(",", ".")
            sSQL = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & FatturaXXX & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@Codice,@Prez3)"
            cmd10 = New MySqlCommand(sSQL, objConnection)
            cmd10.Parameters.AddWithValue("@Descrizione", causale)
            cmd10.Parameters.AddWithValue("@Un", Descrizione2)
            cmd10.Parameters.AddWithValue("@Quantita", PrezzoU)
            cmd10.Parameters.AddWithValue("@PrezzoUni", ALIQ)
            cmd10.Parameters.AddWithValue("@AliquotaIVA", percentualestring)
            cmd10.Parameters.AddWithValue("@Sconto", Quant)
            cmd10.Parameters.AddWithValue("@Codice", Codice2)
            cmd10.Parameters.AddWithValue("@Prez3", PR3)
            Adattatore6 = cmd10.ExecuteScalar
        Next
        '*************************************************************************
        'END INSERISCO IL CONTENUTO
        '*************************************************************************
        '**CONTROLLA SE IL DDT RISULTA LINKATO AD UNA FATTURA******
        sSQL = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & FatturaXXX & "'"
        'RICHIAMO IL CAMPO VERA O FALSA DELLA FATTURA SE LINKATO PER PRENDERE IL no FATT VEDERE MA NON SERVE
        cmd11 = New MySqlCommand(sSQL, objConnection)
        dbRead1 = cmd11.ExecuteReader
        dbRead1.Read()
        ' idfattura holds a row count here, not an ID.
        idfattura = dbRead1(0)
        dbRead1.Close()
        If idfattura > 0 Then
            Stringa = TextBox23.Text
            sSQL = "UPDATE Table01 SET CampoA2=@CampoA2 WHERE CampoA1='" & FatturaXXX & "'"
            cmd11 = New MySqlCommand(sSQL, objConnection)
            cmd11.Parameters.AddWithValue("@CampoA2", Stringa)
            Adattatore6 = cmd11.ExecuteScalar
        Else
            Stringa = TextBox23.Text
            sSQL = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & FatturaXXX & "',@CampoA2)"
            cmd11 = New MySqlCommand(sSQL, objConnection)
            cmd11.Parameters.AddWithValue("@CampoA2", Stringa)
            Adattatore6 = cmd11.ExecuteScalar
        End If
        '*******MODIFICATO PER LA FATTURA NOTA DI CREDITO*****'
        If ComboBox6.Visible = True Then
            Stringa1 = ""
            Stringa2 = ""
            Stringa1 = ComboBox6.Text
            Stringa2 = TextBox13.Text
            sSQL = "UPDATE Table03 SET CampoA1=@CampoA1, Note1=@Note1 WHERE CODICE='" & FatturaXXX & "'"
            cmd11 = New MySqlCommand(sSQL, objConnection)
            cmd11.Parameters.AddWithValue("@CampoA1", Stringa1)
            cmd11.Parameters.AddWithValue("@Note1", Stringa2)
            Adattatore9 = cmd11.ExecuteScalar
        Else
            Stringa1 = ""
            Stringa2 = ""
            sSQL = "UPDATE Table03 SET CampoA1='" & Stringa1 & "', Note1='" & Stringa2 & "' WHERE CODICE='" & FatturaXXX & "'"
            cmd11 = New MySqlCommand(sSQL, objConnection)
            Adattatore9 = cmd11.ExecuteScalar
        End If
        'REGISTRO L'OPERAZIONE
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim testo As String = Principale.TextBox6.Text
        ' The date text comes from Principale.DataMySql with "D". The time is joined from Now's
        ' parts without zero padding, so 9:05:03 is stored as "9:5:3".
        sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        cmd14 = New MySqlCommand(sSQL, objConnection)
        ' The log text names the invoice by number and year, and the user comes from
        ' Principale.TextBox6.
        cmd14.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmd14.Parameters.AddWithValue("@Utente", testo)
        adattatore10 = cmd14.ExecuteScalar
        ' The connection is closed on the success path, so the next caller has to open it again.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
GestioneErrori:
        ' Err.Number is non-zero only when control arrived here through On Error, not by falling
        ' through from the success path.
        If Err.Number <> 0 Then
            ' The connection is closed first, so a failed save does not leave it open.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogPath As String = Application.StartupPath & "\" & "Error.log"
            ' Each entry is one line: day/month/year, hour:minute, the error number, Err.Erl, the
            ' form name and the error description.
            Dim ErrorMessage As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            ' AppendAllText creates Error.log in the startup folder if it is missing and otherwise
            ' adds to the end of it.
            IO.File.AppendAllText(LogPath, ErrorMessage)
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (8) and comma (44) reach the box. Every other key is swallowed by
        ' setting Handled.
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then e.Handled = True
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" placeholder, so the user can type a value without deleting it
        ' first. Any other content is left as it is.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Uses the same filter as TextBox15: digits, backspace and comma only.
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then e.Handled = True
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Clears the "0,00" placeholder on click, as TextBox15 does.
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Uses the same digit, backspace and comma filter as the other two amount boxes.
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then e.Handled = True
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Clears the "0,00" placeholder on click. A value the user has entered stays.
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Every typed key is discarded, so the year can only be changed by picking from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Selecting a real year, anything other than the "Selezionare" prompt, enables the month
        ' combo and calls riempimesi. It then disables and empties the number combo and calls
        ' cancellafattura.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub
End Class
