' Imports receipts exported by fiscal cash registers into a local table, lists the stored receipts
' through the form's filters, and sends the pending ones in bulk. Three loaders read the export
' line by line: one reads an XML multi-document file, and two read printed journal text in
' different layouts. Each uses the string Messaggio ("SI"/"NO") as an inside-a-receipt flag and
' hands every complete receipt to InserisciScontrinodaFile, then reports and zeroes the shared
' Contatore* counters. RiempiListaDaTABCassa fills DataGridView6 from the table named by TabCassa
' over objConnection. InvioMultiploDaListaCassa runs on BackgroundWorker2STS and walks that grid,
' so the list must be loaded before a send. ValidateXMLRCH checks a file against schema.xsd
' through a callback that writes to two shared fields.
Imports System
Imports System.IO
Imports System.Runtime
Imports System.Xml
Imports System.Xml.Serialization
Imports MySql.Data
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports IMAPI2
Imports System.ServiceModel
Imports client_sgal.SocketServiceClient
Imports System.Threading
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Xml.Schema
Imports System.Web
Imports System.Net.Security

Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validation result shared by ValidateXMLRCH and ValidationEventHandler. It is reset to True
    ''' before each validation and set to False by any error or warning.
    ''' </summary>
    Dim bReturn As Boolean
    ''' <summary>
    ''' Validation messages collected by ValidationEventHandler, each prefixed "Errore:" or
    ''' "Avviso:" and followed by a blank line; cleared at the start of ValidateXMLRCH.
    ''' </summary>
    Dim sErrori As String
    ''' <summary>
    ''' Incremented once for every grid row InvioMultiploDaListaCassa visits, sent or not, and shown
    ''' as the processed total in its closing message.
    ''' </summary>
    Dim ContatoreCassaInvio As Integer

    ''' <summary>
    ''' Table name concatenated straight into every SQL text below; it must hold a valid table name
    ''' before listing or sending.
    ''' </summary>
    Dim TabCassa As String


    ''' <summary>
    ''' The file is passed through Sistemato01 and written to XMLMultiploTemp.txt in the startup
    ''' folder, and that copy is then parsed line by line. Values are pulled out by stripping the
    ''' tags from the whole line, so each element must sit on its own line of the temp file.
    ''' </summary>
    Private Sub CaricaFileDaXMLMultiplo(ByVal file1 As String)
        Dim Contatore As Integer = 0
        Dim CodiceFiscale As String
        Dim NumeroScontrino As String
        Dim Mese As String
        Dim Anno As String
        Dim DataScontrino As DateTime
        Dim NumeroFiscale As String
        Dim Messaggio As String = "NO"
        Dim Importo As String
        ' Running sum of every <importo> line in the current document; this sum, not the last
        ' single amount, is what gets inserted.
        Dim ImportoTotale As Double
        Dim objFileStreamReaderTemp As System.IO.StreamReader
        Dim RigaTestoTempST As String
        Dim strTutto As String

        CodiceFiscale = ""
        NumeroFiscale = ""
        Anno = ""
        Mese = ""
        NumeroScontrino = ""
        DataScontrino = Date.Today

        Importo = ""
        ImportoTotale = 0

        strTutto = System.IO.File.ReadAllText(file1)

        ' The old temp file is deleted first because AppendAllText would otherwise add the new
        ' text after the previous run's contents.
        If System.IO.File.Exists(Application.StartupPath & "\XMLMultiploTemp.txt") Then
            System.IO.File.Delete(Application.StartupPath & "\XMLMultiploTemp.txt")
        End If
        System.IO.File.AppendAllText(Application.StartupPath & "\XMLMultiploTemp.txt", Sistemato01(strTutto))


        objFileStreamReaderTemp = New System.IO.StreamReader(Application.StartupPath & "\XMLMultiploTemp.txt")
        Try
        RigaTestoTempST = ""
        Do
            RigaTestoTempST = objFileStreamReaderTemp.ReadLine
            If RigaTestoTempST IsNot Nothing Then
                Contatore = Contatore + 1

                ' While Messaggio is "NO", only an opening <documentoSpesa> line matters; every
                ' other line between documents is ignored.
                If Messaggio = "SI" Then
                    ' An opening tag seen while already inside a document drops the partial
                    ' fields, so an unclosed document cannot lend values to the next one.
                    ' DataScontrino is not cleared here.
                    If RigaTestoTempST.Contains("<documentoSpesa>") Then
                        Messaggio = "SI"

                        CodiceFiscale = ""
                        NumeroFiscale = ""
                        NumeroScontrino = ""
                        Importo = ""
                        ImportoTotale = 0
                    End If

                    If RigaTestoTempST.Contains("<importo>") Then
                        ' Tags, spaces and tabs are stripped, and '.' becomes ',' before the
                        ' implicit current-culture conversion on the next line. With a
                        ' comma-decimal culture, "<importo>12.50</importo>" gives "12,50" and adds
                        ' 12.5 to the total.
                        Importo = RigaTestoTempST.Replace("<importo>", "").Replace("</importo>", "").Replace(" ", "").Replace(vbTab, "").Replace(".", ",")
                        ImportoTotale = ImportoTotale + ((Importo) * 1)
                    End If

                    If RigaTestoTempST.Contains("<dataEmissione>") Then
                        ' The value must start with a four-digit year, '-', a two-digit month,
                        ' '-', a two-digit day. Characters 0-3, 5-6 and 8-9 are rebuilt as
                        ' day/month/year, which the implicit Date conversion reads with the
                        ' current culture. A shorter value makes Substring throw.
                        Anno = RigaTestoTempST.Replace("<dataEmissione>", "").Replace("</dataEmissione>", "").Replace(" ", "").Replace(vbTab, "").Substring(0, 4)
                        Mese = RigaTestoTempST.Replace("<dataEmissione>", "").Replace("</dataEmissione>", "").Replace(" ", "").Replace(vbTab, "").Substring(5, 2)
                        DataScontrino = (RigaTestoTempST.Replace("<dataEmissione>", "").Replace("</dataEmissione>", "").Replace(" ", "").Replace(vbTab, "").Substring(8, 2) + "/" + Mese + "/" + Anno)
                    End If
                    If RigaTestoTempST.Contains("<numDocumento>") Then
                        NumeroScontrino = RigaTestoTempST.Replace("<numDocumento>", "").Replace("</numDocumento>", "").Replace(" ", "").Replace(vbTab, "")
                    End If
                    If RigaTestoTempST.Contains("<dispositivo>") Then
                        NumeroFiscale = RigaTestoTempST.Replace("<dispositivo>", "").Replace("</dispositivo>", "").Replace(" ", "").Replace(vbTab, "")
                    End If
                    If RigaTestoTempST.Contains("<cfCittadino>") Then
                        CodiceFiscale = RigaTestoTempST.Replace("<cfCittadino>", "").Replace("</cfCittadino>", "").Replace(" ", "").Replace(vbTab, "")

                    End If
                    ' A document is stored when it closes with all four fields set. The state then
                    ' returns to "NO". The amount passed is the sum of all its <importo> lines.
                    If RigaTestoTempST.Contains("</documentoSpesa>") And (Not NumeroScontrino = "") And (Not CodiceFiscale = "") And (Not NumeroFiscale = "") And (Not Importo = "") Then

                        ' The fiscal code is upper-cased. The date is the last dataEmissione seen,
                        ' or today if none came before.
                        InserisciScontrinodaFile(CodiceFiscale.ToUpper, NumeroScontrino, NumeroFiscale, ImportoTotale, DataScontrino)

                        CodiceFiscale = ""
                        NumeroFiscale = ""
                        NumeroScontrino = ""
                        Importo = ""
                        ImportoTotale = 0
                        Messaggio = "NO"

                    End If
                Else
                    If RigaTestoTempST.Contains("<documentoSpesa>") Then
                        Messaggio = "SI"
                    End If
                End If

            End If
        Loop While Not RigaTestoTempST Is Nothing
        Finally
            ' The reader is closed even when a conversion or the insert throws, so the temp file
            ' is not left locked for the next run.
            objFileStreamReaderTemp.Close()
        End Try


        ' Closes the shared connection if the inserts left it open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        ' Setting the progress counter to the bar maximum lets the next Timer3 tick show
        ' completion. The three counters are then reported and zeroed so the next import starts
        ' from zero.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " + ContatoreInseriti.ToString + vbCrLf + "Totale Scontrini Già Inseriti Manualmente : " + ContatoreStoricoListaVendite.ToString + vbCrLf + "Totale Scontrini Già Inseriti da XML Multiplo : " + ContatoreStoricoTempCassa.ToString, MsgBoxStyle.Information)


        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Reads the journal file twice. The first pass takes the device number from the first line
    ''' containing " QU ". The second pass collects each receipt after a line containing "EURO" and
    ''' stores it as soon as all four fields are found.
    ''' </summary>
    Private Sub CaricaFileDaDitronQuadra(ByVal file As String)
        Dim Contatore As Integer = 0
        Dim CodiceFiscale As String
        Dim NumeroScontrino As String
        Dim DataScontrino As Date
        Dim NumeroFiscale As String
        Dim Messaggio As String = "NO"
        Dim strRigaTesto As String
        Dim objFileStreamReader As System.IO.StreamReader
        Dim Importo As String

        Dim objFileStreamReaderTemp As System.IO.StreamReader
        Dim RigaTestoTempST As String

        CodiceFiscale = ""
        NumeroFiscale = ""
        NumeroScontrino = ""
        DataScontrino = Date.Today

        Importo = ""

        objFileStreamReader = New System.IO.StreamReader(file)
        strRigaTesto = ""
        Try

        ' First pass, on its own reader so the main reader stays at the start of the file.
        objFileStreamReaderTemp = New System.IO.StreamReader(file)
        RigaTestoTempST = ""
        Do
            RigaTestoTempST = objFileStreamReaderTemp.ReadLine
            If RigaTestoTempST IsNot Nothing Then
                If RigaTestoTempST.Contains(" QU ") Then
                    ' "QU" and all spaces are removed and the last three characters kept. For
                    ' example, "XY QU 00123" gives "XY00123" and then "123". A remainder shorter
                    ' than three characters makes Substring throw.
                    NumeroFiscale = RigaTestoTempST.Replace("QU", "").Replace(" ", "")
                    NumeroFiscale = NumeroFiscale.Substring(NumeroFiscale.Length - 3, 3)
                    Exit Do
                End If


            End If
        Loop While Not RigaTestoTempST Is Nothing
        objFileStreamReaderTemp.Close()

        Do
            strRigaTesto = objFileStreamReader.ReadLine
            If strRigaTesto IsNot Nothing Then
                Contatore = Contatore + 1

                If Messaggio = "SI" Then
                    ' Another "EURO" line inside a receipt restarts it, clearing everything except
                    ' the device number, which belongs to the whole file.
                    If strRigaTesto.Contains("EURO") Then
                        Messaggio = "SI"

                        CodiceFiscale = ""
                        NumeroScontrino = ""
                        Importo = ""
                    End If

                    If strRigaTesto.Contains("TOTALE") Then
                        ' Remove(7, 1) deletes the eighth character before "TOTALE" and the spaces
                        ' are stripped. For example, "TOTALE  12,50" loses one space and yields
                        ' "12,50". A line shorter than eight characters makes Remove throw. The
                        ' amount stays text until the insert call.
                        Importo = strRigaTesto.Remove(7, 1).Replace("TOTALE", "").Replace(" ", "")
                    End If

                    ' Fixed columns are used: the receipt number is read from characters 30-33
                    ' with spaces removed, and the date from the first ten characters, converted
                    ' implicitly with the current culture. The line must be at least 34 characters
                    ' long.
                    If strRigaTesto.Contains(":") And strRigaTesto.Contains("-") And strRigaTesto.Contains("SCONTR.FISC.") And Not strRigaTesto.Contains("DATA") And Not strRigaTesto.Contains("SIGILLO") Then
                        NumeroScontrino = strRigaTesto.Substring(30, 4).Replace(" ", "")
                        DataScontrino = strRigaTesto.Substring(0, 10)
                    End If
                    ' A fiscal code line contains "~" and is exactly 16 characters long once the
                    ' tildes and spaces are removed.
                    If strRigaTesto.Contains("~") And strRigaTesto.Replace("~", "").Replace(" ", "").Length = 16 Then
                        CodiceFiscale = strRigaTesto.Replace("~", "").Replace(" ", "")
                    End If

                    ' No closing marker is needed; the receipt is stored once all four values are
                    ' set, and the state then waits for the next "EURO" line.
                    If (Not NumeroScontrino = "") And (Not CodiceFiscale = "") And (Not NumeroFiscale = "") And (Not Importo = "") Then

                        InserisciScontrinodaFile(CodiceFiscale.ToUpper, NumeroScontrino, NumeroFiscale, Importo, DataScontrino)

                        CodiceFiscale = ""
                        NumeroScontrino = ""
                        Importo = ""

                        Messaggio = "NO"

                    End If
                Else
                    If strRigaTesto.Contains("EURO") Then

                        Messaggio = "SI"

                    End If

                End If

            End If
        Loop While Not strRigaTesto Is Nothing
        Finally
            ' Both readers are closed here whether parsing finished or threw.
            If objFileStreamReaderTemp IsNot Nothing Then objFileStreamReaderTemp.Close()
            objFileStreamReader.Close()
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Same completion and counter reset as the XML loader, with a message naming this source.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " + ContatoreInseriti.ToString + vbCrLf + "Totale Scontrini Già Inseriti Manualmente : " + ContatoreStoricoListaVendite.ToString + vbCrLf + "Totale Scontrini Già Inseriti da Quadra : " + ContatoreStoricoTempCassa.ToString, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' Same two-pass scheme as the Quadra loader, with different markers. The device comes from a "
    ''' TN " line and the receipt number from characters 20-23. The fiscal code is characters 4-19
    ''' of a line containing "*** ". The code is passed without upper-casing, and a repeated "EURO"
    ''' line does not restart a receipt.
    ''' </summary>
    Private Sub CaricaFileDaDitronNesso(ByVal file As String)
        Dim Contatore As Integer = 0
        Dim CodiceFiscale As String
        Dim NumeroScontrino As String
        Dim DataScontrino As Date
        Dim NumeroFiscale As String
        Dim Messaggio As String = "NO"
        Dim strRigaTesto As String
        Dim objFileStreamReader As System.IO.StreamReader
        Dim Importo As String

        Dim objFileStreamReaderTemp As System.IO.StreamReader
        Dim RigaTestoTempST As String

        CodiceFiscale = ""
        NumeroFiscale = ""
        NumeroScontrino = ""
        DataScontrino = Date.Today

        Importo = ""

        objFileStreamReader = New System.IO.StreamReader(file)
        strRigaTesto = ""

        objFileStreamReaderTemp = New System.IO.StreamReader(file)
        RigaTestoTempST = ""
        Do
            RigaTestoTempST = objFileStreamReaderTemp.ReadLine
            If RigaTestoTempST IsNot Nothing Then
                If RigaTestoTempST.Contains(" TN ") Then
                    ' Same device extraction as Quadra: for example, "XY TN 00456" gives "XY00456"
                    ' and then "456".
                    NumeroFiscale = RigaTestoTempST.Replace("TN", "").Replace(" ", "")
                    NumeroFiscale = NumeroFiscale.Substring(NumeroFiscale.Length - 3, 3)
                    Exit Do
                End If


            End If
        Loop While Not RigaTestoTempST Is Nothing
        objFileStreamReaderTemp.Close()

        Do
            strRigaTesto = objFileStreamReader.ReadLine
            If strRigaTesto IsNot Nothing Then
                Contatore = Contatore + 1

                If Messaggio = "SI" Then

                    If strRigaTesto.Contains("TOTALE") Then
                        ' Same amount extraction as Quadra: the eighth character is removed, then
                        ' "TOTALE" and the spaces.
                        Importo = strRigaTesto.Remove(7, 1).Replace("TOTALE", "").Replace(" ", "")
                    End If

                    ' Unlike Quadra, no "SCONTR.FISC." text is required, so any receipt line with
                    ' ':' and '-' that lacks "DATA" and "SIGILLO" sets the number and date.
                    If strRigaTesto.Contains(":") And strRigaTesto.Contains("-") And Not strRigaTesto.Contains("DATA") And Not strRigaTesto.Contains("SIGILLO") Then
                        NumeroScontrino = strRigaTesto.Substring(20, 4).Replace(" ", "")
                        DataScontrino = strRigaTesto.Substring(0, 10)
                    End If

                    If strRigaTesto.Contains("*** ") Then
                        ' The line must be at least 20 characters long, or Substring throws.
                        CodiceFiscale = strRigaTesto.Substring(4, 16)
                    End If

                    If (Not NumeroScontrino = "") And (Not CodiceFiscale = "") And (Not NumeroFiscale = "") And (Not Importo = "") Then

                        InserisciScontrinodaFile(CodiceFiscale, NumeroScontrino, NumeroFiscale, Importo, DataScontrino)

                        CodiceFiscale = ""
                        NumeroScontrino = ""
                        Importo = ""

                        Messaggio = "NO"

                    End If
                Else
                    If strRigaTesto.Contains("EURO") Then

                        Messaggio = "SI"

                    End If

                End If

            End If
        Loop While Not strRigaTesto Is Nothing
        ' The main reader is closed once the loop reaches end of file.
        objFileStreamReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Same completion and counter reset as the other loaders.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " + ContatoreInseriti.ToString + vbCrLf + "Totale Scontrini Già Inseriti Manualmente : " + ContatoreStoricoListaVendite.ToString + vbCrLf + "Totale Scontrini Già Inseriti da Nesso : " + ContatoreStoricoTempCassa.ToString, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Resets the interval to 500 ms on each tick and mirrors ContatoreCassaTotale into
    ''' ProgressBar1. The counter must stay within the bar's minimum and maximum, or setting Value
    ''' throws.
    ''' </summary>
    Private Sub Timer3_Tick(sender As System.Object, e As System.EventArgs) Handles Timer3.Tick
        Timer3.Interval = 500
        ProgressBar1.Value = ContatoreCassaTotale
    End Sub

    Private Sub Button25_Click(sender As System.Object, e As System.EventArgs) Handles Button25.Click
        ' The grid is not reloaded while a bulk send runs, because the send reads DataGridView6
        ' rows by index.
        If BackgroundWorker2STS.IsBusy Then
            MsgBox("Impossibile procedere! Il processo di INVIO MULTIPLO è già avviato!", MsgBoxStyle.Information)
        Else
            RiempiListaDaTABCassa()

        End If

    End Sub


    ''' <summary>
    ''' Builds one filter string from the form's controls, counts the matching rows, then reads
    ''' exactly that many rows into DataGridView6. Cells that fail checks are painted red and
    ''' counted, and all the counts are shown at the end.
    ''' </summary>
    Private Sub RiempiListaDaTABCassa()
        DataGridView6.Rows.Clear()
        Dim Errori As Integer
        Dim ErroreCF As String

        Dim ContatoreDate As Integer
        Dim ErroreDate As String

        Dim ContatoreDispositivo As Integer
        Dim ErroreDispositivo As String

        Dim QueryRicerca As String = ""
        Dim QueryCount As String = ""
        Dim cmdOleDbCount As OleDbCommand
        Dim ContaRighe As Integer
        Dim dataReader6 As OleDbDataReader

        ContaRighe = 0
        Errori = 0
        ErroreCF = ""
        ContatoreDate = 0
        ErroreDate = ""
        Dim ContatoreCF As Integer = 0
        Dim ErroreCF2 As String = ""
        ContatoreDispositivo = 0
        ErroreDispositivo = ""


        ' Opens the shared connection if it is closed; it is closed again after the grid is
        ' filled.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Periodo Cassa
        If RadioButton14.Checked = True Then
            ' The " AND 1 " pieces do nothing but keep the "WHERE 1" plus " AND ..." chain valid
            ' whichever options are chosen.
            QueryRicerca = QueryRicerca & " AND 1 "
        ElseIf RadioButton13.Checked = True Then
            ' With year Y selected, strict comparisons against the last day of Y-1 and the first
            ' day of Y+1 keep exactly the days of Y.
            QueryRicerca = QueryRicerca & " AND (DataEmissione>#31/12/" + (NumericUpDown4.Value - 1).ToString + "# AND DataEmissione<#01/01/" + (NumericUpDown4.Value + 1).ToString + "#) "
        Else

            Dim DataDal As String
            ' Each bound is moved one day outward and compared strictly, so both chosen days are
            ' included. The parts are written month/day/year inside '#' delimiters.
            DataDal = DateTimePicker4.Value.AddDays(-1).Month.ToString + "/" + DateTimePicker4.Value.AddDays(-1).Day.ToString + "/" + DateTimePicker4.Value.AddDays(-1).Year.ToString
            Dim DataAl As String
            DataAl = DateTimePicker7.Value.AddDays(+1).Month.ToString + "/" + DateTimePicker7.Value.AddDays(+1).Day.ToString + "/" + DateTimePicker7.Value.AddDays(+1).Year.ToString
            QueryRicerca = QueryRicerca & " AND (DataEmissione>#" + DataDal.ToString + "# AND DataEmissione<#" + DataAl.ToString + "#) "
        End If


        If RadioButton11.Checked = True Then
            QueryRicerca = QueryRicerca & " AND 1 "
        Else
            ' Single quotes are doubled so the typed text stays inside the SQL literal.
            QueryRicerca = QueryRicerca & " AND CodiceFiscale='" & TextBox52.Text.Replace("'", "''") & "' "
        End If

        ' With CheckBox11 unchecked, sent rows are excluded; with CheckBox14 unchecked, unsent
        ' rows are excluded. With both unchecked, no row with Inviato 0 or 1 matches.
        If CheckBox11.Checked = False Then
            QueryRicerca = QueryRicerca & " AND Inviato<>1"
        Else
            QueryRicerca = QueryRicerca & " AND 1 "
        End If

        If CheckBox14.Checked = False Then
            QueryRicerca = QueryRicerca & " AND Inviato<>0"
        Else
            QueryRicerca = QueryRicerca & " AND 1 "
        End If


        If CheckBox19.Checked = True Then
            QueryRicerca = QueryRicerca & " AND NumeroDocumento LIKE '%" & TextBox64.Text.Replace("'", "''") & "%'"
        End If

        If CheckBox20.Checked = True Then
            QueryRicerca = QueryRicerca & " AND NumeroDispositivo='" & TextBox67.Text.Replace("'", "''") & "'"
        End If

        If CheckBox33.Checked = True Then
            ' Invariant culture keeps '.' as the decimal separator in the SQL text whatever the
            ' user's locale.
            QueryRicerca = QueryRicerca & " AND TotaleLMN=" & NumericUpDown7.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If


        ' The count comes first because the loop below reads exactly ContaRighe rows from the
        ' second query.
        QueryCount = "SELECT count(*) FROM " & TabCassa & " WHERE 1 " & QueryRicerca
        cmdOleDbCount = New OleDbCommand(QueryCount, objConnection)
        dataReader6 = cmdOleDbCount.ExecuteReader
        dataReader6.Read()
        ' With zero rows the data query is skipped and the grid stays empty.
        ContaRighe = dataReader6(0)
        dataReader6.Close()


        If ContaRighe > 0 Then
            Dim cmdOleDb As OleDbCommand
            Dim dataReader4 As OleDbDataReader

            QueryCount = "SELECT * FROM " & TabCassa & " WHERE 1 " & QueryRicerca & " ORDER BY DataEmissione Desc, NumeroDocumento Asc"

            cmdOleDb = New OleDbCommand(QueryCount, objConnection)
            dataReader4 = cmdOleDb.ExecuteReader

            For i = 0 To ContaRighe - 1
                dataReader4.Read()

                ' When CheckBox43 is checked, only rows whose fiscal code fails controlloCODFISC
                ' are shown.
                If (Not CheckBox43.Checked) OrElse (Not controlloCODFISC(dataReader4(1))) Then

                    'ESTRAZIONE RIGA
                    DataGridView6.Rows.Add(1)

                    DataGridView6.Item(0, DataGridView6.RowCount - 1).Value = dataReader4(0) 'ID
                    DataGridView6.Item(1, DataGridView6.RowCount - 1).Value = dataReader4(1).ToString.ToUpper     'CF
                    If Not controlloCODFISC(DataGridView6.Item(1, DataGridView6.RowCount - 1).Value) Then
                        DataGridView6.Item(1, DataGridView6.RowCount - 1).Style.BackColor = Color.Red
                        Errori = Errori + 1
                    End If
                    ' Only the first ten characters of the date's text form are kept, so the shown
                    ' date depends on how the value converts to text.
                    DataGridView6.Item(2, DataGridView6.RowCount - 1).Value = dataReader4(4).ToString.Substring(0, 10)  'DataEmissione
                    Try
                        Dim dataCheck As Date
                        ' A value that does not parse as a date is left uncoloured and uncounted,
                        ' because the catch ignores it.
                        dataCheck = CDate(DataGridView6.Item(2, DataGridView6.RowCount - 1).Value)
                        If dataCheck < CDate("01/01/2014") Then
                            DataGridView6.Item(2, DataGridView6.RowCount - 1).Style.BackColor = Color.Red
                            ContatoreDate = ContatoreDate + 1
                        End If
                    Catch ex As Exception

                    End Try
                    DataGridView6.Item(3, DataGridView6.RowCount - 1).Value = dataReader4(2)  'numerodocumento
                    DataGridView6.Item(4, DataGridView6.RowCount - 1).Value = dataReader4(3)  'Dispositivo
                    ' A device that is blank or only spaces is marked red and counted.
                    If DataGridView6.Item(4, DataGridView6.RowCount - 1).Value.ToString.Replace(" ", "") = "" Then
                        DataGridView6.Item(4, DataGridView6.RowCount - 1).Style.BackColor = Color.Red
                        ContatoreDispositivo = ContatoreDispositivo + 1
                    End If
                    'importo
                    DataGridView6.Item(5, DataGridView6.RowCount - 1).Value = Principale.ControlloDecimali(dataReader4(5))       'ImportoTotale
                    ' Rows with a zero amount are counted in ContatoreCF and reported as "importo
                    ' 0,00".
                    If DataGridView6.Item(5, DataGridView6.RowCount - 1).Value = 0 Then
                        DataGridView6.Item(5, DataGridView6.RowCount - 1).Style.BackColor = Color.Red
                        ContatoreCF = ContatoreCF + 1
                    End If


                    ' The status text written here is what InvioMultiploDaListaCassa compares
                    ' against, so "Da Inoltrare" must match exactly.
                    If dataReader4(6) = 0 Then
                        DataGridView6.Item(6, DataGridView6.RowCount - 1).Value = "Da Inoltrare"
                        DataGridView6.Item(6, DataGridView6.RowCount - 1).Style.ForeColor = Color.Red
                        DataGridView6.Item(7, DataGridView6.RowCount - 1).Value = ""
                    Else
                        DataGridView6.Item(6, DataGridView6.RowCount - 1).Value = "Inoltrato"
                        DataGridView6.Item(6, DataGridView6.RowCount - 1).Style.ForeColor = Color.Green

                        DataGridView6.Item(7, DataGridView6.RowCount - 1).Value = dataReader4(7).ToString.Substring(0, 10)   ' Dataoperazione
                    End If


                    DataGridView6.Item(8, DataGridView6.RowCount - 1).Value = dataReader4(8)                        ' protocollo

                    DataGridView6.Item(9, DataGridView6.RowCount - 1).Value = dataReader4(9)                        ' EsitoInvio

                    ' The checks run in order: a code with "E" or "S" is red, "W" blue, "D"
                    ' orange, and anything else green.
                    If dataReader4(9).ToString.Contains("E") Or dataReader4(9).ToString.Contains("S") Then
                        DataGridView6.Item(9, DataGridView6.RowCount - 1).Style.ForeColor = Color.Red
                    ElseIf dataReader4(9).ToString.Contains("W") Then
                        DataGridView6.Item(9, DataGridView6.RowCount - 1).Style.ForeColor = Color.Blue
                    ElseIf dataReader4(9).ToString.Contains("D") Then
                        DataGridView6.Item(9, DataGridView6.RowCount - 1).Style.ForeColor = Color.Orange
                    Else
                        DataGridView6.Item(9, DataGridView6.RowCount - 1).Style.ForeColor = Color.Green
                    End If
                    Try
                        ' An empty protocol clears the outcome cell. If the comparison throws on a
                        ' value that is not a string, the catch clears it as well.
                        If DataGridView6.Item(8, DataGridView6.RowCount - 1).Value = "" Then
                            DataGridView6.Item(9, DataGridView6.RowCount - 1).Value = ""
                        End If
                    Catch ex As Exception
                        DataGridView6.Item(9, DataGridView6.RowCount - 1).Value = ""
                    End Try

                End If
            Next

            dataReader4.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' ProgressBar2 is sized on ContaRighe, which can exceed the shown rows when CheckBox43
        ' hides some.
        ProgressBar2.Maximum = ContaRighe
        ProgressBar2.Value = 0

        If Errori > 0 Then ErroreCF = vbCrLf & vbCrLf & "Sono presenti " & (Errori).ToString & " C.F. errati"

        If ContatoreCF > 0 Then ErroreCF2 = vbCrLf & vbCrLf & "Sono presenti " & (ContatoreCF).ToString & " documento con importo 0,00"

        If ContatoreDate > 0 Then ErroreDate = vbCrLf & vbCrLf & "Sono presenti " & (ContatoreDate).ToString & " date precedenti al 01/01/2014"

        If ContatoreDispositivo > 0 Then ErroreDispositivo = vbCrLf & vbCrLf & "Sono presenti " & (ContatoreDispositivo).ToString & " 'Dispositivo' da modificare."

        MsgBox("Documenti trovati : " + DataGridView6.RowCount.ToString + ErroreCF + ErroreDate + ErroreCF2 + ErroreDispositivo, MsgBoxStyle.Information)
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2STS.DoWork
        ' Runs the bulk send on the worker thread.
        InvioMultiploDaListaCassa()
    End Sub
    ''' <summary>
    ''' For each grid row marked "Da Inoltrare", InoltroDaCassa gets the row ID and index and
    ''' returns a protocol, and RecuperaDettaglioErroreCassa turns it into an outcome code. A
    ''' non-blank protocol marks the table row as sent with today's date. The grid itself is not
    ''' refreshed.
    ''' </summary>
    Private Sub InvioMultiploDaListaCassa()

        Dim NumeroDocumentiTrasmessi As Integer = 0
        Dim NumeroDocumentiGiaInseriti As Integer = 0
        Dim CodiceInvio As String = ""
        Dim CodiceInvio2 As String = ""
        Dim cmd As OleDbCommand
        Dim da As OleDbDataAdapter
        Dim SqlUpdate As Object

        For i = 0 To DataGridView6.RowCount - 1
            If DataGridView6.Item(6, i).Value = "Da Inoltrare" Then
                CodiceInvio = ""
                CodiceInvio = InoltroDaCassa(DataGridView6.Item(0, i).Value, i)
                ' This placeholder is overwritten at once by the lookup on the next line.
                CodiceInvio2 = "Da Richiedere"
                CodiceInvio2 = RecuperaDettaglioErroreCassa(CodiceInvio)

                ' With a blank protocol the table row is left unchanged, yet the row still counts
                ' as transmitted below.
                If CodiceInvio.Replace(" ", "") <> "" Then

                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If

                    ' OleDb binds '?' placeholders by position, so the parameters must be added in
                    ' the order DataOperazione, Protocollo, CodEsito, ID.
                    SqlUpdate = "UPDATE " & TabCassa & " SET Inviato=1, DataOperazione=?, Protocollo=?, CodEsito=? WHERE ID=?"

                    cmd = New OleDbCommand(SqlUpdate, objConnection)
                    cmd.Parameters.Add("DataOperazione", OleDbType.Date).Value = Date.Today
                    cmd.Parameters.AddWithValue("Protocollo", CodiceInvio)
                    ' A Nothing outcome is stored as an empty string.
                    cmd.Parameters.AddWithValue("CodEsito", If(CodiceInvio2, ""))
                    cmd.Parameters.AddWithValue("ID", DataGridView6.Item(0, i).Value)

                    ' ExecuteScalar runs the UPDATE, and its return value is not used.
                    da = cmd.ExecuteScalar

                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End If

                NumeroDocumentiTrasmessi = NumeroDocumentiTrasmessi + 1

            Else
                NumeroDocumentiGiaInseriti = NumeroDocumentiGiaInseriti + 1
            End If
            ' Counts every visited row, whichever branch it took.
            ContatoreCassaInvio = ContatoreCassaInvio + 1
        Next
        ' Timer4 is stopped once every row has been visited.
        Timer4.Stop()

        MsgBox("Documenti Processati " & ContatoreCassaInvio & vbCrLf & "Documenti Trasmessi " & NumeroDocumentiTrasmessi & vbCrLf & "Documenti risultanti già Trasmessi " & NumeroDocumentiGiaInseriti & vbCrLf & vbCrLf & "Aggiornare la lista.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Loads the file with XmlResolver set to Nothing, so no external resources are fetched, then
    ''' validates it against schema.xsd from the startup folder with an empty target namespace. Each
    ''' issue is passed to ValidationEventHandler. A malformed file throws from Load instead of
    ''' returning False.
    ''' </summary>
    Private Function ValidateXMLRCH(ByVal FilePath As String) As Boolean
        sErrori = ""
        bReturn = True
        Dim objXmlDocument As XmlDocument
        Dim e As ValidationEventHandler
        objXmlDocument = New XmlDocument
        objXmlDocument.XmlResolver = Nothing

        objXmlDocument.Load(FilePath)
        objXmlDocument.Schemas.Add("", Application.StartupPath & "\schema.xsd")
        e = New ValidationEventHandler(AddressOf ValidationEventHandler)
        objXmlDocument.Validate(e)
        Return bReturn
    End Function

    Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        ' Errors and warnings are both recorded and both make the validation fail.
        Select Case e.Severity
            Case XmlSeverityType.Error
                sErrori = sErrori & "Errore: " & e.Message & vbCrLf & vbCrLf
                bReturn = False
            Case XmlSeverityType.Warning
                sErrori = sErrori & "Avviso: " & e.Message & vbCrLf & vbCrLf
                bReturn = False
        End Select
    End Sub
End Class
