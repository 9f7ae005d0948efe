' Provides maintenance tools over a Jet (Access) database reached through OleDb: resetting
' non-numeric prices to '0,00', scaling purchase and sale prices by a percentage, rewriting
' customer records whose fields cannot be read, and deleting every product of a chosen line. Each
' button handler asks for confirmation and calls a worker routine that opens and closes the shared
' objConnection itself. The handler then reopens the connection to append an audit row to
' Operazioni, naming the user from Principale.TextBox6. Connection strings, IDRete and NomeLocale
' are read from Principale text boxes once, when the form object is constructed, so later edits
' there do not reach an existing form. Line deletion runs EliminaLinea, which calls Elimina for
' each product while its reader is still open, and Elimina may call sincronizza to delete the
' matching row from a MySQL table.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Web
Imports System.Runtime.InteropServices

Public Class StrumentiMerce
    ''' <summary>
    ''' Shared by every routine here. Each routine opens it only if it is closed, and most close it
    ''' before returning. Elimina never closes it, because it runs inside EliminaLinea's reader loop
    ''' and closing the connection there would invalidate the open reader.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Used only by sincronizza, which opens and closes it once for each deleted product.
    ''' </summary>
    Private objConnection3 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' An empty value disables the remote delete in Elimina. Otherwise it is appended to "TAB" to
    ''' form the remote table name, so a value of 42 targets table TAB42.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text
    ''' <summary>
    ''' Bound as a parameter in sincronizza, so only remote rows belonging to this local site are
    ''' counted and deleted.
    ''' </summary>
    Dim NomeLocale As String = Principale.TextBoxLocal.Text
    ''' <summary>
    ''' The flags are written back through the ByRef Description argument. The Boolean result and
    ''' the flags are both kept by ConnessioneInternet.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    ''' <summary>
    ''' Set by ConnessioneInternet and read right afterwards by Elimina; nothing else uses it.
    ''' </summary>
    Dim Connessione As Boolean
    ''' <summary>
    ''' Raw flag word from InternetGetConnectedState. Elimina masks it with &amp;H7 to test the
    ''' connection-type bits.
    ''' </summary>
    Dim StatoInternet As Integer
    ''' <summary>
    ''' Elimina tries the online deletion only when this equals 1.
    ''' </summary>
    Dim ModuloROL As Integer = 0

    Private Sub StrumentiMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Two passes with the same pattern: count the rows, read ID plus two price columns, and issue
    ''' one UPDATE per non-numeric value. The first pass covers Campo2 and Campo7 in Merce, the
    ''' second covers CampoV1 and CampoV2 in Table20. Only the Merce pass adds to Correzione, so the
    ''' final message does not include Table20 fixes.
    ''' </summary>
    Private Sub TabControlloMerce()
        ' Counts values reset, not rows. A Merce row with both prices non-numeric adds 2.
        Dim Correzione As Integer = 0
        Dim StringaSQL As String
        Dim objCmd As OleDbCommand
        Dim objCmd2 As OleDbCommand
        Dim conteggioR1 As OleDbDataReader
        Dim conteggioR2 As OleDbDataReader
        Dim NumeroRecord As Object
        Dim NumeroRecord2 As Object

        Try
            ' Opened here because Button2_Click calls this routine with the connection closed. If
            ' an earlier failure left it open, the state check reuses the open connection.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            'Conteggio Record
            StringaSQL = "SELECT count(*) FROM Merce"
            objCmd = New OleDbCommand(StringaSQL, objConnection)
            ' count(*) is read through a reader rather than ExecuteScalar. The result goes into an
            ' Object, and the later comparisons and loop bounds rely on late-bound numeric
            ' conversion.
            conteggioR1 = objCmd.ExecuteReader()
            conteggioR1.Read()
            NumeroRecord = conteggioR1(0)
            conteggioR1.Close()

            ' On an empty Merce table the row loop is skipped entirely, and the Table20 pass still
            ' runs.
            If NumeroRecord > 0 Then

                StringaSQL = "SELECT ID,Campo2,Campo7 FROM Merce"
                Dim objCmdLettura As OleDbCommand
                objCmdLettura = New OleDbCommand(StringaSQL, objConnection)
                Dim RD As OleDbDataReader
                RD = objCmdLettura.ExecuteReader
                Dim Con As Integer

                ' The loop runs exactly the counted number of times and ignores Read's return
                ' value. It depends on the count still matching the rows the SELECT returns.
                For Con = 0 To NumeroRecord - 1
                    RD.Read()
                    ' IsNumeric follows the current culture. A text value such as "abc" fails the
                    ' test and is overwritten with the literal '0,00'.
                    If IsNumeric(RD(1)) = False Then
                        ' RD(0) is concatenated unquoted, so the WHERE clause matches ID as a
                        ' numeric column.
                        StringaSQL = "UPDATE Merce SET Campo2='0,00' WHERE ID=" & RD(0)
                        Dim objAda As OleDbDataAdapter
                        Dim objCmd5 As OleDbCommand
                        objCmd5 = New OleDbCommand(StringaSQL, objConnection)
                        ' ExecuteScalar is only a way to run the UPDATE here. An UPDATE returns no
                        ' row, so nothing useful is assigned.
                        objAda = objCmd5.ExecuteScalar
                        Correzione = Correzione + 1
                    End If
                    ' Checked separately from Campo2, so one row can be updated twice in the same
                    ' iteration.
                    If IsNumeric(RD(2)) = False Then
                        StringaSQL = "UPDATE Merce SET Campo7='0,00' WHERE ID=" & RD(0)
                        Dim objAda As OleDbDataAdapter
                        Dim objCmd5 As OleDbCommand
                        objCmd5 = New OleDbCommand(StringaSQL, objConnection)
                        objAda = objCmd5.ExecuteScalar
                        Correzione = Correzione + 1
                    End If
                Next
                RD.Close()
            End If
            'conteggio codice
            StringaSQL = "SELECT count(*) FROM Table20"
            objCmd2 = New OleDbCommand(StringaSQL, objConnection)
            conteggioR2 = objCmd2.ExecuteReader()
            conteggioR2.Read()
            NumeroRecord2 = conteggioR2(0)
            conteggioR2.Close()
            If NumeroRecord2 > 0 Then
                StringaSQL = "SELECT ID,CampoV1,CampoV2 FROM Table20"
                Dim objCmdLettura2 As OleDbCommand
                objCmdLettura2 = New OleDbCommand(StringaSQL, objConnection)
                Dim RD2 As OleDbDataReader
                RD2 = objCmdLettura2.ExecuteReader
                Dim Con As Integer
                ' Same fixed-count loop as for Merce, bounded by the Table20 count taken just
                ' before.
                For Con = 0 To NumeroRecord2 - 1
                    RD2.Read()
                    If IsNumeric(RD2(1)) = False Then
                        StringaSQL = "UPDATE Table20 SET CampoV1='0,00' WHERE ID=" & RD2(0)
                        Dim objAda2 As OleDbDataAdapter
                        Dim objCmd6 As OleDbCommand
                        objCmd6 = New OleDbCommand(StringaSQL, objConnection)
                        objAda2 = objCmd6.ExecuteScalar
                    End If
                    If IsNumeric(RD2(2)) = False Then
                        StringaSQL = "UPDATE Table20 SET CampoV2='0,00' WHERE ID=" & RD2(0)
                        Dim objAda2 As OleDbDataAdapter
                        Dim objCmd6 As OleDbCommand
                        objCmd6 = New OleDbCommand(StringaSQL, objConnection)
                        objAda2 = objCmd6.ExecuteScalar
                    End If
                Next
                RD2.Close()
            End If
            
            ' Closed before the message box, so Button2_Click's own open-if-closed check reopens
            ' it for the audit row.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' Chr(13) & Chr(10) puts the counter on a second line, for example "5 prezzi corretti
            ' in '0,00'." after five resets.
            MsgBox("Controllo Cifre Terminato." & Chr(13) & Chr(10) & Correzione & " prezzi corretti in '0,00'.", MsgBoxStyle.Information, vbNullString)
            Exit Sub
        Catch ex As Exception
            ' Any exception ends the whole repair with a generic message showing
            ' Principale.TextBoxTelTec. Updates already executed stay applied. Unlike
            ' TabControlloAnagrafica, this handler does not close the connection.
            MsgBox("La procedure non può essere conclusa. Contattare il fornitore del prodotto. " & Principale.TextBoxTelTec.Text, MsgBoxStyle.Critical, vbNullString)
        End Try
    End Sub
    ''' <summary>
    ''' After a Yes, the repair runs and then the audit row is always written. TabControlloMerce
    ''' swallows its own exceptions, so a failed repair is still logged as used.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox("Questa operazione corregge i prezzi di acquisto e di vendita, portandoli al valore '0,00' , nel caso in cui siano stati inseriti in un formato non numerico." & Chr(13) & Chr(10) & "L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo, vbNullString) = MsgBoxResult.Yes Then
            'RIPARAZIONE CIFRE
            TabControlloMerce()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            'Scrittura Operazione Utente
            Dim testo As String = Principale.TextBox6.Text
            ' Doubling single quotes lets the user name sit inside a quoted SQL literal without
            ' ending it early.
            testo = testo.Replace("'", "''")
            ' Now.Date is turned into text with the current culture. The hour and minute are not
            ' zero padded, so 09:05 is stored as "9:5".
            Dim stringaSQL As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Utilizzato lo Strumento di Sistema ''Riparazione Prezzi Merce'' ','" & testo & "');"
            Dim objcmd2 As OleDbCommand
            objcmd2 = New OleDbCommand(stringaSQL, objConnection)
            Dim objAda As OleDbDataAdapter
            ' Runs the INSERT; the returned value is not used.
            objAda = objcmd2.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only users whose Principale.TextBox1 reads exactly "Amministratore" may scale prices.
    ''' Everyone else gets a message, and an audit row records the refused attempt with the
    ''' direction, percentage and price types they had selected. Administrators must confirm twice
    ''' before TabModificaPercentualeMerce runs and the audit row is written.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'PROTEZIONE ACCESSO UTENTI STANDARD AL PRESENTE STRUMENTO
        If Principale.TextBox1.Text <> "Amministratore" Then
            MsgBox("Questa operazione può essere effettuata solo da Utenti Amministratori.", MsgBoxStyle.Information, vbNullString)
            'Scrittura Operazione Utente
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim testo As String = Principale.TextBox6.Text
            testo = testo.Replace("'", "''")
            ' RadioButton14 checked means decrease. Any other state is logged as "incremento",
            ' which mirrors TabModificaPercentualeMerce testing RadioButton13.
            Dim Op As String = "incremento"
            If RadioButton14.Checked = True Then
                Op = "decremento"
            End If
            ' Builds the price-type label from the two check boxes. Both checked gives " Acquisto
            ' e Vendita ", CheckBox24 alone " Acquisto ", CheckBox25 alone " Vendita ", and
            ' neither "nessuno".
            Dim AO As String = "nessuno"
            If CheckBox24.Checked = True Then
                AO = " Acquisto "
                If CheckBox25.Checked = True Then
                    AO = " Acquisto e Vendita "
                End If
            Else
                If CheckBox25.Checked = True Then
                    AO = " Vendita "
                End If
            End If
            ' The audit text contains the raw NumericUpDown1 value, so a setting of 10 is logged
            ' as "del 10%".
            Dim stringaSQL As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Tentativo NEGATO da parte di un NON Amministratore di usare lo Strumento di Sistema ''Correzione Prezzi Merce'' " & Op & " del " & NumericUpDown1.Value & "% - Tipologia " & AO & "','" & testo & "');"
            Dim objcmd2 As OleDbCommand
            objcmd2 = New OleDbCommand(stringaSQL, objConnection)
            Dim objAda As OleDbDataAdapter
            objAda = objcmd2.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        Else
            ' The first of two confirmations. Declining either one leaves the data and the audit
            ' log untouched.
            If MsgBox("Questa operazione Modifica aumentando o diminuendo i prezzi di acquisto e/o di vendita, di tutti i prodotti presenti nei magazzini, della percentuale indicata." & Chr(13) & Chr(10) & "L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo, vbNullString) = MsgBoxResult.Yes Then
                If MsgBox("Questa operazione richiede una seconda conferma di sicurezza." & Chr(13) & Chr(10) & "Questa operazione Modifica aumentando o diminuendo i prezzi di acquisto e/o di vendita, di tutti i prodotti presenti nei magazzini, della percentuale indicata." & Chr(13) & Chr(10) & "L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo, vbNullString) = MsgBoxResult.Yes Then
                    ' Runs before the audit row and catches its own exceptions, so the row is
                    ' written even if the update failed part way.
                    TabModificaPercentualeMerce()
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    'Scrittura Operazione Utente
                    Dim testo As String = Principale.TextBox6.Text
                    testo = testo.Replace("'", "''")
                    Dim Op As String = "incremento"
                    If RadioButton14.Checked = True Then
                        Op = "decremento"
                    End If
                    Dim AO As String = "nessuno"
                    If CheckBox24.Checked = True Then
                        AO = " Acquisto "
                        If CheckBox25.Checked = True Then
                            AO = " Acquisto e Vendita "
                        End If
                    Else
                        If CheckBox25.Checked = True Then
                            AO = " Vendita "
                        End If
                    End If
                    Dim stringaSQL As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Utilizzato lo Strumento di Sistema ''Correzione Prezzi Merce'' " & Op & " del " & NumericUpDown1.Value & "% - Tipologia " & AO & "','" & testo & "');"
                    Dim objcmd2 As OleDbCommand
                    objcmd2 = New OleDbCommand(stringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objcmd2.ExecuteScalar
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies one percentage to whole columns with set-based UPDATEs. For purchase prices
    ''' (CheckBox24) it touches Merce.Campo2, Materiale.PrezzoA and Table20.CampoV1. For sale prices
    ''' (CheckBox25) it touches Merce.Campo7, Materiale.PrezzoV and Table20.CampoV2. With neither
    ''' box checked no UPDATE runs, and the message still reports the Merce row count.
    ''' </summary>
    Private Sub TabModificaPercentualeMerce()
        ' Called before any change is made.
        Principale.SaveExtra()
        Dim Numero As Integer = 0
        ' Decimal to Integer conversion rounds to the nearest value, with halves going to the even
        ' neighbour. If the control allowed decimals, 2.5 would become 2 and 3.5 would become 4.
        Dim percentuale As Integer = NumericUpDown1.Value
        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            'Conteggio Record
            Dim StringaSQL As String = "SELECT count(*) FROM Merce"
            Dim objCmd As OleDbCommand
            objCmd = New OleDbCommand(StringaSQL, objConnection)
            Dim conteggioR As OleDbDataReader
            conteggioR = objCmd.ExecuteReader()
            conteggioR.Read()
            Dim NumeroRecord = conteggioR(0)
            conteggioR.Close()
            ' Used only in the final message. It is the number of Merce rows, not the number of
            ' prices actually changed.
            Numero = NumeroRecord
            ' RadioButton13 checked means increase. Any other state runs the decrease branch.
            If RadioButton13.Checked = True Then
                If CheckBox24.Checked = True Then
                    ' The percentage is embedded as an integer literal. For Campo2 = 10 and
                    ' percentuale = 15, the new value is 10 + 10*15/100 = 11.5.
                    StringaSQL = "UPDATE Merce SET Campo2=Campo2+(Campo2*" & percentuale & "/100) "
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar

                    'Magazzini
                    StringaSQL = "UPDATE Materiale SET PrezzoA=PrezzoA+(PrezzoA*" & percentuale & "/100)"
                    Dim objcmd3 As OleDbCommand
                    objcmd3 = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda3 As OleDbDataAdapter
                    objAda3 = objcmd3.ExecuteScalar
                End If
                If CheckBox25.Checked = True Then
                    StringaSQL = "UPDATE Merce SET Campo7=Campo7+(Campo7*" & percentuale & "/100) "
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar

                    'Magazzini
                    StringaSQL = "UPDATE Materiale SET PrezzoV=PrezzoV+(PrezzoV*" & percentuale & "/100)"
                    Dim objcmd3 As OleDbCommand
                    objcmd3 = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda3 As OleDbDataAdapter
                    objAda3 = objcmd3.ExecuteScalar
                End If
            Else
                'DECREMENTO
                If CheckBox24.Checked = True Then
                    ' A decrease of 15 turns 11.5 into 11.5 - 1.725 = 9.775. An increase followed
                    ' by an equal decrease therefore does not restore the original 10.
                    StringaSQL = "UPDATE Merce SET Campo2=Campo2-(Campo2*" & percentuale & "/100) "
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar

                    'Magazzini
                    StringaSQL = "UPDATE Materiale SET PrezzoA=PrezzoA-(PrezzoA*" & percentuale & "/100)"
                    Dim objcmd3 As OleDbCommand
                    objcmd3 = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda3 As OleDbDataAdapter
                    objAda3 = objcmd3.ExecuteScalar
                End If
                If CheckBox25.Checked = True Then
                    StringaSQL = "UPDATE Merce SET Campo7=Campo7-(Campo7*" & percentuale & "/100) "
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar

                    'Magazzini
                    StringaSQL = "UPDATE Materiale SET PrezzoV=PrezzoV-(PrezzoV*" & percentuale & "/100)"
                    Dim objcmd3 As OleDbCommand
                    objcmd3 = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda3 As OleDbDataAdapter
                    objAda3 = objcmd3.ExecuteScalar
                End If
            End If

            ' The Table20 columns are updated in a second branch on the same RadioButton13 and
            ' check box conditions, after all Merce and Materiale changes.
            If RadioButton13.Checked = True Then
                If CheckBox24.Checked = True Then
                    'RIPARAZIONE CODICE DECIMALI
                    StringaSQL = "UPDATE Table20 SET CampoV1=CampoV1+(CampoV1*" & percentuale & "/100)"
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar
                End If
                If CheckBox25.Checked = True Then
                    StringaSQL = "UPDATE Table20 SET CampoV2=CampoV2+(CampoV2*" & percentuale & "/100)"
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar
                End If
            Else
                'DECREMENTO
                If CheckBox24.Checked = True Then
                    'RIPARAZIONE CODICE DECIMALI
                    StringaSQL = "UPDATE Table20 SET CampoV1=CampoV1-(CampoV1*" & percentuale & "/100)"
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar
                End If
                If CheckBox25.Checked = True Then
                    StringaSQL = "UPDATE Table20 SET CampoV2=CampoV2-(CampoV2*" & percentuale & "/100)"
                    Dim objCmdUpd As OleDbCommand
                    objCmdUpd = New OleDbCommand(StringaSQL, objConnection)
                    Dim objAda As OleDbDataAdapter
                    objAda = objCmdUpd.ExecuteScalar
                End If
            End If
            ' Reached only when every UPDATE succeeded. Each statement is committed on its own,
            ' with no transaction around them.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' For 120 Merce rows and 5 percent this reports "120 prezzi corretti del 5%".
            MsgBox("Modifiche Cifre Terminate." & Chr(13) & Chr(10) & Numero & " prezzi corretti del " & percentuale & "%", MsgBoxStyle.Information, vbNullString)
        Catch ex As Exception
            ' An exception after some UPDATEs leaves those tables changed while the later ones are
            ' not.
            MsgBox("La procedure non può essere conclusa. Contattare il fornitore del prodotto. " & Principale.TextBoxTelTec.Text, MsgBoxStyle.Critical, vbNullString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the customer-record repair after a Yes and then logs its use. The repair catches its
    ''' own exceptions, so the audit row is written either way.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox("Questa operazione corregge solamente la tipologia dei dati anagrafici dei clienti inseriti i modo errato." & Chr(13) & Chr(10) & "L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo, vbNullString) = MsgBoxResult.Yes Then
            'RIPARAZIONE CLIENTI
            TabControlloAnagrafica()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            'Scrittura Operazione Utente
            Dim testo As String = Principale.TextBox6.Text
            testo = testo.Replace("'", "''")
            Dim stringaSQL As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Utilizzato lo Strumento di Sistema ''Riparazione Anagrafica'' ','" & testo & "');"
            Dim objcmd2 As OleDbCommand
            objcmd2 = New OleDbCommand(stringaSQL, objConnection)
            Dim objAda As OleDbDataAdapter
            objAda = objcmd2.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
       
    End Sub
    ''' <summary>
    ''' Reads every Anagrafica row with SELECT * and takes each field by position, 1 to 32. Each
    ''' field is read inside its own Try, and a failure substitutes "" for text or DateTimePicker1's
    ''' date for the two dates. Any row with at least one failure is written back in full with a
    ''' single UPDATE. The positions must match the column names in that UPDATE, because the code
    ''' reads by index but writes by name.
    ''' </summary>
    Private Sub TabControlloAnagrafica()
        Dim Correzione As Integer = 0
        Dim RagSoc, Cognome, Nome, CF, Sesso, PIVA, ResC, ResI, ResN, ResCAP, ResS, DomC, DomI, DomN, DomCAP, DomS As String
        Dim Tel1, Fax1, Cell1, Mail1, Tel2, Fax2, Cell2, Mail2, Nota1, Nota2, Nota3, Nota4, ResP, DomP As String
        Dim DataN, Data As Date
        ' Per-row flag set to 1 by any failed field and reset at the end of each iteration.
        Dim Conta As Integer = 0
        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            'CONTEGGIO RECORD
            Dim StringaSQL As String = "SELECT count(*) FROM Anagrafica"
            Dim objCmd As OleDbCommand
            objCmd = New OleDbCommand(StringaSQL, objConnection)
            Dim conteggioR As OleDbDataReader
            conteggioR = objCmd.ExecuteReader()
            conteggioR.Read()
            Dim NumeroRecord = conteggioR(0)
            conteggioR.Close()
            ' An empty table skips the loop and still reports 0 values corrected.
            If NumeroRecord > 0 Then
                StringaSQL = "SELECT * FROM Anagrafica"
                Dim objCmdSel As OleDbCommand
                objCmdSel = New OleDbCommand(StringaSQL, objConnection)
                Dim R As OleDbDataReader
                R = objCmdSel.ExecuteReader
                Dim Num As Integer
                ' Bounded by the earlier count, like the other repair loops. The return of Read is
                ' ignored.
                For Num = 0 To NumeroRecord - 1
                    R.Read()
                    Try
                        ' DBNull.ToString returns an empty string, so a null text field does not
                        ' reach the Catch. Only a read that throws counts as a correction.
                        RagSoc = R(1).ToString.Replace("'", "''")
                    Catch
                        RagSoc = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Cognome = R(2).ToString.Replace("'", "''")
                    Catch
                        Cognome = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Nome = R(3).ToString.Replace("'", "''")
                    Catch
                        Nome = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        CF = R(4).ToString.Replace("'", "''")
                    Catch
                        CF = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ' A null or non-date value cannot be assigned to Date and throws. Such a
                        ' value is replaced by the date chosen in DateTimePicker1.
                        DataN = R(5)
                    Catch
                        ' The time part is dropped, so the replacement value always carries
                        ' midnight.
                        DataN = DateTimePicker1.Value.Date
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Sesso = R(6).ToString.Replace("'", "''")
                    Catch
                        Sesso = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        PIVA = R(7).ToString.Replace("'", "''")
                    Catch
                        PIVA = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ResC = R(8).ToString.Replace("'", "''")
                    Catch
                        ResC = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ResI = R(9).ToString.Replace("'", "''")
                    Catch
                        ResI = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ResN = R(10).ToString.Replace("'", "''")
                    Catch
                        ResN = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ResCAP = R(11).ToString.Replace("'", "''")
                    Catch
                        ResCAP = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ResS = R(12).ToString.Replace("'", "''")
                    Catch
                        ResS = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        DomC = R(13).ToString.Replace("'", "''")
                    Catch
                        DomC = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        DomI = R(14).ToString.Replace("'", "''")
                    Catch
                        DomI = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        DomN = R(15).ToString.Replace("'", "''")
                    Catch
                        DomN = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        DomCAP = R(16).ToString.Replace("'", "''")
                    Catch
                        DomCAP = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        DomS = R(17).ToString.Replace("'", "''")
                    Catch
                        DomS = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Tel1 = R(18).ToString.Replace("'", "''")
                    Catch
                        Tel1 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Fax1 = R(19).ToString.Replace("'", "''")
                    Catch
                        Fax1 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Cell1 = R(20).ToString.Replace("'", "''")
                    Catch
                        Cell1 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Mail1 = R(21).ToString.Replace("'", "''")
                    Catch
                        Mail1 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Tel2 = R(22).ToString.Replace("'", "''")
                    Catch
                        Tel2 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Fax2 = R(23).ToString.Replace("'", "''")
                    Catch
                        Fax2 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Cell2 = R(24).ToString.Replace("'", "''")
                    Catch
                        Cell2 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Mail2 = R(25).ToString.Replace("'", "''")
                    Catch
                        Mail2 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Nota1 = R(26).ToString.Replace("'", "''")
                    Catch
                        Nota1 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Nota2 = R(27).ToString.Replace("'", "''")
                    Catch
                        Nota2 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Nota3 = R(28).ToString.Replace("'", "''")
                    Catch
                        Nota3 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        Nota4 = R(29).ToString.Replace("'", "''")
                    Catch
                        Nota4 = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ' Second date column, with the same fallback as DataN.
                        Data = R(30)
                    Catch
                        Data = DateTimePicker1.Value.Date
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        ResP = R(31).ToString.Replace("'", "''")
                    Catch
                        ResP = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try
                    Try
                        DomP = R(32).ToString.Replace("'", "''")
                    Catch
                        DomP = ""
                        Correzione = Correzione + 1
                        Conta = 1
                    End Try

                    ' Rows that read cleanly are never rewritten, which keeps the repair to the
                    ' damaged rows.
                    If Conta > 0 Then
                        ' The dates use the invariant MM/dd/yyyy HH:mm:ss form between # signs,
                        ' which Jet reads as a date literal. 3 February 2001 becomes #02/03/2001
                        ' 00:00:00#. Text values already have their quotes doubled. Every column
                        ' is rewritten, including those read without error.
                        StringaSQL = "UPDATE Anagrafica SET RagioneSociale='" & RagSoc & "',Cognome='" & Cognome & "',Nome='" & Nome & "',CodiceFiscale='" & CF & "',DataNascita=#" & DataN.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#,Sesso='" & Sesso & "',Piva='" & PIVA & "',ResCitta='" & ResC & "',ResVia='" & ResI & "',ResN='" & ResN & "',ResCap='" & ResCAP & "',ResStato='" & ResS & "',DomCitta='" & DomC & "',DomVia='" & DomI & "',DomN='" & DomN & "',DomCap='" & DomCAP & "',DomStato='" & DomS & "',Tel1='" & Tel1 & "',Fax1='" & Fax1 & "',Cell1='" & Cell1 & "',Mail1='" & Mail1 & "',Tel2='" & Tel2 & "',Fax2='" & Fax2 & "',Cell2='" & Cell2 & "',Mail2='" & Mail2 & "', Nota1='" & Nota1 & "',Nota2='" & Nota2 & "',Nota3='" & Nota3 & "',Nota4='" & Nota4 & "',Data=#" & Data.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#,ResProvincia='" & ResP & "',DomProvincia='" & DomP & "' WHERE ID=" & R(0) & ""
                        Dim objAda As OleDbDataAdapter
                        Dim objcmd4 As OleDbCommand
                        objcmd4 = New OleDbCommand(StringaSQL, objConnection)
                        objAda = objcmd4.ExecuteScalar
                    End If
                    ' Reset so the next row is judged on its own failures only.
                    Conta = 0
                Next
                R.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The number counts failed fields, not rows. One row with both dates unreadable adds
            ' 2.
            MsgBox("Controllo Anagrafica Terminato." & Chr(13) & Chr(10) & Correzione & " valori corretti.", MsgBoxStyle.Information, vbNullString)
        Catch ex As Exception
            ' The connection is closed on failure so that Button3_Click's reopen and audit insert
            ' start from a closed state.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("La procedure non può essere conclusa. Contattare il fornitore del prodotto. " & Principale.TextBoxTelTec.Text, MsgBoxStyle.Critical, vbNullString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the line list each time the form is first displayed.
    ''' </summary>
    Private Sub StrumentiMerce_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Rimepimento Linee Merce
        RimepiLineeMerce()
    End Sub
    ''' <summary>
    ''' Loads ComboBox1 with the distinct Campo5 values of Merce in sorted order. When Merce is
    ''' empty, the combo is disabled and shows the text "Nessuna Linea", which Button4_Click checks
    ''' for. The connection is opened if needed and closed at the end.
    ''' </summary>
    Private Sub RimepiLineeMerce()
        ' Cleared first because Button4_Click calls this again after a deletion, so removed lines
        ' disappear from the list.
        ComboBox1.Items.Clear()
        ComboBox1.Enabled = True
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'CONTA NUMERO LINEE
        Dim StringSQL As Object = "SELECT count(*) FROM Merce"
        Dim objCmd As OleDbCommand
        objCmd = New OleDbCommand(StringSQL, objConnection)
        Dim conteggioR As OleDbDataReader
        conteggioR = objCmd.ExecuteReader()
        conteggioR.Read()
        Dim NumeroRecord = conteggioR(0)
        conteggioR.Close()
        If NumeroRecord > 0 Then
            'SELEZIONE LINEE
            StringSQL = "SELECT count(*) FROM (SELECT Distinct(Campo5) FROM Merce)"
            Dim objCmd1 As OleDbCommand
            objCmd1 = New OleDbCommand(StringSQL, objConnection)
            Dim conteggioR1 As OleDbDataReader
            conteggioR1 = objCmd1.ExecuteReader()
            conteggioR1.Read()
            Dim NumeroLinee = conteggioR1(0)
            conteggioR1.Close()


            ' Ordering happens inside the DISTINCT subquery, so the items appear in Campo5 order.
            StringSQL = "SELECT Campo5 FROM (SELECT Distinct(Campo5) FROM Merce ORDER BY Campo5)"
            Dim objCmd2 As OleDbCommand
            objCmd2 = New OleDbCommand(StringSQL, objConnection)
            Dim conteggioR2 As OleDbDataReader
            conteggioR2 = objCmd2.ExecuteReader()
            Dim Conta As Integer
            ' Adds one item per distinct line. The selection is then set from SelectionStart,
            ' which normally puts the first item in view.
            For Conta = 0 To NumeroLinee - 1
                conteggioR2.Read()
                'CARICAMENTO COMBO BOX
                ComboBox1.Items.Add(conteggioR2(0).ToString)
            Next
            'Chiusura Reader
            conteggioR2.Close()
            'FINE CONTA NUMERO LINEE

            ComboBox1.SelectedIndex = ComboBox1.SelectionStart


        Else
            ' A disabled combo cannot be changed by the user, so the sentinel text stays in place
            ' until the next refill.
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessuna Linea"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deleting a product line is reserved for the user "Amministratore", and other users are
    ''' refused with an audit row naming the line they picked. Administrators are stopped on the
    ''' sentinel text or an empty selection, then asked to confirm. After a Yes the line is deleted
    ''' and the list reloaded.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'PROTEZIONE ACCESSO UTENTI STANDARD AL PRESENTE STRUMENTO
        If Principale.TextBox1.Text <> "Amministratore" Then
            MsgBox("Questa operazione può essere effettuata solo da Utenti Amministratori.", MsgBoxStyle.Information, vbNullString)
            'Scrittura Operazione Utente
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim testo As String = Principale.TextBox6.Text
            testo = testo.Replace("'", "''")
            ' The line name has its quotes doubled as well, since it is embedded inside the quoted
            ' audit text.
            Dim stringaSQL As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Tentativo NEGATO da parte di un NON Amministratore di usare lo Strumento di Sistema ''Elimina Linea'' (" & ComboBox1.Text.Replace("'", "''") & ")','" & testo & "');"
            Dim objcmd2 As OleDbCommand
            objcmd2 = New OleDbCommand(stringaSQL, objConnection)
            Dim objAda As OleDbDataAdapter
            objAda = objcmd2.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        Else
            'NESSUNA LINEA PRESENTE
            If ComboBox1.Text = "Nessuna Linea" Then
                MsgBox("Nessuna Linea Presente nel Database!", MsgBoxStyle.Critical, vbNullString)
                Exit Sub
            End If
            'NESSUNA LINEA SELEZIONATA
            If ComboBox1.Text = "" Then
                ' Reached when the combo shows no text. Typing is blocked by ComboBox1_KeyPress,
                ' so the text can come only from the list.
                MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Critical, vbNullString)
                Exit Sub
            End If
            If MsgBox("ATTENZIONE!!! Questa operazione Eliminerà Definitivamente la Linea " & ComboBox1.Text & " dal Database." & Chr(13) & Chr(10) & "Non sarà possibile annullare questa operazione." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Procedere?", MsgBoxStyle.YesNo, vbNullString) = MsgBoxResult.Yes Then
                ' Refilled afterwards so the deleted line no longer appears in the combo.
                EliminaLinea()
                'Rimepimento Linee Merce
                RimepiLineeMerce()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counts the Merce rows of the selected line, then reads their ID and CODBAR and calls Elimina
    ''' for each one. After that it writes one audit row for the whole line. The completion message
    ''' appears even when the count is zero.
    ''' </summary>
    Private Sub EliminaLinea()
        Principale.SaveExtra()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The line name is matched as a text literal on Campo5, with quotes doubled.
        Dim StringSQL As Object = "SELECT count(*) FROM Merce WHERE Campo5='" & ComboBox1.Text.Replace("'", "''") & "'"
        Dim objCmd As OleDbCommand
        objCmd = New OleDbCommand(StringSQL, objConnection)
        Dim conteggioR As OleDbDataReader
        conteggioR = objCmd.ExecuteReader()
        conteggioR.Read()
        Dim NumeroRecord = conteggioR(0)
        conteggioR.Close()
        If NumeroRecord > 0 Then
            'ELIMINAZIONE
            StringSQL = "SELECT ID,CODBAR FROM Merce WHERE Campo5='" & ComboBox1.Text.Replace("'", "''") & "'"
            Dim objCmd1 As OleDbCommand
            objCmd1 = New OleDbCommand(StringSQL, objConnection)
            Dim conteggioR1 As OleDbDataReader
            conteggioR1 = objCmd1.ExecuteReader()
            Dim conteggio As Integer
            ' Elimina runs its DELETEs on the same connection while this reader is still open, and
            ' it never closes the connection. Each product also makes its own separate Internet
            ' and remote check.
            For conteggio = 0 To NumeroRecord - 1
                conteggioR1.Read()
                ' The ID is passed as a String parameter. It becomes a number in three of
                ' Elimina's DELETEs and a quoted text in the Table20 one.
                Elimina(conteggioR1(0), conteggioR1(1))
            Next
            'Chiusura Reader
            conteggioR1.Close()
            ' Closed and reopened at once, so the audit insert runs on a connection with no reader
            ' open.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            'Scrittura Operazione Utente
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim testo As String = Principale.TextBox6.Text
            testo = testo.Replace("'", "''")
            ' The pairs of quotes around the name come out as single quotes in the stored text. A
            ' line named Bio is stored as ...della linea 'Bio'.
            Dim LogOP As String = ("Eliminata Definitivamente Tutta la merce della linea '" & "'" & ComboBox1.Text.Replace("'", "''") & "'" & "'")
            Dim stringaSQL As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & LogOP & "','" & testo & "');"
            Dim objcmd2 As OleDbCommand
            objcmd2 = New OleDbCommand(stringaSQL, objConnection)
            Dim objAda As OleDbDataAdapter
            objAda = objcmd2.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        ' Shown whether or not any products matched.
        MsgBox("Eliminazione della Linea " & ComboBox1.Text & " terminata.", MsgBoxStyle.Information, vbNullString)
    End Sub
    ''' <summary>
    ''' Removes one product and its related data, in the order Movimenti, Materiale, Table20 and
    ''' finally Merce. The Merce row therefore goes only after the rows that refer to it. The online
    ''' step uses the barcode rather than the ID because the remote table is keyed on CodBar.
    ''' </summary>
    Private Sub Elimina(ByVal IDMerce As String, ByVal BARCOD As String)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'MOVIMENTI
        Dim Delete As String = "DELETE * FROM Movimenti WHERE Merce=" & IDMerce & ""
        ' Materiale is matched on its Merce column, which holds the product ID.
        Dim Delete2 As String = "DELETE * FROM Materiale WHERE Merce=" & IDMerce & ""
        ' Table20 is matched on CODICE as text, so the ID is quoted there.
        Dim Delete3 As String = "DELETE * FROM Table20 WHERE CODICE='" & IDMerce & "'"
        ' Deleted last, after every table that holds this product's ID.
        Dim Delete4 As String = "DELETE * FROM Merce WHERE ID=" & IDMerce
        Dim objcmd As OleDbCommand
        objcmd = New OleDbCommand(Delete, objConnection)
        Dim objAda As OleDbDataAdapter
        objAda = objcmd.ExecuteScalar
        objcmd = New OleDbCommand(Delete2, objConnection)
        Dim objAda2 As OleDbDataAdapter
        objAda2 = objcmd.ExecuteScalar
        objcmd = New OleDbCommand(Delete3, objConnection)
        Dim objAda3 As OleDbDataAdapter
        objAda3 = objcmd.ExecuteScalar
        objcmd = New OleDbCommand(Delete4, objConnection)
        Dim objAda4 As OleDbDataAdapter
        objAda4 = objcmd.ExecuteScalar
        'CONTROLLO SINCRONIZZAZIONE ONLINE
        If ModuloROL = 1 Then
            ' Refreshes Connessione and StatoInternet just before they are tested below.
            ConnessioneInternet()
            ' Online deletion needs all three conditions: the check flag in Principale set to "1",
            ' a True result from InternetGetConnectedState, and a modem, LAN or proxy flag in
            ' the state. Any other flag value takes the offline branch.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True And (StatoInternet And &H7) <> 0 Then
                'SINCRONIZZARE
                If IDRete <> "" Then
                    ' Skipped when IDRete is empty, in which case the product is removed only
                    ' locally and no message is shown.
                    sincronizza(BARCOD)
                End If
            Else
                ' Shown once for each product, so deleting an offline line of 20 products shows
                ' this message 20 times.
                MsgBox("Nessuna connessione Internet!" & Chr(13) & "La merce sarà eliminata solamente in locale.", MsgBoxStyle.Critical, vbNullString)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the Boolean result in Connessione and the flag word in StatoInternet. Both are read
    ''' right away by Elimina.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim Desc As Integer
        Connessione = InternetGetConnectedState(Desc, 0)
        StatoInternet = Desc
    End Sub
    ''' <summary>
    ''' Deletes the remote row for one barcode and this site from the MySQL table TAB plus IDRete.
    ''' It counts first and deletes only when the count is above zero. Barcode and site name are
    ''' bound as parameters, while the table name is concatenated. The connection is opened and
    ''' closed on every call.
    ''' </summary>
    Private Sub sincronizza(ByVal BarCode As String)
        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If
        ' Backticks quote the table and column names for MySQL. The table name cannot be a
        ' parameter, so it is built from IDRete.
        Dim StringSQL As Object = "SELECT count(*) FROM `TAB" & IDRete & "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
        Dim cmd As New MySqlCommand(StringSQL, objConnection3)
        cmd.Parameters.AddWithValue("@CodBar", BarCode)
        cmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        Dim conteggioR As MySqlDataReader
        conteggioR = cmd.ExecuteReader()
        conteggioR.Read()
        ' Assigned to Integer, so the count converts to a number before the comparison below.
        Dim NumeroRecord As Integer = conteggioR(0)
        conteggioR.Close()
        If NumeroRecord > 0 Then
            StringSQL = "DELETE FROM `TAB" & IDRete & "` WHERE `CodBar`=@CodBar AND `NomeLocale`= @NomeLocale"
            Dim cmd2 As New MySqlCommand(StringSQL, objConnection3)
            cmd2.Parameters.AddWithValue("@CodBar", BarCode)
            cmd2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dim objAda2 As MySql.Data.MySqlClient.MySqlDataAdapter
            ' Runs the DELETE; the returned value is not used.
            objAda2 = cmd2.ExecuteScalar
        End If
        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If
    End Sub

    ''' <summary>
    ''' Marks every key as handled, so the user cannot type into the combo and can only pick from
    ''' the loaded lines.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
End Class
