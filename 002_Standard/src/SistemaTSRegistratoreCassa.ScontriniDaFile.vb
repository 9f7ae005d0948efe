' Imports cash-register receipt export files into a local OLE DB database, into the table that
' belongs to the register model the user has chosen. A button click checks the chosen file, sets
' the progress bar from a receipt count, starts Timer3 and runs BackgroundWorker1. The worker
' picks a model-specific loader from the checked radio button. Most loaders hand model-specific
' marker strings to CaricaGiornale or a temp table to CaricaDaTabellaTemp. CaricaFileIxvero sends
' each valid spreadsheet row to InserisciScontrinodaFile, which skips duplicates and updates
' shared counters. The radio-button handlers set TabCassa, NomeCassa and the marker strings that
' counting and loading read, and the chosen model can be saved to and reloaded from OpzioniCassa.
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports Standard.WriterReaderLib
Imports System.ComponentModel
Imports System.Web
Imports System.Drawing.Printing
Imports System.Drawing
Imports IWshRuntimeLibrary
Imports System.Security.AccessControl
Imports System.IO.Compression
Imports System.Xml

Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts the import of the file named in TextBox50. DataLetta is reset before any check, so it
    ''' is zeroed even when the start is refused.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        DataLetta = 0
        'funzione che invia tutti gli scontrini del file
        If BackgroundWorker1.IsBusy Then
            MsgBox("Il processo è già avviato!", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        If TextBox50.Text <> "" Then
            ProgressBar1.Value = 0
            ' The count runs on the UI thread before the worker starts, using the same
            ' radio-button choice the worker will use. For the XLS models this opens Excel, so the
            ' form can pause here.
            ProgressBar1.Maximum = NumeroScontriniFile(TextBox50.Text)
            Timer3.Interval = 1
            Timer3.Start()
            ' TextBox50 is read again inside DoWork rather than passed as an argument, so it must
            ' not change while the worker runs.
            BackgroundWorker1.RunWorkerAsync()
        Else
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Adds one receipt to TabCassa unless a row with the same date, number and device already
    ''' exists in StoricoListaVendite or in TabCassa. Each outcome bumps shared counters. For
    ''' example, a receipt already present in both tables adds one to ContatoreStoricoListaVendite,
    ''' one to ContatoreStoricoTempCassa and one to ContatoreCassaTotale, but nothing to
    ''' ContatoreInseriti. An exception in any query skips every later increment.
    ''' </summary>
    Private Sub InserisciScontrinodaFile(CodiceFiscaleSC As String, NumeroSC As String, DispositivoSC As String, TotaleSC As String, DataSC As Date)
        Dim ScontriniLetti As Integer = 0
        Dim StringaSQL_Letto As String = ""
        Dim cmdcredenziali_Letto As OleDbCommand
        Dim readerLetto_Letto As OleDbDataReader
        Dim ScontriniLetti_Letto As Integer = 0
        Dim NumeroParametro As String
        ' The connection is opened only when it is closed and is left open on return, so the calls
        ' made for the rows of one file reuse it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'cerco se esiste questo scontrino in Storico temp cassa
        ScontriniLetti = 0
        ScontriniLetti_Letto = 0
        'STRINGAsql
        If RadioButton33.Checked Or RadioButton27.Checked Then
            Try
                DataSC = CDate(DataSC.Month & "/" & DataSC.Day & "/" & DataSC.Year)
            Catch ex As Exception

            End Try
        End If
        ' The date goes into the SQL as a month/day/year literal between # signs, the Access date
        ' form. For example, 5 March 2021 becomes #3/5/2021#.
        Dim StringaData As String = DataSC.Month & "/" & DataSC.Day & "/" & DataSC.Year
        ' Both branches build the same query and differ only in the number parameter. For Fatture
        ' XLS, XML Multiplo or ImpFattura = 1, the number is passed as given, with Nothing
        ' becoming "". Otherwise Int drops leading zeros, so "0042" becomes "42". A non-numeric
        ' number throws here.
        If RadioButton27.Checked Or RadioButton26.Checked Or ImpFattura = 1 Then
            StringaSQL_Letto = "SELECT Count(*) FROM StoricoListaVendite WHERE DataLista=#" & StringaData & "# AND NumScontrino=? AND NumeroCassa=?"
            NumeroParametro = If(NumeroSC, "")
        Else
            StringaSQL_Letto = "SELECT Count(*) FROM StoricoListaVendite WHERE DataLista=#" & StringaData & "# AND NumScontrino=? AND NumeroCassa=?"
            NumeroParametro = CStr(Int(NumeroSC))
        End If
        cmdcredenziali_Letto = New OleDbCommand(StringaSQL_Letto, objConnection)
        ' OLE DB binds ? parameters by position and ignores the names, so they must be added in
        ' the order number, then device.
        cmdcredenziali_Letto.Parameters.AddWithValue("@NumScontrino", NumeroParametro)
        cmdcredenziali_Letto.Parameters.AddWithValue("@NumeroCassa", If(DispositivoSC, ""))
        readerLetto_Letto = cmdcredenziali_Letto.ExecuteReader()
        ' Count(*) always returns exactly one row, so the result of Read is not checked.
        readerLetto_Letto.Read()
        ScontriniLetti_Letto = readerLetto_Letto.Item(0)
        readerLetto_Letto.Close()
        If (ScontriniLetti_Letto > 0) Then ContatoreStoricoListaVendite = ContatoreStoricoListaVendite + 1

        If RadioButton27.Checked Or RadioButton26.Checked Or ImpFattura = 1 Then
            ' The table name comes from TabCassa, which is set by whichever model radio button is
            ' checked.
            StringaSQL_Letto = "SELECT Count(*) FROM " & TabCassa & " WHERE DataEmissione=#" & StringaData & "# AND NumeroDocumento=? AND NumeroDispositivo=?"
            NumeroParametro = If(NumeroSC, "")
        Else
            StringaSQL_Letto = "SELECT Count(*) FROM " & TabCassa & " WHERE DataEmissione=#" & StringaData & "# AND NumeroDocumento=? AND NumeroDispositivo=?"
            NumeroParametro = CStr(Int(NumeroSC))
        End If
        cmdcredenziali_Letto = New OleDbCommand(StringaSQL_Letto, objConnection)
        cmdcredenziali_Letto.Parameters.AddWithValue("@NumeroDocumento", NumeroParametro)
        cmdcredenziali_Letto.Parameters.AddWithValue("@NumeroDispositivo", If(DispositivoSC, ""))
        readerLetto_Letto = cmdcredenziali_Letto.ExecuteReader()
        readerLetto_Letto.Read()
        ScontriniLetti = readerLetto_Letto.Item(0)
        readerLetto_Letto.Close()
        If (ScontriniLetti > 0) Then ContatoreStoricoTempCassa = ContatoreStoricoTempCassa + 1
        ' Both counts must be zero. A receipt already archived in StoricoListaVendite is not added
        ' back to the temp table.
        If ScontriniLetti = 0 And ScontriniLetti_Letto = 0 Then
            'inserisco lo scontrino solo se non lo trovo sia in ListaVendite e sia in TempCassa
            StringaSQL_Letto = "INSERT INTO " & TabCassa & " (CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo)"
            StringaSQL_Letto = StringaSQL_Letto & " VALUES "
            If RadioButton27.Checked Or RadioButton26.Checked Or ImpFattura = 1 Then
                ' Only the first five columns are parameters. Inviato, DataOperazione and
                ' Protocollo get the fixed values written in the SQL.
                StringaSQL_Letto = StringaSQL_Letto & "(?,?,?,?,?,0,'01/01/1900','')"
                NumeroParametro = If(NumeroSC, "")
            Else
                StringaSQL_Letto = StringaSQL_Letto & "(?,?,?,?,?,0,'01/01/1900','')"
                NumeroParametro = CStr(Int(NumeroSC))
            End If

            cmdcredenziali_Letto = New OleDbCommand(StringaSQL_Letto, objConnection)
            ' The parameters follow the column list order: fiscal code, number, device, date,
            ' total.
            cmdcredenziali_Letto.Parameters.AddWithValue("@CodiceFiscale", If(CodiceFiscaleSC, ""))
            cmdcredenziali_Letto.Parameters.AddWithValue("@NumeroDocumento", NumeroParametro)
            cmdcredenziali_Letto.Parameters.AddWithValue("@NumeroDispositivo", If(DispositivoSC, ""))
            ' Unlike the lookups, the date is stored as the CStr text of DataSC, which follows the
            ' current culture's date format.
            cmdcredenziali_Letto.Parameters.AddWithValue("@DataEmissione", CStr(DataSC))
            cmdcredenziali_Letto.Parameters.AddWithValue("@TotaleLMN", If(TotaleSC, ""))
            cmdcredenziali_Letto.ExecuteNonQuery()
            ContatoreInseriti = ContatoreInseriti + 1
        End If
        ' This counter grows for every receipt handled, whether it was inserted or skipped as a
        ' duplicate.
        ContatoreCassaTotale = ContatoreCassaTotale + 1
    End Sub
    ''' <summary>
    ''' Returns the value used as ProgressBar1.Maximum, counted in a different way for each file
    ''' format.
    ''' </summary>
    Private Function NumeroScontriniFile(file1 As String) As Integer
        ' Sistemato01 rewrites the XML text, and the result is saved to a temp file. The file is
        ' deleted first because AppendAllText would otherwise add to a previous run's content.
        ' Each line containing <documentoSpesa> counts as one document.
        If RadioButton26.Checked Then 'XML Multiplo
            Dim contatore As Integer = 0
            Dim text As String = System.IO.File.ReadAllText(file1)
            If System.IO.File.Exists(Application.StartupPath & "\XMLMultiploTemp.txt") Then
                System.IO.File.Delete(Application.StartupPath & "\XMLMultiploTemp.txt")
            End If
            System.IO.File.AppendAllText(Application.StartupPath & "\XMLMultiploTemp.txt", Sistemato01(text))
            Dim reader As New System.IO.StreamReader(Application.StartupPath & "\XMLMultiploTemp.txt")
            Dim stringa As String = ""
            Do
                stringa = reader.ReadLine
                If stringa IsNot Nothing Then
                    If stringa.Contains("<documentoSpesa>") Then
                        contatore = contatore + 1
                    End If
                End If
            Loop Until stringa Is Nothing
            reader.Close()
            Return contatore
        ElseIf RadioButton27.Checked Or RadioButton33.Checked Then 'Fatture XLS 
            'CALCOLO DEL NUMERO DI RIGHE DEL FILE
            Dim xlapp As Object
            Dim xlwb As Object
            Dim xlws As Object
            Dim rw As Integer
            'Creo l'applicazione Excel 
            xlapp = CreateObject("Excel.Application")
            xlwb = Nothing
            Try
                xlwb = xlapp.Workbooks.Open(file1)
                xlws = xlwb.Worksheets(1) ' primo foglio 
                xlws.activate()
                rw = 1
                ' Counting stops at the first empty cell in column A, the same stop rule the XLS
                ' loader uses. The returned value is the index of that empty row, so ten filled
                ' rows return 11.
                Do Until xlws.Cells(rw, 1).Value Is Nothing
                    rw = rw + 1
                Loop
            Finally
                If xlwb IsNot Nothing Then xlwb.close()
                xlapp.quit()
            End Try
            Return rw
        Else
            ' For the text formats, each line containing StringadiControllo is counted, for
            ' example "TOTALE EURO" for Smarty EPM.
            Dim contatore As Integer = 0
            Dim reader As New System.IO.StreamReader(file1)
            Dim stringa As String = ""
            Do
                stringa = reader.ReadLine
                If stringa IsNot Nothing Then
                    If stringa.Contains(StringadiControllo) Then
                        contatore = contatore + 1
                    End If
                End If
            Loop Until stringa Is Nothing
            reader.Close()
            Return contatore
        End If
    End Function
    ''' <summary>
    ''' CheckedChanged also fires when the button is unchecked, so state changes only on the checked
    ''' transition. The handler sets the table, the display name, the help labels and the marker
    ''' strings for this model.
    ''' </summary>
    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        If RadioButton15.Checked Then
            PictureBox8.Image = PictureBox10.Image
            TabCassa = "StoricoTempRCHTouchMe"
            NomeCassa = "RCH Touch Me"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa RCH Touch Me"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The marker strings are compared as written, so their leading and trailing spaces are
            ' part of each marker.
            VerificaS01 = "                    EURO"
            VerificaS02 = "   ** NON FISCALE **    "
            VerificaS03 = "SUB-TOTALE"
            VerificaS04 = "C.F."
            VerificaS05 = "IMPONIB. 1"
            ' StringadiControllo sets which lines NumeroScontriniFile counts for the text formats.
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Same setup for Smarty EPM. Here the counting marker is the same text as VerificaS03.
    ''' </summary>
    Private Sub RadioButton16_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton16.CheckedChanged
        If RadioButton16.Checked Then
            PictureBox8.Image = PictureBox11.Image
            TabCassa = "StoricoTempSmartyEPM"
            NomeCassa = "Smarty EPM"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Smarty EPM"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                    EURO"
            VerificaS02 = "SC.N."
            VerificaS03 = "TOTALE EURO"
            VerificaS04 = "C.F.    "
            VerificaS05 = "  SM "
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Saves the current NomeCassa as the default register. The UPDATE has no WHERE, so it
    ''' overwrites the name in every row of OpzioniCassa. The name is put directly into the SQL
    ''' text.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sqlc As OleDbCommand
        Dim queryins As Object
        queryins = "UPDATE OpzioniCassa SET NomeCassa='" & NomeCassa & "'"
        sqlc = New OleDbCommand(queryins, objConnection)
        Dim adatore_valore As OleDbDataAdapter = sqlc.ExecuteScalar
        ' The connection is closed here and is reopened by later queries such as
        ' InserisciScontrinodaFile.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox(NomeCassa & " impostata come Cassa Basse.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Restores the saved register by reading the second column of the row with the highest ID.
    ''' Setting a radio button's Checked runs its CheckedChanged handler, which loads TabCassa and
    ''' the markers. A name with no matching Case leaves every button as it was. An empty table
    ''' makes Item fail after Read returns False.
    ''' </summary>
    Private Sub CaricaCassa()
        Dim SetCassa As String = ""
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sqlc As OleDbCommand
        Dim readerverifica As OleDbDataReader
        Dim queryins As Object

        queryins = "SELECT * FROM OpzioniCassa ORDER BY ID Desc"
        sqlc = New OleDbCommand(queryins, objConnection)
        readerverifica = sqlc.ExecuteReader
        readerverifica.Read()
        SetCassa = readerverifica.Item(1)
        readerverifica.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Select Case SetCassa
            Case "RCH Touch Me"
                RadioButton15.Checked = True
            Case "Smarty EPM"
                RadioButton16.Checked = True
            Case "Edit EPM"
                RadioButton64.Checked = True
            Case "Big 2 Touch"
                RadioButton20.Checked = True
            Case "Nettuna 700"
                RadioButton21.Checked = True
            Case "Ditron Nesso"
                RadioButton24.Checked = True
            Case "Ditron Quadra"
                RadioButton25.Checked = True
            Case "XML Multiplo"
                RadioButton26.Checked = True
            Case "KUBE F"
                RadioButton28.Checked = True
            Case "Fatture XLS"
                RadioButton27.Checked = True
            Case "MCT Over Globe"
                RadioButton29.Checked = True
            Case "Ditron MI320EJ"
                RadioButton30.Checked = True
            Case "Ditron Progress"
                RadioButton31.Checked = True
            Case "Nettuna 300"
                RadioButton32.Checked = True
            Case "Scontrini XLS"
                RadioButton33.Checked = True
            Case "Honda RCH"
                RadioButton34.Checked = True
            Case "WINCOR NIXDORF LINK"
                RadioButton35.Checked = True
            Case "Nettuna 250"
                RadioButton36.Checked = True
            Case "Nettuna 3000"
                RadioButton37.Checked = True
            Case "Chicago 3i"
                RadioButton38.Checked = True
            Case "Nettuna Jet"
                RadioButton39.Checked = True
            Case "Nettuna 600"
                RadioButton40.Checked = True
            Case "Nettuna 7000"
                RadioButton41.Checked = True
            Case "Coris Tech zero5"
                RadioButton42.Checked = True
            Case "Nettuna 7000 Plus"
                RadioButton48.Checked = True
            Case "System Connection Elegance Plus 8V"
                RadioButton49.Checked = True
            Case "Ditron RS40EJ"
                RadioButton50.Checked = True
            Case "RCH Globe"
                RadioButton51.Checked = True
            Case "Micrelec M110"
                RadioButton52.Checked = True
            Case "RCH TILL"
                RadioButton57.Checked = True
            Case "MIAMI ecr 3i"
                RadioButton59.Checked = True
            Case "MCT Over Touch"
                RadioButton60.Checked = True
            Case "Micrelec Mi310"
                RadioButton61.Checked = True
            Case "Emotiq Note"
                RadioButton62.Checked = True
            Case "SAREMA XTX"
                RadioButton63.Checked = True
            Case "Edit EPM"
                RadioButton64.Checked = True
            Case "Smarty Top"
                RadioButton65.Checked = True
            Case "Micrelec Edoplus"
                RadioButton66.Checked = True
        End Select
        ' If setting SelectedItem throws, the combo falls back to the index taken from
        ' SelectionStart.
        Try
            ComboBox4.SelectedItem = SetCassa
        Catch ex As Exception
            ComboBox4.SelectedIndex = ComboBox4.SelectionStart
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and reads the radio buttons and TextBox50 from there. The tests
    ''' are separate Ifs, not ElseIf, so dispatch depends on only one of these buttons being
    ''' checked.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        If RadioButton27.Checked Then CaricaFileIxvero(TextBox50.Text)
        If RadioButton15.Checked Then CaricaFileDaRCH(TextBox50.Text)
        If RadioButton16.Checked Then CaricaFileDaSmartyEPM(TextBox50.Text)
        If RadioButton20.Checked Then CaricaFileDaBigIITouch(TextBox50.Text)
        If RadioButton21.Checked Then
            ' The a700SD flag picks the SD-card journal format instead of the temp-table import
            ' for Nettuna 700.
            If a700SD Then
                CaricaFileDaNettuna700daSD(TextBox50.Text)
            Else
                CaricaFileDaNettuna700(TextBox50.Text)
            End If

        End If

        If RadioButton32.Checked Then
            ' The format is taken from the last four characters, lowercased, so ".CSV" also
            ' matches. Any other extension runs no loader, and a path shorter than four characters
            ' throws.
            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then CaricaFileDaNettuna300(TextBox50.Text)
            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then CaricaFileDaNettuna300TXT(TextBox50.Text)
        End If

        If RadioButton24.Checked Then CaricaFileDaDitronNesso(TextBox50.Text)
        If RadioButton25.Checked Then CaricaFileDaDitronQuadra(TextBox50.Text)
        If RadioButton26.Checked Then CaricaFileDaXMLMultiplo(TextBox50.Text)
        If RadioButton28.Checked Then CaricaFileDaKUBEF(TextBox50.Text)
        If RadioButton29.Checked Then CaricaFileDaMCTOverGlobe(TextBox50.Text)
        If RadioButton30.Checked Then CaricaFileDaDitronMI320EJ(TextBox50.Text)
        If RadioButton31.Checked Then CaricaFileDaDitronProgress(TextBox50.Text)
        If RadioButton33.Checked Then CaricaFileDaScontribiXLS(TextBox50.Text)
        If RadioButton34.Checked Then CaricaFileDaHondaRCH(TextBox50.Text)
        If RadioButton35.Checked Then CaricaFileDaWINCORNIXDORFLINK(TextBox50.Text)
        If RadioButton36.Checked Then CaricaFileDaNettuna250(TextBox50.Text)
        If RadioButton37.Checked Then CaricaFileDaNettuna3000(TextBox50.Text)
        If RadioButton38.Checked Then CaricaFileDaChicago3i(TextBox50.Text)
        If RadioButton39.Checked Then CaricaFileDaNettunaJet(TextBox50.Text)

        If RadioButton40.Checked Then
            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then CaricaFileDaNettuna600(TextBox50.Text)
            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then CaricaFileDaNettuna600TXT(TextBox50.Text)
        End If
        If RadioButton41.Checked Then CaricaFileDaNettuna7000(TextBox50.Text)
        If RadioButton42.Checked Then CaricaFileDaCorisTechzero5(TextBox50.Text)
        If RadioButton48.Checked Then
            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then CaricaFileDaNettuna7000p(TextBox50.Text)
            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then CaricaFileDaNettuna7000pTXT(TextBox50.Text)
        End If
        If RadioButton49.Checked Then CaricaFileDaSystemConnectionEleganceP8V(TextBox50.Text)
        If RadioButton50.Checked Then CaricaFileDaDitronRS40EJ(TextBox50.Text)
        If RadioButton51.Checked Then CaricaFileDaRCHGlobe(TextBox50.Text)
        If RadioButton52.Checked Then CaricaFileDaMicrelecM110(TextBox50.Text)
        If RadioButton57.Checked Then CaricaFileDaRCHTILL(TextBox50.Text)
        If RadioButton59.Checked Then CaricaFileDaMIAMIecr3i(TextBox50.Text)
        If RadioButton60.Checked Then CaricaFileDaMCTOverTouch(TextBox50.Text)
        If RadioButton61.Checked Then CaricaFileDaMicrelecMi310(TextBox50.Text)
        If RadioButton62.Checked Then CaricaFileDaEmotiqNote(TextBox50.Text)
        If RadioButton63.Checked Then CaricaFileDaSARENAXTX(TextBox50.Text)
        If RadioButton64.Checked Then CaricaFileDaEditEPM(TextBox50.Text)
        If RadioButton65.Checked Then CaricaFileDaSmartyTop(TextBox50.Text)
        If RadioButton66.Checked Then CaricaFileDaMicrelecEdoplus(TextBox50.Text)
        ' Of all the models, only Honda RCH shows a completion message from this method.
        If RadioButton34.Checked Then
            MsgBox("Operazione Terminata.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub CaricaFileIxvero(ByVal percorsofile As String)
        ' Fatture XLS: one invoice a row in the schema of Label58 (A number, B date, C amount, D
        ' name, E fiscal code), read as the Scontrini XLS file is; rows without a 16-character fiscal
        ' code, a date or a numeric amount are left out. Invoices go as device 1, as the other
        ' invoices sent.
        Dim xlApp As Object = CreateObject("Excel.Application")
        Dim xlWb As Object = Nothing
        Try
            xlWb = xlApp.Workbooks.Open(percorsofile)
            Dim xlSheet As Object = xlWb.Worksheets(1)
            Dim r As Integer = 1
            ' The loop stops at the first empty cell in column A, the same stop rule
            ' NumeroScontriniFile uses, so the count and the rows read match.
            Do While xlSheet.Cells(r, 1).Value IsNot Nothing
                ' Concatenating with "" turns an empty cell (Nothing) into "", so Length can be
                ' checked without a null test.
                Dim CodiceFiscale As String = xlSheet.Cells(r, 5).Value & ""
                Dim Importo As String = xlSheet.Cells(r, 3).Value & ""
                ' Commas are removed only for the numeric test. Importo is stored with its commas.
                If CodiceFiscale.Length = 16 AndAlso IsNumeric(Importo.Replace(",", "")) AndAlso IsDate(xlSheet.Cells(r, 2).Value) Then
                    InserisciScontrinodaFile(CodiceFiscale, xlSheet.Cells(r, 1).Value & "", "1", Importo, CDate(xlSheet.Cells(r, 2).Value))
                End If
                r += 1
            Loop
        Finally
            If xlWb IsNot Nothing Then xlWb.close()
            xlApp.quit()
        End Try
        ' FineImportazione runs after Excel has been closed, and it runs only when the loop
        ' finishes without an exception.
        FineImportazione()
    End Sub

    ''' <summary>
    ''' Each wrapper passes five model-specific marker strings, spaces included, to CaricaGiornale.
    ''' Nettuna 300 TXT, Nettuna 250 and Nettuna 600 TXT pass the same set.
    ''' </summary>
    Private Sub CaricaFileDaBigIITouch(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "                            EURO", "TOTALE EURO", "Numero dello scontrino fiscale", "C.F.", "Cassa")
    End Sub

    Private Sub CaricaFileDaNettuna700daSD(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "MATR.", "TOTALE EURO", "N.SCONTR.FISC", "C.F.", "MATR.")
    End Sub

    ''' <summary>
    ''' CSV-style models go through CaricaDaTabellaTemp with a temp table name and a delegate that
    ''' copies the staged rows on to the database.
    ''' </summary>
    Private Sub CaricaFileDaNettuna700(ByVal percorsofile As String)
        CaricaDaTabellaTemp(percorsofile, "Nettuna700Temp", AddressOf TravasaInDatabaseNettuna700)
    End Sub

    Private Sub CaricaFileDaNettuna300TXT(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "t_fiscale", "TOTALE EURO", "N.SCONTR.FISCALE", "C.F.", "CASSA")
    End Sub

    Private Sub CaricaFileDaWINCORNIXDORFLINK(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "EURO", "TOTALE ", "N.", "CF. ", "LK")
    End Sub

    Private Sub CaricaFileDaNettuna250(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "t_fiscale", "TOTALE EURO", "N.SCONTR.FISCALE", "C.F.", "CASSA")
    End Sub

    Private Sub CaricaFileDaNettuna3000(ByVal percorsofile As String)
        CaricaDaTabellaTemp(percorsofile, "Nettuna3000Temp", AddressOf TravasaInDatabaseNettuna3000)
    End Sub

    Private Sub CaricaFileDaChicago3i(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "                    EURO", "TOTALE EURO", "SF", "CODICE FISCALE CLIENTE", "IDT CR")
    End Sub

    Private Sub CaricaFileDaNettunaJet(ByVal percorsofile As String)
        CaricaDaTabellaTemp(percorsofile, "NettunaJetTemp", AddressOf TravasaInDatabaseNettunaJet)
    End Sub

    Private Sub CaricaFileDaNettuna600(ByVal percorsofile As String)
        CaricaDaTabellaTemp(percorsofile, "Nettuna600Temp", AddressOf TravasaInDatabaseNettuna600)
    End Sub

    Private Sub CaricaFileDaNettuna600TXT(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "t_fiscale", "TOTALE EURO", "N.SCONTR.FISCALE", "C.F.", "CASSA")
    End Sub

    Private Sub CaricaFileDaNettuna7000(ByVal percorsofile As String)
        CaricaDaTabellaTemp(percorsofile, "Nettuna7000Temp", AddressOf TravasaInDatabaseNettuna7000)
    End Sub

    Private Sub CaricaFileDaCorisTechzero5(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "                    EURO", "TOTALE lmn", "N.", "C.F.", "*** ")
    End Sub

    ''' <summary>
    ''' Nettuna 7000 Plus CSV reuses the Nettuna 7000 temp table and copy routine unchanged.
    ''' </summary>
    Private Sub CaricaFileDaNettuna7000p(ByVal percorsofile As String)
        CaricaDaTabellaTemp(percorsofile, "Nettuna7000Temp", AddressOf TravasaInDatabaseNettuna7000)
    End Sub

    Private Sub CaricaFileDaNettuna7000pTXT(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "DOCUMENTO COMMERCIALE", "TOTALE COMPLESSIVO", "DOCUMENTO NUMERO", "C.F. Cliente", "t_fiscale")
    End Sub

    Private Sub CaricaFileDaSARENAXTX(ByVal percorsofile As String)
        CaricaGiornale(percorsofile, "                    EURO", "TOTALE EURO", "SCONTRINO N.", "C.F.", "MATRICOLA")
    End Sub
End Class
