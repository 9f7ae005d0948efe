' Lets the user pick a saved preventivo by year, month and number, then writes it back to the
' OleDb database. Choosing a year in ComboBox1 fills ComboBox9 with that year's months through
' riempimesi. Choosing a month fills ComboBox7 with numbers through riempinumeri, and choosing a
' number loads the document through caricadatifattura. emettifattura then finds the Preventivi row
' ID for the chosen number and year and uses it as the Fattura key to rewrite the header, the
' client block and the detail lines, and logs a row in Operazioni. The database methods share the
' form's objConnection, and each one that fails jumps to an Errore label that closes it, shows a
' message and appends to Error.log.
Imports System.Data.OleDb

Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day number written to the Giorno column of Preventivi when emettifattura saves; it is the
    ''' form-level value, not today's day.
    ''' </summary>
    Dim GIORNO As Integer

    ''' <summary>
    ''' Month selector: riempimesi fills it with the distinct months of the year in ComboBox1, its
    ''' choice drives riempinumeri, and emettifattura saves its text, converted with CInt, as the
    ''' Mese column.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Saves the selected preventivo: locates its Preventivi ID, rewrites the preventivo row, the
    ''' header, the client block and all detail lines keyed by that ID, then logs the operation. It
    ''' calls Open without checking state, so objConnection must be closed on entry.
    ''' </summary>
    Private Sub emettifattura()
        ' Any runtime error below jumps to Errore and skips the remaining steps; statements
        ' already executed stay in the database because nothing here wraps them in a transaction.
        On Error GoTo Errore
        Dim objCmd As New OleDbCommand 'Creo un nuovo oggetto di tipo OleDbCommand
        Dim comando, comando1, comando2, comando3, comando4, comando5 As OleDbCommand 'Creo dei nuovi oggetti di tipo OleDbCommand
        Dim x, agenzia, ABI, CAB, CIN, Descr, ABI_banca, CAB_agenzia As String 'Creo le varibili per memorizzare i vari campi delle tabelle
        Dim riga, riga1, righe As OleDbDataReader
        Dim risposta, risposta1, risposta2, risposta3 As OleDbDataAdapter
        Dim data_attuale As DateTime = Now() 'Prendo la data di sistema
        Dim anno, giornoOggi, mese, numero_bonifica, NumeroPreventivo As Integer
        Dim ricevuta As Double
        Dim risultato As OleDbDataReader
        Dim NumFattura As Integer
        Dim Prov As Object
        objConnection.Open() 'Apro la connessione
        objCmd.Connection = objConnection 'Assegno la connessione all'oggetto di tipo OleDbCommand

        data_attuale = data_attuale.Date 'Prendo la data senza ore
        giornoOggi = data_attuale.Day 'Prendo il giorno della data
        mese = data_attuale.Month 'Prendo il mese della data
        anno = data_attuale.Year 'Prendo l'anno della data


        ' The ID found by number and year becomes NumFattura, the Fattura key used for
        ' IntestazionePreventivo, ClientePreventivo and ContenutoPreventivo. If no row matches,
        ' reading riga1(0) raises and the handler at Errore takes over.
        Dim query1 As String = "SELECT ID FROM Preventivi WHERE Numero=? AND Anno=?"
        comando2 = New OleDbCommand(query1, objConnection) 'Ricavo il Numero di Fattura
        ' OleDb binds ? placeholders by position, so the order of AddWithValue calls, not the
        ' parameter names, decides which value goes to which column; this holds for every
        ' parameterised command in the form.
        comando2.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        comando2.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        riga1 = comando2.ExecuteReader()
        riga1.Read()
        NumFattura = riga1(0)

        riga1.Close()
        ' Numero and Anno are rewritten with the same values used to find the row, so in effect
        ' only Giorno, Mese, Pagamento, ST, SIN and SIM change.
        query1 = "UPDATE Preventivi SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?"
        comando = New OleDbCommand(query1, objConnection) 'Aggiorno i dati del Preventivo
        comando.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        comando.Parameters.AddWithValue("@Giorno", GIORNO)
        comando.Parameters.AddWithValue("@Mese", CInt(ComboBox9.Text))
        comando.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        comando.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        comando.Parameters.AddWithValue("@ST", TextBox15.Text)
        comando.Parameters.AddWithValue("@SIN", TextBox16.Text)
        comando.Parameters.AddWithValue("@SIM", TextBox17.Text)
        comando.Parameters.AddWithValue("@ID", NumFattura)
        risposta = comando.ExecuteScalar()
        '____________________________________
        '******* STAMPO INTESTAZIONE *******

        Dim query As String = "SELECT * FROM DatiPreventivi" 'Leggo i dati della tabella DatiPreventivi
        ' Only the first row of DatiPreventivi is read, and columns are taken by index 1 to 10 of
        ' SELECT *, so the table's column order matters; column 0 is skipped. An empty table makes
        ' riga(1) raise.
        comando1 = New OleDbCommand(query, objConnection) 'Creo il comando
        riga = comando1.ExecuteReader()
        riga.Read()
        Descr = riga(1).ToString 'Salvo il Nome
        ABI = riga(2).ToString 'Salvo la Via
        Dim CAP As String = riga(3).ToString 'Salvo il CAP
        CIN = riga(4).ToString 'Salvo la Città
        ABI_banca = riga(5).ToString 'Salvo lo Stato
        CAB_agenzia = riga(6).ToString 'Salvo Prov
        agenzia = riga(7).ToString 'Salvo il Civico
        x = riga(8).ToString 'Salvo il CF
        Dim Reg As String = riga(9).ToString 'Salvo la Regione
        Dim IL As String = riga(10).ToString 'Salvo il percorso del logo

        riga.Close() 'Chiudo il lettore

        ' The ten header columns receive DatiPreventivi columns 1 to 10 in the same order; if no
        ' IntestazionePreventivo row has this Fattura, the UPDATE changes nothing and raises no
        ' error.
        query1 = "UPDATE IntestazionePreventivo SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=?"
        comando3 = New OleDbCommand(query1, objConnection) 'Sovrascrivo l'intestazione del Preventivo
        comando3.Parameters.AddWithValue("@Nome", Descr)
        comando3.Parameters.AddWithValue("@Via", ABI)
        comando3.Parameters.AddWithValue("@N", CAP)
        comando3.Parameters.AddWithValue("@CAP", CIN)
        comando3.Parameters.AddWithValue("@Citta", ABI_banca)
        comando3.Parameters.AddWithValue("@Stato", CAB_agenzia)
        comando3.Parameters.AddWithValue("@Piva", agenzia)
        comando3.Parameters.AddWithValue("@CF", x)
        comando3.Parameters.AddWithValue("@Reg", Reg)
        comando3.Parameters.AddWithValue("@Logo", IL)
        comando3.Parameters.AddWithValue("@Fattura", NumFattura)
        risposta1 = comando3.ExecuteScalar()
        '*******************************************
        '_________________________________________
        '******* STAMPO LE GENERALITÀ DEL CLIENTE **

        query = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & "" 'Conto quanti record ci sono
        ' The count tells whether the client chosen in ComboBox8 still exists in Anagrafica; its
        ' ID is the value CLIENTE gives for the selected index, concatenated into the SQL text.
        ' The reader riga stays open until the end of the method.
        comando3 = New OleDbCommand(query, objConnection)
        riga = comando3.ExecuteReader()
        riga.Read()
        ' Only a count of exactly 1 copies the stored client data; any other count, such as 0 when
        ' no Anagrafica row has that ID, falls to the Else branch, which saves what the form
        ' shows.
        If riga(0) = 1 Then
            query = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & "" 'Leggo i dati della tabella Anagrafica
            comando4 = New OleDbCommand(query, objConnection) 'Creo il comando
            riga1 = comando4.ExecuteReader()
            riga1.Read()
            Descr = riga1(1).ToString 'Salvo il Nome
            ABI = riga1(2).ToString 'Salvo la Via
            CAP = riga1(3).ToString 'Salvo il N
            CIN = riga1(4).ToString 'Salvo il CAP
            ABI_banca = riga1(5).ToString 'Salvo la Città
            agenzia = riga1(6).ToString 'Salvo la P Iva
            x = riga1(7).ToString 'Salvo il CF
            ' Columns are taken by index: 1 to 7 go to Nome through CF, 11 to Stato and 31 to
            ' Prov, so a change in Anagrafica's column order changes what is saved.
            Prov = riga1(31).ToString 'Salvo la Sigla della Provincia
            CAB_agenzia = riga1(11).ToString 'Salvo lo Stato

            riga1.Close() 'Chiudo il lettore
            Dim xRec As Object = ""
            ' Intestazione stores R when RadioButton1 is checked and CN otherwise; both branches
            ' make the same choice.
            If RadioButton1.Checked = True Then
                xRec = "R"
            Else
                xRec = "CN"
            End If
            query = "UPDATE ClientePreventivo SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?  WHERE Fattura=?"
            comando5 = New OleDbCommand(query, objConnection) 'Sovrascrivo la Generalita del Cliente
            comando5.Parameters.AddWithValue("@Nome", Descr)
            comando5.Parameters.AddWithValue("@Via", ABI)
            comando5.Parameters.AddWithValue("@N", CAP)
            comando5.Parameters.AddWithValue("@CAP", CIN)
            comando5.Parameters.AddWithValue("@Citta", ABI_banca)
            comando5.Parameters.AddWithValue("@Piva", agenzia)
            comando5.Parameters.AddWithValue("@CF", x)
            comando5.Parameters.AddWithValue("@Stato", CAB_agenzia)
            comando5.Parameters.AddWithValue("@Prov", Prov)
            comando5.Parameters.AddWithValue("@Intestazione", xRec)
            comando5.Parameters.AddWithValue("@Fattura", NumFattura)
            risposta2 = comando5.ExecuteScalar()
        Else
            ' Chr(13) breaks the warning onto a second line; the update that follows takes every
            ' client field from the form's controls instead of Anagrafica.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "Il preventivo sarà emessa con i dati visualizzati.", vbExclamation)
            Dim xRec As Object = ""
            If RadioButton1.Checked = True Then
                xRec = "R"
            Else
                xRec = "CN"
            End If
            query = "UPDATE ClientePreventivo SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=? WHERE Fattura=?"
            comando5 = New OleDbCommand(query, objConnection) 'Sovrascrivo la Generalita del Cliente
            comando5.Parameters.AddWithValue("@Nome", ComboBox1.Text)
            comando5.Parameters.AddWithValue("@Via", TextBox8.Text)
            comando5.Parameters.AddWithValue("@N", TextBox3.Text)
            comando5.Parameters.AddWithValue("@CAP", TextBox4.Text)
            comando5.Parameters.AddWithValue("@Citta", TextBox5.Text)
            comando5.Parameters.AddWithValue("@Piva", TextBox7.Text)
            comando5.Parameters.AddWithValue("@CF", TextBox9.Text)
            comando5.Parameters.AddWithValue("@Stato", TextBox18.Text)
            comando5.Parameters.AddWithValue("@Prov", TextBox22.Text)
            comando5.Parameters.AddWithValue("@Intestazione", xRec)
            comando5.Parameters.AddWithValue("@Fattura", NumFattura)
            risposta2 = comando5.ExecuteScalar()
        End If

        '***************************************
        '******* STAMPO I DETTAGLI DEL PREVENTIVO  *******

        query = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & NumFattura & ""
        ' Deleting every detail row for this Fattura before reinserting one per grid row keeps
        ' repeated saves from duplicating lines and drops lines removed from the grid.
        Dim comandoCancContenuto As New OleDbCommand(query, objConnection) 'Creo un nuovo oggetto di tipo OleDbCommand
        Dim rispostaDelete As OleDbDataAdapter
        rispostaDelete = comandoCancContenuto.ExecuteScalar

        Dim percIVA As String
        ' Each grid row becomes one ContenutoPreventivo row. By position the values go to
        ' Descrizione from cell 3, Un from cell 0, Quantità from cell 1, PrezzoUni from cell 4,
        ' AliquotaIVA from cell 6 divided by 100, and Sconto from cell 7; cell 5 is not read.
        For indice As Integer = 0 To DataGridView1.RowCount - 1
            Dim xDescr, xQt, DescrPrev, pre_uni, xIVA, xSc As String
            xDescr = DataGridView1.Rows(indice).Cells(3).Value
            DescrPrev = DataGridView1.Rows(indice).Cells(0).Value
            pre_uni = DataGridView1.Rows(indice).Cells(1).Value
            xQt = DataGridView1.Rows(indice).Cells(2).Value
            xIVA = DataGridView1.Rows(indice).Cells(4).Value
            xSc = DataGridView1.Rows(indice).Cells(6).Value
            percIVA = DataGridView1.Rows(indice).Cells(7).Value
            ' A numeric rate is taken as a percentage: "22" is stored as 0.22. "Esente" and an
            ' empty cell give 0.
            If IsNumeric(xSc) Then ricevuta = CDbl(xSc) / 100 Else ricevuta = 0
            query = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (?,?,?,?,?,?,?)" 'Creo il comando di inserimento del contenuto del Preventivo
            comando = New OleDbCommand(query, objConnection) 'Creo il comando
            comando.Parameters.AddWithValue("@Fattura", NumFattura)
            ' If(value, String.Empty) replaces a cell value of Nothing with an empty string before
            ' it is bound.
            comando.Parameters.AddWithValue("@Descrizione", If(xDescr, String.Empty))
            comando.Parameters.AddWithValue("@Un", If(DescrPrev, String.Empty))
            comando.Parameters.AddWithValue("@Quantita", If(pre_uni, String.Empty))
            comando.Parameters.AddWithValue("@PrezzoUni", If(xIVA, String.Empty))
            ' Sent as a Double, so the current culture does not change the value.
            comando.Parameters.AddWithValue("@AliquotaIVA", ricevuta)
            comando.Parameters.AddWithValue("@Sconto", If(percIVA, String.Empty))
            risposta = comando.ExecuteScalar()
        Next
        ' Reopens only when closed; normally the connection opened at the start is still open here
        ' and is reused.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The operator name for the log comes from TextBox6 on the Principale form.
        Dim utente As String = Principale.TextBox6.Text
        query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);" 'Salvo l'operazione nella tabella Operazioni
        Dim comandoAnnullaFat As New OleDbCommand(query, objConnection) 'Creo un nuovo oggetto di tipo OleDbCommand
        ' Data is today's date as text in the current culture; Ora joins hour and minute without
        ' zero padding, so 9:05 is stored as 9:5.
        comandoAnnullaFat.Parameters.AddWithValue("@Data", CStr(Now.Date))
        comandoAnnullaFat.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        ' The text combines the number from ComboBox7 and the year from ComboBox1, e.g. number 12
        ' gives Eliminata il preventivo N°12 del followed by the year.
        comandoAnnullaFat.Parameters.AddWithValue("@Testo", "Eliminata il preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        comandoAnnullaFat.Parameters.AddWithValue("@Utente", utente)
        Dim rispostaOP As OleDbDataAdapter
        rispostaOP = comandoAnnullaFat.ExecuteScalar
        '******************************************'
        If objConnection.State = ConnectionState.Open Then
            ' Leaves the connection closed, which the unconditional Open at the start of the next
            ' emettifattura call requires.
            objConnection.Close()
        End If
        '***************************************
        riga.Close()
        '********************************************
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' On success execution falls through to this label with Err.Number equal to 0, so the block below
' runs only after an error.
Errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The handler closes the connection if open, shows the error number, and appends one
            ' line to Error.log in the startup folder with day, month and year joined by slashes,
            ' hour and minute, the number and the description.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44), the decimal separator of
    ''' the 0,00 default; setting Handled discards any other key.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the 0,00 default so the user can type a value; any other content is kept.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the 0,00 default on click, like TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter for TextBox17.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the 0,00 default on click, like the other two amount boxes.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A real year choice, not the Selezionare prompt, refills the months and empties and disables
    ''' the number list, so a number from the old year cannot stay selected. Enabling ComboBox9
    ''' first is overridden by riempimesi when the year has no preventivi.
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
    ''' Fills ComboBox9 with the distinct months that have preventivi in the year in ComboBox1. The
    ''' count is read first and then bounds the Read calls on the second query; with 0 the combo
    ''' shows Nessun Preventivo and is disabled. The connection is opened only when closed and is
    ''' closed before returning.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo Errore
        Dim objCmd As New OleDbCommand 'Creo un nuovo oggetto di tipo OleDbCommand
        Dim comando1, comando2 As OleDbCommand
        Dim risposta2 As OleDbDataReader
        Dim conteggio As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open() 'Apro la connessione
        End If
        objCmd.Connection = objConnection 'Assegno la connessione all'oggetto di tipo OleDbCommand
        Dim query As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
        comando1 = New OleDbCommand(query, objConnection)
        ' CInt on the year text raises if it is not a number, sending control to Errore.
        comando1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        risposta2 = comando1.ExecuteReader()
        risposta2.Read()
        conteggio = risposta2(0)
        risposta2.Close()
        ComboBox9.Items.Clear()
        If conteggio <> 0 Then
            query = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
            comando2 = New OleDbCommand(query, objConnection)
            comando2.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
            Dim risposta1 As OleDbDataReader = comando2.ExecuteReader()
            ' The loop relies on the second query returning conteggio rows, which holds because
            ' both queries use the same DISTINCT Mese filter on Anno.
            For i As Integer = 0 To conteggio - 1
                risposta1.Read()
                ComboBox9.Items.Add(risposta1(0))
            Next
            risposta1.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessun Preventivo"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox7 with the Numero of every preventivo in the selected year and month, with the
    ''' same count-then-read pattern as riempimesi; no match leaves it disabled with Nessun
    ''' Preventivo.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo Errore
        Dim objCmd As New OleDbCommand 'Creo un nuovo oggetto di tipo OleDbCommand
        Dim comando1, comando2 As OleDbCommand
        Dim risposta2 As OleDbDataReader
        Dim conteggio As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open() 'Apro la connessione
        End If
        objCmd.Connection = objConnection 'Assegno la connessione all'oggetto di tipo OleDbCommand
        Dim query As String = "SELECT count(*) FROM Preventivi WHERE Anno=? AND Mese=?"
        comando1 = New OleDbCommand(query, objConnection)
        comando1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        ' CInt needs a month number here; ComboBox9_SelectedIndexChanged does not call this method
        ' while the text is Selezionare.
        comando1.Parameters.AddWithValue("@Mese", CInt(ComboBox9.Text))
        risposta2 = comando1.ExecuteReader()
        risposta2.Read()
        conteggio = risposta2(0)
        risposta2.Close()
        ComboBox7.Items.Clear()
        If conteggio <> 0 Then
            query = "SELECT Numero FROM Preventivi WHERE Anno=? AND Mese=?"
            comando2 = New OleDbCommand(query, objConnection)
            comando2.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
            comando2.Parameters.AddWithValue("@Mese", CInt(ComboBox9.Text))
            Dim risposta1 As OleDbDataReader = comando2.ExecuteReader()
            For i As Integer = 0 To conteggio - 1
                risposta1.Read()
                ComboBox7.Items.Add(risposta1(0))
            Next
            risposta1.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun Preventivo"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

        End If
    End Sub

    ''' <summary>
    ''' Once a month is chosen, loads its numbers and calls cancellafattura, as the year handler
    ''' does.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If
    End Sub


    ''' <summary>
    ''' SelectedIndex is -1 after the list is cleared or reset, so only a real selection loads the
    ''' preventivo.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        If ComboBox7.SelectedIndex <> -1 Then
            caricadatifattura()
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen preventivo through riempifattura, then records the grid's row count and
    ''' page count and enables Button6.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages of 20 rows: Int floors 1 + rows/20 - 0.01, so 20 rows give Int(1.99) = 1, 21 give
        ' Int(2.04) = 2, 40 give Int(2.99) = 2, and an empty grid gives Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub

End Class
