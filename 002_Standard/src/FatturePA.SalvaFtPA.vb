' Copies the invoices listed in DataGridView1 into a set of OLE DB tables, together with the
' header fields typed on the form and each invoice's rows in the other grids. SalvaFtPA first
' reads the highest DocFtPA ID, then opens a transaction on the shared objConnection field. For
' each invoice row it inserts a FattureElettroniche record and reads that record's new ID back as
' IDF. IDF keys five header inserts built from form controls, a general-data row built from the
' same grid row, and every child-grid row whose column 1 matches the invoice. The transaction
' commits once after the last row, and the connection is closed on the way out whether the save
' succeeds or fails.
Imports System.Data.OleDb

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one electronic-invoice record for every row of DataGridView1, then copies the form's
    ''' header fields and every child-grid row whose column 1 equals that row's key. All inserts
    ''' run in one transaction, so an exception partway through rolls back every row inserted
    ''' in this call.
    ''' </summary>
    Private Sub SalvaFtPA()
        ' The connection may already be open when this runs. It is opened only when closed,
        ' because calling Open on an open connection throws InvalidOperationException.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' tr stays Nothing until BeginTransaction succeeds. If the DocFtPA read fails first, the
        ' Catch skips Rollback and only rethrows.
        Dim tr As OleDbTransaction = Nothing
        Try

        'PRENDO L'ID FATTURA
        Dim ID As Integer = 0
        ' cmd serves only the DocFtPA read. Every insert below creates its own command object.
        Dim cmd As OleDbCommand
        ' strSQL is typed Object but only ever receives strings. It is rebuilt from scratch for
        ' each statement, so no text carries over from one insert to the next.
        Dim strSQL As Object
        ' ID is read once, before the loop, so every invoice saved in this call gets the same DOC
        ' value.
        strSQL = "SELECT max(ID) FROM DocFtPA"
        ' No transaction exists yet, so this read runs on the bare connection. It writes nothing,
        ' so there is nothing here for a later rollback to undo.
        cmd = New OleDbCommand(strSQL, objConnection)
        Dim rdrID As OleDbDataReader = cmd.ExecuteReader


        ' An aggregate query without GROUP BY always returns exactly one row, so Read finds a row
        ' to position on.
        rdrID.Read()
        ' If DocFtPA has no rows, max(ID) returns DBNull and this assignment to an Integer throws.
        ID = rdrID.Item(0)
        ' Assigning the Integer to Text converts it to its decimal digits, so an ID of 42 shows as
        ' "42". This display is set before the transaction starts and is left unchanged if the
        ' save later rolls back.
        TextBox9.Text = ID

        ' The reader is closed before BeginTransaction because an open data reader keeps the
        ' connection busy, and the commands below could not run on it.
        rdrID.Close()
        ' Once the connection has a pending local transaction, OleDb requires every command on it
        ' to carry that transaction. That is why each command below is built with tr as its third
        ' argument.
        tr = objConnection.BeginTransaction()

        ' Each row in this grid becomes one saved invoice. A row whose cells hold Nothing makes
        ' the .Value.ToString calls below throw NullReferenceException.
        For ib As Integer = 0 To DataGridView1.RowCount - 1

            ' IDM is the invoice key from column 1. The header tables are keyed on IDF, while
            ' every body table stores both IDF and IDM. Child grids are filtered by comparing
            ' their column 1 with IDM.
            Dim IDM As Integer = DataGridView1.Item(1, ib).Value
            ' The statement names 15 columns. They are filled by 10 placeholders and 5 literals,
            ' and the ten AddWithValue calls below fill the placeholders from left to right.
            strSQL = "INSERT INTO FattureElettroniche (FattID,Numero,Anno,Mese,Giorno,Numerazione,Generata,Firmata,Spedita,Archiviata,DOC,ModChiaro,ModXML,NomeFile,FileFirmato) VALUES "
            strSQL = strSQL & "(?,?,?,?,?,"
            ' A new record starts with Generata, Firmata, Spedita and Archiviata set to 'NO' and
            ' FileFirmato empty.
            strSQL = strSQL & "?,'NO','NO','NO','NO',?,?,?,?,'')"

            Dim cmdF As OleDbCommand
            ' Passing tr enlists this insert in the transaction, so a Rollback in the Catch
            ' removes this invoice record as well.
            cmdF = New OleDbCommand(strSQL, objConnection, tr)
            ' OLE DB parameters bind by position, not by name, so the AddWithValue calls must
            ' follow the order of the ? marks.
            cmdF.Parameters.AddWithValue("@FattID", IDM)
            ' Numero comes from column 5. The same cell is later written to the Numero field of
            ' the general-data row, so both tables hold the same number.
            cmdF.Parameters.AddWithValue("@Numero", DataGridView1.Item(5, ib).Value)
            ' Column 4 must be text with the year in characters 0-3, the month in 5-6 and the day
            ' in 8-9. A shorter value makes Substring throw ArgumentOutOfRangeException.
            cmdF.Parameters.AddWithValue("@Anno", DataGridView1.Item(4, ib).Value.ToString.Substring(0, 4))
            ' For a value laid out as yyyy-MM-dd, index 4 and index 7 are the separators. They are
            ' skipped without being checked, and only the digit groups are stored.
            cmdF.Parameters.AddWithValue("@Mese", DataGridView1.Item(4, ib).Value.ToString.Substring(5, 2))
            ' The date parts are stored as text slices, so a leading zero in a month or day, such
            ' as "07", is kept.
            cmdF.Parameters.AddWithValue("@Giorno", DataGridView1.Item(4, ib).Value.ToString.Substring(8, 2))
            ' Unlike the .ToString calls above, Convert.ToString returns an empty string for
            ' Nothing or DBNull. An empty Numerazione cell is therefore stored as "" instead of
            ' throwing.
            cmdF.Parameters.AddWithValue("@Numerazione", Convert.ToString(DataGridView1.Item(6, ib).Value))
            ' DOC takes the ID read before the loop. When the grid has three rows, all three
            ' records share that one value.
            cmdF.Parameters.AddWithValue("@DOC", ID)
            ' ModChiaro and ModXML come from form text boxes, so they repeat unchanged for each
            ' invoice in the loop.
            cmdF.Parameters.AddWithValue("@ModChiaro", TextBox2.Text)
            cmdF.Parameters.AddWithValue("@ModXML", TextBox172.Text)
            ' The file name is built from form fields, not from the grid row, so every invoice in
            ' the loop gets the same name. For example, "it", "123" and "00001" give
            ' "IT_123_00001.xml".
            cmdF.Parameters.AddWithValue("@NomeFile", String.Concat(ComboBox1.Text.ToUpper, "_", TextBox3.Text, "_", TextBox4.Text) & ".xml")
            ' ExecuteScalar runs the INSERT inside tr. The statement returns no result set, so
            ' nothing from this call is used to find the new record's ID.
            Dim rdrIDF As OleDbDataAdapter = cmdF.ExecuteScalar

            'PRENDO L'ID FATTURA
            Dim IDF As Object
            Dim cmd1 As OleDbCommand
            ' IDF is taken as the highest FattureElettroniche ID right after the insert above.
            ' Every child row below is keyed on it, so it must be read before any of them are
            ' written.
            strSQL = "SELECT max(ID) FROM FattureElettroniche"
            ' Running the read with tr lets it see the row that the same transaction inserted just
            ' before.
            cmd1 = New OleDbCommand(strSQL, objConnection, tr)
            Dim rdrIDF1 As OleDbDataReader = cmd1.ExecuteReader
            rdrIDF1.Read()
            ' IDF holds the value as the provider returns it and is later joined into SQL text
            ' with &. Its string form, for example 57, lands in each statement as an unquoted
            ' number.
            IDF = rdrIDF1.Item(0)
            ' The reader is closed before the next command runs on the same connection, for the
            ' same reason as rdrID above.
            rdrIDF1.Close()

            ' A command can leave the connection closed, so it is reopened before each block that
            ' uses it.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            ' ComboBox1, TextBox3 and TextBox4, the three controls that build NomeFile, fill
            ' IDPaese, IDCodice and ProgressivoInvio here, so the file name and the header agree.
            ' TextBox5 and TextBox6 follow as FormatoTrasmissione and CodiceDestinatario.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaDT (IDFattura,IDPaese,IDCodice,ProgressivoInvio,FormatoTrasmissione,CodiceDestinatario,Telefono,Mail) VALUES "
            ' The header block repeats the same form values for every invoice in the loop.
            ' Doubling each single quote keeps text with apostrophes inside its SQL literal.
            strSQL = strSQL & "(" & IDF & ",'" & ComboBox1.Text.Replace("'", "''") & "','" & TextBox3.Text.Replace("'", "''") & "','" & TextBox4.Text.Replace("'", "''") & "','" & TextBox5.Text.Replace("'", "''") & "','" & TextBox6.Text.Replace("'", "''") & "',"
            ' TextBox7 fills Telefono and TextBox8 fills Mail, closing the eight-value list that
            ' matches the eight columns above.
            strSQL = strSQL & "'" & TextBox7.Text.Replace("'", "''") & "','" & TextBox8.Text.Replace("'", "''") & "')"

            Dim cmdM As OleDbCommand
            cmdM = New OleDbCommand(strSQL, objConnection, tr)
            ' The header inserts that follow read nothing back. Their order matters only in that
            ' each needs IDF, which is already set.
            Dim rdrIDM As OleDbDataAdapter = cmdM.ExecuteScalar




            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' The first assignment is always overwritten: "SI" when the option is selected, "NO"
            ' otherwise. The flags below follow the same pattern.
            Dim SO As String
            SO = "SI"
            ' Checked is a Boolean, so each flag holds only "SI" or "NO". These values need no
            ' quote escaping when concatenated into the SQL below.
            If RadioButton1.Checked = True Then
                SO = "SI"
            Else
                SO = "NO"
            End If

            Dim SpA As String
            SpA = "SI"
            If CheckBox4.Checked = True Then
                SpA = "SI"
            Else
                SpA = "NO"
            End If

            Dim SApa As String
            SApa = "SI"
            If CheckBox5.Checked = True Then
                SApa = "SI"
            Else
                SApa = "NO"
            End If

            Dim SRl As String
            SRl = "SI"
            If CheckBox6.Checked = True Then
                SRl = "SI"
            Else
                SRl = "NO"
            End If

            Dim SU As String
            SU = "SI"
            If CheckBox7.Checked = True Then
                SU = "SI"
            Else
                SU = "NO"
            End If

            Dim SL As String
            SL = "SI"
            If CheckBox8.Checked = True Then
                SL = "SI"
            Else
                SL = "NO"
            End If


            ' Each column line here is matched by one value line below with the same count: 10, 5,
            ' 6, 4, 10 and 5, for 40 in all. If the two counts differ, the provider rejects the
            ' statement.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaCP (IDFattura,IDPaeseCP,IDCodiceCP,CodiceFiscaleCP,PGCP,DenominazioneCP,NomeCP,CognomeCP,TitoloCP,EoriCP,"
            strSQL = strSQL & "AlboProf,ProvProf,NumProf,DataProf,RegFisc,"
            strSQL = strSQL & "IndirizzoCP, CivicoCP, CAPCP, ComuneCP, ProvinciaCP, NazioneCP,"
            strSQL = strSQL & "SO, IndirizzoSO, CivicoSO, CAPSO, "
            strSQL = strSQL & "ComuneSO,ProvSO,REA,UfficioREA,NumREA,SpA,SApA,Srl,Capitale,SU,"
            strSQL = strSQL & "SL,TelCP,FaxCP,MailCP,RifAmCP) VALUES "
            ' Values are matched to the column list by position only. Here SO goes into PGCP, SpA
            ' into SO, SApa into REA, SRl into SpA, SU into SApA and SL into Srl. After those,
            ' TextBox36 goes into Capitale, ComboBox4 into SU and ComboBox5 into SL. Keep both
            ' lists in step when adding or moving a field.
            strSQL = strSQL & "(" & IDF & ",'" & ComboBox2.Text.Replace("'", "''") & "','" & TextBox11.Text.Replace("'", "''") & "','" & TextBox12.Text.Replace("'", "''") & "','" & SO & "','" & TextBox13.Text.Replace("'", "''") & "','" & TextBox14.Text.Replace("'", "''") & "','" & TextBox15.Text.Replace("'", "''") & "','" & TextBox16.Text.Replace("'", "''") & "','" & TextBox17.Text.Replace("'", "''") & "',"
            ' TextBox18 to TextBox21 fill AlboProf, ProvProf, NumProf and DataProf, and ComboBox61
            ' fills RegFisc.
            strSQL = strSQL & "'" & TextBox18.Text.Replace("'", "''") & "','" & TextBox19.Text.Replace("'", "''") & "','" & TextBox20.Text.Replace("'", "''") & "','" & TextBox21.Text.Replace("'", "''") & "','" & ComboBox61.Text.Replace("'", "''") & "',"
            ' TextBox23 to TextBox27 fill IndirizzoCP through ProvinciaCP, and ComboBox3 fills
            ' NazioneCP.
            strSQL = strSQL & "'" & TextBox23.Text.Replace("'", "''") & "','" & TextBox24.Text.Replace("'", "''") & "','" & TextBox25.Text.Replace("'", "''") & "','" & TextBox26.Text.Replace("'", "''") & "','" & TextBox27.Text.Replace("'", "''") & "','" & ComboBox3.Text.Replace("'", "''") & "',"
            ' After SpA, TextBox28 to TextBox30 fill IndirizzoSO, CivicoSO and CAPSO.
            strSQL = strSQL & "'" & SpA & "','" & TextBox28.Text.Replace("'", "''") & "','" & TextBox29.Text.Replace("'", "''") & "','" & TextBox30.Text.Replace("'", "''") & "',"
            ' TextBox31 and TextBox32 fill ComuneSO and ProvSO, and TextBox34 and TextBox35 fill
            ' UfficioREA and NumREA.
            strSQL = strSQL & "'" & TextBox31.Text.Replace("'", "''") & "','" & TextBox32.Text.Replace("'", "''") & "','" & SApa & "','" & TextBox34.Text.Replace("'", "''") & "','" & TextBox35.Text.Replace("'", "''") & "','" & SRl & "','" & SU & "','" & SL & "','" & TextBox36.Text.Replace("'", "''") & "','" & ComboBox4.Text.Replace("'", "''") & "',"
            ' The last four text boxes, TextBox37 to TextBox40, fill TelCP, FaxCP, MailCP and
            ' RifAmCP.
            strSQL = strSQL & "'" & ComboBox5.Text.Replace("'", "''") & "','" & TextBox37.Text.Replace("'", "''") & "','" & TextBox38.Text.Replace("'", "''") & "','" & TextBox39.Text.Replace("'", "''") & "','" & TextBox40.Text.Replace("'", "''") & "')"


            Dim cmdA As OleDbCommand
            cmdA = New OleDbCommand(strSQL, objConnection, tr)
            Dim rdrIDA As OleDbDataAdapter = cmdA.ExecuteScalar

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            Dim RF As String
            RF = "SI"
            If RadioButton3.Checked = True Then
                RF = "SI"
            Else
                RF = "NO"
            End If

            Dim Rsa As String
            Rsa = "SI"
            If CheckBox1.Checked = True Then
                Rsa = "SI"
            Else
                Rsa = "NO"
            End If

            ' Both lists hold 11 entries. ComboBox6, TextBox43 and TextBox44 fill IDPaeseRF,
            ' IDCodiceRF and CodiceFiscaleRF.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaRF (IDFattura,RF,IDPaeseRF,IDCodiceRF,CodiceFiscaleRF"
            strSQL = strSQL & ",PGRF,DenominazioneRF,NomeRF,CognomeRF,TitoloRF,EoriRF) VALUES "
            ' By position, column RF receives Rsa (CheckBox1) and PGRF receives RF (RadioButton3).
            strSQL = strSQL & "(" & IDF & ",'" & Rsa & "','" & ComboBox6.Text.Replace("'", "''") & "','" & TextBox43.Text.Replace("'", "''") & "','" & TextBox44.Text.Replace("'", "''") & "','" & RF & "',"
            ' TextBox45 to TextBox49 fill DenominazioneRF through EoriRF in order.
            strSQL = strSQL & "'" & TextBox45.Text.Replace("'", "''") & "','" & TextBox46.Text.Replace("'", "''") & "','" & TextBox47.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox48.Text.Replace("'", "''") & "','" & TextBox49.Text.Replace("'", "''") & "')"

            Dim cmdR As OleDbCommand
            cmdR = New OleDbCommand(strSQL, objConnection, tr)
            Dim rdrIDR As OleDbDataAdapter = cmdR.ExecuteScalar

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            Dim CC As String
            CC = "SI"
            If RadioButton5.Checked = True Then
                CC = "SI"
            Else
                CC = "NO"
            End If
            ' The CC insert lists 16 columns and supplies 16 values. ComboBox7 fills IDPaeseCC and
            ' ComboBox8 fills NazioneCC.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaCC (IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC"
            strSQL = strSQL & ",PGCC,DenominazioneCC,NomeCC,CognomeCC,TitoloCC,EoriCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC) VALUES "
            ' By position, CC (RadioButton5) goes into PGCC; the remaining text boxes run in
            ' descending number order.
            strSQL = strSQL & "(" & IDF & ",'" & ComboBox7.Text.Replace("'", "''") & "','" & TextBox56.Text.Replace("'", "''") & "','" & TextBox55.Text.Replace("'", "''") & "','" & CC & "',"
            ' TextBox56 down to TextBox50 fill IDCodiceCC through EoriCC, with CC placed between
            ' CodiceFiscaleCC and DenominazioneCC. The address then restarts at TextBox63.
            strSQL = strSQL & "'" & TextBox54.Text.Replace("'", "''") & "','" & TextBox53.Text.Replace("'", "''") & "','" & TextBox52.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox51.Text.Replace("'", "''") & "','" & TextBox50.Text.Replace("'", "''") & "',"
            ' TextBox63 down to TextBox59 fill IndirizzoCC, CivicoCC, CAPCC, ComuneCC and ProvCC.
            strSQL = strSQL & "'" & TextBox63.Text.Replace("'", "''") & "','" & TextBox62.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox61.Text.Replace("'", "''") & "','" & TextBox60.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox59.Text.Replace("'", "''") & "','" & ComboBox8.Text.Replace("'", "''") & "')"


            Dim cmdD As OleDbCommand
            cmdD = New OleDbCommand(strSQL, objConnection, tr)
            Dim rdrIDD As OleDbDataAdapter = cmdD.ExecuteScalar

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            Dim TI As String
            TI = "SI"
            If RadioButton7.Checked = True Then
                TI = "SI"
            Else
                TI = "NO"
            End If

            Dim SE As String
            SE = "SI"
            If CheckBox3.Checked = True Then
                SE = "SI"
            Else
                SE = "NO"
            End If

            ' The TI insert has 12 columns and 12 values. ComboBox9 fills IDPaeseTI and ComboBox10
            ' fills SoggettoEmittente.
            strSQL = "INSERT INTO FattureElettronicheIntestazioneSalvaTI (IDFattura,TI,IDPaeseTI,IDCodiceTI,CodiceFiscaleTI"
            strSQL = strSQL & ",PGTI,DenominazioneTI,NomeTI,CognomeTI,TitoloTI,EoriTI,SoggettoEmittente) VALUES "
            ' By position, column TI receives SE (CheckBox3) and PGTI receives TI (RadioButton7).
            strSQL = strSQL & "(" & IDF & ",'" & SE & "','" & ComboBox9.Text.Replace("'", "''") & "','" & TextBox70.Text.Replace("'", "''") & "','" & TextBox69.Text.Replace("'", "''") & "','" & TI & "',"
            ' TextBox68 down to TextBox64 fill DenominazioneTI through EoriTI.
            strSQL = strSQL & "'" & TextBox68.Text.Replace("'", "''") & "','" & TextBox67.Text.Replace("'", "''") & "','" & TextBox66.Text.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & TextBox65.Text.Replace("'", "''") & "','" & TextBox64.Text.Replace("'", "''") & "','" & ComboBox10.Text.Replace("'", "''") & "')"


            Dim cmdE As OleDbCommand
            cmdE = New OleDbCommand(strSQL, objConnection, tr)
            Dim rdrIDE As OleDbDataAdapter = cmdE.ExecuteScalar

            ' Unlike the header tables, this row is built from the current grid row, so its
            ' content changes from invoice to invoice.
            strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliDG (IDFattura,IDFatt,"
            strSQL = strSQL & "TipoDocumento,Divisa,Data,Numero,"
            strSQL = strSQL & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,"
            strSQL = strSQL & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,"
            strSQL = strSQL & " Causale,Art73) VALUES "
            ' IDF and IDM are written without quotes, as numbers. IDM is an Integer, so its text
            ' holds only digits and a possible minus sign.
            strSQL = strSQL & "(" & IDF & "," & IDM & ","
            ' Grid columns 2 to 15 map in order to TipoDocumento through Art73. Column 1 is IDM,
            ' which is stored as IDFatt, and column 0 is not saved. Every value, numbers included,
            ' is written as a quoted string.
            strSQL = strSQL & "'" & DataGridView1.Item(2, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(3, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(4, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(5, ib).Value.ToString.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & DataGridView1.Item(6, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(7, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(8, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(9, ib).Value.ToString.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & DataGridView1.Item(10, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(11, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(12, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(13, ib).Value.ToString.Replace("'", "''") & "',"
            strSQL = strSQL & "'" & DataGridView1.Item(14, ib).Value.ToString.Replace("'", "''") & "','" & DataGridView1.Item(15, ib).Value.ToString.Replace("'", "''") & "')"

            Dim cmdDG As OleDbCommand
            cmdDG = New OleDbCommand(strSQL, objConnection, tr)
            Dim rdrIDDG As OleDbDataAdapter = cmdDG.ExecuteScalar

            ' Each child grid is scanned in full on every pass of the outer loop, so the work
            ' grows with invoices times child rows. For example, 3 invoices and 40 rows in one
            ' grid mean 120 comparisons for that grid.
            For k As Integer = 0 To DataGridView6.RowCount - 1
                ' Only rows belonging to the current invoice are saved. Rows with a different key
                ' in column 1 are skipped here and picked up on that invoice's pass.
                If DataGridView6.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliSM (IDFattura, IDFatt,"
                    strSQL = strSQL & "Tipo, Percentuale,Importo)"
                    strSQL = strSQL & " VALUES "
                    ' Columns 2 to 4 become Tipo, Percentuale and Importo, all written as quoted
                    ' text.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView6.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView6.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView6.Item(4, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdSM As OleDbCommand
                    cmdSM = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDSM As OleDbDataAdapter = cmdSM.ExecuteScalar
                End If
            Next k

            ' Columns 2 to 9 fill Tipo, Importo, Aliquota, Imponibile, AliquotaIVA, Ritenuta,
            ' Natura and RifAmministrazione, in that order.
            For k As Integer = 0 To DataGridView5.RowCount - 1
                If DataGridView5.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiGeneraliCP (IDFattura,IDFatt,Tipo,Importo,"
                    strSQL = strSQL & "Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView5.Item(2, k).Value.ToString.Replace("'", "''") & "','" & DataGridView5.Item(3, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView5.Item(4, k).Value.ToString.Replace("'", "''") & "','" & DataGridView5.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView5.Item(6, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView5.Item(7, k).Value.ToString.Replace("'", "''") & "','" & DataGridView5.Item(8, k).Value.ToString.Replace("'", "''") & "','" & DataGridView5.Item(9, k).Value.ToString.Replace("'", "''") & "')"

                    Dim cmdCP As OleDbCommand
                    cmdCP = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDCP As OleDbDataAdapter = cmdCP.ExecuteScalar
                End If
            Next k

            ' The line-level tables that follow, CA, SM and DG, take the line identifier from
            ' their own column 2, not from any value read back here. Their position after this
            ' loop therefore does not change what they store.
            For k As Integer = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziDL (IDFattura, IDFatt, LineaID,"
                    strSQL = strSQL & "NumLinea, Tipo, Descrizione,"
                    strSQL = strSQL & "Qta, UnMisura, DataInizioPeriodo,"
                    strSQL = strSQL & "DataFinePeriodo, PrezzoUnitario, PrezzoTotale,"
                    strSQL = strSQL & "AliqIva, Ritenuta, Natura,"
                    strSQL = strSQL & "RifAmministrazione, AliquotaIVA, Natura2,"
                    strSQL = strSQL & "SpeseAccessorie, Arrotondamento, ImponibileImporto,"
                    strSQL = strSQL & "Imposta, EsigibilitaIVA, RifNormativo)"
                    strSQL = strSQL & " VALUES "
                    ' Grid columns 2 to 23 map in order to LineaID through RifNormativo. Inserting
                    ' or removing a grid column shifts every later field.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView2.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(4, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(5, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(7, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(8, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2.Item(9, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(10, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(11, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2.Item(12, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(13, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(14, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2.Item(15, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(16, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(17, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2.Item(18, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(19, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(20, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView2.Item(21, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(22, k).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(23, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDL As OleDbCommand
                    cmdDL = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDL As OleDbDataAdapter = cmdDL.ExecuteScalar
                End If
            Next k

            For k As Integer = 0 To DataGridView3.RowCount - 1
                If DataGridView3.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziCA (IDFattura, IDFatt, IDLinea, Tipo, Valore)"
                    strSQL = strSQL & " VALUES "
                    ' Column 2 holds the line identifier that ties this additional-data row to a
                    ' line saved above.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView3.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    ' Columns 3 and 4 become Tipo and Valore.
                    strSQL = strSQL & "'" & DataGridView3.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView3.Item(4, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdCA As OleDbCommand
                    cmdCA = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDCA As OleDbDataAdapter = cmdCA.ExecuteScalar
                End If
            Next k

            ' This table name also ends in SM, like the general-data table above. Because it
            ' carries IDLinea, its rows belong to a single line rather than to the whole invoice.
            For k As Integer = 0 To DataGridView16.RowCount - 1
                If DataGridView16.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziSM (IDFattura, IDFatt, IDLinea, Tipo, Percentuale, Importo)"
                    strSQL = strSQL & " VALUES "
                    ' Column 2 is the line identifier, followed by Tipo, Percentuale and Importo
                    ' in columns 3 to 5.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView16.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView16.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView16.Item(4, k).Value.ToString.Replace("'", "''") & "','" & DataGridView16.Item(5, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdSM As OleDbCommand
                    cmdSM = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDSM As OleDbDataAdapter = cmdSM.ExecuteScalar
                End If
            Next k

            ' This table is separate from FattureElettronicheCorpoSalvaDatiGeneraliDG above. It
            ' holds per-line reference rows with four fields after IDLinea, instead of one row per
            ' invoice.
            For k As Integer = 0 To DataGridView18.RowCount - 1
                If DataGridView18.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiBeniServiziDG (IDFattura, IDFatt, IDLinea, Tipo, RifTesto, RifNumero, RifData)"
                    strSQL = strSQL & " VALUES "
                    ' Column 2 is the line identifier; columns 3 to 6 are Tipo, RifTesto,
                    ' RifNumero and RifData.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView18.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView18.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView18.Item(4, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView18.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView18.Item(6, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdBSDG As OleDbCommand
                    cmdBSDG = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDBSDG As OleDbDataAdapter = cmdBSDG.ExecuteScalar
                End If
            Next k

            For k As Integer = 0 To DataGridView7.RowCount - 1
                If DataGridView7.Item(1, k).Value = IDM Then
                    ' The OA, DCO, DCE, DR and DFC reference tables share one layout: grid columns
                    ' 2 to 7 become NumLinea, IDDoc, Data, NumItem, CodCUP and CodCIG.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoOA (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    ' For example, a DataGridView7 row with the key 12 in column 1 is saved only
                    ' on the pass whose IDM is 12. Its columns 2 to 7 are quoted and written in
                    ' order.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView7.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView7.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView7.Item(4, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView7.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView7.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView7.Item(7, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdOA As OleDbCommand
                    cmdOA = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDOA As OleDbDataAdapter = cmdOA.ExecuteScalar
                End If
            Next k

            ' Only the source grid, DataGridView8, and the target table differ from the OA block
            ' above.
            For k As Integer = 0 To DataGridView8.RowCount - 1
                If DataGridView8.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDCO (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView8.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView8.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView8.Item(4, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView8.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView8.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView8.Item(7, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDCO As OleDbCommand
                    cmdDCO = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDCO As OleDbDataAdapter = cmdDCO.ExecuteScalar
                End If
            Next k

            ' Same layout again, read from DataGridView9.
            For k As Integer = 0 To DataGridView9.RowCount - 1
                If DataGridView9.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDCE (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView9.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView9.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView9.Item(4, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView9.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView9.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView9.Item(7, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDCE As OleDbCommand
                    cmdDCE = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrDCE As OleDbDataAdapter = cmdDCE.ExecuteScalar
                End If
            Next k

            ' Same layout, read from DataGridView10.
            For k As Integer = 0 To DataGridView10.RowCount - 1
                If DataGridView10.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDR (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView10.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView10.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView10.Item(4, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView10.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView10.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView10.Item(7, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDR As OleDbCommand
                    cmdDR = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDR As OleDbDataAdapter = cmdDR.ExecuteScalar
                End If
            Next k

            ' Same layout, read from DataGridView11.
            For k As Integer = 0 To DataGridView11.RowCount - 1
                If DataGridView11.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDFC (IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG)"
                    strSQL = strSQL & " VALUES "
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView11.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView11.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView11.Item(4, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView11.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView11.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView11.Item(7, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDFC As OleDbCommand
                    cmdDFC = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDFC As OleDbDataAdapter = cmdDFC.ExecuteScalar
                End If
            Next k

            ' Each matching DataGridView12 row adds one DSAL record, so one invoice can receive
            ' several.
            For k As Integer = 0 To DataGridView12.RowCount - 1
                If DataGridView12.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDSAL (IDFattura, IDFatt, RiferimentoFase)"
                    strSQL = strSQL & " VALUES "
                    ' Only RiferimentoFase is stored, taken from column 2.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView12.Item(2, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDSAL As OleDbCommand
                    cmdDSAL = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDSAL As OleDbDataAdapter = cmdDSAL.ExecuteScalar
                End If
            Next k

            For k As Integer = 0 To DataGridView19.RowCount - 1
                If DataGridView19.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiRiferimentoDV (IDFattura, IDFatt, Data, TotPercorso)"
                    strSQL = strSQL & " VALUES "
                    ' Column 2 goes to Data and column 3 to TotPercorso.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView19.Item(2, k).Value.ToString.Replace("'", "''") & "','" & DataGridView19.Item(3, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDV As OleDbCommand
                    cmdDV = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDV As OleDbDataAdapter = cmdDV.ExecuteScalar
                End If
            Next k


            ' Each of the DDT, transport and FP tables stands alone, keyed only by IDF and IDM.
            ' None of them needs a value produced by another.
            For k As Integer = 0 To DataGridView13.RowCount - 1
                If DataGridView13.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTDDT (IDFattura, IDFatt, DDTID , NumDDT, Data, RifNumLinea)"
                    strSQL = strSQL & " VALUES "
                    ' Columns 2 to 5 become DDTID, NumDDT, Data and RifNumLinea.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView13.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView13.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView13.Item(4, k).Value.ToString.Replace("'", "''") & "','" & DataGridView13.Item(5, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDDDT As OleDbCommand
                    cmdDDDT = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDDT As OleDbDataAdapter = cmdDDDT.ExecuteScalar
                End If
            Next k

            For k As Integer = 0 To DataGridView14.RowCount - 1
                If DataGridView14.Item(1, k).Value = IDM Then
                    ' The list names 29 columns: IDFattura, IDFatt and 27 transport fields. Spaces
                    ' around the commas have no effect on the SQL.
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
                    ' Grid columns 2 to 28 map in order to the 27 transport fields, IDDDT through
                    ' DataOraConsegna.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView14.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    ' Grid column n fills transport field n - 1. For example, column 17 fills
                    ' PesoLordo and column 28 fills DataOraConsegna.
                    strSQL = strSQL & "'" & DataGridView14.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(4, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(5, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(7, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(8, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(9, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(10, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(11, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(12, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(13, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(14, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(15, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(16, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(17, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(18, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(19, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(20, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(21, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(22, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(23, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(24, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(25, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView14.Item(26, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(27, k).Value.ToString.Replace("'", "''") & "','" & DataGridView14.Item(28, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdDDT As OleDbCommand
                    cmdDDT = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDDT As OleDbDataAdapter = cmdDDT.ExecuteScalar
                End If
            Next k

            For k As Integer = 0 To DataGridView15.RowCount - 1
                If DataGridView15.Item(1, k).Value = IDM Then
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiDDTFP (IDFattura, IDFatt,Numero , Data )"
                    strSQL = strSQL & " VALUES "
                    ' Column 2 is Numero and column 3 is Data.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView15.Item(2, k).Value.ToString.Replace("'", "''") & "','" & DataGridView15.Item(3, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdFP As OleDbCommand
                    cmdFP = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDFP As OleDbDataAdapter = cmdFP.ExecuteScalar
                End If
            Next k

            For k As Integer = 0 To DataGridView21.RowCount - 1
                If DataGridView21.Item(1, k).Value = IDM Then
                    ' The list names 24 columns: IDFattura and IDFatt plus 22 payment fields.
                    ' Every field, including amounts and bank codes, is written as quoted text.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaDatiPagamento (IDFattura, IDFatt, CondizioniPagamento,"
                    strSQL = strSQL & "Beneficiario, ModalitaPagamento, DataRifTerminiPagamento,"
                    strSQL = strSQL & "GiorniTerminiPagamento, DataScadenzaPagamento, OmportoPagamento,"
                    strSQL = strSQL & "CodUfficioPostale, CognomeQuietanza, NomeQuietanza,"
                    strSQL = strSQL & "CFQuietanza, TitoloQuietanza, IstitutoFinanziario,"
                    strSQL = strSQL & "IBAN, ABI, CAB,"
                    strSQL = strSQL & "BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato,"
                    strSQL = strSQL & "PenalitaPagamentoRitardato, DataDecorrenzaPenale, CodicePagamento)"
                    strSQL = strSQL & " VALUES "
                    ' Grid columns 2 to 23 map in order to the 22 payment fields,
                    ' CondizioniPagamento through CodicePagamento, including the column named
                    ' OmportoPagamento.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView21.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    ' Counting from column 2 as the first payment field, column 8 fills
                    ' OmportoPagamento and column 15 fills IBAN.
                    strSQL = strSQL & "'" & DataGridView21.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(4, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(5, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21.Item(6, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(7, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(8, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21.Item(9, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(10, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(11, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21.Item(12, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(13, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(14, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21.Item(15, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(16, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(17, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21.Item(18, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(19, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(20, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView21.Item(21, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(22, k).Value.ToString.Replace("'", "''") & "','" & DataGridView21.Item(23, k).Value.ToString.Replace("'", "''") & "')"

                    Dim cmdDP As OleDbCommand
                    cmdDP = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrIDDP As OleDbDataAdapter = cmdDP.ExecuteScalar
                End If
            Next k

            For k As Integer = 0 To DataGridView22.RowCount - 1
                If DataGridView22.Item(1, k).Value = IDM Then

                    ' Any number of attachment rows may share one key. Each becomes its own record
                    ' with the same IDF and IDM.
                    strSQL = "INSERT INTO FattureElettronicheCorpoSalvaAllegati (IDFattura , IDFatt , Allegato,"
                    strSQL = strSQL & "NomeAllegato , AlgoritmoDiCompressione , FormatoAllegato,"
                    strSQL = strSQL & "DescrizioneAllegato)"
                    strSQL = strSQL & " VALUES "
                    ' Column 2 is stored in Allegato as text, followed by name, compression
                    ' algorithm, format and description in columns 3 to 6.
                    strSQL = strSQL & "(" & IDF & "," & IDM & ",'" & DataGridView22.Item(2, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView22.Item(3, k).Value.ToString.Replace("'", "''") & "','" & DataGridView22.Item(4, k).Value.ToString.Replace("'", "''") & "','" & DataGridView22.Item(5, k).Value.ToString.Replace("'", "''") & "',"
                    strSQL = strSQL & "'" & DataGridView22.Item(6, k).Value.ToString.Replace("'", "''") & "')"
                    Dim cmdAL As OleDbCommand
                    cmdAL = New OleDbCommand(strSQL, objConnection, tr)
                    Dim rdrA As OleDbDataAdapter = cmdAL.ExecuteScalar
                End If
            Next k
        Next ib
        ' Commit runs once, after the outer loop. Until then none of the inserted records is
        ' committed, and TextBox9 keeps the DOC value even if the rollback path is taken.
        tr.Commit()
        Catch
            ' Throw with no argument rethrows the original exception with its stack trace, so the
            ' caller sees the real failure after the rollback.
            If tr IsNot Nothing Then tr.Rollback()
            Throw
        Finally

        ' The connection is closed when the save ends, whether it completes or an exception is
        ' raised.
        If objConnection.State = ConnectionState.Open Then
            ' Finally runs after Commit and after the rethrow alike. The connection is closed only
            ' if it is open, so a connection that never opened is left as it is.
            objConnection.Close()
        End If
        End Try

    End Sub

End Class
