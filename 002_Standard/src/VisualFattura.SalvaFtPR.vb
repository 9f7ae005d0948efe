' Writes the invoice on the form into the PR12 electronic-invoice tables as a new set of rows. It
' first reads the highest ID of DocFtPAPR12, then finds the highest number already used for the
' chosen year and series in both FattureElettronichePA12 and FattureElettronichePR12, so the new
' number follows the larger of the two. Inside one transaction it inserts the header row and reads
' back its ID. It then inserts one row into each of the IntestazioneSalva DT, CP, RF, CC and TI
' tables and one into CorpoSalvaDatiGeneraliDG. One detail row follows for each filled grid line,
' then a payment row, all keyed by that ID. The form's connection is closed in Finally whatever
' the outcome.
Imports System.Data.OleDb
Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    Private Sub SalvaFtPR()

        ' Modalita is appended to every table name below and is also stored as
        ' FormatoTrasmissione, so "FattureElettroniche" & Modalita names FattureElettronichePR12.
        Dim Modalita As String = "PR12"

        Dim cmd As OleDbCommand

        '-----------------------------------------------------------------------------------------------SALVO RECORD IN DOC
        Dim sqlDOC As Object
        ' The value from CalcolaProgressivo is used twice: as ProgressivoInvio in the DT row and
        ' inside NomeFile of the header, so both carry the same progressive.
        Dim mioidDOC As String = CalcolaProgressivo()

        Dim Num10 As Integer = 0
        Dim Num12 As Integer = 0

        Try
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ultimoID As Integer = 0
        Dim cm1, cmd1 As OleDbCommand
        ' The highest ID of DocFtPAPR12 becomes FattID of the header (through mioiddocumento) and
        ' the DOC and IDFatt link of later rows; the table needs at least one row, since CInt
        ' cannot convert the null max of an empty table and the method would leave through
        ' Finally.
        cm1 = New OleDbCommand("SELECT max(ID) FROM DocFtPA" & Modalita, objConnection)
        Dim rd1 As OleDbDataReader
        rd1 = cm1.ExecuteReader
        rd1.Read()
        ultimoID = CInt(rd1.Item(0))
        rd1.Close()
        Dim mioiddocumento As Integer = ultimoID

        '-----------------------------------------------------------------------------------------------SALVO INTESTAZIONE DT
        ''Numerazione
        Dim Numerazione As String = ""
        ' A blank or spaces-only ComboBox11 gives the series "PA", any other text is prefixed with
        ' "P", so "B" becomes "PB"; this value feeds both number lookups and the header row.
        If ComboBox11.Text.TrimEnd(" ") = "" Then
            Numerazione = "PA"
        Else
            Numerazione = "P" & ComboBox11.Text
        End If
        ' The rows are counted first because max over no matching rows returns null, which CInt
        ' would reject; with a count of zero the highest number is taken as 0.
        cmd = New OleDbCommand("SELECT count(*) FROM FattureElettronichePA12 WHERE Anno=? AND Numerazione=?", objConnection)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Numerazione", Numerazione)
        Dim rdcount1 As OleDbDataReader
        rdcount1 = cmd.ExecuteReader
        rdcount1.Read()
        Dim count1 As Integer = CInt(rdcount1.Item(0))
        rdcount1.Close()

        If count1 = 0 Then
            Num10 = count1
        Else
            cmd1 = New OleDbCommand("SELECT max(numero) FROM FattureElettronichePA12 WHERE Anno=? AND Numerazione=?", objConnection)
            cmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            cmd1.Parameters.AddWithValue("@Numerazione", Numerazione)
            rd1 = cmd1.ExecuteReader
            rd1.Read()
            Num10 = CInt(rd1.Item(0))
            rd1.Close()
        End If

        ' Same lookup in FattureElettronichePR12, so numbers already used by either table are
        ' seen.
        cmd = New OleDbCommand("SELECT count(*) FROM FattureElettronichePR12 WHERE Anno=? AND Numerazione=?", objConnection)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Numerazione", Numerazione)
        Dim rdcount4 As OleDbDataReader
        rdcount4 = cmd.ExecuteReader
        rdcount4.Read()
        Dim count4 As Integer = CInt(rdcount4.Item(0))
        rdcount4.Close()

        If count4 = 0 Then
            Num12 = count4
        Else
            cmd1 = New OleDbCommand("SELECT max(numero) FROM FattureElettronichePR12 WHERE Anno=? AND Numerazione=?", objConnection)
            cmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            cmd1.Parameters.AddWithValue("@Numerazione", Numerazione)
            rd1 = cmd1.ExecuteReader
            rd1.Read()
            Num12 = CInt(rd1.Item(0))
            rd1.Close()
        End If

        ' Numbering runs across both tables for a year and series: a highest 7 in PA12 and 9 in
        ' PR12 gives ProgProxDoc 10, and no rows in either gives 1.
        Dim Num As Integer = Num10
        If Num12 > Num Then Num = Num12

        Dim ProgProxDoc As Integer = Num + 1
        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & " (FattID,Numero,Anno,Mese,Giorno,Numerazione,Generata,Firmata,Spedita,Archiviata,DOC,ModChiaro,ModXML,NomeFile,FileFirmato) VALUES "
        ' The ? placeholders are, in order, Anno, Mese, Giorno, Numerazione, ModXML and NomeFile;
        ' OleDb binds them by position and ignores the names, so the AddWithValue calls below must
        ' keep this order.
        sqlDOC = sqlDOC & "(" & mioiddocumento & "," & ProgProxDoc & ",?,?,?,"
        sqlDOC = sqlDOC & "?,'NO','NO','NO','NO'," & ultimoID & ",'',?,?,'')"
        ' The company's data are read before the transaction opens, as their lookups run outside it.
        Dim cfCP As String = MioCF(), pivaCP As String = MioPiva(), denominazioneCP As String = MioDenominazione()
        Dim viaCP As String = MioVia(), civicoCP As String = MioNciv(), capCP As String = MioCAP(), comuneCP As String = MioComune(), provinciaCP As String = MioProvincia()
        Dim tr As OleDbTransaction = objConnection.BeginTransaction()
        cmd = New OleDbCommand(sqlDOC, objConnection, tr)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        ' Giorno is column 2 of DataGridView4's current row, so a row there must be selected
        ' before saving.
        cmd.Parameters.AddWithValue("@Giorno", DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value)
        cmd.Parameters.AddWithValue("@Numerazione", Numerazione)
        cmd.Parameters.AddWithValue("@ModXML", TextBox172.Text)
        ' The file name is "IT_", the upper-cased tax code, "_", the progressive from
        ' CalcolaProgressivo and ".xml".
        cmd.Parameters.AddWithValue("@NomeFile", "IT_" & cfCP.ToUpper & "_" & mioidDOC & ".xml")
        Dim rdDOC As OleDbDataAdapter = cmd.ExecuteScalar
        ' The new header's ID is taken as the highest ID, read through a command enlisted in tr so
        ' the uncommitted row is visible; every following row stores it as IDFattura, which relies
        ' on each insert getting a higher ID.
        cm1 = New OleDbCommand("SELECT max(ID) FROM FattureElettroniche" & Modalita & "", objConnection, tr)
        rd1 = cm1.ExecuteReader
        rd1.Read()
        Dim newiddoc As Object = rd1.Item(0)
        rd1.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "IntestazioneSalvaDT (IDFattura,IDPaese,IDCodice,ProgressivoInvio,FormatoTrasmissione,CodiceDestinatario,Telefono,Mail,PEC) VALUES "
        ' Text is pasted into the SQL with each single quote doubled so an apostrophe stays inside
        ' its literal; FormatoTrasmissione gets Modalita and CodiceDestinatario seven zeros.
        sqlDOC = sqlDOC & "(" & newiddoc & ",'IT','" & pivaCP.Replace("'", "''") & "','" & mioidDOC & "','" & Modalita & "','0000000',"
        sqlDOC = sqlDOC & "'','','')"
        cmd = New OleDbCommand(sqlDOC, objConnection, tr)
        Dim rdDT As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mycodicefiscalecp As String = "NO"
        Dim myregimecp As String = "NO"
        Dim mypgcp As String = "NO"
        Dim myformprocesso As String = "NO"
        Dim mysotfidu As String = "NO"
        Dim myfatturarefarendiconto As String = "NO"
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "IntestazioneSalvaCP "
        sqlDOC = sqlDOC & "(IDFattura,IDPaeseCP,IDCodiceCP,CodiceFiscaleCP,PGCP,DenominazioneCP,NomeCP,CognomeCP,TitoloCP,EoriCP,"
        sqlDOC = sqlDOC & "AlboProf,ProvProf,NumProf,DataProf,RegFisc,"
        sqlDOC = sqlDOC & "IndirizzoCP, CivicoCP, CAPCP, ComuneCP, ProvinciaCP, NazioneCP,"
        sqlDOC = sqlDOC & "SO, IndirizzoSO, CivicoSO, CAPSO, "
        sqlDOC = sqlDOC & "ComuneSO,ProvSO,REA,UfficioREA,NumREA,SpA,SApA,Srl,Capitale,SU,"
        sqlDOC = sqlDOC & "SL,TelCP,FaxCP,MailCP,RifAmCP) VALUES "
        ' Values match columns only by position: mycodicefiscalecp fills PGCP, myregimecp SO,
        ' mypgcp REA, and the last three "NO" flags SpA, SApA and Srl. Both lists hold 40 entries
        ' and must change together; RegFisc is fixed to RF18 and SL to LS.
        sqlDOC = sqlDOC & "(" & newiddoc & ",'IT','" & pivaCP.Replace("'", "''") & "','" & cfCP.Replace("'", "''") & "','" & mycodicefiscalecp & "','" & denominazioneCP.Replace("'", "''") & "','','','','',"
        sqlDOC = sqlDOC & "'','','','','RF18',"
        sqlDOC = sqlDOC & "'" & viaCP.Replace("'", "''") & "','" & civicoCP.Replace("'", "''") & "','" & capCP.Replace("'", "''") & "','" & comuneCP.Replace("'", "''") & "','" & provinciaCP.Replace("'", "''") & "','IT',"
        sqlDOC = sqlDOC & "'" & myregimecp & "','','','',"
        sqlDOC = sqlDOC & "'','','" & mypgcp & "','','','" & myformprocesso & "','" & mysotfidu & "','" & myfatturarefarendiconto & "','','',"
        sqlDOC = sqlDOC & "'LS','','','','')"

        cmd = New OleDbCommand(sqlDOC, objConnection, tr)
        Dim rdCP As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myflagpaganterzi As String = "NO"
        Dim mythereziosoggfattura As String = "NO"
        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "IntestazioneSalvaRF (IDFattura,RF,IDPaeseRF,IDCodiceRF,CodiceFiscaleRF"
        sqlDOC = sqlDOC & ",PGRF,DenominazioneRF,NomeRF,CognomeRF,TitoloRF,EoriRF) VALUES "
        ' By position, mythereziosoggfattura fills RF and myflagpaganterzi fills PGRF; the other
        ' nine columns stay empty.
        sqlDOC = sqlDOC & "(" & newiddoc & ",'" & mythereziosoggfattura & "','','','','" & myflagpaganterzi & "',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','')"
        cmd = New OleDbCommand(sqlDOC, objConnection, tr)
        Dim rdRF As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myinnomanlicavvale As String = "NO"
        Dim countinnomanlicavvale As Integer = 0
        Dim countflagautofatt As Integer = 0
        Dim countavvisamomagazzino As Integer = 0
        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "IntestazioneSalvaCC (IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC"
        sqlDOC = sqlDOC & ",PGCC,DenominazioneCC,NomeCC,CognomeCC,TitoloCC,EoriCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC,"
        sqlDOC = sqlDOC & "StabOrg,SOindirizzo,SOnumciv,SOCAP,SOComune,SOProvincia,RaprFisc,RFIDPaese,RFIDCodice,FRAnagrafica,RFDenominazione,"
        sqlDOC = sqlDOC & "RFNome,RFCognime) VALUES "
        ' The client fields come from the same text boxes the print routine draws; by position
        ' myinnomanlicavvale fills PGCC, and DenominazioneCC is name and surname joined by a
        ' space, each then stored again on its own.
        sqlDOC = sqlDOC & "(" & newiddoc & ",'IT','" & TextBox8.Text.Replace("'", "''") & "','" & TextBox9.Text.Replace("'", "''") & "','" & myinnomanlicavvale & "',"
        sqlDOC = sqlDOC & "'" & TextBox19.Text.Replace("'", "''") & " " & TextBox21.Text.Replace("'", "''") & "','" & TextBox19.Text.Replace("'", "''") & "','" & TextBox21.Text.Replace("'", "''") & "',"
        sqlDOC = sqlDOC & "'','',"
        sqlDOC = sqlDOC & "'" & TextBox4.Text.Replace("'", "''") & "','" & TextBox5.Text.Replace("'", "''") & "',"
        sqlDOC = sqlDOC & "'" & TextBox7.Text.Replace("'", "''") & "','" & TextBox3.Text.Replace("'", "''") & "',"
        sqlDOC = sqlDOC & "'" & TextBox22.Text.Replace("'", "''") & "','IT',"
        ' The three counters go in unquoted as the number 0 into StabOrg, RaprFisc and
        ' FRAnagrafica, unlike the quoted text around them; the list holds 29 values for 29
        ' columns.
        sqlDOC = sqlDOC & "" & countinnomanlicavvale & ",'','',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "" & countflagautofatt & ",'','',"
        sqlDOC = sqlDOC & "" & countavvisamomagazzino & ",'','','')"
        cmd = New OleDbCommand(sqlDOC, objConnection, tr)
        Dim rdCC As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myflagsocemttrasm As String = "NO"
        Dim myflagsocemitfatt As String = "NO"
        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "IntestazioneSalvaTI (IDFattura,TI,IDPaeseTI,IDCodiceTI,CodiceFiscaleTI"
        sqlDOC = sqlDOC & ",PGTI,DenominazioneTI,NomeTI,CognomeTI,TitoloTI,EoriTI,SoggettoEmittente) VALUES "
        ' By position, myflagsocemitfatt fills TI and myflagsocemttrasm fills PGTI, with the
        ' remaining ten columns empty.
        sqlDOC = sqlDOC & "(" & newiddoc & ",'" & myflagsocemitfatt & "','','','','" & myflagsocemttrasm & "',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','','')"
        cmd = New OleDbCommand(sqlDOC, objConnection, tr)
        Dim rdTI As OleDbDataAdapter = cmd.ExecuteScalar
        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "CorpoSalvaDatiGeneraliDG (IDFattura,IDFatt,"
        sqlDOC = sqlDOC & "TipoDocumento,Divisa,Data,Numero,"
        sqlDOC = sqlDOC & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,"
        sqlDOC = sqlDOC & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,"
        sqlDOC = sqlDOC & " Causale,Art73) VALUES "
        sqlDOC = sqlDOC & "(" & newiddoc & "," & ultimoID & ","
        ' TipoDocumento is fixed to TD02 and Divisa to EUR. Numero and Numerazione here come
        ' straight from ComboBox7 and ComboBox11, not from ProgProxDoc and the P-prefixed series
        ' stored in the header row.
        sqlDOC = sqlDOC & "'TD02','EUR','" & DataFtPr() & "','" & ComboBox7.Text.Replace("'", "''") & "',"
        sqlDOC = sqlDOC & "'" & ComboBox11.Text.Replace("'", "''") & "','NO','','',"
        ' ImportoTotDocumento is column 1 of DataGridView3's first row, the same cell the print
        ' routine shows as the document total.
        sqlDOC = sqlDOC & "'','','" & DataGridView3.Item(1, 0).Value.ToString.Replace("'", "''") & "','',"
        sqlDOC = sqlDOC & "'','')"
        cmd = New OleDbCommand(sqlDOC, objConnection, tr)
        Dim rdDG As OleDbDataAdapter = cmd.ExecuteScalar

        For Num98 = 0 To DataGridView1.RowCount - 1
            ' Only grid rows with nonzero quantity (column 1), unit price (column 4) and amount
            ' (column 8) become detail rows; the others are skipped.
            If (DataGridView1.Item(1, Num98).Value <> 0 And DataGridView1.Item(4, Num98).Value <> 0 And DataGridView1.Item(8, Num98).Value <> 0) Then
                'Aggiungo il dettaglio
                sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "CorpoSalvaDatiBeniServiziDL (IDFattura, IDFatt, LineaID,"
                sqlDOC = sqlDOC & "NumLinea, Tipo, Descrizione,"
                sqlDOC = sqlDOC & "Qta, UnMisura, DataInizioPeriodo,"
                sqlDOC = sqlDOC & "DataFinePeriodo, PrezzoUnitario, PrezzoTotale,"
                sqlDOC = sqlDOC & "AliqIva, Ritenuta, Natura,"
                sqlDOC = sqlDOC & "RifAmministrazione, AliquotaIVA, Natura2,"
                sqlDOC = sqlDOC & "SpeseAccessorie, Arrotondamento, ImponibileImporto,"
                sqlDOC = sqlDOC & "Imposta, EsigibilitaIVA, RifNormativo)"
                sqlDOC = sqlDOC & " VALUES "
                ' LineaID and NumLinea come from the grid index, so skipped rows leave gaps:
                ' keeping rows 0 and 2 stores LineaID 0 and 2, NumLinea 1 and 3.
                sqlDOC = sqlDOC & "(" & newiddoc & "," & ultimoID & "," & "'" & Num98.ToString & "',"
                sqlDOC = sqlDOC & "'" & Int(Num98 + 1).ToString & "','','" & DataGridView1.Item(3, Num98).Value.ToString.Replace("'", "''") & "',"
                sqlDOC = sqlDOC & "'" & DataGridView1.Item(1, Num98).Value.ToString.Replace("'", "''") & "','n','AAAA-MM-GG',"
                sqlDOC = sqlDOC & "'AAAA-MM-GG','" & DataGridView1.Item(4, Num98).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(8, Num98).Value.ToString.Replace("'", "''") & "',"
                sqlDOC = sqlDOC & "'" & DataGridView1.Item(6, Num98).Value.ToString.Replace("'", "''") & "','','',"
                sqlDOC = sqlDOC & "'','" & DataGridView1.Item(6, Num98).Value.ToString.Replace("'", "''") & "','',"
                sqlDOC = sqlDOC & "'0','0','" & DataGridView1.Item(5, Num98).Value.ToString.Replace("'", "''") & "',"
                ' Imposta is column 8 minus column 5, the ImponibileImporto: an amount of 122 on a
                ' taxable 100 stores 22. AliqIva and AliquotaIVA both take column 6, and the unit
                ' and period dates are fixed text.
                sqlDOC = sqlDOC & "'" & (DataGridView1.Item(8, Num98).Value - DataGridView1.Item(5, Num98).Value).ToString.Replace("'", "''") & "','I','')"

                Dim cmdDatiBeniServiziDL As New OleDb.OleDbCommand(sqlDOC, objConnection, tr)
                Dim rdDatiBeniServiziDL As OleDbDataAdapter = cmdDatiBeniServiziDL.ExecuteScalar
            End If
        Next
        sqlDOC = "INSERT INTO FattureElettroniche" & Modalita & "CorpoSalvaDatiPagamento (IDFattura, IDFatt, CondizioniPagamento,"
        sqlDOC = sqlDOC & "Beneficiario, ModalitaPagamento, DataRifTerminiPagamento,"
        sqlDOC = sqlDOC & "GiorniTerminiPagamento, DataScadenzaPagamento, OmportoPagamento,"
        sqlDOC = sqlDOC & "CodUfficioPostale, CognomeQuietanza, NomeQuietanza,"
        sqlDOC = sqlDOC & "CFQuietanza, TitoloQuietanza, IstitutoFinanziario,"
        sqlDOC = sqlDOC & "IBAN, ABI, CAB,"
        sqlDOC = sqlDOC & "BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato,"
        sqlDOC = sqlDOC & "PenalitaPagamentoRitardato, DataDecorrenzaPenale, CodicePagamento)"
        sqlDOC = sqlDOC & " VALUES "
        ' The payment row carries only the two keys, with IDFatt equal to mioiddocumento (the
        ' DocFtPAPR12 ID); its 22 other columns are empty text.
        sqlDOC = sqlDOC & "(" & newiddoc & "," & mioiddocumento & ",'',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','','',"
        sqlDOC = sqlDOC & "'','','')"

        Dim cmdDatiPagamento As New OleDb.OleDbCommand(sqlDOC, objConnection, tr)
        Dim rdDatiPagamento As OleDbDataAdapter = cmdDatiPagamento.ExecuteScalar
        ' Commit runs only once every insert above has succeeded; with no Catch, any error goes on
        ' to the caller after Finally closes the connection.
        tr.Commit()
        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
    End Sub

End Class
