Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.IO.Compression
Imports System.Drawing.Printing


Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports a Nettuna 300 export. It empties the temporary table, loads the file, then groups
    ''' rows by date and receipt number and inserts one receipt per group with the sum of its
    ''' prices.
    ''' </summary>
    Private Sub CaricaFileDaNettuna300(ByVal percorsofile As String)


        Dim contascontrini As Integer = 0
        Dim comandoSQL As OleDbCommand
        Dim TroppiCampi As String = "NO"
        Dim CodiceFiscale As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataCorrente As Date = Date.Today
        Dim DataS As String = ""
        Dim Dispositivo As String = ""
        Dim ListaDateInNettuna300Temp As OleDbDataAdapter
        Dim ListaDate As OleDbDataReader
        Dim comandoSQL2 As OleDbCommand
        Dim NumeroGiorniTroviInNettuna300Temp As Integer
        Dim DateInNettuna700Temp As String
        Dim DateInNettuna700Temp2 As Date
        Dim NumeroScontriniTrovatiInNettuna300Temp As Integer
        Dim ListaScontriniInNettuna300Temp2 As OleDbCommand
        Dim ListaScontrini2 As OleDbDataReader
        Dim comandoSQL4 As OleDbCommand
        Dim ListaScontriniInNettuna300Temp4 As OleDbDataReader
        Dim comandoSQL3 As OleDbCommand
        Dim ListaScontrini3 As OleDbDataReader
        Dim errore As System.Exception

        'creo la tabella vuota INSERISCI DATI DA FILE TXT IN TABELLA TEMPORANEA Nettuna300Temp
        Dim stringasql As Object

        Dim Stringius As String

        Stringius = ""

        'inizio ad inserire i dati del file txt nella tabella temporanea Nettuna300Temp
        'cancello i dati dalla tabella temporanea Nettuna300
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        stringasql = "DELETE * FROM Nettuna300Temp"
        comandoSQL = New OleDbCommand(stringasql, objConnection)
        ListaDateInNettuna300Temp = comandoSQL.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        'leggo il file txt
        TravasaInDatabaseNettuna700(percorsofile)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Conto il numero di date nella tabella temporanea Nettuna300Temp
        stringasql = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM Nettuna300Temp)"
        comandoSQL2 = New OleDbCommand(stringasql, objConnection)
        ListaDate = comandoSQL2.ExecuteReader()
        ListaDate.Read()
        'carico all'interno della variabile: NumeroGiorniTroviInNettuna300Temp, il numero di date nella tabella temporanea Nettuna300Temp
        NumeroGiorniTroviInNettuna300Temp = ListaDate(0)
        ListaDate.Close()

        If NumeroGiorniTroviInNettuna300Temp > 0 Then

            'Ciclo e carico ordinatamente le date presenti in Nettuna300Temp
            stringasql = "SELECT Distinct(Data) FROM Nettuna300Temp"
            comandoSQL = New OleDbCommand(stringasql, objConnection)
            ListaDate = comandoSQL.ExecuteReader()
            ' The loop runs once per counted date and reads exactly one row each time.
            For i As Integer = 0 To NumeroGiorniTroviInNettuna300Temp - 1
                'carico la stringa della data letta convertendola in un formato letto da msaccess
                ListaDate.Read()
                DateInNettuna700Temp2 = ListaDate(0)
                ' Access reads #...# date literals in month/day/year order, so the day of 5 March
                ' is written as 3/5/yyyy whatever the regional settings.
                DateInNettuna700Temp = DateInNettuna700Temp2.Month & "/" & DateInNettuna700Temp2.Day & "/" & DateInNettuna700Temp2.Year

                'conto quanti scontrini ci sono dentro per quella data nella tabella temporanea
                stringasql = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM Nettuna300Temp WHERE Data=#" & DateInNettuna700Temp & "#)"
                comandoSQL3 = New OleDbCommand(stringasql, objConnection)
                ListaScontrini3 = comandoSQL3.ExecuteReader()
                ListaScontrini3.Read()
                NumeroScontriniTrovatiInNettuna300Temp = ListaScontrini3(0)
                ListaScontrini3.Close()

                If NumeroScontriniTrovatiInNettuna300Temp > 0 Then

                    'carico gli scontrini in Nettuna300Temp per la data selezionata
                    stringasql = "SELECT Distinct(NumeroScontrino) FROM Nettuna300Temp WHERE Data=#" & DateInNettuna700Temp & "#"
                    ListaScontriniInNettuna300Temp2 = New OleDbCommand(stringasql, objConnection)
                    ListaScontrini2 = ListaScontriniInNettuna300Temp2.ExecuteReader()


                    ' One row is read per receipt counted for this date.
                    For y As Integer = 0 To NumeroScontriniTrovatiInNettuna300Temp - 1

                        'carico ordinatamente gli scontrini da Nettuna300Temp
                        ListaScontrini2.Read()
                        Try

                            ' Cleared for each receipt so a value from the previous one cannot
                            ' survive a failed read.
                            Dispositivo = ""

                            ' Only the first row of the receipt is read, so device, tax code and
                            ' date come from that row alone.
                            stringasql = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM Nettuna300Temp WHERE Data=#" & DateInNettuna700Temp & "# AND NumeroScontrino=" & ListaScontrini2(0) & ""
                            comandoSQL4 = New OleDbCommand(stringasql, objConnection)
                            ListaScontriniInNettuna300Temp4 = comandoSQL4.ExecuteReader()
                            ListaScontriniInNettuna300Temp4.Read()
                            'qui carico il dispositivo dello scontrino da Nettuna300Temp
                            Dispositivo = ListaScontriniInNettuna300Temp4(0)

                            'devo caricare le altre variabili in base a quanto letto sulla tabella dello scontrino da Nettuna300Temp
                            'qui carico il codicefiscale dello scontrino da Nettuna300Temp
                            CodiceFiscale = ListaScontriniInNettuna300Temp4(1)

                            'qui carico la data dello scontrino da Nettuna300Temp
                            DataS = ListaScontriniInNettuna300Temp4(2)

                            'qui carico il numeroscontrino dello scontrino da Nettuna300Temp
                            NumeroScontrino = ListaScontriniInNettuna300Temp4(3)
                            ListaScontriniInNettuna300Temp4.Close()

                            'qui carico il totale dei prezzi dello scontrino da Nettuna300Temp
                            Stringius = ""
                            ' The receipt total is the sum of all its lines, e.g. lines priced 50
                            ' and 25.5 give 75.5.
                            stringasql = "SELECT SUM(Prezzo) FROM Nettuna300Temp WHERE Data=#" & DateInNettuna700Temp & "# AND NumeroScontrino=" & ListaScontrini2(0) & ""
                            comandoSQL4 = New OleDbCommand(stringasql, objConnection)
                            ListaScontriniInNettuna300Temp4 = comandoSQL4.ExecuteReader()
                            ListaScontriniInNettuna300Temp4.Read()
                            Stringius = ListaScontriniInNettuna300Temp4(0)
                            ListaScontriniInNettuna300Temp4.Close()

                        Catch errore

                            ' An empty device marks the receipt as unreadable, so the check below
                            ' skips it instead of inserting partial values.
                            Dispositivo = ""

                        End Try

                        TroppiCampi = "SI"

                        'faccio il check che sia uno scontrino valido
                        If Dispositivo = "" Then
                            TroppiCampi = "NO"
                        End If

                        'lo inserisco nello storico se è uno scontrino valido
                        If TroppiCampi = "SI" Then
                            contascontrini = contascontrini + 1   'aggiungo 1 al conta scontrini inseriti
                            InserisciScontrinodaFile(CodiceFiscale, NumeroScontrino, Dispositivo, Stringius, CDate(DataS))
                            ' Reset so the next receipt starts with no values carried over.
                            CodiceFiscale = ""
                            NumeroScontrino = ""
                            Stringius = ""
                            TroppiCampi = "NO"
                        End If

                    Next
                    ListaScontrini2.Close()

                End If

            Next

            ListaDate.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 300 : " & ContatoreStoricoTempCassa & "", MsgBoxStyle.Information)
        ' The counters are form-level, so they are reset after the summary and the next import
        ' starts from zero.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Imports a Ditron text export. One pass reads the device number, and a second pass collects
    ''' each receipt between its EURO header and the point where all its fields are known.
    ''' </summary>
    Private Sub CaricaFileDaDitronProgress(ByVal file1 As String)

        Dim ScontrinoCodiceFiscale As String = ""
        Dim contascontrini As Integer = 0
        Dim ScontrinoDataDocumento As Date = Date.Today
        Dim ScontrinoDispositivo As String = ""
        Dim ScontrinoNumeroDocumento As String = ""
        Dim TroppiCampi As String = "NO"
        Dim TotaleScontrino As String = ""

        Dim sr1 As StreamReader
        Dim sr2 As StreamReader
        sr1 = New StreamReader(file1)
        Try
        Dim line As String = ""

        ' A second reader on the same file finds the device number first, so it is known before
        ' any receipt is parsed even when the DK line comes late in the file.
        sr2 = New StreamReader(file1)
        Try
        Dim line2 As String = ""

        Do
            line2 = sr2.ReadLine()
            If line2 IsNot Nothing Then

                If line2.Contains(" DK ") Then
                    'carico il numero macchina Ditron
                    ScontrinoDispositivo = line2
                    ScontrinoDispositivo = ScontrinoDispositivo.Replace("DK", "")
                    ScontrinoDispositivo = ScontrinoDispositivo.Replace(" ", "")
                    ' The device is the last three characters left once "DK" and all spaces are
                    ' removed, e.g. " DK 12 345" becomes "12345" and then "345". Fewer than three
                    ' characters left makes Substring throw.
                    ScontrinoDispositivo = ScontrinoDispositivo.Substring(ScontrinoDispositivo.Length - 3, 3)
                    ' Only the first line containing " DK " counts; later ones are never read by
                    ' this pass.
                    Exit Do
                End If
            End If
        Loop Until line2 Is Nothing

        Finally
        sr2.Close()
        End Try

        Do
            ' Read the file and display it line by line. 
            line = sr1.ReadLine()
            If line IsNot Nothing Then

                ' This counts every line read, not receipts.
                contascontrini = contascontrini + 1

                ' TroppiCampi works as a state flag here: "SI" means a receipt header has been
                ' seen and fields are being collected, "NO" means waiting for the next header.
                If TroppiCampi = "SI" Then

                    ' A new header inside an open receipt throws away whatever was collected so
                    ' far, so an incomplete receipt is never inserted with fields from the next
                    ' one.
                    If line.Contains("  EURO") Then
                        TroppiCampi = "SI"
                        ScontrinoCodiceFiscale = ""
                        ScontrinoNumeroDocumento = ""
                        TotaleScontrino = ""
                        DataLetta = 0

                    End If

                    If line.Contains("TOTALE ") And Not line.Contains("CASSA ") Then
                        'scontrinocontanti
                        TotaleScontrino = line.Remove(7, 1)
                        TotaleScontrino = TotaleScontrino.Replace("TOTALE ", "")
                        TotaleScontrino = TotaleScontrino.Replace(" ", "")
                    End If
                    'carico la data dello scontrino possibile indicatore di fine scontrino
                    If line.Contains(":") And line.Contains("-") And Not line.Contains("SIGILLO") And Not line.Contains("DATA") Then
                        'carico la data dello scontrino possibile indicatore di fine scontrino
                        ScontrinoDataDocumento = CDate(line.Substring(0, 10))
                        ' A Date variable cannot be empty, so this flag records that the current
                        ' receipt's date was really read.
                        DataLetta = 1

                    End If

                    'carico il numero dello scontrino possibile indicatore di fine scontrino
                    If line.Contains("SCONTR. FISCALE N. ") Then
                        ' "SCONTR. FISCALE N. " is exactly 19 characters, so index 19 is the first
                        ' character after the marker. This only holds when the marker starts the
                        ' line, and the line needs at least 23 characters or Substring throws.
                        ScontrinoNumeroDocumento = line.Substring(19, 4)
                        ScontrinoNumeroDocumento = ScontrinoNumeroDocumento.Replace(" ", "")
                    End If

                    'carico il codice fiscale dello scontrino possibile indicatore di fine scontrino
                    If line.Contains("C.F. / P.IVA DEL CLIENTE") Then
                        ' The tax code sits on the line after its label. Reading it here consumes
                        ' that line, so it is never tested against the other markers. At end of
                        ' file the line is Nothing and Replace throws.
                        line = sr1.ReadLine()
                        ScontrinoCodiceFiscale = line.Replace("*", "")
                        ScontrinoCodiceFiscale = ScontrinoCodiceFiscale.Replace(" ", "")
                    End If

                    'se ho dentro tutti i dati faccio l'inserimento dello scontrino nella tabella storico dafile
                    If ScontrinoNumeroDocumento <> "" And ScontrinoCodiceFiscale <> "" And ScontrinoDispositivo <> "" And TotaleScontrino <> "" And DataLetta <> 0 Then
                        'devo inserire lo scontrino completo nella tabella dello storico
                        InserisciScontrinodaFile(ScontrinoCodiceFiscale.ToUpper, ScontrinoNumeroDocumento, ScontrinoDispositivo, TotaleScontrino, ScontrinoDataDocumento)

                        ScontrinoCodiceFiscale = ""
                        ScontrinoNumeroDocumento = ""
                        TotaleScontrino = ""
                        TroppiCampi = "NO"
                        DataLetta = 0
                    End If

                Else
                    'cerco i simboli dell'euro che indicano l'inizio dello scontrino
                    If line.Contains("  EURO") Then
                        TroppiCampi = "SI"

                    End If

                End If

            End If

        Loop Until line Is Nothing

        Finally
        sr1.Close()
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Progress : " & ContatoreStoricoTempCassa & "", MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Imports the first sheet of an XLS file, one receipt per row: number in A, date in B, total
    ''' in C, device in D, tax code in E.
    ''' </summary>
    Private Sub CaricaFileDaScontribiXLS(ByVal percorsofile As String)
        ' prende il file di scontribi esportato da consip
        Dim ScontrinoCodiceFiscale As String = ""
        Dim contascontrini As Integer = 0
        Dim ScontrinoDataDocumento As Date = Date.Today
        Dim ScontrinoDispositivo As String = ""
        Dim ScontrinoNumeroDocumento As String = ""
        Dim TroppiCampi As String = "NO"
        Dim TotaleScontrino As String = ""
        Dim xlApp As Object
        Dim xlWb As Object
        Dim xlSheet As Object
        Dim datacaricata As Boolean = False
        Dim RigaCaricata As String = ""

        Dim i As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Excel is reached by late binding, so it must be installed on the machine and every call
        ' on these objects is resolved at run time.
        xlApp = CreateObject("Excel.Application")
        Try
        xlWb = xlApp.Workbooks.Open(percorsofile)
        xlSheet = xlWb.Worksheets(1)
        xlSheet.activate()

        'conto il numero di righe del file excel
        i = 1
        ' Rows are counted only up to the first empty cell in column A, so rows after a gap are
        ' ignored. i ends one past the last counted row.
        Do While xlSheet.Cells(i, 1).Value IsNot Nothing
            'legge tutto il file excel conta le righe
            i = i + 1
        Loop


        'carico tutte le righe del file consip .XLS da 1 a numero fine righe
        For r As Integer = 1 To i - 1

            'carico il numero scontrino (posizione colonna A = 1)
            ScontrinoNumeroDocumento = xlSheet.Cells(r, 1).Value
            'carico la data dello scontrino (posizione colonna B = 2)
            RigaCaricata = xlSheet.Cells(r, 2).Value
            'carico il totale scontrino (posizione colonna C = 3)
            TotaleScontrino = xlSheet.Cells(r, 3).Value
            'carico il codice fiscale (posizione colonna E = 5)
            ScontrinoCodiceFiscale = xlSheet.Cells(r, 5).Value
            'carico il dispositivo (posizione colonna D = 4)
            ScontrinoDispositivo = xlSheet.Cells(r, 4).Value

            'faccio il check che la riga sia corretta
            datacaricata = True
            ' Rows whose column E is not exactly 16 characters are skipped.
            If Len(ScontrinoCodiceFiscale) <> 16 Then
                datacaricata = False
            End If
            If Len(RigaCaricata) < 10 Then
                datacaricata = False
            End If
            ' Commas are removed before the check, so "12,50" is tested as "1250". Appending ""
            ' turns an empty cell into an empty string, which is not numeric.
            If Not IsNumeric((TotaleScontrino & "").Replace(",", "")) Then
                datacaricata = False
            End If

            'se la riga è corretta la carica, altrimenti la ignora e va avanti fino a fine righe
            If datacaricata = True Then
                ' Characters 0-1, 3-4 and 6-9 of the cell text are rejoined with slashes, e.g.
                ' "AA-BB-CCCC" becomes "AA/BB/CCCC". The conversion to Date then follows the
                ' current culture, and text shorter than 10 characters makes Substring throw.
                ScontrinoDataDocumento = RigaCaricata.Substring(0, 2) & "/" & RigaCaricata.Substring(3, 2) & "/" & RigaCaricata.Substring(6, 4)
                'carica lo scontrino nel database storico temporaneo importato dal file XLS consip
                InserisciScontrinodaFile(ScontrinoCodiceFiscale, ScontrinoNumeroDocumento, ScontrinoDispositivo, TotaleScontrino, ScontrinoDataDocumento)
                contascontrini = contascontrini + 1
            End If

        Next

        Finally
        'Chiudiamo il file Excel, e il programma Excel
        If xlWb IsNot Nothing Then
            xlWb.close()
        End If
        ' Closing the workbook alone leaves the Excel process running; Quit ends it.
        xlApp.quit()
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da File : " & ContatoreStoricoTempCassa & "", MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Choosing a register sets the table and the marker strings that its text export is parsed
    ''' with.
    ''' </summary>
    Private Sub RadioButton35_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton35.CheckedChanged

        If RadioButton35.Checked = True Then

            PictureBox8.Image = PictureBox28.Image 'imposto l'immagine della cassa selezionata
            TabCassa = "StoricoTempWINCORNIXDORFLINK"
            NomeCassa = "WINCOR NIXDORF LINK"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa WINCOR NIXDORF LINK"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file ODT contenente gli scontrini da inviare" & vbCrLf & "2 - Aprire il file con OpenOffice ed Esportarlo in TXT. Poi selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "CF. "
            VerificaS04 = "LK"
            VerificaS05 = "N."
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa 'cambio la selezione nella combobox della cassa
        End If

    End Sub

    Private Sub RadioButton34_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton34.CheckedChanged

        If RadioButton34.Checked = True Then

            PictureBox8.Image = PictureBox27.Image    'imposto l'immagine della cassa selezionata
            TabCassa = "StoricoTempHondaRCH"
            NomeCassa = "Honda RCH"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Honda RCH"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The leading spaces are part of the marker and must match the file exactly.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "N."
            VerificaS04 = "C.F."
            VerificaS05 = "OP#"
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa 'cambio la selezione nella combobox della cassa
        End If

    End Sub

    Private Sub Button47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button47.Click

        'salva il file XLS con l'elenco visualizzato
        If DataGridView6.RowCount > 0 Then
            EsportaElencoXLS()
        Else
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Writes the visible list as tab-separated text into a timestamped .xls file in the chosen
    ''' folder.
    ''' </summary>
    Private Sub EsportaElencoXLS()

        Dim x As String = "Tessera Sanitaria" & Chr(9) & "Data Documento" & Chr(9) & "Numero Documento" & Chr(9) & "Dispositivo" & Chr(9) & "Totale" & Chr(9) & "Operazione" & Chr(9) & "Data Operazione" & Chr(9) & "Protocollo" & Chr(9) & "Esito" & vbCrLf
        Dim ContatoreFile As Integer = 0
        Dim TesseraSanitaria As String = ""
        Dim DataDocumento, Totale, Operazione, DataOperazione, Protocollo, Esito As String
        Dim NumeroDocumento As String = ""
        Dim Dispositivo As String = ""
        Dim percorsofile As String


        DataDocumento = ""
        TesseraSanitaria = ""
        NumeroDocumento = ""
        Totale = ""
        Dispositivo = ""
        Operazione = ""
        DataOperazione = ""
        Protocollo = ""
        Esito = ""

        'inizio il check che ho selezionato una cartella invece di annullare la finestra di dialogo che mi restituisce come risultato nessuna cartella selezionata
        If FolderBrowserDialog2.ShowDialog() = DialogResult.OK AndAlso System.IO.Directory.Exists(FolderBrowserDialog2.SelectedPath) Then


            ' Grid columns 1 to 9 are written; column 0 is not exported.
            For laServer As Integer = 0 To DataGridView6.RowCount - 1

                TesseraSanitaria = DataGridView6.Item(1, laServer).Value
                DataDocumento = DataGridView6.Item(2, laServer).Value
                NumeroDocumento = DataGridView6.Item(3, laServer).Value
                Dispositivo = DataGridView6.Item(4, laServer).Value
                Totale = DataGridView6.Item(5, laServer).Value
                Operazione = DataGridView6.Item(6, laServer).Value
                DataOperazione = DataGridView6.Item(7, laServer).Value
                Protocollo = DataGridView6.Item(8, laServer).Value
                Esito = DataGridView6.Item(9, laServer).Value
                'qui faccio l'inserimento dei campi che mi costituiscono il file excel
                x = x & " " & TesseraSanitaria & Chr(9) & DataDocumento & Chr(9) & NumeroDocumento & Chr(9) & Dispositivo & Chr(9) & Principale.ControlloDecimali(Totale) & Chr(9) & Operazione & Chr(9) & DataOperazione & Chr(9) & Protocollo & Chr(9) & Esito & vbCrLf

            Next

            Dim Mese As String = ""
            Dim g1 As String = ""
            Dim g2 As String = ""
            Dim g3 As String = ""
            Dim g4 As String = ""

            ' Each part below 10 gets a leading zero so the name always reads year, month, day,
            ' hour, minute, second in fixed width, e.g. month 3, day 7, 9:05:04 gives
            ' "0307090504".
            If Date.Today.Month < 10 Then
                Mese = "0"
            End If

            If Date.Today.Day < 10 Then
                g1 = "0"
            End If

            If Date.Now.Hour < 10 Then
                g2 = "0"
            End If

            If Date.Now.Minute < 10 Then
                g3 = "0"
            End If

            If Date.Now.Second < 10 Then
                g4 = "0"
            End If

            'qui salvare/scrivere il file
            percorsofile = FolderBrowserDialog2.SelectedPath & "\ElencoXLS_" & Date.Today.Year & Mese & Date.Today.Month & g1 & Date.Today.Day & g2 & Date.Now.Hour & g3 & Date.Now.Minute & g4 & Date.Now.Second & ".xls"

            'appendo il testo all'interno del file excel specificatamente del file excel perchè il nome file finisce con l'estensione XLS e non con l'estensione CSV
            System.IO.File.AppendAllText(percorsofile, x)

            MsgBox("File Creato!", MsgBoxStyle.Information)

        End If


    End Sub

    Private Sub Button50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button50.Click

        'imposta il dispositivo di tutti gli inoltri dell'elenco visualizzato
        If DataGridView6.RowCount > 0 Then

            ' A non-numeric device number makes the button do nothing, with no message. Two
            ' confirmations are required before every entry is changed.
            If IsNumeric(TextBox75.Text) Then
                'imposto il Dispositivo all'interno dell'elenco visualizzato
                If MsgBox("Modificare tutti i documenti 'Da Inoltrare' dell'elenco visualizzato, impostando il Dispositivo paria a '" & TextBox75.Text & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If MsgBox("Seconda Conferma." & vbCrLf & "Modificare tutti i documenti 'Da Inoltrare' dell'elenco visualizzato, impostando il Dispositivo paria a '" & TextBox75.Text & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        'modifico il campo dispositivo di tutti gli inoltri dell'elenco visualizzato
                        ImpostaDispositivoDiTuttoElenco()

                    End If
                End If
            End If

        Else
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)

        End If

    End Sub

    Private Sub TextBox66_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox66.KeyPress

        ' Only digits, Backspace (8) and Ctrl+X (24) are let through; every other key is dropped.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 24 And Not Asc(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox66_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox66.TextChanged

    End Sub

    Private Sub TextBox75_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox75.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 24 And Not Asc(e.KeyChar) = 8 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox75_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox75.TextChanged

    End Sub


    Private Sub TravasaInDatabaseNettuna700(ByVal percorsofile As String)

        Dim DataCTT As Date
        Dim NumeroFiscale As Integer
        Dim ValDA As String = ""
        Dim PartitaIvaCTT As String
        Dim ValDB As Integer
        Dim ValDC As String = ""
        Dim ValDD As Date
        PartitaIvaCTT = ""
        ValDB = 0
        NumeroFiscale = FreeFile()
        FileOpen(NumeroFiscale, percorsofile, OpenMode.Input)
        Try
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Do Until EOF(NumeroFiscale)

            Dim LineaDelFile As String = LineInput(NumeroFiscale).ToString
            Dim array_temp As String() = LineaDelFile.Split(";"c)

            If array_temp.GetLength(0) > 6 AndAlso IsNumeric(array_temp(1)) AndAlso IsNumeric(array_temp(0)) AndAlso IsNumeric(array_temp(6)) Then


                ValDA = array_temp(0).ToString.Substring(array_temp(0).Length - 3, 3)
                ValDC = array_temp(1).Replace(".", ",")
                PartitaIvaCTT = array_temp(3)
                DataCTT = array_temp(4)
                ValDD = array_temp(5)
                ValDB = array_temp(6)

                Dim scrive As String = "INSERT INTO Nettuna700Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES (?,?,?,?,?,?)"
                Dim comando As New OleDb.OleDbCommand(scrive, objConnection)
                comando.Parameters.AddWithValue("?", ValDA)
                comando.Parameters.AddWithValue("?", ValDC)
                comando.Parameters.AddWithValue("?", PartitaIvaCTT)
                comando.Parameters.AddWithValue("?", DataCTT.Date)
                comando.Parameters.AddWithValue("?", ValDD)
                comando.Parameters.AddWithValue("?", ValDB)
                Dim dataadapter As OleDb.OleDbDataAdapter = comando.ExecuteScalar()
            End If
        Loop
        Finally

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        FileClose(NumeroFiscale)
        End Try

    End Sub
End Class
