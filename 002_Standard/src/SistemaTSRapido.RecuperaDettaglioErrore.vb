' Calls two SOAP services for an already-sent 730 submission and handles the answers. One call
' fetches an error report as a zipped CSV and keeps the rows for the current tax code in the form
' fields CodER and DesER. The other fetches a PDF receipt and opens it. Both send the PIN
' encrypted with the public key of a certificate file and use basic authentication. The rest of
' the code validates XML against a schema through two shared fields, stores a cash-register number
' in an Access database and shows help messages.
Option Strict Off
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Data
Imports System.Text
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization
Imports System.ServiceModel
Imports System.Web.Services.Protocols
Imports System.ServiceModel.Channels
Imports System.Security.Cryptography.Xml
Imports System.Net



Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

#Region "70%Rapido"

    ''' <summary>
    ''' Read from Principale when the form instance is created, so later changes to
    ''' Principale.EndPointPDF do not reach RichiediDPF.
    ''' </summary>
    Public sTestEndpointPDF As String = Principale.EndPointPDF

    ''' <summary>
    ''' Sends the encrypted PIN and the protocol number, then branches on esitoChiamata: zero saves
    ''' the returned bytes as a zip, extracts it and scans the CSV, while any other value keeps the
    ''' first negative outcome. Every outcome, including each exception, leaves something in CodER
    ''' and DesER and shows a message box.
    ''' </summary>
    Private Sub RecuperaDettaglioErrore(ByVal nroProtocollo As String)
        Dim WSDettaglioErrori As WsDettaglioErrori.DettaglioErrori730Client = Nothing

        Try
            Dim EndPointDettaglioErrori As String = Principale.EndPointDettaglioErrori
            ' The first argument names an endpoint configuration to use, and the second overrides
            ' its address with the one held by Principale.
            WSDettaglioErrori = New WsDettaglioErrori.DettaglioErrori730Client("DettaglioErrori730Port", EndPointDettaglioErrori)

            ' The credentials go both into the custom behaviour and into ClientCredentials, so
            ' either mechanism can supply them.
            WSDettaglioErrori.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
            WSDettaglioErrori.ClientCredentials.UserName.UserName = UsernameP
            WSDettaglioErrori.ClientCredentials.UserName.Password = PasswordP

#Disable Warning BC42016 ' Conversione da "Boolean" a "RemoteCertificateValidationCallback".
            ' ServicePointManager is process-wide, so this callback applies to every later HTTPS
            ' connection in the application and accepts a certificate only when there are no
            ' policy errors.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = Function(sende, certificate, chain, sslPolicyErrors) sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
