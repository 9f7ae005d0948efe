' A partial form that works on the receipt selected in DataGridView6. It renders a centred,
' fixed-width text receipt into TextBox51 and builds an XML expense document into TextBox53. It
' can validate that XML against schema.xsd and export it, store an outcome code in a database
' table, and download a PDF receipt from a web service. Every routine reads the grid's current
' row: column 1 is the tax code, 2 the date, 3 the receipt number, 4 the device, 5 the amount and
' 8 the protocol. MostraXMLRCH must fill TextBox53 before Button26 can export, and
' RiempiProtocollo must fill TextBox54 before Button30 or Button27 can do anything. RadioButton20
' sets TabCassa, which names the table that Button30 updates.
Imports System.Data.OleDb
Imports System.Xml.Schema
Imports System.Xml
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel
Imports Standard.ClasseBasicAut
Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used as one segment of the exported XML file name; it is not assigned in this file.
    ''' </summary>
    Dim Operazione As String
    ''' <summary>
    ''' A field initializer runs once, when the form instance is created, so later changes to
    ''' Principale.EndPointPDF do not reach this copy.
    ''' </summary>
    Public sTestEndpointPDF As String = Principale.EndPointPDF

    ''' <summary>
    ''' Set by RadioButton20 and shown in Label57 and ComboBox4.
    ''' </summary>
    Dim NomeCassa As String

    Private Sub MostraScontrinoRCH()
        '      Questa funzione mostra lo scontrino RCH
        Dim Spazi As Integer
        Dim Lunghezza As Integer
        Dim Spazi2 As Integer
        Dim TestoScontrino As String
        Dim TotaleImporto As Double = 0
        Dim SpaziImporti As String
        Dim SpaziImporti2 As String
        TestoScontrino = ""
        SpaziImporti = ""
        SpaziImporti2 = ""
        ' Header lines are centred on column 22, half the width of the 43-character separator
        ' lines used below.
        Lunghezza = 22
        TextBox51.Text = ""
        '      -Ragione Sociale
        TestoScontrino = TestoScontrino & vbCrLf
        Spazi = RagSociale.Length
        ' The halved length is a Double, and assigning it to the Integer rounds half to even. For
        ' example, a 15-character name gives 22 - 7.5 = 14.5, which becomes 14 spaces, while 13
        ' characters gives 15.5, which becomes 16. A text longer than 44 characters makes Spazi2
        ' negative, so the loop runs zero times and no indent is added.
        Spazi2 = Lunghezza - (Spazi / 2)
        For conta As Integer = 0 To Spazi2 - 1
            TestoScontrino = TestoScontrino & " "
        Next
        TestoScontrino = TestoScontrino & RagSociale & vbCrLf
        '      -Indirizzo
        Spazi = (Indirizzo & " N°" & Nciv).Length
        Spazi2 = Lunghezza - (Spazi / 2)
        For conta As Integer = 0 To Spazi2 - 1
            TestoScontrino = TestoScontrino & " "
        Next
        TestoScontrino = TestoScontrino & Indirizzo & " N°" & Nciv & vbCrLf
        '      -cap-comune-prov.
        Spazi = (CAP & " " & Comune & " " & Provincia).Length
        Spazi2 = Lunghezza - (Spazi / 2)
        For conta As Integer = 0 To Spazi2 - 1
            TestoScontrino = TestoScontrino & " "
        Next
        TestoScontrino = TestoScontrino & CAP & " " & Comune & " " & Provincia & vbCrLf
        '      -piva
        Spazi = ("P.IVA " & PivaP).Length
        Spazi2 = Lunghezza - (Spazi / 2)
        For conta As Integer = 0 To Spazi2 - 1
            TestoScontrino = TestoScontrino & " "
        Next
        TestoScontrino = TestoScontrino & "P.IVA " & PivaP & vbCrLf
        '      -codice fiscale
        Spazi = ("C.F. " & CodFiscP).Length
        Spazi2 = Lunghezza - (Spazi / 2)
        For conta As Integer = 0 To Spazi2 - 1
            TestoScontrino = TestoScontrino & " "
        Next
        TestoScontrino = TestoScontrino & "C.F. " & CodFiscP & vbCrLf
        '      -telefono
        Spazi = ("Telefono " & Telefono).Length
        Spazi2 = Lunghezza - (Spazi / 2)
        For conta As Integer = 0 To Spazi2 - 1
            TestoScontrino = TestoScontrino & " "
        Next
        TestoScontrino = TestoScontrino & "Telefono " & Telefono & vbCrLf
        '      -Reg. Min. San. 
        Spazi = ("Reg. Min. San. ITCA" & "-" & RegMinSanITCA).Length
        Spazi2 = Lunghezza - (Spazi / 2)
        For conta As Integer = 0 To Spazi2 - 1
            TestoScontrino = TestoScontrino & " "
        Next
        TestoScontrino = TestoScontrino & "Reg. Min. San. ITCA" & "-" & RegMinSanITCA & vbCrLf
        TestoScontrino = TestoScontrino & vbCrLf
        TestoScontrino = TestoScontrino & "-------------------------------------------" & vbCrLf
        ' Every DataGridView6 read assumes CurrentRow is set; with no selected row,
        ' CurrentRow.Index throws.
        TestoScontrino = TestoScontrino & "          C. F. " & DataGridView6.Item(1, DataGridView6.CurrentRow.Index).Value & vbCrLf
        TestoScontrino = TestoScontrino & "-------------------------------------------" & vbCrLf
        TestoScontrino = TestoScontrino & vbCrLf
        TestoScontrino = TestoScontrino & "                                       EURO" & vbCrLf
        'Aggiustamenti per decimali in allineamento
        Select Case Principale.ControlloDecimali(DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value).ToString.Length
            Case 7
                SpaziImporti = ""
            Case 6
                SpaziImporti = " "
            Case 5
                SpaziImporti = "  "
            Case 4
                SpaziImporti = "   "
            Case Else
                SpaziImporti = Space(Math.Max(0, 7 - Principale.ControlloDecimali(DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value).ToString.Length))
        End Select
        TestoScontrino = TestoScontrino & " Tipo Spesa (AD)                   €" & SpaziImporti & Principale.ControlloDecimali(DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value) & vbCrLf
        ' Only one amount is added, so the total always equals the selected row's column 5 value.
        TotaleImporto = TotaleImporto + (Principale.ControlloDecimali(DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value) * 1)
        TestoScontrino = TestoScontrino & "-------------------------------------------" & vbCrLf
        ' The same 7-character alignment is applied to the total line so that both euro columns
        ' line up.
        Select Case Principale.ControlloDecimali(TotaleImporto).ToString.Length
            Case 7
                SpaziImporti = ""
            Case 6
                SpaziImporti = " "
            Case 5
                SpaziImporti = "  "
            Case 4
                SpaziImporti = "   "
            Case Else
                SpaziImporti = Space(Math.Max(0, 7 - Principale.ControlloDecimali(TotaleImporto).ToString.Length))
        End Select
        ' The padding was computed from the unrounded total, while the printed value is rounded to
        ' 2 decimals.
        TestoScontrino = TestoScontrino & " Totale                            €" & SpaziImporti & Principale.ControlloDecimali(Math.Round(TotaleImporto, 2)) & vbCrLf
        TestoScontrino = TestoScontrino & vbCrLf
        TestoScontrino = TestoScontrino & vbCrLf
        '      -data emissione
        TestoScontrino = TestoScontrino & " Data " & DataGridView6.Item(2, DataGridView6.CurrentRow.Index).Value & vbCrLf
        TestoScontrino = TestoScontrino & vbCrLf
        '      -Scontrino
        TestoScontrino = TestoScontrino & " Scontrino n° " & DataGridView6.Item(3, DataGridView6.CurrentRow.Index).Value & vbCrLf
        '      -Cassa
        TestoScontrino = TestoScontrino & " Cassa : " & DataGridView6.Item(4, DataGridView6.CurrentRow.Index).Value & vbCrLf
        TestoScontrino = TestoScontrino & vbCrLf
        TestoScontrino = TestoScontrino & "           Grazie e arrivederci"
        ' The text is built completely before assignment, so the box is updated once.
        TextBox51.Text = TestoScontrino
    End Sub

    ''' <summary>
    ''' Copies the protocol (column 8) into TextBox54. Any failure, such as no current row or a
    ''' value that cannot convert, leaves the box empty, and Button30 and Button27 treat an empty
    ''' box as nothing selected.
    ''' </summary>
    Private Sub RiempiProtocollo()
        Try
            TextBox54.Text = DataGridView6.Item(8, DataGridView6.CurrentRow.Index).Value
        Catch ex As Exception
            TextBox54.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Builds the XML by string concatenation into the shared TestoXML field and shows it in
    ''' TextBox53, where Button26 picks it up for validation and export.
    ''' </summary>
    Private Sub MostraXMLRCH()
        Dim Mese As String
        Dim Giorno As String
        Dim Data As Date
        Dim Tabs As String
        Dim Dispositivo As String
        Dim Scontrino As String
        Mese = ""
        Giorno = ""
        TextBox53.Text = ""
        Tabs = vbTab
        TestoXML = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf
        ' The schema location attribute names a schema without a namespace, matching the empty
        ' namespace that ValidateXML registers for schema.xsd.
        TestoXML = TestoXML & "<precompilata xsi:noNamespaceSchemaLocation=""730_precompilata.xsd"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbCrLf
        TestoXML = TestoXML & Tabs & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbCrLf
        TestoXML = TestoXML & Tabs & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbCrLf
        TestoXML = TestoXML & Tabs & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbCrLf
        'proprietario
        TestoXML = TestoXML & Tabs & "<proprietario>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbCrLf
        ' The owner's tax code goes through Crittografa before insertion, as does the citizen's
        ' tax code later; the plain P.IVA does not.
        TestoXML = TestoXML & Tabs & Tabs & "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbCrLf
        TestoXML = TestoXML & Tabs & "</proprietario>" & vbCrLf
        'documentoSpesa
        TestoXML = TestoXML & Tabs & "<documentoSpesa>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "<idSpesa>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & Tabs & "<pIva>" & PivaP & "</pIva>" & vbCrLf
        ' Column 2 is converted implicitly to Date, so a non-date value throws here.
        Data = DataGridView6.Item(2, DataGridView6.CurrentRow.Index).Value
        Dispositivo = DataGridView6.Item(4, DataGridView6.CurrentRow.Index).Value
        Scontrino = DataGridView6.Item(3, DataGridView6.CurrentRow.Index).Value
        'Aggiustamento ZERI negli interi del mese e giorno
        If Data.Month < 10 Then
            Mese = "0"
        Else
            Mese = ""
        End If
        If Data.Day < 10 Then
            Giorno = "0"
        Else
            Giorno = ""
        End If
        'Continuo con lo scontrino
        TestoXML = TestoXML & Tabs & Tabs & Tabs & "<dataEmissione>" & Data.Year & "-" & Mese & Data.Month & "-" & Giorno & Data.Day & "</dataEmissione>" & vbCrLf

        TestoXML = TestoXML & Tabs & Tabs & Tabs & "<numDocumentoFiscale>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & Tabs & Tabs & "<dispositivo>" & Dispositivo & "</dispositivo>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & Tabs & Tabs & "<numDocumento>" & Scontrino & "</numDocumento>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & Tabs & "</numDocumentoFiscale>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "</idSpesa>" & vbCrLf
        ' The payment date is the same as the issue date, and the operation flag is always I.
        TestoXML = TestoXML & Tabs & Tabs & "<dataPagamento>" & Data.Year & "-" & Mese & Data.Month & "-" & Giorno & Data.Day & "</dataPagamento>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "<flagOperazione>I</flagOperazione>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "<cfCittadino>" & Crittografa(DataGridView6.Item(1, DataGridView6.CurrentRow.Index).Value) & "</cfCittadino>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "<voceSpesa>" & vbCrLf
        ' Each document carries exactly one expense item, of type AD, for the row's full amount.
        TestoXML = TestoXML & Tabs & Tabs & Tabs & "<tipoSpesa>AD</tipoSpesa>" & vbCrLf
        ' Commas become points so the amount uses a point as decimal separator; for example,
        ' "12,50" becomes "12.50".
        TestoXML = TestoXML & Tabs & Tabs & Tabs & "<importo>" & Principale.ControlloDecimali(DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value).ToString.Replace(",", ".") & "</importo>" & vbCrLf
        TestoXML = TestoXML & Tabs & Tabs & "</voceSpesa>" & vbCrLf
        TestoXML = TestoXML & Tabs & "</documentoSpesa>" & vbCrLf
        TestoXML = TestoXML & "</precompilata>"
        TextBox53.Text = TestoXML
    End Sub

    ''' <summary>
    ''' Returns False when schema validation reported problems, after showing the collected
    ''' messages.
    ''' </summary>
    Private Function ValidateXML(ByVal FilePath As String) As Boolean
        ' Resets the shared error text and result flag so that a previous validation does not
        ' carry over; the returned value is whatever bReturn holds after Validate has raised its
        ' events.
        sErrori = ""
        bReturn = True
        'load the xml file
        Dim xmlEventsDoc As XmlDocument = New XmlDocument()
        ' With no resolver, loading does not fetch external resources such as DTDs or entities.
        ' Malformed XML makes Load throw, and nothing here catches it.
        xmlEventsDoc.XmlResolver = Nothing
        xmlEventsDoc.Load(FilePath)
        'add the schema to the XML schema collection
        xmlEventsDoc.Schemas.Add("", Application.StartupPath & "\schema.xsd")
        'execute the validation for the added schema
        Dim _validationEventHandler As ValidationEventHandler
        _validationEventHandler = New ValidationEventHandler(AddressOf Me.ValidationEventHandler)
        ' Validate reports each schema violation to the handler instead of throwing.
        xmlEventsDoc.Validate(_validationEventHandler)

        If bReturn = False Then
            MsgBox(sErrori & ".::Convalida File::.", MsgBoxStyle.Critical)
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' Exports the XML shown in TextBox53: it writes a temporary file, validates it, and only on
    ''' success writes a copy to a folder the user chooses.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        Dim FileXML As String
        If TextBox53.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", MsgBoxStyle.Exclamation)
        Else
            If Principale.TextBoxDEMO.Text = "1" Then
                MsgBox("Nella Versione DEMO non è consentito Procedere all'esportazione.", MsgBoxStyle.Information)
            Else
                '      elimina xml temp 
                FileXML = Application.StartupPath & "\tempXML.xml"
                If File.Exists(FileXML) Then
                    File.Delete(FileXML)
                End If
                '      salva xml e lo valida
                File.AppendAllText(FileXML, TextBox53.Text)
                If ValidateXML(FileXML) = False Then
                    MsgBox("File XML non conforme, controllare i dati inseriti!", MsgBoxStyle.Critical)
                Else
                    '      scarica xml validato
                    Me.Cursor = Cursors.WaitCursor
                    If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso FolderBrowserDialog1.SelectedPath <> "" Then
                        ' The file name is built from protocol, operation, column 6, tax code and
                        ' date. Substring(0, 10) assumes a 10-character short date such as
                        ' dd/MM/yyyy, and "/" is replaced because it cannot appear in a file name.
                        ' An existing file with the same name is overwritten.
                        File.WriteAllText(FolderBrowserDialog1.SelectedPath & "\" & DataGridView6.Item(8, DataGridView6.CurrentRow.Index).Value & "_" & Operazione & "_" & DataGridView6.Item(6, DataGridView6.CurrentRow.Index).Value & "_" & DataGridView6.Item(1, DataGridView6.CurrentRow.Index).Value & "_" & DateTimePicker4.Value.ToString.Substring(0, 10).Replace("/", "-") & ".xml", TextBox53.Text)
                        MsgBox("File Esportato.", MsgBoxStyle.Information)
                    End If
                End If
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fetches an outcome code for the protocol in TextBox54 through RecuperaDettaglioErroreCassa,
    ''' shows it in TextBox58 and stores it as CodEsito in the TabCassa table.
    ''' </summary>
    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        Dim Codice As String
        Codice = "Da Richiedere"
        If TextBox54.Text <> "" Then
            Codice = RecuperaDettaglioErroreCassa(TextBox54.Text)
            TextBox58.Text = Codice
            ' The connection is opened only if closed and is closed in Finally, so it is left
            ' closed whether the update succeeds or throws.
            If objConnection.State = ConnectionState.Closed Then
                'apre campo con codice esito
                objConnection.Open()
            End If
            Try
                ' OleDb binds "?" placeholders by position, not by name, so the two AddWithValue
                ' calls must stay in the same order as the placeholders. TabCassa is concatenated
                ' into the SQL text and must hold a table name.
                Dim CMDX = New OleDbCommand("UPDATE " & TabCassa & " SET CodEsito=? WHERE Protocollo=?", objConnection)
                ' If turns a Nothing code into an empty string before binding.
                CMDX.Parameters.AddWithValue("@CodEsito", If(Codice, ""))
                CMDX.Parameters.AddWithValue("@Protocollo", TextBox54.Text)
                ' ExecuteScalar runs the UPDATE; its return value is not used.
                Dim RS = CMDX.ExecuteScalar
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
            MsgBox("Richiesta Terminata. Esito: " & Codice, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Downloads the PDF receipt for the protocol in TextBox54 after checking the internet flag and
    ''' the demo flag on Principale.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        If TextBox54.Text = "" Then
            MsgBox("Nessuna Operazione Valida Selezionata.", MsgBoxStyle.Exclamation)
        Else
            If Principale.TextBoxInternetCheck.Text = "0" Then
                MsgBox("Impossibile procedere. Nessun Collegamento Internet!", MsgBoxStyle.Exclamation)
            Else
                Me.Cursor = Cursors.WaitCursor

                ' In demo mode the same no-connection message is shown and no request is made.
                If Principale.TextBoxDEMO.Text = "1" Then
                    MsgBox("Impossibile procedere. Nessun Collegamento Internet!", MsgBoxStyle.Exclamation)
                Else
                    If TextBox54.Text <> "" Then

                        RichiediDPFRichiestaRCH()
                    Else
                        MsgBox("Non è stato Selezionato nessun Invio che sia andato a buon fine!", MsgBoxStyle.Exclamation)
                    End If
                End If
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Calls the RicevutaPdf730 SOAP service with the protocol and an encoded PIN, saves the
    ''' returned PDF bytes, and opens the file.
    ''' </summary>
    Private Sub RichiediDPFRichiestaRCH()
        Dim ArrayDpf() As Byte
        Dim Fs As FileStream
        'Endpoint
        Dim myEndpoint As EndpointAddress
        'Configurazione Binding
        Dim myBasicHttpBinding As New BasicHttpBinding
        ' Streamed transfer with MTOM encoding lets the binary PDF travel as an attachment instead
        ' of base64 text; Transport security requires an HTTPS endpoint.
        myBasicHttpBinding.TransferMode = TransferMode.Streamed
        myBasicHttpBinding.MessageEncoding = WSMessageEncoding.Mtom
        myBasicHttpBinding.Security.Mode = BasicHttpSecurityMode.Transport
        ' Impostiamo un timeout di 90 secondi
        myBasicHttpBinding.SendTimeout = New TimeSpan(0, 1, 30)
        Try
            ' An endpoint string that is not a valid absolute URI throws here, and the method
            ' stops after showing the message.
            myEndpoint = New EndpointAddress(sTestEndpointPDF)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        'Ora possiamo creare il Client e passare il binding = configurazione e endpoint = disponibilita'
        'Client
        Dim client As Standard.WsRicevutaPdf730.RicevutaPdf730Client
        client = New WsRicevutaPdf730.RicevutaPdf730Client(myBasicHttpBinding, myEndpoint)

        ' Credentials from UsernameP and PasswordP are attached through an endpoint behaviour.
        client.Endpoint.Behaviors.Add(New BasicAuthenticationBehavior(UsernameP, PasswordP))

        'chiamata servizio
        Dim Risultato As New WsRicevutaPdf730.datiOutput
        Dim Singoli As New WsRicevutaPdf730.datiInput

        Singoli.protocollo = TextBox54.Text

        ' ServicePointManager callbacks are process-wide, so this one also decides certificate
        ' acceptance for every other HTTPS connection the application makes afterwards.
        ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ControllaCertificato)
        ' invocazione servizio
        Try
            ' The PIN is passed through CifraPinCode before it is sent.
            Singoli.pinCode = CifraPinCode(PinCodeP)
            Risultato = client.RicevutaPdf(Singoli)

            '      -output chiamta corretto
            If Risultato.esitoChiamata = 0 Then
                'leggo risultato dalla chiamata al servizio
                ArrayDpf = Risultato.esitiPositivi.dettagliEsito.pdf
                '      salva pdf
                Fs = New FileStream(Application.StartupPath & "\SistemaTS\" & "Ric_" & TextBox54.Text & ".pdf", FileMode.Create)
                Try
                    Fs.Write(ArrayDpf, 0, ArrayDpf.Length)
                Finally
                    ' The stream is closed in Finally so the file is released before Process.Start
                    ' opens it.
                    Fs.Close()
                End Try
                '      apre file
                Try
                    ' Opens the PDF with the program associated with .pdf files; a failure here is
                    ' reported separately and does not affect the saved file.
                    System.Diagnostics.Process.Start(Application.StartupPath & "\SistemaTS\" & "Ric_" & TextBox54.Text & ".pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                MessageBox.Show("Errore durante lo scaricamento del file!", ".::Informazione::.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' A faulted WCF channel throws on Close, so it is aborted instead. If Close itself
            ' throws, Abort still releases the channel.
            Try
                If client.State = System.ServiceModel.CommunicationState.Faulted Then
                    client.Abort()
                Else
                    client.Close()
                End If
            Catch
                client.Abort()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the button is cleared, so the settings below apply only when
    ''' it becomes checked.
    ''' </summary>
    Private Sub RadioButton20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton20.CheckedChanged
        If RadioButton20.Checked = True Then
            PictureBox8.Image = PictureBox12.Image
            ' Selects the table that Button30 updates.
            TabCassa = "StoricoTempBigIITouch"
            NomeCassa = "Big 2 Touch"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Big 2 Touch"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file XLS contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file XLS e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)" & vbCrLf & "NB: Saranno importati solo gli scontrini delle giornate di cui è stata effettuata la chiusura."
            ' The marker strings and StringadiControllo are stored in shared fields; they are not
            ' read in this file.
            VerificaS01 = "Battuta"
            VerificaS02 = "Numero dello scontrino fiscale"
            VerificaS03 = "Numero della battuta"
            VerificaS04 = "Numero della chiusura"
            VerificaS05 = "                            EURO"
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub



    ''' <summary>
    ''' Accepts the server certificate only when the TLS checks reported no policy errors.
    ''' </summary>
    Private Function ControllaCertificato(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class
