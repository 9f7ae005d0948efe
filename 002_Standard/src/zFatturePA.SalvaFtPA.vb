' Copies a batch of source documents, taken from the form's grids and fields, into the
' electronic-invoice tables of a MySQL database. For each row of DataGridView1 it inserts one
' FattureElettroniche record and reads back the new ID. It then writes five header rows from the
' form's text fields and one general-data row from the grid row itself. Last, it scans every
' detail grid for rows whose column 1 matches the document's source ID. All of it runs on the
' shared objConnection inside one transaction that is committed after the last document, and the
' connection is closed on exit either way.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Pkcs
Imports System.IO.File

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves every document listed in DataGridView1 as an electronic invoice. The caller must have
    ''' objConnection set up and the grids loaded, with the source document ID in column 1 of each
    ''' grid. All rows are written in one transaction, so a failure part way leaves none of
    ''' them in the database.
    ''' </summary>
    Private Sub SalvaFtPA()

        ' BeginTransaction below needs an open connection. Only the Closed state is tested, so a
        ' connection the caller left Open is reused as it is.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Every insert below runs while this transaction is pending, and the only Commit comes
        ' after the document loop.
        Dim Transazione As MySql.Data.MySqlClient.MySqlTransaction = objConnection.BeginTransaction()
        ' There is no Catch. Any exception skips the Commit, runs Finally and then reaches the
        ' caller unchanged. Causes include a failing query, an empty cell read through ToString,
        ' or a date string that is too short.
        Try

        ' FatturaID is read once, before the loop, and the same value is written as DOC on every
        ' FattureElettroniche row this call creates.
        Dim FatturaID As Integer = 0
        Dim query2 As Object
        Dim cmd2 As MySql.Data.MySqlClient.MySqlCommand
        ' max(ID) gives the highest existing DocFtPA ID, not a new one. Nothing is inserted into
        ' DocFtPA here, so the whole batch is tied to whichever row holds that ID at this moment.
        query2 = "SELECT max(ID) FROM DocFtPA"
        cmd2 = New MySql.Data.MySqlClient.MySqlCommand(query2, objConnection)
        Dim reader2 As MySql.Data.MySqlClient.MySqlDataReader
        ' An aggregate query without GROUP BY always returns exactly one row, so a single Read is
        ' enough to reach the value.
        reader2 = cmd2.ExecuteReader()
        reader2.Read()
        ' On an empty DocFtPA table that one row holds DBNull, and converting DBNull to Integer
        ' raises an exception, so at least one DocFtPA row must exist. Example: if the largest ID
        ' is 57, FatturaID becomes 57.
        FatturaID = reader2.Item(0)
        ' Shows the value on the form through an implicit Integer-to-String conversion; with
        ' FatturaID 57 the box reads "57".
        TextBox9.Text = FatturaID
        ' The reader must be closed before the next command on objConnection, because a MySQL
        ' connection allows only one open data reader at a time.
        reader2.Close()

        ' Each pass handles one source document. Every row counted by RowCount is processed,
        ' including a new-row placeholder if the grid shows one, so each counted row must have the
        ' columns read below filled.
        For i As Integer = 0 To DataGridView1.RowCount - 1 Step 1

            ' nID is the source document's ID from column 1. It becomes the IDFatt key of every
            ' detail row, and each detail grid's column 1 is compared with it. The cell is
            ' converted to Integer here, so a non-numeric text cell throws.
            Dim nID As Integer = DataGridView1.Item(1, i).Value

            ' Creates the tracking row for one document. The column list and the VALUES list must
            ' stay in the same order and count, 15 each, with four literals and an empty string
            ' filling the positions that have no parameter.
            query2 = "INSERT INTO FattureElettroniche (FattID,Numero,Anno,Mese,Giorno,Numerazione,Generata,Firmata,Spedita,Archiviata,DOC,ModChiaro,ModXML,NomeFile,FileFirmato) VALUES "
            query2 = query2 & "(@FattID,@Numero,@Anno,@Mese,@Giorno,"
            ' Generata, Firmata, Spedita and Archiviata are written as the literal 'NO', so every
            ' new row starts with all four status flags off, whatever the form shows.
            query2 = query2 & "@Numerazione,'NO','NO','NO','NO',@DOC,@ModChiaro,@ModXML,"
            ' FileFirmato starts as an empty string, not NULL.
            query2 = query2 & "@NomeFile,'')"

            ' Parameters are bound by name, so the order of the AddWithValue calls need not match
            ' the VALUES list. Each name must be spelled exactly as it is in the SQL text.
            Dim cmd_3 As New MySql.Data.MySqlClient.MySqlCommand(query2, objConnection)
            cmd_3.Parameters.AddWithValue("@FattID", nID)
            ' Numero is passed as the cell's raw value, so its parameter type follows the cell.
            ' The general-data and detail inserts further down pass ToString text instead.
            cmd_3.Parameters.AddWithValue("@Numero", DataGridView1.Item(5, i).Value)
            ' Year, month and day are cut by position from the text of column 4, which must begin
            ' in a YYYY-MM-DD layout: characters 0-3 are the year, 5-6 the month and 8-9 the day.
            ' A string shorter than 10 characters makes Substring throw
            ' ArgumentOutOfRangeException.
            cmd_3.Parameters.AddWithValue("@Anno", DataGridView1.Item(4, i).Value.ToString.Substring(0, 4))
            ' The month is kept as two-character text, so a leading zero such as "07" is
            ' preserved.
            cmd_3.Parameters.AddWithValue("@Mese", DataGridView1.Item(4, i).Value.ToString.Substring(5, 2))
            ' The day slice starts at index 8 and is also kept as text.
            cmd_3.Parameters.AddWithValue("@Giorno", DataGridView1.Item(4, i).Value.ToString.Substring(8, 2))
            ' Appending an empty string turns a cell holding Nothing into "" instead of failing.
            ' Column 4 above has no such guard and throws on an empty cell.
            cmd_3.Parameters.AddWithValue("@Numerazione", DataGridView1.Item(6, i).Value & "")
            ' Every document in the batch gets the same FatturaID as DOC.
            cmd_3.Parameters.AddWithValue("@DOC", FatturaID)
            ' ModChiaro and ModXML come from form text boxes, so they are identical for every
            ' document saved in this call.
            cmd_3.Parameters.AddWithValue("@ModChiaro", TextBox2.Text)
            cmd_3.Parameters.AddWithValue("@ModXML", TextBox172.Text)
            ' The file name joins the upper-cased ComboBox1 text, TextBox3 and TextBox4 with
            ' underscores. Example: "it", "12345" and "00001" give "IT_12345_00001.xml". These
            ' controls do not change inside the loop, so all documents in one call get the same
            ' NomeFile.
            cmd_3.Parameters.AddWithValue("@NomeFile", ComboBox1.Text.ToUpper & "_" & TextBox3.Text & "_" & TextBox4.Text & ".xml")
            ' ExecuteScalar only runs the INSERT here. An INSERT returns no result set, so the
            ' assigned value is Nothing and only the side effect matters; the same holds for every
            ' insert below.
            Dim myreader_3 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd_3.ExecuteScalar

            '##############################################################################################

            Dim query91 As Object
            Dim cmd91 As MySql.Data.MySqlClient.MySqlCommand
            ' ID is not returned by the insert above. It is read back as the last ID this
            ' connection inserted, and every header and detail row written below for this document
            ' is keyed by it. The insert and this read must stay next to each other on the same
            ' connection, with no other insert between them.
            query91 = "SELECT LAST_INSERT_ID()"
            cmd91 = New MySql.Data.MySqlClient.MySqlCommand(query91, objConnection)
            Dim reader91 As MySql.Data.MySqlClient.MySqlDataReader
            ' LAST_INSERT_ID is kept separately for each MySQL connection, so inserts made by
            ' other clients in the meantime do not change the value read here.
            reader91 = cmd91.ExecuteReader()
            reader91.Read()
            '############################################
            Dim ID As Object = reader91.Item(0)
            ' The reader is closed before the next command, under the same one-open-reader rule as
            ' above.
            reader91.Close()

            ' Reopens the connection only if it was closed after the transaction began. The same
            ' check comes before each header insert.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim query92 As Object
            ' This is the first of five header inserts. Like the others, it reads form controls
            ' rather than DataGridView1, so each document in the batch gets the same header
            ' values, differing only in IDFattura.
            query92 = "INSERT INTO FattureElettronicheIntestazioneSalvaDT (IDFattura,IDPaese,IDCodice,ProgressivoInvio,FormatoTrasmissione,CodiceDestinatario,Telefono,Mail) VALUES "
            query92 = query92 & "(@IDFattura,@IDPaese,@IDCodice,@ProgressivoInvio,@FormatoTrasmissione,@CodiceDestinatario,"
            query92 = query92 & "@Telefono,@Mail)"
            Dim cmd92 As New MySql.Data.MySqlClient.MySqlCommand(query92, objConnection)
            cmd92.Parameters.AddWithValue("@IDFattura", ID)
            ' IDPaese, IDCodice and ProgressivoInvio read the same three controls that built
            ' NomeFile above, so the stored header matches the file name's parts.
            cmd92.Parameters.AddWithValue("@IDPaese", ComboBox1.Text)
            cmd92.Parameters.AddWithValue("@IDCodice", TextBox3.Text)
            cmd92.Parameters.AddWithValue("@ProgressivoInvio", TextBox4.Text)
            cmd92.Parameters.AddWithValue("@FormatoTrasmissione", TextBox5.Text)
            ' CodiceDestinatario, Telefono and Mail come from TextBox6 to TextBox8, so they too
            ' are shared by every document in the batch.
            cmd92.Parameters.AddWithValue("@CodiceDestinatario", TextBox6.Text)
            cmd92.Parameters.AddWithValue("@Telefono", TextBox7.Text)
            cmd92.Parameters.AddWithValue("@Mail", TextBox8.Text)
            ' ID was already captured in a variable, so an auto-increment on this table, if it has
            ' one, cannot change the key used for this document's later inserts.
            Dim myreader92 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd92.ExecuteScalar

            '##########################################################

            If objConnection.State = ConnectionState.Closed Then
                ' This is the same reopen check as before the previous header insert.
                objConnection.Open()
            End If

            ' Each of these flags starts as "SI", but both branches reassign it. The stored text
            ' is therefore "SI" exactly when its control is checked and "NO" otherwise.
            Dim cCOM As String = "SI"
            If RadioButton1.Checked = True Then
                cCOM = "SI"
            Else
                cCOM = "NO"
            End If
            ' ccSede, from CheckBox4, goes to column SO. csSO, from CheckBox5 just below, goes to
            ' column REA, not SO.
            Dim ccSede As String = "SI"
            If CheckBox4.Checked = True Then
                ccSede = "SI"
            Else
                ccSede = "NO"
            End If
            Dim csSO As String = "SI"
            If CheckBox5.Checked = True Then
                csSO = "SI"
            Else
                csSO = "NO"
            End If
            ' ccspA, ccSu and ccsL go to columns SpA, SApA and Srl in that order. The SU and SL
            ' columns instead take the ComboBox4 and ComboBox5 text.
            Dim ccspA As String = "SI"
            If CheckBox6.Checked = True Then
                ccspA = "SI"
            Else
                ccspA = "NO"
            End If
            Dim ccSu As String = "SI"
            If CheckBox7.Checked = True Then
                ccSu = "SI"
            Else
                ccSu = "NO"
            End If
            Dim ccsL As String = "SI"
            If CheckBox8.Checked = True Then
                ccsL = "SI"
            Else
                ccsL = "NO"
            End If

            Dim query93 As Object
            ' Builds the CP header insert, which has 40 columns. The column list and the VALUES
            ' list are built in matching chunks, so adding a field means editing both lists and
            ' adding one parameter.
            query93 = "INSERT INTO FattureElettronicheIntestazioneSalvaCP (IDFattura,IDPaeseCP,IDCodiceCP,CodiceFiscaleCP,PGCP,DenominazioneCP,NomeCP,CognomeCP,TitoloCP,EoriCP,"
            query93 = query93 & "AlboProf,ProvProf,NumProf,DataProf,RegFisc,"
            query93 = query93 & "IndirizzoCP, CivicoCP, CAPCP, ComuneCP, ProvinciaCP, NazioneCP,"
            query93 = query93 & "SO, IndirizzoSO, CivicoSO, CAPSO, "
            query93 = query93 & "ComuneSO,ProvSO,REA,UfficioREA,NumREA,SpA,SApA,Srl,Capitale,SU,"
            query93 = query93 & "SL,TelCP,FaxCP,MailCP,RifAmCP) VALUES "
            query93 = query93 & "(@IDFattura,@IDPaeseCP,@IDCodiceCP,@CodiceFiscaleCP,@PGCP,@DenominazioneCP,@NomeCP,@CognomeCP,@TitoloCP,@EoriCP,"
            query93 = query93 & "@AlboProf,@ProvProf,@NumProf,@DataProf,@RegFisc,"
            query93 = query93 & "@IndirizzoCP,@CivicoCP,@CAPCP,@ComuneCP,@ProvinciaCP,@NazioneCP,"
            query93 = query93 & "@SO,@IndirizzoSO,@CivicoSO,@CAPSO,"
            query93 = query93 & "@ComuneSO,@ProvSO,@REA,@UfficioREA,@NumREA,@SpA,@SApA,@Srl,@Capitale,@SU,"
            query93 = query93 & "@SL,@TelCP,@FaxCP,@MailCP,@RifAmCP)"

            ' All 40 parameters below are bound by name to this query, one per column.
            Dim cmd93 As New MySql.Data.MySqlClient.MySqlCommand(query93, objConnection)
            cmd93.Parameters.AddWithValue("@IDFattura", ID)
            cmd93.Parameters.AddWithValue("@IDPaeseCP", ComboBox2.Text)
            cmd93.Parameters.AddWithValue("@IDCodiceCP", TextBox11.Text)
            cmd93.Parameters.AddWithValue("@CodiceFiscaleCP", TextBox12.Text)
            ' PGCP stores the RadioButton1 flag as "SI" or "NO".
            cmd93.Parameters.AddWithValue("@PGCP", cCOM)
            cmd93.Parameters.AddWithValue("@DenominazioneCP", TextBox13.Text)
            cmd93.Parameters.AddWithValue("@NomeCP", TextBox14.Text)
            cmd93.Parameters.AddWithValue("@CognomeCP", TextBox15.Text)
            cmd93.Parameters.AddWithValue("@TitoloCP", TextBox16.Text)
            cmd93.Parameters.AddWithValue("@EoriCP", TextBox17.Text)
            cmd93.Parameters.AddWithValue("@AlboProf", TextBox18.Text)
            cmd93.Parameters.AddWithValue("@ProvProf", TextBox19.Text)
            cmd93.Parameters.AddWithValue("@NumProf", TextBox20.Text)
            ' DataProf is stored as the raw text of the box; no date parsing is done here.
            cmd93.Parameters.AddWithValue("@DataProf", TextBox21.Text)
            ' RegFisc takes the displayed ComboBox61 text, not its selected index or value.
            cmd93.Parameters.AddWithValue("@RegFisc", ComboBox61.Text)
            cmd93.Parameters.AddWithValue("@IndirizzoCP", TextBox23.Text)
            cmd93.Parameters.AddWithValue("@CivicoCP", TextBox24.Text)
            cmd93.Parameters.AddWithValue("@CAPCP", TextBox25.Text)
            cmd93.Parameters.AddWithValue("@ComuneCP", TextBox26.Text)
            cmd93.Parameters.AddWithValue("@ProvinciaCP", TextBox27.Text)
            cmd93.Parameters.AddWithValue("@NazioneCP", ComboBox3.Text)
            ' The SO column gets ccSede, the CheckBox4 flag, and the address fields that follow
            ' come from TextBox28 to TextBox32.
            cmd93.Parameters.AddWithValue("@SO", ccSede)
            cmd93.Parameters.AddWithValue("@IndirizzoSO", TextBox28.Text)
            cmd93.Parameters.AddWithValue("@CivicoSO", TextBox29.Text)
            cmd93.Parameters.AddWithValue("@CAPSO", TextBox30.Text)
            cmd93.Parameters.AddWithValue("@ComuneSO", TextBox31.Text)
            cmd93.Parameters.AddWithValue("@ProvSO", TextBox32.Text)
            ' REA receives csSO, the CheckBox5 flag.
            cmd93.Parameters.AddWithValue("@REA", csSO)
            cmd93.Parameters.AddWithValue("@UfficioREA", TextBox34.Text)
            cmd93.Parameters.AddWithValue("@NumREA", TextBox35.Text)
            cmd93.Parameters.AddWithValue("@SpA", ccspA)
            ' SApA gets ccSu (CheckBox7), and Srl on the next line gets ccsL (CheckBox8).
            cmd93.Parameters.AddWithValue("@SApA", ccSu)
            cmd93.Parameters.AddWithValue("@Srl", ccsL)
            cmd93.Parameters.AddWithValue("@Capitale", TextBox36.Text)
            ' SU and SL are filled from the ComboBox4 and ComboBox5 text, separately from the SApA
            ' and Srl flags.
            cmd93.Parameters.AddWithValue("@SU", ComboBox4.Text)
            cmd93.Parameters.AddWithValue("@SL", ComboBox5.Text)
            cmd93.Parameters.AddWithValue("@TelCP", TextBox37.Text)
            cmd93.Parameters.AddWithValue("@FaxCP", TextBox38.Text)
            cmd93.Parameters.AddWithValue("@MailCP", TextBox39.Text)
            cmd93.Parameters.AddWithValue("@RifAmCP", TextBox40.Text)
            Dim myreader93 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd93.ExecuteScalar

            '#########################################################################################
            If objConnection.State = ConnectionState.Closed Then
                ' This is the same reopen check, before the RF header insert.
                objConnection.Open()
            End If

            ' For the RF row, RadioButton3 sets PGRF and CheckBox1 sets the RF column, both as
            ' "SI"/"NO" text.
            Dim cRF As String = "SI"
            If RadioButton3.Checked = True Then
                cRF = "SI"
            Else
                cRF = "NO"
            End If
            Dim ccSoggetto As String = "SI"
            If CheckBox1.Checked = True Then
                ccSoggetto = "SI"
            Else
                ccSoggetto = "NO"
            End If

            Dim query94 As Object
            ' The RF header insert has 11 columns and 11 named parameters, all taken from form
            ' controls.
            query94 = "INSERT INTO FattureElettronicheIntestazioneSalvaRF (IDFattura,RF,IDPaeseRF,IDCodiceRF,CodiceFiscaleRF"
            query94 = query94 & ",PGRF,DenominazioneRF,NomeRF,CognomeRF,TitoloRF,EoriRF) VALUES "
            query94 = query94 & "(@IDFattura,@RF,@IDPaeseRF,@IDCodiceRF,@CodiceFiscaleRF,@PGRF,"
            query94 = query94 & "@DenominazioneRF,@NomeRF,@CognomeRF,"
            query94 = query94 & "@TitoloRF,@EoriRF)"

            Dim cmd94 As New MySql.Data.MySqlClient.MySqlCommand(query94, objConnection)
            cmd94.Parameters.AddWithValue("@IDFattura", ID)
            ' The RF column holds ccSoggetto from CheckBox1; PGRF below holds cRF from
            ' RadioButton3.
            cmd94.Parameters.AddWithValue("@RF", ccSoggetto)
            cmd94.Parameters.AddWithValue("@IDPaeseRF", ComboBox6.Text)
            cmd94.Parameters.AddWithValue("@IDCodiceRF", TextBox43.Text)
            cmd94.Parameters.AddWithValue("@CodiceFiscaleRF", TextBox44.Text)
            cmd94.Parameters.AddWithValue("@PGRF", cRF)
            cmd94.Parameters.AddWithValue("@DenominazioneRF", TextBox45.Text)
            cmd94.Parameters.AddWithValue("@NomeRF", TextBox46.Text)
            cmd94.Parameters.AddWithValue("@CognomeRF", TextBox47.Text)
            cmd94.Parameters.AddWithValue("@TitoloRF", TextBox48.Text)
            cmd94.Parameters.AddWithValue("@EoriRF", TextBox49.Text)
            Dim myreader94 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd94.ExecuteScalar

            '##############################################################
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' RadioButton5 alone decides PGCC; the CC row carries no other flag.
            Dim cCC As String = "SI"
            If RadioButton5.Checked = True Then
                cCC = "SI"
            Else
                cCC = "NO"
            End If

            Dim query95 As Object
            ' The CC header insert has 16 columns: identity and name fields, followed by the
            ' address fields.
            query95 = "INSERT INTO FattureElettronicheIntestazioneSalvaCC (IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC"
            query95 = query95 & ",PGCC,DenominazioneCC,NomeCC,CognomeCC,TitoloCC,EoriCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC) VALUES "
            query95 = query95 & "(@IDFattura,@IDPaeseCC,@IDCodiceCC,@CodiceFiscaleCC,@PGCC,"
            query95 = query95 & "@DenominazioneCC,@NomeCC,@CognomeCC,"
            query95 = query95 & "@TitoloCC,@EoriCC,"
            query95 = query95 & "@IndirizzoCC,@CivicoCC,"
            query95 = query95 & "@CAPCC,@ComuneCC,"
            query95 = query95 & "@ProvCC,@NazioneCC)"

            Dim cmd95 As New MySql.Data.MySqlClient.MySqlCommand(query95, objConnection)
            cmd95.Parameters.AddWithValue("@IDFattura", ID)
            cmd95.Parameters.AddWithValue("@IDPaeseCC", ComboBox7.Text)
            ' The CC text boxes are read in falling number order, TextBox56 down to TextBox50 and
            ' then TextBox63 down to TextBox59. Only which box feeds which parameter name matters.
            cmd95.Parameters.AddWithValue("@IDCodiceCC", TextBox56.Text)
            cmd95.Parameters.AddWithValue("@CodiceFiscaleCC", TextBox55.Text)
            cmd95.Parameters.AddWithValue("@PGCC", cCC)
            cmd95.Parameters.AddWithValue("@DenominazioneCC", TextBox54.Text)
            cmd95.Parameters.AddWithValue("@NomeCC", TextBox53.Text)
            cmd95.Parameters.AddWithValue("@CognomeCC", TextBox52.Text)
            cmd95.Parameters.AddWithValue("@TitoloCC", TextBox51.Text)
            cmd95.Parameters.AddWithValue("@EoriCC", TextBox50.Text)
            cmd95.Parameters.AddWithValue("@IndirizzoCC", TextBox63.Text)
            cmd95.Parameters.AddWithValue("@CivicoCC", TextBox62.Text)
            cmd95.Parameters.AddWithValue("@CAPCC", TextBox61.Text)
            cmd95.Parameters.AddWithValue("@ComuneCC", TextBox60.Text)
            cmd95.Parameters.AddWithValue("@ProvCC", TextBox59.Text)
            cmd95.Parameters.AddWithValue("@NazioneCC", ComboBox8.Text)
            Dim myreader95 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd95.ExecuteScalar

            '############################################################################

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            ' For the TI row, RadioButton7 sets PGTI and CheckBox3 sets the TI column.
            Dim cTI As String = "SI"
            If RadioButton7.Checked = True Then
                cTI = "SI"
            Else
                cTI = "NO"
            End If
            Dim cSE As String = "SI"
            If CheckBox3.Checked = True Then
                cSE = "SI"
            Else
                cSE = "NO"
            End If

            Dim query96 As Object
            ' The TI header insert has 12 columns. Its last column, SoggettoEmittente, is a
            ' combo-box text rather than a flag.
            query96 = "INSERT INTO FattureElettronicheIntestazioneSalvaTI (IDFattura,TI,IDPaeseTI,IDCodiceTI,CodiceFiscaleTI"
            query96 = query96 & ",PGTI,DenominazioneTI,NomeTI,CognomeTI,TitoloTI,EoriTI,SoggettoEmittente) VALUES "
            query96 = query96 & "(@IDFattura,@TI,@IDPaeseTI,@IDCodiceTI,@CodiceFiscaleTI,@PGTI,"
            query96 = query96 & "@DenominazioneTI,@NomeTI,@CognomeTI,"
            query96 = query96 & "@TitoloTI,@EoriTI,@SoggettoEmittente)"

            Dim cmd96 As New MySql.Data.MySqlClient.MySqlCommand(query96, objConnection)
            cmd96.Parameters.AddWithValue("@IDFattura", ID)
            ' TI stores cSE (CheckBox3); PGTI below stores cTI (RadioButton7).
            cmd96.Parameters.AddWithValue("@TI", cSE)
            cmd96.Parameters.AddWithValue("@IDPaeseTI", ComboBox9.Text)
            cmd96.Parameters.AddWithValue("@IDCodiceTI", TextBox70.Text)
            cmd96.Parameters.AddWithValue("@CodiceFiscaleTI", TextBox69.Text)
            cmd96.Parameters.AddWithValue("@PGTI", cTI)
            cmd96.Parameters.AddWithValue("@DenominazioneTI", TextBox68.Text)
            cmd96.Parameters.AddWithValue("@NomeTI", TextBox67.Text)
            cmd96.Parameters.AddWithValue("@CognomeTI", TextBox66.Text)
            cmd96.Parameters.AddWithValue("@TitoloTI", TextBox65.Text)
            cmd96.Parameters.AddWithValue("@EoriTI", TextBox64.Text)
            ' SoggettoEmittente takes the ComboBox10 text.
            cmd96.Parameters.AddWithValue("@SoggettoEmittente", ComboBox10.Text)
            Dim myreader96 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd96.ExecuteScalar

            ' *************************************************************************************** INSERISCO SALVADATIGENERALI *************************************************************
            Dim query101 As Object
            ' The general-data row for the document comes from DataGridView1 row i itself. Columns
            ' 1 to 15 map in order to IDFatt, TipoDocumento, Divisa, Data, Numero, Numerazione,
            ' Ritenuta, ImportoRitenuta, AliquotaRitenuta, CausaleRitenuta, Bollo,
            ' ImportoTotDocumento, Arrotondamento, Causale and Art73.
            query101 = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliDG (IDFattura,IDFatt,"
            query101 = query101 & "TipoDocumento,Divisa,Data,Numero,"
            query101 = query101 & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,"
            query101 = query101 & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,"
            query101 = query101 & " Causale,Art73) VALUES "
            query101 = query101 & "(@IDFattura,@IDFatt,"
            'TIPO DOCUMENTO,Divisa,Data,Numero,
            query101 = query101 & "@TipoDocumento,@Divisa,@Data,@Numero,"
            'Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,
            query101 = query101 & "@Numerazione,@Ritenuta,@ImportoRitenuta,@AliquotaRitenuta,"
            'CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,
            query101 = query101 & "@CausaleRitenuta,@Bollo,@ImportoTotDocumento,@Arrotondamento,"
            'Causale,Art73
            query101 = query101 & "@Causale,@Art73)"

            Dim cmd101 As New MySql.Data.MySqlClient.MySqlCommand(query101, objConnection)
            cmd101.Parameters.AddWithValue("@IDFattura", ID)
            ' IDFatt here is column 1 as text, the same value that nID holds as an Integer. The
            ' detail inserts below pass nID instead.
            cmd101.Parameters.AddWithValue("@IDFatt", DataGridView1.Item(1, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@TipoDocumento", DataGridView1.Item(2, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@Divisa", DataGridView1.Item(3, i).Value.ToString)
            ' Data stores the whole column 4 text, while the FattureElettroniche row above stored
            ' only its year, month and day slices.
            cmd101.Parameters.AddWithValue("@Data", DataGridView1.Item(4, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@Numero", DataGridView1.Item(5, i).Value.ToString)
            ' Every value goes through ToString. A cell holding Nothing throws
            ' NullReferenceException, one holding DBNull gives "", and numbers reach MySQL as text
            ' in the current culture's format.
            cmd101.Parameters.AddWithValue("@Numerazione", DataGridView1.Item(6, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@Ritenuta", DataGridView1.Item(7, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@ImportoRitenuta", DataGridView1.Item(8, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@AliquotaRitenuta", DataGridView1.Item(9, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@CausaleRitenuta", DataGridView1.Item(10, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@Bollo", DataGridView1.Item(11, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@ImportoTotDocumento", DataGridView1.Item(12, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@Arrotondamento", DataGridView1.Item(13, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@Causale", DataGridView1.Item(14, i).Value.ToString)
            cmd101.Parameters.AddWithValue("@Art73", DataGridView1.Item(15, i).Value.ToString)
            Dim myreader101 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd101.ExecuteScalar


            '###########################################################################################SCONTI MAGGIORAZIONI    Inserisco solo del schermo corrente

            For s As Integer = 0 To DataGridView6.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView6.Item(1, s).Value = nID Then
                    ' Each detail grid may hold rows for several documents, and only rows whose
                    ' column 1 equals nID are written. Every grid is scanned in full for each
                    ' document. Example: with 3 documents and 20 rows in DataGridView6, 60
                    ' comparisons run, and each matching row is written once under its own
                    ' document.
                    Dim query102 As Object
                    ' Document-level discounts and surcharges: DataGridView6 columns 2 to 4 become
                    ' Tipo, Percentuale and Importo.
                    query102 = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliSM (IDFattura, IDFatt,"
                    query102 = query102 & "Tipo, Percentuale,Importo)"
                    query102 = query102 & " VALUES "
                    query102 = query102 & "(@IDFattura,@IDFatt,@Tipo,"
                    query102 = query102 & "@Percentuale,@Importo)"

                    Dim cmd102 As New MySql.Data.MySqlClient.MySqlCommand(query102, objConnection)
                    cmd102.Parameters.AddWithValue("@IDFattura", ID)
                    ' IDFatt carries nID, and IDFattura carries the new ID, so each detail row can
                    ' be found by either the source document or the electronic-invoice record.
                    cmd102.Parameters.AddWithValue("@IDFatt", nID)
                    cmd102.Parameters.AddWithValue("@Tipo", DataGridView6.Item(2, s).Value.ToString)
                    cmd102.Parameters.AddWithValue("@Percentuale", DataGridView6.Item(3, s).Value.ToString)
                    cmd102.Parameters.AddWithValue("@Importo", DataGridView6.Item(4, s).Value.ToString)
                    Dim myreader102 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd102.ExecuteScalar
                End If
            Next s
            '##################################################################################################################################################################################

            '##########################################################################################################################################DATI CASSA PREVIDENZIALE

            For g As Integer = 0 To DataGridView5.RowCount - 1 Step 1

                ' This grid uses the same matching rule. The comparison between an Object cell and
                ' nID is late-bound, so a cell holding the text "42" still matches an nID of 42.
                If DataGridView5.Item(1, g).Value = nID Then

                    ' Pension-fund rows: DataGridView5 columns 2 to 9 feed Tipo, Importo,
                    ' Aliquota, Imponibile, AliquotaIVA, Ritenuta, Natura and RifAmministrazione.
                    Dim query99 As Object
                    query99 = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliCP (IDFattura,IDFatt,Tipo,Importo,"
                    query99 = query99 & "Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione)"
                    query99 = query99 & " VALUES "
                    query99 = query99 & "(@IDFattura,@IDFatt,@Tipo,@Importo,"
                    query99 = query99 & "@Aliquota,@Imponibile,@AliquotaIVA,"
                    query99 = query99 & "@Ritenuta,@Natura,@RifAmministrazione)"

                    Dim cmd99 As New MySql.Data.MySqlClient.MySqlCommand(query99, objConnection)
                    cmd99.Parameters.AddWithValue("@IDFattura", ID)
                    cmd99.Parameters.AddWithValue("@IDFatt", nID)
                    cmd99.Parameters.AddWithValue("@Tipo", DataGridView5.Item(2, g).Value.ToString)
                    cmd99.Parameters.AddWithValue("@Importo", DataGridView5.Item(3, g).Value.ToString)
                    cmd99.Parameters.AddWithValue("@Aliquota", DataGridView5.Item(4, g).Value.ToString)
                    cmd99.Parameters.AddWithValue("@Imponibile", DataGridView5.Item(5, g).Value.ToString)
                    cmd99.Parameters.AddWithValue("@AliquotaIVA", DataGridView5.Item(6, g).Value.ToString)
                    cmd99.Parameters.AddWithValue("@Ritenuta", DataGridView5.Item(7, g).Value.ToString)
                    cmd99.Parameters.AddWithValue("@Natura", DataGridView5.Item(8, g).Value.ToString)
                    cmd99.Parameters.AddWithValue("@RifAmministrazione", DataGridView5.Item(9, g).Value.ToString)
                    Dim myreader99 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd99.ExecuteScalar

                End If


            Next g
            '#################################################################################################################################################################

            '##########################################################################################################################################
            For h As Integer = 0 To DataGridView2.RowCount - 1 Step 1

                ' Line details: for every DataGridView2 row of this document, columns 2 to 23 map
                ' in order onto the 22 columns that follow IDFatt.
                If DataGridView2.Item(1, h).Value = nID Then

                    ' The column list and the VALUES list are built three names per line in the
                    ' same order, so the two must be changed together.
                    Dim query100 As Object
                    query100 = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziDL (IDFattura, IDFatt, LineaID,"
                    query100 = query100 & "NumLinea, Tipo, Descrizione,"
                    query100 = query100 & "Qta, UnMisura, DataInizioPeriodo,"
                    query100 = query100 & "DataFinePeriodo, PrezzoUnitario, PrezzoTotale,"
                    query100 = query100 & "AliqIva, Ritenuta, Natura,"
                    query100 = query100 & "RifAmministrazione, AliquotaIVA, Natura2,"
                    query100 = query100 & "SpeseAccessorie, Arrotondamento, ImponibileImporto,"
                    query100 = query100 & "Imposta, EsigibilitaIVA, RifNormativo)"
                    query100 = query100 & " VALUES "
                    query100 = query100 & "(@IDFattura,@IDFatt,@LineaID,"
                    query100 = query100 & "@NumLinea,@Tipo,@Descrizione,"
                    query100 = query100 & "@Qta,@UnMisura,@DataInizioPeriodo,"
                    query100 = query100 & "@DataFinePeriodo,@PrezzoUnitario,@PrezzoTotale,"
                    query100 = query100 & "@AliqIva,@Ritenuta,@Natura,"
                    query100 = query100 & "@RifAmministrazione,@AliquotaIVA,@Natura2,"
                    query100 = query100 & "@SpeseAccessorie,@Arrotondamento,@ImponibileImporto,"
                    query100 = query100 & "@Imposta,@EsigibilitaIVA,@RifNormativo)"

                    Dim cmd100 As New MySql.Data.MySqlClient.MySqlCommand(query100, objConnection)
                    cmd100.Parameters.AddWithValue("@IDFattura", ID)
                    cmd100.Parameters.AddWithValue("@IDFatt", nID)
                    ' LineaID and NumLinea come from separate grid columns, 2 and 3, and are
                    ' stored as given. No line numbering is generated here.
                    cmd100.Parameters.AddWithValue("@LineaID", DataGridView2.Item(2, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@NumLinea", DataGridView2.Item(3, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Tipo", DataGridView2.Item(4, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Descrizione", DataGridView2.Item(5, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Qta", DataGridView2.Item(6, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@UnMisura", DataGridView2.Item(7, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@DataInizioPeriodo", DataGridView2.Item(8, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@DataFinePeriodo", DataGridView2.Item(9, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@PrezzoUnitario", DataGridView2.Item(10, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@PrezzoTotale", DataGridView2.Item(11, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@AliqIva", DataGridView2.Item(12, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Ritenuta", DataGridView2.Item(13, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Natura", DataGridView2.Item(14, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@RifAmministrazione", DataGridView2.Item(15, h).Value.ToString)
                    ' AliqIva (column 12) and AliquotaIVA (column 16) are separate grid columns
                    ' stored side by side, as are Natura (14) and Natura2 (17).
                    cmd100.Parameters.AddWithValue("@AliquotaIVA", DataGridView2.Item(16, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Natura2", DataGridView2.Item(17, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@SpeseAccessorie", DataGridView2.Item(18, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Arrotondamento", DataGridView2.Item(19, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@ImponibileImporto", DataGridView2.Item(20, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@Imposta", DataGridView2.Item(21, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@EsigibilitaIVA", DataGridView2.Item(22, h).Value.ToString)
                    cmd100.Parameters.AddWithValue("@RifNormativo", DataGridView2.Item(23, h).Value.ToString)
                    Dim myreader100 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd100.ExecuteScalar

                End If

            Next h
            '#################################################################################################################################################################
            '#################################################################### INSERISCO CODICE ARTICOLO

            For a As Integer = 0 To DataGridView3.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView3.Item(1, a).Value = nID Then

                    ' Article codes: DataGridView3 rows for this document give IDLinea, Tipo and
                    ' Valore from columns 2 to 4.
                    Dim query104 As Object
                    query104 = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziCA (IDFattura, IDFatt, IDLinea, Tipo, Valore)"
                    query104 = query104 & " VALUES "
                    query104 = query104 & "(@IDFattura,@IDFatt,@IDLinea,"
                    query104 = query104 & "@Tipo,@Valore)"

                    Dim cmd104 As New MySql.Data.MySqlClient.MySqlCommand(query104, objConnection)
                    cmd104.Parameters.AddWithValue("@IDFattura", ID)
                    cmd104.Parameters.AddWithValue("@IDFatt", nID)
                    ' IDLinea is copied as text from the grid; it is written as given, not taken
                    ' from the line rows inserted above.
                    cmd104.Parameters.AddWithValue("@IDLinea", DataGridView3.Item(2, a).Value.ToString)
                    cmd104.Parameters.AddWithValue("@Tipo", DataGridView3.Item(3, a).Value.ToString)
                    cmd104.Parameters.AddWithValue("@Valore", DataGridView3.Item(4, a).Value.ToString)
                    Dim myreader104 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd104.ExecuteScalar
                End If

            Next a
            '################################################################################ Inserisco i dati dello sconto maggiorazione

            For e As Integer = 0 To DataGridView16.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView16.Item(1, e).Value = nID Then

                    ' Line-level discounts and surcharges: DataGridView16 gives IDLinea, Tipo,
                    ' Percentuale and Importo from columns 2 to 5.
                    Dim query105 As Object
                    query105 = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziSM (IDFattura, IDFatt, IDLinea, Tipo, Percentuale, Importo)"
                    query105 = query105 & " VALUES "
                    query105 = query105 & "(@IDFattura,@IDFatt,@IDLinea,"
                    query105 = query105 & "@Tipo,@Percentuale,@Importo)"

                    Dim cmd105 As New MySql.Data.MySqlClient.MySqlCommand(query105, objConnection)
                    cmd105.Parameters.AddWithValue("@IDFattura", ID)
                    cmd105.Parameters.AddWithValue("@IDFatt", nID)
                    cmd105.Parameters.AddWithValue("@IDLinea", DataGridView16.Item(2, e).Value.ToString)
                    cmd105.Parameters.AddWithValue("@Tipo", DataGridView16.Item(3, e).Value.ToString)
                    cmd105.Parameters.AddWithValue("@Percentuale", DataGridView16.Item(4, e).Value.ToString)
                    cmd105.Parameters.AddWithValue("@Importo", DataGridView16.Item(5, e).Value.ToString)
                    Dim myreader105 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd105.ExecuteScalar
                End If

            Next e
            '############################################################################ DATI GENERICI BENI SERVIZI
            For c As Integer = 0 To DataGridView18.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView18.Item(1, c).Value = nID Then
                    ' Other line data: DataGridView18 gives IDLinea, Tipo, RifTesto, RifNumero and
                    ' RifData from columns 2 to 6.
                    Dim query106 As Object
                    query106 = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziDG (IDFattura, IDFatt, IDLinea, Tipo, RifTesto, RifNumero, RifData)"
                    query106 = query106 & " VALUES "
                    query106 = query106 & "(@IDFattura,@IDFatt,@IDLinea,"
                    query106 = query106 & "@Tipo,@RifTesto,"
                    query106 = query106 & "@RifNumero,@RifData)"

                    Dim cmd106 As New MySql.Data.MySqlClient.MySqlCommand(query106, objConnection)
                    cmd106.Parameters.AddWithValue("@IDFattura", ID)
                    cmd106.Parameters.AddWithValue("@IDFatt", nID)
                    cmd106.Parameters.AddWithValue("@IDLinea", DataGridView18.Item(2, c).Value.ToString)
                    cmd106.Parameters.AddWithValue("@Tipo", DataGridView18.Item(3, c).Value.ToString)
                    cmd106.Parameters.AddWithValue("@RifTesto", DataGridView18.Item(4, c).Value.ToString)
                    cmd106.Parameters.AddWithValue("@RifNumero", DataGridView18.Item(5, c).Value.ToString)
                    cmd106.Parameters.AddWithValue("@RifData", DataGridView18.Item(6, c).Value.ToString)
                    Dim myreader106 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd106.ExecuteScalar
                End If

            Next c
            '####################################################################################################
            For d As Integer = 0 To DataGridView7.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView7.Item(1, d).Value = nID Then
                    ' Order-reference rows from DataGridView7. This insert and the next four share
                    ' one shape, with NumLinea, IDDoc, Data, NumItem, CodCUP and CodCIG from
                    ' columns 2 to 7, and differ only in source grid and target table.
                    Dim query107 As Object
                    query107 = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoOA (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    query107 = query107 & " VALUES "
                    query107 = query107 & "(@IDFattura,@IDFatt,@NumLinea,"
                    query107 = query107 & "@IDDoc,@Data,"
                    query107 = query107 & "@NumItem,@CodCUP,@CodCIG)"

                    Dim cmd107 As New MySql.Data.MySqlClient.MySqlCommand(query107, objConnection)
                    cmd107.Parameters.AddWithValue("@IDFattura", ID)
                    cmd107.Parameters.AddWithValue("@IDFatt", nID)
                    cmd107.Parameters.AddWithValue("@NumLinea", DataGridView7.Item(2, d).Value.ToString)
                    cmd107.Parameters.AddWithValue("@IDDoc", DataGridView7.Item(3, d).Value.ToString)
                    cmd107.Parameters.AddWithValue("@Data", DataGridView7.Item(4, d).Value.ToString)
                    cmd107.Parameters.AddWithValue("@NumItem", DataGridView7.Item(5, d).Value.ToString)
                    cmd107.Parameters.AddWithValue("@CodCUP", DataGridView7.Item(6, d).Value.ToString)
                    cmd107.Parameters.AddWithValue("@CodCIG", DataGridView7.Item(7, d).Value.ToString)
                    Dim myreader107 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd107.ExecuteScalar
                End If

            Next d
            '####################################################################################################
            For z As Integer = 0 To DataGridView8.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView8.Item(1, z).Value = nID Then
                    ' This insert has the same shape as the previous one, reading DataGridView8
                    ' into the DCO table.
                    Dim query108 As Object
                    query108 = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDCO (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    query108 = query108 & " VALUES "
                    query108 = query108 & "(@IDFattura,@IDFatt,@NumLinea,"
                    query108 = query108 & "@IDDoc,@Data,"
                    query108 = query108 & "@NumItem,@CodCUP,@CodCIG)"

                    Dim cmd108 As New MySql.Data.MySqlClient.MySqlCommand(query108, objConnection)
                    cmd108.Parameters.AddWithValue("@IDFattura", ID)
                    cmd108.Parameters.AddWithValue("@IDFatt", nID)
                    cmd108.Parameters.AddWithValue("@NumLinea", DataGridView8.Item(2, z).Value.ToString)
                    cmd108.Parameters.AddWithValue("@IDDoc", DataGridView8.Item(3, z).Value.ToString)
                    cmd108.Parameters.AddWithValue("@Data", DataGridView8.Item(4, z).Value.ToString)
                    cmd108.Parameters.AddWithValue("@NumItem", DataGridView8.Item(5, z).Value.ToString)
                    cmd108.Parameters.AddWithValue("@CodCUP", DataGridView8.Item(6, z).Value.ToString)
                    cmd108.Parameters.AddWithValue("@CodCIG", DataGridView8.Item(7, z).Value.ToString)
                    Dim myreader108 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd108.ExecuteScalar
                End If

            Next z
            '####################################################################################################
            For y As Integer = 0 To DataGridView9.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView9.Item(1, y).Value = nID Then
                    ' The same shape again, reading DataGridView9 into the DCE table.
                    Dim query109 As Object
                    query109 = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDCE (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    query109 = query109 & " VALUES "
                    query109 = query109 & "(@IDFattura,@IDFatt,@NumLinea,"
                    query109 = query109 & "@IDDoc,@Data,"
                    query109 = query109 & "@NumItem,@CodCUP,@CodCIG)"

                    Dim cmd109 As New MySql.Data.MySqlClient.MySqlCommand(query109, objConnection)
                    cmd109.Parameters.AddWithValue("@IDFattura", ID)
                    cmd109.Parameters.AddWithValue("@IDFatt", nID)
                    cmd109.Parameters.AddWithValue("@NumLinea", DataGridView9.Item(2, y).Value.ToString)
                    cmd109.Parameters.AddWithValue("@IDDoc", DataGridView9.Item(3, y).Value.ToString)
                    cmd109.Parameters.AddWithValue("@Data", DataGridView9.Item(4, y).Value.ToString)
                    cmd109.Parameters.AddWithValue("@NumItem", DataGridView9.Item(5, y).Value.ToString)
                    cmd109.Parameters.AddWithValue("@CodCUP", DataGridView9.Item(6, y).Value.ToString)
                    cmd109.Parameters.AddWithValue("@CodCIG", DataGridView9.Item(7, y).Value.ToString)
                    Dim myreader109 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd109.ExecuteScalar
                End If

            Next y
            '####################################################################################################
            For x As Integer = 0 To DataGridView10.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView10.Item(1, x).Value = nID Then
                    ' The same shape again, reading DataGridView10 into the DR table.
                    Dim query110 As Object
                    query110 = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDR (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    query110 = query110 & " VALUES "
                    query110 = query110 & "(@IDFattura,@IDFatt,@NumLinea,"
                    query110 = query110 & "@IDDoc,@Data,"
                    query110 = query110 & "@NumItem,@CodCUP,@CodCIG)"

                    Dim cmd110 As New MySql.Data.MySqlClient.MySqlCommand(query110, objConnection)
                    cmd110.Parameters.AddWithValue("@IDFattura", ID)
                    cmd110.Parameters.AddWithValue("@IDFatt", nID)
                    cmd110.Parameters.AddWithValue("@NumLinea", DataGridView10.Item(2, x).Value.ToString)
                    cmd110.Parameters.AddWithValue("@IDDoc", DataGridView10.Item(3, x).Value.ToString)
                    cmd110.Parameters.AddWithValue("@Data", DataGridView10.Item(4, x).Value.ToString)
                    cmd110.Parameters.AddWithValue("@NumItem", DataGridView10.Item(5, x).Value.ToString)
                    cmd110.Parameters.AddWithValue("@CodCUP", DataGridView10.Item(6, x).Value.ToString)
                    cmd110.Parameters.AddWithValue("@CodCIG", DataGridView10.Item(7, x).Value.ToString)
                    Dim myreader110 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd110.ExecuteScalar
                End If

            Next x
            '####################################################################################################FATTURA COLLEGATA
            For w As Integer = 0 To DataGridView11.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView11.Item(1, w).Value = nID Then
                    ' The same shape again, reading DataGridView11 into the DFC table.
                    Dim query1101 As Object
                    query1101 = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDFC (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    query1101 = query1101 & " VALUES "
                    query1101 = query1101 & "(@IDFattura,@IDFatt,@NumLinea,"
                    query1101 = query1101 & "@IDDoc,@Data,"
                    query1101 = query1101 & "@NumItem,@CodCUP,@CodCIG)"

                    Dim cmd1101 As New MySql.Data.MySqlClient.MySqlCommand(query1101, objConnection)
                    cmd1101.Parameters.AddWithValue("@IDFattura", ID)
                    cmd1101.Parameters.AddWithValue("@IDFatt", nID)
                    cmd1101.Parameters.AddWithValue("@NumLinea", DataGridView11.Item(2, w).Value.ToString)
                    cmd1101.Parameters.AddWithValue("@IDDoc", DataGridView11.Item(3, w).Value.ToString)
                    cmd1101.Parameters.AddWithValue("@Data", DataGridView11.Item(4, w).Value.ToString)
                    cmd1101.Parameters.AddWithValue("@NumItem", DataGridView11.Item(5, w).Value.ToString)
                    cmd1101.Parameters.AddWithValue("@CodCUP", DataGridView11.Item(6, w).Value.ToString)
                    cmd1101.Parameters.AddWithValue("@CodCIG", DataGridView11.Item(7, w).Value.ToString)
                    Dim myreader1101 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd1101.ExecuteScalar
                End If

            Next w

            '####################################################################################################
            For v As Integer = 0 To DataGridView12.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView12.Item(1, v).Value = nID Then
                    ' DataGridView12 rows contribute a single value, RiferimentoFase from column
                    ' 2.
                    Dim query1111 As Object
                    query1111 = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDSAL (IDFattura, IDFatt, RiferimentoFase)"
                    query1111 = query1111 & " VALUES "
                    query1111 = query1111 & "(@IDFattura,@IDFatt,@RiferimentoFase)"

                    Dim cmd1111 As New MySql.Data.MySqlClient.MySqlCommand(query1111, objConnection)
                    cmd1111.Parameters.AddWithValue("@IDFattura", ID)
                    cmd1111.Parameters.AddWithValue("@IDFatt", nID)
                    cmd1111.Parameters.AddWithValue("@RiferimentoFase", DataGridView12.Item(2, v).Value.ToString)
                    Dim myreader1111 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd1111.ExecuteScalar
                End If

            Next v
            '####################################################################################################
            For u As Integer = 0 To DataGridView19.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView19.Item(1, u).Value = nID Then
                    ' DataGridView19 rows give Data and TotPercorso from columns 2 and 3.
                    Dim query1112 As Object
                    query1112 = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDV (IDFattura, IDFatt, Data, TotPercorso)"
                    query1112 = query1112 & " VALUES "
                    query1112 = query1112 & "(@IDFattura,@IDFatt,@Data,"
                    query1112 = query1112 & "@TotPercorso)"

                    Dim cmd1112 As New MySql.Data.MySqlClient.MySqlCommand(query1112, objConnection)
                    cmd1112.Parameters.AddWithValue("@IDFattura", ID)
                    cmd1112.Parameters.AddWithValue("@IDFatt", nID)
                    cmd1112.Parameters.AddWithValue("@Data", DataGridView19.Item(2, u).Value.ToString)
                    cmd1112.Parameters.AddWithValue("@TotPercorso", DataGridView19.Item(3, u).Value.ToString)
                    Dim myreader1112 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd1112.ExecuteScalar
                End If

            Next u
            '####################################################################################################
            For t As Integer = 0 To DataGridView13.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView13.Item(1, t).Value = nID Then
                    ' DataGridView13 rows give DDTID, NumDDT, Data and RifNumLinea from columns 2
                    ' to 5.
                    Dim query111 As Object
                    query111 = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTDDT (IDFattura, IDFatt, DDTID , NumDDT, Data, RifNumLinea)"
                    query111 = query111 & " VALUES "
                    query111 = query111 & "(@IDFattura,@IDFatt,@DDTID,"
                    query111 = query111 & "@NumDDT,@Data,"
                    query111 = query111 & "@RifNumLinea)"

                    Dim cmd111 As New MySql.Data.MySqlClient.MySqlCommand(query111, objConnection)
                    cmd111.Parameters.AddWithValue("@IDFattura", ID)
                    cmd111.Parameters.AddWithValue("@IDFatt", nID)
                    cmd111.Parameters.AddWithValue("@DDTID", DataGridView13.Item(2, t).Value.ToString)
                    cmd111.Parameters.AddWithValue("@NumDDT", DataGridView13.Item(3, t).Value.ToString)
                    cmd111.Parameters.AddWithValue("@Data", DataGridView13.Item(4, t).Value.ToString)
                    cmd111.Parameters.AddWithValue("@RifNumLinea", DataGridView13.Item(5, t).Value.ToString)
                    Dim myreader111 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd111.ExecuteScalar
                End If

            Next t
            '####################################################################################################
            For s As Integer = 0 To DataGridView14.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView14.Item(1, s).Value = nID Then
                    ' Transport data from DataGridView14: grid columns 2 to 28 map in order onto
                    ' the 27 columns after IDFatt. This loop reuses the name s from the
                    ' DataGridView6 loop, but each For declares its own s, so the two loops do not
                    ' share the variable.
                    Dim query112 As Object
                    query112 = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTDT (IDFattura, IDFatt,IDDDT,"
                    query112 = query112 & "IDPaese , IDCodice, CodiceFiscale ,"
                    query112 = query112 & "Denominazione , Nome, Cognome,"
                    query112 = query112 & "Titolo , CodEORI , NumLicenzaGuida,"
                    query112 = query112 & "MezzoTrasporto , CausaleTrasporto , Numcolli ,"
                    query112 = query112 & "Descriz , PesoUM , PesoLordo ,"
                    query112 = query112 & "PesoNetto , DataOraRitiro, DataInizioTrasporto,"
                    query112 = query112 & "Resa , Indirizzo, Civico ,"
                    query112 = query112 & "CAP , Comune , Provincia,"
                    query112 = query112 & "Nazione, DataOraConsegna)"
                    query112 = query112 & " VALUES "
                    query112 = query112 & "(@IDFattura,@IDFatt,@IDDDT,"
                    query112 = query112 & "@IDPaese,@IDCodice,@CodiceFiscale,"
                    query112 = query112 & "@Denominazione,@Nome,@Cognome,"
                    query112 = query112 & "@Titolo,@CodEORI,@NumLicenzaGuida,"
                    query112 = query112 & "@MezzoTrasporto,@CausaleTrasporto,@Numcolli,"
                    query112 = query112 & "@Descriz,@PesoUM,@PesoLordo,"
                    query112 = query112 & "@PesoNetto,@DataOraRitiro,@DataInizioTrasporto,"
                    query112 = query112 & "@Resa,@Indirizzo,@Civico,"
                    query112 = query112 & "@CAP,@Comune,@Provincia,"
                    query112 = query112 & "@Nazione,@DataOraConsegna)"

                    Dim cmd112 As New MySql.Data.MySqlClient.MySqlCommand(query112, objConnection)
                    cmd112.Parameters.AddWithValue("@IDFattura", ID)
                    cmd112.Parameters.AddWithValue("@IDFatt", nID)
                    cmd112.Parameters.AddWithValue("@IDDDT", DataGridView14.Item(2, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@IDPaese", DataGridView14.Item(3, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@IDCodice", DataGridView14.Item(4, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@CodiceFiscale", DataGridView14.Item(5, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Denominazione", DataGridView14.Item(6, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Nome", DataGridView14.Item(7, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Cognome", DataGridView14.Item(8, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Titolo", DataGridView14.Item(9, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@CodEORI", DataGridView14.Item(10, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@NumLicenzaGuida", DataGridView14.Item(11, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@MezzoTrasporto", DataGridView14.Item(12, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@CausaleTrasporto", DataGridView14.Item(13, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Numcolli", DataGridView14.Item(14, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Descriz", DataGridView14.Item(15, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@PesoUM", DataGridView14.Item(16, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@PesoLordo", DataGridView14.Item(17, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@PesoNetto", DataGridView14.Item(18, s).Value.ToString)
                    ' DataOraRitiro, DataInizioTrasporto and the other date or time cells are
                    ' passed as ToString text, so their format follows the cell's type and the
                    ' current culture.
                    cmd112.Parameters.AddWithValue("@DataOraRitiro", DataGridView14.Item(19, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@DataInizioTrasporto", DataGridView14.Item(20, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Resa", DataGridView14.Item(21, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Indirizzo", DataGridView14.Item(22, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Civico", DataGridView14.Item(23, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@CAP", DataGridView14.Item(24, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Comune", DataGridView14.Item(25, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Provincia", DataGridView14.Item(26, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@Nazione", DataGridView14.Item(27, s).Value.ToString)
                    cmd112.Parameters.AddWithValue("@DataOraConsegna", DataGridView14.Item(28, s).Value.ToString)
                    Dim myreader112 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd112.ExecuteScalar
                End If

            Next s
            '####################################################################################################FATTURA PRINCIPALE
            For r As Integer = 0 To DataGridView15.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView15.Item(1, r).Value = nID Then
                    ' DataGridView15 rows give Numero and Data from columns 2 and 3.
                    Dim query113 As Object
                    query113 = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTFP (IDFattura, IDFatt,Numero , Data )"
                    query113 = query113 & " VALUES "
                    query113 = query113 & "(@IDFattura,@IDFatt,@Numero,"
                    query113 = query113 & "@Data)"

                    Dim cmd113 As New MySql.Data.MySqlClient.MySqlCommand(query113, objConnection)
                    cmd113.Parameters.AddWithValue("@IDFattura", ID)
                    cmd113.Parameters.AddWithValue("@IDFatt", nID)
                    cmd113.Parameters.AddWithValue("@Numero", DataGridView15.Item(2, r).Value.ToString)
                    cmd113.Parameters.AddWithValue("@Data", DataGridView15.Item(3, r).Value.ToString)
                    Dim myreader113 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd113.ExecuteScalar
                End If

            Next r
            '####################################################################################################FATTURA DATI PAGAMENTO
            For q As Integer = 0 To DataGridView21.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView21.Item(1, q).Value = nID Then
                    ' Payment rows from DataGridView21: grid columns 2 to 23 feed, in order, the
                    ' 22 columns after IDFatt.
                    Dim query114 As Object
                    query114 = "INSERT INTO FattureElettronicheCorpoSalvaDatiPagamento (IDFattura, IDFatt, CondizioniPagamento,"
                    query114 = query114 & "Beneficiario, ModalitaPagamento, DataRifTerminiPagamento,"
                    query114 = query114 & "GiorniTerminiPagamento, DataScadenzaPagamento, OmportoPagamento,"
                    query114 = query114 & "CodUfficioPostale, CognomeQuietanza, NomeQuietanza,"
                    query114 = query114 & "CFQuietanza, TitoloQuietanza, IstitutoFinanziario,"
                    query114 = query114 & "IBAN, ABI, CAB,"
                    query114 = query114 & "BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato,"
                    query114 = query114 & "PenalitaPagamentoRitardato, DataDecorrenzaPenale, CodicePagamento)"
                    query114 = query114 & " VALUES "
                    query114 = query114 & "(@IDFattura,@IDFatt,@CondizioniPagamento,"
                    query114 = query114 & "@Beneficiario,@ModalitaPagamento,@DataRifTerminiPagamento,"
                    query114 = query114 & "@GiorniTerminiPagamento,@DataScadenzaPagamento,@OmportoPagamento,"
                    query114 = query114 & "@CodUfficioPostale,@CognomeQuietanza,@NomeQuietanza,"
                    query114 = query114 & "@CFQuietanza,@TitoloQuietanza,@IstitutoFinanziario,"
                    query114 = query114 & "@IBAN,@ABI,@CAB,"
                    query114 = query114 & "@BIC,@ScontoPagamentoAnticipato,@DataLimitePagamentoAnticipato,"
                    query114 = query114 & "@PenalitaPagamentoRitardato,@DataDecorrenzaPenale,@CodicePagamento)"

                    Dim cmd114 As New MySql.Data.MySqlClient.MySqlCommand(query114, objConnection)
                    cmd114.Parameters.AddWithValue("@IDFattura", ID)
                    cmd114.Parameters.AddWithValue("@IDFatt", nID)
                    cmd114.Parameters.AddWithValue("@CondizioniPagamento", DataGridView21.Item(2, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@Beneficiario", DataGridView21.Item(3, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@ModalitaPagamento", DataGridView21.Item(4, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@DataRifTerminiPagamento", DataGridView21.Item(5, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@GiorniTerminiPagamento", DataGridView21.Item(6, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@DataScadenzaPagamento", DataGridView21.Item(7, q).Value.ToString)
                    ' The amount goes to the column named OmportoPagamento, and the parameter uses
                    ' the same spelling, so the SQL text and the AddWithValue name must match.
                    cmd114.Parameters.AddWithValue("@OmportoPagamento", DataGridView21.Item(8, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@CodUfficioPostale", DataGridView21.Item(9, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@CognomeQuietanza", DataGridView21.Item(10, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@NomeQuietanza", DataGridView21.Item(11, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@CFQuietanza", DataGridView21.Item(12, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@TitoloQuietanza", DataGridView21.Item(13, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@IstitutoFinanziario", DataGridView21.Item(14, q).Value.ToString)
                    ' IBAN, ABI, CAB and BIC are stored as the cell text, with no format check in
                    ' this method.
                    cmd114.Parameters.AddWithValue("@IBAN", DataGridView21.Item(15, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@ABI", DataGridView21.Item(16, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@CAB", DataGridView21.Item(17, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@BIC", DataGridView21.Item(18, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@ScontoPagamentoAnticipato", DataGridView21.Item(19, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@DataLimitePagamentoAnticipato", DataGridView21.Item(20, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@PenalitaPagamentoRitardato", DataGridView21.Item(21, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@DataDecorrenzaPenale", DataGridView21.Item(22, q).Value.ToString)
                    cmd114.Parameters.AddWithValue("@CodicePagamento", DataGridView21.Item(23, q).Value.ToString)
                    Dim myreader114 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd114.ExecuteScalar
                End If

            Next q
            '####################################################################################################Allegatio

            For p As Integer = 0 To DataGridView22.RowCount - 1 Step 1
                ' Se è lo stesso documento se stesso schermo allora scrivo
                If DataGridView22.Item(1, p).Value = nID Then
                    ' Attachment rows: DataGridView22 gives Allegato, NomeAllegato,
                    ' AlgoritmoDiCompressione, FormatoAllegato and DescrizioneAllegato from
                    ' columns 2 to 6.
                    Dim query115 As Object
                    query115 = "INSERT INTO FattureElettronicheCorpoSalvaAllegati (IDFattura , IDFatt , Allegato,"
                    query115 = query115 & "NomeAllegato , AlgoritmoDiCompressione , FormatoAllegato,"
                    query115 = query115 & "DescrizioneAllegato)"
                    query115 = query115 & " VALUES "
                    query115 = query115 & "(@IDFattura,@IDFatt,@Allegato,"
                    query115 = query115 & "@NomeAllegato,@AlgoritmoDiCompressione,"
                    query115 = query115 & "@FormatoAllegato,@DescrizioneAllegato)"

                    Dim cmd115 As New MySql.Data.MySqlClient.MySqlCommand(query115, objConnection)
                    cmd115.Parameters.AddWithValue("@IDFattura", ID)
                    cmd115.Parameters.AddWithValue("@IDFatt", nID)
                    ' Allegato is passed as the cell's ToString text, like every other detail
                    ' value.
                    cmd115.Parameters.AddWithValue("@Allegato", DataGridView22.Item(2, p).Value.ToString)
                    cmd115.Parameters.AddWithValue("@NomeAllegato", DataGridView22.Item(3, p).Value.ToString)
                    cmd115.Parameters.AddWithValue("@AlgoritmoDiCompressione", DataGridView22.Item(4, p).Value.ToString)
                    cmd115.Parameters.AddWithValue("@FormatoAllegato", DataGridView22.Item(5, p).Value.ToString)
                    cmd115.Parameters.AddWithValue("@DescrizioneAllegato", DataGridView22.Item(6, p).Value.ToString)
                    Dim myreader115 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd115.ExecuteScalar
                End If

            Next p

        Next i
        ' Reached only when no exception was thrown for any document or any detail grid. From here
        ' on, every row written in the loop is committed together.
        Transazione.Commit()

        ' The connection is closed whether or not every insert succeeded; closing it rolls back
        ' a transaction that was not committed.
        Finally
        ' Runs on success and on failure alike. It leaves the shared objConnection Closed, so the
        ' next open check, here or in a later call, reopens it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try


    End Sub

End Class
