' Sends single cash-register receipt records to a remote SOAP service and fetches per-protocol
' error details from a second service. For sending, InoltroDaCassa reads the record by ID from the
' database, has MostraXMLRCHperInoltroMultiplo build the XML from the matching DataGridView6 row
' into TextBox53, then writes, validates and zips it through ZipSystem and posts the bytes with an
' RSA-encrypted PIN. RecuperaDettaglioErroreCassa sends a protocol, writes the returned zip,
' extracts it with UnZipSystem and collects the error column from CSV lines matching the owner's
' fiscal code. Both calls replace the process-wide ServicePointManager certificate callback, and
' sProtocollo carries the last sent protocol into UnZipSystem. Button23 starts the background
' sending while Timer4 copies ContatoreCassaInvio into the progress bar.
Imports System
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.IO
Imports Standard.ClasseBasicAut
Imports Microsoft.Office.Interop
Imports System.ServiceModel



Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    Dim CodER As String
    Dim TestoXML As String
    Dim opzionale1 As String
    Dim opzionale2 As String
    Dim opzionale3 As String
    ''' <summary>
    ''' Holds the raw protocol of the last successful send. UnZipSystem uses it to delete a stale
    ''' CSV before extracting.
    ''' </summary>
    Dim sProtocollo As String
    ''' <summary>
    ''' Copied from Principale when the form is created, so later changes to Principale's value do
    ''' not reach this form.
    ''' </summary>
    Public sTestEndPointDettaglio As String = Principale.EndPointDettaglioErrori
    Public OKEndoPointInvio As String = Principale.EndPointInvio
    ''' <summary>
    ''' Button23 refuses to start sending when this is 5 or lower.
    ''' </summary>
    Dim OSVersion As Integer

    ''' <summary>
    ''' Returns the error texts for the owner, joined with " - ". A call that succeeds but matches
    ''' no line returns "". Any service, file or parsing failure returns the text "Da Richiedere".
    ''' </summary>
    Public Function RecuperaDettaglioErroreCassa(ByVal nroProtocollo As String) As String
        'Stampe-730MEF-Errori-prot
        Dim MessaggioErrore As String = ""
        Dim flusso As WsDettaglioErrori.DettaglioErrori730Client = Nothing
        Try

            'Prod

            Dim sEndpointDettaglio As String = sTestEndPointDettaglio

            flusso = New WsDettaglioErrori.DettaglioErrori730Client("DettaglioErrori730Port", sEndpointDettaglio)

            ' Credentials are given twice: once to the custom basic-authentication behaviour and
            ' once to the WCF client credentials.
            flusso.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
            flusso.ClientCredentials.UserName.UserName = UsernameP
            flusso.ClientCredentials.UserName.Password = PasswordP
            ' This replaces the global callback for every HTTPS connection in the process. It
            ' accepts a certificate only when there are no policy errors.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf CertificateValidationCallBackSTS

            Dim wsRequestDettaglioErroreXML As New WsDettaglioErrori.datiInput
            wsRequestDettaglioErroreXML.pinCode = CifraPinCode(PinCodeP)
            wsRequestDettaglioErroreXML.protocollo = nroProtocollo

            Dim datiinputproprietario As New WsDettaglioErrori.DettaglioErroriRequest
            datiinputproprietario.DatiInputRichiesta = wsRequestDettaglioErroreXML

            Dim wsReturnDettaglioErroreXML As New WsDettaglioErrori.DettaglioErroriResponse

            wsReturnDettaglioErroreXML = flusso.WsDettaglioErrori_DettaglioErrori730_DettaglioErrori(datiinputproprietario)
            Dim wsRisultatoDettaglioErrore As New WsDettaglioErrori.datiOutput

            wsRisultatoDettaglioErrore = wsReturnDettaglioErroreXML.DatiOutputRichiesta

            ' An esitoChiamata of 0 is treated as success and esitiPositivi is read. Any other
            ' value skips straight to the "Da Richiedere" text.
            If wsRisultatoDettaglioErrore.esitoChiamata = 0 Then

                Dim ret As Byte() = wsReturnDettaglioErroreXML.DatiOutputRichiesta.esitiPositivi.dettagliEsito.csv

                ' FileMode.Create overwrites an archive left by an earlier request for the same
                ' protocol.
                Dim XX As New FileStream(Application.StartupPath + "\SistemaTS\" & "Errore-730MEF-prot." & nroProtocollo & ".zip", FileMode.Create, FileAccess.Write)

                XX.Write(ret, 0, ret.Length)
                XX.Close()

                ' ZipFile.ExtractToDirectory throws if an extracted file already exists, so the
                ' old CSV for this protocol is removed first.
                If IO.File.Exists(Application.StartupPath + "\SistemaTS\" & nroProtocollo & ".csv") Then
                    IO.File.Delete(Application.StartupPath + "\SistemaTS\" & nroProtocollo & ".csv")
                End If
                ' The reading below expects the archive to contain a file named <protocol>.csv in
                ' the SistemaTS folder.
                UnZipSystem(Application.StartupPath + "\SistemaTS\" & "Errore-730MEF-prot." & nroProtocollo & ".zip")
                MessaggioErrore = ""
                Dim ReadFile As Integer = FreeFile()
                Try


                    'PROVA LETTURA FILE ERRORI


                    FileOpen(ReadFile, Application.StartupPath + "\SistemaTS\" & nroProtocollo & ".csv", OpenMode.Input)

                    Dim strdatiFile As String
                    Dim TempD() As String
                    While Not EOF(ReadFile)

                        strdatiFile = LineInput(ReadFile).ToString
                        TempD = strdatiFile.Split(";"c)
                        ' The separator goes in only between matches. For example, two lines whose
                        ' first field equals CodFiscP, with tenth fields "E1" and "E2", give "E1 -
                        ' E2".
                        If MessaggioErrore <> "" AndAlso TempD(0) = CodFiscP Then
                            MessaggioErrore += " - "
                        End If

                        If TempD(0) = CodFiscP Then

                            ' A matching line with fewer than ten fields throws here. The Catch
                            ' below turns that into "Da Richiedere".
                            MessaggioErrore += TempD(9).ToString

                        End If

                    End While


                    'TESTO ERRORE DA METTERE NELLA TEXTBOX DEL MESSAGGIO
                    FileClose(ReadFile)

                    Return MessaggioErrore

                Catch ex As Exception
                    FileClose(ReadFile)

                    MessaggioErrore = "Da Richiedere"


                End Try



            Else
                MessaggioErrore = "Da Richiedere"

            End If

        Catch ee As ServiceModel.EndpointNotFoundException
            MessaggioErrore = "Da Richiedere"

        Catch ce As ServiceModel.CommunicationException
            MessaggioErrore = "Da Richiedere"

        Catch ex As Exception
            MessaggioErrore = "Da Richiedere"

        Finally
            ' Abort drops the channel without a graceful close. It runs on success and on failure
            ' alike.
            If flusso IsNot Nothing Then flusso.Abort()
        End Try

        Return MessaggioErrore

    End Function

    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        ' Button23 starts the timer at 1 ms so the first update is immediate. Every later tick
        ' then comes every 500 ms.
        Timer4.Interval = 500
        Me.ProgressBar2.Value = ContatoreCassaInvio
    End Sub

    ''' <summary>
    ''' Returns the protocol from the service, or a single space when validation or sending fails.
    ''' It has no declared type, so callers receive an Object.
    ''' </summary>
    Function InoltroDaCassa(ByVal IDListaRCH As Integer, ByVal iiLista As Integer)
        'Dichiarazioni Inoltro
        Dim ProtocolloRCH As String
        Dim codiceFisProp As String
        Dim codiceUnicoDisp As String
        Dim dataInvID As Date
        Dim ClientePincode As String

        Dim wsproprietario As New WsScontrino730.proprietario
        Dim wsRicevutaInvioRRC As New WsScontrino730.ricevutaInvio
        Dim CodEsito As String
        Dim DescrEsito As String
        Dim CodErrore As String
        Dim DataATS As String
        Dim Protocollo As String
        Dim NomeFileA As String

        ' This callback is installed before the client is built. It is replaced again just before
        ' the actual call.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf CertificateValidationTelematicoSS730

        'prod
        Dim flusso As New WsScontrino730.InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", OKEndoPointInvio)  'prod

        Dim datiinputTelematicoSS730 As New WsScontrino730.inviaFileMtomRequest
        Dim datiInputTelematicoSS730Result As New WsScontrino730.inviaFileMtomResponse


        '----- INOLTRO S------
        Dim NomFile As String

        ' The shared connection is opened only if it is closed, and it is closed again once the
        ' record is read.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "SELECT * FROM " & TabCassa & " WHERE ID=" & IDListaRCH
        Dim Comando As New OleDb.OleDbCommand(SQL, objConnection)
        Dim Reader As OleDb.OleDbDataReader


        Reader = Comando.ExecuteReader
        ' The result of Read is not checked. If no row has this ID, the Item calls throw, and
        ' because they sit outside the Try the exception reaches the caller.
        Reader.Read()

        ' The columns are read by position: 1 protocol, 2 device code, 3 owner fiscal code, 4 send
        ' date, 5 PIN.
        ProtocolloRCH = Reader.Item(1)

        codiceUnicoDisp = Reader.Item(2)
        codiceFisProp = Reader.Item(3)
        dataInvID = Reader.Item(4)
        ClientePincode = Reader.Item(5)

        Reader.Close()


        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        Try


            wsproprietario.cfProprietario = CodFiscP
            wsproprietario.codiceAsl = CodASL
            wsproprietario.codiceRegione = CodRegione
            wsproprietario.codiceSSA = CodSSA

            datiinputTelematicoSS730.datiProprietario = wsproprietario

            datiinputTelematicoSS730.nomeFileAllegato = "scontrinoXML.zip"
            datiinputTelematicoSS730.opzionale1 = ""
            datiinputTelematicoSS730.opzionale2 = ""
            datiinputTelematicoSS730.opzionale3 = ""


            ' The date is turned into text using the current culture, and every slash is then
            ' replaced with a dash so the name is a valid file path.
            NomFile = Application.StartupPath + "\SistemaTS\" & (ProtocolloRCH & "_I_" & codiceUnicoDisp & "_" & codiceFisProp & "_" & dataInvID & ".xml").Replace("/", "-")

            If IO.File.Exists(NomFile) Then
                IO.File.Delete(NomFile)
            End If
            ' Fills TextBox53 from grid row iiLista. The file contents therefore come from the
            ' grid row, not from the database record read above.
            Call MostraXMLRCHperInoltroMultiplo(iiLista)
            IO.File.AppendAllText(NomFile, TextBox53.Text)


            ' An invalid file stops here with " ". The Finally block still aborts the client.
            If Not ValidateXMLRCH(NomFile) Then

                Return " "

            End If
            ' The archive always lands at SistemaTS\scontrinoXML.zip, which is the name declared
            ' in nomeFileAllegato.
            Call ZipSystem(NomFile)


            datiinputTelematicoSS730.documento = IO.File.ReadAllBytes(Application.StartupPath + "\SistemaTS\scontrinoXML.zip")

            datiinputTelematicoSS730.pincodeInvianteCifrato = CifraPinCode(PinCodeP)

            flusso.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
            flusso.ClientCredentials.UserName.UserName = UsernameP
            flusso.ClientCredentials.UserName.Password = PasswordP
            ServicePointManager.ServerCertificateValidationCallback = AddressOf CertificateValidationTelematicoSS730Invio

            datiInputTelematicoSS730Result = flusso.inviaFileMtom(datiinputTelematicoSS730)

            wsRicevutaInvioRRC = datiInputTelematicoSS730Result.return

            ' Single quotes are doubled so the values can go into SQL string literals. Only
            ' Protocollo is returned.
            CodEsito = wsRicevutaInvioRRC.codiceEsito.ToString.Replace("'", "''")
            DescrEsito = wsRicevutaInvioRRC.descrizioneEsito.ToString.Replace("'", "''")
            CodErrore = wsRicevutaInvioRRC.idErrore.ToString.Replace("'", "''")
            DataATS = wsRicevutaInvioRRC.dataAccoglienza.ToString.Replace("'", "''")
            Protocollo = wsRicevutaInvioRRC.protocollo.ToString.Replace("'", "''")
            NomeFileA = wsRicevutaInvioRRC.nomeFileAllegato.ToString.Replace("'", "''")


            ' The unescaped protocol is kept for UnZipSystem.
            sProtocollo = wsRicevutaInvioRRC.protocollo

            Return Protocollo

        Catch ex As Exception

            Return " "
        Finally
            flusso.Abort()
        End Try

    End Function

    ''' <summary>
    ''' Builds the receipt XML for one grid row. Columns used: 1 citizen fiscal code, 2 emission
    ''' date, 3 document number, 4 device, 5 amount.
    ''' </summary>
    Private Sub MostraXMLRCHperInoltroMultiplo(ByVal iiLista As Integer)

        Dim wsDataEmissione As Date
        Dim Dispositivo As String
        Dim StrmonthC As String = ""
        Dim StrDayC As String = ""

        Dim wsnuSc As String

        TextBox53.Text = ""

        TestoXML = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf

        TestoXML += "<precompilata xsi:noNamespaceSchemaLocation=""730_precompilata.xsd"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbCrLf


        Dim sTab As String = vbTab
        TestoXML += sTab & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbCrLf
        TestoXML += sTab & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbCrLf
        TestoXML += sTab & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbCrLf

        TestoXML += sTab & "<proprietario>" & vbCrLf
        TestoXML += sTab & sTab & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbCrLf
        TestoXML += sTab & sTab & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbCrLf
        TestoXML += sTab & sTab & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbCrLf
        ' Both fiscal codes pass through Crittografa. If encryption fails, the plain code is
        ' written instead.
        TestoXML += sTab & sTab & "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbCrLf
        TestoXML += sTab & "</proprietario>" & vbCrLf

        '(DA 3 A inf) il  blocco DocumentoSpesa e SubDocumento se presenti (Opzionali)
        TestoXML += sTab & "<documentoSpesa>" & vbCrLf

        'idSpesa
        TestoXML += sTab & sTab & "<idSpesa>" & vbCrLf
        TestoXML += sTab & sTab & sTab & "<pIva>" & PivaP & "</pIva>" & vbCrLf

        wsDataEmissione = DataGridView6.Item(2, iiLista).Value
        Dispositivo = DataGridView6.Item(4, iiLista).Value
        wsnuSc = DataGridView6.Item(3, iiLista).Value

        ' Pads the month by hand. Month 3 becomes "03" and month 11 stays "11"; the day is padded
        ' the same way, giving yyyy-MM-dd.
        If wsDataEmissione.Month < 10 Then

            StrmonthC = "0"

        Else
            StrmonthC = ""
        End If

        If wsDataEmissione.Day < 10 Then

            StrDayC = "0"

        Else
            StrDayC = ""
        End If

        TestoXML += sTab & sTab & sTab & "<dataEmissione>" & wsDataEmissione.Year & "-" & StrmonthC & wsDataEmissione.Month & "-" & StrDayC & wsDataEmissione.Day & "</dataEmissione>" & vbCrLf
        TestoXML += sTab & sTab & sTab & "<numDocumentoFiscale>" & vbCrLf


        TestoXML += sTab & sTab & sTab & sTab & "<dispositivo>" & Dispositivo & "</dispositivo>" & vbCrLf
        TestoXML += sTab & sTab & sTab & sTab & "<numDocumento>" & wsnuSc & "</numDocumento>" & vbCrLf

        TestoXML += sTab & sTab & sTab & "</numDocumentoFiscale>" & vbCrLf


        TestoXML += sTab & sTab & "</idSpesa>" & vbCrLf
        ' The payment date is the same as the emission date.
        TestoXML += sTab & sTab & "<dataPagamento>" & wsDataEmissione.Year & "-" & StrmonthC & wsDataEmissione.Month & "-" & StrDayC & wsDataEmissione.Day & "</dataPagamento>" & vbCrLf

        TestoXML += sTab & sTab & "<flagOperazione>I</flagOperazione>" & vbCrLf
        TestoXML += sTab & sTab & "<cfCittadino>" & Crittografa(DataGridView6.Item(1, iiLista).Value) & "</cfCittadino>" & vbCrLf

        TestoXML += sTab & sTab & "<voceSpesa>" & vbCrLf

        TestoXML += sTab & sTab & sTab & "<tipoSpesa>AD</tipoSpesa>" & vbCrLf

        ' A decimal comma becomes a point. For example, "12,50" becomes "12.50" whatever the
        ' culture formats.
        TestoXML += sTab & sTab & sTab & "<importo>" & Principale.ControlloDecimali(DataGridView6.Item(5, iiLista).Value).ToString.Replace(",", ".") & "</importo>" & vbCrLf
        TestoXML += sTab & sTab & "</voceSpesa>" & vbCrLf

        TestoXML += sTab & "</documentoSpesa>" & vbCrLf

        'fine TAB PROP

        TestoXML += "</precompilata>"
        TextBox53.Text = TestoXML

    End Sub

    ''' <summary>
    ''' Encrypts the trimmed PIN as ASCII with the certificate's RSA public key, using PKCS#1 v1.5
    ''' padding (fOAEP False), and returns Base64. Each call gives different ciphertext because of
    ''' random padding.
    ''' </summary>
    Private Function CifraPinCode(ByVal PinCodeInChiaro As String)
        Dim RSA As New RSACryptoServiceProvider

        'Import the RSA Key information. This only needs
        'toinclude the public key information.
        Dim x509Obj As New Security.Cryptography.X509Certificates.X509Certificate2(Application.StartupPath + "\SanitelCF.cer")

        ' The cast requires the certificate key to be an RSACryptoServiceProvider; any other key
        ' type throws here.
        RSA = CType(x509Obj.PublicKey.Key, RSACryptoServiceProvider)

        Dim plainTextData As Byte()

        plainTextData = ASCIIEncoding.ASCII.GetBytes(PinCodeInChiaro.Trim)


        Dim bytesCypherText As Byte() = RSA.Encrypt(plainTextData, False)

        Return Convert.ToBase64String(bytesCypherText)

    End Function

    ''' <summary>
    ''' Same encryption as CifraPinCode, but without trimming. Any exception returns the input
    ''' unchanged.
    ''' </summary>
    Public Function Crittografa(ByVal testo As String) As String

        Try
            Dim certificato As String = Application.StartupPath + "\SanitelCF.cer"

            Dim x509 As New X509Certificate2(certificato)
            Dim RSA As RSACryptoServiceProvider = CType(x509.PublicKey.Key, RSACryptoServiceProvider)
            Dim encryptedBytes As Byte()
            Dim byteVal As Byte() = ASCIIEncoding.ASCII.GetBytes(testo)
            encryptedBytes = RSA.Encrypt(byteVal, False)
            Return Convert.ToBase64String(encryptedBytes)
        Catch ex As Exception
            Return testo
        End Try
    End Function

    ''' <summary>
    ''' Places a copy of the XML named file.xml in SistemaSTzip, then zips that folder into
    ''' SistemaTS\scontrinoXML.zip. The archive entry is always named file.xml, whatever the source
    ''' name.
    ''' </summary>
    Private Sub ZipSystem(ByVal FileXML As String)

        'Crea Cartella per ZIP se NON ESISTE
        If Not Directory.Exists(Application.StartupPath + "\SistemaSTzip\") Then
            Directory.CreateDirectory(Application.StartupPath + "\SistemaSTzip\")
        End If

        'CANCELLA IL FILLE XML SE ESISTE PER CREARNE UNO NUOVO
        If IO.File.Exists(Application.StartupPath + "\SistemaSTzip\file.xml") Then
            IO.File.Delete(Application.StartupPath + "\SistemaSTzip\file.xml")
        End If
        ' File.Copy does not overwrite, hence the delete just above.
        System.IO.File.Copy(FileXML, Application.StartupPath + "\SistemaSTzip\file.xml")

        Dim StartPath As String = Application.StartupPath + "\SistemaSTzip\"
        Dim ZipPath As String = Application.StartupPath + "\SistemaTS\scontrinoXML.zip"

        'CANCELLA IL FILE ZIP SE ESISTE PER CREARNE UNO NUOVO
        If IO.File.Exists(Application.StartupPath + "\SistemaTS\scontrinoXML.zip") Then
            ' CreateFromDirectory throws if the destination zip exists, so it is deleted first.
            ' Any other file left in SistemaSTzip would also go into the archive.
            IO.File.Delete(Application.StartupPath + "\SistemaTS\scontrinoXML.zip")
        End If

        System.IO.Compression.ZipFile.CreateFromDirectory(StartPath, ZipPath)

    End Sub

    ''' <summary>
    ''' Extracts the given archive into SistemaTS.
    ''' </summary>
    Private Sub UnZipSystem(ByVal FileXML As String)


        'EstraiZipFatture e Spese Mediche
        Dim ZipPath As String
        Dim ExtractPath As String

        ZipPath = FileXML

        ExtractPath = Application.StartupPath + "\SistemaTS\"

        ' This deletes the CSV named after sProtocollo (the last sent protocol), not the one for
        ' the archive being extracted. The caller deletes that one itself.
        If IO.File.Exists(Application.StartupPath + "\SistemaTS\" & sProtocollo & ".csv") Then
            IO.File.Delete(Application.StartupPath + "\SistemaTS\" & sProtocollo & ".csv")
        End If

        System.IO.Compression.ZipFile.ExtractToDirectory(ZipPath, ExtractPath)

    End Sub


    ''' <summary>
    ''' Resets the progress counters. It then refuses to start on old Windows versions, while a run
    ''' is active, on an empty list, without confirmation, or in demo mode (TextBoxDEMO "1").
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click

        'Inizializza Variabili per Progresso
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        ContatoreCassaInvio = 0

        'Controllo Versione di Windows PER Attivare LA Funzione
        If OSVersion <= 5 Then
            MsgBox("Attenzione! Questa Funzione non è supportata da Windows XP.", MsgBoxStyle.Information)
            Exit Sub
        End If

        If BackgroundWorker2STS.IsBusy Then
            MsgBox("Il processo è già avviato!", MsgBoxStyle.Information)
            Exit Sub
        Else

            If DataGridView6.RowCount > 0 Then

                If MsgBox("L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    If Principale.TextBoxDEMO.Text = "1" Then
                        MsgBox("Nella Versione DEMO non è consentito Procedere all'invio.", MsgBoxStyle.Information)
                    Else

                        ' Starting the timer before the worker lets the progress bar follow
                        ' ContatoreCassaInvio while the worker runs.
                        Me.Timer4.Interval = 1
                        Me.Timer4.Start()

                        Me.BackgroundWorker2STS.RunWorkerAsync()

                    End If


                End If
            Else
                MsgBox("La Lista è Vuota!", MsgBoxStyle.Exclamation)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Copies column 0 to TextBox55, columns 1–8 joined with " - " to TextBox56, and column 9 to
    ''' TextBox58. TextBox56 must be filled before ImpostaSelezioneRiga, which reads it.
    ''' </summary>
    Private Sub DataGridView6_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView6.CellClick
        Me.TextBox55.Text = DataGridView6.Item(0, DataGridView6.CurrentRow.Index).Value

        Dim TestoCons As String

        TestoCons = DataGridView6.Item(1, DataGridView6.CurrentRow.Index).Value & " - "
        TestoCons &= DataGridView6.Item(2, DataGridView6.CurrentRow.Index).Value & " - "
        TestoCons &= DataGridView6.Item(3, DataGridView6.CurrentRow.Index).Value & " - "
        TestoCons &= DataGridView6.Item(4, DataGridView6.CurrentRow.Index).Value & " - "
        TestoCons &= DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value & " - "

        TestoCons &= DataGridView6.Item(6, DataGridView6.CurrentRow.Index).Value & " - "
        TestoCons &= DataGridView6.Item(7, DataGridView6.CurrentRow.Index).Value & " - "
        TestoCons &= DataGridView6.Item(8, DataGridView6.CurrentRow.Index).Value & " - "
        Me.TextBox56.Text = TestoCons

        Me.TextBox58.Text = DataGridView6.Item(9, DataGridView6.CurrentRow.Index).Value

        Call MostraScontrinoRCH()

        MostraXMLRCH()
        RiempiProtocollo()
        ImpostaSelezioneRiga()
    End Sub

    ''' <summary>
    ''' Loads the selected row into the edit controls. NumericUpDown6 throws if the amount is
    ''' outside its Minimum–Maximum range.
    ''' </summary>
    Private Sub ImpostaSelezioneRiga()
        Me.TextBox63.Text = DataGridView6.Item(1, DataGridView6.CurrentRow.Index).Value
        Me.DateTimePicker6.Value = DataGridView6.Item(2, DataGridView6.CurrentRow.Index).Value
        Me.TextBox65.Text = DataGridView6.Item(3, DataGridView6.CurrentRow.Index).Value
        Me.TextBox66.Text = DataGridView6.Item(4, DataGridView6.CurrentRow.Index).Value
        Me.NumericUpDown6.Value = DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value

        ' The check looks for the status text anywhere in the joined columns 1–8, not in one
        ' specific column.
        If Me.TextBox56.Text.Contains("Da Inoltrare") Then
            Me.RadioButton23.Checked = True
        Else
            Me.RadioButton22.Checked = True
        End If
    End Sub

    Private Sub DataGridView6_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView6.CellContentClick

    End Sub



    ''' <summary>
    ''' This and the two callbacks below are identical: each accepts a server certificate only when
    ''' SslPolicyErrors is None.
    ''' </summary>
    Private Function CertificateValidationCallBackSTS(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Private Function CertificateValidationTelematicoSS730(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Private Function CertificateValidationTelematicoSS730Invio(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class