#Enable Warning BC42016 ' Conversione da "Boolean" a "RemoteCertificateValidationCallback".

            Dim datainput As New WsDettaglioErrori.datiInput
            datainput.pinCode = CifraPinCode(PinCodeP)
            datainput.protocollo = nroProtocollo

            Dim dettErrRichiesta As New WsDettaglioErrori.DettaglioErroriRequest
            dettErrRichiesta.DatiInputRichiesta = datainput

            Dim dettErrRisposta As WsDettaglioErrori.DettaglioErroriResponse = New WsDettaglioErrori.DettaglioErroriResponse
            dettErrRisposta = WSDettaglioErrori.WsDettaglioErrori_DettaglioErrori730_DettaglioErrori(dettErrRichiesta)

            Dim datiOutput As New WsDettaglioErrori.datiOutput
            datiOutput = dettErrRisposta.DatiOutputRichiesta

            If datiOutput.esitoChiamata = 0 Then
                Dim data As Byte() = dettErrRisposta.DatiOutputRichiesta.esitiPositivi.dettagliEsito.csv
                ' FileMode.Create overwrites a zip left by an earlier request for the same
                ' protocol.
                Dim File2 As New FileStream(Application.StartupPath & "\SistemaTS\Errore-730MEF-prot." & nroProtocollo & ".zip", FileMode.Create, FileAccess.Write)
                File2.Write(data, 0, data.Length)
                File2.Close()
                ' Any CSV for this protocol already in the folder is removed before the new
                ' archive is extracted.
                If IO.File.Exists(Application.StartupPath & "\SistemaTS\" & nroProtocollo & ".csv") Then
                    IO.File.Delete(Application.StartupPath & "\SistemaTS\" & nroProtocollo & ".csv")
                End If
                UnZipSystem(Application.StartupPath & "\SistemaTS\Errore-730MEF-prot." & nroProtocollo & ".zip")
                ' These are cleared only on this path.
                CodER = ""
                DesER = ""
                ' FreeFile returns an unused handle number for the FileOpen, LineInput and EOF
                ' calls below.
                Dim intFilenum As Integer = FreeFile()
                Try
                    FileOpen(intFilenum, Application.StartupPath & "\SistemaTS\" & sProtocollo & ".csv", OpenMode.Input)
                    Dim CsvLine As String
                    Dim FieldValues As String()

                    Do While Not EOF(intFilenum)
                        CsvLine = LineInput(intFilenum).ToString()
                        ' Columns are separated by semicolons: column 0 is compared with CodFiscP,
                        ' and columns 9 and 10 hold the code and its description. A matching row
                        ' with fewer than 11 fields throws IndexOutOfRangeException, which the
                        ' inner Catch reports.
                        FieldValues = CsvLine.Split(";"c)
                        ' Once CodER is non-empty, each further matching row adds a separator first.
                        ' For example, codes E1 and E2 on two matching rows give "E1 - E2".
                        If CodER = "" OrElse FieldValues(0) <> CodFiscP Then
                        Else
                            CodER = CodER & " - "
                            ' Two line breaks leave a blank line between descriptions, so the
                            ' example gives "E1: first", an empty line, then "E2: second".
                            DesER = DesER & vbCrLf & "" & vbCrLf & ""
                        End If
                        ' Only rows for the current tax code are kept. Rows for other codes,
                        ' including a header row, are ignored.
                        If FieldValues(0) = CodFiscP Then
                            CodER = CodER & FieldValues(9).ToString
                            DesER = DesER & FieldValues(9).ToString & ": " & FieldValues(10).ToString
                        End If
                    Loop

                    FileClose(intFilenum)

                Catch ex As Exception
                    FileClose(intFilenum)
                    CodER = ex.ToString
                    DesER = ex.Message.ToString
                    MessageBox.Show(ex.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                Dim sMsgErr As New StringBuilder
                ' Only the first negative outcome is used. An empty array throws, and the generic
                ' Catch below reports it.
                Dim ErrCalcoloXsd() As WsDettaglioErrori.dettaglioEsitoNegativo
                ErrCalcoloXsd = datiOutput.esitiNegativi
                CodER = ErrCalcoloXsd(0).codice
                sMsgErr.AppendLine("Il file CSV non è disponibile")
                sMsgErr.AppendLine("==================================")
                sMsgErr.AppendLine("CODICE: " & ErrCalcoloXsd(0).codice)
                sMsgErr.AppendLine("DESCRIZIONE: " & ErrCalcoloXsd(0).descrizione)
                DesER = sMsgErr.ToString
                MessageBox.Show(sMsgErr.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As System.ServiceModel.EndpointNotFoundException
            CodER = ex.ToString
            DesER = ex.Message.ToString
            Dim sMsgErr As New StringBuilder
            sMsgErr.AppendLine("Controllare la connessione internet")
            sMsgErr.AppendLine("")
            sMsgErr.AppendLine("ERRORE: " & ex.Message)
            If ex.InnerException IsNot Nothing Then
                sMsgErr.AppendLine("INNER EXCEPTION: " & ex.InnerException.Message)
            End If
            MessageBox.Show(sMsgErr.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.ServiceModel.CommunicationException
            CodER = ex.ToString
            DesER = ex.Message.ToString
            Dim sMsgErr As New StringBuilder
            sMsgErr.AppendLine("Errore di connessione")
            sMsgErr.AppendLine("")
            sMsgErr.AppendLine("ERRORE: " & ex.Message)
            If ex.InnerException IsNot Nothing Then
                sMsgErr.AppendLine("INNER EXCEPTION: " & ex.InnerException.Message)
            End If
            MessageBox.Show(sMsgErr.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            CodER = ex.ToString
            DesER = ex.Message.ToString
            MessageBox.Show(ex.Message, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Abort drops the channel without a graceful close, in success and failure alike.
            If WSDettaglioErrori IsNot Nothing Then WSDettaglioErrori.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' Encrypts the trimmed PIN, taken as ASCII bytes, with the RSA public key of SanitelCF.cer in
    ''' the startup folder. False selects PKCS#1 v1.5 padding rather than OAEP, and the result is
    ''' returned as Base64. The function has no declared type, so with Option Strict Off it returns
    ''' Object. The provider created on the declaration line is replaced by the certificate's key.
    ''' </summary>
    Private Function CifraPinCode(PinCodeInChiaro As String)

        Dim Cifrato As Byte()
        Dim inChiaro As Byte()
        Dim enc As RSACryptoServiceProvider = New RSACryptoServiceProvider
        Dim cert As X509Certificate2 = New X509Certificate2(System.Windows.Forms.Application.StartupPath & "\SanitelCF.cer")
        enc = cert.PublicKey.Key
        inChiaro = Encoding.ASCII.GetBytes(PinCodeInChiaro.Trim)
        Cifrato = enc.Encrypt(inChiaro, False)

        Return Convert.ToBase64String(Cifrato)

    End Function

    ''' <summary>
    ''' Builds the binding in code rather than from configuration. It streams MTOM-encoded messages
    ''' over transport security (HTTPS) and allows 1 minute 30 seconds, that is 90 s, to send.
    ''' </summary>
    Private Sub RichiediDPF()
        Dim Binding As New BasicHttpBinding
        With Binding
            .TransferMode = TransferMode.Streamed
            .MessageEncoding = WSMessageEncoding.Mtom
            .Security.Mode = BasicHttpSecurityMode.Transport
            .SendTimeout = New TimeSpan(0, 1, 30)
        End With
        Dim endpoint As EndpointAddress
        ' An empty or malformed address makes EndpointAddress throw. The message is shown and the
        ' method returns before any client exists.
        Try
            endpoint = New EndpointAddress(sTestEndpointPDF)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        Dim ws As WsRicevutaPdf730.RicevutaPdf730Client = New WsRicevutaPdf730.RicevutaPdf730Client(Binding, endpoint)
        ' Unlike RecuperaDettaglioErrore, only the behaviour carries the credentials here, with
        ' ClientCredentials left unset.
        ws.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
        Dim output As WsRicevutaPdf730.datiOutput = New WsRicevutaPdf730.datiOutput
        Dim input As WsRicevutaPdf730.datiInput = New WsRicevutaPdf730.datiInput

        Try
            ' A missing or unreadable SanitelCF.cer throws here and is reported below.
            input.pinCode = CifraPinCode(PinCodeP)
            input.protocollo = sProtocollo

#Disable Warning BC42016 ' Conversione da "Boolean" a "RemoteCertificateValidationCallback".
            System.Net.ServicePointManager.ServerCertificateValidationCallback = Function(sende, certificate, chain, sslPolicyErrors) sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
#Enable Warning BC42016 ' Conversione da "Boolean" a "RemoteCertificateValidationCallback".

            output = ws.RicevutaPdf(input)
            If output.esitoChiamata = 0 Then
                Dim data As Byte() = output.esitiPositivi.dettagliEsito.pdf
                ' The receipt is saved as Ric_<protocol>.pdf in the SistemaTS folder, overwriting
                ' any earlier copy. The inner Finally releases the file even if Write fails.
                Dim File1 As New FileStream(Application.StartupPath & "\SistemaTS\Ric_" & sProtocollo & ".pdf", FileMode.Create)
                Try
                    File1.Write(data, 0, data.Length)
                Finally
                    File1.Close()
                End Try
                Try
                    ' Starting a document path opens it with the program associated with .pdf on
                    ' the machine. A failure there is reported separately, so the saved file is
                    ' kept.
                    Process.Start(Application.StartupPath & "\SistemaTS\Ric_" & sProtocollo & ".pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                MessageBox.Show("Errore durante lo scaricamento del file!", ".::Informazione::.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Close throws on a faulted channel, so Abort is used instead. If Close fails for
            ' another reason, Abort is the fallback.
            Try
                If ws.State = System.ServiceModel.CommunicationState.Faulted Then
                    ws.Abort()
                Else
                    ws.Close()
                End If
            Catch
                ws.Abort()
            End Try
        End Try

    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

    End Sub

    ''' <summary>
    ''' Checks two conditions before calling the service. Principale.TextBoxInternetCheck holding
    ''' "0" blocks the request, and sProtocollo must have been set by an earlier successful send.
    ''' The wait cursor is restored on every path.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Cursor = Cursors.WaitCursor
        If Principale.TextBoxInternetCheck.Text = "0" Then
            MsgBox("Impossibile procedere. Nessun Collegamento Internet!", MsgBoxStyle.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If sProtocollo <> "" Then
            RichiediDPF()
        Else
            MsgBox("Non è stato eseguito nessun Invio che sia andato a buon fine!", MsgBoxStyle.Exclamation)
        End If

        Cursor = Cursors.Default
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' Opens the Access database Database.mdb in the startup folder through the Jet 4.0 OLE DB
        ' provider.
        Dim oleConta As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Application.StartupPath & "\Database.mdb;" & "Persist Security Info=False")

        ' The And operator evaluates both tests, so IsNumeric also runs on an empty string, which
        ' is harmless.
        If TextBox21.Text <> "" And IsNumeric(TextBox21.Text) = True Then

            If oleConta.State = ConnectionState.Closed Then oleConta.Open()
            ' Each valid entry adds a new row rather than updating an existing one. The positional
            ' "?" placeholder is filled by the single parameter added below.
            Dim comandosqlDt As Object = "INSERT INTO SistemaTSCassa (NumeroCassa) VALUES (?)"
            Dim ocmdExistsDt As OleDbCommand = New System.Data.OleDb.OleDbCommand(comandosqlDt, oleConta)
            Try
                ocmdExistsDt.Parameters.AddWithValue("?", TextBox21.Text)
                Dim ocmdExistsDtx As OleDbDataAdapter = ocmdExistsDt.ExecuteScalar
            Finally
                ocmdExistsDt.Dispose()
                If oleConta.State = ConnectionState.Open Then oleConta.Close()
            End Try
            MsgBox("Il valore Cassa è stato impostato a " & TextBox21.Text, MsgBoxStyle.Information)

        Else
            MsgBox("Valore non valido", MsgBoxStyle.Exclamation)
        End If

    End Sub


    ''' <summary>
    ''' Shared between ValidateXML and its event handler. ValidateXML resets both before each run,
    ''' and the handler only appends text and clears the flag.
    ''' </summary>
    Dim sErrori As String
    Dim bReturn As Boolean
    ''' <summary>
    ''' Both errors and warnings mark the document as invalid, and each message is followed by a
    ''' blank line.
    ''' </summary>
    Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As System.Xml.Schema.ValidationEventArgs)

        Select Case e.Severity
            Case XmlSeverityType.Error
                sErrori = sErrori & "Errore: " & e.Message & ControlChars.NewLine & ControlChars.NewLine
                bReturn = False
            Case XmlSeverityType.Warning
                sErrori = sErrori & "Avviso: " & e.Message & ControlChars.NewLine & ControlChars.NewLine
                bReturn = False
        End Select

    End Sub
    ''' <summary>
    ''' Loads the document, attaches schema.xsd from the startup folder for the empty namespace, and
    ''' validates it. Validate calls the handler once for each problem, and the collected text is
    ''' shown only when something was reported. Exceptions from Load or Schemas.Add are not caught
    ''' here and reach the caller.
    ''' </summary>
    Private Function ValidateXML(ByVal FilePath As String) As Boolean
        sErrori = ""
        bReturn = True
        Dim doc As New XmlDocument()
        doc.Load(FilePath)
        doc.Schemas.Add("", Application.StartupPath & "\schema.xsd")
        Dim eventHandler As System.Xml.Schema.ValidationEventHandler = New System.Xml.Schema.ValidationEventHandler(AddressOf Me.ValidationEventHandler)
        doc.Validate(eventHandler)

        If bReturn = False Then
            MsgBox(sErrori & ".::Convalida File::.", MsgBoxStyle.Critical)
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Shows a help text explaining how to look up a product by description or barcode.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        MsgBox("Inserire la desctizione del prodotto o il codice a barre per richiamare il prodotto dal magazzino.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Shows a notice about Windows XP and .NET Framework 4.5, explaining that on XP the file for
    ''' sending must be compressed by hand.
    ''' </summary>
    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click

        Dim sMsg As String

        sMsg = "Avviso Importante:" & vbCrLf
        sMsg = sMsg & "Windows XP non è più supportato da Microsoft e non può essere aggiornato al Framework 4.5" & vbCrLf
        sMsg = sMsg & "Per questo motivo l'operazione di Invio Dati richiederà un passaggio MANUALE di compressione file." & vbCrLf
        sMsg = sMsg & vbCrLf
        sMsg = sMsg & "Si suggerisce, quando sarà richiesto, di premere con il tasto destro del mouse sul file da comprimere ed utilizzare il programma di compressione installato sul proprio PC (WinRar o simili)." & vbCrLf
        sMsg = sMsg & vbCrLf
        sMsg = sMsg & "Nelle versioni di Windows successive ad XP aggiornabili al Framework 4.5 questo passaggio non sarà necessario." & vbCrLf

        MsgBox(sMsg, MsgBoxStyle.Information, "XP non più supportato da Microsoft")

    End Sub

    ''' <summary>
    ''' Explains the "N° Cassa" field: the last three digits of the receipt-issuing device, or "1"
    ''' when the receipt is tied to an invoice or fiscal receipt.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

        Dim sMsg As String

        sMsg = ""
        sMsg = sMsg & "Per 'N° Cassa' si intende il numero del dispositivo (registratore di cassa) che emette lo scontrino. (Ultime 3 cifre)" & vbCrLf
        sMsg = sMsg & vbCrLf
        sMsg = sMsg & "Quando lo scontrino è associato ad una fattura o ad una ricevuta fiscale il campo assume valore '1'." & vbCrLf
        sMsg = sMsg & vbCrLf

        MsgBox(sMsg, MsgBoxStyle.Information)

    End Sub
#End Region
End Class
