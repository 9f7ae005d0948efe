' Event handlers for a form that edits a saved quote. Picking a material code fills two boxes from
' the Materiale table. Button6 runs emettifattura, which finds the quote ID from the number in
' ComboBox7 and the year in ComboBox1, then rewrites the quote's rows in Preventivi,
' IntestazionePreventivi, ClientePreventivo, ContenutoPreventivo and Table01, and logs the change
' in Operazioni. Every handler shares objConnection: it opens the connection only when it is
' closed and closes it before leaving. Errors jump through On Error to a flag label, which shows a
' message and appends a line to Error.log. The key handlers limit what can be typed into the
' charge boxes and the year combo.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the picked material's fields into TextBox11 and TextBox12, looking the material up by
    ''' the exact text shown in ComboBox5.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo flag

        Dim mySqlQueryMaterial As String
        Dim sqlCommandMaterial As MySqlCommand
        Dim datareader2 As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim CODICEMOSTRATO As String = ComboBox5.Text

        mySqlQueryMaterial = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"

        sqlCommandMaterial = New MySqlCommand(mySqlQueryMaterial, objConnection)
        sqlCommandMaterial.Parameters.AddWithValue("@CodInterno", CODICEMOSTRATO)

        datareader2 = sqlCommandMaterial.ExecuteReader

        ' The result of Read is not checked. If no Materiale row has this CodInterno, reading Item
        ' raises an error that jumps to flag, and both text boxes keep their previous values.
        datareader2.Read()


        ' Columns are read by position from SELECT *, so column 1 goes to TextBox11 and column 3
        ' to TextBox12. Reordering the table's columns changes what is shown.
        TextBox11.Text = datareader2.Item(1).ToString()
        TextBox12.Text = datareader2.Item(3).ToString()

        datareader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

flag:
        ' The reader is Nothing when the failure happened before ExecuteReader, and still open
        ' when Read or Item failed, so both cases are checked before closing it.
        If Not datareader2 Is Nothing AndAlso Not datareader2.IsClosed Then datareader2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' On the normal path Exit Sub is reached first, so this block runs only after a jump from
        ' On Error, when Err.Number is nonzero.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim LogFilePath As String = Application.StartupPath & "\Error.log"
            ' Date and time parts are joined without zero padding, so an error at 9:07 is logged
            ' as "Ora:9:7".
            File.AppendAllText(LogFilePath, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' emettifattura reports its own errors through On Error, then the confirmation
    ''' is shown.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()

        MsgBox("Preventivo modificato")
    End Sub

    ''' <summary>
    ''' Saves the edited quote. All child tables are keyed by the Preventivi ID in their Fattura
    ''' column (CampoA5 for Table01), so the ID lookup must succeed before any write. Later steps
    ''' overwrite the same local address variables, so the order of the steps matters.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo flag
        Dim anno As Integer
        Dim sqlCommand0 As MySqlCommand

        Dim dataGiornoprimaNota As Date
        Dim giornoprimanota, Mese As Integer

        Dim ragionesociale As String = ""
        Dim Cognome, Nome, Indirizzo, Citta, Cap, Stato, Provincia, Piva, CF, Cellulare, COMUNE, ProvinciaCliente As String

        Dim mySqlQuery16 As String

        Dim sqlCommand22 As MySqlCommand

        Dim sqlAdapteranagrafica As MySqlDataAdapter

        Dim mySqlQuery1, mySqlQuery12 As String

        Dim sqlCommand2 As MySqlCommand
        Dim datareader As MySqlDataReader

        Dim sqlCommand9, sqlCommand14 As MySqlCommand

        Dim datareaderchecker As MySqlDataReader

        Dim sqlAdapteroperazioni As MySqlDataAdapter

        Dim NomeCliente As Integer

        Cognome = ""
        Nome = ""
        Indirizzo = ""
        Citta = ""
        Cap = ""
        Provincia = ""
        Stato = ""
        Piva = ""
        CF = ""
        Cellulare = ""
        COMUNE = ""
        ProvinciaCliente = ""

        Dim myCommand As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        myCommand.Connection = objConnection

        dataGiornoprimaNota = DateTime.Now.Date
        giornoprimanota = dataGiornoprimaNota.Day
        Mese = dataGiornoprimaNota.Month
        anno = dataGiornoprimaNota.Year

        Dim mySqlQueryID, mySqlQueryguidaaggiorna, mySqlQueryclientedatiManuali, mySqlQueryDeleteContenuto As String

        Dim sqlCommand2Id, sqlCommandclientedatiManuali, sqlCommandDeleteContenuto, sqlCommandguidaaggiorna As MySqlCommand

        Dim id As Integer

        Dim datareader2id As MySqlDataReader
        Dim sqlAdaptercontenutofattura, sqlAdapterno, sqlAdapterguidaaggiorna As MySqlDataAdapter

        ' Number and year together identify the quote. If no row matches, reading Item(0) raises
        ' an error and nothing below is written.
        mySqlQuery1 = "SELECT ID FROM Preventivi WHERE Numero=@Numero AND Anno=@Anno"
        sqlCommand2Id = New MySqlCommand(mySqlQuery1, objConnection)
        sqlCommand2Id.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        sqlCommand2Id.Parameters.AddWithValue("@Anno", ComboBox1.Text)

        datareader2id = sqlCommand2Id.ExecuteReader
        datareader2id.Read()

        id = datareader2id.Item(0)

        datareader2id.Close()

        ' GIORNO is replaced only when TextBox1 holds text; an empty box leaves whatever value
        ' GIORNO already had, and that value is saved.
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If

        ' Rewrites the quote header in place by ID: number, day, month from ComboBox9, year,
        ' payment from ComboBox4 and the three charges from TextBox15 to TextBox17.
        mySqlQuery16 = "UPDATE Preventivi SET Numero=@Numero,Giorno=@Giorno,Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=@ID"

        sqlCommand0 = New MySqlCommand(mySqlQuery16, objConnection)
        sqlCommand0.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        sqlCommand0.Parameters.AddWithValue("@Giorno", GIORNO)
        sqlCommand0.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        sqlCommand0.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        sqlCommand0.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        sqlCommand0.Parameters.AddWithValue("@ST", TextBox15.Text)
        sqlCommand0.Parameters.AddWithValue("@SIN", TextBox16.Text)
        sqlCommand0.Parameters.AddWithValue("@SIM", TextBox17.Text)
        sqlCommand0.Parameters.AddWithValue("@ID", id)
        ' ExecuteScalar is used only to run the statement; an UPDATE returns no value here.
        sqlAdapterno = sqlCommand0.ExecuteScalar

        'aggiornamento IntestazionePreventivi
        mySqlQueryclientedatiManuali = "SELECT count(*) FROM DatiPreventivi"

        sqlCommandclientedatiManuali = New MySqlCommand(mySqlQueryclientedatiManuali, objConnection)
        datareader = sqlCommandclientedatiManuali.ExecuteReader
        datareader.Read()

        Dim CONTEGGIOclientedati = datareader.Item(0)
        datareader.Close()
        ' Header data is loaded only when DatiPreventivi has exactly one row. With zero or several
        ' rows every field stays an empty string, and those empty strings are written to
        ' IntestazionePreventivi below.
        If CONTEGGIOclientedati = 1 Then
            mySqlQueryclientedatiManuali = "SELECT * FROM DatiPreventivi"

            Dim sqlCommandclientedatiManuali2 As MySqlCommand
            sqlCommandclientedatiManuali2 = New MySqlCommand(mySqlQueryclientedatiManuali, objConnection)
            Dim datareaderclientedatimanuali2 As MySqlDataReader
            datareaderclientedatimanuali2 = sqlCommandclientedatiManuali2.ExecuteReader
            datareaderclientedatimanuali2.Read()

            Nome = datareaderclientedatimanuali2.Item(1).ToString()
            Indirizzo = datareaderclientedatimanuali2.Item(2).ToString()
            Citta = datareaderclientedatimanuali2.Item(3).ToString()
            Cap = datareaderclientedatimanuali2.Item(4).ToString()
            Provincia = datareaderclientedatimanuali2.Item(5).ToString()
            Stato = datareaderclientedatimanuali2.Item(6).ToString()
            Piva = datareaderclientedatimanuali2.Item(7).ToString()
            CF = datareaderclientedatimanuali2.Item(8).ToString()
            Cellulare = datareaderclientedatimanuali2.Item(9).ToString()
            COMUNE = datareaderclientedatimanuali2.Item(10).ToString()

            datareaderclientedatimanuali2.Close()

        End If

        'aggiorna la tabella IntestazionePreventivi con i campi della tabella DatiPreventivi

        mySqlQueryguidaaggiorna = "UPDATE IntestazionePreventivi SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=@Fattura"

        ' Parameters take the DatiPreventivi columns in order: columns 1 to 10 fill Nome, Via, N,
        ' CAP, Citta, Stato, Piva, CF, Reg and Logo. This update must run before the customer
        ' step, which reuses Nome, Indirizzo, Citta and the other variables.
        sqlCommandguidaaggiorna = New MySqlCommand(mySqlQueryguidaaggiorna, objConnection)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Nome", Nome)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Via", Indirizzo)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@N", Citta)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@CAP", Cap)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Citta", Provincia)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Stato", Stato)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Piva", Piva)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@CF", CF)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Reg", Cellulare)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Logo", COMUNE)
        sqlCommandguidaaggiorna.Parameters.AddWithValue("@Fattura", id)

        sqlAdapterguidaaggiorna = sqlCommandguidaaggiorna.ExecuteScalar

        mySqlQueryID = "SELECT count(*) FROM Anagrafica WHERE ID=@ID"

        sqlCommand14 = New MySqlCommand(mySqlQueryID, objConnection)
        ' The customer ID is the CLIENTE entry at ComboBox8's selected index. The count shows
        ' whether that Anagrafica record exists.
        sqlCommand14.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        datareaderchecker = sqlCommand14.ExecuteReader
        datareaderchecker.Read()
        NomeCliente = datareaderchecker.Item(0)

        datareaderchecker.Close()

        ' The stored customer record is used only when exactly one record matches and CheckBox4 is
        ' ticked. In every other case the values typed in the form are saved instead.
        If NomeCliente = 1 And CheckBox4.Checked = True Then

            mySqlQueryID = "SELECT * FROM Anagrafica WHERE ID=@ID"

            Dim sqlCommandID As MySqlCommand
            sqlCommandID = New MySqlCommand(mySqlQueryID, objConnection)
            sqlCommandID.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
            Dim datareaderID As MySqlDataReader

            datareaderID = sqlCommandID.ExecuteReader
            datareaderID.Read()

            ' Anagrafica columns are read by position: 1 business name, 3 surname, 2 first name,
            ' 8, 9, 10 and 7 for the address parts, 17 VAT, 4 tax code, 31 province, 11 country.
            ragionesociale = datareaderID.Item(1).ToString()
            Cognome = datareaderID.Item(3).ToString()
            Nome = datareaderID.Item(2).ToString()
            Indirizzo = datareaderID.Item(8).ToString()
            Citta = datareaderID.Item(9).ToString()
            Cap = datareaderID.Item(10).ToString()
            Provincia = datareaderID.Item(7).ToString()
            Piva = datareaderID.Item(17).ToString()
            CF = datareaderID.Item(4).ToString()
            ProvinciaCliente = datareaderID.Item(31).ToString()
            Stato = datareaderID.Item(11).ToString()

            datareaderID.Close()

            Dim intestazioneCliente As Object = ""

            ' Intestazione is stored as "R" when RadioButton1 is checked and as "CN" otherwise.
            ' The same rule is repeated in the manual branch.
            If RadioButton1.Checked = True Then
                intestazioneCliente = "R"
            Else
                intestazioneCliente = "CN"
            End If

            mySqlQueryID = "UPDATE ClientePreventivo SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=@Fattura"

            sqlCommand22 = New MySqlCommand(mySqlQueryID, objConnection)
            sqlCommand22.Parameters.AddWithValue("@RagSociale", ragionesociale)
            sqlCommand22.Parameters.AddWithValue("@Cognome", Cognome)
            sqlCommand22.Parameters.AddWithValue("@Nome", Nome)
            sqlCommand22.Parameters.AddWithValue("@Via", Indirizzo)
            sqlCommand22.Parameters.AddWithValue("@N", Citta)
            sqlCommand22.Parameters.AddWithValue("@CAP", Cap)
            sqlCommand22.Parameters.AddWithValue("@Citta", Provincia)
            sqlCommand22.Parameters.AddWithValue("@Piva", Piva)
            sqlCommand22.Parameters.AddWithValue("@CF", CF)
            sqlCommand22.Parameters.AddWithValue("@Stato", Stato)
            sqlCommand22.Parameters.AddWithValue("@Provincia", ProvinciaCliente)
            sqlCommand22.Parameters.AddWithValue("@Intestazione", intestazioneCliente)
            sqlCommand22.Parameters.AddWithValue("@Fattura", id)
            sqlAdapteranagrafica = sqlCommand22.ExecuteScalar

        Else

            ' The warning appears every time this branch is taken, including when CheckBox4 is
            ' ticked but the customer record is missing, and the save then goes ahead.
            MsgBox("Il preventivo sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            ragionesociale = TextBox20.Text
            Cognome = TextBox19.Text
            Nome = TextBox21.Text
            Indirizzo = TextBox4.Text
            Citta = TextBox5.Text
            Cap = TextBox7.Text
            Provincia = TextBox3.Text
            Piva = TextBox8.Text
            CF = TextBox9.Text
            ProvinciaCliente = TextBox22.Text
            Stato = TextBox18.Text

            Dim intestazioneCliente As Object = ""

            If RadioButton1.Checked = True Then
                intestazioneCliente = "R"
            Else
                intestazioneCliente = "CN"
            End If


            mySqlQueryID = "UPDATE ClientePreventivo SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=@Fattura"

            Dim sqlCommandID As MySqlCommand = New MySqlCommand(mySqlQueryID, objConnection)
            sqlCommandID.Parameters.AddWithValue("@RagSociale", ragionesociale)
            sqlCommandID.Parameters.AddWithValue("@Cognome", Cognome)
            sqlCommandID.Parameters.AddWithValue("@Nome", Nome)
            sqlCommandID.Parameters.AddWithValue("@Via", Indirizzo)
            sqlCommandID.Parameters.AddWithValue("@N", Citta)
            sqlCommandID.Parameters.AddWithValue("@CAP", Cap)
            sqlCommandID.Parameters.AddWithValue("@Citta", Provincia)
            sqlCommandID.Parameters.AddWithValue("@Piva", Piva)
            sqlCommandID.Parameters.AddWithValue("@CF", CF)
            sqlCommandID.Parameters.AddWithValue("@Stato", Stato)
            sqlCommandID.Parameters.AddWithValue("@Provincia", ProvinciaCliente)
            sqlCommandID.Parameters.AddWithValue("@Intestazione", intestazioneCliente)
            sqlCommandID.Parameters.AddWithValue("@Fattura", id)
            Dim sqlAdapterID As MySqlDataAdapter = sqlCommandID.ExecuteScalar

        End If

        'contenutopreventivi
        mySqlQueryDeleteContenuto = "DELETE FROM ContenutoPreventivo WHERE Fattura=@Fattura"


        ' Line items are replaced as a whole: every old row for this quote is deleted, then one
        ' row is inserted per grid row. The database therefore ends up holding exactly what the
        ' grid shows.
        sqlCommandDeleteContenuto = New MySqlCommand(mySqlQueryDeleteContenuto, objConnection)
        sqlCommandDeleteContenuto.Parameters.AddWithValue("@Fattura", id)
        sqlAdaptercontenutofattura = sqlCommandDeleteContenuto.ExecuteScalar()

        ' Runs over every row DataGridView1 reports. Cells 1, 4, 7 and 9 have ToString called on
        ' them, so an empty cell raises an error and jumps to flag after the delete and any
        ' earlier inserts have already run.
        For maturazione As Integer = 0 To DataGridView1.RowCount - 1

            Dim MATERIALEID, CodiceMateriale, Code1, Code2, Code5, Descrizionee As String


            Code1 = Me.DataGridView1.Rows(maturazione).Cells(3).Value
            Code5 = Me.DataGridView1.Rows(maturazione).Cells(0).Value
            ' Decimal commas are swapped for dots before the values are sent as text, so a
            ' quantity of "2,5" is stored as "2.5".
            Code2 = Me.DataGridView1.Rows(maturazione).Cells(1).Value.ToString().Replace(",", ".")
            MATERIALEID = Me.DataGridView1.Rows(maturazione).Cells(2).Value
            Descrizionee = Me.DataGridView1.Rows(maturazione).Cells(4).Value.ToString().Replace(",", ".")
            Dim prezzo2 As String = Me.DataGridView1.Rows(maturazione).Cells(9).Value.ToString().Replace(",", ".")
            Dim unità As String = Me.DataGridView1.Rows(maturazione).Cells(6).Value
            Dim sconto As String = Me.DataGridView1.Rows(maturazione).Cells(7).Value.ToString().Replace(",", ".")
            CodiceMateriale = Me.DataGridView1.Rows(maturazione).Cells(2).Value

            'salvataggio dati per la cassa
            Dim ivaperlacassa As Double = Me.DataGridView1.Rows(maturazione).Cells(6).Value / 100
            ' Cell 6 is divided by 100 to get the VAT rate. For example, 22 gives 0.22; converting
            ' it to text gives "0,22" under a comma-decimal culture, and the next line turns that
            ' into "0.22".
            Dim ivapercassa As String = ivaperlacassa
            ivapercassa = ivapercassa.Replace(",", ".")

            ' Grid cells map to columns as follows: 3 to Descrizione, 0 to Un, 1 to Quantità, 4 to
            ' PrezzoUni, 9 to Prez3, 7 to Sconto, 2 to CODICE, and the rate from cell 6 to
            ' AliquotaIVA.
            mySqlQuery1 = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"

            sqlCommand2 = New MySqlCommand(mySqlQuery1, objConnection)
            sqlCommand2.Parameters.AddWithValue("@Fattura", id)
            sqlCommand2.Parameters.AddWithValue("@Descrizione", Code1)
            sqlCommand2.Parameters.AddWithValue("@Un", Code5)
            sqlCommand2.Parameters.AddWithValue("@Quantita", Code2)
            sqlCommand2.Parameters.AddWithValue("@PrezzoUni", Descrizionee)
            sqlCommand2.Parameters.AddWithValue("@AliquotaIVA", ivapercassa)
            sqlCommand2.Parameters.AddWithValue("@Sconto", sconto)
            sqlCommand2.Parameters.AddWithValue("@CODICE", CodiceMateriale)
            sqlCommand2.Parameters.AddWithValue("@Prez3", prezzo2)

            sqlAdaptercontenutofattura = sqlCommand2.ExecuteScalar()

        Next

        'aggiorno il campo note della table01
        Dim mySqlQuery19 As String
        ' The notes row is keyed by the quote ID as text. count(CampoA6) counts only non-null
        ' values, so a matching row whose CampoA6 is null counts as zero and takes the insert
        ' path.
        mySqlQuery19 = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5=@CampoA5"

        Dim sqlCommand99 As MySqlCommand
        sqlCommand99 = New MySqlCommand(mySqlQuery19, objConnection)
        sqlCommand99.Parameters.AddWithValue("@CampoA5", CStr(id))


        Dim datareadercount9 As MySqlDataReader
        datareadercount9 = sqlCommand99.ExecuteReader
        datareadercount9.Read()

        Dim conteggio As Integer = datareadercount9.Item(0)
        datareadercount9.Close()

        ' This is an update-or-insert step: an existing notes row gets TextBox23's text, and
        ' otherwise a new row is created with the ID and that text.
        If conteggio > 0 Then 'update

            Dim Campo6 As String

            Campo6 = TextBox23.Text

            mySqlQuery19 = "UPDATE Table01 SET CampoA6=@CampoA6 WHERE CampoA5=@CampoA5"
            Dim sqlCommand99p As MySqlCommand
            Dim sqlAdapter99 As MySqlDataAdapter
            sqlCommand99p = New MySqlCommand(mySqlQuery19, objConnection)
            sqlCommand99p.Parameters.AddWithValue("@CampoA6", Campo6)
            sqlCommand99p.Parameters.AddWithValue("@CampoA5", CStr(id))
            sqlAdapter99 = sqlCommand99p.ExecuteScalar

        Else ' insert

            Dim Campo6 As String

            Campo6 = TextBox23.Text

            Campo6 = Campo6.ToString()

            mySqlQuery19 = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES (@CampoA5,@CampoA6)"
            Dim sqlCommand99p As MySqlCommand
            Dim sqlAdapter99 As MySqlDataAdapter
            sqlCommand99p = New MySqlCommand(mySqlQuery19, objConnection)
            sqlCommand99p.Parameters.AddWithValue("@CampoA5", CStr(id))
            sqlCommand99p.Parameters.AddWithValue("@CampoA6", Campo6)
            sqlAdapter99 = sqlCommand99p.ExecuteScalar

        End If

        'Passo a Log le modifiche effettuate al preventivo


        If objConnection.State = ConnectionState.Closed Then
            ' The connection is still open at this point on the normal path; the check only
            ' reopens it if something closed it.
            objConnection.Open()
        End If
        Dim Utente As String

        ' The user name is taken from TextBox6 on the Principale form, so that form must be loaded
        ' for the log entry to carry a user.
        Utente = Principale.TextBox6.Text

        mySqlQuery12 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        sqlCommand9 = New MySqlCommand(mySqlQuery12, objConnection)
        sqlCommand9.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' The time is appended without zero padding, so 9:05:03 becomes "9:5:3" after the date
        ' text returned by Principale.DataMySql.
        sqlCommand9.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text names the quote by the number and year the user selected, for example
        ' "Modificato il Preventivo N°12 del " followed by the year.
        sqlCommand9.Parameters.AddWithValue("@Testo", "Modificato il Preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        sqlCommand9.Parameters.AddWithValue("@Utente", Utente)
        sqlAdapteroperazioni = sqlCommand9.ExecuteScalar()


        ' The second identical check after this one finds the connection already closed and does
        ' nothing.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A successful run falls through into this label too. The reader and connection are already closed
' and Err.Number is 0, so nothing is shown or logged.
flag:
        ' Only the ID reader is checked here. A reader left open by a failure in a later step is
        ' not closed at this point.
        If Not datareader2id Is Nothing AndAlso Not datareader2id.IsClosed Then datareader2id.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Errors raised in this method jump to flag and are reported by this
        ' check.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim LogFilePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(LogFilePath, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub


    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Allows only digits, backspace (code 8) and the comma (code 44), which matches the "0,00"
        ' decimal-comma format these boxes use. Every other key is swallowed by setting Handled.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking any of TextBox15 to 17 clears the clicked field, and only when it holds exactly "0,00".
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Swallowing every key press makes the year selectable only from the list, so ComboBox1 always
    ''' holds a listed value or the placeholder.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Changing the year resets the quote selection, because emettifattura looks up the quote by
    ''' number and year together.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' "Selezionare" is the placeholder entry; selecting it changes nothing.
        If ComboBox1.Text = "Selezionare" Then Exit Sub
        ComboBox9.Enabled = True
        riempimesi()
        ' The number is cleared and locked, so a number picked under the previous year cannot be
        ' saved against the new one.
        ComboBox7.Enabled = False
        ComboBox7.Text = ""
        cancellafattura()
    End Sub
End Class
