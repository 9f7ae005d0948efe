' Exports the rows listed in DataGridView1 as tab-separated text files with an .xls extension, one
' for invoices and one for receipts. It also downloads outcome PDFs for each protocol shown in the
' grid. Each exported row is checked first, and its total is rebuilt from the document's line
' items by a Ricava function that opens the shared objConnection and closes it again. FattSoloAD
' and FattAGGAD are shared flags. StampaElencoXMLFattureClassiche sets them, and they change what
' RicavaTotaleFattura and EsportaFattureXLS include. PDFpronti and PDFnonpronti are reset by
' Button67_Click before its loop and are incremented inside RichiediDPFRichiestaMiltipla.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.ServiceModel.Description
Imports System.IO
Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows progress through rows that have a protocol during the PDF download. Its Maximum is the
    ''' full row count, so it can stop short of the end.
    ''' </summary>
    Friend WithEvents ProgressBar7 As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog

    ''' <summary>
    ''' These are fields rather than locals because RichiediDPFRichiestaMiltipla increments them and
    ''' Button67_Click reports them after its loop.
    ''' </summary>
    Dim PDFpronti As Integer
    Dim PDFnonpronti As Integer

    ''' <summary>
    ''' Builds all the text in memory, one line per grid row that passes the checks, and writes it
    ''' once at the end. If any row throws, no file is written at all.
    ''' </summary>
    Private Sub EsportaFattureXLS()

        Dim FromText As String = "NumeroDocumento" & vbTab & "DataDocumento" & vbTab & "Importo" & vbTab & "Nominativo" & vbTab & "CodiceFiscale" & vbNewLine
        Dim ContatestoSchede As Integer = 0
        Dim Controllo As Boolean
        Dim Nominativo As String = ""
        Dim DataFattura As String = ""
        Dim Importo As String = ""
        Dim CodiceFiscale As String = ""
        Dim CIP As String = ""

        Controllo = True
        ' Cancelling the dialog, or choosing a folder that does not exist, exits before any
        ' database work is done.
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK OrElse Not Directory.Exists(FolderBrowserDialog1.SelectedPath) Then

            Exit Sub

        End If
        Try
            Dim i As Integer
            For i = 0 To DataGridView1.RowCount - 1 Step 1

                ' Controllo is set again from scratch for each row, so a rejected row never
                ' affects the next one. Only rows with "Fattura" in column 3 and "Nessuna" in
                ' column 7 start out as exportable. The later checks can only turn this to False.
                If DataGridView1.Item(3, i).Value = "Fattura" And DataGridView1.Item(7, i).Value = "Nessuna" Then

                    Controllo = True

                Else

                    Controllo = False

                End If

                Nominativo = DataGridView1.Item(4, i).Value
                DataFattura = DataGridView1.Item(5, i).Value
                ' The total is computed for every row, including rows already rejected. Each call
                ' opens and closes the shared connection.
                Importo = RicavaTotaleFattura(DataGridView1.Item(1, i).Value)
                CodiceFiscale = DataGridView1.Item(2, i).Value

                ' Comparing a String with Nothing is also true for an empty string, so both a
                ' missing code and an empty code are rejected. Any length other than 16 is
                ' rejected as well.
                If CodiceFiscale = Nothing Then

                    Controllo = False

                Else
                    If Not CodiceFiscale.Length = 16 Then
                        Controllo = False
                    End If

                End If

                ' Commas are removed before the numeric test. For example, "24,4" becomes "244"
                ' and passes.
                If Not IsNumeric(Importo.ToString.Replace(",", "")) Then

                    Controllo = False

                End If

                'Solo Controllo Data con trattino

                Dim MidData As DateTime

                ' Characters 0-1, 3-4 and 6-9 are taken from a dd?mm?yyyy layout whatever the
                ' separators are, joined with slashes, and converted to DateTime using the current
                ' culture. A date string shorter than 10 characters throws, and the whole export
                ' ends in the Catch.
                MidData = DataFattura.Substring(0, 2) & "/" & DataFattura.Substring(3, 2) & "/" & DataFattura.Substring(6, 4)

                If Controllo = True Then

                    ' Importo is a String here, and VB converts it to a number for this
                    ' comparison. Positive totals are always written. A zero or negative total is
                    ' written only when FattSoloAD is 0.
                    If Importo > 0 Then

                        ' Each line starts with a space before the name, and the fourth column is
                        ' always "---". The date is written as the first 10 characters of the
                        ' culture-formatted DateTime.
                        FromText = FromText & " " & Nominativo.ToString & vbTab & MidData.ToString.Substring(0, 10) & vbTab & Principale.ControlloDecimali(Importo).ToString & vbTab & "---" & vbTab & CodiceFiscale.ToString & vbNewLine
                    Else

                        If FattSoloAD = 0 Then
                            FromText = FromText & " " & Nominativo.ToString & vbTab & MidData.ToString.Substring(0, 10) & vbTab & Principale.ControlloDecimali(Importo).ToString & vbTab & "---" & vbTab & CodiceFiscale.ToString & vbNewLine

                        End If

                    End If

                    ContatestoSchede = ContatestoSchede + 1

                End If

            Next i

            Dim Mese As String = ""
            Dim Giorno As String = ""
            Dim Ora As String = ""
            Dim Minuto As String = ""
            Dim Secondo As String = ""

            ' These prefixes pad each part to two digits: month 3 becomes "03" and hour 9 becomes
            ' "09". The year is not padded.
            If Today.Month < 10 Then
                Mese = "0"
            End If

            If Today.Day < 10 Then
                Giorno = "0"
            End If

            If Date.Now.Hour < 10 Then
                Ora = "0"
            End If

            If Date.Now.Minute < 10 Then
                Minuto = "0"
            End If

            If Date.Now.Second < 10 Then
                Secondo = "0"
            End If


            ' The name changes only once per second. AppendAllText adds to an existing file, so
            ' two exports within the same second end up in a single file.
            Dim TextStream As String = FolderBrowserDialog1.SelectedPath & "\FileXLS_" & Today.Year & Mese & Today.Month & Giorno & Today.Day & "_" & Ora & Date.Now.Hour & Minuto & Date.Now.Minute & Secondo & Date.Now.Second & ".xls"
            File.AppendAllText(TextStream, FromText)
            MsgBox("File Creato e pronto per essere importato!" _
                    , MsgBoxStyle.Information)


            Exit Sub

        Catch ex As Exception

            ' A bad date, a database error or a write failure all end here. The full exception
            ' text is shown.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)

        End Try


    End Sub

    ' Procedure [3] - Funzione per Ricava Totale di una Fattura Effettuata

    Private Function RicavaTotaleFattura(ByVal IDdocumento As Integer) As String

        ' A count query sizes the loop, and then the row query is read exactly that many times.
        ' Only lines with " (AD)" in column 2 are summed, or every line when FattAGGAD is 1. The
        ' Double total comes back as text through the String return type.
        Dim CmdSQLFattura As OleDb.OleDbCommand
        Dim SQLrecordFattura As OleDb.OleDbDataReader
        Dim NumberOfProduct As Integer
        Dim Quere As Object
        Dim TotImporto As Double = 0.0

        ' State 0 is Closed. The Finally block closes the connection again, so each call leaves
        ' the shared connection closed.
        If objConnection.State = 0 Then
            objConnection.Open()
        End If

        Quere = "SELECT Count(*) FROM ContenutoFattura WHERE Fattura=" & IDdocumento

        CmdSQLFattura = New OleDb.OleDbCommand(Quere, objConnection)
        Dim SQLrecordProduct As OleDb.OleDbDataReader = Nothing
        Try
        SQLrecordFattura = CmdSQLFattura.ExecuteReader()

        SQLrecordFattura.Read()

        ' Count(*) always returns one row, so this Read always finds a value.
        NumberOfProduct = SQLrecordFattura(0)

        ' The count reader is closed before the second command runs on the same connection.
        SQLrecordFattura.Close()

        If NumberOfProduct > 0 Then
            Quere = "SELECT * FROM ContenutoFattura WHERE Fattura=" & IDdocumento
            Dim CmdSQLProduct As New OleDb.OleDbCommand(Quere, objConnection)
            SQLrecordProduct = CmdSQLProduct.ExecuteReader
            For i As Integer = 0 To NumberOfProduct - 1 Step 1
                SQLrecordProduct.Read()
                If SQLrecordProduct(2).ToString.Contains(" (AD)") Or FattAGGAD = 1 Then
                    ' Column 6 is treated as a rate. When it is zero or not numeric, the line adds
                    ' column 4 times column 9. Otherwise column 9 is first raised by itself times
                    ' column 6. Example: column 4 = 2, column 9 = 10 and column 6 = 0.22 give 2 ×
                    ' (10 + 2.2) = 24.4. Each line is rounded to 2 decimals with midpoints away
                    ' from zero, so 0.125 becomes 0.13 before it is added.
                    If Not IsNumeric(SQLrecordProduct(6)) OrElse SQLrecordProduct(6) = 0 Then

                        TotImporto += Math.Round(SQLrecordProduct(4) * SQLrecordProduct(9), 2, MidpointRounding.AwayFromZero)
                    Else
                        TotImporto += Math.Round(SQLrecordProduct(4) * (SQLrecordProduct(9) + (SQLrecordProduct(9) * SQLrecordProduct(6))), 2, MidpointRounding.AwayFromZero)
                    End If
                End If

            Next i

            SQLrecordProduct.Close()
        End If

        Finally
            ' Closes any reader that an exception left open, then the connection, so a failed call
            ' still releases both.
            If SQLrecordFattura IsNot Nothing AndAlso Not SQLrecordFattura.IsClosed Then SQLrecordFattura.Close()
            If SQLrecordProduct IsNot Nothing AndAlso Not SQLrecordProduct.IsClosed Then SQLrecordProduct.Close()
        If objConnection.State = 1 Then
            objConnection.Close()

        End If
        End Try

        Return TotImporto
    End Function

    ' Procedure [4] - Funzione per Ricava Totale di una Fattura Elettronica

    Private Function RicavaTotaleFatturaElettronica(ByVal IDdocumento As Integer) As String

        ' Uses the same count-then-read pattern over the electronic invoice lines matched by
        ' IDFattura. Here the AD marker is looked for in column 6, and each matching line adds
        ' column 12 as it stands, with no rounding.
        Dim CmdSQLFattura As OleDb.OleDbCommand
        Dim SQLrecordFattura As OleDb.OleDbDataReader
        Dim NumberOfProduct As Integer
        Dim Quere As Object
        Dim TotImporto As Double = 0.0

        If objConnection.State = 0 Then
            objConnection.Open()
        End If

        Quere = "SELECT Count(*) FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IDdocumento

        CmdSQLFattura = New OleDb.OleDbCommand(Quere, objConnection)
        SQLrecordFattura = CmdSQLFattura.ExecuteReader()

        SQLrecordFattura.Read()

        NumberOfProduct = SQLrecordFattura(0)

        SQLrecordFattura.Close()

        If NumberOfProduct > 0 Then
            Quere = "SELECT * FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IDdocumento
            Dim CmdSQLProduct As New OleDb.OleDbCommand(Quere, objConnection)
            Dim SQLrecordProduct As OleDb.OleDbDataReader = CmdSQLProduct.ExecuteReader
            For i As Integer = 0 To NumberOfProduct - 1 Step 1
                SQLrecordProduct.Read()
                If SQLrecordProduct(6).ToString.Contains(" (AD)") Or FattAGGAD = 1 Then
                    If Not IsNumeric(SQLrecordProduct(13)) OrElse SQLrecordProduct(13) = 0 Then
                        TotImporto += SQLrecordProduct(12)
                    Else
                        TotImporto += SQLrecordProduct(12)
                    End If
                End If

            Next i

            SQLrecordProduct.Close()
        End If

        If objConnection.State = 1 Then
            objConnection.Close()

        End If

        Return TotImporto
    End Function

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click

        ' The receipt export runs only when the grid has rows; an empty list only shows a warning.
        If DataGridView1.RowCount > 0 Then
            EsportaScontriniXLS()
        Else
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Opens its own connection to Database.mdb in the startup folder instead of using
    ''' objConnection. It reads NumeroCassa from the row with the highest ID. If the read fails,
    ''' including on an empty table where indexing the reader throws, the user is asked to type the
    ''' device number. An empty answer later makes EsportaScontriniXLS reject every row.
    ''' </summary>
    Public Function CercaCassa() As String

        Dim FunconnectionTSG As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")

        CercaCassa = ""

        If FunconnectionTSG.State = 0 Then
            FunconnectionTSG.Open()
        End If

        Try

            Dim FunCmdSQL As OleDb.OleDbCommand
            Dim FunSQLrecord As OleDb.OleDbDataReader
            Dim SQLFun As Object

            SQLFun = "SELECT NumeroCassa FROM SistemaTSCassa ORDER BY ID Desc"

            FunCmdSQL = New OleDb.OleDbCommand(SQLFun, FunconnectionTSG)

            FunSQLrecord = FunCmdSQL.ExecuteReader()

            FunSQLrecord.Read()

            CercaCassa = FunSQLrecord(0)

            FunSQLrecord.Close()

        Catch ex As Exception

            CercaCassa = InputBox("Inserire il numero del Dispositivo")

        End Try

        If FunconnectionTSG.State = 1 Then
            FunconnectionTSG.Close()
        End If


    End Function

    ''' <summary>
    ''' Works like EsportaFattureXLS but for "Scontrino" rows. Column 6 is the first field, totals
    ''' come from RicavaTotaleScontrino, and the device number fills the fourth column. CercaCassa
    ''' runs before the folder dialog, so its prompt can appear even if the user then cancels.
    ''' </summary>
    Private Sub EsportaScontriniXLS()

        Dim FromText As String = "NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale" & vbNewLine
        Dim ContatestoSchede As Integer = 0
        Dim Controllo As Boolean
        Dim Nominativo As String = ""
        Dim DataFattura As String = ""
        Dim Importo As String = ""
        Dim CodiceFiscale As String = ""
        Dim CIP As String = ""
        Dim Dispositivo As String

        Dispositivo = CercaCassa()

        Controllo = True
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK OrElse Not Directory.Exists(FolderBrowserDialog1.SelectedPath) Then

            Exit Sub

        End If
        Try
            Dim i As Integer
            For i = 0 To DataGridView1.RowCount - 1 Step 1

                If DataGridView1.Item(3, i).Value = "Scontrino" And DataGridView1.Item(7, i).Value = "Nessuna" Then

                    Controllo = True

                Else

                    Controllo = False

                End If

                ' With no device number every row is rejected, so the file holds only the heading.
                If Dispositivo = "" Then
                    Controllo = False
                End If


                Nominativo = DataGridView1.Item(6, i).Value
                DataFattura = DataGridView1.Item(5, i).Value
                Importo = RicavaTotaleScontrino(DataGridView1.Item(1, i).Value)
                CodiceFiscale = DataGridView1.Item(2, i).Value

                If CodiceFiscale = Nothing Then

                    Controllo = False

                Else
                    If Not CodiceFiscale.Length = 16 Then
                        Controllo = False
                    End If

                End If

                If Not IsNumeric(Importo.ToString.Replace(",", "")) Then

                    Controllo = False

                End If

                'Solo Controllo Data con trattino

                Dim MidData As DateTime

                MidData = DataFattura.Substring(0, 2) & "/" & DataFattura.Substring(3, 2) & "/" & DataFattura.Substring(6, 4)

                If Controllo = True Then

                    ' Unlike invoices, receipts have no zero-total filter. Every row that passes
                    ' the checks is written.
                    FromText = FromText & " " & Nominativo.ToString & vbTab & MidData.ToString.Substring(0, 10) & vbTab & Principale.ControlloDecimali(Importo).ToString & vbTab & Dispositivo & vbTab & CodiceFiscale.ToString & vbNewLine

                    ContatestoSchede = ContatestoSchede + 1

                End If

            Next i

            Dim Mese As String = ""
            Dim Giorno As String = ""
            Dim Ora As String = ""
            Dim Minuto As String = ""
            Dim Secondo As String = ""

            If Today.Month < 10 Then
                Mese = "0"
            End If

            If Today.Day < 10 Then
                Giorno = "0"
            End If

            If Date.Now.Hour < 10 Then
                Ora = "0"
            End If

            If Date.Now.Minute < 10 Then
                Minuto = "0"
            End If

            If Date.Now.Second < 10 Then
                Secondo = "0"
            End If


            Dim TextStream As String = FolderBrowserDialog1.SelectedPath & "\FileXLS_" & Today.Year & Mese & Today.Month & Giorno & Today.Day & "_" & Ora & Date.Now.Hour & Minuto & Date.Now.Minute & Secondo & Date.Now.Second & ".xls"
            File.AppendAllText(TextStream, FromText)
            MsgBox("File Creato e pronto per essere importato!" _
                    , MsgBoxStyle.Information)


            Exit Sub

        Catch ex As Exception

            MsgBox(ex.ToString, MsgBoxStyle.Critical)

        End Try


    End Sub

    ''' <summary>
    ''' Counts the StoricoListaVendite rows for this IDLista, then reads that many rows. Only rows
    ''' whose column 14 is exactly "AD" are summed.
    ''' </summary>
    Private Function RicavaTotaleScontrino(ByVal IDDocumento As Integer) As String

        Dim CmdSQLFattura As OleDb.OleDbCommand
        Dim SQLrecordFattura As OleDb.OleDbDataReader
        Dim NumberOfProduct As Integer
        Dim Quere As Object
        Dim TotImporto As Double = 0.0

        If objConnection.State = 0 Then
            objConnection.Open()
        End If

        'Controlli se esiste Scontrino

        Quere = "SELECT Count(*) FROM StoricoListaVendite WHERE IDLista=" & IDDocumento

        CmdSQLFattura = New OleDb.OleDbCommand(Quere, objConnection)
        SQLrecordFattura = CmdSQLFattura.ExecuteReader()

        SQLrecordFattura.Read()

        NumberOfProduct = SQLrecordFattura(0)

        SQLrecordFattura.Close()

        'se esiste

        If NumberOfProduct > 0 Then
            Quere = "SELECT * FROM StoricoListaVendite WHERE IDLista=" & IDDocumento
            Dim CmdSQLProduct As New OleDb.OleDbCommand(Quere, objConnection)
            Dim SQLrecordProduct As OleDb.OleDbDataReader = CmdSQLProduct.ExecuteReader
            For i As Integer = 0 To NumberOfProduct - 1 Step 1
                SQLrecordProduct.Read()
                If SQLrecordProduct(14).ToString = "AD" Then

                    ' Column 8 is a percentage added to column 5. Example: column 4 = 1, column 5
                    ' = 10 and column 8 = 22 give 1 × (10 + 10/100 × 22) = 12.2. No rounding is
                    ' applied.
                    If SQLrecordProduct(8) = 0 Then
                        TotImporto += SQLrecordProduct(4) * SQLrecordProduct(5)

                    Else

                        TotImporto += SQLrecordProduct(4) * (SQLrecordProduct(5) + ((SQLrecordProduct(5) / 100) * SQLrecordProduct(8)))

                    End If

                End If


            Next i
            SQLrecordProduct.Close()
        End If

        If objConnection.State = 1 Then
            objConnection.Close()

        End If

        Return TotImporto
    End Function

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged

        ' A new date reloads both views: the receipt list first, then the XML list.
        VisualScontrino()
        VisualXML()

    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Every key press is marked as handled, so no text can be typed. The value changes only by
        ' picking from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub

    Private Sub PictureBox89_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox89.Click
        MsgBox("Ritira, se disponibili, all'interno di una cartella desiderata Tutte le ricevute in PDF con all'interno l'esito dell'operazione." & vbNewLine & "La ricevutà potrebbe non essere disponibile in tempi brevi dall'invio dell'operazione.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button67.Click

        ' The bar's range is set before the user confirms, and Value is reset to 0 both before the
        ' loop and after it.
        ProgressBar7.Minimum = 0
        ProgressBar7.Maximum = DataGridView1.RowCount

        If MsgBox("L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo) = vbNo Then

            Exit Sub

        End If

        ProgressBar7.Value = 0
        PDFpronti = 0
        PDFnonpronti = 0

        If DataGridView1.RowCount > 0 Then

            If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK OrElse Not Directory.Exists(FolderBrowserDialog2.SelectedPath) Then

                Exit Sub

            End If
            Dim i As Integer
            For i = 0 To DataGridView1.RowCount - 1 Step 1

                ' Column 10 holds the protocol. Blank rows are skipped and are not counted in
                ' either counter.
                If Not DataGridView1.Item(10, i).Value = "" Then

                    RichiediDPFRichiestaMiltipla(FolderBrowserDialog2.SelectedPath, DataGridView1.Item(10, i).Value)

                    ProgressBar7.Value = ProgressBar7.Value + 1


                End If

            Next

            MsgBox("Operazione completata! PDF pronti:" & PDFpronti & " - NON pronti:" & PDFnonpronti, MsgBoxStyle.Information)

        Else

            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)


        End If

        ProgressBar7.Value = 0

    End Sub

    ''' <summary>
    ''' Requests the outcome PDF for one protocol and saves it as Esito_&lt;protocol&gt;.pdf in the
    ''' chosen folder. If esitoChiamata is 0 but the file already exists, nothing is written or
    ''' counted. Any other esito counts as not ready. Exceptions are shown for each protocol, so the
    ''' caller's loop keeps going.
    ''' </summary>
    Private Sub RichiediDPFRichiestaMiltipla(ByVal Cartella As String, ByVal ProtocolloM As String)

        Dim bindingPdf As New System.ServiceModel.BasicHttpBinding
        bindingPdf.TransferMode = System.ServiceModel.TransferMode.Streamed
        bindingPdf.MessageEncoding = ServiceModel.WSMessageEncoding.Mtom
        bindingPdf.Security.Mode = System.ServiceModel.BasicHttpSecurityMode.Transport
        ' TimeSpan(0, 1, 30) is one minute and thirty seconds.
        bindingPdf.SendTimeout = New TimeSpan(0, 1, 30) 'tempo in hh:mm:ss lo riduco a 30 in quanto non ci sono ricevute cosi grandi

        Dim endpoinPdf As System.ServiceModel.EndpointAddress

        Try
            ' A malformed endpoint string throws here. The message is shown and this protocol is
            ' skipped.
            endpoinPdf = New System.ServiceModel.EndpointAddress(sTestEndpointPDF)
        Catch ex As Exception
            MessageBox.Show(ex.Message)

            Exit Sub

        End Try

        Dim clientPdf As New WsRicevutaPdf730.RicevutaPdf730Client(bindingPdf, endpoinPdf)
        clientPdf.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))

        Dim outputPdf As New WsRicevutaPdf730.datiOutput
        Dim inputPdf As New WsRicevutaPdf730.datiInput

        ' The validation callback applies to the whole process, so it stays in effect for later
        ' HTTPS calls until something replaces it.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate
        Try
            inputPdf.pinCode = CifraPinCode(PinCodeP)
            inputPdf.protocollo = ProtocolloM
            outputPdf = clientPdf.RicevutaPdf(inputPdf)
            If outputPdf.esitoChiamata = 0 Then
                'salva base64 in pdf
                If Not File.Exists(Cartella & "\" & "Esito_" & ProtocolloM & ".pdf") Then
                    Dim bytePDF As Byte() = outputPdf.esitiPositivi.dettagliEsito.pdf
                    ' FileMode.Create would overwrite a file, but the File.Exists check above
                    ' keeps any existing PDF. The Finally block closes the stream even if Write
                    ' fails.
                    Dim fileStreamPDF As New FileStream(Cartella & "\" & "Esito_" & ProtocolloM & ".pdf", FileMode.Create)
                    Try
                        fileStreamPDF.Write(bytePDF, 0, bytePDF.Length)
                    Finally
                        fileStreamPDF.Close()
                    End Try
                    PDFpronti = PDFpronti + 1

                    Exit Sub

                End If

            Else

                PDFnonpronti = PDFnonpronti + 1

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Try
                ' Calling Close on a faulted channel throws, so Abort is used in that case. If
                ' Close itself fails, Abort still releases the client.
                If clientPdf.State = System.ServiceModel.CommunicationState.Faulted Then
                    clientPdf.Abort()
                Else
                    clientPdf.Close()
                End If
            Catch
                clientPdf.Abort()
            End Try
        End Try

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged

    End Sub

    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click
        ' Yes selects electronic invoices; any other answer selects the classic ones.
        If MsgBox("Selezionare le Fatture Elettroniche?", MsgBoxStyle.YesNo) = vbYes Then
            StampaElencoXMLFattureElettroniche()
        Else
            StampaElencoXMLFattureClassiche()
        End If

    End Sub
    Private Sub StampaElencoXMLFattureClassiche()

        If Not DataGridView1.RowCount > 0 Then

            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)

            Exit Sub

        End If

        ' Both flags are reset on every run, so an earlier choice is never reused. The second
        ' question is asked only after the first is declined, so the two flags are never both 1.
        FattSoloAD = 0
        FattAGGAD = 0

        If MsgBox("Esportare solo le fatture con importi AD?", MsgBoxStyle.YesNo) = vbYes Then

            FattSoloAD = 1

        Else

            FattSoloAD = 0

            If MsgBox("Considerare tutte le righe come AD?", MsgBoxStyle.YesNo) = vbYes Then

                FattAGGAD = 1

            Else

                FattAGGAD = 0

            End If

        End If

        'Passo 1 - Scrittura del File con coordinater

        EsportaFattureXML()

    End Sub




    ''' <summary>
    ''' Accepts the server certificate only when the TLS check reported no policy errors.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class
