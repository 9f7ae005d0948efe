' Loads every saved section of one document from MySQL into this form, where the document is
' chosen by the number in the current row of DataGridView20. CaricaDatiDocumento copies the
' FattureElettroniche rows that have that DOC value. It fills the header controls from the first
' row's DT, CP, RF, CC and TI tables, then appends each row's body sections to separate grids.
' Later queries filter on the row's ID as IDFattura, and each body grid keeps IDFatt in column 1
' to tie child rows to DataGridView1. All commands share objConnection, one reader at a time; the
' connection stays open on success and is closed when the loop fails.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.IO.Compression


Partial Public Class zFatturePA
    Inherits Form

    ''' <summary>
    ''' Needs a current row in DataGridView20 whose first cell converts to Integer, and an existing
    ''' objConnection; both are used before any query runs. The method only adds to the form: grid
    ''' rows are appended after whatever the grids already hold, and header controls change only
    ''' when at least one invoice row is found. With three invoice rows for the document, the header
    ''' comes from the first row and DataGridView1 gains three rows, one per invoice.
    ''' </summary>
    Private Sub CaricaDatiDocumento()
        ' Used only for the invoice count and the invoice select; every later query has its own
        ' command and reader variables, declared inside the loop body.
        Dim objCmd As MySqlCommand

        ' Each query's first line assigns rather than appends, which drops the previous query's
        ' text; multi-line selects are then built by appending pieces to it.
        Dim sSQL As String
        Dim MyDataSet As MySqlDataReader
        Dim Vettore As Integer
        ' Holds column 0 of the invoice row being processed. Every query after the invoice select
        ' filters on it as IDFattura, so it must be set before any section of that row runs.
        Dim IDrigaIntestazioneFatture As Integer = 0
        ' A once-only switch: it is 0 until the header sections have been loaded from the first
        ' invoice row, then 1, so later rows go straight to the body sections.
        Dim RigaOdierna As Integer = 0
        ' The number of invoice rows for the document. It bounds the main loop and decides whether
        ' TextBox2 and TextBox172 are filled.
        Dim Conteggio As Integer = 0

        ' Read before the connection is touched. CurrentRow is Nothing when DataGridView20 has no
        ' current cell, and the cell value is converted implicitly to Integer, so text that is not
        ' a number fails here, outside the Try.
        Dim NumeroDoc As Integer = DataGridView20.Item(0, DataGridView20.CurrentRow.Index).Value

        ' Only a Closed connection is opened. The method closes it only when loading fails, so
        ' otherwise it stays open after the method returns.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        'FATTURA
        'Stoisce il numero delle fatture
        '************************************************************
        '************************************************************
        sSQL = "SELECT count(*) FROM FattureElettroniche WHERE DOC=" & NumeroDoc & ""
        ' NumeroDoc is an Integer, so the concatenated clause is plain digits: for document 42 it
        ' reads WHERE DOC=42.
        objCmd = New MySqlCommand(sSQL, objConnection)
        MyDataSet = objCmd.ExecuteReader
        ' count(*) without GROUP BY returns exactly one row, so a single Read is enough here.
        MyDataSet.Read()
        ' MySQL returns the count as a 64-bit value, and assigning it to the Integer Conteggio
        ' narrows it implicitly.
        Conteggio = MyDataSet.Item(0)
        ' MySqlConnection allows only one open reader at a time, so this reader must close before
        ' the next ExecuteReader. Every section below closes its reader before the next query for
        ' the same reason.
        MyDataSet.Close()
        '************************************************************
        '************************************************************

        If Conteggio > 0 Then
            ' Reached only when the count is above 0. With a zero count nothing else runs: no
            ' control or grid changes, and the connection is left open.
            sSQL = "SELECT * FROM FattureElettroniche WHERE DOC=" & NumeroDoc & ""
            objCmd = New MySqlCommand(sSQL, objConnection)
            MyDataSet = objCmd.ExecuteReader
            ' Copying the invoice rows into a DataTable lets their reader close before the loop.
            ' The loop needs to run many more commands on the same connection while it walks these
            ' rows.
            Dim TabFatture As New DataTable
            TabFatture.Load(MyDataSet)
            MyDataSet.Close()
            ' Only the loop is guarded. A failure in the count or invoice queries above propagates
            ' without the close in the Catch.
            Try

            ' This loop runs exactly Conteggio times and never checks what Read returns. The count
            ' query and this select must keep the same WHERE clause. If they disagree, a row
            ' that is not there is read and the call throws. Every count-then-read section
            ' below follows the same rule.
            For ContFatt = 0 To Conteggio - 1

                ' ContFatt starts at 0, so the invoice rows are visited in the order the select
                ' returned them.
                Dim RigaFattura As DataRow = TabFatture.Rows(ContFatt)
                ' Only a document with exactly one invoice row fills TextBox2 and TextBox172, from
                ' columns 12 and 13. With two or more rows, both boxes keep their previous text.
                If Conteggio = 1 Then
                    TextBox2.Text = RigaFattura.Item(12).ToString
                    TextBox172.Text = RigaFattura.Item(13).ToString
                End If

                ' CType throws on a NULL or non-numeric ID; the Catch then closes the connection
                ' and rethrows.
                IDrigaIntestazioneFatture = CType(RigaFattura.Item(0), Integer)

                ' True only on the first pass, so the header controls come from the first invoice
                ' row and later rows contribute body sections only. With Conteggio = 2, the header
                ' is read once and the body sections twice.
                If RigaOdierna = 0 Then

                    '***********************************************************************************************************************
                    '***********************************************************************************************************************
                    sSQL = "SELECT * FROM FattureElettronicheIntestazioneSalvaDT WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                    Dim objCmdDT As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSetDT As MySqlDataReader
                    MyDataSetDT = objCmdDT.ExecuteReader
                    ' The result of Read is not checked. With no DT row for this IDFattura, the
                    ' first Item call throws and the Catch closes the connection. When several
                    ' rows match, only the first is used. The CP, RF, CC, TI and general-data
                    ' sections below are read the same way.
                    MyDataSetDT.Read()

                    ' ToString turns a NULL column into an empty box, as in the other sections. The
                    ' table is read with SELECT *, so these indexes follow its column order.
                    ComboBox1.Text = MyDataSetDT.Item(2).ToString
                    TextBox3.Text = MyDataSetDT.Item(3).ToString
                    TextBox4.Text = MyDataSetDT.Item(4).ToString
                    TextBox5.Text = MyDataSetDT.Item(5).ToString
                    TextBox6.Text = MyDataSetDT.Item(6).ToString
                    TextBox7.Text = MyDataSetDT.Item(7).ToString
                    TextBox8.Text = MyDataSetDT.Item(8).ToString

                    ' Closed before the CP command executes, because the connection holds one
                    ' reader at a time.
                    MyDataSetDT.Close()
                    '************************************************************

                    '***********************************************************************************************************************
                    '***********************************************************************************************************************

                    'CEDENTE/PRESTATORE
                    '************************************************************
                    '************************************************************
                    sSQL = "SELECT ID,IDFattura,IDPaeseCP,IDCodiceCP,CodiceFiscaleCP,PGCP,DenominazioneCP,NomeCP,CognomeCP,TitoloCP,EoriCP,"
                    sSQL = sSQL & "AlboProf,ProvProf,NumProf,DataProf,RegFisc,"
                    sSQL = sSQL & "IndirizzoCP, CivicoCP, CAPCP, ComuneCP, ProvinciaCP, NazioneCP,"
                    sSQL = sSQL & "SO, IndirizzoSO, CivicoSO, CAPSO,"
                    sSQL = sSQL & "ComuneSO,ProvSO,REA,UfficioREA,NumREA,SpA,SApA,Srl,Capitale,SU,"
                    ' The explicit column list fixes the indexes used below, counting from ID = 0:
                    ' IDPaeseCP is 2, PGCP 5, RegFisc 15, SO 22, REA 28, SpA 31, SApA 32, Srl 33,
                    ' Capitale 34 and RifAmCP 40. Inserting or removing a name here shifts every
                    ' later index, so the Item numbers must move with it.
                    sSQL = sSQL & "SL,TelCP,FaxCP,MailCP,RifAmCP FROM FattureElettronicheIntestazioneSalvaCP WHERE IDFattura=" & IDrigaIntestazioneFatture & ""


                    Dim objCmdCP = New MySqlCommand(sSQL, objConnection)

                    Dim MyDataSetCP As MySqlDataReader

                    ' REA receives column 5, PGCP, and sets RadioButton1. The REA column itself,
                    ' index 28, goes into SA.
                    Dim REA As String

                    MyDataSetCP = objCmdCP.ExecuteReader

                    MyDataSetCP.Read()

                    ' Items 0 and 1, ID and IDFattura, are not shown; the display starts at index
                    ' 2.
                    ComboBox2.Text = MyDataSetCP.Item(2).ToString
                    TextBox11.Text = MyDataSetCP.Item(3).ToString
                    TextBox12.Text = MyDataSetCP.Item(4).ToString
                    REA = MyDataSetCP.Item(5).ToString
                    TextBox13.Text = MyDataSetCP.Item(6).ToString
                    TextBox14.Text = MyDataSetCP.Item(7).ToString
                    TextBox15.Text = MyDataSetCP.Item(8).ToString
                    TextBox16.Text = MyDataSetCP.Item(9).ToString
                    TextBox17.Text = MyDataSetCP.Item(10).ToString
                    TextBox18.Text = MyDataSetCP.Item(11).ToString

                    TextBox19.Text = MyDataSetCP.Item(12).ToString
                    TextBox20.Text = MyDataSetCP.Item(13).ToString
                    TextBox21.Text = MyDataSetCP.Item(14).ToString
                    ComboBox61.Text = MyDataSetCP.Item(15).ToString

                    TextBox23.Text = MyDataSetCP.Item(16).ToString
                    TextBox24.Text = MyDataSetCP.Item(17).ToString
                    TextBox25.Text = MyDataSetCP.Item(18).ToString
                    TextBox26.Text = MyDataSetCP.Item(19).ToString
                    TextBox27.Text = MyDataSetCP.Item(20).ToString
                    ComboBox3.Text = MyDataSetCP.Item(21).ToString

                    ' Each flag local takes the column at its index: SO gets SO (22), SA gets REA
                    ' (28), SL gets SpA (31), SU gets SApA (32) and SL2 gets Srl (33). The SU and
                    ' SL columns themselves, indexes 35 and 36, fill ComboBox4 and ComboBox5.
                    Dim SO As String
                    Dim SA As String
                    Dim SL As String
                    Dim SU As String
                    Dim SL2 As String

                    SO = MyDataSetCP.Item(22).ToString

                    TextBox28.Text = MyDataSetCP.Item(23).ToString
                    TextBox29.Text = MyDataSetCP.Item(24).ToString
                    TextBox30.Text = MyDataSetCP.Item(25).ToString
                    TextBox31.Text = MyDataSetCP.Item(26).ToString
                    TextBox32.Text = MyDataSetCP.Item(27).ToString

                    SA = MyDataSetCP.Item(28).ToString

                    TextBox34.Text = MyDataSetCP.Item(29).ToString
                    TextBox35.Text = MyDataSetCP.Item(30).ToString

                    SL = MyDataSetCP.Item(31).ToString

                    SU = MyDataSetCP.Item(32).ToString
                    SL2 = MyDataSetCP.Item(33).ToString

                    TextBox36.Text = MyDataSetCP.Item(34).ToString
                    ComboBox4.Text = MyDataSetCP.Item(35).ToString
                    ComboBox5.Text = MyDataSetCP.Item(36).ToString
                    TextBox37.Text = MyDataSetCP.Item(37).ToString
                    TextBox38.Text = MyDataSetCP.Item(38).ToString
                    TextBox39.Text = MyDataSetCP.Item(39).ToString
                    TextBox40.Text = MyDataSetCP.Item(40).ToString
                    ' The flags were copied into locals so the reader can close here; the check
                    ' boxes are set afterwards from the saved text.
                    MyDataSetCP.Close()


                    ' A control is checked only when its text is SI. A NULL, which ToString turns
                    ' into empty text, leaves it unchecked. The Else branch clears any check left
                    ' by an earlier load, so every flag control is reset on each header load.
                    If REA = "SI" Then
                        RadioButton1.Checked = True
                    Else
                        RadioButton1.Checked = False
                    End If

                    If SO = "SI" Then
                        CheckBox4.Checked = True
                    Else
                        CheckBox4.Checked = False
                    End If

                    If SA = "SI" Then
                        CheckBox5.Checked = True
                    Else
                        CheckBox5.Checked = False
                    End If

                    If SL = "SI" Then
                        CheckBox6.Checked = True
                    Else
                        CheckBox6.Checked = False
                    End If

                    If SU = "SI" Then
                        CheckBox7.Checked = True
                    Else
                        CheckBox7.Checked = False
                    End If

                    If SL2 = "SI" Then
                        CheckBox8.Checked = True
                    Else
                        CheckBox8.Checked = False
                    End If

                    '***********************************************************************************************************************
                    '***********************************************************************************************************************
                    sSQL = "SELECT  ID,IDFattura,RF,IDPaeseRF,IDCodiceRF,CodiceFiscaleRF"
                    ' RF at index 2 and PGRF at index 6 are kept as flags. Indexes 3 to 5 and 7 to
                    ' 11 go straight to ComboBox6 and TextBox43 through TextBox49.
                    sSQL = sSQL & ",PGRF,DenominazioneRF,NomeRF,CognomeRF,TitoloRF,EoriRF FROM FattureElettronicheIntestazioneSalvaRF WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmdRF As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSetRF As MySqlDataReader
                    MyDataSetRF = objCmdRF.ExecuteReader
                    MyDataSetRF.Read()

                    Dim RF As String
                    Dim RF2 As String

                    RF = MyDataSetRF.Item(2).ToString
                    ComboBox6.Text = MyDataSetRF.Item(3).ToString
                    TextBox43.Text = MyDataSetRF.Item(4).ToString
                    TextBox44.Text = MyDataSetRF.Item(5).ToString
                    RF2 = MyDataSetRF.Item(6).ToString   'Campo Persona Fisica
                    TextBox45.Text = MyDataSetRF.Item(7).ToString
                    TextBox46.Text = MyDataSetRF.Item(8).ToString
                    TextBox47.Text = MyDataSetRF.Item(9).ToString
                    TextBox48.Text = MyDataSetRF.Item(10).ToString
                    TextBox49.Text = MyDataSetRF.Item(11).ToString
                    MyDataSetRF.Close()

                    '************************************************************
                    '************************************************************

                    If RF2 = "SI" Then
                        ' RF2, taken from PGRF, drives RadioButton3. RF drives CheckBox1 below,
                        ' with the same SI rule as the CP flags.
                        RadioButton3.Checked = True
                    Else
                        RadioButton3.Checked = False
                    End If

                    If RF = "SI" Then
                        CheckBox1.Checked = True
                    Else
                        CheckBox1.Checked = False
                    End If

                    '************************************************************
                    '************************************************************
                    sSQL = "SELECT  ID,IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC"
                    ' PGCC at index 5 is this section's only flag and sets RadioButton5. The text
                    ' boxes fill in descending order: indexes 3 and 4 go to TextBox56 and
                    ' TextBox55, 6 to 10 go to TextBox54 down to TextBox50, and 11 to 15 go to
                    ' TextBox63 down to TextBox59.
                    sSQL = sSQL & ",PGCC,DenominazioneCC,NomeCC,CognomeCC,TitoloCC,EoriCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC FROM FattureElettronicheIntestazioneSalvaCC WHERE IDFattura=" & IDrigaIntestazioneFatture & ""


                    Dim objCmdCC As New MySqlCommand(sSQL, objConnection)

                    Dim MyDataSetCC As MySqlDataReader

                    Dim CC As String

                    MyDataSetCC = objCmdCC.ExecuteReader

                    MyDataSetCC.Read()
                    ComboBox7.Text = MyDataSetCC.Item(2).ToString
                    TextBox56.Text = MyDataSetCC.Item(3).ToString
                    TextBox55.Text = MyDataSetCC.Item(4).ToString


                    CC = MyDataSetCC.Item(5).ToString


                    TextBox54.Text = MyDataSetCC.Item(6).ToString
                    TextBox53.Text = MyDataSetCC.Item(7).ToString
                    TextBox52.Text = MyDataSetCC.Item(8).ToString
                    TextBox51.Text = MyDataSetCC.Item(9).ToString
                    TextBox50.Text = MyDataSetCC.Item(10).ToString
                    TextBox63.Text = MyDataSetCC.Item(11).ToString
                    TextBox62.Text = MyDataSetCC.Item(12).ToString
                    TextBox61.Text = MyDataSetCC.Item(13).ToString
                    TextBox60.Text = MyDataSetCC.Item(14).ToString
                    TextBox59.Text = MyDataSetCC.Item(15).ToString
                    ComboBox8.Text = MyDataSetCC.Item(16).ToString

                    MyDataSetCC.Close()
                    '************************************************************
                    '************************************************************

                    If CC = "SI" Then
                        ' Set after MyDataSetCC has closed, from the PGCC text saved in CC.
                        RadioButton5.Checked = True
                    Else
                        RadioButton5.Checked = False
                    End If

                    '************************************************************
                    '************************************************************
                    sSQL = "SELECT ID,IDFattura,TI,IDPaeseTI,IDCodiceTI,CodiceFiscaleTI"
                    ' TI at index 2 and PGTI at index 6 are held as flags. SoggettoEmittente,
                    ' index 12, fills ComboBox10. The rest fill ComboBox9 and TextBox70 down to
                    ' TextBox64.
                    sSQL = sSQL & ",PGTI,DenominazioneTI,NomeTI,CognomeTI,TitoloTI,EoriTI,SoggettoEmittente FROM FattureElettronicheIntestazioneSalvaTI WHERE IDFattura=" & IDrigaIntestazioneFatture & ""


                    Dim objCmdTI As New MySqlCommand(sSQL, objConnection)

                    Dim MyDataSetTI As MySqlDataReader

                    Dim TI As String
                    Dim TI2 As String

                    MyDataSetTI = objCmdTI.ExecuteReader
                    MyDataSetTI.Read()

                    TI = MyDataSetTI.Item(2).ToString  'campo cessionario
                    ComboBox9.Text = MyDataSetTI.Item(3).ToString
                    TextBox70.Text = MyDataSetTI.Item(4).ToString
                    TextBox69.Text = MyDataSetTI.Item(5).ToString
                    TI2 = MyDataSetTI.Item(6).ToString    'Persona fisica flag
                    TextBox68.Text = MyDataSetTI.Item(7).ToString
                    TextBox67.Text = MyDataSetTI.Item(8).ToString
                    TextBox66.Text = MyDataSetTI.Item(9).ToString
                    TextBox65.Text = MyDataSetTI.Item(10).ToString
                    TextBox64.Text = MyDataSetTI.Item(11).ToString
                    ComboBox10.Text = MyDataSetTI.Item(12).ToString


                    MyDataSetTI.Close()
                    '************************************************************
                    '************************************************************

                    If TI2 = "SI" Then
                        ' TI2, taken from PGTI, sets RadioButton7, and TI sets CheckBox3; each is
                        ' checked only on SI.
                        RadioButton7.Checked = True
                    Else
                        RadioButton7.Checked = False
                    End If

                    If TI = "SI" Then
                        CheckBox3.Checked = True
                    Else
                        CheckBox3.Checked = False
                    End If

                    ' Set only after all five header sections have loaded. If one of them throws,
                    ' the Catch rethrows, so the loop never reaches a second row with the switch
                    ' still at 0.
                    RigaOdierna = 1

                End If

                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                'TAB1 DATI GENERALI DEL DOCUMENTO
                '******************************************************************************
                '******************************************************************************

                'DATI GENERALI DOCUMENTO

                sSQL = "SELECT ID,IDFattura,IDFatt,"
                sSQL = sSQL & "TipoDocumento,Divisa,Data,Numero,"
                sSQL = sSQL & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,"
                sSQL = sSQL & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,"
                ' ID is at 0, IDFattura at 1 and IDFatt at 2, then TipoDocumento through Art73 at
                ' 3 to 16. Each invoice reads only the first matching row, and a missing row makes
                ' the Item calls throw.
                sSQL = sSQL & " Causale,Art73 FROM FattureElettronicheCorpoSalvaDatiGeneraliDG WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                Dim objCmd1 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet1 As MySqlDataReader

                MyDataSet1 = objCmd1.ExecuteReader
                MyDataSet1.Read()

                ' Rows.Add(1) appends one row, and every cell below is addressed at RowCount - 1,
                ' which must therefore be the row just added. From column 2 on, grid column k
                ' takes item k + 1, so column 12 gets item 13, ImportoTotDocumento.
                DataGridView1.Rows.Add(1)
                ' Column 0 keeps the table's own ID. The list grids below use column 0 for the
                ' row's grid position instead.
                DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(0).ToString
                DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(2).ToString  'RIFERIMENTO PADRE
                DataGridView1.Item(2, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(3).ToString
                DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(4).ToString
                DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(5).ToString
                DataGridView1.Item(5, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(6).ToString
                DataGridView1.Item(6, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(7).ToString
                DataGridView1.Item(7, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(8).ToString
                DataGridView1.Item(8, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(9).ToString
                DataGridView1.Item(9, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(10).ToString
                DataGridView1.Item(10, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(11).ToString
                DataGridView1.Item(11, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(12).ToString
                DataGridView1.Item(12, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(13).ToString
                DataGridView1.Item(13, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(14).ToString
                DataGridView1.Item(14, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(15).ToString
                DataGridView1.Item(15, DataGridView1.RowCount - 1).Value = MyDataSet1.Item(16).ToString

                ' Closed before Vettore is read and before the next count query, which needs the
                ' connection's single reader.
                MyDataSet1.Close()

                ' Reads back the IDFatt text just written to column 1 and converts it implicitly
                ' to Integer. Text that is not a number makes the conversion throw, and the Catch
                ' then closes the connection.
                Vettore = DataGridView1.Item(1, DataGridView1.RowCount - 1).Value

                'SCONTI/MAGGIORAZIONI
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliSM WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Every list section has this shape. A count query runs first. Only when the count
                ' is above 0 does a select with the same WHERE run, and its reader is stepped
                ' exactly count times, appending one grid row per step. Items 0 and 1, ID and
                ' IDFattura, are never shown. Because the loop runs once per invoice row, rows
                ' from every invoice land in the same grid, told apart only by IDFatt in column 1.
                Dim objCmd7 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet7 As MySqlDataReader
                MyDataSet7 = objCmd7.ExecuteReader
                MyDataSet7.Read()
                Dim Statino1 As Integer = MyDataSet7.Item(0)
                MyDataSet7.Close()
                ' A zero count skips the select, so no reader is opened; that is why each
                ' section's Close sits inside its If.
                If Statino1 > 0 Then ' controllo sconti/maggiorazioni  A

                    sSQL = "SELECT  ID,IDFattura, IDFatt,"
                    sSQL = sSQL & "Tipo, Percentuale,Importo FROM FattureElettronicheCorpoSalvaDatiGeneraliSM WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd8 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet8 As MySqlDataReader

                    MyDataSet8 = objCmd8.ExecuteReader

                    For contatore8 = 0 To Statino1 - 1

                        MyDataSet8.Read()
                        DataGridView6.Rows.Add(1)

                        ' Column 0 gets RowCount - 1, the same index used to address the row, so
                        ' it records the row's position in the grid rather than a database ID.
                        DataGridView6.Item(0, DataGridView6.RowCount - 1).Value = DataGridView6.RowCount - 1
                        DataGridView6.Item(1, DataGridView6.RowCount - 1).Value = MyDataSet8.Item(2).ToString 'Rif padre
                        DataGridView6.Item(2, DataGridView6.RowCount - 1).Value = MyDataSet8.Item(3).ToString
                        DataGridView6.Item(3, DataGridView6.RowCount - 1).Value = MyDataSet8.Item(4).ToString
                        DataGridView6.Item(4, DataGridView6.RowCount - 1).Value = MyDataSet8.Item(5).ToString
                    Next contatore8
                    MyDataSet8.Close()
                End If ' controllo sconti/maggiorazioni  A


                'CASSA PREVIDENZIALE
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliCP WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Items 2 to 10, IDFatt through RifAmministrazione, fill columns 1 to 9 of
                ' DataGridView5, with column k taking item k + 1.
                Dim objCmd9 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet9 As MySqlDataReader
                MyDataSet9 = objCmd9.ExecuteReader
                MyDataSet9.Read()
                Dim Statino2 As Integer = MyDataSet9.Item(0)
                MyDataSet9.Close()
                If Statino2 > 0 Then 'controllo Cassa /previdenziale A

                    sSQL = "SELECT ID,IDFattura,IDFatt,Tipo,Importo,"
                    sSQL = sSQL & "Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione FROM FattureElettronicheCorpoSalvaDatiGeneraliCP WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd10 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet10 As MySqlDataReader

                    MyDataSet10 = objCmd10.ExecuteReader

                    For contatore10 = 0 To Statino2 - 1

                        MyDataSet10.Read()
                        DataGridView5.Rows.Add(1)

                        DataGridView5.Item(0, DataGridView5.RowCount - 1).Value = DataGridView5.RowCount - 1
                        DataGridView5.Item(1, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(2).ToString 'Rif padre
                        DataGridView5.Item(2, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(3).ToString
                        DataGridView5.Item(3, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(4).ToString
                        DataGridView5.Item(4, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(5).ToString
                        DataGridView5.Item(5, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(6).ToString
                        DataGridView5.Item(6, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(7).ToString
                        DataGridView5.Item(7, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(8).ToString
                        DataGridView5.Item(8, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(9).ToString
                        DataGridView5.Item(9, DataGridView5.RowCount - 1).Value = MyDataSet10.Item(10).ToString

                    Next contatore10
                    MyDataSet10.Close()
                End If ' controllo Cassa /previdenziale A


                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                'TAB2  DATI BENI
                '******************************************************************************
                '******************************************************************************


                'DETTAGLIO 
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' The detail lines go to DataGridView2, which takes 24 columns, more than any
                ' other grid here.
                Dim objCmd2 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet2 As MySqlDataReader
                MyDataSet2 = objCmd2.ExecuteReader
                MyDataSet2.Read()
                Dim Linee As Integer = MyDataSet2.Item(0)
                MyDataSet2.Close()

                If Linee > 0 Then 'Quantità di linee dettaglio a

                    sSQL = "SELECT ID,IDFattura , IDFatt , LineaID ,"
                    ' The select returns 25 columns. LineaID at index 3 is not copied, so from
                    ' column 3 on grid column k takes item k + 1; for example, column 11 gets item
                    ' 12, PrezzoTotale.
                    sSQL = sSQL & "NumLinea, Tipo, Descrizione,"
                    sSQL = sSQL & "Qta, UnMisura, DataInizioPeriodo,"
                    sSQL = sSQL & "DataFinePeriodo, PrezzoUnitario, PrezzoTotale,"
                    sSQL = sSQL & "AliqIva, Ritenuta, Natura,"
                    sSQL = sSQL & "RifAmministrazione, AliquotaIVA, Natura2,"
                    sSQL = sSQL & "SpeseAccessorie, Arrotondamento, ImponibileImporto,"
                    sSQL = sSQL & "Imposta, EsigibilitaIVA, RifNormativo FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd3 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet3 As MySqlDataReader

                    MyDataSet3 = objCmd3.ExecuteReader

                    For contatore3 = 0 To Linee - 1

                        MyDataSet3.Read()
                        DataGridView2.Rows.Add(1)

                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = DataGridView2.RowCount - 1
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(2).ToString
                        ' Column 2 is built from IDFatt and the row's grid index. & binds more
                        ' loosely than -, so RowCount - 1 is computed first: IDFatt 7 with
                        ' RowCount 4 gives 7-3.
                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(2).ToString & "-" & DataGridView2.RowCount - 1
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(4).ToString
                        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(5).ToString
                        DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(6).ToString
                        DataGridView2.Item(6, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(7).ToString
                        DataGridView2.Item(7, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(8).ToString
                        DataGridView2.Item(8, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(9).ToString
                        DataGridView2.Item(9, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(10).ToString
                        DataGridView2.Item(10, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(11).ToString
                        DataGridView2.Item(11, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(12).ToString
                        DataGridView2.Item(12, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(13).ToString
                        DataGridView2.Item(13, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(14).ToString
                        DataGridView2.Item(14, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(15).ToString
                        DataGridView2.Item(15, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(16).ToString
                        DataGridView2.Item(16, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(17).ToString
                        DataGridView2.Item(17, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(18).ToString
                        DataGridView2.Item(18, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(19).ToString
                        DataGridView2.Item(19, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(20).ToString
                        DataGridView2.Item(20, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(21).ToString
                        DataGridView2.Item(21, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(22).ToString
                        DataGridView2.Item(22, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(23).ToString
                        DataGridView2.Item(23, DataGridView2.RowCount - 1).Value = MyDataSet3.Item(24).ToString
                    Next contatore3

                    ' Closed inside the If, as in every list section, so a zero count opens and
                    ' closes nothing.
                    MyDataSet3.Close()

                End If 'Quantità di linee dettaglio a

                'CARICO DATI DA CAUSALI
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Line-level CA rows go to DataGridView3: IDFatt, IDLinea, Tipo and Valore, items
                ' 2 to 5, in columns 1 to 4.
                Dim objCmdCa2 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSetCa2 As MySqlDataReader
                MyDataSetCa2 = objCmdCa2.ExecuteReader
                MyDataSetCa2.Read()
                Dim LineeCa2 As Integer = MyDataSetCa2.Item(0)
                MyDataSetCa2.Close()

                If LineeCa2 > 0 Then 'Quantità di linee dettaglio a

                    sSQL = "SELECT ID,IDFattura, IDFatt, IDLinea, Tipo, Valore FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmdCa3 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSetCa3 As MySqlDataReader

                    MyDataSetCa3 = objCmdCa3.ExecuteReader

                    For contatore3 = 0 To LineeCa2 - 1

                        MyDataSetCa3.Read()
                        DataGridView3.Rows.Add(1)

                        DataGridView3.Item(0, DataGridView3.RowCount - 1).Value = DataGridView3.RowCount - 1
                        DataGridView3.Item(1, DataGridView3.RowCount - 1).Value = MyDataSetCa3.Item(2).ToString
                        DataGridView3.Item(2, DataGridView3.RowCount - 1).Value = MyDataSetCa3.Item(3).ToString
                        DataGridView3.Item(3, DataGridView3.RowCount - 1).Value = MyDataSetCa3.Item(4).ToString
                        DataGridView3.Item(4, DataGridView3.RowCount - 1).Value = MyDataSetCa3.Item(5).ToString
                    Next contatore3

                    MyDataSetCa3.Close()

                End If 'Quantità di linee dettaglio a


                'SCONTI/MAGGIORAZIONI
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Same count-then-read shape as the general discounts above, but these rows carry
                ' IDLinea at item 3 and go to DataGridView16 rather than DataGridView6. Items 2 to
                ' 6 fill columns 1 to 5.
                Dim objCmd10a As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet10a As MySqlDataReader
                MyDataSet10a = objCmd10a.ExecuteReader
                MyDataSet10a.Read()
                Dim Linee16 As Integer = MyDataSet10a.Item(0)
                MyDataSet10a.Close()


                If Linee16 > 0 Then 'controllo mmm

                    sSQL = "SELECT ID,IDFattura,IDFatt,IDLinea,Tipo,Percentuale,Importo FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd11 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet11 As MySqlDataReader

                    MyDataSet11 = objCmd11.ExecuteReader

                    For contatore11 = 0 To Linee16 - 1

                        MyDataSet11.Read()
                        DataGridView16.Rows.Add(1)

                        DataGridView16.Item(0, DataGridView16.RowCount - 1).Value = DataGridView16.RowCount - 1
                        DataGridView16.Item(1, DataGridView16.RowCount - 1).Value = MyDataSet11.Item(2).ToString 'Rif. Padre
                        DataGridView16.Item(2, DataGridView16.RowCount - 1).Value = MyDataSet11.Item(3).ToString
                        DataGridView16.Item(3, DataGridView16.RowCount - 1).Value = MyDataSet11.Item(4).ToString
                        DataGridView16.Item(4, DataGridView16.RowCount - 1).Value = MyDataSet11.Item(5).ToString
                        DataGridView16.Item(5, DataGridView16.RowCount - 1).Value = MyDataSet11.Item(6).ToString
                    Next contatore11
                    MyDataSet11.Close()
                End If 'controllo mmm

                'controlo DG
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Items 2 to 7, IDFatt, IDLinea, Tipo, RifTesto, RifNumero and RifData, fill
                ' columns 1 to 6 of DataGridView18.
                Dim objCmd11bDG As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet11bDG As MySqlDataReader
                MyDataSet11bDG = objCmd11bDG.ExecuteReader
                MyDataSet11bDG.Read()
                Dim Statino4 As Integer = MyDataSet11bDG.Item(0)
                MyDataSet11bDG.Close()
                If Statino4 > 0 Then ' controllo DG   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, IDLinea, Tipo, RifTesto, RifNumero, RifData FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd12DG As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet12DG As MySqlDataReader

                    MyDataSet12DG = objCmd12DG.ExecuteReader

                    For contatore12 = 0 To Statino4 - 1

                        MyDataSet12DG.Read()
                        DataGridView18.Rows.Add(1)

                        DataGridView18.Item(0, DataGridView18.RowCount - 1).Value = DataGridView18.RowCount - 1
                        DataGridView18.Item(1, DataGridView18.RowCount - 1).Value = MyDataSet12DG.Item(2).ToString 'Rif padre
                        DataGridView18.Item(2, DataGridView18.RowCount - 1).Value = MyDataSet12DG.Item(3).ToString
                        DataGridView18.Item(3, DataGridView18.RowCount - 1).Value = MyDataSet12DG.Item(4).ToString
                        DataGridView18.Item(4, DataGridView18.RowCount - 1).Value = MyDataSet12DG.Item(5).ToString
                        DataGridView18.Item(5, DataGridView18.RowCount - 1).Value = MyDataSet12DG.Item(6).ToString
                        DataGridView18.Item(6, DataGridView18.RowCount - 1).Value = MyDataSet12DG.Item(7).ToString
                    Next contatore12
                    MyDataSet12DG.Close()
                End If ' controllo DG   A


                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                'TAB5  DATI RIFERIMENTO
                '******************************************************************************
                '******************************************************************************

                'DATI RIFERIMENTO DEL DOCUMENTO

                'Ordine di acquisto

                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' The five reference sections OA, DCO, DCE, DR and DFC select the same nine
                ' columns. Each copies items 2 to 8, IDFatt through CodCIG, into columns 1 to 7 of
                ' its own grid. Each keeps its own count and select pair, and both queries of a
                ' pair must name the same table.
                Dim objCmd18 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet18 As MySqlDataReader
                MyDataSet18 = objCmd18.ExecuteReader
                MyDataSet18.Read()
                Dim Statino15 As Integer = MyDataSet18.Item(0)
                MyDataSet18.Close()
                If Statino15 > 0 Then ' controllo dati riferimento   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd19 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet19 As MySqlDataReader

                    MyDataSet19 = objCmd19.ExecuteReader

                    For contatore19 = 0 To Statino15 - 1

                        MyDataSet19.Read()
                        DataGridView7.Rows.Add(1)

                        DataGridView7.Item(0, DataGridView7.RowCount - 1).Value = DataGridView7.RowCount - 1
                        DataGridView7.Item(1, DataGridView7.RowCount - 1).Value = MyDataSet19.Item(2).ToString 'Rif padre
                        DataGridView7.Item(2, DataGridView7.RowCount - 1).Value = MyDataSet19.Item(3).ToString
                        DataGridView7.Item(3, DataGridView7.RowCount - 1).Value = MyDataSet19.Item(4).ToString
                        DataGridView7.Item(4, DataGridView7.RowCount - 1).Value = MyDataSet19.Item(5).ToString 'Data
                        DataGridView7.Item(5, DataGridView7.RowCount - 1).Value = MyDataSet19.Item(6).ToString
                        DataGridView7.Item(6, DataGridView7.RowCount - 1).Value = MyDataSet19.Item(7).ToString
                        DataGridView7.Item(7, DataGridView7.RowCount - 1).Value = MyDataSet19.Item(8).ToString
                    Next contatore19
                    MyDataSet19.Close()
                End If ' controllo dati riferimento   AA

                'Ordine di convenzione

                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Same columns and mapping as the OA section, from the DCO table into
                ' DataGridView8.
                Dim objCmd20 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet20 As MySqlDataReader
                MyDataSet20 = objCmd20.ExecuteReader
                MyDataSet20.Read()
                Dim Statino16 As Integer = MyDataSet20.Item(0)
                MyDataSet20.Close()
                If Statino16 > 0 Then ' controllo dati riferimento   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd21 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet21 As MySqlDataReader

                    MyDataSet21 = objCmd21.ExecuteReader

                    For contatore21 = 0 To Statino16 - 1

                        MyDataSet21.Read()
                        DataGridView8.Rows.Add(1)

                        DataGridView8.Item(0, DataGridView8.RowCount - 1).Value = DataGridView8.RowCount - 1
                        DataGridView8.Item(1, DataGridView8.RowCount - 1).Value = MyDataSet21.Item(2).ToString 'Rif padre
                        DataGridView8.Item(2, DataGridView8.RowCount - 1).Value = MyDataSet21.Item(3).ToString
                        DataGridView8.Item(3, DataGridView8.RowCount - 1).Value = MyDataSet21.Item(4).ToString
                        DataGridView8.Item(4, DataGridView8.RowCount - 1).Value = MyDataSet21.Item(5).ToString 'Data
                        DataGridView8.Item(5, DataGridView8.RowCount - 1).Value = MyDataSet21.Item(6).ToString
                        DataGridView8.Item(6, DataGridView8.RowCount - 1).Value = MyDataSet21.Item(7).ToString
                        DataGridView8.Item(7, DataGridView8.RowCount - 1).Value = MyDataSet21.Item(8).ToString
                    Next contatore21
                    MyDataSet21.Close()
                End If ' controllo dati riferimento   AA

                'Contratto

                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Same mapping again, from the DCE table into DataGridView9.
                Dim objCmd22 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet22 As MySqlDataReader
                MyDataSet22 = objCmd22.ExecuteReader
                MyDataSet22.Read()
                Dim Statino17 As Integer = MyDataSet22.Item(0)
                MyDataSet22.Close()
                If Statino17 > 0 Then ' controllo dati riferimento   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd23 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet23 As MySqlDataReader

                    MyDataSet23 = objCmd23.ExecuteReader

                    For contatore23 = 0 To Statino17 - 1

                        MyDataSet23.Read()
                        DataGridView9.Rows.Add(1)

                        DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = DataGridView9.RowCount - 1
                        DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = MyDataSet23.Item(2).ToString 'Rif padre
                        DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = MyDataSet23.Item(3).ToString
                        DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = MyDataSet23.Item(4).ToString
                        DataGridView9.Item(4, DataGridView9.RowCount - 1).Value = MyDataSet23.Item(5).ToString 'Data
                        DataGridView9.Item(5, DataGridView9.RowCount - 1).Value = MyDataSet23.Item(6).ToString
                        DataGridView9.Item(6, DataGridView9.RowCount - 1).Value = MyDataSet23.Item(7).ToString
                        DataGridView9.Item(7, DataGridView9.RowCount - 1).Value = MyDataSet23.Item(8).ToString
                    Next contatore23
                    MyDataSet23.Close()
                End If ' controllo dati riferimento   AA

                'Ricezione

                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Same mapping, from the DR table into DataGridView10.
                Dim objCmd24 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet24 As MySqlDataReader
                MyDataSet24 = objCmd24.ExecuteReader
                MyDataSet24.Read()
                Dim Statino18 As Integer = MyDataSet24.Item(0)
                MyDataSet24.Close()
                If Statino18 > 0 Then ' controllo dati riferimento   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd25 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet25 As MySqlDataReader

                    MyDataSet25 = objCmd25.ExecuteReader

                    For contatore25 = 0 To Statino18 - 1

                        MyDataSet25.Read()
                        DataGridView10.Rows.Add(1)

                        DataGridView10.Item(0, DataGridView10.RowCount - 1).Value = DataGridView10.RowCount - 1
                        DataGridView10.Item(1, DataGridView10.RowCount - 1).Value = MyDataSet25.Item(2).ToString 'Rif padre
                        DataGridView10.Item(2, DataGridView10.RowCount - 1).Value = MyDataSet25.Item(3).ToString
                        DataGridView10.Item(3, DataGridView10.RowCount - 1).Value = MyDataSet25.Item(4).ToString
                        DataGridView10.Item(4, DataGridView10.RowCount - 1).Value = MyDataSet25.Item(5).ToString 'Data
                        DataGridView10.Item(5, DataGridView10.RowCount - 1).Value = MyDataSet25.Item(6).ToString
                        DataGridView10.Item(6, DataGridView10.RowCount - 1).Value = MyDataSet25.Item(7).ToString
                        DataGridView10.Item(7, DataGridView10.RowCount - 1).Value = MyDataSet25.Item(8).ToString
                    Next contatore25
                    MyDataSet25.Close()
                End If ' controllo dati riferimento   AA


                'fatturazione contrati
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' Same mapping, from the DFC table into DataGridView11.
                Dim objCmd22FC As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet22FC As MySqlDataReader
                MyDataSet22FC = objCmd22FC.ExecuteReader
                MyDataSet22FC.Read()
                Dim Statino17FC As Integer = MyDataSet22FC.Item(0)
                MyDataSet22FC.Close()
                If Statino17FC > 0 Then ' controllo dati riferimento   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd23FC As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet23FC As MySqlDataReader

                    MyDataSet23FC = objCmd23FC.ExecuteReader

                    For contatore23FC = 0 To Statino17FC - 1

                        MyDataSet23FC.Read()
                        DataGridView11.Rows.Add(1)

                        DataGridView11.Item(0, DataGridView11.RowCount - 1).Value = DataGridView11.RowCount - 1
                        DataGridView11.Item(1, DataGridView11.RowCount - 1).Value = MyDataSet23FC.Item(2).ToString 'Rif padre
                        DataGridView11.Item(2, DataGridView11.RowCount - 1).Value = MyDataSet23FC.Item(3).ToString
                        DataGridView11.Item(3, DataGridView11.RowCount - 1).Value = MyDataSet23FC.Item(4).ToString
                        DataGridView11.Item(4, DataGridView11.RowCount - 1).Value = MyDataSet23FC.Item(5).ToString 'Data
                        DataGridView11.Item(5, DataGridView11.RowCount - 1).Value = MyDataSet23FC.Item(6).ToString
                        DataGridView11.Item(6, DataGridView11.RowCount - 1).Value = MyDataSet23FC.Item(7).ToString
                        DataGridView11.Item(7, DataGridView11.RowCount - 1).Value = MyDataSet23FC.Item(8).ToString
                    Next contatore23FC
                    MyDataSet23FC.Close()
                End If ' controllo dati riferimento   AA

                'Dati sal
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' DSAL rows carry only IDFatt and RiferimentoFase, shown in columns 1 and 2 of
                ' DataGridView12.
                Dim objCmd26a As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet26a As MySqlDataReader
                MyDataSet26a = objCmd26a.ExecuteReader
                MyDataSet26a.Read()
                Dim Statino19 As Integer = MyDataSet26a.Item(0)
                MyDataSet26a.Close()
                If Statino19 > 0 Then ' controllo dati sal  A

                    sSQL = "SELECT ID,IDFattura, IDFatt, RiferimentoFase FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd27a As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet27a As MySqlDataReader

                    MyDataSet27a = objCmd27a.ExecuteReader

                    For contatore27a = 0 To Statino19 - 1

                        MyDataSet27a.Read()
                        DataGridView12.Rows.Add(1)

                        DataGridView12.Item(0, DataGridView12.RowCount - 1).Value = DataGridView12.RowCount - 1
                        DataGridView12.Item(1, DataGridView12.RowCount - 1).Value = MyDataSet27a.Item(2).ToString 'Rif padre
                        DataGridView12.Item(2, DataGridView12.RowCount - 1).Value = MyDataSet27a.Item(3).ToString

                    Next contatore27a
                    MyDataSet27a.Close()
                End If ' controllo dati sal  A

                'Dati DV
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' DV rows show IDFatt, Data and TotPercorso in columns 1 to 3 of DataGridView19.
                Dim objCmd26abis As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet26abis As MySqlDataReader
                MyDataSet26abis = objCmd26abis.ExecuteReader
                MyDataSet26abis.Read()
                Dim Statino20 As Integer = MyDataSet26abis.Item(0)
                MyDataSet26abis.Close()
                If Statino20 > 0 Then ' controllo dati sal  A

                    sSQL = "SELECT ID,IDFattura, IDFatt, Data, TotPercorso FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd27a2 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet27a2 As MySqlDataReader

                    MyDataSet27a2 = objCmd27a2.ExecuteReader

                    For contatore27a2 = 0 To Statino20 - 1

                        MyDataSet27a2.Read()
                        DataGridView19.Rows.Add(1)

                        DataGridView19.Item(0, DataGridView19.RowCount - 1).Value = DataGridView19.RowCount - 1
                        DataGridView19.Item(1, DataGridView19.RowCount - 1).Value = MyDataSet27a2.Item(2).ToString 'Rif padre
                        DataGridView19.Item(2, DataGridView19.RowCount - 1).Value = MyDataSet27a2.Item(3).ToString
                        DataGridView19.Item(3, DataGridView19.RowCount - 1).Value = MyDataSet27a2.Item(4).ToString


                    Next contatore27a2
                    MyDataSet27a2.Close()
                End If ' controllo dati sal  A

                'Dati DDT
                'controllo ddt1
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDDT WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' DDT rows fill DataGridView13 with IDFatt, DDTID, NumDDT, Data and RifNumLinea,
                ' items 2 to 6, in columns 1 to 5.
                Dim objCmd10bDDT As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet10bDDT As MySqlDataReader
                MyDataSet10bDDT = objCmd10bDDT.ExecuteReader
                MyDataSet10bDDT.Read()
                Dim Statino5 As Integer = MyDataSet10bDDT.Item(0)
                MyDataSet10bDDT.Close()
                If Statino5 > 0 Then  '  controllo ddt1   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, DDTID , NumDDT, Data, RifNumLinea FROM FattureElettronicheCorpoSalvaDatiDDTDDT WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd13DDT As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet13DDT As MySqlDataReader

                    MyDataSet13DDT = objCmd13DDT.ExecuteReader

                    For contatore13 = 0 To Statino5 - 1

                        MyDataSet13DDT.Read()
                        DataGridView13.Rows.Add(1)

                        DataGridView13.Item(0, DataGridView13.RowCount - 1).Value = DataGridView13.RowCount - 1
                        DataGridView13.Item(1, DataGridView13.RowCount - 1).Value = MyDataSet13DDT.Item(2).ToString 'Rif padre
                        DataGridView13.Item(2, DataGridView13.RowCount - 1).Value = MyDataSet13DDT.Item(3).ToString
                        DataGridView13.Item(3, DataGridView13.RowCount - 1).Value = MyDataSet13DDT.Item(4).ToString
                        DataGridView13.Item(4, DataGridView13.RowCount - 1).Value = MyDataSet13DDT.Item(5).ToString
                        DataGridView13.Item(5, DataGridView13.RowCount - 1).Value = MyDataSet13DDT.Item(6).ToString
                    Next contatore13
                    MyDataSet13DDT.Close()
                End If ' fine controllo ddt1   A

                'Dati DDT - DT
                'controllo ddt1
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDT WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                Dim objCmd10bDT As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet10bDT As MySqlDataReader
                MyDataSet10bDT = objCmd10bDT.ExecuteReader
                MyDataSet10bDT.Read()
                Dim Statino7 As Integer = MyDataSet10bDT.Item(0)
                MyDataSet10bDT.Close()
                If Statino7 > 0 Then  '  controllo dt1   A

                    sSQL = "SELECT ID,IDFattura, IDFatt,IDDDT,"
                    ' The select returns 30 columns. Items 2 to 29 fill columns 1 to 28 of
                    ' DataGridView14, with column k taking item k + 1, so column 17 gets item 18,
                    ' PesoLordo. Inserting a name into this list shifts every later cell.
                    sSQL = sSQL & "IDPaese , IDCodice, CodiceFiscale ,"
                    sSQL = sSQL & "Denominazione , Nome, Cognome,"
                    sSQL = sSQL & "Titolo , CodEORI , NumLicenzaGuida,"
                    sSQL = sSQL & "MezzoTrasporto , CausaleTrasporto , Numcolli ,"
                    sSQL = sSQL & "Descriz , PesoUM , PesoLordo ,"
                    sSQL = sSQL & "PesoNetto , DataOraRitiro, DataInizioTrasporto,"
                    sSQL = sSQL & "Resa , Indirizzo, Civico ,"
                    sSQL = sSQL & "CAP , Comune , Provincia,"
                    sSQL = sSQL & "Nazione, DataOraConsegna FROM FattureElettronicheCorpoSalvaDatiDDTDT WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd14DT As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet14DT As MySqlDataReader

                    MyDataSet14DT = objCmd14DT.ExecuteReader

                    For contatore14 = 0 To Statino7 - 1

                        MyDataSet14DT.Read()
                        DataGridView14.Rows.Add(1)

                        DataGridView14.Item(0, DataGridView14.RowCount - 1).Value = DataGridView14.RowCount - 1
                        DataGridView14.Item(1, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(2).ToString 'Rif padre
                        DataGridView14.Item(2, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(3).ToString
                        DataGridView14.Item(3, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(4).ToString
                        DataGridView14.Item(4, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(5).ToString
                        DataGridView14.Item(5, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(6).ToString
                        DataGridView14.Item(6, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(7).ToString
                        DataGridView14.Item(7, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(8).ToString
                        DataGridView14.Item(8, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(9).ToString
                        DataGridView14.Item(9, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(10).ToString
                        DataGridView14.Item(10, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(11).ToString
                        DataGridView14.Item(11, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(12).ToString
                        DataGridView14.Item(12, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(13).ToString
                        DataGridView14.Item(13, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(14).ToString
                        DataGridView14.Item(14, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(15).ToString
                        DataGridView14.Item(15, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(16).ToString
                        DataGridView14.Item(16, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(17).ToString
                        DataGridView14.Item(17, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(18).ToString
                        DataGridView14.Item(18, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(19).ToString
                        DataGridView14.Item(19, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(20).ToString
                        DataGridView14.Item(20, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(21).ToString
                        DataGridView14.Item(21, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(22).ToString
                        DataGridView14.Item(22, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(23).ToString
                        DataGridView14.Item(23, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(24).ToString
                        DataGridView14.Item(24, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(25).ToString
                        DataGridView14.Item(25, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(26).ToString
                        DataGridView14.Item(26, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(27).ToString
                        DataGridView14.Item(27, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(28).ToString
                        DataGridView14.Item(28, DataGridView14.RowCount - 1).Value = MyDataSet14DT.Item(29).ToString

                    Next contatore14
                    MyDataSet14DT.Close()
                End If ' controllo dt2   A

                'DDTFP
                'controllo ddt1
                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTFP WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                ' FP rows show IDFatt, Numero and Data in columns 1 to 3 of DataGridView15.
                Dim objCmd10bFP As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet10bFp As MySqlDataReader
                MyDataSet10bFp = objCmd10bFP.ExecuteReader
                MyDataSet10bFp.Read()
                Dim Statino9 As Integer = MyDataSet10bFp.Item(0)
                MyDataSet10bFp.Close()
                If Statino9 > 0 Then  '  controllo dt1   A

                    sSQL = "SELECT ID,IDFattura,IDFatt,Numero,Data FROM FattureElettronicheCorpoSalvaDatiDDTFP WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd15FP As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet15FP As MySqlDataReader

                    MyDataSet15FP = objCmd15FP.ExecuteReader

                    For contatore15 = 0 To Statino9 - 1

                        MyDataSet15FP.Read()
                        DataGridView15.Rows.Add(1)

                        DataGridView15.Item(0, DataGridView15.RowCount - 1).Value = DataGridView15.RowCount - 1
                        DataGridView15.Item(1, DataGridView15.RowCount - 1).Value = MyDataSet15FP.Item(2).ToString 'Rif padre
                        DataGridView15.Item(2, DataGridView15.RowCount - 1).Value = MyDataSet15FP.Item(3).ToString
                        DataGridView15.Item(3, DataGridView15.RowCount - 1).Value = MyDataSet15FP.Item(4).ToString
                    Next contatore15
                    MyDataSet15FP.Close()
                End If ' controllo dt2   A

                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                'TAB4  DATI PAGAMENTO DEL DOCUMENTO
                '******************************************************************************
                '******************************************************************************

                'DATI PAGAMENTO DEL DOCUMENTO

                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiPagamento WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                Dim objCmd16 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet16 As MySqlDataReader
                MyDataSet16 = objCmd16.ExecuteReader
                MyDataSet16.Read()
                Dim Statino13 As Integer = MyDataSet16.Item(0)
                MyDataSet16.Close()
                If Statino13 > 0 Then ' controllo dati riferimento   A

                    sSQL = "SELECT ID,IDFattura, IDFatt, CondizioniPagamento,"
                    ' The select returns 25 columns. Items 2 to 24 fill columns 1 to 23 of
                    ' DataGridView21, with column k taking item k + 1, so column 15 gets item 16,
                    ' IBAN. Each name must match the table's column exactly, or the select fails
                    ' and the Catch closes the connection.
                    sSQL = sSQL & "Beneficiario, ModalitaPagamento, DataRifTerminiPagamento,"
                    sSQL = sSQL & "GiorniTerminiPagamento, DataScadenzaPagamento, OmportoPagamento,"
                    sSQL = sSQL & "CodUfficioPostale, CognomeQuietanza, NomeQuietanza,"
                    sSQL = sSQL & "CFQuietanza, TitoloQuietanza, IstitutoFinanziario,"
                    sSQL = sSQL & "IBAN, ABI, CAB,"
                    sSQL = sSQL & "BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato,"
                    sSQL = sSQL & "PenalitaPagamentoRitardato, DataDecorrenzaPenale, CodicePagamento FROM FattureElettronicheCorpoSalvaDatiPagamento WHERE IDFattura=" & IDrigaIntestazioneFatture & ""

                    Dim objCmd17 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet17 As MySqlDataReader

                    MyDataSet17 = objCmd17.ExecuteReader

                    ' One grid row is added per counted payment row: three payment rows for this
                    ' invoice add three rows to DataGridView21.
                    For contatore17 = 0 To Statino13 - 1

                        MyDataSet17.Read()
                        DataGridView21.Rows.Add(1)

                        DataGridView21.Item(0, DataGridView21.RowCount - 1).Value = DataGridView21.RowCount - 1
                        DataGridView21.Item(1, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(2).ToString 'Rif padre
                        DataGridView21.Item(2, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(3).ToString
                        DataGridView21.Item(3, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(4).ToString
                        DataGridView21.Item(4, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(5).ToString
                        DataGridView21.Item(5, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(6).ToString
                        DataGridView21.Item(6, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(7).ToString
                        DataGridView21.Item(7, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(8).ToString
                        DataGridView21.Item(8, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(9).ToString
                        DataGridView21.Item(9, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(10).ToString
                        DataGridView21.Item(10, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(11).ToString
                        DataGridView21.Item(11, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(12).ToString
                        DataGridView21.Item(12, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(13).ToString
                        DataGridView21.Item(13, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(14).ToString
                        DataGridView21.Item(14, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(15).ToString
                        DataGridView21.Item(15, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(16).ToString
                        DataGridView21.Item(16, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(17).ToString
                        DataGridView21.Item(17, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(18).ToString
                        DataGridView21.Item(18, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(19).ToString
                        DataGridView21.Item(19, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(20).ToString
                        DataGridView21.Item(20, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(21).ToString
                        DataGridView21.Item(21, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(22).ToString
                        DataGridView21.Item(22, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(23).ToString
                        DataGridView21.Item(23, DataGridView21.RowCount - 1).Value = MyDataSet17.Item(24).ToString

                    Next contatore17
                    MyDataSet17.Close()
                End If ' controllo dati riferimento   AA


                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                '******************************************************************************
                'TAB3  ALLEGATI DEL DOCUMENTO
                '******************************************************************************
                '******************************************************************************

                'DATI ALLEGATI DEL DOCUMENTO

                sSQL = "SELECT count(*) FROM FattureElettronicheCorpoSalvaAllegati WHERE IDFattura=" & IDrigaIntestazioneFatture & ""
                Dim objCmd14 As New MySqlCommand(sSQL, objConnection)
                Dim MyDataSet14 As MySqlDataReader
                MyDataSet14 = objCmd14.ExecuteReader
                MyDataSet14.Read()
                Dim Linee4 As Integer = MyDataSet14.Item(0)
                MyDataSet14.Close()


                If Linee4 > 0 Then 'controllo allegati A

                    sSQL = "SELECT ID,IDFattura , IDFatt , Allegato,"
                    ' Items 2 to 7, IDFatt, Allegato, NomeAllegato, AlgoritmoDiCompressione,
                    ' FormatoAllegato and DescrizioneAllegato, fill columns 1 to 6 of
                    ' DataGridView22. Each value is stored as the text that ToString gives for it.
                    sSQL = sSQL & "NomeAllegato , AlgoritmoDiCompressione , FormatoAllegato,"
                    sSQL = sSQL & "DescrizioneAllegato FROM FattureElettronicheCorpoSalvaAllegati WHERE IDFattura=" & IDrigaIntestazioneFatture & ""


                    Dim objCmd15 As New MySqlCommand(sSQL, objConnection)
                    Dim MyDataSet15 As MySqlDataReader

                    MyDataSet15 = objCmd15.ExecuteReader

                    For contatore15 = 0 To Linee4 - 1

                        MyDataSet15.Read()
                        DataGridView22.Rows.Add(1)

                        DataGridView22.Item(0, DataGridView22.RowCount - 1).Value = DataGridView22.RowCount - 1
                        DataGridView22.Item(1, DataGridView22.RowCount - 1).Value = MyDataSet15.Item(2).ToString
                        DataGridView22.Item(2, DataGridView22.RowCount - 1).Value = MyDataSet15.Item(3).ToString
                        DataGridView22.Item(3, DataGridView22.RowCount - 1).Value = MyDataSet15.Item(4).ToString
                        DataGridView22.Item(4, DataGridView22.RowCount - 1).Value = MyDataSet15.Item(5).ToString
                        DataGridView22.Item(5, DataGridView22.RowCount - 1).Value = MyDataSet15.Item(6).ToString
                        DataGridView22.Item(6, DataGridView22.RowCount - 1).Value = MyDataSet15.Item(7).ToString
                    Next contatore15
                    ' This is the last section for each invoice row. The loop then moves to the
                    ' next row with the header already loaded.
                    MyDataSet15.Close()

                End If 'controllo allegati A

            Next ContFatt

            ' The invoice rows were copied into TabFatture before the loop, so the reader is
            ' already closed here. A failed load closes the connection, and with it any reader
            ' left open.
            Catch
            objConnection.Close()
            ' Throw with no argument rethrows the same exception with its stack trace, after the
            ' connection has been closed. Nothing already written is undone: header controls and
            ' grid rows filled before the failure stay on the form.
            Throw
            End Try

        End If



    End Sub


End Class
