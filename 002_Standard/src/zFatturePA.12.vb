' Fills the invoice form with the saved electronic-invoice data for the document chosen in
' DataGridView20, reading from MySQL tables through the one procedure CaricaDatiDocumento. Control
' runs from the selected grid row to a DOC number, then to the FattureElettroniche bodies for that
' DOC, and from each body's ID to the header and body tables filtered by IDFattura. The five
' header tables are read only on the first pass. After the single general-data row, each body
' table is handled in two steps: a count(*) query, then a SELECT whose reader is advanced exactly
' that many times to append grid rows. All queries share the form's objConnection, so each
' MySqlDataReader is closed before the next command executes, and the body list is buffered in a
' DataTable so it can be walked while those queries run.
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.Timers

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the saved electronic invoice for the document selected in DataGridView20 into the
    ''' form. Each FattureElettroniche row with that DOC is one invoice body, and its column 0 is
    ''' the IDFattura key used by every child table. The header fields are filled once, from the
    ''' first body. Each body then appends its own rows to the general data, line, reference,
    ''' transport, payment and attachment grids. Nothing is cleared here, so fields and grids are
    ''' expected to be empty before the call. Otherwise rows are added after the existing ones.
    ''' </summary>
    Private Sub CaricaDatiDocumento()

        ' Used for the body count and again for the first header table (DT). The later header
        ' queries switch to objCommandDB, so neither variable belongs to one particular table.
        Dim comando As MySqlCommand
        ' Rebuilt before every query, so each ExecuteReader runs the text assembled just above it.
        ' The filters are concatenated from Integer variables, so the value after the equals sign
        ' is always a whole number in plain digits.
        Dim strSQL As String
        ' One reader variable serves the body count and all five header tables. Each use ends in
        ' Close before the variable is reassigned, because a MySQL connection accepts only one
        ' open MySqlDataReader at a time.
        Dim dtrDocumento As MySqlDataReader
        ' Holds the bodies SELECT first, then is reused for the CP, RF, CC and TI header queries.
        ' Each time, the previous command's reader has already been closed.
        Dim objCommandDB As MySqlCommand
        ' A DataTableReader walks the in-memory TabFatture rows, not the connection. That is why
        ' it can stay open for the whole body loop while MySqlDataReaders are opened and closed on
        ' objConnection.
        Dim dtrCommandDB As DataTableReader
        ' Taken from DataGridView20 and used only in the two FattureElettroniche queries. Every
        ' other table is filtered by the body ID instead of by this number.
        Dim intDocumento As Integer
        ' Starts at 0 so the first pass of the body loop loads the header. It becomes 1 after the
        ' TI section and is never reset inside this method.
        Dim intControlloCP As Integer = 0
        ' Receives each body's IDFatt from DataGridView1 column 1. After the loop it holds the
        ' value from the last body processed, or 0 when there are no bodies.
        Dim intControlloCT As Integer
        ' ID of the body being processed, copied from column 0 of each FattureElettroniche row.
        ' Every header and body query below concatenates it into its WHERE clause.
        Dim intProgressivo As Integer = 0
        ' Number of saved bodies for the document. It is the loop bound and also the test that
        ' decides whether TextBox2 and TextBox172 are filled.
        Dim intNumBeni As Integer

        ' Column 0 of the current row must hold a numeric document number. CurrentRow must not be
        ' Nothing, which means a row has to be selected before this runs.
        intDocumento = DataGridView20.Item(0, DataGridView20.CurrentRow.Index).Value

        ' Set before any query runs, so a document with no bodies leaves it at 0.
        intControlloCT = 0

        ' The connection is opened only when closed and is left open afterwards. Every query in
        ' this method runs on this same objConnection.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The count fixes how many times the next reader is advanced. This query and the SELECT *
        ' below must use the same WHERE clause, or the loop reads past the end or stops early.
        strSQL = "SELECT count(*) FROM FattureElettroniche WHERE DOC=" & intDocumento & ""
        ' Built by concatenation. For document 42 the text becomes SELECT count(*) FROM
        ' FattureElettroniche WHERE DOC=42.
        comando = New MySqlCommand(strSQL, objConnection)
        ' An aggregate without GROUP BY returns one row even when nothing matches, so the
        ' unchecked Read below always finds a value. For a DOC with no bodies that value is 0.
        dtrDocumento = comando.ExecuteReader
        ' Moves onto the single result row. Without this call, the index access on the next line
        ' would fail because the reader is not yet on a row.
        dtrDocumento.Read()
        ' count(*) comes back as a 64-bit value and is narrowed to Integer here.
        intNumBeni = dtrDocumento(0)
        ' Must be closed here, before the SELECT * below is executed on the same objConnection.
        dtrDocumento.Close()

        ' With zero saved bodies nothing is queried further, and every field and grid keeps its
        ' previous content.
        If intNumBeni > 0 Then

            ' Selects every column of each body row, although the loop uses only indexes 0, 12 and
            ' 13 of it.
            strSQL = "SELECT * FROM FattureElettroniche WHERE DOC=" & intDocumento & ""
            ' Built on the shared connection. It is executed inside TabFatture.Load on the next
            ' statement.
            objCommandDB = New MySqlCommand(strSQL, objConnection)

            ' The bodies are read whole first: the loop runs its queries on the same connection.
            Dim TabFatture As New DataTable : TabFatture.Load(objCommandDB.ExecuteReader())
            ' Walks TabFatture in the order Load received the rows. The query has no ORDER BY, so
            ' that order comes from the server, and it decides which body supplies the header and
            ' the order in which body rows reach each grid.
            dtrCommandDB = TabFatture.CreateDataReader()

            ' The Read result is ignored, so the loop trusts intNumBeni. For example, a document
            ' with 3 saved bodies runs 3 passes and adds 3 rows to DataGridView1.
            For i = 0 To intNumBeni - 1
                ' Each call moves to the next buffered body. On the first pass it lands on row 0,
                ' whose ID is the one used for the header tables.
                dtrCommandDB.Read()

                ' TextBox2 and TextBox172 are filled only when the document has exactly one body.
                ' With two or more bodies they keep whatever they held before. Indexes 12 and 13
                ' come from SELECT *, so they follow the physical column order of
                ' FattureElettroniche.
                If intNumBeni = 1 Then
                    ' Column 12 of the body row. ToString turns a NULL into an empty box instead
                    ' of an error.
                    TextBox2.Text = dtrCommandDB(12).ToString
                    ' Column 13 of the same row, under the same single-body condition as TextBox2.
                    TextBox172.Text = dtrCommandDB(13).ToString
                End If
                ' This ID, not DOC, is the filter for all header and body tables below.
                intProgressivo = dtrCommandDB(0)

                'Carica i dati dell'intestazione una sola volta
                If intControlloCP = 0 Then

                    ' Header data is read only on the first pass, using the first body's ID. Every
                    ' later body of the same document is assumed to share that header, and its own
                    ' header rows, if any, are never shown.
                    strSQL = "SELECT * FROM FattureElettronicheIntestazioneSalvaDT WHERE IDFattura=" & intProgressivo & ""
                    ' comando can be reused here because its count reader was closed before the
                    ' bodies were loaded.
                    comando = New MySqlCommand(strSQL, objConnection)
                    ' DT is the only header table read with SELECT *, so its indexes follow the
                    ' table's physical order. The CP, RF, CC and TI queries below fix their order
                    ' with explicit column lists.
                    dtrDocumento = comando.ExecuteReader
                    ' The Read result is not checked. A missing header row for this ID makes the
                    ' first column access throw, so a saved body is assumed to always have its
                    ' header rows.
                    dtrDocumento.Read()

                    ' ToString leaves the box empty for a NULL column, as in every other section.
                    ComboBox1.Text = dtrDocumento(2).ToString
                    ' From index 3 to 8 the reader index equals the box number: index 3 fills
                    ' TextBox3 and index 8 fills TextBox8. Indexes 0 and 1 are not shown.
                    TextBox3.Text = dtrDocumento(3).ToString
                    TextBox4.Text = dtrDocumento(4).ToString
                    TextBox5.Text = dtrDocumento(5).ToString
                    TextBox6.Text = dtrDocumento(6).ToString
                    TextBox7.Text = dtrDocumento(7).ToString
                    TextBox8.Text = dtrDocumento(8).ToString
                    ' Closed before the CP header query reuses dtrDocumento on the same
                    ' connection.
                    dtrDocumento.Close()

                    'Cedente Prestatore originale
                    strSQL = "SELECT ID,IDFattura,IDPaeseCP,IDCodiceCP,CodiceFiscaleCP,PGCP,DenominazioneCP,NomeCP," _
                    & "CognomeCP,TitoloCP,EoriCP," _
                    & "AlboProf,ProvProf,NumProf,DataProf,RegFisc," _
                    & "IndirizzoCP, CivicoCP, CAPCP, ComuneCP, ProvinciaCP, NazioneCP," _
                    & "SO, IndirizzoSO, CivicoSO, CAPSO," _
                    & "ComuneSO,ProvSO,REA,UfficioREA,NumREA,SpA,SApA,Srl,Capitale,SU," _
                    & "SL,TelCP,FaxCP,MailCP,RifAmCP FROM FattureElettronicheIntestazioneSalvaCP WHERE IDFattura=" & intProgressivo & ""

                    ' Reader indexes follow the order of this SELECT list, not the table. Adding
                    ' or moving a column here means shifting every index below. Index 1
                    ' (IDFattura) is never used.
                    objCommandDB = New MySqlCommand(strSQL, objConnection)
                    ' Runs the explicit CP column list of 41 columns, indexes 0 to 40. The reader
                    ' returns them in that list's order whatever the table layout is.
                    dtrDocumento = objCommandDB.ExecuteReader
                    ' The Read result is not checked, so a body without a CP header row fails at
                    ' the first index access below.
                    dtrDocumento.Read()
                    ' Index 2 (IDPaeseCP) goes to ComboBox2. IDCodiceCP and CodiceFiscaleCP,
                    ' indexes 3 and 4, follow in TextBox11 and TextBox12.
                    ComboBox2.Text = dtrDocumento(2).ToString
                    TextBox11.Text = dtrDocumento(3).ToString
                    TextBox12.Text = dtrDocumento(4).ToString
                    ' Index 5 (PGCP) is not shown in a box. It only drives RadioButton1 below.
                    Dim strCPRegimeFiscaleOrig As String = dtrDocumento(5).ToString
                    ' After the PGCP skip, indexes 6 to 14 (DenominazioneCP to DataProf) run into
                    ' TextBox13 to TextBox21, with the box number always 7 above the index. For
                    ' example index 10 (EoriCP) lands in TextBox17.
                    TextBox13.Text = dtrDocumento(6).ToString
                    TextBox14.Text = dtrDocumento(7).ToString
                    TextBox15.Text = dtrDocumento(8).ToString
                    TextBox16.Text = dtrDocumento(9).ToString
                    TextBox17.Text = dtrDocumento(10).ToString
                    TextBox18.Text = dtrDocumento(11).ToString
                    TextBox19.Text = dtrDocumento(12).ToString
                    TextBox20.Text = dtrDocumento(13).ToString
                    TextBox21.Text = dtrDocumento(14).ToString
                    ' Index 15 (RegFisc) is shown in ComboBox61, the one control in this stretch
                    ' outside the TextBox numbering.
                    ComboBox61.Text = dtrDocumento(15).ToString
                    ' The address columns at indexes 16 to 20 go to TextBox23 to TextBox27, again
                    ' 7 above the index. For example CAPCP at index 18 lands in TextBox25.
                    TextBox23.Text = dtrDocumento(16).ToString
                    TextBox24.Text = dtrDocumento(17).ToString
                    TextBox25.Text = dtrDocumento(18).ToString
                    TextBox26.Text = dtrDocumento(19).ToString
                    TextBox27.Text = dtrDocumento(20).ToString
                    ' Index 21 (NazioneCP) goes to ComboBox3 and closes the main address block.
                    ComboBox3.Text = dtrDocumento(21).ToString
                    ' Indexes 22, 28, 31, 32 and 33 (SO, REA, SpA, SApA, Srl) are kept only as
                    ' flags for CheckBox4 to CheckBox8. They do not line up with the variable
                    ' names, so change them by column position.
                    Dim strSOSOrig As String = dtrDocumento(22).ToString
                    ' Indexes 23 to 27, the SO address from IndirizzoSO to ProvSO, fill TextBox28
                    ' to TextBox32, with the box number 5 above the index.
                    TextBox28.Text = dtrDocumento(23).ToString
                    TextBox29.Text = dtrDocumento(24).ToString
                    TextBox30.Text = dtrDocumento(25).ToString
                    TextBox31.Text = dtrDocumento(26).ToString
                    TextBox32.Text = dtrDocumento(27).ToString
                    Dim strSpaOrig As String = dtrDocumento(28).ToString
                    ' Indexes 29 and 30 (UfficioREA and NumREA) fill TextBox34 and TextBox35. No
                    ' TextBox33 is assigned anywhere in this block.
                    TextBox34.Text = dtrDocumento(29).ToString
                    TextBox35.Text = dtrDocumento(30).ToString
                    Dim strSRLOrig As String = dtrDocumento(31).ToString
                    Dim strSUOrig As String = dtrDocumento(32).ToString
                    Dim strSLOrig As String = dtrDocumento(33).ToString
                    ' From here the mapping is offset. Capitale (index 34) goes to TextBox36, SU
                    ' and SL to ComboBox4 and ComboBox5, and the contact columns to TextBox37 to
                    ' TextBox40.
                    TextBox36.Text = dtrDocumento(34).ToString
                    ' Indexes 35 and 36 are shown as text in ComboBox4 and ComboBox5. That is
                    ' separate from the CheckBox7 and CheckBox8 flags, which come from indexes 32
                    ' and 33.
                    ComboBox4.Text = dtrDocumento(35).ToString
                    ComboBox5.Text = dtrDocumento(36).ToString
                    ' The four contact columns, indexes 37 to 40 (TelCP to RifAmCP), go to
                    ' TextBox37 to TextBox40, the one stretch where index and box number match.
                    TextBox37.Text = dtrDocumento(37).ToString
                    TextBox38.Text = dtrDocumento(38).ToString
                    TextBox39.Text = dtrDocumento(39).ToString
                    TextBox40.Text = dtrDocumento(40).ToString
                    ' The flag strings were copied out of the reader above, so it can be closed
                    ' before they are applied to the controls.
                    dtrDocumento.Close()

                    ' Only the exact text SI sets the control. An empty value, a NULL (ToString
                    ' gives an empty string) or anything else clears it. Both branches assign, so
                    ' a value left from a previous load is always overwritten.
                    If strCPRegimeFiscaleOrig = "SI" Then
                        ' Example: a stored PGCP of SI checks RadioButton1. NO, NULL or an empty
                        ' string unchecks it, even if the previous document left it checked.
                        RadioButton1.Checked = True
                    Else
                        RadioButton1.Checked = False
                    End If

                    ' Driven by index 22, copied into strSOSOrig before the reader closed.
                    If strSOSOrig = "SI" Then
                        CheckBox4.Checked = True
                    Else
                        CheckBox4.Checked = False
                    End If

                    ' Driven by index 28, held in strSpaOrig.
                    If strSpaOrig = "SI" Then
                        CheckBox5.Checked = True
                    Else
                        CheckBox5.Checked = False
                    End If

                    ' Driven by index 31, held in strSRLOrig.
                    If strSRLOrig = "SI" Then
                        CheckBox6.Checked = True
                    Else
                        CheckBox6.Checked = False
                    End If

                    ' Driven by index 32, held in strSUOrig.
                    If strSUOrig = "SI" Then
                        CheckBox7.Checked = True
                    Else
                        CheckBox7.Checked = False
                    End If

                    ' Driven by index 33, held in strSLOrig. This is the last of the six CP flags.
                    If strSLOrig = "SI" Then
                        CheckBox8.Checked = True
                    Else
                        CheckBox8.Checked = False
                    End If

                    'Rappresentante Fiscale originale
                    strSQL = "SELECT  ID,IDFattura,RF,IDPaeseRF,IDCodiceRF,CodiceFiscaleRF"
                    ' The two fragments join into one column list of 12 columns, indexes 0 to 11,
                    ' running from ID through EoriRF.
                    strSQL = strSQL & ",PGRF,DenominazioneRF,NomeRF," _
                    & "CognomeRF,TitoloRF,EoriRF FROM FattureElettronicheIntestazioneSalvaRF WHERE IDFattura=" & intProgressivo & ""

                    ' objCommandDB can be reassigned because the CP reader was closed before the
                    ' flags were applied.
                    objCommandDB = New MySqlCommand(strSQL, objConnection)

                    ' Like the other header readers, this one is read once and closed before the
                    ' CC query starts.
                    dtrDocumento = objCommandDB.ExecuteReader
                    ' Not checked, so a body without an RF header row fails on the first index
                    ' access below.
                    dtrDocumento.Read()
                    ' Index 2 (RF) drives CheckBox1 and index 6 (PGRF) drives RadioButton3.
                    ' Neither is shown as text.
                    Dim strRFFlagOrig As String = dtrDocumento(2).ToString
                    ' Indexes 3 to 5 fill ComboBox6, TextBox43 and TextBox44. After the PGRF skip,
                    ' indexes 7 to 11 fill TextBox45 to TextBox49, with the box number 38 above
                    ' the index.
                    ComboBox6.Text = dtrDocumento(3).ToString
                    TextBox43.Text = dtrDocumento(4).ToString
                    TextBox44.Text = dtrDocumento(5).ToString
                    Dim strRFRegimeFiscaleOrig As String = dtrDocumento(6).ToString
                    TextBox45.Text = dtrDocumento(7).ToString
                    TextBox46.Text = dtrDocumento(8).ToString
                    TextBox47.Text = dtrDocumento(9).ToString
                    TextBox48.Text = dtrDocumento(10).ToString
                    TextBox49.Text = dtrDocumento(11).ToString
                    ' Closed before the RF flags are applied from the two strings copied out of
                    ' the reader.
                    dtrDocumento.Close()

                    ' Same exact-SI test as the CP flags. Both branches assign, so the RF controls
                    ' never keep a value from an earlier load.
                    If strRFRegimeFiscaleOrig = "SI" Then
                        RadioButton3.Checked = True
                    Else
                        RadioButton3.Checked = False
                    End If

                    If strRFFlagOrig = "SI" Then
                        CheckBox1.Checked = True
                    Else
                        CheckBox1.Checked = False
                    End If

                    'Cessionario Committente originale
                    strSQL = "SELECT  ID,IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC"
                    ' The CC list has 17 columns, indexes 0 to 16, with PGCC at index 5 and
                    ' NazioneCC last at index 16.
                    strSQL = strSQL & ",PGCC,DenominazioneCC,NomeCC,CognomeCC,TitoloCC,EoriCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC FROM FattureElettronicheIntestazioneSalvaCC WHERE IDFattura=" & intProgressivo & ""

                    objCommandDB = New MySqlCommand(strSQL, objConnection)
                    dtrDocumento = objCommandDB.ExecuteReader
                    ' Not checked, so a body without a CC header row fails at the index accesses
                    ' below.
                    dtrDocumento.Read()

                    ComboBox7.Text = dtrDocumento(2).ToString
                    ' IDCodiceCC goes to TextBox56 and CodiceFiscaleCC to TextBox55.
                    TextBox56.Text = dtrDocumento(3).ToString
                    TextBox55.Text = dtrDocumento(4).ToString
                    ' Index 5 (PGCC) feeds RadioButton5 only. The text boxes are filled in
                    ' descending order of their numbers, so match them by reader index, not by box
                    ' number.
                    Dim strCCRegimeFiscaleOrig As String = dtrDocumento(5).ToString
                    ' Indexes 6 to 10 (DenominazioneCC to EoriCC) run down from TextBox54 to
                    ' TextBox50. For example TitoloCC at index 9 lands in TextBox51.
                    TextBox54.Text = dtrDocumento(6).ToString
                    TextBox53.Text = dtrDocumento(7).ToString
                    TextBox52.Text = dtrDocumento(8).ToString
                    TextBox51.Text = dtrDocumento(9).ToString
                    TextBox50.Text = dtrDocumento(10).ToString
                    ' The address indexes 11 to 15 run down from TextBox63 to TextBox59. For
                    ' example CAPCC at index 13 lands in TextBox61.
                    TextBox63.Text = dtrDocumento(11).ToString
                    TextBox62.Text = dtrDocumento(12).ToString
                    TextBox61.Text = dtrDocumento(13).ToString
                    TextBox60.Text = dtrDocumento(14).ToString
                    TextBox59.Text = dtrDocumento(15).ToString
                    ' NazioneCC, the last column, goes to ComboBox8.
                    ComboBox8.Text = dtrDocumento(16).ToString
                    ' Closed before RadioButton5 is set and before the TI query reuses
                    ' objCommandDB.
                    dtrDocumento.Close()

                    If strCCRegimeFiscaleOrig = "SI" Then
                        RadioButton5.Checked = True
                    Else
                        RadioButton5.Checked = False
                    End If

                    'Terzi originale
                    strSQL = "SELECT ID,IDFattura,TI,IDPaeseTI,IDCodiceTI,CodiceFiscaleTI"
                    ' The TI list has 13 columns, indexes 0 to 12. It repeats the RF layout and
                    ' adds SoggettoEmittente at the end.
                    strSQL = strSQL & ",PGTI,DenominazioneTI,NomeTI,CognomeTI,TitoloTI,EoriTI,SoggettoEmittente FROM FattureElettronicheIntestazioneSalvaTI WHERE IDFattura=" & intProgressivo & ""

                    objCommandDB = New MySqlCommand(strSQL, objConnection)
                    dtrDocumento = objCommandDB.ExecuteReader
                    ' Not checked, so a body without a TI header row fails at the first index
                    ' access below.
                    dtrDocumento.Read()

                    ' Index 2 (TI) drives CheckBox3 and index 6 (PGTI) drives RadioButton7.
                    ' SoggettoEmittente (index 12) goes to ComboBox10.
                    Dim strTIFlagOrig As String = dtrDocumento(2).ToString
                    ' The identity fields at indexes 3 to 5 go to ComboBox9, TextBox70 and
                    ' TextBox69. The name fields at 7 to 11 run down TextBox68 to TextBox64.
                    ComboBox9.Text = dtrDocumento(3).ToString
                    TextBox70.Text = dtrDocumento(4).ToString
                    TextBox69.Text = dtrDocumento(5).ToString
                    Dim strTIRegimeFiscaleOrig As String = dtrDocumento(6).ToString
                    TextBox68.Text = dtrDocumento(7).ToString
                    TextBox67.Text = dtrDocumento(8).ToString
                    TextBox66.Text = dtrDocumento(9).ToString
                    TextBox65.Text = dtrDocumento(10).ToString
                    TextBox64.Text = dtrDocumento(11).ToString
                    ComboBox10.Text = dtrDocumento(12).ToString
                    ' This is the last header reader. Once it is closed, the connection is free
                    ' for the general data query.
                    dtrDocumento.Close()

                    ' RadioButton7 follows PGTI (index 6) under the same exact-SI rule.
                    If strTIRegimeFiscaleOrig = "SI" Then
                        RadioButton7.Checked = True
                    Else
                        RadioButton7.Checked = False
                    End If

                    ' CheckBox3 follows TI (index 2) and is cleared for any other value.
                    If strTIFlagOrig = "SI" Then
                        CheckBox3.Checked = True
                    Else
                        CheckBox3.Checked = False
                    End If

                    ' Setting the flag after all five header tables keeps later bodies from
                    ' reading and overwriting the header.
                    intControlloCP = 1
                End If


                'Fattura - righe

                'Dati Generali

                'Dati generali documento
                strSQL = "SELECT ID,IDFattura,IDFatt,"
                ' DatiGeneraliDG is expected to have one row per body. Only the first row is read,
                ' and its Read result is not checked.
                strSQL = strSQL & "TipoDocumento,Divisa,Data,Numero," _
                & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta," _
                & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento," _
                & " Causale,Art73 FROM FattureElettronicheCorpoSalvaDatiGeneraliDG WHERE IDFattura=" & intProgressivo & ""

                ' This and the other command and reader variables are declared inside the loop
                ' body, so each name can appear only once in it. That is why later sections use
                ' suffixes such as 2, 3 and 4.
                Dim objCommandDG As MySqlCommand
                Dim dtrGenerali As MySqlDataReader
                ' Executed on every pass, with the body ID of that pass in the WHERE clause.
                objCommandDG = New MySqlCommand(strSQL, objConnection)

                ' By this point the previous reader has been closed, whether it came from the
                ' header block on the first pass or from the attachments section of the previous
                ' body.
                dtrGenerali = objCommandDG.ExecuteReader()
                ' The Read result is not checked, so a body with no general data row fails on the
                ' first index access below.
                dtrGenerali.Read()

                ' One row is added per body, so DataGridView1 ends with as many rows as
                ' intNumBeni.
                DataGridView1.Rows.Add(1)
                ' Grid column 0 gets the DG row's own ID. IDFattura (index 1) is skipped, and
                ' IDFatt and the remaining columns shift one position left into the grid.
                DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = dtrGenerali(0).ToString
                ' With this offset, grid column n holds reader index n + 1 for n from 1 to 15. For
                ' example Numero at index 6 lands in column 5, and Art73 at index 16 in column 15.
                DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = dtrGenerali(2).ToString
                DataGridView1.Item(2, DataGridView1.RowCount - 1).Value = dtrGenerali(3).ToString
                DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = dtrGenerali(4).ToString
                DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = dtrGenerali(5).ToString
                DataGridView1.Item(5, DataGridView1.RowCount - 1).Value = dtrGenerali(6).ToString
                DataGridView1.Item(6, DataGridView1.RowCount - 1).Value = dtrGenerali(7).ToString
                DataGridView1.Item(7, DataGridView1.RowCount - 1).Value = dtrGenerali(8).ToString
                DataGridView1.Item(8, DataGridView1.RowCount - 1).Value = dtrGenerali(9).ToString
                DataGridView1.Item(9, DataGridView1.RowCount - 1).Value = dtrGenerali(10).ToString
                DataGridView1.Item(10, DataGridView1.RowCount - 1).Value = dtrGenerali(11).ToString
                DataGridView1.Item(11, DataGridView1.RowCount - 1).Value = dtrGenerali(12).ToString
                DataGridView1.Item(12, DataGridView1.RowCount - 1).Value = dtrGenerali(13).ToString
                DataGridView1.Item(13, DataGridView1.RowCount - 1).Value = dtrGenerali(14).ToString
                DataGridView1.Item(14, DataGridView1.RowCount - 1).Value = dtrGenerali(15).ToString
                DataGridView1.Item(15, DataGridView1.RowCount - 1).Value = dtrGenerali(16).ToString
                ' Closed before the SM count query reuses the connection and before column 1 is
                ' read back into intControlloCT.
                dtrGenerali.Close()

                ' Column 1 holds IDFatt as a string, and this assignment converts it back to
                ' Integer. A value that is not numeric throws here.
                intControlloCT = DataGridView1.Item(1, DataGridView1.RowCount - 1).Value

                'Dati generali SM

                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliSM WHERE IDFattura=" & intProgressivo & ""
                Dim objCommandDGSM As MySqlCommand
                Dim dtrDGSM As MySqlDataReader
                ' Declared inside the loop without an initializer, so VB keeps the previous pass's
                ' value until the count assignment below replaces it.
                Dim intNumRigheSM As Integer
                objCommandDGSM = New MySqlCommand(strSQL, objConnection)

                ' The count and the matching SELECT below use the same IDFattura text, which keeps
                ' the loop bound and the row set in step.
                dtrDGSM = objCommandDGSM.ExecuteReader()
                dtrDGSM.Read()
                ' The 64-bit count is narrowed to Integer. A count of 2 makes the loop below run
                ' with sc = 0 and sc = 1.
                intNumRigheSM = dtrDGSM(0)
                dtrDGSM.Close()

                ' With no SM rows for this body, the SELECT is skipped entirely and DataGridView6
                ' gets nothing from it.
                If intNumRigheSM > 0 Then

                    'Dati generali documento
                    strSQL = "SELECT  ID,IDFattura, IDFatt,"
                    ' Six columns, indexes 0 to 5. ID and IDFattura are selected, but only indexes
                    ' 2 to 5 reach the grid.
                    strSQL = strSQL & "Tipo, Percentuale,Importo FROM FattureElettronicheCorpoSalvaDatiGeneraliSM WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDGSM2 As MySqlCommand
                    Dim dtrDGSM2 As MySqlDataReader
                    objCommandDGSM2 = New MySqlCommand(strSQL, objConnection)

                    ' This reader stays open across the loop and is closed only after the last
                    ' row, so no other query may run inside the loop.
                    dtrDGSM2 = objCommandDGSM2.ExecuteReader()


                    ' The same count-then-read pattern as the outer loop is used here. The count
                    ' query and this SELECT must share the WHERE clause, because the Read result
                    ' is not checked.
                    For sc = 0 To intNumRigheSM - 1
                        ' Each call moves to the next SM row. There is no ORDER BY, so rows arrive
                        ' in the server's order.
                        dtrDGSM2.Read()

                        ' Adds a single row at the end of the grid. The RowCount - 1 index in the
                        ' lines below then points at that row.
                        DataGridView6.Rows.Add(1)
                        ' Column 0 is the grid's RowCount - 1 after the add, not a stored ID. It
                        ' keeps counting across bodies because the grid is never cleared. Column 1
                        ' (IDFatt) is what ties each row to its body.
                        DataGridView6.Item(0, DataGridView6.RowCount - 1).Value = DataGridView6.RowCount - 1
                        ' IDFatt (index 2) goes to column 1. Tipo, Percentuale and Importo follow
                        ' in columns 2 to 4.
                        DataGridView6.Item(1, DataGridView6.RowCount - 1).Value = dtrDGSM2(2).ToString
                        DataGridView6.Item(2, DataGridView6.RowCount - 1).Value = dtrDGSM2(3).ToString
                        DataGridView6.Item(3, DataGridView6.RowCount - 1).Value = dtrDGSM2(4).ToString
                        DataGridView6.Item(4, DataGridView6.RowCount - 1).Value = dtrDGSM2(5).ToString

                    Next

                    ' Closed only inside the If, because no reader is opened when the count is 0.
                    dtrDGSM2.Close()
                End If

                'Dati generali CP
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliCP WHERE IDFattura=" & intProgressivo & ""
                Dim objCommandDGCP As MySqlCommand
                Dim dtrDGCP As MySqlDataReader
                ' Like intNumRigheSM, it keeps the previous pass's value until the count
                ' assignment below overwrites it.
                Dim intNumRigheCP As Integer
                objCommandDGCP = New MySqlCommand(strSQL, objConnection)

                dtrDGCP = objCommandDGCP.ExecuteReader()
                dtrDGCP.Read()
                ' The CP count bounds the loop over DataGridView5.
                intNumRigheCP = dtrDGCP(0)
                dtrDGCP.Close()

                ' With no CP rows, DataGridView5 gets nothing from this body.
                If intNumRigheCP > 0 Then

                    'Dati generali documento
                    strSQL = "SELECT ID,IDFattura,IDFatt,Tipo,Importo,"
                    ' Indexes 2 to 10 go to grid columns 1 to 9, so ID and IDFattura never reach
                    ' the grid.
                    strSQL = strSQL & "Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione FROM FattureElettronicheCorpoSalvaDatiGeneraliCP WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDGCP2 As MySqlCommand
                    Dim dtrDGCP2 As MySqlDataReader
                    objCommandDGCP2 = New MySqlCommand(strSQL, objConnection)

                    ' The reader is positioned before its first row, and the first Read in the
                    ' loop moves onto it.
                    dtrDGCP2 = objCommandDGCP2.ExecuteReader()

                    For sc = 0 To intNumRigheCP - 1
                        ' Advances once per counted row. The loop never reads past the count.
                        dtrDGCP2.Read()

                        ' One new row per CP record, appended after any rows left by earlier
                        ' bodies.
                        DataGridView5.Rows.Add(1)
                        ' Example: if earlier bodies added 2 rows, the first row of this body has
                        ' index 2, so column 0 receives 2.
                        DataGridView5.Item(0, DataGridView5.RowCount - 1).Value = DataGridView5.RowCount - 1
                        ' Columns 1 to 9 take indexes 2 to 10 in order, from IDFatt to
                        ' RifAmministrazione.
                        DataGridView5.Item(1, DataGridView5.RowCount - 1).Value = dtrDGCP2(2).ToString
                        DataGridView5.Item(2, DataGridView5.RowCount - 1).Value = dtrDGCP2(3).ToString
                        DataGridView5.Item(3, DataGridView5.RowCount - 1).Value = dtrDGCP2(4).ToString
                        DataGridView5.Item(4, DataGridView5.RowCount - 1).Value = dtrDGCP2(5).ToString
                        DataGridView5.Item(5, DataGridView5.RowCount - 1).Value = dtrDGCP2(6).ToString
                        DataGridView5.Item(6, DataGridView5.RowCount - 1).Value = dtrDGCP2(7).ToString
                        DataGridView5.Item(7, DataGridView5.RowCount - 1).Value = dtrDGCP2(8).ToString
                        DataGridView5.Item(8, DataGridView5.RowCount - 1).Value = dtrDGCP2(9).ToString
                        DataGridView5.Item(9, DataGridView5.RowCount - 1).Value = dtrDGCP2(10).ToString

                    Next

                    ' Closed before the DL count runs on the same connection.
                    dtrDGCP2.Close()
                End If

                'Dati beni servizi DL
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDL As MySqlCommand
                Dim dtrDBDL As MySqlDataReader

                ' Line count for this body. It is declared inside the loop, so its old value stays
                ' until the assignment below.
                Dim intNumRigheDL As Integer

                objCommandDBDL = New MySqlCommand(strSQL, objConnection)

                ' The count reader returns one row, so the unchecked Read is enough here.
                dtrDBDL = objCommandDBDL.ExecuteReader()
                dtrDBDL.Read()
                ' For example, a body with 4 DL rows sets this to 4 and the loop below adds 4 rows
                ' to DataGridView2.
                intNumRigheDL = dtrDBDL(0)
                dtrDBDL.Close()

                ' With no DL rows, the whole SELECT is skipped and DataGridView2 is left
                ' unchanged.
                If intNumRigheDL > 0 Then

                    ' This SELECT has 25 columns, indexes 0 to 24. The grid takes indexes 2 and 4
                    ' to 24 into columns 1 and 3 to 23.
                    strSQL = "SELECT ID,IDFattura , IDFatt , LineaID ,"
                    ' The column list is built in pieces. Every fragment ends with a comma except
                    ' the last, so the pieces join into one comma-separated list.
                    strSQL = strSQL & "NumLinea, Tipo, Descrizione,"
                    strSQL = strSQL & "Qta, UnMisura, DataInizioPeriodo,"
                    strSQL = strSQL & "DataFinePeriodo, PrezzoUnitario, PrezzoTotale,"
                    strSQL = strSQL & "AliqIva, Ritenuta, Natura,"
                    strSQL = strSQL & "RifAmministrazione, AliquotaIVA, Natura2,"
                    strSQL = strSQL & "SpeseAccessorie, Arrotondamento, ImponibileImporto,"
                    ' The last fragment adds the FROM clause and the IDFattura filter built from
                    ' intProgressivo.
                    strSQL = strSQL & "Imposta, EsigibilitaIVA, RifNormativo FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDL2 As MySqlCommand
                    Dim dtrDBDL2 As MySqlDataReader

                    objCommandDBDL2 = New MySqlCommand(strSQL, objConnection)

                    ' Stays open for the whole loop, so the loop must not run any other query on
                    ' objConnection.
                    dtrDBDL2 = objCommandDBDL2.ExecuteReader()


                    ' Runs once per counted DL row, from 0 to intNumRigheDL - 1.
                    For sc = 0 To intNumRigheDL - 1
                        ' No ORDER BY is given, so lines reach the grid in the server's result
                        ' order. Column 0 and the suffix in column 2 number them in that order.
                        dtrDBDL2.Read()

                        ' Appends one line row. The index cells below all use RowCount - 1, so
                        ' they target that new row.
                        DataGridView2.Rows.Add(1)
                        ' Column 0 gets the new row's index, the same number used as the suffix in
                        ' column 2.
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = DataGridView2.RowCount - 1
                        ' IDFatt (index 2) is written to column 1 and is reused as the prefix of
                        ' column 2 on the next line.
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = dtrDBDL2(2).ToString
                        ' Column 2 is not read from LineaID. It is rebuilt as IDFatt, a dash, and
                        ' the grid position, so IDFatt 7 at position 3 gives "7-3". LineaID (index
                        ' 3) is selected but never loaded, and NumLinea (index 4) goes to column
                        ' 3.
                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = dtrDBDL2(2).ToString & "-" & CType(DataGridView2.RowCount - 1, String)
                        ' From here, reader index k goes to grid column k - 1, ending with
                        ' RifNormativo (index 24) in column 23.
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = dtrDBDL2(4).ToString
                        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = dtrDBDL2(5).ToString
                        DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = dtrDBDL2(6).ToString
                        DataGridView2.Item(6, DataGridView2.RowCount - 1).Value = dtrDBDL2(7).ToString
                        DataGridView2.Item(7, DataGridView2.RowCount - 1).Value = dtrDBDL2(8).ToString
                        DataGridView2.Item(8, DataGridView2.RowCount - 1).Value = dtrDBDL2(9).ToString
                        DataGridView2.Item(9, DataGridView2.RowCount - 1).Value = dtrDBDL2(10).ToString
                        DataGridView2.Item(10, DataGridView2.RowCount - 1).Value = dtrDBDL2(11).ToString
                        DataGridView2.Item(11, DataGridView2.RowCount - 1).Value = dtrDBDL2(12).ToString
                        DataGridView2.Item(12, DataGridView2.RowCount - 1).Value = dtrDBDL2(13).ToString
                        DataGridView2.Item(13, DataGridView2.RowCount - 1).Value = dtrDBDL2(14).ToString
                        DataGridView2.Item(14, DataGridView2.RowCount - 1).Value = dtrDBDL2(15).ToString
                        DataGridView2.Item(15, DataGridView2.RowCount - 1).Value = dtrDBDL2(16).ToString
                        DataGridView2.Item(16, DataGridView2.RowCount - 1).Value = dtrDBDL2(17).ToString
                        DataGridView2.Item(17, DataGridView2.RowCount - 1).Value = dtrDBDL2(18).ToString
                        DataGridView2.Item(18, DataGridView2.RowCount - 1).Value = dtrDBDL2(19).ToString
                        DataGridView2.Item(19, DataGridView2.RowCount - 1).Value = dtrDBDL2(20).ToString
                        DataGridView2.Item(20, DataGridView2.RowCount - 1).Value = dtrDBDL2(21).ToString
                        DataGridView2.Item(21, DataGridView2.RowCount - 1).Value = dtrDBDL2(22).ToString
                        DataGridView2.Item(22, DataGridView2.RowCount - 1).Value = dtrDBDL2(23).ToString
                        DataGridView2.Item(23, DataGridView2.RowCount - 1).Value = dtrDBDL2(24).ToString
                    Next

                    ' Closed before the CA count query executes.
                    dtrDBDL2.Close()
                End If

                'Dati beni servizi CA
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBCA As MySqlCommand
                Dim dtrDBCA As MySqlDataReader

                Dim intNumRigheCA As Integer

                objCommandDBCA = New MySqlCommand(strSQL, objConnection)

                dtrDBCA = objCommandDBCA.ExecuteReader()
                dtrDBCA.Read()
                ' For example, a count of 3 makes the loop below read three CA rows and add three
                ' rows to DataGridView3.
                intNumRigheCA = dtrDBCA(0)
                dtrDBCA.Close()

                ' With no CA rows, DataGridView3 gets nothing from this body.
                If intNumRigheCA > 0 Then
                    ' IDLinea (index 3) is stored in grid column 2. It is the only link from these
                    ' rows to a line in DataGridView2.
                    strSQL = "SELECT ID,IDFattura, IDFatt, IDLinea, Tipo, Valore FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBCA2 As MySqlCommand
                    Dim dtrDBCA2 As MySqlDataReader

                    objCommandDBCA2 = New MySqlCommand(strSQL, objConnection)

                    ' Opened after the count reader was closed, and closed itself after the loop.
                    dtrDBCA2 = objCommandDBCA2.ExecuteReader()


                    For sc = 0 To intNumRigheCA - 1
                        ' Advances once per counted CA row. The Read result is not checked.
                        dtrDBCA2.Read()

                        DataGridView3.Rows.Add(1)
                        ' Column 0 is the new row's position in DataGridView3, counting on from
                        ' rows added by earlier bodies.
                        DataGridView3.Item(0, DataGridView3.RowCount - 1).Value = DataGridView3.RowCount - 1
                        ' IDFatt goes to column 1, IDLinea to column 2, then Tipo and Valore to
                        ' columns 3 and 4.
                        DataGridView3.Item(1, DataGridView3.RowCount - 1).Value = dtrDBCA2(2).ToString
                        DataGridView3.Item(2, DataGridView3.RowCount - 1).Value = dtrDBCA2(3).ToString
                        DataGridView3.Item(3, DataGridView3.RowCount - 1).Value = dtrDBCA2(4).ToString
                        DataGridView3.Item(4, DataGridView3.RowCount - 1).Value = dtrDBCA2(5).ToString
                    Next

                    ' Closed before the SM line-level count runs.
                    dtrDBCA2.Close()
                End If

                'Dati beni servizi SM
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBSM As MySqlCommand
                Dim dtrDBSM As MySqlDataReader
                ' Needs a name different from intNumRigheSM because both are declared in the same
                ' loop body.
                Dim intNumRigheSM2 As Integer

                objCommandDBSM = New MySqlCommand(strSQL, objConnection)

                dtrDBSM = objCommandDBSM.ExecuteReader()
                dtrDBSM.Read()
                ' The line-level SM count bounds the loop over DataGridView16.
                intNumRigheSM2 = dtrDBSM(0)
                dtrDBSM.Close()

                ' With no rows, the SELECT is skipped and DataGridView16 gets nothing from this
                ' body.
                If intNumRigheSM2 > 0 Then
                    ' IDLinea (index 3) lands in grid column 2, as in the CA section.
                    strSQL = "SELECT ID,IDFattura,IDFatt,IDLinea,Tipo,Percentuale,Importo FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBSM2 As MySqlCommand
                    Dim dtrDBSM2 As MySqlDataReader

                    objCommandDBSM2 = New MySqlCommand(strSQL, objConnection)

                    ' Same single-reader rule: it stays open through the loop and nothing else
                    ' runs meanwhile.
                    dtrDBSM2 = objCommandDBSM2.ExecuteReader()

                    For sc = 0 To intNumRigheSM2 - 1
                        ' Advances once per counted row. The Read result is not checked.
                        dtrDBSM2.Read()

                        DataGridView16.Rows.Add(1)
                        ' Column 0 is a running position in DataGridView16, not the stored ID.
                        DataGridView16.Item(0, DataGridView16.RowCount - 1).Value = DataGridView16.RowCount - 1
                        ' Columns 1 to 5 take indexes 2 to 6: IDFatt, IDLinea, Tipo, Percentuale
                        ' and Importo.
                        DataGridView16.Item(1, DataGridView16.RowCount - 1).Value = dtrDBSM2(2).ToString
                        DataGridView16.Item(2, DataGridView16.RowCount - 1).Value = dtrDBSM2(3).ToString
                        DataGridView16.Item(3, DataGridView16.RowCount - 1).Value = dtrDBSM2(4).ToString
                        DataGridView16.Item(4, DataGridView16.RowCount - 1).Value = dtrDBSM2(5).ToString
                        DataGridView16.Item(5, DataGridView16.RowCount - 1).Value = dtrDBSM2(6).ToString
                    Next

                    ' Closed before the DG line-reference count executes.
                    dtrDBSM2.Close()
                End If

                'Dati beni servizi DG
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDG As MySqlCommand
                Dim dtrDBDG As MySqlDataReader

                ' Needs a name different from the DatiGeneraliDG variables because all sections
                ' share one loop body.
                Dim intNumRigheDG As Integer

                objCommandDBDG = New MySqlCommand(strSQL, objConnection)

                dtrDBDG = objCommandDBDG.ExecuteReader()
                dtrDBDG.Read()
                ' The count of DG reference rows that bounds the DataGridView18 loop.
                intNumRigheDG = dtrDBDG(0)
                dtrDBDG.Close()

                ' With no rows, DataGridView18 gets nothing from this body.
                If intNumRigheDG > 0 Then
                    ' Indexes 2 to 7 go to grid columns 1 to 6.
                    strSQL = "SELECT ID,IDFattura, IDFatt, IDLinea, Tipo, RifTesto, RifNumero, RifData FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDG2 As MySqlCommand
                    Dim dtrDBDG2 As MySqlDataReader

                    objCommandDBDG2 = New MySqlCommand(strSQL, objConnection)

                    ' Opened only after the count reader was closed, as in every section.
                    dtrDBDG2 = objCommandDBDG2.ExecuteReader()


                    For sc = 0 To intNumRigheDG - 1
                        ' Advances once per counted DG row.
                        dtrDBDG2.Read()

                        DataGridView18.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView18 after the add.
                        DataGridView18.Item(0, DataGridView18.RowCount - 1).Value = DataGridView18.RowCount - 1
                        DataGridView18.Item(1, DataGridView18.RowCount - 1).Value = dtrDBDG2(2).ToString
                        ' IDLinea (index 3) lands in column 2, as in the CA and line-level SM
                        ' grids.
                        DataGridView18.Item(2, DataGridView18.RowCount - 1).Value = dtrDBDG2(3).ToString
                        DataGridView18.Item(3, DataGridView18.RowCount - 1).Value = dtrDBDG2(4).ToString
                        DataGridView18.Item(4, DataGridView18.RowCount - 1).Value = dtrDBDG2(5).ToString
                        DataGridView18.Item(5, DataGridView18.RowCount - 1).Value = dtrDBDG2(6).ToString
                        DataGridView18.Item(6, DataGridView18.RowCount - 1).Value = dtrDBDG2(7).ToString
                    Next

                    ' Closed before the OA count query.
                    dtrDBDG2.Close()
                End If

                'OA
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBA As MySqlCommand
                Dim dtrDBA As MySqlDataReader
                Dim intNumRigheA As Integer
                objCommandDBA = New MySqlCommand(strSQL, objConnection)

                dtrDBA = objCommandDBA.ExecuteReader()
                dtrDBA.Read()
                ' The OA count bounds the DataGridView7 loop.
                intNumRigheA = dtrDBA(0)
                dtrDBA.Close()

                ' With no OA rows for this body, DataGridView7 gets nothing from it.
                If intNumRigheA > 0 Then
                    ' The OA, DCO, DCE, DR and DFC tables share this nine-column layout. Each
                    ' fills its own grid (7, 8, 9, 10, 11) with the same index-to-column mapping,
                    ' so a layout change must be made in all five.
                    strSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBA2 As MySqlCommand
                    Dim dtrDBA2 As MySqlDataReader

                    objCommandDBA2 = New MySqlCommand(strSQL, objConnection)

                    ' The reader stays open for the whole loop, so nothing else is queried inside
                    ' it.
                    dtrDBA2 = objCommandDBA2.ExecuteReader()


                    For sc = 0 To intNumRigheA - 1
                        ' Advances once per counted OA row.
                        dtrDBA2.Read()

                        DataGridView7.Rows.Add(1)
                        ' Column 0 is a running position in DataGridView7, continuing across
                        ' bodies.
                        DataGridView7.Item(0, DataGridView7.RowCount - 1).Value = DataGridView7.RowCount - 1
                        ' Columns 1 to 7 get IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP and
                        ' CodCIG from indexes 2 to 8.
                        DataGridView7.Item(1, DataGridView7.RowCount - 1).Value = dtrDBA2(2).ToString
                        DataGridView7.Item(2, DataGridView7.RowCount - 1).Value = dtrDBA2(3).ToString
                        DataGridView7.Item(3, DataGridView7.RowCount - 1).Value = dtrDBA2(4).ToString
                        ' Data is stored through ToString, so the grid receives the reader value's
                        ' text form rather than a typed value.
                        DataGridView7.Item(4, DataGridView7.RowCount - 1).Value = dtrDBA2(5).ToString
                        DataGridView7.Item(5, DataGridView7.RowCount - 1).Value = dtrDBA2(6).ToString
                        DataGridView7.Item(6, DataGridView7.RowCount - 1).Value = dtrDBA2(7).ToString
                        DataGridView7.Item(7, DataGridView7.RowCount - 1).Value = dtrDBA2(8).ToString
                    Next

                    ' Closed before the DCO count query.
                    dtrDBA2.Close()
                End If

                'DCO
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBCO As MySqlCommand
                Dim dtrDBCO As MySqlDataReader
                Dim intNumRigheCO As Integer
                objCommandDBCO = New MySqlCommand(strSQL, objConnection)

                dtrDBCO = objCommandDBCO.ExecuteReader()
                dtrDBCO.Read()
                ' The DCO count bounds the DataGridView8 loop.
                intNumRigheCO = dtrDBCO(0)
                dtrDBCO.Close()

                ' With no DCO rows, DataGridView8 gets nothing from this body.
                If intNumRigheCO > 0 Then
                    ' Same nine-column list as OA, read from the DCO table.
                    strSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBCO2 As MySqlCommand
                    Dim dtrDBCO2 As MySqlDataReader

                    objCommandDBCO2 = New MySqlCommand(strSQL, objConnection)

                    dtrDBCO2 = objCommandDBCO2.ExecuteReader()


                    For sc = 0 To intNumRigheCO - 1
                        ' Advances once per counted DCO row.
                        dtrDBCO2.Read()

                        ' Appends one row to DataGridView8. Its index becomes column 0 on the next
                        ' line.
                        DataGridView8.Rows.Add(1)
                        DataGridView8.Item(0, DataGridView8.RowCount - 1).Value = DataGridView8.RowCount - 1
                        ' Indexes 2 to 8 go to columns 1 to 7, exactly as in DataGridView7.
                        DataGridView8.Item(1, DataGridView8.RowCount - 1).Value = dtrDBCO2(2).ToString
                        DataGridView8.Item(2, DataGridView8.RowCount - 1).Value = dtrDBCO2(3).ToString
                        DataGridView8.Item(3, DataGridView8.RowCount - 1).Value = dtrDBCO2(4).ToString
                        DataGridView8.Item(4, DataGridView8.RowCount - 1).Value = dtrDBCO2(5).ToString
                        DataGridView8.Item(5, DataGridView8.RowCount - 1).Value = dtrDBCO2(6).ToString
                        DataGridView8.Item(6, DataGridView8.RowCount - 1).Value = dtrDBCO2(7).ToString
                        DataGridView8.Item(7, DataGridView8.RowCount - 1).Value = dtrDBCO2(8).ToString
                    Next

                    ' Closed before the DCE count query.
                    dtrDBCO2.Close()
                End If

                'DCE
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBCE As MySqlCommand
                Dim dtrDBCE As MySqlDataReader
                Dim intNumRigheCE As Integer
                objCommandDBCE = New MySqlCommand(strSQL, objConnection)

                dtrDBCE = objCommandDBCE.ExecuteReader()
                dtrDBCE.Read()
                ' The DCE count bounds the DataGridView9 loop.
                intNumRigheCE = dtrDBCE(0)
                dtrDBCE.Close()

                ' With no DCE rows, DataGridView9 gets nothing from this body.
                If intNumRigheCE > 0 Then
                    ' Same nine-column list as OA and DCO, read from the DCE table.
                    strSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBCE2 As MySqlCommand
                    Dim dtrDBCE2 As MySqlDataReader

                    objCommandDBCE2 = New MySqlCommand(strSQL, objConnection)

                    dtrDBCE2 = objCommandDBCE2.ExecuteReader()


                    For sc = 0 To intNumRigheCE - 1
                        ' Advances once per counted DCE row.
                        dtrDBCE2.Read()

                        ' Appends one row to DataGridView9, numbered in column 0 by its position.
                        DataGridView9.Rows.Add(1)
                        DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = DataGridView9.RowCount - 1
                        ' Indexes 2 to 8 go to columns 1 to 7, the shared layout.
                        DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = dtrDBCE2(2).ToString
                        DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = dtrDBCE2(3).ToString
                        DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = dtrDBCE2(4).ToString
                        DataGridView9.Item(4, DataGridView9.RowCount - 1).Value = dtrDBCE2(5).ToString
                        DataGridView9.Item(5, DataGridView9.RowCount - 1).Value = dtrDBCE2(6).ToString
                        DataGridView9.Item(6, DataGridView9.RowCount - 1).Value = dtrDBCE2(7).ToString
                        DataGridView9.Item(7, DataGridView9.RowCount - 1).Value = dtrDBCE2(8).ToString
                    Next

                    ' Closed before the DR count query.
                    dtrDBCE2.Close()
                End If

                'DR
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDR As MySqlCommand
                Dim dtrDBDR As MySqlDataReader
                Dim intNumRigheDR As Integer
                objCommandDBDR = New MySqlCommand(strSQL, objConnection)

                dtrDBDR = objCommandDBDR.ExecuteReader()
                dtrDBDR.Read()
                ' The DR count bounds the DataGridView10 loop.
                intNumRigheDR = dtrDBDR(0)
                dtrDBDR.Close()

                ' With no DR rows, DataGridView10 gets nothing from this body.
                If intNumRigheDR > 0 Then
                    ' Same nine-column list again, read from the DR table.
                    strSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDR2 As MySqlCommand
                    Dim dtrDBDR2 As MySqlDataReader

                    objCommandDBDR2 = New MySqlCommand(strSQL, objConnection)

                    dtrDBDR2 = objCommandDBDR2.ExecuteReader()


                    For sc = 0 To intNumRigheDR - 1
                        ' Advances once per counted DR row.
                        dtrDBDR2.Read()

                        ' Appends one row to DataGridView10, numbered in column 0 by its position.
                        DataGridView10.Rows.Add(1)
                        DataGridView10.Item(0, DataGridView10.RowCount - 1).Value = DataGridView10.RowCount - 1
                        ' Indexes 2 to 8 go to columns 1 to 7.
                        DataGridView10.Item(1, DataGridView10.RowCount - 1).Value = dtrDBDR2(2).ToString
                        DataGridView10.Item(2, DataGridView10.RowCount - 1).Value = dtrDBDR2(3).ToString
                        DataGridView10.Item(3, DataGridView10.RowCount - 1).Value = dtrDBDR2(4).ToString
                        DataGridView10.Item(4, DataGridView10.RowCount - 1).Value = dtrDBDR2(5).ToString
                        DataGridView10.Item(5, DataGridView10.RowCount - 1).Value = dtrDBDR2(6).ToString
                        DataGridView10.Item(6, DataGridView10.RowCount - 1).Value = dtrDBDR2(7).ToString
                        DataGridView10.Item(7, DataGridView10.RowCount - 1).Value = dtrDBDR2(8).ToString
                    Next

                    ' Closed before the DFC count query.
                    dtrDBDR2.Close()
                End If

                'DFC
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDFC As MySqlCommand
                Dim dtrDBDFC As MySqlDataReader
                Dim intNumRigheDFC As Integer
                objCommandDBDFC = New MySqlCommand(strSQL, objConnection)

                dtrDBDFC = objCommandDBDFC.ExecuteReader()
                dtrDBDFC.Read()
                ' The DFC count bounds the DataGridView11 loop.
                intNumRigheDFC = dtrDBDFC(0)
                dtrDBDFC.Close()

                ' With no DFC rows, DataGridView11 gets nothing from this body.
                If intNumRigheDFC > 0 Then
                    ' The last of the five tables with the shared nine-column layout.
                    strSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDFC2 As MySqlCommand
                    Dim dtrDBDFC2 As MySqlDataReader

                    objCommandDBDFC2 = New MySqlCommand(strSQL, objConnection)

                    dtrDBDFC2 = objCommandDBDFC2.ExecuteReader()


                    For sc = 0 To intNumRigheDFC - 1
                        ' Advances once per counted DFC row.
                        dtrDBDFC2.Read()

                        ' Appends one row to DataGridView11, numbered in column 0 by its position.
                        DataGridView11.Rows.Add(1)
                        DataGridView11.Item(0, DataGridView11.RowCount - 1).Value = DataGridView11.RowCount - 1
                        ' Indexes 2 to 8 go to columns 1 to 7, the same mapping as the four grids
                        ' before it.
                        DataGridView11.Item(1, DataGridView11.RowCount - 1).Value = dtrDBDFC2(2).ToString
                        DataGridView11.Item(2, DataGridView11.RowCount - 1).Value = dtrDBDFC2(3).ToString
                        DataGridView11.Item(3, DataGridView11.RowCount - 1).Value = dtrDBDFC2(4).ToString
                        DataGridView11.Item(4, DataGridView11.RowCount - 1).Value = dtrDBDFC2(5).ToString
                        DataGridView11.Item(5, DataGridView11.RowCount - 1).Value = dtrDBDFC2(6).ToString
                        DataGridView11.Item(6, DataGridView11.RowCount - 1).Value = dtrDBDFC2(7).ToString
                        DataGridView11.Item(7, DataGridView11.RowCount - 1).Value = dtrDBDFC2(8).ToString
                    Next

                    ' Closed before the DSAL count query.
                    dtrDBDFC2.Close()
                End If

                'DSAL
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDSAL As MySqlCommand
                Dim dtrDSAL As MySqlDataReader
                Dim intNumDSAL As Integer
                objCommandDSAL = New MySqlCommand(strSQL, objConnection)

                dtrDSAL = objCommandDSAL.ExecuteReader()
                dtrDSAL.Read()
                ' The DSAL count bounds the DataGridView12 loop.
                intNumDSAL = dtrDSAL(0)
                dtrDSAL.Close()

                ' With no DSAL rows, DataGridView12 gets nothing from this body.
                If intNumDSAL > 0 Then
                    ' Only IDFatt and RiferimentoFase are loaded, into columns 1 and 2.
                    strSQL = "SELECT ID,IDFattura, IDFatt, RiferimentoFase FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDSAL2 As MySqlCommand
                    Dim dtrDSAL2 As MySqlDataReader

                    objCommandDSAL2 = New MySqlCommand(strSQL, objConnection)

                    ' Stays open across the loop and is closed after it.
                    dtrDSAL2 = objCommandDSAL2.ExecuteReader()


                    For sc = 0 To intNumDSAL - 1
                        ' Advances once per counted DSAL row.
                        dtrDSAL2.Read()

                        DataGridView12.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView12, continuing across
                        ' bodies.
                        DataGridView12.Item(0, DataGridView12.RowCount - 1).Value = DataGridView12.RowCount - 1
                        DataGridView12.Item(1, DataGridView12.RowCount - 1).Value = dtrDSAL2(2).ToString
                        DataGridView12.Item(2, DataGridView12.RowCount - 1).Value = dtrDSAL2(3).ToString
                    Next

                    ' Closed before the DV count query.
                    dtrDSAL2.Close()
                End If


                'DV
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDV As MySqlCommand
                Dim dtrDBDV As MySqlDataReader
                Dim intNumRigheDV As Integer
                objCommandDBDV = New MySqlCommand(strSQL, objConnection)

                dtrDBDV = objCommandDBDV.ExecuteReader()
                dtrDBDV.Read()
                ' The DV count bounds the DataGridView19 loop.
                intNumRigheDV = dtrDBDV(0)
                dtrDBDV.Close()

                ' With no DV rows, DataGridView19 gets nothing from this body.
                If intNumRigheDV > 0 Then
                    ' Data and TotPercorso go to columns 2 and 3, with IDFatt in column 1.
                    strSQL = "SELECT ID,IDFattura, IDFatt, Data, TotPercorso FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDV2 As MySqlCommand
                    Dim dtrDBDV2 As MySqlDataReader

                    objCommandDBDV2 = New MySqlCommand(strSQL, objConnection)

                    ' Opened after the count reader was closed, as the single-reader rule
                    ' requires.
                    dtrDBDV2 = objCommandDBDV2.ExecuteReader()


                    For sc = 0 To intNumRigheDV - 1
                        ' Advances once per counted DV row.
                        dtrDBDV2.Read()

                        DataGridView19.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView19.
                        DataGridView19.Item(0, DataGridView19.RowCount - 1).Value = DataGridView19.RowCount - 1
                        DataGridView19.Item(1, DataGridView19.RowCount - 1).Value = dtrDBDV2(2).ToString
                        DataGridView19.Item(2, DataGridView19.RowCount - 1).Value = dtrDBDV2(3).ToString
                        DataGridView19.Item(3, DataGridView19.RowCount - 1).Value = dtrDBDV2(4).ToString
                    Next

                    ' Closed before the DDT count query.
                    dtrDBDV2.Close()
                End If


                'DDT DDT
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDDT WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDDTDDT As MySqlCommand
                Dim dtrDBDDTDDT As MySqlDataReader
                Dim intNumRigheDDTDDT As Integer
                objCommandDBDDTDDT = New MySqlCommand(strSQL, objConnection)

                dtrDBDDTDDT = objCommandDBDDTDDT.ExecuteReader()
                dtrDBDDTDDT.Read()
                ' The DDT count bounds the DataGridView13 loop.
                intNumRigheDDTDDT = dtrDBDDTDDT(0)
                dtrDBDDTDDT.Close()

                ' With no DDT rows, DataGridView13 gets nothing from this body.
                If intNumRigheDDTDDT > 0 Then
                    ' DDTID (index 3) goes to grid column 2 and RifNumLinea (index 6) to column 5.
                    strSQL = "SELECT ID,IDFattura, IDFatt, DDTID , NumDDT, Data, RifNumLinea FROM FattureElettronicheCorpoSalvaDatiDDTDDT WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDDTDDT2 As MySqlCommand
                    Dim dtrDBDDTDDT2 As MySqlDataReader

                    objCommandDBDDTDDT2 = New MySqlCommand(strSQL, objConnection)

                    ' Stays open through the loop and is closed after it.
                    dtrDBDDTDDT2 = objCommandDBDDTDDT2.ExecuteReader()


                    For sc = 0 To intNumRigheDDTDDT - 1
                        ' Advances once per counted DDT row.
                        dtrDBDDTDDT2.Read()

                        DataGridView13.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView13.
                        DataGridView13.Item(0, DataGridView13.RowCount - 1).Value = DataGridView13.RowCount - 1
                        ' IDFatt goes to column 1, DDTID to column 2, then NumDDT and Data to
                        ' columns 3 and 4.
                        DataGridView13.Item(1, DataGridView13.RowCount - 1).Value = dtrDBDDTDDT2(2).ToString
                        DataGridView13.Item(2, DataGridView13.RowCount - 1).Value = dtrDBDDTDDT2(3).ToString
                        DataGridView13.Item(3, DataGridView13.RowCount - 1).Value = dtrDBDDTDDT2(4).ToString
                        DataGridView13.Item(4, DataGridView13.RowCount - 1).Value = dtrDBDDTDDT2(5).ToString
                        DataGridView13.Item(5, DataGridView13.RowCount - 1).Value = dtrDBDDTDDT2(6).ToString
                    Next

                    ' Closed before the transport (DT) count query.
                    dtrDBDDTDDT2.Close()
                End If


                'DDT DT
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDT WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDDTDT As MySqlCommand
                Dim dtrDBDDTDT As MySqlDataReader
                Dim intNumRigheDDTDT As Integer
                objCommandDBDDTDT = New MySqlCommand(strSQL, objConnection)

                dtrDBDDTDT = objCommandDBDDTDT.ExecuteReader()
                dtrDBDDTDT.Read()
                ' The DT count bounds the DataGridView14 loop.
                intNumRigheDDTDT = dtrDBDDTDT(0)
                dtrDBDDTDT.Close()

                ' With no DT rows, DataGridView14 gets nothing from this body.
                If intNumRigheDDTDT > 0 Then

                    ' This SELECT lists 30 columns, indexes 0 to 29. The loop maps indexes 2 to 29
                    ' onto grid columns 1 to 28, so the list and the loop must stay the same
                    ' length.
                    strSQL = "SELECT ID,IDFattura, IDFatt,IDDDT,"
                    ' Each fragment ends with a comma except the last, so the pieces join into one
                    ' list running from ID to DataOraConsegna.
                    strSQL = strSQL & "IDPaese , IDCodice, CodiceFiscale ,"
                    strSQL = strSQL & "Denominazione , Nome, Cognome,"
                    strSQL = strSQL & "Titolo , CodEORI , NumLicenzaGuida,"
                    strSQL = strSQL & "MezzoTrasporto , CausaleTrasporto , Numcolli ,"
                    strSQL = strSQL & "Descriz , PesoUM , PesoLordo ,"
                    strSQL = strSQL & "PesoNetto , DataOraRitiro, DataInizioTrasporto,"
                    strSQL = strSQL & "Resa , Indirizzo, Civico ,"
                    strSQL = strSQL & "CAP , Comune , Provincia,"
                    ' The last fragment adds FROM and the IDFattura filter from intProgressivo.
                    strSQL = strSQL & "Nazione, DataOraConsegna FROM FattureElettronicheCorpoSalvaDatiDDTDT WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDDTDT2 As MySqlCommand
                    Dim dtrDBDDTDT2 As MySqlDataReader

                    objCommandDBDDTDT2 = New MySqlCommand(strSQL, objConnection)

                    ' Stays open through the whole 28-cell copy loop and is closed after it.
                    dtrDBDDTDT2 = objCommandDBDDTDT2.ExecuteReader()


                    For sc = 0 To intNumRigheDDTDT - 1
                        ' Advances once per counted DT row.
                        dtrDBDDTDT2.Read()

                        ' Appends one row to DataGridView14. All the cell writes below target it
                        ' through RowCount - 1.
                        DataGridView14.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView14, continuing across
                        ' bodies.
                        DataGridView14.Item(0, DataGridView14.RowCount - 1).Value = DataGridView14.RowCount - 1
                        ' From here, reader index k goes to column k - 1. For example
                        ' CausaleTrasporto at index 14 lands in column 13, and DataOraConsegna at
                        ' index 29 in column 28.
                        DataGridView14.Item(1, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(2).ToString
                        DataGridView14.Item(2, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(3).ToString
                        DataGridView14.Item(3, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(4).ToString
                        DataGridView14.Item(4, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(5).ToString
                        DataGridView14.Item(5, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(6).ToString
                        DataGridView14.Item(6, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(7).ToString
                        DataGridView14.Item(7, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(8).ToString
                        DataGridView14.Item(8, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(9).ToString
                        DataGridView14.Item(9, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(10).ToString
                        DataGridView14.Item(10, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(11).ToString
                        DataGridView14.Item(11, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(12).ToString
                        DataGridView14.Item(12, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(13).ToString
                        DataGridView14.Item(13, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(14).ToString
                        DataGridView14.Item(14, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(15).ToString
                        DataGridView14.Item(15, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(16).ToString
                        DataGridView14.Item(16, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(17).ToString
                        DataGridView14.Item(17, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(18).ToString
                        DataGridView14.Item(18, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(19).ToString
                        DataGridView14.Item(19, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(20).ToString
                        DataGridView14.Item(20, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(21).ToString
                        DataGridView14.Item(21, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(22).ToString
                        DataGridView14.Item(22, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(23).ToString
                        DataGridView14.Item(23, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(24).ToString
                        DataGridView14.Item(24, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(25).ToString
                        DataGridView14.Item(25, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(26).ToString
                        DataGridView14.Item(26, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(27).ToString
                        DataGridView14.Item(27, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(28).ToString
                        DataGridView14.Item(28, DataGridView14.RowCount - 1).Value = dtrDBDDTDT2(29).ToString
                    Next

                    ' Closed before the FP count query.
                    dtrDBDDTDT2.Close()
                End If

                'DDT FP
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTFP WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDDTFP As MySqlCommand
                Dim dtrDBDDTFP As MySqlDataReader
                Dim intNumRigheDDTFP As Integer
                objCommandDBDDTFP = New MySqlCommand(strSQL, objConnection)

                dtrDBDDTFP = objCommandDBDDTFP.ExecuteReader()
                dtrDBDDTFP.Read()
                ' The FP count bounds the DataGridView15 loop.
                intNumRigheDDTFP = dtrDBDDTFP(0)
                dtrDBDDTFP.Close()

                ' With no FP rows, DataGridView15 gets nothing from this body.
                If intNumRigheDDTFP > 0 Then
                    ' Numero and Data go to columns 2 and 3.
                    strSQL = "SELECT ID,IDFattura,IDFatt,Numero,Data FROM FattureElettronicheCorpoSalvaDatiDDTFP WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDDTFP2 As MySqlCommand
                    Dim dtrDBDDTFP2 As MySqlDataReader

                    objCommandDBDDTFP2 = New MySqlCommand(strSQL, objConnection)

                    ' Opened after the count reader was closed.
                    dtrDBDDTFP2 = objCommandDBDDTFP2.ExecuteReader()

                    For sc = 0 To intNumRigheDDTFP - 1
                        ' Advances once per counted FP row.
                        dtrDBDDTFP2.Read()

                        DataGridView15.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView15. IDFatt follows in
                        ' column 1.
                        DataGridView15.Item(0, DataGridView15.RowCount - 1).Value = DataGridView15.RowCount - 1
                        DataGridView15.Item(1, DataGridView15.RowCount - 1).Value = dtrDBDDTFP2(2).ToString
                        DataGridView15.Item(2, DataGridView15.RowCount - 1).Value = dtrDBDDTFP2(3).ToString
                        DataGridView15.Item(3, DataGridView15.RowCount - 1).Value = dtrDBDDTFP2(4).ToString
                    Next

                    ' Closed before the payment count query.
                    dtrDBDDTFP2.Close()
                End If

                'Dati pagamento
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiPagamento WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBDP As MySqlCommand
                Dim dtrDBDP As MySqlDataReader
                Dim intNumRigheDP As Integer
                objCommandDBDP = New MySqlCommand(strSQL, objConnection)

                dtrDBDP = objCommandDBDP.ExecuteReader()
                dtrDBDP.Read()
                ' The payment count bounds the DataGridView21 loop.
                intNumRigheDP = dtrDBDP(0)
                dtrDBDP.Close()

                ' With no payment rows, DataGridView21 gets nothing from this body.
                If intNumRigheDP > 0 Then

                    ' This SELECT has 25 columns, indexes 0 to 24. Indexes 2 to 24 map one-to-one
                    ' onto grid columns 1 to 23. The column names are read as written in the
                    ' table.
                    strSQL = "SELECT ID,IDFattura, IDFatt, CondizioniPagamento,"
                    strSQL = strSQL & "Beneficiario, ModalitaPagamento, DataRifTerminiPagamento,"
                    strSQL = strSQL & "GiorniTerminiPagamento, DataScadenzaPagamento, OmportoPagamento,"
                    strSQL = strSQL & "CodUfficioPostale, CognomeQuietanza, NomeQuietanza,"
                    strSQL = strSQL & "CFQuietanza, TitoloQuietanza, IstitutoFinanziario,"
                    strSQL = strSQL & "IBAN, ABI, CAB,"
                    strSQL = strSQL & "BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato,"
                    ' The last fragment adds FROM and the IDFattura filter from intProgressivo.
                    strSQL = strSQL & "PenalitaPagamentoRitardato, DataDecorrenzaPenale, CodicePagamento FROM FattureElettronicheCorpoSalvaDatiPagamento WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBDP2 As MySqlCommand
                    Dim dtrDBDP2 As MySqlDataReader

                    objCommandDBDP2 = New MySqlCommand(strSQL, objConnection)

                    ' Stays open through the copy loop and is closed after it.
                    dtrDBDP2 = objCommandDBDP2.ExecuteReader()


                    For sc = 0 To intNumRigheDP - 1
                        ' Advances once per counted payment row.
                        dtrDBDP2.Read()

                        ' Appends one row to DataGridView21, the target of every cell write below.
                        DataGridView21.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView21, continuing across
                        ' bodies.
                        DataGridView21.Item(0, DataGridView21.RowCount - 1).Value = DataGridView21.RowCount - 1
                        ' Reader index k goes to column k - 1. For example IBAN at index 16 lands
                        ' in column 15, and CodicePagamento at index 24 in column 23.
                        DataGridView21.Item(1, DataGridView21.RowCount - 1).Value = dtrDBDP2(2).ToString
                        DataGridView21.Item(2, DataGridView21.RowCount - 1).Value = dtrDBDP2(3).ToString
                        DataGridView21.Item(3, DataGridView21.RowCount - 1).Value = dtrDBDP2(4).ToString
                        DataGridView21.Item(4, DataGridView21.RowCount - 1).Value = dtrDBDP2(5).ToString
                        DataGridView21.Item(5, DataGridView21.RowCount - 1).Value = dtrDBDP2(6).ToString
                        DataGridView21.Item(6, DataGridView21.RowCount - 1).Value = dtrDBDP2(7).ToString
                        DataGridView21.Item(7, DataGridView21.RowCount - 1).Value = dtrDBDP2(8).ToString
                        DataGridView21.Item(8, DataGridView21.RowCount - 1).Value = dtrDBDP2(9).ToString
                        DataGridView21.Item(9, DataGridView21.RowCount - 1).Value = dtrDBDP2(10).ToString
                        DataGridView21.Item(10, DataGridView21.RowCount - 1).Value = dtrDBDP2(11).ToString
                        DataGridView21.Item(11, DataGridView21.RowCount - 1).Value = dtrDBDP2(12).ToString
                        DataGridView21.Item(12, DataGridView21.RowCount - 1).Value = dtrDBDP2(13).ToString
                        DataGridView21.Item(13, DataGridView21.RowCount - 1).Value = dtrDBDP2(14).ToString
                        DataGridView21.Item(14, DataGridView21.RowCount - 1).Value = dtrDBDP2(15).ToString
                        DataGridView21.Item(15, DataGridView21.RowCount - 1).Value = dtrDBDP2(16).ToString
                        DataGridView21.Item(16, DataGridView21.RowCount - 1).Value = dtrDBDP2(17).ToString
                        DataGridView21.Item(17, DataGridView21.RowCount - 1).Value = dtrDBDP2(18).ToString
                        DataGridView21.Item(18, DataGridView21.RowCount - 1).Value = dtrDBDP2(19).ToString
                        DataGridView21.Item(19, DataGridView21.RowCount - 1).Value = dtrDBDP2(20).ToString
                        DataGridView21.Item(20, DataGridView21.RowCount - 1).Value = dtrDBDP2(21).ToString
                        DataGridView21.Item(21, DataGridView21.RowCount - 1).Value = dtrDBDP2(22).ToString
                        DataGridView21.Item(22, DataGridView21.RowCount - 1).Value = dtrDBDP2(23).ToString
                        DataGridView21.Item(23, DataGridView21.RowCount - 1).Value = dtrDBDP2(24).ToString
                    Next

                    ' Closed before the attachments count query.
                    dtrDBDP2.Close()

                End If

                'Dati allegati
                strSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaAllegati WHERE IDFattura=" & intProgressivo & ""

                Dim objCommandDBA3 As MySqlCommand
                Dim dtrDBA3 As MySqlDataReader
                Dim intNumRigheA3 As Integer
                objCommandDBA3 = New MySqlCommand(strSQL, objConnection)

                dtrDBA3 = objCommandDBA3.ExecuteReader()
                dtrDBA3.Read()
                ' The attachment count bounds the DataGridView22 loop.
                intNumRigheA3 = dtrDBA3(0)
                dtrDBA3.Close()

                ' With no attachments, DataGridView22 gets nothing from this body.
                If intNumRigheA3 > 0 Then
                    ' Allegato (index 3) is put into the grid through ToString like every other
                    ' column. The grid therefore holds its text form, not the raw stored value.
                    strSQL = "SELECT ID,IDFattura , IDFatt , Allegato,"
                    ' The pieces join into an eight-column list, indexes 0 to 7, ending with
                    ' DescrizioneAllegato.
                    strSQL = strSQL & "NomeAllegato , AlgoritmoDiCompressione , FormatoAllegato,"
                    strSQL = strSQL & "DescrizioneAllegato FROM FattureElettronicheCorpoSalvaAllegati WHERE IDFattura=" & intProgressivo & ""

                    Dim objCommandDBA4 As MySqlCommand
                    Dim dtrDBA4 As MySqlDataReader

                    objCommandDBA4 = New MySqlCommand(strSQL, objConnection)

                    ' Stays open through the loop. It is the last MySqlDataReader opened for this
                    ' body.
                    dtrDBA4 = objCommandDBA4.ExecuteReader()


                    For sc = 0 To intNumRigheA3 - 1
                        ' Advances once per counted attachment row.
                        dtrDBA4.Read()

                        ' Appends one row to DataGridView22. All cell writes below target it
                        ' through RowCount - 1.
                        DataGridView22.Rows.Add(1)
                        ' Column 0 is the row's position in DataGridView22, continuing across
                        ' bodies.
                        DataGridView22.Item(0, DataGridView22.RowCount - 1).Value = DataGridView22.RowCount - 1
                        ' Indexes 2 to 7 go to columns 1 to 6: IDFatt, Allegato, NomeAllegato,
                        ' AlgoritmoDiCompressione, FormatoAllegato and DescrizioneAllegato.
                        DataGridView22.Item(1, DataGridView22.RowCount - 1).Value = dtrDBA4(2).ToString
                        DataGridView22.Item(2, DataGridView22.RowCount - 1).Value = dtrDBA4(3).ToString
                        DataGridView22.Item(3, DataGridView22.RowCount - 1).Value = dtrDBA4(4).ToString
                        DataGridView22.Item(4, DataGridView22.RowCount - 1).Value = dtrDBA4(5).ToString
                        DataGridView22.Item(5, DataGridView22.RowCount - 1).Value = dtrDBA4(6).ToString
                        ' DescrizioneAllegato, index 7, goes to column 6, the last cell of the
                        ' row.
                        DataGridView22.Item(6, DataGridView22.RowCount - 1).Value = dtrDBA4(7).ToString
                    Next

                    ' Each child reader is closed before the next count query runs on the same
                    ' connection.
                    dtrDBA4.Close()

                End If

            Next


            ' The outer reader, over the bodies already read, is closed after every body has been
            ' processed. The inner readers are each closed before the next query starts.
            dtrCommandDB.Close()

        End If


    End Sub

End Class
