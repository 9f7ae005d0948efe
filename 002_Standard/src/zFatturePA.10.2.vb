' Saves the electronic-invoice data held on this form into MySQL tables. For each row of
' DataGridView1 it inserts a FattureElettroniche record, reads its generated ID with
' LAST_INSERT_ID, and uses that ID to link header records built from the form's controls and body
' records copied from the other grids. Body grids are filtered by comparing their column 1 with
' the invoice ID in column 1 of DataGridView1. All statements share objConnection, which is opened
' if closed, wrapped in one transaction committed after the last row, and closed in a Finally
' block.
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads everything from controls on the form, so the grids and fields
    ''' must already be filled before it is called. Every value is concatenated into the SQL text
    ''' with single quotes doubled, so a value such as dell'Ufficio is sent as dell''Ufficio and
    ''' does not end the string literal early.
    ''' </summary>
    Private Sub SalvaFtPA()
        ' The transaction started on the next line needs an open connection, so a closed
        ' connection is opened first; only the Closed state is checked.
        If objConnection.State = System.Data.ConnectionState.Closed Then objConnection.Open()
        ' Commit is reached only after every INSERT below has run for all invoices in the grid.
        Dim tr As MySql.Data.MySqlClient.MySqlTransaction = objConnection.BeginTransaction()
        ' There is no Catch: an exception from any statement skips Commit, runs the Finally block
        ' that closes the connection, and then propagates to the caller.
        Try
        'RECUPERA ULTIMO DOC FT COLLEGATO ALL AFATTURA ELETTRONICA
        Dim Ks As Integer = 0
        Dim myReaderX As MySql.Data.MySqlClient.MySqlDataReader
        Dim myCommand, myCommand1, myCommand2, myCommand3 As MySql.Data.MySqlClient.MySqlCommand
        ' The highest ID in DocFtPA is read once, before the loop, and that single value Ks goes
        ' into the DOC column of every FattureElettroniche record created by this call.
        Dim strSQL As Object = "SELECT max(ID) FROM DocFtPA"
        myCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        myReaderX = myCommand.ExecuteReader()
        myReaderX.Read()
        Ks = myReaderX(0)
        ' The reader is closed before any other command runs, because the MySQL connector allows
        ' only one open reader per connection and every later statement uses the same connection.
        myReaderX.Close()
        'INSERIMENTO
        Dim AA As Object
        Dim MyComd, MyComd1, MyComd2, MyComd3, MyComd4, MyComd5, MyComd6 As MySql.Data.MySqlClient.MySqlCommand
        Dim MyDad, MyDad1, MyDad2, MyDad3, MyDad4, MyDad5, MyDad6 As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim AllegatoCC, AllegatoTI As String
        Dim Res, ExpConto, Garanzia, Colleg, Scaden As String
        Dim myComd8, myComd9, myComd10 As MySql.Data.MySqlClient.MySqlCommand
        Dim myDad7, myDad8, myDad9, myDad10, mydr As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim mdr As MySql.Data.MySqlClient.MySqlDataReader
        Dim mydc As MySql.Data.MySqlClient.MySqlCommand
        ' Holds the invoice ID of the DataGridView1 row being saved; every body grid below is
        ' filtered by it.
        Dim IDFatt As Integer

        'PER OGNI RIGA DELLA DATAGRID DELLE FATTURE
        For xx As Integer = 0 To Me.DataGridView1.RowCount - 1
            ' Column 1 of the invoice grid is the invoice ID: it is stored as FattID here and as
            ' IDFatt in the body tables. When the grid has no rows the loop body never runs and
            ' only the Commit follows.
            IDFatt = DataGridView1(1, xx).Value
            strSQL = "INSERT INTO FattureElettroniche (FattID,Numero,Anno,Mese,Giorno,Numerazione,Generata,Firmata,Spedita,Archiviata,DOC,ModChiaro,ModXML,NomeFile,FileFirmato) VALUES "
            ' Numero comes unquoted from column 5. Anno, Mese and Giorno are cut from the text of
            ' column 4 at fixed positions, characters 0-3, 5-6 and 8-9. This expects a
            ' year-month-day text with one separator between the parts, such as YYYY-MM-DD.
            ' Substring throws if the text is shorter than ten characters.
            strSQL = strSQL & "(" & IDFatt & "," & DataGridView1(5, xx).Value & "," & DataGridView1(4, xx).Value.ToString.Substring(0, 4) & "," & DataGridView1(4, xx).Value.ToString.Substring(5, 2) & "," & DataGridView1(4, xx).Value.ToString.Substring(8, 2) & ","
            ' Numerazione comes from column 6, and ModChiaro and ModXML from TextBox2 and
            ' TextBox172. NomeFile joins the upper-cased ComboBox1 text, TextBox3 and TextBox4
            ' with underscores and adds .xml, so it, 12345 and 00001 give IT_12345_00001.xml. None
            ' of these depend on xx, so every invoice saved in one call gets the same values.
            strSQL = strSQL & "'" & DataGridView1(6, xx).Value & "','NO','NO','NO','NO'," & Ks & ",'" & TextBox2.Text.Replace("'", "''") & "','" & TextBox172.Text.Replace("'", "''") & "','" & (ComboBox1.Text.ToUpper & "_" & TextBox3.Text & "_" & TextBox4.Text).Replace("'", "''") & ".xml','')"
            myCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            myDad7 = myCommand.ExecuteScalar
            'ULTIMO FATT
            strSQL = "SELECT LAST_INSERT_ID()"
            ' LAST_INSERT_ID is kept per connection and reflects the latest auto-increment INSERT
            ' on it. It must therefore run on objConnection right after the FattureElettroniche
            ' insert and before any other INSERT, or AA would point at a different record.
            mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            mdr = mydc.ExecuteReader()
            mdr.Read()
            ' AA keeps the raw reader value and is concatenated unquoted as IDFattura into every
            ' following statement for this invoice.
            AA = mdr(0)
            mdr.Close()
            If objConnection.State = System.Data.ConnectionState.Closed Then objConnection.Open()
            ' Writes the transmission header. IDPaese, IDCodice and ProgressivoInvio reuse
            ' ComboBox1, TextBox3 and TextBox4, the same three controls that form NomeFile above,
            ' so the file name and the header carry the same values.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaDT (IDFattura,IDPaese,IDCodice,ProgressivoInvio,FormatoTrasmissione,CodiceDestinatario,Telefono,Mail) VALUES "
            ' Here both backslashes and single quotes are doubled. Under MySQL's default string
            ' escaping, a typed value such as A\B is therefore stored as A\B and a quote stays
            ' part of the text.
            strSQL = strSQL & "(" & AA & ",'" & ComboBox1.Text.Replace("\", "\\").Replace("'", "''") & "','" & TextBox3.Text.Replace("\", "\\").Replace("'", "''") & "','" & TextBox4.Text.Replace("\", "\\").Replace("'", "''") & "','" & TextBox5.Text.Replace("\", "\\").Replace("'", "''") & "','" & TextBox6.Text.Replace("\", "\\").Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox7.Text.Replace("\", "\\").Replace("'", "''") & "','" & TextBox8.Text.Replace("\", "\\").Replace("'", "''") & "')"
            MyComd = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            MyDad = MyComd.ExecuteScalar
            If objConnection.State = System.Data.ConnectionState.Closed Then objConnection.Open()
            'INSERIMENTO CEDENTE PRESTATORE
            Res = "SI"
            ' Sets the value of the PGCP column: SI when RadioButton1 is checked, NO otherwise.
            ' The SI assigned just before the If is always overwritten, and the same holds for
            ' each flag below.
            If RadioButton1.Checked = True Then
                Res = "SI"
            Else
                Res = "NO"
            End If
            Scaden = "SI"
            ' CheckBox4 to CheckBox8 become SI/NO text in the same way. The column each one fills
            ' is decided only by its position in the VALUES list of the INSERT below.
            If Me.CheckBox4.Checked = True Then
                Scaden = "SI"
            Else
                Scaden = "NO"
            End If
            Garanzia = "SI"
            If Me.CheckBox5.Checked = True Then
                Garanzia = "SI"
            Else
                Garanzia = "NO"
            End If
            Colleg = "SI"
            If Me.CheckBox6.Checked = True Then
                Colleg = "SI"
            Else
                Colleg = "NO"
            End If
            ExpConto = "SI"
            If Me.CheckBox7.Checked = True Then
                ExpConto = "SI"
            Else
                ExpConto = "NO"
            End If
            AllegatoTI = "SI"
            If CheckBox8.Checked = True Then
                AllegatoTI = "SI"
            Else
                AllegatoTI = "NO"
            End If
            ' Writes the sender record, which has 40 columns. By position, CheckBox4 fills SO,
            ' CheckBox5 fills REA, CheckBox6 fills SpA, CheckBox7 fills SApA and CheckBox8 fills
            ' Srl. RegFisc, NazioneCP, SU and SL come from ComboBox61, ComboBox3, ComboBox4 and
            ' ComboBox5.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaCP (IDFattura,IDPaeseCP,IDCodiceCP,CodiceFiscaleCP,PGCP,DenominazioneCP,NomeCP,CognomeCP,TitoloCP,EoriCP,"
            strSQL = strSQL & "AlboProf,ProvProf,NumProf,DataProf,RegFisc,"
            strSQL = strSQL & "IndirizzoCP, CivicoCP, CAPCP, ComuneCP, ProvinciaCP, NazioneCP,"
            strSQL = strSQL & "SO, IndirizzoSO, CivicoSO, CAPSO, "
            strSQL = strSQL & "ComuneSO,ProvSO,REA,UfficioREA,NumREA,SpA,SApA,Srl,Capitale,SU,"
            strSQL = strSQL & "SL,TelCP,FaxCP,MailCP,RifAmCP) VALUES "
            ' Values are matched to the column list only by order, so adding or moving a column
            ' means changing both lists together and keeping their counts equal.
            strSQL = strSQL & "(" & AA & ",'" & ComboBox2.Text.Replace("'", "''") & "','" & TextBox11.Text.Replace("'", "''") & "','" & TextBox12.Text.Replace("'", "''") & "','" & Res & "','" & TextBox13.Text.Replace("'", "''") & "','" & TextBox14.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox15.Text.Replace("'", "''") & "','" & TextBox16.Text.Replace("'", "''") & "','" & TextBox17.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox18.Text.Replace("'", "''") & "','" & TextBox19.Text.Replace("'", "''") & "','" & TextBox20.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox21.Text.Replace("'", "''") & "','" & ComboBox61.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox23.Text.Replace("'", "''") & "','" & TextBox24.Text.Replace("'", "''") & "','" & TextBox25.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox26.Text.Replace("'", "''") & "','" & TextBox27.Text.Replace("'", "''") & "','" & ComboBox3.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & Scaden & "','" & TextBox28.Text.Replace("'", "''") & "','" & TextBox29.Text.Replace("'", "''") & "','" & TextBox30.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox31.Text.Replace("'", "''") & "','" & TextBox32.Text.Replace("'", "''") & "','" & Garanzia & "',"
            strSQL = strSQL & "'" & TextBox34.Text.Replace("'", "''") & "','" & TextBox35.Text.Replace("'", "''") & "','" & Colleg & "','" & ExpConto & "','" & AllegatoTI & "',"
            strSQL = strSQL & "'" & TextBox36.Text.Replace("'", "''") & "','" & ComboBox4.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & ComboBox5.Text.Replace("'", "''") & "','" & TextBox37.Text.Replace("'", "''") & "','" & TextBox38.Text.Replace("'", "''") & "','" & TextBox39.Text.Replace("'", "''") & "','" & TextBox40.Text.Replace("'", "''") & "')"
            MyComd1 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            MyDad1 = MyComd1.ExecuteScalar
            If objConnection.State = System.Data.ConnectionState.Closed Then objConnection.Open()
            'INSERIMENTO RAPPORTO FISCALE
            Res = "SI"
            If RadioButton3.Checked = True Then
                Res = "SI"
            Else
                Res = "NO"
            End If
            AllegatoCC = "SI"
            If CheckBox1.Checked = True Then
                AllegatoCC = "SI"
            Else
                AllegatoCC = "NO"
            End If
            ' Writes the tax representative record. Its RF column takes the SI/NO of CheckBox1,
            ' held in AllegatoCC, and PGRF takes the SI/NO of RadioButton3, held in Res.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaRF (IDFattura,RF,IDPaeseRF,IDCodiceRF,CodiceFiscaleRF"
            strSQL = strSQL & ",PGRF,DenominazioneRF,NomeRF,CognomeRF,TitoloRF,EoriRF) VALUES "
            strSQL = strSQL & "(" & AA & ",'" & AllegatoCC & "','" & ComboBox6.Text.Replace("'", "''") & "','" & TextBox43.Text.Replace("'", "''") & "','" & TextBox44.Text.Replace("'", "''") & "','" & Res & "',"
            strSQL = strSQL & "'" & TextBox45.Text.Replace("'", "''") & "','" & TextBox46.Text.Replace("'", "''") & "','" & TextBox47.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox48.Text.Replace("'", "''") & "','" & TextBox49.Text.Replace("'", "''") & "')"
            MyComd2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            MyDad2 = MyComd2.ExecuteScalar
            If objConnection.State = System.Data.ConnectionState.Closed Then objConnection.Open()
            'INSERIMENTO CESSIONARIO COMMITTENTE
            Res = "SI"
            If RadioButton5.Checked = True Then
                Res = "SI"
            Else
                Res = "NO"
            End If
            ' Writes the buyer record: PGCC comes from RadioButton5, IDPaeseCC from ComboBox7 and
            ' NazioneCC from ComboBox8.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaCC (IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC"
            strSQL = strSQL & ",PGCC,DenominazioneCC,NomeCC,CognomeCC,TitoloCC,EoriCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC) VALUES "
            ' The text boxes for this record are read in descending order, TextBox56 down to
            ' TextBox50 and then TextBox63 down to TextBox59, so the source of each column has to
            ' be read here, not guessed from the control numbers.
            strSQL = strSQL & "(" & AA & ",'" & ComboBox7.Text.Replace("'", "''") & "','" & TextBox56.Text.Replace("'", "''") & "','" & TextBox55.Text.Replace("'", "''") & "','" & Res & "',"
            strSQL = strSQL & "'" & TextBox54.Text.Replace("'", "''") & "','" & TextBox53.Text.Replace("'", "''") & "','" & TextBox52.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox51.Text.Replace("'", "''") & "','" & TextBox50.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox63.Text.Replace("'", "''") & "','" & TextBox62.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox61.Text.Replace("'", "''") & "','" & TextBox60.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox59.Text.Replace("'", "''") & "','" & ComboBox8.Text.Replace("'", "''") & "')"
            MyComd3 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            MyDad3 = MyComd3.ExecuteScalar
            If objConnection.State = System.Data.ConnectionState.Closed Then objConnection.Open()
            'INSERTIMENTO TERZO INTERMEDIARIO SOGGETTO EMITTENTE
            Res = "SI"
            If RadioButton7.Checked = True Then
                Res = "SI"
            Else
                Res = "NO"
            End If
            ' AllegatoTI is reused. Its CheckBox8 value has already gone into the sender record,
            ' and it now takes the value of CheckBox3 for the TI column below.
            AllegatoTI = "SI"
            If CheckBox3.Checked = True Then
                AllegatoTI = "SI"
            Else
                AllegatoTI = "NO"
            End If
            ' Writes the third-party issuer record: TI from CheckBox3, PGTI from RadioButton7,
            ' IDPaeseTI from ComboBox9 and SoggettoEmittente from ComboBox10, with TextBox70 down
            ' to TextBox64 filling the rest.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaTI (IDFattura,TI,IDPaeseTI,IDCodiceTI,CodiceFiscaleTI"
            strSQL = strSQL & ",PGTI,DenominazioneTI,NomeTI,CognomeTI,TitoloTI,EoriTI,SoggettoEmittente) VALUES "
            strSQL = strSQL & "(" & AA & ",'" & AllegatoTI & "','" & ComboBox9.Text.Replace("'", "''") & "','" & TextBox70.Text.Replace("'", "''") & "','" & TextBox69.Text.Replace("'", "''") & "','" & Res & "',"
            strSQL = strSQL & "'" & TextBox68.Text.Replace("'", "''") & "','" & TextBox67.Text.Replace("'", "''") & "','" & TextBox66.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox65.Text.Replace("'", "''") & "','" & TextBox64.Text.Replace("'", "''") & "','" & ComboBox10.Text.Replace("'", "''") & "')"
            MyComd4 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            MyDad4 = MyComd4.ExecuteScalar
            'FATTURA ELETTRONICA ---
            strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliDG (IDFattura,IDFatt,"
            strSQL = strSQL & "TipoDocumento,Divisa,Data,Numero,"
            strSQL = strSQL & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,"
            strSQL = strSQL & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,"
            strSQL = strSQL & " Causale,Art73) VALUES "
            ' Writes the general data of this invoice straight from row xx of DataGridView1.
            ' Column 1 goes in unquoted as IDFatt, and columns 2 to 15 fill TipoDocumento through
            ' Art73 in order as quoted text. ToString is called on each cell value, so a cell
            ' whose Value is Nothing makes this throw.
            strSQL = strSQL & "(" & AA & "," & DataGridView1(1, xx).Value.ToString.Replace("'", "''") & ","
            strSQL = strSQL & "'" & DataGridView1(2, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(3, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(4, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(5, xx).Value.ToString.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & DataGridView1(6, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(7, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(8, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(9, xx).Value.ToString.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & DataGridView1(10, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(11, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(12, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(13, xx).Value.ToString.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & DataGridView1(14, xx).Value.ToString.Replace("'", "''") & "','" & DataGridView1(15, xx).Value.ToString.Replace("'", "''") & "')"
            myComd5 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            myDad5 = myComd5.ExecuteScalar
            'PER OGNI RIGA DELLA GRIGLIA
            For w As Integer = 0 To DataGridView6.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView6(1, w).Value = IDFatt Then
                    ' Each body grid below is scanned in full for every invoice, and only rows
                    ' whose column 1 equals IDFatt are written. One grid can therefore hold rows
                    ' of several invoices, and a grid with no matching row adds nothing. Here
                    ' Tipo, Percentuale and Importo come from columns 2 to 4.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliSM (IDFattura, IDFatt,"
                    strSQL = strSQL & "Tipo, Percentuale,Importo)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView6(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView6(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView6(4, w).Value.ToString.Replace("'", "''") & "')"
                    myComd8 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    myDad8 = myComd8.ExecuteScalar
                End If
            Next
            'PER OGNI RIGA DELLA GRIGLIA
            For w As Integer = 0 To DataGridView5.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView5(1, w).Value = IDFatt Then
                    ' Columns 2 to 9 of DataGridView5 fill Tipo through RifAmministrazione in
                    ' order.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliCP (IDFattura,IDFatt,Tipo,Importo,"
                    strSQL = strSQL & "Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView5(2, w).Value.ToString.Replace("'", "''") & "','" & DataGridView5(3, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView5(4, w).Value.ToString.Replace("'", "''") & "','" & DataGridView5(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView5(6, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView5(7, w).Value.ToString.Replace("'", "''") & "','" & DataGridView5(8, w).Value.ToString.Replace("'", "''") & "','" & DataGridView5(9, w).Value.ToString.Replace("'", "''") & "')"
                    mycommand2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydad2 = mycommand2.ExecuteScalar
                End If
            Next
            ' Each matching row of DataGridView2 is one detail line. Like every body row, it
            ' stores AA, which links it to the FattureElettroniche record of this call, and
            ' IDFatt, the invoice ID from the grid.
            For w As Integer = 0 To DataGridView2.RowCount - 1
                If DataGridView2(1, w).Value = IDFatt Then
                    ' The 22 data columns, LineaID through RifNormativo, come from grid columns 2
                    ' to 23 in the same order. A grid with fewer columns makes the indexer throw,
                    ' which ends the save through the Finally block without Commit.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziDL (IDFattura, IDFatt, LineaID,"
                    strSQL = strSQL & "NumLinea, Tipo, Descrizione,"
                    strSQL = strSQL & "Qta, UnMisura, DataInizioPeriodo,"
                    strSQL = strSQL & "DataFinePeriodo, PrezzoUnitario, PrezzoTotale,"
                    strSQL = strSQL & "AliqIva, Ritenuta, Natura,"
                    strSQL = strSQL & "RifAmministrazione, AliquotaIVA, Natura2,"
                    strSQL = strSQL & "SpeseAccessorie, Arrotondamento, ImponibileImporto,"
                    strSQL = strSQL & "Imposta, EsigibilitaIVA, RifNormativo)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView2(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(7, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(8, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(9, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(10, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(11, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(12, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(13, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(14, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(15, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(16, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(17, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(18, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(19, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(20, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(21, w).Value.ToString.Replace("'", "''") & "','" & DataGridView2(22, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2(23, w).Value.ToString.Replace("'", "''") & "')"
                    mycommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydad3 = mycommand.ExecuteScalar
                End If
            Next
            'INSERISCO DATI ALLEGATI PER OGNI RIGA
            For w As Integer = 0 To DataGridView3.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView3(1, w).Value = IDFatt Then
                    ' IDLinea, Tipo and Valore come from columns 2 to 4 of DataGridView3.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziCA (IDFattura, IDFatt, IDLinea, Tipo, Valore)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView3(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView3(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView3(4, w).Value.ToString.Replace("'", "''") & "')"
                    mycommand1 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydad1 = mycommand1.ExecuteScalar
                End If
            Next
            'SCONTO MAGGIORAZIONE
            'INSERISCO DATI SCONTO MAGGIORAZIONE PER OGNI RIGA
            For w As Integer = 0 To DataGridView16.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView16(1, w).Value = IDFatt Then
                    ' IDLinea, Tipo, Percentuale and Importo come from columns 2 to 5 of
                    ' DataGridView16.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziSM (IDFattura, IDFatt, IDLinea, Tipo, Percentuale, Importo)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView16(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView16(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView16(4, w).Value.ToString.Replace("'", "''") & "','" & DataGridView16(5, w).Value.ToString.Replace("'", "''") & "')"
                    myComd9 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    myDad9 = myComd9.ExecuteScalar
                End If
            Next
            'DATI GENERALI DOCUMENTI 
            'INSERISCO DATI DDT PER OGNI RIGA DGV18
            For w As Integer = 0 To DataGridView18.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView18(1, w).Value = IDFatt Then
                    ' IDLinea, Tipo, RifTesto, RifNumero and RifData come from columns 2 to 6 of
                    ' DataGridView18.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziDG (IDFattura, IDFatt, IDLinea, Tipo, RifTesto, RifNumero, RifData)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView18(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView18(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView18(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView18(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView18(6, w).Value.ToString.Replace("'", "''") & "')"
                    myComd10 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    myDad10 = myComd10.ExecuteScalar
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV7
            For w As Integer = 0 To DataGridView7.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView7(1, w).Value = IDFatt Then
                    ' The OA, DCO, DCE, DR and DFC tables share one layout and are filled from
                    ' DataGridView7, 8, 9, 10 and 11 in that order. NumLinea, IDDoc, Data,
                    ' NumItem, CodCUP and CodCIG come from columns 2 to 7 of each grid.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoOA (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView7(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView7(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView7(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView7(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView7(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView7(7, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV8
            For w As Integer = 0 To DataGridView8.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView8(1, w).Value = IDFatt Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDCO (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView8(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView8(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView8(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView8(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView8(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView8(7, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV9
            For w As Integer = 0 To DataGridView9.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView9(1, w).Value = IDFatt Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDCE (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView9(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView9(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView9(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView9(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView9(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView9(7, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV10
            For w As Integer = 0 To DataGridView10.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView10(1, w).Value = IDFatt Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDR (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView10(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView10(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView10(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView10(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView10(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView10(7, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV11
            For w As Integer = 0 To DataGridView11.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView11(1, w).Value = IDFatt Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDFC (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView11(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView11(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView11(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView11(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView11(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView11(7, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV12
            For w As Integer = 0 To DataGridView12.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView12(1, w).Value = IDFatt Then
                    ' Only RiferimentoFase is stored per row, from column 2 of DataGridView12.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDSAL (IDFattura, IDFatt, RiferimentoFase)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView12(2, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV19
            For w As Integer = 0 To DataGridView19.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView19(1, w).Value = IDFatt Then
                    ' Data and TotPercorso come from columns 2 and 3 of DataGridView19.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDV (IDFattura, IDFatt, Data, TotPercorso)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView19(2, w).Value.ToString.Replace("'", "''") & "','" & DataGridView19(3, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV13
            For w As Integer = 0 To DataGridView13.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView13(1, w).Value = IDFatt Then
                    ' DDTID, NumDDT, Data and RifNumLinea come from columns 2 to 5 of
                    ' DataGridView13.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTDDT (IDFattura, IDFatt, DDTID , NumDDT, Data, RifNumLinea)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView13(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView13(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView13(4, w).Value.ToString.Replace("'", "''") & "','" & DataGridView13(5, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV14
            For w As Integer = 0 To DataGridView14.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView14(1, w).Value = IDFatt Then
                    ' Transport data: the 27 columns IDDDT through DataOraConsegna are filled from
                    ' grid columns 2 to 28 in order, so DataGridView14 needs at least 29 columns.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTDT (IDFattura, IDFatt,IDDDT,"
                    strSQL = strSQL & "IDPaese , IDCodice, CodiceFiscale ,"
                    strSQL = strSQL & "Denominazione , Nome, Cognome,"
                    strSQL = strSQL & "Titolo , CodEORI , NumLicenzaGuida,"
                    strSQL = strSQL & "MezzoTrasporto , CausaleTrasporto , Numcolli ,"
                    strSQL = strSQL & "Descriz , PesoUM , PesoLordo ,"
                    strSQL = strSQL & "PesoNetto , DataOraRitiro, DataInizioTrasporto,"
                    strSQL = strSQL & "Resa , Indirizzo, Civico ,"
                    strSQL = strSQL & "CAP , Comune , Provincia,"
                    strSQL = strSQL & "Nazione, DataOraConsegna)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView14(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(7, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(8, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(9, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(10, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(11, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(12, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(13, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(14, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(15, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(16, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(17, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(18, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(19, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(20, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(21, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(22, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(23, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(24, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(25, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14(26, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(27, w).Value.ToString.Replace("'", "''") & "','" & DataGridView14(28, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DOCUMENTI PER OGNI RIGA DGV15
            For w As Integer = 0 To DataGridView15.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView15(1, w).Value = IDFatt Then
                    ' Numero and Data come from columns 2 and 3 of DataGridView15.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTFP (IDFattura, IDFatt,Numero , Data )"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView15(2, w).Value.ToString.Replace("'", "''") & "','" & DataGridView15(3, w).Value.ToString.Replace("'", "''") & "')"
                    mydc = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydr = mydc.ExecuteScalar()
                End If
            Next
            'INSERISCO DATI DEI DOCUMENTI PER OGNI RIGA DGV21
            For w As Integer = 0 To DataGridView21.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView21(1, w).Value = IDFatt Then
                    ' Payment rows: the 22 columns CondizioniPagamento through CodicePagamento
                    ' come from columns 2 to 23 of DataGridView21 in order, so OmportoPagamento
                    ' takes column 8 and IBAN takes column 15.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiPagamento (IDFattura, IDFatt, CondizioniPagamento,"
                    strSQL = strSQL & "Beneficiario, ModalitaPagamento, DataRifTerminiPagamento,"
                    strSQL = strSQL & "GiorniTerminiPagamento, DataScadenzaPagamento, OmportoPagamento,"
                    strSQL = strSQL & "CodUfficioPostale, CognomeQuietanza, NomeQuietanza,"
                    strSQL = strSQL & "CFQuietanza, TitoloQuietanza, IstitutoFinanziario,"
                    strSQL = strSQL & "IBAN, ABI, CAB,"
                    strSQL = strSQL & "BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato,"
                    strSQL = strSQL & "PenalitaPagamentoRitardato, DataDecorrenzaPenale, CodicePagamento)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView21(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(6, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(7, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(8, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(9, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(10, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(11, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(12, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(13, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(14, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(15, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(16, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(17, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(18, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(19, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(20, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(21, w).Value.ToString.Replace("'", "''") & "','" & DataGridView21(22, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21(23, w).Value.ToString.Replace("'", "''") & "')"
                    mycommand3 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    mydad3 = mycommand3.ExecuteScalar
                End If
            Next
            'INSERISCO DATI DEGLI ALLEGATI PER OGNI RIGA
            For w As Integer = 0 To DataGridView22.RowCount - 1
                'SE GLI ID CORRISPONDONO
                If DataGridView22(1, w).Value = IDFatt Then
                    ' Allegato, NomeAllegato, AlgoritmoDiCompressione, FormatoAllegato and
                    ' DescrizioneAllegato come from columns 2 to 6 of DataGridView22, each written
                    ' as the text its cell value's ToString returns.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaAllegati (IDFattura , IDFatt , Allegato,"
                    strSQL = strSQL & "NomeAllegato , AlgoritmoDiCompressione , FormatoAllegato,"
                    strSQL = strSQL & "DescrizioneAllegato)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & AA & "," & IDFatt & ",'" & DataGridView22(2, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView22(3, w).Value.ToString.Replace("'", "''") & "','" & DataGridView22(4, w).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView22(5, w).Value.ToString.Replace("'", "''") & "','" & DataGridView22(6, w).Value.ToString.Replace("'", "''") & "')"
                    MyComd6 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
                    MyDad6 = MyComd6.ExecuteScalar
                End If
            Next
        Next
        ' Reached only after every invoice row and all its header and body rows were inserted, so
        ' a single Commit covers the whole batch.
        tr.Commit()
        Finally
        ' An open connection is closed here whether the save succeeded or failed, including one
        ' that was already open before the call.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub
End Class
