' Saves an edited order back to MySQL from the form's controls. It looks up the order's ID by
' number and year and rewrites the order row. It then refreshes the letterhead and recipient rows,
' replaces the order's lines with the grid's rows, and stores a carry-over value and an
' activity-log entry. Every step uses the shared objConnection, which is opened here if closed and
' closed in Finally. The ID read first keys every later UPDATE, DELETE and INSERT, so that lookup
' must come first. Any error ends in the outer Catch, which shows a message and appends to
' Error.log instead of rethrowing.
Imports MySql.Data.MySqlClient

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    'Dichiaro una Connessione

    Private Sub emettifattura()
        Dim lngIndiceRiga As Integer
        Dim PREZZOUNI As String
        Dim TASSA As String
        Dim COLLI As String
        Dim sSelect As String
        Dim CELLA As String
        Dim FatturaCausale As String
        Dim COD As String
        Dim PREZZOTOT As String
        Dim INCLUSIVO As String
        Dim txtRagSoc As String
        Dim txtNome As String
        Dim txtConome As String
        Dim txtVia As String
        Dim txtNumero As String
        Dim txtComune As String
        Dim txtCap As String
        Dim Provincia As String
        Dim txtReg As String
        Dim PIVA As String
        Dim CODFI As String
        Dim LOGO As String
        Dim REGIONE As String
        Dim sConfermato As String
        Dim myConsegnato As Integer
        Dim sTag As String
        Dim DataFatt As Date
        Dim GiornoFatt As Integer
        Dim MeseFatt As Integer
        Dim AnnoFatt As Integer

        ' The letterhead fields keep these empty starting values when DatiOrdinazione is not read.
        ' Both customer branches overwrite the recipient fields.
        txtRagSoc = ""
        txtConome = ""
        txtNome = ""
        txtNumero = ""
        txtVia = ""
        txtCap = ""
        txtComune = ""
        REGIONE = ""
        PIVA = ""
        CODFI = ""
        txtReg = ""
        LOGO = ""
        Provincia = ""
        Dim ComandoIns As MySqlCommand = New MySqlCommand
        ' State 0 is ConnectionState.Closed. Opening only in that state lets the method reuse a
        ' connection that is already open.
        If objConnection.State = 0 Then objConnection.Open()
        ComandoIns.Connection = objConnection

        DataFatt = DateTime.Now.Date
        GiornoFatt = DataFatt.Day
        MeseFatt = DataFatt.Month
        AnnoFatt = DataFatt.Year
        ' The two check boxes become 'SI'/'NO' and 1/0, and both values are written straight into
        ' the UPDATE text below.
        sConfermato = "NO"
        If CheckBox4.Checked = True Then sConfermato = "SI"
        myConsegnato = "0"
        If CheckBox6.Checked = True Then myConsegnato = "1"
        'aggiorno documento
        sSelect = "SELECT ID FROM Ordinazioni WHERE Numero=@Numero AND Anno=@Anno"
        Dim ComandoID1b As New MySqlCommand(sSelect, objConnection)
        ComandoID1b.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        ComandoID1b.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim ReaderID1b As MySqlDataReader = Nothing
        Try
        ReaderID1b = ComandoID1b.ExecuteReader
        ' The result of Read() is not checked. If no order matches the number and year, Item(0)
        ' throws, the outer Catch reports it, and nothing has been written yet.
        ReaderID1b.Read()
        Dim FatturaID As Integer = CInt(ReaderID1b.Item(0))
        ReaderID1b.Close()

        ' GIORNO is a class field. An empty TextBox1 leaves its earlier value in place, and
        ' non-numeric text makes CInt throw before any write.
        If TextBox1.Text <> "" Then
            GIORNO = CInt(TextBox1.Text)
        End If

        ' Giorno, Confermato, Consegnata, Giorniconsegna and the ID are spliced into the text,
        ' while the other columns are parameters. For example, day 5, confirmed, not delivered and
        ' 3 delivery days give "Giorno=5,...,Confermato='SI',Consegnata=0,Giorniconsegna=3 WHERE
        ' ID=42".
        sSelect = "UPDATE Ordinazioni SET Numero=@Numero,Giorno=" & GIORNO & _
        ",Mese=@Mese,Anno=@Anno" & _
        ",Pagamento=@Pagamento,ST=@ST" & _
        ",SIN=@SIN,SIM=@SIM,Validita=@Validita,Confermato='" & sConfermato & _
        "',Consegnata=" & myConsegnato & ",Giorniconsegna=" & NumericUpDown1.Value & " WHERE ID=" & FatturaID & ""
        Dim ComandoUp1 As New MySqlCommand(sSelect, objConnection)
        ComandoUp1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        ComandoUp1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        ComandoUp1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        ComandoUp1.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        ComandoUp1.Parameters.AddWithValue("@ST", TextBox15.Text)
        ComandoUp1.Parameters.AddWithValue("@SIN", TextBox16.Text)
        ComandoUp1.Parameters.AddWithValue("@SIM", TextBox17.Text)
        ComandoUp1.Parameters.AddWithValue("@Validita", TextBox23.Text)
        Dim ReaderUp1 As MySqlDataAdapter
        ' The UPDATE runs through ExecuteScalar, and the returned value is not used.
        ReaderUp1 = ComandoUp1.ExecuteScalar

        'DATI INTESTAZIONE
        sSelect = "SELECT count(*) FROM DatiOrdinazione"
        ' The row count decides whether the letterhead is copied from DatiOrdinazione.
        Dim ComandoDATI As New MySqlCommand(sSelect, objConnection)
        Dim ReaderDATI As MySqlDataReader
        ReaderDATI = ComandoDATI.ExecuteReader
        ReaderDATI.Read()
        Dim Incr As Object = ReaderDATI.Item(0)
        ReaderDATI.Close()
        ' The letterhead is copied only when DatiOrdinazione holds exactly one row. With zero or
        ' several rows, the order's letterhead below is left as it was.
        If Incr = 1 Then
            sSelect = "SELECT * FROM DatiOrdinazione"
            Dim ComandoOFF As New MySqlCommand(sSelect, objConnection)
            Dim ReaderOFF As MySqlDataReader
            ReaderOFF = ComandoOFF.ExecuteReader
            ReaderOFF.Read()
            ' Columns are read by position, starting at 1. Reordering the table's columns would
            ' shift which value lands in which variable.
            txtNome = ReaderOFF.Item(1).ToString
            txtNumero = ReaderOFF.Item(2).ToString
            txtVia = ReaderOFF.Item(3).ToString
            txtCap = ReaderOFF.Item(4).ToString
            txtComune = ReaderOFF.Item(5).ToString
            REGIONE = ReaderOFF.Item(6).ToString
            PIVA = ReaderOFF.Item(7).ToString
            CODFI = ReaderOFF.Item(8).ToString
            txtReg = ReaderOFF.Item(9).ToString
            LOGO = ReaderOFF.Item(10).ToString

            ReaderOFF.Close()

        End If
        'aggiorno intestazioni
        sSelect = "UPDATE IntestazioneOrdinazione SET Nome=@Nome" & _
            ",Via=@Via" & _
            ",N=@N" & _
            ",CAP=@CAP" & _
            ",Citta=@Citta" & _
            ",Stato=@Stato" & _
            ",Piva=@Piva" & _
            ",CF=@CF" & _
            ",Reg=@Reg" & _
            ",Logo=@Logo WHERE Fattura=" & FatturaID & ""
        Dim ComandoUp2 As New MySqlCommand(sSelect, objConnection)
        ComandoUp2.Parameters.AddWithValue("@Nome", txtNome)
        ComandoUp2.Parameters.AddWithValue("@Via", txtNumero)
        ComandoUp2.Parameters.AddWithValue("@N", txtVia)
        ComandoUp2.Parameters.AddWithValue("@CAP", txtCap)
        ComandoUp2.Parameters.AddWithValue("@Citta", txtComune)
        ComandoUp2.Parameters.AddWithValue("@Stato", REGIONE)
        ComandoUp2.Parameters.AddWithValue("@Piva", PIVA)
        ComandoUp2.Parameters.AddWithValue("@CF", CODFI)
        ComandoUp2.Parameters.AddWithValue("@Reg", txtReg)
        ComandoUp2.Parameters.AddWithValue("@Logo", LOGO)
        Dim ReaderUp2 As MySqlDataAdapter
        If Incr = 1 Then ReaderUp2 = ComandoUp2.ExecuteScalar

        'DATI CLIENTE
        'controllo cliente
        sSelect = "SELECT count(*) FROM Fornitori WHERE ID=" & If(ComboBox8.SelectedIndex = -1, 0, CLIENTE(ComboBox8.SelectedIndex)) & ""
        Dim ComandoC As New MySqlCommand(sSelect, objConnection)
        Dim ReaderC As MySqlDataReader
        ReaderC = ComandoC.ExecuteReader
        ReaderC.Read()
        Dim RecC As Integer = CInt(ReaderC.Item(0))
        ReaderC.Close()
        'aggiorno cliente sc
        If RecC = 1 And CheckBox5.Checked = True Then
            sSelect = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            Dim ComandoCli As New MySqlCommand(sSelect, objConnection)
            Dim ReaderCli As MySqlDataReader
            ReaderCli = ComandoCli.ExecuteReader
            ReaderCli.Read()
            ' Fornitori columns are read by fixed position (1, 2, 3, 8, 9, 10, 7, 17, 4, 31, 11).
            ' Their order in the table must stay as it is for these assignments to hold.
            txtRagSoc = ReaderCli.Item(1).ToString
            txtConome = ReaderCli.Item(2).ToString
            txtNome = ReaderCli.Item(3).ToString
            txtNumero = ReaderCli.Item(8).ToString
            txtVia = ReaderCli.Item(9).ToString
            txtCap = ReaderCli.Item(10).ToString
            txtComune = ReaderCli.Item(7).ToString
            PIVA = ReaderCli.Item(17).ToString
            CODFI = ReaderCli.Item(4).ToString
            Provincia = ReaderCli.Item(31).ToString
            REGIONE = ReaderCli.Item(11).ToString

            ReaderCli.Close()
            Dim sSta = ""
            ' The recipient type comes from RadioButton1: "R" when checked, otherwise "CN". It is
            ' stored in Intestazione.
            If RadioButton1.Checked = True Then
                sSta = "R"
            Else
                sSta = "CN"
            End If
            sSelect = "UPDATE ClienteOrdinazione SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & FatturaID
            Dim ComandoUp3 As New MySqlCommand(sSelect, objConnection)
            ComandoUp3.Parameters.AddWithValue("@RagSociale", txtRagSoc)
            ComandoUp3.Parameters.AddWithValue("@Cognome", txtConome)
            ComandoUp3.Parameters.AddWithValue("@Nome", txtNome)
            ComandoUp3.Parameters.AddWithValue("@Via", txtNumero)
            ComandoUp3.Parameters.AddWithValue("@N", txtVia)
            ComandoUp3.Parameters.AddWithValue("@CAP", txtCap)
            ComandoUp3.Parameters.AddWithValue("@Citta", txtComune)
            ComandoUp3.Parameters.AddWithValue("@Piva", PIVA)
            ComandoUp3.Parameters.AddWithValue("@CF", CODFI)
            ComandoUp3.Parameters.AddWithValue("@Stato", REGIONE)
            ComandoUp3.Parameters.AddWithValue("@Provincia", Provincia)
            ComandoUp3.Parameters.AddWithValue("@Intestazione", sSta)
            Dim ReaderUp3 As MySqlDataAdapter = ComandoUp3.ExecuteScalar
        Else
            ' The warning appears whenever the stored customer is not used, including when
            ' CheckBox5 is simply unticked.
            MsgBox("L'Ordinazione sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            txtRagSoc = TextBox20.Text
            txtConome = TextBox19.Text
            txtNome = TextBox21.Text
            txtNumero = TextBox4.Text
            txtVia = TextBox5.Text
            txtCap = TextBox7.Text
            txtComune = TextBox3.Text
            PIVA = TextBox8.Text
            CODFI = TextBox9.Text
            Provincia = TextBox22.Text
            REGIONE = TextBox18.Text

            Dim sSta = ""
            If RadioButton1.Checked = True Then
                sSta = "R"
            Else
                sSta = "CN"
            End If
            sSelect = "UPDATE ClienteOrdinazione SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & FatturaID
            Dim ComandoUp3 As New MySqlCommand(sSelect, objConnection)
            ComandoUp3.Parameters.AddWithValue("@RagSociale", txtRagSoc)
            ComandoUp3.Parameters.AddWithValue("@Cognome", txtConome)
            ComandoUp3.Parameters.AddWithValue("@Nome", txtNome)
            ComandoUp3.Parameters.AddWithValue("@Via", txtNumero)
            ComandoUp3.Parameters.AddWithValue("@N", txtVia)
            ComandoUp3.Parameters.AddWithValue("@CAP", txtCap)
            ComandoUp3.Parameters.AddWithValue("@Citta", txtComune)
            ComandoUp3.Parameters.AddWithValue("@Piva", PIVA)
            ComandoUp3.Parameters.AddWithValue("@CF", CODFI)
            ComandoUp3.Parameters.AddWithValue("@Stato", REGIONE)
            ComandoUp3.Parameters.AddWithValue("@Provincia", Provincia)
            ComandoUp3.Parameters.AddWithValue("@Intestazione", sSta)
            Dim ReaderUp3 As MySqlDataAdapter = ComandoUp3.ExecuteScalar
        End If
        'Elimina righe fattura
        Dim TransRighe As MySqlTransaction = objConnection.BeginTransaction()
        ' The transaction brackets the removal of the old lines and the insertion of the new ones.
        ' On any failure inside, Rollback runs and Throw passes the error on to the outer Catch.
        Try
        ' All existing lines for the order are deleted before the grid is written. After a
        ' successful run, the stored lines match the grid row for row.
        sSelect = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & FatturaID & ""
        Dim ComandoDEL As New MySqlCommand(sSelect, objConnection)
        Dim ReaderDEL As MySqlDataAdapter = ComandoDEL.ExecuteScalar

        ' An empty grid skips the loop and leaves the order with no lines.
        For lngIndiceRiga = 0 To DataGridView1.RowCount - 1
            ' Grid columns map to database columns as follows: 3 to Descrizione, 0 to Un, 1 to
            ' Quantità, 4 to PrezzoUni, 7 to Sconto, 2 to CODICE and 9 to Prez3.
            sTag = DataGridView1.Rows(lngIndiceRiga).Cells(3).Value
            COD = DataGridView1.Rows(lngIndiceRiga).Cells(0).Value
            ' Commas are turned into dots so comma-decimal cell text reaches MySQL as a dot
            ' decimal. For example, "2,5" becomes "2.5".
            COLLI = DataGridView1.Rows(lngIndiceRiga).Cells(1).Value.ToString.Replace(",", ".")
            FatturaCausale = DataGridView1.Rows(lngIndiceRiga).Cells(2).Value
            PREZZOUNI = DataGridView1.Rows(lngIndiceRiga).Cells(4).Value.ToString.Replace(",", ".")
            PREZZOTOT = DataGridView1.Rows(lngIndiceRiga).Cells(9).Value.ToString.Replace(",", ".")
            TASSA = DataGridView1.Rows(lngIndiceRiga).Cells(6).Value
            INCLUSIVO = DataGridView1.Rows(lngIndiceRiga).Cells(7).Value.ToString.Replace(",", ".")
            CELLA = DataGridView1.Rows(lngIndiceRiga).Cells(2).Value
            ' The VAT cell holds a percentage and is stored as a fraction. For example, 22 / 100 =
            ' 0.22; CStr gives "0,22" under a comma-decimal culture, and the Replace turns it into
            ' "0.22".
            Dim FattAlq As Double = DataGridView1.Rows(lngIndiceRiga).Cells(6).Value / 100
            Dim BBB As String = CStr(FattAlq)
            BBB = BBB.Replace(",", ".")

            sSelect = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & FatturaID & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            Dim ComandoInsC As New MySqlCommand(sSelect, objConnection)
            ComandoInsC.Parameters.AddWithValue("@Descrizione", sTag)
            ComandoInsC.Parameters.AddWithValue("@Un", COD)
            ComandoInsC.Parameters.AddWithValue("@Quantita", COLLI)
            ComandoInsC.Parameters.AddWithValue("@PrezzoUni", PREZZOUNI)
            ComandoInsC.Parameters.AddWithValue("@AliquotaIVA", BBB)
            ComandoInsC.Parameters.AddWithValue("@Sconto", INCLUSIVO)
            ComandoInsC.Parameters.AddWithValue("@CODICE", CELLA)
            ComandoInsC.Parameters.AddWithValue("@Prez3", PREZZOTOT)
            Dim ReaderInsC As MySqlDataAdapter
            ReaderInsC = ComandoInsC.ExecuteScalar

            'CONTROLLA SE LA MERCE è STATA ORDINATA
            If Me.CheckBox4.Checked = True Then controllaMerceOrdinata(FatturaID, lngIndiceRiga)
        Next lngIndiceRiga
        ' Commit is reached only after every grid row has been inserted without error.
        TransRighe.Commit()
        Catch
        TransRighe.Rollback()
        Throw
        End Try

        'CAMPO RIPORTO
        sSelect = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & FatturaID & "'"
        Dim ComandoC1b As New MySqlCommand(sSelect, objConnection)
        Dim ReaderC1b As MySqlDataReader
        ReaderC1b = ComandoC1b.ExecuteReader
        ReaderC1b.Read()
        Dim RecC1b As Integer = CInt(ReaderC1b.Item(0))
        ReaderC1b.Close()
        If RecC1b > 0 Then
            ' CampoA4 receives the same TextBox23 text that was written to Validita above.
            Dim VarS As String = TextBox23.Text
            sSelect = "UPDATE Table01 SET CampoA4=@CampoA4 WHERE CampoA3='" & FatturaID & "'"
            Dim ComandoC3b As New MySqlCommand(sSelect, objConnection)
            ComandoC3b.Parameters.AddWithValue("@CampoA4", VarS)
            Dim ReaderC3b As MySqlDataAdapter
            ReaderC3b = ComandoC3b.ExecuteScalar
        Else
            Dim VarS As String = TextBox23.Text
            sSelect = "INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & FatturaID & "',@CampoA4)"
            Dim ComandoC4 As New MySqlCommand(sSelect, objConnection)
            ComandoC4.Parameters.AddWithValue("@CampoA4", VarS)
            Dim ReaderC4 As MySqlDataAdapter
            ReaderC4 = ComandoC4.ExecuteScalar
        End If
        ' The connection is normally still open here, so this check only matters if something
        ' closed it along the way.
        If objConnection.State = 0 Then objConnection.Open()
        Dim UTENTE As String = Principale.TextBox6.Text
        ' Data gets the formatted current date. Ora gets that same date text plus the hour, minute
        ' and second without zero padding, such as "9:5:7".
        sSelect = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim ComandoIns3b As New MySqlCommand(sSelect, objConnection)
        ' The log text identifies the order by the number and year shown in ComboBox7 and
        ' ComboBox1.
        ComandoIns3b.Parameters.AddWithValue("@Testo", "Modificata l'Ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        ComandoIns3b.Parameters.AddWithValue("@Utente", UTENTE)
        Dim ReaderIns3b As MySqlDataAdapter
        ReaderIns3b = ComandoIns3b.ExecuteScalar
        ' Closing here on success is followed by the same check in Finally, which then finds the
        ' connection already closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Catch
        ' The caller is not told of the failure; only the message box and the log line record it.
        ' Any part already written before the error stays in the database.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString + ControlChars.NewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            ' Each log entry is a single line appended to Error.log next to the executable. It
            ' holds the day, time, error number, Erl value, form name and description.
            IO.File.AppendAllText(path, (DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine))
        End If
        Finally
        ' A reader left open by an exception would block further commands on objConnection. This
        ' line closes the ID reader before the connection itself is closed.
        If ReaderID1b IsNot Nothing AndAlso Not ReaderID1b.IsClosed Then ReaderID1b.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub

End Class
