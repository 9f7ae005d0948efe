' Fills the FatturePA form with a saved electronic invoice. CaricaDatiDocumento reads the DOC
' number from the current DataGridView20 row, counts the matching FattureElettroniche rows and
' then walks them, copying database values into the form's text boxes, combo boxes, flag controls
' and grids. Header values come from five tables keyed on the first row's IDFatt. Each row's
' IDFatt then drives one general-data query and a run of count-then-read section queries. Every
' query goes through the form's objConnection, which must already exist, and the method opens it
' when needed. ChiudiLettore is the helper the Finally block uses to close whichever section
' readers are still open.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Math
Imports System.Array
Imports System.String
Imports System.IO.StreamReader

Partial Public Class FatturePA
       Inherits System.Windows.Forms.Form

       ''' <summary>
       ''' Loads every saved record for the DOC selected in DataGridView20 into the form. The party
       ''' headers and DT fields are filled once. Then, for each matching invoice row, its general
       ''' data and every body section are appended to the grids. The method only appends and never
       ''' clears, so a second call on a form already filled shows every grid row twice.
       ''' </summary>
       Private Sub CaricaDatiDocumento()

           ' CMD and cmd2 to cmd5 are reused freely from section to section. A New OleDbCommand
           ' only replaces the variable, and it does not close a reader already obtained from the
           ' previous command held there.
           Dim CMD As OleDbCommand
           ' rsControllo serves only the DOC count and is closed at once, which is why it does not
           ' appear in the Finally cleanup.
           Dim rsControllo As OleDbDataReader
           Dim cmd2 As OleDbCommand
           Dim cmd3 As OleDbCommand
           Dim cmd4 As OleDbCommand
           Dim cmd5 As OleDbCommand
           ' rsDocumenti is assigned before the Try starts, so the Finally block can close it
           ' without testing it for Nothing first.
           Dim rsDocumenti As OleDbDataReader
           ' rs to rs5 start as Nothing. A section whose count is 0 can leave its reader Nothing,
           ' and ChiudiLettore then skips it. The variable a section uses matters only to the
           ' Finally cleanup and has no effect on the data.
           Dim rs As OleDbDataReader
           Dim rs2 As OleDbDataReader
           Dim rs3 As OleDbDataReader
           Dim rs4 As OleDbDataReader
           Dim rs5 As OleDbDataReader
           Dim I As Integer
           Dim strSql As String
           ' trovato holds the FattureElettroniche row count for the DOC. It bounds the outer loop
           ' and, by being exactly 1, decides whether TextBox2 and TextBox172 are filled.
           Dim trovato As Integer
           ' NumDocumento receives column 0 of the current DataGridView20 row by implicit
           ' conversion. An empty or non-numeric cell raises InvalidCastException, and with no
           ' current row the CurrentRow access raises NullReferenceException, both before any
           ' query runs.
           Dim NumDocumento As Integer
           Dim k As Integer
           Dim y As Integer
           Dim m As Integer
           Dim h As Integer = 0
           ' a1 to a13 carry flag texts from a header reader to the check boxes and radio buttons
           ' after that reader closes. Their numbers follow neither the column order nor the
           ' control numbers.
           Dim a1 As String
           Dim a2 As String
           Dim a3 As String
           Dim a4 As String
           Dim a5 As String
           Dim a8 As String
           Dim a9 As String
           Dim a10 As String
           Dim a11 As String
           Dim a12 As String
           Dim a13 As String
           ' IDFatt is ordinal 0 of the current FattureElettroniche row. Every header and section
           ' query filters IDFattura on it, so it changes once per outer pass.
           Dim IDFatt As Integer = 0
           ' ctrDocumento receives column 1 of the newest DataGridView1 row after each
           ' general-data load.
           Dim ctrDocumento As Integer = 0
           ' d1 to d25 each hold one section's row count for the current IDFatt. The numbers are
           ' labels, not positions: d24 counts DDT rows and d8 counts transport rows. Each one is
           ' written by its count query just before its loop reads it.
           Dim d1 As Integer = 0
           Dim d4 As Integer = 0
           Dim d5 As Integer = 0
           Dim d6 As Integer = 0
           Dim d7 As Integer = 0
           Dim d8 As Integer = 0
           Dim d10 As Integer = 0
           Dim d11 As Integer = 0
           Dim d12 As Integer = 0
           Dim d13 As Integer = 0
           Dim d14 As Integer = 0
           Dim d15 As Integer = 0
           Dim d16 As Integer = 0
           Dim d17 As Integer = 0
           Dim d18 As Integer = 0
           Dim d23 As Integer = 0
           Dim d24 As Integer = 0
           Dim d25 As Integer = 0
           Dim Documento As Integer = 0


           'carica il contenuto del documento indicato in variazione

           NumDocumento = DataGridView20(0, DataGridView20.CurrentRow.Index).Value


           ' The connection is opened only when closed and is left open on return. On the normal
           ' path, each reader is closed before its variable is reused.
           If objConnection.State = ConnectionState.Closed Then
               ' If Open fails, the exception leaves the method before any query runs or any
               ' control changes.
               objConnection.Open()
           End If
           ' The count fixes how many times Read is called below. When it is 0, nothing on the
           ' form is touched and the method ends.
           strSql = "SELECT count(*) FROM FattureElettroniche WHERE DOC=" & NumDocumento & ""
           ' NumDocumento is an Integer, so the concatenation writes bare digits with no quotes. A
           ' value of 15 gives "WHERE DOC=15", which the SQL treats as a numeric literal.
           CMD = New OleDbCommand(strSql, objConnection)
           rsControllo = CMD.ExecuteReader
           ' A COUNT(*) without GROUP BY always yields exactly one row, holding 0 when nothing
           ' matches. This unchecked Read therefore always lands on a row, and the same holds for
           ' every count query further down.
           rsControllo.Read()
           ' CInt turns the provider's count into an Integer. A count of 2 makes the outer loop
           ' run with I = 0 and then I = 1.
           trovato = CInt(rsControllo.Item(0))
           ' Closing here before the next ExecuteReader means that, on the normal path, at most
           ' the document reader and one other reader are open at the same time.
           rsControllo.Close()

           ' With a count of 0 the Try below is never entered, so no reader other than rsControllo
           ' is ever opened.
           If trovato > 0 Then

               ' SELECT * means ordinals 0, 12 and 13 follow the table's physical column order.
               ' Adding or moving a column in FattureElettroniche changes what lands in IDFatt,
               ' TextBox2 and TextBox172.
               strSql = "SELECT * FROM FattureElettroniche WHERE DOC=" & NumDocumento & ""
               cmd2 = New OleDbCommand(strSql, objConnection)
               ' ExecuteReader runs before the Try. If it fails, no reader exists, so the Finally
               ' block has nothing to close.
               rsDocumenti = cmd2.ExecuteReader
               ' The Try has no Catch. A failed query or Item access runs the Finally cleanup and
               ' the exception then reaches the caller, leaving the form partly filled.
               Try
               ' The loop calls Read exactly trovato times and never checks its result, so the
               ' count at 81 and this SELECT must return the same rows. rsDocumenti stays open
               ' through the whole loop while every section query below runs on objConnection.
               ' The provider must therefore accept new commands on a connection that already has
               ' an open reader.
               For I = 0 To trovato - 1
                   ' If the table changed after the count and Read returns False, the first Item
                   ' access after it raises InvalidOperationException because the reader holds no
                   ' current row.
                   rsDocumenti.Read()

                   ' TextBox2 and TextBox172 are filled only when exactly one row matches. With
                   ' two or more rows, both boxes keep whatever they held before the call.
                   If trovato = 1 Then
                       ' ToString on a DBNull field yields an empty string, so a NULL column
                       ' clears the box instead of failing. This holds for every ToString read in
                       ' this method.
                       TextBox2.Text = rsDocumenti.Item(12).ToString
                       TextBox172.Text = rsDocumenti.Item(13).ToString
                   End If

                   ' Ordinal 0 must be numeric and not NULL. CInt on DBNull raises
                   ' InvalidCastException, which stops the load before any header or grid is
                   ' touched for this row.
                   IDFatt = CInt(rsDocumenti.Item(0))

                   ' Documento starts at 0 and becomes 1 at the end of this block. So the DT
                   ' block and the four party headers are loaded only from the first
                   ' FattureElettroniche row for this DOC. Every later row adds body sections
                   ' only, and its header records are never read.
                   If Documento = 0 Then

                       ' This is also SELECT *, so ordinals 2 to 8 follow the table's column
                       ' order. Read's result is not checked, so each of the five header tables
                       ' must hold a row for this IDFatt. If a row is missing, the first Item
                       ' access fails and the rest of the load never runs.
                       strSql = "SELECT * FROM FattureElettronicheIntestazioneSalvaDT WHERE IDFattura=" & IDFatt & ""
                       cmd2 = New OleDbCommand(strSql, objConnection)
                       rs2 = cmd2.ExecuteReader
                       ' The returned reader replaces rs2, which still holds Nothing at this point
                       ' on the first pass.
                       rs2.Read()
                       ' ComboBox1 takes ordinal 2 and TextBox3 to TextBox8 take ordinals 3 to 8
                       ' in step. Ordinals 0 and 1 are not shown, and any column after 8 is
                       ' ignored.
                       ComboBox1.Text = rs2.Item(2).ToString
                       TextBox3.Text = rs2.Item(3).ToString
                       TextBox4.Text = rs2.Item(4).ToString
                       TextBox5.Text = rs2.Item(5).ToString
                       TextBox6.Text = rs2.Item(6).ToString
                       TextBox7.Text = rs2.Item(7).ToString
                       TextBox8.Text = rs2.Item(8).ToString
                       ' Closed before the CP query opens rs3, so only one header reader is open
                       ' beside rsDocumenti at any moment.
                       rs2.Close()

                       ' Each rs3.Item(n) below is the n-th name in this list, counted from 0: ID
                       ' is 0, PGCP is 5, SO is 22, REA is 28 and RifAmCP is 40. Inserting or
                       ' removing a name shifts every later index, including the flag columns
                       ' read into the a-variables.
                       strSql = "SELECT ID,IDFattura,IDPaeseCP,IDCodiceCP,CodiceFiscaleCP,PGCP,DenominazioneCP,NomeCP,CognomeCP,TitoloCP,EoriCP,"
                       ' Each fragment ends with a comma so the pieces join into one column list.
                       ' Dropping a trailing comma would fuse two names into one unknown column,
                       ' and the query would fail.
                       strSql = strSql & "AlboProf,ProvProf,NumProf,DataProf,RegFisc,"
                       strSql = strSql & "IndirizzoCP, CivicoCP, CAPCP, ComuneCP, ProvinciaCP, NazioneCP,"
                       strSql = strSql & "SO, IndirizzoSO, CivicoSO, CAPSO,"
                       strSql = strSql & "ComuneSO,ProvSO,REA,UfficioREA,NumREA,SpA,SApA,Srl,Capitale,SU,"
                       strSql = strSql & "SL,TelCP,FaxCP,MailCP,RifAmCP FROM FattureElettronicheIntestazioneSalvaCP WHERE IDFattura=" & IDFatt & ""
                       cmd3 = New OleDbCommand(strSql, objConnection)
                       rs3 = cmd3.ExecuteReader
                       ' The CP row must exist for this IDFatt. Without it, the Item call just
                       ' below raises InvalidOperationException.
                       rs3.Read()
                       ' ComboBox2 takes IDPaeseCP, and TextBox11 and TextBox12 take IDCodiceCP
                       ' and CodiceFiscaleCP, ordinals 2 to 4.
                       ComboBox2.Text = rs3.Item(2).ToString
                       TextBox11.Text = rs3.Item(3).ToString
                       TextBox12.Text = rs3.Item(4).ToString
                       ' PGCP is held in a3 and applied only after rs3 closes. The same is done
                       ' for SO (a12), REA (a8), SpA (a10), SApA (a9) and Srl (a11).
                       a3 = rs3.Item(5).ToString
                       ' TextBox13 to TextBox21 take ordinals 6 to 14 in step, DenominazioneCP
                       ' through DataProf.
                       TextBox13.Text = rs3.Item(6).ToString
                       TextBox14.Text = rs3.Item(7).ToString
                       TextBox15.Text = rs3.Item(8).ToString
                       TextBox16.Text = rs3.Item(9).ToString
                       TextBox17.Text = rs3.Item(10).ToString
                       TextBox18.Text = rs3.Item(11).ToString
                       TextBox19.Text = rs3.Item(12).ToString
                       TextBox20.Text = rs3.Item(13).ToString
                       TextBox21.Text = rs3.Item(14).ToString
                       ' ComboBox61 takes RegFisc, ordinal 15, out of step with the text-box
                       ' numbering around it.
                       ComboBox61.Text = rs3.Item(15).ToString
                       ' TextBox23 to TextBox27 take the CP address, ordinals 16 to 20. ComboBox3
                       ' then takes NazioneCP at 21.
                       TextBox23.Text = rs3.Item(16).ToString
                       TextBox24.Text = rs3.Item(17).ToString
                       TextBox25.Text = rs3.Item(18).ToString
                       TextBox26.Text = rs3.Item(19).ToString
                       TextBox27.Text = rs3.Item(20).ToString
                       ComboBox3.Text = rs3.Item(21).ToString
                       a12 = rs3.Item(22).ToString
                       ' TextBox28 to TextBox32 take the SO address, ordinals 23 to 27. They are
                       ' filled whatever a12 holds, because the SO flag only sets CheckBox4.
                       TextBox28.Text = rs3.Item(23).ToString
                       TextBox29.Text = rs3.Item(24).ToString
                       TextBox30.Text = rs3.Item(25).ToString
                       TextBox31.Text = rs3.Item(26).ToString
                       TextBox32.Text = rs3.Item(27).ToString
                       a8 = rs3.Item(28).ToString
                       ' TextBox34 and TextBox35 take UfficioREA and NumREA, ordinals 29 and 30.
                       ' The REA flag at 28 is held in a8.
                       TextBox34.Text = rs3.Item(29).ToString
                       TextBox35.Text = rs3.Item(30).ToString
                       ' SpA (ordinal 31) goes into a10 and SApA (ordinal 32) into a9, so a10
                       ' drives CheckBox6 and a9 drives CheckBox7. The variable numbers run
                       ' crosswise to the column order, so renumbering them by position would
                       ' swap the two boxes.
                       a10 = rs3.Item(31).ToString
                       a9 = rs3.Item(32).ToString
                       ' a11 takes Srl, ordinal 33, and later drives CheckBox8.
                       a11 = rs3.Item(33).ToString
                       ' TextBox36 takes Capitale (34). ComboBox4 and ComboBox5 take SU and SL
                       ' (35, 36). TextBox37 to TextBox40 take TelCP, FaxCP, MailCP and RifAmCP
                       ' (37 to 40).
                       TextBox36.Text = rs3.Item(34).ToString
                       ComboBox4.Text = rs3.Item(35).ToString
                       ComboBox5.Text = rs3.Item(36).ToString
                       TextBox37.Text = rs3.Item(37).ToString
                       TextBox38.Text = rs3.Item(38).ToString
                       TextBox39.Text = rs3.Item(39).ToString
                       TextBox40.Text = rs3.Item(40).ToString

                       ' Setting Checked raises CheckedChanged. Deferring the flags to after this
                       ' Close means any handler on these controls runs with rs3 already released.
                       rs3.Close()
                       ' A flag counts as set only when the stored text is "SI". Any other text,
                       ' including an empty field, unchecks the control. Both branches assign a
                       ' value, so a state left from an earlier load never survives.
                       If a3 = "SI" Then
                           ' The match is exact text. A NULL field has become an empty string and
                           ' so reads as unset, and any padding around "SI" also fails the test.
                           RadioButton1.Checked = True
                       Else
                           RadioButton1.Checked = False
                       End If
                       ' CheckBox4 follows SO, ordinal 22, which was read into a12.
                       If a12 = "SI" Then
                           CheckBox4.Checked = True
                       Else
                           CheckBox4.Checked = False
                       End If
                       ' CheckBox5 follows REA, ordinal 28, read into a8.
                       If a8 = "SI" Then
                           CheckBox5.Checked = True
                       Else
                           CheckBox5.Checked = False
                       End If
                       If a10 = "SI" Then
                           CheckBox6.Checked = True
                       Else
                           CheckBox6.Checked = False
                       End If
                       If a9 = "SI" Then
                           CheckBox7.Checked = True
                       Else
                           CheckBox7.Checked = False
                       End If
                       ' CheckBox8 follows Srl, ordinal 33.
                       If a11 = "SI" Then
                           CheckBox8.Checked = True
                       Else
                           CheckBox8.Checked = False
                       End If

                       ' RF flag is ordinal 2 and drives CheckBox1; PGRF is ordinal 6 and drives
                       ' RadioButton3. The ordinals fit this list only, and both flags follow the
                       ' same "SI" rule.
                       strSql = "SELECT  ID,IDFattura,RF,IDPaeseRF,IDCodiceRF,CodiceFiscaleRF"
                       ' This fragment starts with a comma because the previous one ends with
                       ' CodiceFiscaleRF and no separator.
                       strSql = strSql & ",PGRF,DenominazioneRF,NomeRF,CognomeRF,TitoloRF,EoriRF FROM FattureElettronicheIntestazioneSalvaRF WHERE IDFattura=" & IDFatt & ""
                       cmd4 = New OleDbCommand(strSql, objConnection)
                       rs4 = cmd4.ExecuteReader
                       ' The RF row must exist even when its RF flag is not "SI". A missing row
                       ' makes the next Item call fail and ends the load.
                       rs4.Read()
                       a1 = rs4.Item(2).ToString
                       ' ComboBox6 takes IDPaeseRF, TextBox43 and TextBox44 take the code and
                       ' fiscal code, and TextBox45 to TextBox49 take ordinals 7 to 11,
                       ' DenominazioneRF through EoriRF.
                       ComboBox6.Text = rs4.Item(3).ToString
                       TextBox43.Text = rs4.Item(4).ToString
                       TextBox44.Text = rs4.Item(5).ToString
                       a4 = rs4.Item(6).ToString
                       TextBox45.Text = rs4.Item(7).ToString
                       TextBox46.Text = rs4.Item(8).ToString
                       TextBox47.Text = rs4.Item(9).ToString
                       TextBox48.Text = rs4.Item(10).ToString
                       TextBox49.Text = rs4.Item(11).ToString
                       ' Closed before the flags are applied, the same way as the CP block, so any
                       ' change handlers run with no header reader open.
                       rs4.Close()
                       ' RadioButton3 is set before CheckBox1, the reverse of the column order.
                       ' Only the order in which change events fire differs.
                       If a4 = "SI" Then
                           RadioButton3.Checked = True
                       Else
                           RadioButton3.Checked = False
                       End If
                       If a1 = "SI" Then
                           CheckBox1.Checked = True
                       Else
                           CheckBox1.Checked = False
                       End If

                       ' CC has no flag column before IDPaeseCC, so PGCC sits at ordinal 5 rather
                       ' than 6. The text boxes are assigned in falling name order, TextBox56 to
                       ' TextBox50 and then TextBox63 to TextBox59. The match is by ordinal, not
                       ' by control number.
                       strSql = "SELECT  ID,IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC"
                       strSql = strSql & ",PGCC,DenominazioneCC,NomeCC,CognomeCC,TitoloCC,EoriCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC FROM FattureElettronicheIntestazioneSalvaCC WHERE IDFattura=" & IDFatt & ""
                       cmd5 = New OleDbCommand(strSql, objConnection)
                       ' The CC row must exist for this IDFatt, as with the other header tables.
                       rs5 = cmd5.ExecuteReader
                       rs5.Read()
                       ' ComboBox7 takes IDPaeseCC, TextBox56 takes IDCodiceCC, TextBox55 takes
                       ' CodiceFiscaleCC, and a2 takes PGCC.
                       ComboBox7.Text = rs5.Item(2).ToString
                       TextBox56.Text = rs5.Item(3).ToString
                       TextBox55.Text = rs5.Item(4).ToString
                       a2 = rs5.Item(5).ToString
                       ' TextBox54 down to TextBox50 take DenominazioneCC through EoriCC, ordinals
                       ' 6 to 10.
                       TextBox54.Text = rs5.Item(6).ToString
                       TextBox53.Text = rs5.Item(7).ToString
                       TextBox52.Text = rs5.Item(8).ToString
                       TextBox51.Text = rs5.Item(9).ToString
                       TextBox50.Text = rs5.Item(10).ToString
                       ' TextBox63 down to TextBox59 take IndirizzoCC, CivicoCC, CAPCC, ComuneCC
                       ' and ProvCC, ordinals 11 to 15. ComboBox8 takes NazioneCC at 16.
                       TextBox63.Text = rs5.Item(11).ToString
                       TextBox62.Text = rs5.Item(12).ToString
                       TextBox61.Text = rs5.Item(13).ToString
                       TextBox60.Text = rs5.Item(14).ToString
                       TextBox59.Text = rs5.Item(15).ToString
                       ComboBox8.Text = rs5.Item(16).ToString
                       rs5.Close()
                       ' PGCC is the only flag read for CC, and RadioButton5 is the only control
                       ' it sets.
                       If a2 = "SI" Then
                           RadioButton5.Checked = True
                       Else
                           RadioButton5.Checked = False
                       End If

                       ' TI follows the RF layout: the TI flag at ordinal 2 drives CheckBox3 and
                       ' PGTI at 6 drives RadioButton7. The extra SoggettoEmittente column,
                       ' ordinal 12, goes into ComboBox10.
                       strSql = "SELECT ID,IDFattura,TI,IDPaeseTI,IDCodiceTI,CodiceFiscaleTI"
                       strSql = strSql & ",PGTI,DenominazioneTI,NomeTI,CognomeTI,TitoloTI,EoriTI,SoggettoEmittente FROM FattureElettronicheIntestazioneSalvaTI WHERE IDFattura=" & IDFatt & ""
                       ' cmd2 and rs2 are reused here. The DT reader in rs2 was closed earlier, so
                       ' nothing is lost by the reassignment.
                       cmd2 = New OleDbCommand(strSql, objConnection)
                       rs2 = cmd2.ExecuteReader
                       rs2.Read()
                       a13 = rs2.Item(2).ToString
                       ' ComboBox9 takes IDPaeseTI, TextBox70 and TextBox69 take the code and
                       ' fiscal code, and TextBox68 down to TextBox64 take ordinals 7 to 11.
                       ComboBox9.Text = rs2.Item(3).ToString
                       TextBox70.Text = rs2.Item(4).ToString
                       TextBox69.Text = rs2.Item(5).ToString
                       a5 = rs2.Item(6).ToString
                       TextBox68.Text = rs2.Item(7).ToString
                       TextBox67.Text = rs2.Item(8).ToString
                       TextBox66.Text = rs2.Item(9).ToString
                       TextBox65.Text = rs2.Item(10).ToString
                       TextBox64.Text = rs2.Item(11).ToString
                       ComboBox10.Text = rs2.Item(12).ToString
                       ' Closed before the TI flags are applied, matching the RF and CC blocks.
                       rs2.Close()
                       If a5 = "SI" Then
                           RadioButton7.Checked = True
                       Else
                           RadioButton7.Checked = False
                       End If
                       If a13 = "SI" Then
                           CheckBox3.Checked = True
                       Else
                           CheckBox3.Checked = False
                       End If
                       ' Reached only when all five header reads succeed. Any earlier failure
                       ' leaves through the Finally, so body sections never follow a half-loaded
                       ' header within one call.
                       Documento = Documento + 1
                   End If

                   ' This runs once per matching invoice row and adds exactly one general-data
                   ' row to DataGridView1. Read's result is not checked, so a DG record must
                   ' exist for every IDFatt, or the Item calls fail.
                   strSql = "SELECT ID,IDFattura,IDFatt,"
                   ' The fragments after the first each end with a comma, and the leading space
                   ' before Causale is harmless in the list.
                   strSql = strSql & "TipoDocumento,Divisa,Data,Numero,"
                   strSql = strSql & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,"
                   strSql = strSql & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,"
                   strSql = strSql & " Causale,Art73 FROM FattureElettronicheCorpoSalvaDatiGeneraliDG WHERE IDFattura=" & IDFatt & ""
                   cmd4 = New OleDbCommand(strSql, objConnection)
                   rs4 = cmd4.ExecuteReader
                   ' Only the first DG record for this IDFattura is read. Any further DG records
                   ' are left unread when the reader closes.
                   rs4.Read()
                   ' Rows.Add(1) appends one row, and RowCount - 1 then addresses it. This holds
                   ' only while the grid shows no new-row placeholder, because that placeholder
                   ' would be the last row instead. Every section below relies on the same rule.
                   DataGridView1.Rows.Add(1)
                   ' Grid column 0 takes ID, and IDFattura (ordinal 1) is skipped. From column 1
                   ' on, each grid column n takes ordinal n + 1, so IDFatt lands in column 1 and
                   ' Art73 in column 15.
                   DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = rs4.Item(0).ToString
                   ' DataGridView1 must have at least 16 columns, or setting column 15 below
                   ' raises ArgumentOutOfRangeException.
                   DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = rs4.Item(2).ToString
                   DataGridView1.Item(2, DataGridView1.RowCount - 1).Value = rs4.Item(3).ToString
                   DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = rs4.Item(4).ToString
                   DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = rs4.Item(5).ToString
                   DataGridView1.Item(5, DataGridView1.RowCount - 1).Value = rs4.Item(6).ToString
                   DataGridView1.Item(6, DataGridView1.RowCount - 1).Value = rs4.Item(7).ToString
                   DataGridView1.Item(7, DataGridView1.RowCount - 1).Value = rs4.Item(8).ToString
                   DataGridView1.Item(8, DataGridView1.RowCount - 1).Value = rs4.Item(9).ToString
                   DataGridView1.Item(9, DataGridView1.RowCount - 1).Value = rs4.Item(10).ToString
                   DataGridView1.Item(10, DataGridView1.RowCount - 1).Value = rs4.Item(11).ToString
                   DataGridView1.Item(11, DataGridView1.RowCount - 1).Value = rs4.Item(12).ToString
                   DataGridView1.Item(12, DataGridView1.RowCount - 1).Value = rs4.Item(13).ToString
                   DataGridView1.Item(13, DataGridView1.RowCount - 1).Value = rs4.Item(14).ToString
                   DataGridView1.Item(14, DataGridView1.RowCount - 1).Value = rs4.Item(15).ToString
                   DataGridView1.Item(15, DataGridView1.RowCount - 1).Value = rs4.Item(16).ToString
                   ' Closed before column 1 is read back and before the SM count reuses CMD and
                   ' rs.
                   rs4.Close()

                   ' This reads back the IDFatt value just written to column 1. CInt raises
                   ' InvalidCastException when that text is empty or not numeric.
                   ctrDocumento = CInt(DataGridView1.Item(1, DataGridView1.RowCount - 1).Value)

                   '****CICLO PARALLELO SCONTI, MAGGIORAZIONI	
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliSM WHERE IDFattura=" & IDFatt & ""
                   ' Every section below repeats one pattern: count the rows for this IDFatt,
                   ' then read exactly that many. The counter is overwritten for each invoice
                   ' row, so it always describes the current IDFatt only.
                   CMD = New OleDbCommand(strSql, objConnection)
                   ' CMD and rs are free here: rs is still Nothing on the first pass, and on later
                   ' passes its last reader was closed.
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d4 = CInt(rs.Item(0))
                   ' Closed before the data query reopens rs. The count only bounds the loop and
                   ' is not checked against the rows actually returned.
                   rs.Close()

                   ' A zero count skips the second query and adds no grid rows. A loop from 0 to
                   ' -1 would run no times anyway, so the guard only saves the extra query.
                   If d4 > 0 Then
                       ' The names are joined with a trailing comma on the first fragment, giving
                       ' six columns at ordinals 0 to 5.
                       strSql = "SELECT  ID,IDFattura, IDFatt,"
                       strSql = strSql & "Tipo, Percentuale,Importo FROM FattureElettronicheCorpoSalvaDatiGeneraliSM WHERE IDFattura=" & IDFatt & ""
                       CMD = New OleDbCommand(strSql, objConnection)
                       rs = CMD.ExecuteReader
                       ' Ordinals 2 to 5 (IDFatt, Tipo, Percentuale, Importo) fill columns 1 to
                       ' 4. ID and IDFattura are never shown, as in every section below.
                       For y = 0 To d4 - 1
                           ' An unchecked Read, like every section loop: if fewer rows come back
                           ' than counted, the next Item call raises InvalidOperationException.
                           rs.Read()
                           DataGridView6.Rows.Add(1)
                           ' Column 0 stores an Integer, the new row's index, so numbering runs on
                           ' across invoice rows instead of restarting per IDFatt. If
                           ' DataGridView6 already holds 3 rows, the next gets 3. Every section
                           ' grid numbers column 0 this way.
                           DataGridView6.Item(0, DataGridView6.RowCount - 1).Value = DataGridView6.RowCount - 1
                           DataGridView6.Item(1, DataGridView6.RowCount - 1).Value = rs.Item(2).ToString
                           DataGridView6.Item(2, DataGridView6.RowCount - 1).Value = rs.Item(3).ToString
                           DataGridView6.Item(3, DataGridView6.RowCount - 1).Value = rs.Item(4).ToString
                           DataGridView6.Item(4, DataGridView6.RowCount - 1).Value = rs.Item(5).ToString
                       Next
                       ' Closed before the CP count reopens rs on the same variable.
                       rs.Close()
                   End If


                   '****CICLO PARALLELO CASSA PREVIDENZIALE
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliCP WHERE IDFattura=" & IDFatt & ""
                   ' The CP section reuses CMD and rs, following the same count-then-read order as
                   ' SM.
                   CMD = New OleDbCommand(strSql, objConnection)
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d5 = CInt(rs.Item(0))
                   rs.Close()

                   If d5 > 0 Then
                       ' This list has 11 names, ordinals 0 to 10, and DataGridView5 shows the
                       ' last nine.
                       strSql = "SELECT ID,IDFattura,IDFatt,Tipo,Importo,"
                       strSql = strSql & "Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione FROM FattureElettronicheCorpoSalvaDatiGeneraliCP WHERE IDFattura=" & IDFatt & ""
                       CMD = New OleDbCommand(strSql, objConnection)
                       rs = CMD.ExecuteReader
                       ' Ordinals 2 to 10 fill columns 1 to 9, from IDFatt through
                       ' RifAmministrazione.
                       For y = 0 To d5 - 1
                           rs.Read()
                           DataGridView5.Rows.Add(1)
                           ' DataGridView5 needs at least 10 columns for the Item calls up to
                           ' column 9.
                           DataGridView5.Item(0, DataGridView5.RowCount - 1).Value = DataGridView5.RowCount - 1
                           DataGridView5.Item(1, DataGridView5.RowCount - 1).Value = rs.Item(2).ToString
                           DataGridView5.Item(2, DataGridView5.RowCount - 1).Value = rs.Item(3).ToString
                           DataGridView5.Item(3, DataGridView5.RowCount - 1).Value = rs.Item(4).ToString
                           DataGridView5.Item(4, DataGridView5.RowCount - 1).Value = rs.Item(5).ToString
                           DataGridView5.Item(5, DataGridView5.RowCount - 1).Value = rs.Item(6).ToString
                           DataGridView5.Item(6, DataGridView5.RowCount - 1).Value = rs.Item(7).ToString
                           DataGridView5.Item(7, DataGridView5.RowCount - 1).Value = rs.Item(8).ToString
                           DataGridView5.Item(8, DataGridView5.RowCount - 1).Value = rs.Item(9).ToString
                           DataGridView5.Item(9, DataGridView5.RowCount - 1).Value = rs.Item(10).ToString
                       Next
                       ' Closed before the DL count, which uses rs and CMD again.
                       rs.Close()
                   End If

                   '*****************CICLO DATILINEA*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IDFatt & ""
                   ' The DL count runs on CMD and rs, while its data query below uses cmd2 and
                   ' rs2.
                   CMD = New OleDbCommand(strSql, objConnection)
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d6 = CInt(rs.Item(0))
                   rs.Close()

                   If d6 > 0 Then
                       ' The fragments list 25 names, ordinals 0 to 24. The spaces around commas
                       ' have no effect on the query.
                       strSql = "SELECT ID,IDFattura , IDFatt , LineaID ,"
                       strSql = strSql & "NumLinea, Tipo, Descrizione,"
                       strSql = strSql & "Qta, UnMisura, DataInizioPeriodo,"
                       strSql = strSql & "DataFinePeriodo, PrezzoUnitario, PrezzoTotale,"
                       strSql = strSql & "AliqIva, Ritenuta, Natura,"
                       strSql = strSql & "RifAmministrazione, AliquotaIVA, Natura2,"
                       strSql = strSql & "SpeseAccessorie, Arrotondamento, ImponibileImporto,"
                       strSql = strSql & "Imposta, EsigibilitaIVA, RifNormativo FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IDFatt & ""
                       cmd2 = New OleDbCommand(strSql, objConnection)
                       rs2 = cmd2.ExecuteReader
                       For y = 0 To d6 - 1
                           ' DataGridView2 needs at least 24 columns, since column 23 is the last
                           ' one written.
                           rs2.Read()
                           DataGridView2.Rows.Add(1)
                           DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = DataGridView2.RowCount - 1
                           ' Column 1 keeps IDFatt alone, while column 2 repeats it joined to the
                           ' row index to form a key.
                           DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = rs2.Item(2).ToString
                           ' The key is IDFatt, a dash, then the zero-based index of the new row.
                           ' In VB, & binds looser than -, so RowCount - 1 is worked out before
                           ' joining. With IDFatt "7" and the new row at index 4, the key is
                           ' "7-4".
                           DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = rs2.Item(2).ToString & "-" & DataGridView2.RowCount - 1
                           ' From column 3 on, each column takes ordinal column + 1. LineaID
                           ' (ordinal 3) is never shown, NumLinea (4) lands in column 3 and
                           ' RifNormativo (24) in column 23.
                           DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = rs2.Item(4).ToString
                           DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = rs2.Item(5).ToString
                           DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = rs2.Item(6).ToString
                           DataGridView2.Item(6, DataGridView2.RowCount - 1).Value = rs2.Item(7).ToString
                           DataGridView2.Item(7, DataGridView2.RowCount - 1).Value = rs2.Item(8).ToString
                           DataGridView2.Item(8, DataGridView2.RowCount - 1).Value = rs2.Item(9).ToString
                           DataGridView2.Item(9, DataGridView2.RowCount - 1).Value = rs2.Item(10).ToString
                           DataGridView2.Item(10, DataGridView2.RowCount - 1).Value = rs2.Item(11).ToString
                           DataGridView2.Item(11, DataGridView2.RowCount - 1).Value = rs2.Item(12).ToString
                           DataGridView2.Item(12, DataGridView2.RowCount - 1).Value = rs2.Item(13).ToString
                           DataGridView2.Item(13, DataGridView2.RowCount - 1).Value = rs2.Item(14).ToString
                           DataGridView2.Item(14, DataGridView2.RowCount - 1).Value = rs2.Item(15).ToString
                           DataGridView2.Item(15, DataGridView2.RowCount - 1).Value = rs2.Item(16).ToString
                           DataGridView2.Item(16, DataGridView2.RowCount - 1).Value = rs2.Item(17).ToString
                           DataGridView2.Item(17, DataGridView2.RowCount - 1).Value = rs2.Item(18).ToString
                           DataGridView2.Item(18, DataGridView2.RowCount - 1).Value = rs2.Item(19).ToString
                           DataGridView2.Item(19, DataGridView2.RowCount - 1).Value = rs2.Item(20).ToString
                           DataGridView2.Item(20, DataGridView2.RowCount - 1).Value = rs2.Item(21).ToString
                           DataGridView2.Item(21, DataGridView2.RowCount - 1).Value = rs2.Item(22).ToString
                           DataGridView2.Item(22, DataGridView2.RowCount - 1).Value = rs2.Item(23).ToString
                           DataGridView2.Item(23, DataGridView2.RowCount - 1).Value = rs2.Item(24).ToString
                       Next
                       ' Closed before the CA count, which uses cmd3 and rs3 rather than rs2.
                       rs2.Close()
                   End If

                   '*****************CICLO DATI BENI SERVIZI CARATTERISTICA*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & IDFatt & ""
                   cmd3 = New OleDbCommand(strSql, objConnection)
                   ' rs3 is free here: on the first pass its CP header reader was closed, and on
                   ' later passes the previous Allegati count reader was closed.
                   rs3 = cmd3.ExecuteReader
                   rs3.Read()
                   d7 = CInt(rs3.Item(0))
                   rs3.Close()

                   If d7 > 0 Then
                       ' Six names, ordinals 0 to 5. DataGridView3 shows ordinals 2 to 5.
                       strSql = "SELECT ID,IDFattura, IDFatt, IDLinea, Tipo, Valore FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & IDFatt & ""
                       CMD = New OleDbCommand(strSql, objConnection)
                       rs = CMD.ExecuteReader
                       ' Ordinals 2 to 5 fill columns 1 to 4, so IDLinea is copied as stored into
                       ' column 2. No check is made that a matching line was loaded into
                       ' DataGridView2.
                       For k = 0 To d7 - 1
                           rs.Read()
                           ' DataGridView3 needs at least 5 columns.
                           DataGridView3.Rows.Add(1)
                           DataGridView3.Item(0, DataGridView3.RowCount - 1).Value = DataGridView3.RowCount - 1
                           DataGridView3.Item(1, DataGridView3.RowCount - 1).Value = rs.Item(2).ToString
                           DataGridView3.Item(2, DataGridView3.RowCount - 1).Value = rs.Item(3).ToString
                           DataGridView3.Item(3, DataGridView3.RowCount - 1).Value = rs.Item(4).ToString
                           DataGridView3.Item(4, DataGridView3.RowCount - 1).Value = rs.Item(5).ToString
                       Next
                       ' Closed before the line-level SM count, which uses cmd4 and rs4.
                       rs.Close()
                   End If

                   '*************CICLO DATI BENI SERVIZI SCONTI, MAGGIORAZIONI
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & IDFatt & ""
                   cmd4 = New OleDbCommand(strSql, objConnection)
                   ' rs4 was last used for the DG general data and is already closed.
                   rs4 = cmd4.ExecuteReader
                   rs4.Read()
                   d10 = CInt(rs4.Item(0))
                   rs4.Close()

                   If d10 > 0 Then
                       ' Seven names, ordinals 0 to 6, and Percentuale and Importo are the last
                       ' two.
                       strSql = "SELECT ID,IDFattura,IDFatt,IDLinea,Tipo,Percentuale,Importo FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & IDFatt & ""
                       CMD = New OleDbCommand(strSql, objConnection)
                       rs = CMD.ExecuteReader
                       ' Ordinals 2 to 6 fill columns 1 to 5, with IDLinea again in column 2.
                       For h = 0 To d10 - 1
                           rs.Read()
                           ' DataGridView16 needs at least 6 columns, since column 5 takes
                           ' Importo.
                           DataGridView16.Rows.Add(1)
                           DataGridView16.Item(0, DataGridView16.RowCount - 1).Value = DataGridView16.RowCount - 1
                           DataGridView16.Item(1, DataGridView16.RowCount - 1).Value = rs.Item(2).ToString
                           DataGridView16.Item(2, DataGridView16.RowCount - 1).Value = rs.Item(3).ToString
                           DataGridView16.Item(3, DataGridView16.RowCount - 1).Value = rs.Item(4).ToString
                           DataGridView16.Item(4, DataGridView16.RowCount - 1).Value = rs.Item(5).ToString
                           DataGridView16.Item(5, DataGridView16.RowCount - 1).Value = rs.Item(6).ToString
                       Next
                       ' Closed before the next count reopens rs.
                       rs.Close()
                   End If

                   '*****************CICLO DATI BENI SERVIZI DATI GENERALI*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & IDFatt & ""
                   CMD = New OleDbCommand(strSql, objConnection)
                   ' d1 counts the line-level general-data references for this IDFatt.
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d1 = CInt(rs.Item(0))
                   rs.Close()

                   If d1 > 0 Then
                       ' Eight names, ordinals 0 to 7. RifTesto, RifNumero and RifData land in
                       ' columns 4 to 6.
                       strSql = "SELECT ID,IDFattura, IDFatt, IDLinea, Tipo, RifTesto, RifNumero, RifData FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & IDFatt & ""
                       cmd4 = New OleDbCommand(strSql, objConnection)
                       rs4 = cmd4.ExecuteReader
                       ' Ordinals 2 to 7 fill columns 1 to 6, from IDFatt through RifData.
                       For h = 0 To d1 - 1
                           rs4.Read()
                           ' DataGridView18 needs at least 7 columns.
                           DataGridView18.Rows.Add(1)
                           DataGridView18.Item(0, DataGridView18.RowCount - 1).Value = DataGridView18.RowCount - 1
                           DataGridView18.Item(1, DataGridView18.RowCount - 1).Value = rs4.Item(2).ToString
                           DataGridView18.Item(2, DataGridView18.RowCount - 1).Value = rs4.Item(3).ToString
                           DataGridView18.Item(3, DataGridView18.RowCount - 1).Value = rs4.Item(4).ToString
                           DataGridView18.Item(4, DataGridView18.RowCount - 1).Value = rs4.Item(5).ToString
                           DataGridView18.Item(5, DataGridView18.RowCount - 1).Value = rs4.Item(6).ToString
                           DataGridView18.Item(6, DataGridView18.RowCount - 1).Value = rs4.Item(7).ToString
                       Next
                       ' Closed before the OA count, which uses CMD and rs.
                       rs4.Close()
                   End If

                   '*****************CICLO RIFERIMENTO AMMINISTRAZIONE*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & IDFatt & ""
                   CMD = New OleDbCommand(strSql, objConnection)
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d11 = CInt(rs.Item(0))
                   rs.Close()

                   ' OA counts are read into d11. The data query then reuses the same CMD and rs
                   ' that the count just released.
                   If d11 > 0 Then
                       ' OA, DCO, DCE, DR and DFC select the same nine columns. Each fills its
                       ' own grid, DataGridView7 to DataGridView11, with ordinals 2 to 8 in
                       ' columns 1 to 7.
                       strSql = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & IDFatt & ""
                       CMD = New OleDbCommand(strSql, objConnection)
                       rs = CMD.ExecuteReader
                       ' NumLinea lands in column 2, IDDoc in 3, Data in 4, NumItem in 5, CodCUP
                       ' in 6 and CodCIG in 7.
                       For k = 0 To d11 - 1
                           rs.Read()
                           ' DataGridView7 needs at least 8 columns, as does each of DataGridView8
                           ' to DataGridView11 below.
                           DataGridView7.Rows.Add(1)
                           DataGridView7.Item(0, DataGridView7.RowCount - 1).Value = DataGridView7.RowCount - 1
                           DataGridView7.Item(1, DataGridView7.RowCount - 1).Value = rs.Item(2).ToString
                           DataGridView7.Item(2, DataGridView7.RowCount - 1).Value = rs.Item(3).ToString
                           DataGridView7.Item(3, DataGridView7.RowCount - 1).Value = rs.Item(4).ToString
                           DataGridView7.Item(4, DataGridView7.RowCount - 1).Value = rs.Item(5).ToString
                           DataGridView7.Item(5, DataGridView7.RowCount - 1).Value = rs.Item(6).ToString
                           DataGridView7.Item(6, DataGridView7.RowCount - 1).Value = rs.Item(7).ToString
                           DataGridView7.Item(7, DataGridView7.RowCount - 1).Value = rs.Item(8).ToString
                       Next
                       rs.Close()
                   End If

                   '*****************CICLO RIFERIMENTO ORDINE DI CONTRATTO*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & IDFatt & ""
                   ' The DCO count uses cmd2 and rs2 and its data query uses cmd5 and rs5, so the
                   ' two readers never share a variable.
                   cmd2 = New OleDbCommand(strSql, objConnection)
                   rs2 = cmd2.ExecuteReader
                   rs2.Read()
                   d12 = CInt(rs2.Item(0))
                   rs2.Close()

                   If d12 > 0 Then
                       strSql = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & IDFatt & ""
                       cmd5 = New OleDbCommand(strSql, objConnection)
                       rs5 = cmd5.ExecuteReader
                       For k = 0 To d12 - 1
                           rs5.Read()
                           ' Rows from the DCO table go to DataGridView8 with the same nine-column
                           ' layout as OA.
                           DataGridView8.Rows.Add(1)
                           DataGridView8.Item(0, DataGridView8.RowCount - 1).Value = DataGridView8.RowCount - 1
                           DataGridView8.Item(1, DataGridView8.RowCount - 1).Value = rs5.Item(2).ToString
                           DataGridView8.Item(2, DataGridView8.RowCount - 1).Value = rs5.Item(3).ToString
                           DataGridView8.Item(3, DataGridView8.RowCount - 1).Value = rs5.Item(4).ToString
                           DataGridView8.Item(4, DataGridView8.RowCount - 1).Value = rs5.Item(5).ToString
                           DataGridView8.Item(5, DataGridView8.RowCount - 1).Value = rs5.Item(6).ToString
                           DataGridView8.Item(6, DataGridView8.RowCount - 1).Value = rs5.Item(7).ToString
                           DataGridView8.Item(7, DataGridView8.RowCount - 1).Value = rs5.Item(8).ToString
                       Next
                       ' Closed before the DCE count, which uses cmd4 and rs4.
                       rs5.Close()
                   End If

                   '*****************CICLO RIFERIMENTO CONVENZIONE*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & IDFatt & ""
                   ' d14 holds the DCE count, which is separate from d13 used later for DFC.
                   cmd4 = New OleDbCommand(strSql, objConnection)
                   rs4 = cmd4.ExecuteReader
                   rs4.Read()
                   d14 = CInt(rs4.Item(0))
                   rs4.Close()

                   If d14 > 0 Then
                       strSql = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & IDFatt & ""
                       cmd2 = New OleDbCommand(strSql, objConnection)
                       rs2 = cmd2.ExecuteReader
                       For k = 0 To d14 - 1
                           rs2.Read()
                           ' DCE rows go to DataGridView9 with the OA layout.
                           DataGridView9.Rows.Add(1)
                           DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = DataGridView9.RowCount - 1
                           DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = rs2.Item(2).ToString
                           DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = rs2.Item(3).ToString
                           DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = rs2.Item(4).ToString
                           DataGridView9.Item(4, DataGridView9.RowCount - 1).Value = rs2.Item(5).ToString
                           DataGridView9.Item(5, DataGridView9.RowCount - 1).Value = rs2.Item(6).ToString
                           DataGridView9.Item(6, DataGridView9.RowCount - 1).Value = rs2.Item(7).ToString
                           DataGridView9.Item(7, DataGridView9.RowCount - 1).Value = rs2.Item(8).ToString
                       Next
                       rs2.Close()
                   End If

                   '*****************CICLO RIFERIMENTO DA RIGA*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & IDFatt & ""
                   ' The DR count reuses cmd5 and rs5, which the DCO block left closed.
                   cmd5 = New OleDbCommand(strSql, objConnection)
                   rs5 = cmd5.ExecuteReader
                   rs5.Read()
                   d15 = CInt(rs5.Item(0))
                   rs5.Close()

                   If d15 > 0 Then
                       strSql = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & IDFatt & ""
                       cmd4 = New OleDbCommand(strSql, objConnection)
                       rs4 = cmd4.ExecuteReader
                       For k = 0 To d15 - 1
                           rs4.Read()
                           ' DR rows go to DataGridView10 with the OA layout.
                           DataGridView10.Rows.Add(1)
                           DataGridView10.Item(0, DataGridView10.RowCount - 1).Value = DataGridView10.RowCount - 1
                           DataGridView10.Item(1, DataGridView10.RowCount - 1).Value = rs4.Item(2).ToString
                           DataGridView10.Item(2, DataGridView10.RowCount - 1).Value = rs4.Item(3).ToString
                           DataGridView10.Item(3, DataGridView10.RowCount - 1).Value = rs4.Item(4).ToString
                           DataGridView10.Item(4, DataGridView10.RowCount - 1).Value = rs4.Item(5).ToString
                           DataGridView10.Item(5, DataGridView10.RowCount - 1).Value = rs4.Item(6).ToString
                           DataGridView10.Item(6, DataGridView10.RowCount - 1).Value = rs4.Item(7).ToString
                           DataGridView10.Item(7, DataGridView10.RowCount - 1).Value = rs4.Item(8).ToString
                       Next
                       rs4.Close()
                   End If

                   '*****************CICLO RIFERIMENTO A FATTURE COLLEGATE*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & IDFatt & ""
                   ' The DFC count goes into d13, and the reader in rs2 is closed before rs5 opens
                   ' for the data.
                   cmd2 = New OleDbCommand(strSql, objConnection)
                   rs2 = cmd2.ExecuteReader
                   rs2.Read()
                   d13 = CInt(rs2.Item(0))
                   rs2.Close()

                   If d13 > 0 Then
                       strSql = "SELECT ID,IDFattura, IDFatt, NumLinea, IDDoc, Data, NumItem, CodCUP, CodCIG FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & IDFatt & ""
                       cmd5 = New OleDbCommand(strSql, objConnection)
                       rs5 = cmd5.ExecuteReader
                       For k = 0 To d13 - 1
                           rs5.Read()
                           ' DFC rows go to DataGridView11 with the OA layout.
                           DataGridView11.Rows.Add(1)
                           DataGridView11.Item(0, DataGridView11.RowCount - 1).Value = DataGridView11.RowCount - 1
                           DataGridView11.Item(1, DataGridView11.RowCount - 1).Value = rs5.Item(2).ToString
                           DataGridView11.Item(2, DataGridView11.RowCount - 1).Value = rs5.Item(3).ToString
                           DataGridView11.Item(3, DataGridView11.RowCount - 1).Value = rs5.Item(4).ToString
                           DataGridView11.Item(4, DataGridView11.RowCount - 1).Value = rs5.Item(5).ToString
                           DataGridView11.Item(5, DataGridView11.RowCount - 1).Value = rs5.Item(6).ToString
                           DataGridView11.Item(6, DataGridView11.RowCount - 1).Value = rs5.Item(7).ToString
                           DataGridView11.Item(7, DataGridView11.RowCount - 1).Value = rs5.Item(8).ToString
                       Next
                       rs5.Close()
                   End If

                   '*****************CICLO RIFERIMENTO AL SAL*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & IDFatt & ""
                   ' d16 counts DSAL rows for this IDFatt.
                   CMD = New OleDbCommand(strSql, objConnection)
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d16 = CInt(rs.Item(0))
                   rs.Close()

                   If d16 > 0 Then
                       ' Only IDFatt and RiferimentoFase are shown, in columns 1 and 2.
                       strSql = "SELECT ID,IDFattura, IDFatt, RiferimentoFase FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & IDFatt & ""
                       CMD = New OleDbCommand(strSql, objConnection)
                       rs = CMD.ExecuteReader
                       For k = 0 To d16 - 1
                           rs.Read()
                           ' DataGridView12 needs at least 3 columns.
                           DataGridView12.Rows.Add(1)
                           DataGridView12.Item(0, DataGridView12.RowCount - 1).Value = DataGridView12.RowCount - 1
                           DataGridView12.Item(1, DataGridView12.RowCount - 1).Value = rs.Item(2).ToString
                           DataGridView12.Item(2, DataGridView12.RowCount - 1).Value = rs.Item(3).ToString
                       Next
                       rs.Close()
                   End If

                   '*****************CICLO DATI VEICOLO*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & IDFatt & ""
                   ' d17 counts vehicle-data rows, DV in the table name.
                   CMD = New OleDbCommand(strSql, objConnection)
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d17 = CInt(rs.Item(0))
                   rs.Close()

                   If d17 > 0 Then
                       ' Five names, ordinals 0 to 4. Data and TotPercorso land in columns 2 and
                       ' 3.
                       strSql = "SELECT ID,IDFattura, IDFatt, Data, TotPercorso FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & IDFatt & ""
                       CMD = New OleDbCommand(strSql, objConnection)
                       rs = CMD.ExecuteReader
                       For k = 0 To d17 - 1
                           rs.Read()
                           ' DataGridView19 needs at least 4 columns.
                           DataGridView19.Rows.Add(1)
                           DataGridView19.Item(0, DataGridView19.RowCount - 1).Value = DataGridView19.RowCount - 1
                           DataGridView19.Item(1, DataGridView19.RowCount - 1).Value = rs.Item(2).ToString
                           DataGridView19.Item(2, DataGridView19.RowCount - 1).Value = rs.Item(3).ToString
                           DataGridView19.Item(3, DataGridView19.RowCount - 1).Value = rs.Item(4).ToString
                       Next
                       rs.Close()
                   End If

                   '*****************CICLO DDT*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDDT WHERE IDFattura=" & IDFatt & ""
                   ' d24 counts DDT rows for this IDFatt.
                   cmd4 = New OleDbCommand(strSql, objConnection)
                   rs4 = cmd4.ExecuteReader
                   rs4.Read()
                   d24 = CInt(rs4.Item(0))
                   rs4.Close()

                   If d24 > 0 Then
                       ' Ordinals 2 to 6 fill columns 1 to 5, so DDTID lands in column 2 and
                       ' RifNumLinea in column 5.
                       strSql = "SELECT ID,IDFattura, IDFatt, DDTID , NumDDT, Data, RifNumLinea FROM FattureElettronicheCorpoSalvaDatiDDTDDT WHERE IDFattura=" & IDFatt & ""
                       cmd2 = New OleDbCommand(strSql, objConnection)
                       rs2 = cmd2.ExecuteReader
                       For k = 0 To d24 - 1
                           rs2.Read()
                           ' DataGridView13 needs at least 6 columns, since column 5 takes
                           ' RifNumLinea.
                           DataGridView13.Rows.Add(1)
                           DataGridView13.Item(0, DataGridView13.RowCount - 1).Value = DataGridView13.RowCount - 1
                           DataGridView13.Item(1, DataGridView13.RowCount - 1).Value = rs2.Item(2).ToString
                           DataGridView13.Item(2, DataGridView13.RowCount - 1).Value = rs2.Item(3).ToString
                           DataGridView13.Item(3, DataGridView13.RowCount - 1).Value = rs2.Item(4).ToString
                           DataGridView13.Item(4, DataGridView13.RowCount - 1).Value = rs2.Item(5).ToString
                           DataGridView13.Item(5, DataGridView13.RowCount - 1).Value = rs2.Item(6).ToString
                       Next
                       ' Closed before the transport count, which uses cmd5 and rs5.
                       rs2.Close()
                   End If

                   '*****************CICLO DDT DATI TRASPORTO*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDT WHERE IDFattura=" & IDFatt & ""
                   ' d8 counts transport-data rows for this IDFatt.
                   cmd5 = New OleDbCommand(strSql, objConnection)
                   rs5 = cmd5.ExecuteReader
                   rs5.Read()
                   d8 = CInt(rs5.Item(0))
                   rs5.Close()

                   If d8 > 0 Then
                       ' The list has 30 names, and ordinals 2 to 29 fill columns 1 to 28. IDDDT
                       ' (ordinal 3) lands in column 2 and DataOraConsegna in column 28. Adding a
                       ' name anywhere but the end shifts every later column.
                       strSql = "SELECT ID,IDFattura, IDFatt,IDDDT,"
                       ' Every fragment here ends with a comma except the last, which runs into
                       ' FROM. A missing comma would break the list.
                       strSql = strSql & "IDPaese , IDCodice, CodiceFiscale ,"
                       strSql = strSql & "Denominazione , Nome, Cognome,"
                       strSql = strSql & "Titolo , CodEORI , NumLicenzaGuida,"
                       strSql = strSql & "MezzoTrasporto , CausaleTrasporto , Numcolli ,"
                       strSql = strSql & "Descriz , PesoUM , PesoLordo ,"
                       strSql = strSql & "PesoNetto , DataOraRitiro, DataInizioTrasporto,"
                       strSql = strSql & "Resa , Indirizzo, Civico ,"
                       strSql = strSql & "CAP , Comune , Provincia,"
                       strSql = strSql & "Nazione, DataOraConsegna FROM FattureElettronicheCorpoSalvaDatiDDTDT WHERE IDFattura=" & IDFatt & ""
                       cmd3 = New OleDbCommand(strSql, objConnection)
                       rs3 = cmd3.ExecuteReader
                       For k = 0 To d8 - 1
                           ' The transport reader lives in rs3, so a failure inside this loop
                           ' leaves rs3 open for the Finally block to close.
                           rs3.Read()
                           ' DataGridView14 needs at least 29 columns, since column 28 takes
                           ' DataOraConsegna.
                           DataGridView14.Rows.Add(1)
                           DataGridView14.Item(0, DataGridView14.RowCount - 1).Value = DataGridView14.RowCount - 1
                           DataGridView14.Item(1, DataGridView14.RowCount - 1).Value = rs3.Item(2).ToString
                           DataGridView14.Item(2, DataGridView14.RowCount - 1).Value = rs3.Item(3).ToString
                           DataGridView14.Item(3, DataGridView14.RowCount - 1).Value = rs3.Item(4).ToString
                           DataGridView14.Item(4, DataGridView14.RowCount - 1).Value = rs3.Item(5).ToString
                           DataGridView14.Item(5, DataGridView14.RowCount - 1).Value = rs3.Item(6).ToString
                           DataGridView14.Item(6, DataGridView14.RowCount - 1).Value = rs3.Item(7).ToString
                           DataGridView14.Item(7, DataGridView14.RowCount - 1).Value = rs3.Item(8).ToString
                           DataGridView14.Item(8, DataGridView14.RowCount - 1).Value = rs3.Item(9).ToString
                           DataGridView14.Item(9, DataGridView14.RowCount - 1).Value = rs3.Item(10).ToString
                           DataGridView14.Item(10, DataGridView14.RowCount - 1).Value = rs3.Item(11).ToString
                           DataGridView14.Item(11, DataGridView14.RowCount - 1).Value = rs3.Item(12).ToString
                           DataGridView14.Item(12, DataGridView14.RowCount - 1).Value = rs3.Item(13).ToString
                           DataGridView14.Item(13, DataGridView14.RowCount - 1).Value = rs3.Item(14).ToString
                           DataGridView14.Item(14, DataGridView14.RowCount - 1).Value = rs3.Item(15).ToString
                           DataGridView14.Item(15, DataGridView14.RowCount - 1).Value = rs3.Item(16).ToString
                           DataGridView14.Item(16, DataGridView14.RowCount - 1).Value = rs3.Item(17).ToString
                           DataGridView14.Item(17, DataGridView14.RowCount - 1).Value = rs3.Item(18).ToString
                           DataGridView14.Item(18, DataGridView14.RowCount - 1).Value = rs3.Item(19).ToString
                           DataGridView14.Item(19, DataGridView14.RowCount - 1).Value = rs3.Item(20).ToString
                           DataGridView14.Item(20, DataGridView14.RowCount - 1).Value = rs3.Item(21).ToString
                           DataGridView14.Item(21, DataGridView14.RowCount - 1).Value = rs3.Item(22).ToString
                           DataGridView14.Item(22, DataGridView14.RowCount - 1).Value = rs3.Item(23).ToString
                           DataGridView14.Item(23, DataGridView14.RowCount - 1).Value = rs3.Item(24).ToString
                           DataGridView14.Item(24, DataGridView14.RowCount - 1).Value = rs3.Item(25).ToString
                           DataGridView14.Item(25, DataGridView14.RowCount - 1).Value = rs3.Item(26).ToString
                           DataGridView14.Item(26, DataGridView14.RowCount - 1).Value = rs3.Item(27).ToString
                           DataGridView14.Item(27, DataGridView14.RowCount - 1).Value = rs3.Item(28).ToString
                           DataGridView14.Item(28, DataGridView14.RowCount - 1).Value = rs3.Item(29).ToString
                       Next
                       ' Closed before the FP count reuses cmd5 and rs5.
                       rs3.Close()
                   End If

                   '*****************CICLO DDT DATI FATTURAPRINCIPALE*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTFP WHERE IDFattura=" & IDFatt & ""
                   ' d25 counts FP rows for this IDFatt.
                   cmd5 = New OleDbCommand(strSql, objConnection)
                   rs5 = cmd5.ExecuteReader
                   rs5.Read()
                   d25 = CInt(rs5.Item(0))
                   rs5.Close()

                   If d25 > 0 Then
                       ' Ordinals 2 to 4 (IDFatt, Numero, Data) fill columns 1 to 3.
                       strSql = "SELECT ID,IDFattura,IDFatt,Numero,Data FROM FattureElettronicheCorpoSalvaDatiDDTFP WHERE IDFattura=" & IDFatt & ""
                       cmd4 = New OleDbCommand(strSql, objConnection)
                       rs4 = cmd4.ExecuteReader
                       For k = 0 To d25 - 1
                           rs4.Read()
                           ' DataGridView15 needs at least 4 columns.
                           DataGridView15.Rows.Add(1)
                           DataGridView15.Item(0, DataGridView15.RowCount - 1).Value = DataGridView15.RowCount - 1
                           DataGridView15.Item(1, DataGridView15.RowCount - 1).Value = rs4.Item(2).ToString
                           DataGridView15.Item(2, DataGridView15.RowCount - 1).Value = rs4.Item(3).ToString
                           DataGridView15.Item(3, DataGridView15.RowCount - 1).Value = rs4.Item(4).ToString
                       Next
                       rs4.Close()
                   End If

                   '*****************CICLO PAGAMENTO*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiPagamento WHERE IDFattura=" & IDFatt & ""
                   ' d18 counts payment rows for this IDFatt.
                   CMD = New OleDbCommand(strSql, objConnection)
                   rs = CMD.ExecuteReader
                   rs.Read()
                   d18 = CInt(rs.Item(0))
                   rs.Close()

                   If d18 > 0 Then
                       ' Ordinals 2 to 24 fill columns 1 to 23, in the order of this list.
                       strSql = "SELECT ID,IDFattura, IDFatt, CondizioniPagamento,"
                       ' The payment list has 25 names, ordinals 0 to 24. Each name is used as it
                       ' stands, OmportoPagamento included, since the query matches names exactly.
                       strSql = strSql & "Beneficiario, ModalitaPagamento, DataRifTerminiPagamento,"
                       strSql = strSql & "GiorniTerminiPagamento, DataScadenzaPagamento, OmportoPagamento,"
                       strSql = strSql & "CodUfficioPostale, CognomeQuietanza, NomeQuietanza,"
                       strSql = strSql & "CFQuietanza, TitoloQuietanza, IstitutoFinanziario,"
                       strSql = strSql & "IBAN, ABI, CAB,"
                       strSql = strSql & "BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato,"
                       strSql = strSql & "PenalitaPagamentoRitardato, DataDecorrenzaPenale, CodicePagamento FROM FattureElettronicheCorpoSalvaDatiPagamento WHERE IDFattura=" & IDFatt & ""
                       cmd5 = New OleDbCommand(strSql, objConnection)
                       rs5 = cmd5.ExecuteReader
                       For h = 0 To d18 - 1
                           rs5.Read()
                           ' DataGridView21 needs at least 24 columns, since column 23 takes
                           ' CodicePagamento.
                           DataGridView21.Rows.Add(1)
                           DataGridView21.Item(0, DataGridView21.RowCount - 1).Value = DataGridView21.RowCount - 1
                           DataGridView21.Item(1, DataGridView21.RowCount - 1).Value = rs5.Item(2).ToString
                           DataGridView21.Item(2, DataGridView21.RowCount - 1).Value = rs5.Item(3).ToString
                           DataGridView21.Item(3, DataGridView21.RowCount - 1).Value = rs5.Item(4).ToString
                           DataGridView21.Item(4, DataGridView21.RowCount - 1).Value = rs5.Item(5).ToString
                           DataGridView21.Item(5, DataGridView21.RowCount - 1).Value = rs5.Item(6).ToString
                           DataGridView21.Item(6, DataGridView21.RowCount - 1).Value = rs5.Item(7).ToString
                           DataGridView21.Item(7, DataGridView21.RowCount - 1).Value = rs5.Item(8).ToString
                           DataGridView21.Item(8, DataGridView21.RowCount - 1).Value = rs5.Item(9).ToString
                           DataGridView21.Item(9, DataGridView21.RowCount - 1).Value = rs5.Item(10).ToString
                           DataGridView21.Item(10, DataGridView21.RowCount - 1).Value = rs5.Item(11).ToString
                           DataGridView21.Item(11, DataGridView21.RowCount - 1).Value = rs5.Item(12).ToString
                           DataGridView21.Item(12, DataGridView21.RowCount - 1).Value = rs5.Item(13).ToString
                           DataGridView21.Item(13, DataGridView21.RowCount - 1).Value = rs5.Item(14).ToString
                           DataGridView21.Item(14, DataGridView21.RowCount - 1).Value = rs5.Item(15).ToString
                           DataGridView21.Item(15, DataGridView21.RowCount - 1).Value = rs5.Item(16).ToString
                           DataGridView21.Item(16, DataGridView21.RowCount - 1).Value = rs5.Item(17).ToString
                           DataGridView21.Item(17, DataGridView21.RowCount - 1).Value = rs5.Item(18).ToString
                           DataGridView21.Item(18, DataGridView21.RowCount - 1).Value = rs5.Item(19).ToString
                           DataGridView21.Item(19, DataGridView21.RowCount - 1).Value = rs5.Item(20).ToString
                           DataGridView21.Item(20, DataGridView21.RowCount - 1).Value = rs5.Item(21).ToString
                           DataGridView21.Item(21, DataGridView21.RowCount - 1).Value = rs5.Item(22).ToString
                           DataGridView21.Item(22, DataGridView21.RowCount - 1).Value = rs5.Item(23).ToString
                           DataGridView21.Item(23, DataGridView21.RowCount - 1).Value = rs5.Item(24).ToString
                       Next
                       ' Closed before the Allegati count, which uses cmd3 and rs3.
                       rs5.Close()
                   End If

                   '*****************CICLO ALLEGATI*****************
                   strSql = "SELECT count(*) FROM FattureElettronicheCorpoSalvaAllegati WHERE IDFattura=" & IDFatt & ""
                   ' d23 counts attachment rows for this IDFatt.
                   cmd3 = New OleDbCommand(strSql, objConnection)
                   rs3 = cmd3.ExecuteReader
                   rs3.Read()
                   d23 = CInt(rs3.Item(0))
                   rs3.Close()

                   If d23 > 0 Then
                       ' Ordinals 2 to 7 fill columns 1 to 6, and every value is stored as its
                       ' ToString text.
                       strSql = "SELECT ID,IDFattura , IDFatt , Allegato,"
                       ' Together with the first fragment this gives eight names, ordinals 0 to 7.
                       strSql = strSql & "NomeAllegato , AlgoritmoDiCompressione , FormatoAllegato,"
                       strSql = strSql & "DescrizioneAllegato FROM FattureElettronicheCorpoSalvaAllegati WHERE IDFattura=" & IDFatt & ""
                       cmd2 = New OleDbCommand(strSql, objConnection)
                       rs2 = cmd2.ExecuteReader
                       For m = 0 To d23 - 1
                           rs2.Read()
                           ' DataGridView22 needs at least 7 columns.
                           DataGridView22.Rows.Add(1)
                           DataGridView22.Item(0, DataGridView22.RowCount - 1).Value = DataGridView22.RowCount - 1
                           DataGridView22.Item(1, DataGridView22.RowCount - 1).Value = rs2.Item(2).ToString
                           DataGridView22.Item(2, DataGridView22.RowCount - 1).Value = rs2.Item(3).ToString
                           DataGridView22.Item(3, DataGridView22.RowCount - 1).Value = rs2.Item(4).ToString
                           DataGridView22.Item(4, DataGridView22.RowCount - 1).Value = rs2.Item(5).ToString
                           DataGridView22.Item(5, DataGridView22.RowCount - 1).Value = rs2.Item(6).ToString
                           DataGridView22.Item(6, DataGridView22.RowCount - 1).Value = rs2.Item(7).ToString
                       Next
                       ' The last section reader of the pass. The outer Next then reads the
                       ' following invoice row from rsDocumenti.
                       rs2.Close()
                   End If

               Next
               Finally
               ' Any section reader still open is closed first. On the normal path this closes only
               ' after every invoice row for the DOC has been processed, because the loop above
               ' reads from it on each pass.
               ChiudiLettore(rs)
               ' On the normal path every section reader is already closed, so these calls only
               ' act after an exception leaves one open.
               ChiudiLettore(rs2)
               ChiudiLettore(rs3)
               ChiudiLettore(rs4)
               ChiudiLettore(rs5)
               ' Closed last, after the section readers. Closing it before them would not matter
               ' for them, but its Read calls end only here.
               rsDocumenti.Close()
               End Try
           End If



       End Sub

       ''' <summary>
       ''' Closes a reader only when one was ever opened and is still open. Passing Nothing or a
       ''' closed reader does nothing, which lets the Finally block call it for all five section
       ''' readers without tracking which ones ran.
       ''' </summary>
       Private Sub ChiudiLettore(ByVal lettore As OleDbDataReader)
           ' AndAlso stops before IsClosed when lettore is Nothing, so that property is never read
           ' on a missing reader.
           If lettore IsNot Nothing AndAlso Not lettore.IsClosed Then
               lettore.Close()
           End If
       End Sub

End Class
