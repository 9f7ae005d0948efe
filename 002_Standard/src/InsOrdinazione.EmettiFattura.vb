' Saves the order shown on the form as database rows, all inside one OLE DB transaction held in
' the shared trans field. emettifattura inserts the order header and reads back its ID. That ID is
' then the key of every later row: company header, VAT rates, customer block, one content row per
' grid line, Table01 and the Operazioni log. For each grid line, RicavaIDMerce turns the code into
' a Merce ID, and controllaMerceOrdinata adds a MerceOrdinata row when CheckBox4 is ticked. Both
' helpers must run while trans is pending, since their commands enlist in it. The last handlers
' filter keys in TextBox15 and TextBox16.
Imports System.IO
Imports System.Data.OleDb
Imports Standard.Funzioni

Partial Public Class InsOrdinazione
    Inherits Form

    ' The transaction of the order being saved, begun by emettifattura: the commands it runs, and
    ' those of controllaMerceOrdinata and RicavaIDMerce that it calls, run in it, and closing the
    ' connection in its errorHandler rolls back what they wrote.
    Dim trans As OleDbTransaction

    ''' <summary>
    ''' The ID read back from Ordinazioni goes into idcliente and is the Fattura or IDFattura key of
    ''' every later insert. The variable holds an order ID, not a customer ID. Nothing is committed
    ''' until every step has run.
    ''' </summary>
    Private Function emettifattura() As Boolean
        ' True once all is saved; False after an error, which has been shown and logged.
        On Error GoTo errorHandler
        Dim comando As OleDbCommand
        Dim adattatore As OleDbDataAdapter
        Dim dataordinazione As Date
        Dim giorno, mese, anno As Integer
        Dim reader As OleDbDataReader
        Dim count As Object
        Dim idcliente As Integer
        Dim comando3 As OleDbCommand
        Dim adapter3, adapteriva As OleDbDataAdapter
        Dim query As String
        Dim commandprodotti As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        commandprodotti.Connection = objConnection
        ' The state is checked again after numerofattura, so BeginTransaction always finds an open
        ' connection.
        numerofattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        trans = objConnection.BeginTransaction()
        ' Implicit conversion. A non-numeric order number raises an error here, and control goes
        ' to errorHandler before anything is written.
        idcliente = TextBox1.Text
        ' TextBox2 is parsed with the current culture. Text that is not a date raises an error and
        ' the save stops.
        dataordinazione = TextBox2.Text
        giorno = dataordinazione.Day
        mese = dataordinazione.Month
        anno = dataordinazione.Year
        ' CheckBox4 fills the Confermato column with "SI" or "NO". The same box also decides, per
        ' line, whether controllaMerceOrdinata runs.
        Dim daemettere As String = "NO"
        If CheckBox4.Checked = True Then
            daemettere = "SI"
        End If
        ComboBox4.Text = ComboBox4.Text.Replace("'", "''")
        ' Text values are quoted with apostrophes doubled, so un'ora becomes 'un''ora'. The order
        ' number and the delivery days are unquoted numbers, and Consegnata starts at 0. TextBox23
        ' is stored as Validita.
        query = "INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna) VALUES (" & TextBox1.Text & "," & giorno & "," & mese & "," & anno & ",'" & ComboBox4.Text & "','" & TextBox15.Text.Replace("'", "''") & "','" & TextBox16.Text.Replace("'", "''") & "','" & TextBox17.Text.Replace("'", "''") & "','" & ComboBox6.Text.Replace("'", "''") & "','" & TextBox23.Text.Replace("'", "''") & "','" & daemettere & "',0," & NumericUpDown1.Value & ")"
        comando = New OleDbCommand(query, objConnection, trans)
        adattatore = comando.ExecuteScalar
        ComboBox4.Text = ComboBox4.Text.Replace("''", "'")
        Dim comando77 As OleDbCommand
        Dim lettore77 As OleDbDataReader
        ' The new row is found by number and year, and Read takes the first row returned. The
        ' number must therefore be unique within a year for the right ID to be used.
        query = "SELECT ID FROM Ordinazioni WHERE Numero=" & TextBox1.Text & " AND Anno=" & anno & ""
        comando77 = New OleDbCommand(query, objConnection, trans)
        lettore77 = comando77.ExecuteReader
        lettore77.Read()
        idcliente = lettore77(0)
        lettore77.Close()
        ' The company header is copied only when DatiOrdinazione holds exactly one row. With zero
        ' or several rows, every field stays "" and an empty header row is still inserted below.
        query = "SELECT count(*) FROM DatiOrdinazione"
        commandprodotti = New OleDbCommand(query, objConnection, trans)
        reader = commandprodotti.ExecuteReader
        reader.Read()
        count = reader(0)
        reader.Close()
        Dim nome0, indirizzo1, n2, cap2, citta2, stato2, piva2, cf2, reg2, logo2 As String
        nome0 = ""
        indirizzo1 = ""
        n2 = ""
        cap2 = ""
        citta2 = ""
        stato2 = ""
        piva2 = ""
        cf2 = ""
        reg2 = ""
        logo2 = ""
        If count = 1 Then
            Dim comando14 As OleDbCommand
            Dim lettore14 As OleDbDataReader
            ' SELECT * is read by position. Columns 1 to 10 must stay in Nome, Via, N, CAP, Citta,
            ' Stato, Piva, CF, Reg, Logo order, and column 0 is skipped.
            query = "SELECT * FROM DatiOrdinazione"
            comando14 = New OleDbCommand(query, objConnection, trans)
            lettore14 = comando14.ExecuteReader
            lettore14.Read()
            nome0 = lettore14(1).ToString
            indirizzo1 = lettore14(2).ToString
            n2 = lettore14(3).ToString
            cap2 = lettore14(4).ToString
            citta2 = lettore14(5).ToString
            stato2 = lettore14(6).ToString
            piva2 = lettore14(7).ToString
            cf2 = lettore14(8).ToString
            reg2 = lettore14(9).ToString
            logo2 = lettore14(10).ToString
            nome0 = nome0.Replace("'", "''")
            indirizzo1 = indirizzo1.Replace("'", "''")
            n2 = n2.Replace("'", "''")
            cap2 = cap2.Replace("'", "''")
            citta2 = citta2.Replace("'", "''")
            stato2 = stato2.Replace("'", "''")
            piva2 = piva2.Replace("'", "''")
            cf2 = cf2.Replace("'", "''")
            reg2 = reg2.Replace("'", "''")
            logo2 = logo2.Replace("'", "''")
            lettore14.Close()
        End If
        query = "INSERT INTO IntestazioneOrdinazione (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & idcliente & ",'" & nome0 & "','" & indirizzo1 & "','" & n2 & "','" & cap2 & "','" & citta2 & "','" & stato2 & "','" & piva2 & "','" & cf2 & "','" & reg2 & "','" & logo2 & "')"
        comando3 = New OleDbCommand(query, objConnection, trans)
        adapter3 = comando3.ExecuteScalar
        ' OLE DB binds the ? placeholders by position, so the AddWithValue calls must keep this
        ' order. The four rate texts currently shown on Principale are stored with the order.
        query = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,?,?,?,?)"
        Dim command1000 As OleDbCommand
        command1000 = New OleDbCommand(query, objConnection, trans)
        command1000.Parameters.AddWithValue("@IDFattura", idcliente)
        command1000.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        command1000.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        command1000.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        command1000.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        adapteriva = command1000.ExecuteScalar()
        Dim cercatipocliente As String = ""
        ' With no immediate customer and a selection in ComboBox1, the ID comes from CLIENTE at
        ' the same index. Otherwise the Integer 0 goes into the String, giving "0".
        If Immediata = 0 And ComboBox1.SelectedIndex <> -1 Then cercatipocliente = CLIENTE(ComboBox1.SelectedIndex) Else cercatipocliente = 0
        query = "SELECT count(*) FROM Fornitori WHERE ID=" & cercatipocliente & ""
        Dim command10 As OleDbCommand
        command10 = New OleDbCommand(query, objConnection, trans)
        Dim reader10 As OleDbDataReader = command10.ExecuteReader
        reader10.Read()
        Dim ragsociale5, nome5, cognome5 As String
        Dim via5, civico5, cap5, citta5, Paese5, piva5, cf5 As String
        ' The supplier's stored data is used only when exactly one Fornitori row matches.
        ' Otherwise the Else branch builds the block from the text boxes.
        If reader10(0) = 1 Then
            ' Read by position. Column 1 fills RagSociale, 2 Cognome, 3 Nome, 4 CF, 7 Città, 8
            ' Via, 9 N, 10 CAP, 11 Stato and 17 Piva. Column 31 goes into Provincia despite its
            ' variable name.
            query = "SELECT * FROM Fornitori WHERE ID=" & cercatipocliente & ""
            Dim command11 As OleDbCommand
            Dim reader11 As OleDbDataReader
            Dim passaggiodenaro5 As Object
            command11 = New OleDbCommand(query, objConnection, trans)
            reader11 = command11.ExecuteReader
            reader11.Read()
            ragsociale5 = reader11(1).ToString
            cognome5 = reader11(2).ToString
            nome5 = reader11(3).ToString
            via5 = reader11(8).ToString
            civico5 = reader11(9).ToString
            cap5 = reader11(10).ToString
            citta5 = reader11(7).ToString
            piva5 = reader11(17).ToString
            cf5 = reader11(4).ToString
            passaggiodenaro5 = reader11(31).ToString
            Paese5 = reader11(11).ToString
            nome5 = nome5.Replace("'", "''")
            ragsociale5 = ragsociale5.Replace("'", "''")
            cognome5 = cognome5.Replace("'", "''")
            via5 = via5.Replace("'", "''")
            civico5 = civico5.Replace("'", "''")
            cap5 = cap5.Replace("'", "''")
            citta5 = citta5.Replace("'", "''")
            piva5 = piva5.Replace("'", "''")
            cf5 = cf5.Replace("'", "''")
            passaggiodenaro5 = passaggiodenaro5.Replace("'", "''")
            Paese5 = Paese5.Replace("'", "''")
            reader11.Close()
            Dim intestazione9 As Object = ""
            ' Intestazione is "R" when RadioButton1 is checked. Otherwise it is "CN", unless
            ' Immediata is 1 and TextBox20 holds text, which gives "R" again.
            If RadioButton1.Checked Then
                intestazione9 = "R"
            Else
                intestazione9 = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then intestazione9 = "R"
            End If
            query = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & idcliente & ",'" & ragsociale5 & "','" & cognome5 & "','" & nome5 & "','" & via5 & "','" & civico5 & "','" & cap5 & "','" & citta5 & "','" & piva5 & "','" & cf5 & "','" & Paese5 & "','" & passaggiodenaro5 & "','" & intestazione9 & "')"
            Dim command72 As OleDbCommand
            Dim adapter72 As OleDbDataAdapter
            command72 = New OleDbCommand(query, objConnection, trans)
            adapter72 = command72.ExecuteScalar
        Else
            ' The warning appears only when an ID was chosen but the count was not 1.
            If cercatipocliente <> 0 Then MsgBox("I Dati del Fornitore sono stati rimossi dal DataBase!" & Chr(13) & "L'Ordinazione sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            TextBox8.Text = TextBox8.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            TextBox4.Text = TextBox4.Text.Replace("'", "''")
            TextBox5.Text = TextBox5.Text.Replace("'", "''")
            TextBox6.Text = TextBox6.Text.Replace("'", "''")
            TextBox7.Text = TextBox7.Text.Replace("'", "''")
            TextBox9.Text = TextBox9.Text.Replace("'", "''")
            TextBox20.Text = TextBox20.Text.Replace("'", "''")
            TextBox19.Text = TextBox19.Text.Replace("'", "''")
            TextBox21.Text = TextBox21.Text.Replace("'", "''")
            TextBox22.Text = TextBox22.Text.Replace("'", "''")
            TextBox18.Text = TextBox18.Text.Replace("'", "''")
            Dim ocn As Object = ""
            If RadioButton1.Checked Then ocn = "R" Else ocn = "CN"
            If Immediata = 1 And TextBox20.Text <> "" Then ocn = "R"
            ' TextBox20 feeds RagSociale, 19 Cognome, 21 Nome, 4 Via, 5 N, 7 CAP, 3 Città, 8 Piva,
            ' 9 CF, 18 Stato and 22 Provincia.
            query = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & idcliente & ",'" & TextBox20.Text & "','" & TextBox19.Text & "','" & TextBox21.Text & "','" & TextBox4.Text & "','" & TextBox5.Text & "','" & TextBox7.Text & "','" & TextBox3.Text & "','" & TextBox8.Text & "','" & TextBox9.Text & "','" & TextBox18.Text & "','" & TextBox22.Text & "','" & ocn & "')"
            Dim command56 As OleDbCommand
            Dim adapter56 As OleDbDataAdapter
            command56 = New OleDbCommand(query, objConnection, trans)
            adapter56 = command56.ExecuteScalar()
            TextBox8.Text = TextBox8.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            TextBox4.Text = TextBox4.Text.Replace("''", "'")
            TextBox5.Text = TextBox5.Text.Replace("''", "'")
            TextBox6.Text = TextBox6.Text.Replace("''", "'")
            TextBox7.Text = TextBox7.Text.Replace("''", "'")
            TextBox9.Text = TextBox9.Text.Replace("''", "'")
            TextBox20.Text = TextBox20.Text.Replace("''", "'")
            TextBox19.Text = TextBox19.Text.Replace("''", "'")
            TextBox21.Text = TextBox21.Text.Replace("''", "'")
            TextBox22.Text = TextBox22.Text.Replace("''", "'")
            TextBox18.Text = TextBox18.Text.Replace("''", "'")
        End If
        Dim PrezzoUnitarioScontato As Double
        Dim rg As Integer
        Dim prezzounitario, sconto3, codice, t9, s9, um3, Prezzo3 As String
        Dim outletdescrizione As String
        ' Grid cells map by index: 0 unit, 1 quantity, 2 code, 3 description, 4 price, 6 rate, 7
        ' discount, 9 price with three decimals. The variable names do not follow this mapping, so
        ' check the INSERT column list.
        For rg = 0 To DataGridView1.RowCount - 1
            t9 = DataGridView1.Rows(rg).Cells(3).Value
            um3 = DataGridView1.Rows(rg).Cells(0).Value
            prezzounitario = DataGridView1.Rows(rg).Cells(1).Value
            Prezzo3 = DataGridView1.Rows(rg).Cells(2).Value
            s9 = DataGridView1.Rows(rg).Cells(4).Value
            sconto3 = DataGridView1.Rows(rg).Cells(9).Value
            codice = DataGridView1.Rows(rg).Cells(6).Value
            outletdescrizione = DataGridView1.Rows(rg).Cells(7).Value
            ' An empty description cell leaves t9 as Nothing. Replace then raises an error and the
            ' whole save stops.
            t9 = t9.Replace("'", "''")
            ' Cell 6 holds the VAT rate, stored as a fraction: "20" becomes 0.2, and an exempt
            ' line's 0 stays 0. Joining it with & uses the current culture, so it may be written
            ' as '0,2'.
            PrezzoUnitarioScontato = DataGridView1.Rows(rg).Cells(6).Value / 100
            um3 = um3.Replace("'", "''")
            ' RicavaIDMerce returns 0 when the code in cell 2 is not in Merce, so such a line is
            ' saved with IDMerce 0.
            query = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3,IDMerce,Caricata) VALUES (" & idcliente & ",'" & t9 & "','" & um3 & "','" & Replace(prezzounitario, "'", "''") & "','" & Replace(s9, "'", "''") & "','" & PrezzoUnitarioScontato & "','" & Replace(outletdescrizione, "'", "''") & "','" & Replace(Prezzo3, "'", "''") & "','" & Replace(sconto3, "'", "''") & "'," & RicavaIDMerce(DataGridView1(2, rg).Value) & ",0)"
            Dim command77777 As OleDbCommand
            command77777 = New OleDbCommand(query, objConnection, trans)
            Dim adapter77777 As OleDbDataAdapter
            adapter77777 = command77777.ExecuteScalar
            ' This call comes after the line's INSERT, so the max(ID) query in
            ' controllaMerceOrdinata can find the line just written.
            If CheckBox4.Checked = True Then
                controllaMerceOrdinata(idcliente, rg)
            End If

        Next rg
        Dim NuovoGruppo As String
        NuovoGruppo = TextBox23.Text
        NuovoGruppo = NuovoGruppo.ToString.Replace("'", "''")
        ' The order ID is stored as quoted text in CampoA3, next to the TextBox23 text.
        query = "INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & idcliente & "','" & NuovoGruppo & "')"
        Dim comando2 As OleDbCommand
        Dim adattatore2 As OleDbDataAdapter
        comando2 = New OleDbCommand(query, objConnection, trans)
        adattatore2 = comando2.ExecuteScalar
        If ComboBox6.Visible = True Then
            Dim EtichettaCapo, etichettacapoinserimento As String
            EtichettaCapo = ""
            etichettacapoinserimento = ""
            EtichettaCapo = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            etichettacapoinserimento = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Utente455 As String
        Utente455 = Principale.TextBox6.Text
        Utente455 = Utente455.Replace("'", "''")
        ' The date is written in the current culture's format. Hour and minute are not padded, so
        ' 9:05 is logged as 9:5.
        query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Emessa Ordinazione N°" & TextBox1.Text & " del " & TextBox2.Text & "','" & Utente455 & "');"
        Dim comando55 As OleDbCommand
        Dim adattatore55 As OleDbDataAdapter
        comando55 = New OleDbCommand(query, objConnection, trans)
        adattatore55 = comando55.ExecuteScalar()
        ' Commit is the only point where the rows become permanent. Any error before it ends in
        ' errorHandler without a commit.
        trans.Commit()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' reader10 stays open from its SELECT until here, across all the later commands.
        reader10.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Immediata is reset only after a successful save. After an error it keeps its value for
        ' the next attempt.
        Immediata = 0
        ' Control falls through into errorHandler, where Err.Number is 0, so nothing is shown. On
        ' an error this assignment is skipped and the function returns its default, False.
        emettifattura = True
errorHandler:
        If Err.Number <> 0 Then
            If reader10 IsNot Nothing AndAlso Not reader10.IsClosed Then reader10.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) + Chr(10))
        End If
    End Function

    ''' <summary>
    ''' Adds one MerceOrdinata row for grid row ii of order IDOrd. There is no handler here, so an
    ''' error goes up to the handler in emettifattura and rolls the whole save back.
    ''' </summary>
    Private Sub controllaMerceOrdinata(ByVal IDOrd As Integer, ByVal ii As Integer)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query As Object
        Dim giornista, mesista, annista, giornista2, mesista2, annista2 As Integer
        Dim datadam, dataa3 As Date
        Dim DataordinazioneDA, DataordinazioneA3, DataPrevista As String
        Dim command56 As OleDbCommand
        Dim adapter443 As OleDbDataAdapter
        Dim IDUltimaMerceOrdinata As Integer
        Dim command3456 As OleDbCommand
        Dim reader3456 As OleDbDataReader
        ' Takes the highest content-line ID of this order as the line just inserted. The link
        ' holds only if this runs right after that line's INSERT.
        query = "SELECT max(ID) FROM ContenutoOrdinazione WHERE fattura=" & IDOrd
        command3456 = New OleDbCommand(query, objConnection, trans)
        reader3456 = command3456.ExecuteReader
        reader3456.Read()
        IDUltimaMerceOrdinata = reader3456(0)
        reader3456.Close()
        ' Both dates are built as day/month/year text without padding. The delivery date is the
        ' order date plus NumericUpDown1 days, so 5 means five days later, and DataConsegna and
        ' DataPrevista receive the same value.
        datadam = TextBox2.Text
        giornista = datadam.Day
        mesista = datadam.Month
        annista = datadam.Year
        DataordinazioneDA = giornista & "/" & mesista & "/" & annista
        dataa3 = datadam.AddDays(NumericUpDown1.Value)
        giornista2 = dataa3.Day
        mesista2 = dataa3.Month
        annista2 = dataa3.Year
        DataordinazioneA3 = giornista2 & "/" & mesista2 & "/" & annista2
        DataPrevista = giornista2 & "/" & mesista2 & "/" & annista2
        ' A code that is empty or only spaces stores IDMerce as the literal 0. Any other code is
        ' looked up through RicavaIDMerce. An empty cell, whose Value is Nothing, raises an error
        ' on ToString.
        If DataGridView1(2, ii).Value.ToString.TrimEnd(" "c) = "" Then
            ' Seven placeholders, so seven parameters in this exact order. The Else branch has
            ' eight because IDMerce is bound there as well.
            query = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (?,?,?,?,0,?,'NO',?,?)"
            command56 = New OleDbCommand(query, objConnection, trans)
            command56.Parameters.AddWithValue("@IDOrdinazione", IDOrd)
            command56.Parameters.AddWithValue("@DataOrdinazione", DataordinazioneDA)
            command56.Parameters.AddWithValue("@DataConsegna", DataordinazioneA3)
            command56.Parameters.AddWithValue("@DataPrevista", DataPrevista)
            command56.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
            command56.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString)
            command56.Parameters.AddWithValue("@IDCOrdinazione", IDUltimaMerceOrdinata)
            adapter443 = command56.ExecuteScalar()
        Else
            query = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (?,?,?,?,?,?,'NO',?,?)"
            command56 = New OleDbCommand(query, objConnection, trans)
            command56.Parameters.AddWithValue("@IDOrdinazione", IDOrd)
            command56.Parameters.AddWithValue("@DataOrdinazione", DataordinazioneDA)
            command56.Parameters.AddWithValue("@DataConsegna", DataordinazioneA3)
            command56.Parameters.AddWithValue("@DataPrevista", DataPrevista)
            command56.Parameters.AddWithValue("@IDMerce", RicavaIDMerce(DataGridView1(2, ii).Value))
            command56.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
            command56.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString)
            command56.Parameters.AddWithValue("@IDCOrdinazione", IDUltimaMerceOrdinata)
            adapter443 = command56.ExecuteScalar()
        End If
    End Sub

    ''' <summary>
    ''' Returns the Merce ID for an internal code, or 0 when none matches. A Nothing code is
    ''' searched as "". When several rows share the code, the first row read is returned.
    ''' </summary>
    Function RicavaIDMerce(ByVal CodInt As String) As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim command As OleDbCommand
        Dim reader As OleDbDataReader
        Dim esiste As Integer
        Dim strQuery As String = "SELECT count(*) FROM Merce Where CODINT=?"
        ' OLE DB requires a command on a connection with a pending local transaction to carry that
        ' transaction. This method therefore relies on trans having been begun by emettifattura.
        command = New OleDbCommand(strQuery, objConnection, trans)
        command.Parameters.AddWithValue("@CodInt", If(CodInt, ""))
        reader = command.ExecuteReader
        reader.Read()
        esiste = reader(0)
        reader.Close()
        If esiste > 0 Then
            strQuery = "SELECT ID FROM Merce Where CODINT=?"
            Dim command33 As OleDbCommand
            Dim reader33 As OleDbDataReader
            Dim IDMerce As Integer
            command33 = New OleDbCommand(strQuery, objConnection, trans)
            command33.Parameters.AddWithValue("@CodInt", If(CodInt, ""))
            reader33 = command33.ExecuteReader
            reader33.Read()
            IDMerce = reader33(0)
            reader33.Close()
            Return IDMerce
        Else
            Return 0
        End If

    End Function

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (8) and comma (44) get through, so the value can be typed only
        ' with a comma as its decimal separator. Several commas are not blocked.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" shown after a reset, so typing starts in an empty box. Any
        ' other text is kept.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
End Class
