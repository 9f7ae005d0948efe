' Saves the order on this form as a set of new database rows: the order, a header copied from
' DatiOrdinazione, the VAT rates, the supplier block, one line per grid row, a Table01 row and an
' Operazioni log entry. emettifattura runs these steps in order on the shared objConnection. When
' the confirmed box is ticked, it calls controllaMerceOrdinata after each line insert so the
' goods-ordered row can pick up that line's ID. The header, VAT, supplier, line and Table01
' inserts all use the order ID read back after the first insert, so the order row must be written
' first. The Immediata field chooses between the stored supplier and the typed fields, and is
' reset after a successful save.
Imports MySql.Data.MySqlClient
Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When 1, the supplier picked in ComboBox1 is ignored and ID 0 is used, so the typed fields
    ''' fill ClienteOrdinazione, and a filled TextBox20 forces the "R" header type; emettifattura
    ''' sets it back to 0 after saving.
    ''' </summary>
    Dim Immediata As Integer
    ''' <summary>
    ''' emettifattura declares a local with the same name, so its assignments never reach this
    ''' field.
    ''' </summary>
    Dim ARTIVA As Object

    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    Private Function emettifattura() As Boolean
        ' The statements run in one transaction, committed after the last one. If a step fails,
        ' closing the connection in errHandler rolls back the rows already inserted for this
        ' order. True once all is saved; False after an error, which has been shown and logged.
        On Error GoTo errHandler
        Dim celimp As String
        Dim querySCA, querySCA3, querySCA2 As MySqlCommand
        Dim GioAscad As Date
        Dim ReaderAV, readerSCA2 As MySqlDataAdapter
        Dim Qgg As Integer
        Dim annor As Integer
        Dim gaa As Integer
        Dim UltRecordFatt As Integer
        Dim NoteFattura, NomeCliente, CodiceFiscaleCliente, codicecla, Pivacliente, PagamentoSecondario, ARTIVA, NoteIntestazione, NoteContenuto, Nominativo As String
        Dim AVVISO As String
        Dim sommario As Double
        Dim totale As String
        Dim coloreRiga, imgRiga, percorso, qta, append As String
        Dim PosProssimoID As Integer
        Dim NomeRef As String
        Dim codice1, PercProv, QtaDec, PerCCNOrdine As String
        Dim DataSocieta As String
        NomeRef = ""
        NomeCliente = ""
        Nominativo = ""
        DataSocieta = ""
        CodiceFiscaleCliente = ""
        NoteIntestazione = ""
        NoteContenuto = ""
        NoteFattura = ""
        PagamentoSecondario = ""
        ARTIVA = ""
        querySCA = New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        querySCA.Connection = objConnection

        ' numerofattura runs before the transaction starts, and the connection is checked again
        ' afterwards in case it was left closed.
        numerofattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim trans As MySqlTransaction = objConnection.BeginTransaction()


        ' This value is replaced by the read-back ID below; if TextBox1 is not numeric, CInt
        ' raises an error and control goes to errHandler.
        UltRecordFatt = CInt(TextBox1.Text)
        ' TextBox2 is converted with the current culture; gaa, annor and Qgg receive day, month
        ' and year, so day 5 of month 3 gives gaa 5 and annor 3.
        GioAscad = TextBox2.Text
        gaa = GioAscad.Day
        annor = GioAscad.Month
        Qgg = GioAscad.Year


        Dim daalig As String
        daalig = "NO"
        ' Confermato is stored as SI or NO, and the same checkbox decides whether MerceOrdinata
        ' rows are written for each line.
        If CheckBox4.Checked = True Then daalig = "SI"

        ' Day, month, year and delivery days are concatenated as numbers, while text fields go in
        ' as parameters; Consegnata always starts at 0, and the scalar result of the INSERT is
        ' discarded.
        querySCA = New MySqlCommand("INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna) VALUES (@Numero," & gaa & "," & annor & "," & Qgg & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Validita,'" & daalig & "',0," & NumericUpDown1.Value & ")", objConnection)
        querySCA.Parameters.AddWithValue("@Numero", TextBox1.Text)
        querySCA.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        querySCA.Parameters.AddWithValue("@ST", TextBox15.Text)
        querySCA.Parameters.AddWithValue("@SIN", TextBox16.Text)
        querySCA.Parameters.AddWithValue("@SIM", TextBox17.Text)
        querySCA.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        querySCA.Parameters.AddWithValue("@Validita", TextBox23.Text)
        ReaderAV = querySCA.ExecuteScalar()
        ' The new ID is found by order number and year, not by last insert ID; the first row the
        ' reader returns is used, and with no match reading r(0) fails and errHandler takes over.
        querySCA = New MySqlCommand("SELECT ID FROM Ordinazioni WHERE Numero=@Numero AND Anno=" & Qgg & "", objConnection)
        querySCA.Parameters.AddWithValue("@Numero", TextBox1.Text)
        Dim r As MySqlDataReader
        r = querySCA.ExecuteReader()
        r.Read()
        UltRecordFatt = CInt(r(0))
        r.Close()

        querySCA = New MySqlCommand("SELECT count(*) FROM DatiOrdinazione", objConnection)
        Dim r3 As MySqlDataReader
        r3 = querySCA.ExecuteReader
        r3.Read()
        Dim xx As Object
        xx = r3(0)
        r3.Close()
        ' Company data is copied only when DatiOrdinazione holds exactly one row; with zero or
        ' several rows every header field stays an empty string.
        If xx = 1 Then

            querySCA = New MySqlCommand("SELECT * FROM DatiOrdinazione", objConnection)
            Dim r2 As MySqlDataReader
            r2 = querySCA.ExecuteReader()
            r2.Read()
            NomeRef = r2(1).ToString()
            NomeCliente = r2(2).ToString()
            Nominativo = r2(3).ToString()
            DataSocieta = r2(4).ToString()
            CodiceFiscaleCliente = r2(5).ToString()

            NoteIntestazione = r2(6).ToString()
            NoteContenuto = r2(7).ToString()

            NoteFattura = r2(8).ToString()

            PagamentoSecondario = r2(9).ToString()
            ARTIVA = r2(10).ToString()

            r2.Close()
        End If
        ' Columns take the DatiOrdinazione fields by position, not by variable name: field 1 goes
        ' to Nome, 2 to Via, 3 to N, 4 to CAP, and so on up to field 10 in Logo.
        querySCA = New MySqlCommand("INSERT INTO IntestazioneOrdinazione (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & UltRecordFatt & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)", objConnection)
        querySCA.Parameters.AddWithValue("@Nome", NomeRef)
        querySCA.Parameters.AddWithValue("@Via", NomeCliente)
        querySCA.Parameters.AddWithValue("@N", Nominativo)
        querySCA.Parameters.AddWithValue("@CAP", DataSocieta)
        querySCA.Parameters.AddWithValue("@Citta", CodiceFiscaleCliente)
        querySCA.Parameters.AddWithValue("@Stato", NoteIntestazione)
        querySCA.Parameters.AddWithValue("@Piva", NoteContenuto)
        querySCA.Parameters.AddWithValue("@CF", NoteFattura)
        querySCA.Parameters.AddWithValue("@Reg", PagamentoSecondario)
        querySCA.Parameters.AddWithValue("@Logo", ARTIVA)
        ReaderAV = querySCA.ExecuteScalar()

        ' The four VAT rates are read from the Principale form as they stand when the order is
        ' saved.
        querySCA = New MySqlCommand("INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & UltRecordFatt & ",@IVA1,@IVA2,@IVA3,@IVA4)", objConnection)
        querySCA.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        querySCA.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        querySCA.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        querySCA.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        ReaderAV = querySCA.ExecuteScalar()

        Dim ClienteDaUtilizzare As String
        ClienteDaUtilizzare = ""

        ' CLIENTE maps the combo index to a supplier ID; with no selection or in immediate mode
        ' the ID becomes "0", and if Fornitori holds no row with that ID the typed-field branch
        ' runs.
        If Immediata = 0 And ComboBox1.SelectedIndex <> -1 Then
            ClienteDaUtilizzare = CLIENTE(ComboBox1.SelectedIndex)
        Else
            ClienteDaUtilizzare = 0
        End If

        querySCA2 = New MySqlCommand("SELECT count(*) FROM Fornitori WHERE ID=" & ClienteDaUtilizzare & "", objConnection)
        Dim r4 As MySqlDataReader
        r4 = querySCA2.ExecuteReader()
        r4.Read()
        Dim conta As Integer
        conta = CInt(r4(0))
        r4.Close()
        Dim Addebito As Object
        Dim tipoCliente As Object
        Dim Carrello As String
        ' A stored supplier is used only when the ID matches exactly one Fornitori row.
        If conta = 1 Then
            ' Fields are read by ordinal into variables reused from the header step; overwriting
            ' them is harmless because IntestazioneOrdinazione has already been inserted.
            querySCA = New MySqlCommand("SELECT * FROM Fornitori WHERE ID=" & ClienteDaUtilizzare & "", objConnection)

            r4 = querySCA.ExecuteReader()
            r4.Read()
            codice1 = r4(1).ToString()
            CodiceFiscaleCliente = r4(2).ToString()

            NomeCliente = r4(3).ToString()

            NoteIntestazione = r4(8).ToString()
            NoteContenuto = r4(9).ToString()
            Nominativo = r4(10).ToString()

            Pivacliente = r4(7).ToString()
            codicecla = r4(17).ToString()


            celimp = r4(4).ToString()

            Addebito = r4(31).ToString()

            Carrello = r4(11).ToString()

            r4.Close()

            tipoCliente = ""
            If RadioButton1.Checked Then
                tipoCliente = "R"
            Else
                tipoCliente = "CN"

                ' In immediate mode a filled TextBox20 forces "R" even when RadioButton1 is
                ' unchecked. The typed-data branch below applies the same override.
                If Immediata = 1 And TextBox20.Text <> "" Then
                    tipoCliente = "R"
                End If
            End If

            ' Columns take Fornitori fields by position: field 2 goes to Cognome, 7 to Città, 17
            ' to Piva, 4 to CF, 11 to Stato and 31 to Provincia, with Intestazione holding R or
            ' CN.
            querySCA3 = New MySqlCommand("INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & UltRecordFatt & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)", objConnection)
            querySCA3.Parameters.AddWithValue("@RagSociale", codice1)
            querySCA3.Parameters.AddWithValue("@Cognome", CodiceFiscaleCliente)
            querySCA3.Parameters.AddWithValue("@Nome", NomeCliente)
            querySCA3.Parameters.AddWithValue("@Via", NoteIntestazione)
            querySCA3.Parameters.AddWithValue("@N", NoteContenuto)
            querySCA3.Parameters.AddWithValue("@CAP", Nominativo)
            querySCA3.Parameters.AddWithValue("@Citta", Pivacliente)
            querySCA3.Parameters.AddWithValue("@Piva", codicecla)
            querySCA3.Parameters.AddWithValue("@CF", celimp)
            querySCA3.Parameters.AddWithValue("@Stato", Carrello)
            querySCA3.Parameters.AddWithValue("@Provincia", Addebito)
            querySCA3.Parameters.AddWithValue("@Intestazione", tipoCliente)
            ReaderAV = querySCA3.ExecuteScalar()
        Else
            ' The message appears only when a supplier was picked that is no longer in Fornitori.
            ' With ID 0 (immediate mode, or no supplier picked) the typed fields are used without it.
            If ClienteDaUtilizzare <> 0 Then
                MsgBox("I Dati del Fornitore sono stati rimossi dal DataBase!" & Chr(13) & "L'Ordinazione sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            End If

            Dim det As Object

            det = ""
            If RadioButton1.Checked Then
                det = "R"
            Else

                det = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    det = "R"
                End If
            End If

            ' The typed fields fill the same columns in the same order; TextBox20 feeds RagSociale
            ' and is also the field that triggers the immediate-mode "R" override above.
            querySCA3 = New MySqlCommand("INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & UltRecordFatt & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)", objConnection)
            querySCA3.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
            querySCA3.Parameters.AddWithValue("@Cognome", TextBox19.Text)
            querySCA3.Parameters.AddWithValue("@Nome", TextBox21.Text)
            querySCA3.Parameters.AddWithValue("@Via", TextBox4.Text)
            querySCA3.Parameters.AddWithValue("@N", TextBox5.Text)
            querySCA3.Parameters.AddWithValue("@CAP", TextBox7.Text)
            querySCA3.Parameters.AddWithValue("@Citta", TextBox3.Text)
            querySCA3.Parameters.AddWithValue("@Piva", TextBox8.Text)
            querySCA3.Parameters.AddWithValue("@CF", TextBox9.Text)
            querySCA3.Parameters.AddWithValue("@Stato", TextBox18.Text)
            querySCA3.Parameters.AddWithValue("@Provincia", TextBox22.Text)
            querySCA3.Parameters.AddWithValue("@Intestazione", det)
            ReaderAV = querySCA3.ExecuteScalar()
        End If
        ' Each grid row becomes one ContenutoOrdinazione row, read by cell index: 3 description, 0
        ' unit, 1 quantity, 2 code, 4 unit price, 6 VAT percent, 7 discount and 9 Prez3.
        For ii As Integer = 0 To DataGridView1.RowCount - 1

            totale = DataGridView1.Rows(ii).Cells(3).Value
            qta = DataGridView1.Rows(ii).Cells(0).Value
            ' Decimal commas are turned into dots before storing, so a cell showing "2,5" is sent
            ' as "2.5".
            QtaDec = DataGridView1.Rows(ii).Cells(1).Value.ToString().Replace(",", ".")
            percorso = DataGridView1.Rows(ii).Cells(2).Value
            PercProv = DataGridView1.Rows(ii).Cells(4).Value.ToString().Replace(",", ".")
            imgRiga = DataGridView1.Rows(ii).Cells(9).Value.ToString().Replace(",", ".")
            coloreRiga = DataGridView1.Rows(ii).Cells(6).Value
            PerCCNOrdine = DataGridView1.Rows(ii).Cells(7).Value.ToString().Replace(",", ".")


            ' The VAT percent is stored as a fraction: a cell of 22 gives 0.22, whose string form
            ' under a comma-decimal culture is "0,22" and becomes "0.22" after the Replace.
            sommario = DataGridView1.Rows(ii).Cells(6).Value / 100
            append = sommario
            append = append.Replace(",", ".")

            querySCA = New MySqlCommand("INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & UltRecordFatt & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)", objConnection)
            querySCA.Parameters.AddWithValue("@Descrizione", totale)
            querySCA.Parameters.AddWithValue("@Un", qta)
            querySCA.Parameters.AddWithValue("@Quantita", QtaDec)
            querySCA.Parameters.AddWithValue("@PrezzoUni", PercProv)
            querySCA.Parameters.AddWithValue("@AliquotaIVA", append)
            querySCA.Parameters.AddWithValue("@Sconto", PerCCNOrdine)
            querySCA.Parameters.AddWithValue("@CODICE", percorso)
            querySCA.Parameters.AddWithValue("@Prez3", imgRiga)

            ReaderAV = querySCA.ExecuteScalar()
            ' Called right after the line insert, because controllaMerceOrdinata takes the highest
            ' ContenutoOrdinazione ID for this order as the ID of the line just written.
            If CheckBox4.Checked = True Then
                controllaMerceOrdinata(UltRecordFatt, ii)
            End If

        Next
        ' The Table01 row is linked to this order's ID, found above by Numero and year.
        PosProssimoID = UltRecordFatt
        AVVISO = TextBox23.Text
        ' CampoA3 receives the order ID as a quoted literal, and CampoA4 receives the same
        ' TextBox23 text that was stored as Validita.
        querySCA = New MySqlCommand("INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & PosProssimoID & "',@CampoA4)", objConnection)
        querySCA.Parameters.AddWithValue("@CampoA4", AVVISO)
        ReaderAV = querySCA.ExecuteScalar()

        ' Both local values are built with single quotes doubled and a typographic ’ turned into
        ' two quotes; TextBox13 is converted back afterwards, so any ’ it showed is now displayed
        ' as '.
        If ComboBox6.Visible = True Then
            Dim Pagamentoelettro, CodiceUNIVOCO As String
            Pagamentoelettro = ""
            CodiceUNIVOCO = ""

            Pagamentoelettro = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''")

            CodiceUNIVOCO = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utente As String
        utente = Principale.TextBox6.Text
        ' Data holds today's date, and Ora holds the same date plus hour, minute and second
        ' without zero padding, such as 9:5:7; the text names the order number and the date as
        ' typed.
        querySCA = New MySqlCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);", objConnection)
        querySCA.Parameters.AddWithValue("@Testo", "Emessa Ordinazione N°" & TextBox1.Text & " del " & TextBox2.Text)
        querySCA.Parameters.AddWithValue("@Utente", utente)
        readerSCA2 = querySCA.ExecuteScalar()
        ' The commit comes after the log insert, so the Operazioni entry belongs to the same
        ' transaction as the order rows.
        trans.Commit()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        ' Reset so that the next order uses the supplier combo again unless immediate mode is set
        ' once more.
        Immediata = 0
        ' Control then falls through into errHandler with Err.Number at 0, where nothing happens.
        emettifattura = True


errHandler:
        ' On error the result is never assigned, so the function returns False; the Error.log line
        ' beside the executable records day/month/year, hour:minute, error number, Err.Erl and the
        ' description.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Function
    ''' <summary>
    ''' Adds a MerceOrdinata row for grid row ii of order IDOrd, linked to the newest
    ''' ContenutoOrdinazione row of that order; it works on objConnection as the caller left it and
    ''' does not close it.
    ''' </summary>
    Private Sub controllaMerceOrdinata(ByVal IDOrd As Integer, ByVal ii As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As String
        Dim myCommand As MySqlCommand
        Dim myreader As MySqlDataReader
        Dim ultID As Integer
        Dim ReaderAV As MySqlDataAdapter

        ' max(ID) points to the line just inserted only if IDs grow with each insert and no other
        ' line for this order is added in between.
        cmd = "SELECT max(ID) FROM ContenutoOrdinazione WHERE fattura=" & IDOrd
        myCommand = New MySqlCommand(cmd, objConnection)
        myreader = myCommand.ExecuteReader()
        myreader.Read()
        ultID = CInt(myreader(0))
        myreader.Close()

        Dim Data1 As Date
        Data1 = CDate(TextBox2.Text)
        Dim giorni2 As Integer
        Dim mesi2 As Integer
        Dim anni2 As Integer
        giorni2 = Data1.Day
        mesi2 = Data1.Month
        anni2 = Data1.Year

        Dim Data4 As String
        ' The order date as the server takes it, through Principale.DataMySql as the other two.
        Data4 = Principale.DataMySql(Data1, "D")

        Dim Data3 As Date
        ' The due date adds the delivery days from NumericUpDown1 to the order date, so day 10
        ' plus 15 days gives day 25 of the same month.
        Data3 = Data1.AddDays(CDbl(NumericUpDown1.Value))

        Dim giorni, mese, anno As Integer
        Dim txtAscad, txtConsegna As String
        giorni = Data3.Day
        mese = Data3.Month
        anno = Data3.Year
        ' The expected date is Data3's day, at midnight.
        ' DataConsegna and DataPrevista always receive the same value.
        txtAscad = Principale.DataMySql(Data3.Date, "D")
        txtConsegna = Principale.DataMySql(Data3.Date, "D")

        ' A code cell that is blank once trailing spaces are trimmed stores IDMerce 0; otherwise
        ' RicavaIDMerce turns the code into an ID concatenated into the statement, while Qta takes
        ' cell 1's raw value, not a comma-replaced copy.
        If DataGridView1(2, ii).Value.ToString().TrimEnd(" "c) = "" Then
            cmd = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & Data4 & "','" & txtAscad & "','" & txtConsegna & "',0,@Qta,'NO',@Descrizione," & ultID & ")"
            myCommand = New MySqlCommand(cmd, objConnection)
            myCommand.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
            myCommand.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString())
            ReaderAV = myCommand.ExecuteScalar()
        Else
            cmd = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & Data4 & "','" & txtAscad & "','" & txtConsegna & "'," & RicavaIDMerce(DataGridView1(2, ii).Value) & ",@Qta,'NO',@Descrizione," & ultID & ")"
            myCommand = New MySqlCommand(cmd, objConnection)
            myCommand.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
            myCommand.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString())
            ReaderAV = myCommand.ExecuteScalar()
        End If

    End Sub
End Class
