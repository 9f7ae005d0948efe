' Exports a schema-checked XML document to a chosen folder and records it as exported in an OleDb
' table. It also copies the current document's reference into the refund fields, downloads a PDF
' receipt from a SOAP service, and exports invoice lists as tab-separated text saved with an .xls
' extension. The export needs TestoXML rebuilt by VisualXML and then checked by ValidateXML.
' ValidateXML works with ValidationEventHandler through the shared fields bReturn and sErrori.
' Operazione is set from TextBox4 and drives both the refund checks and the exported file name.
' The two invoice exports share FattSoloAD and FattAGGAD, which are set from user prompts before
' each run.
Imports System.Data.OleDb
Imports System.IO
Imports System.ServiceModel
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Schema

Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    'Non eliminare---------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------

    Public sTestEndpointPDF As String = Principale.EndPointPDF

    ''' <summary>
    ''' Grid of documents: the XML export colours column 5 of the current row green, and the invoice
    ''' export reads columns 1, 2, 3, 4, 5 and 7 of every row.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' One folder dialog serves both the XML export and the invoice export, so SelectedPath keeps
    ''' the last folder chosen in either.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' Holds the outcome code whose text decides the description shown in TextBox35.
    ''' </summary>
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds the protocol sent to the PDF service; it also names the saved PDF file.
    ''' </summary>
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The steps run in a fixed order: confirm discarding unsaved edits, rebuild TestoXML, check
    ''' the fields, stop in demo mode, validate against the schema, choose a folder, write the file,
    ''' then mark the document as exported.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Answering No keeps the unsaved edits and exports nothing.
        If ModificheNonSalvate() = True AndAlso MsgBox("Alcune modifiche non sono state salvate e andranno perse. Procedere ugualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        'Elabora XML temportaneo per poi esportarlo
        VisualXML()

        'Controlli-----------------------------------------------------------------------------------------------
        If DataGridView2.RowCount = 0 Then
            ' The checks stop at the first failure, so only one message is shown each time.
            MsgBox("Impossibile procedere. Lo scontrino è vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf TextBox20.Text = "" Then
            MsgBox("Impossibile procedere. Nessuna Tessera Sanitaria Inserita!", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf TextBox23.Text = "" Then
            MsgBox("Impossibile procedere. Inserire il Numero dello Scontrino!", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf TextBox21.Text = "" Then
            MsgBox("Impossibile procedere. Inserire il Numero della Cassa!", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf Operazione = "R" Then
            ' A refund needs all four reference fields, which Button11 can fill from the current
            ' document.
            If TextBox11.Text = "" Or TextBox12.Text = "" Or TextBox14.Text = "" Or TextBox13.Text = "" Then
                MsgBox("Impossibile procedere. Inserire o Confermare i dati del documento da Rimborsare!", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf TextBox11.Text.Length <> 11 Then
                MsgBox("Impossibile procedere. Il valore della P.Iva del Documento da Rimborsare non è valido!", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf TextBox11.Text <> PivaP Then
                If MsgBox("Attenzione! La P.Iva del Documento da Rimborsare è differente dalla P.Iva del Documento che si vuole Salvare ed Esportare!" & vbNewLine & "Procedere ugualmente?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
        End If
        '--------------------------------------------------------------------------------------------------------

        'Verifica se la versione è DEMO
        If Principale.TextBoxDEMO.Text = "1" Then
            ' In demo mode nothing is written; the method then falls through to the cursor reset.
            MsgBox("Nella Versione DEMO non è consentito Procedere all'esportazione.", MsgBoxStyle.Information)
        Else
            'Controllo XML con XSD
            Dim FilePath As String = Application.StartupPath & "\tempXML.xml"
            ' The old temporary file is deleted first because AppendAllText would add to what is
            ' left from an earlier run.
            If File.Exists(FilePath) = True Then
                File.Delete(FilePath)
            End If
            File.AppendAllText(FilePath, TestoXML)
            ' ValidateXML has already listed the individual errors; returning here happens before
            ' the wait cursor is set.
            If ValidateXML(FilePath) <> True Then
                MsgBox("File XML non conforme, controllare i dati inseriti!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            'Seleziona percorso per la creazione del file
            ' A cancelled dialog or an empty path means no folder was chosen, so no file is written
            ' and nothing is marked.
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso FolderBrowserDialog1.SelectedPath <> "" Then
                ' The name joins card, operation code, receipt number, cash number and the first
                ' ten characters of the picker's culture-formatted value with slashes turned into
                ' dashes. WriteAllText overwrites a file that already has that name.
                File.WriteAllText(FolderBrowserDialog1.SelectedPath & "\" & TextBox20.Text & "_" & Operazione & "_" & TextBox23.Text & "_" & TextBox21.Text & "_" & DateTimePicker1.Value.ToString.Substring(0, 10).Replace("/", "-") & ".xml", TestoXML)

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                'Segna come Esportato
                Dim comando = "DELETE * FROM SistemaTSXMLEsportato WHERE IDDocumento=? AND TipoDocumento=?"
                ' Deleting before inserting keeps a single row per document id and type, so
                ' exporting again adds no duplicate. With OleDb the ? placeholders are filled by
                ' position, so parameters must be added in placeholder order.
                Dim cm As OleDbCommand = New OleDbCommand(comando, Me.objConnection)
                cm.Parameters.AddWithValue("IDDocumento", TextBox6.Text)
                cm.Parameters.AddWithValue("TipoDocumento", TextBox2.Text)
                Dim dataAdapt As OleDbDataAdapter = cm.ExecuteScalar()

                Dim comandoIns = "INSERT INTO SistemaTSXMLEsportato (Tipodocumento,IDDocumento) VALUES (?,?)"
                Dim cmIns As OleDbCommand = New OleDbCommand(comandoIns, Me.objConnection)
                cmIns.Parameters.AddWithValue("Tipodocumento", TextBox2.Text)
                cmIns.Parameters.AddWithValue("IDDocumento", TextBox6.Text)
                Dim dataAdaptIns As OleDbDataAdapter = cmIns.ExecuteScalar()

                ' Needs a current row in DataGridView1, which is treated as the document just
                ' exported.
                DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Style.BackColor = Color.Green

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                MsgBox("File Esportato.", MsgBoxStyle.Information)
            End If
        End If

        ' Reached after the demo message, after a cancelled folder choice and after a successful
        ' export.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the refund reference fields (VAT, date, receipt number, cash number) from the document
    ''' currently loaded, so a refund can point back to it.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim Giorno As String = ""
        Dim Mese As String = ""

        'Autoimposta la Piva nel campo del rimborso in caso di uno Scontrino
        If TextBox2.Text = "Scontrino" Then
            ' For a receipt the VAT is the business's own PivaP; invoices and fiscal receipts read
            ' it from their header tables.
            TextBox11.Text = PivaP
        ElseIf TextBox2.Text = "Fattura" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The Fattura column is matched against TextBox6. If no row is found, TextBox11 keeps
            ' whatever it held before.
            Dim comandofatt = "SELECT Piva FROM IntestazioneFattura WHERE Fattura=?"
            Dim cm1 As OleDbCommand = New OleDbCommand(comandofatt, Me.objConnection)
            cm1.Parameters.AddWithValue("Fattura", TextBox6.Text)
            Dim dataAdapt1 As OleDbDataReader = cm1.ExecuteReader
            If dataAdapt1.Read() Then
                TextBox11.Text = dataAdapt1(0)
            End If
            ' The reader is closed so the shared connection can run further commands.
            dataAdapt1.Close()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
        ElseIf TextBox2.Text = "Ricevuta Fiscale" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' Same lookup as for invoices, but against the fiscal receipt header table.
            Dim comandofatt = "SELECT Piva FROM IntestazioneRicevutaFiscale WHERE Fattura=?"
            Dim cm1 As OleDbCommand = New OleDbCommand(comandofatt, Me.objConnection)
            cm1.Parameters.AddWithValue("Fattura", TextBox6.Text)
            Dim dataAdapt1 As OleDbDataReader = cm1.ExecuteReader
            If dataAdapt1.Read() Then
                TextBox11.Text = dataAdapt1(0)
            End If
            dataAdapt1.Close()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
        End If

        ' Zero-padding is done by hand: a month of 3 with a day of 12 produces year-03-12, while a
        ' month of 11 stays 11.
        If DateTimePicker1.Value.Month < 10 Then
            Mese = "0"
        Else
            Mese = ""
        End If

        If DateTimePicker1.Value.Day < 10 Then
            Giorno = "0"
        Else
            Giorno = ""
        End If

        'Imposta data numero scontrino e numero cassa nei campi del rimborso
        TextBox12.Text = DateTimePicker1.Value.Year & "-" & Mese & DateTimePicker1.Value.Month & "-" & Giorno & DateTimePicker1.Value.Day
        ' Receipt and cash numbers are copied unchanged from the current document's fields.
        TextBox13.Text = TextBox23.Text
        TextBox14.Text = TextBox21.Text
    End Sub

    ''' <summary>
    ''' Starts the PDF download only when the main form reports an internet connection and TextBox28
    ''' holds a protocol other than empty or "Errore". The cursor is reset on every path.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Me.Cursor = Cursors.WaitCursor
        If Principale.TextBoxInternetCheck.Text = "0" Then
            MsgBox("Impossibile procedere. Nessun Collegamento Internet!", MsgBoxStyle.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        ElseIf TextBox28.Text <> "" And TextBox28.Text <> "Errore" Then
            RichiediDPF()
        Else
            MsgBox("Non è stato Selezionato nessun Invio che sia andato a buon fine!", MsgBoxStyle.Exclamation)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a streamed MTOM binding over HTTPS and attaches basic authentication with UsernameP
    ''' and PasswordP. It then sends the protocol and the encrypted pin code, saves the returned
    ''' bytes as SistemaTS\Ric_&lt;protocol&gt;.pdf under the startup folder, and opens that file.
    ''' </summary>
    Private Sub RichiediDPF()

        ' Out endpoint address used to demo PDF request
        '-------------------------------------------------------------------------------------------------------------------------
        Dim myBinding As System.ServiceModel.Channels.Binding ' WCF Binding

        Dim objectWsRicevutaPdf730 As Standard.WsRicevutaPdf730.RicevutaPdf730Client

        Dim objectInput As Standard.WsRicevutaPdf730.datiInput

        myBinding = New BasicHttpBinding

        Dim httpFunct As BasicHttpBinding = myBinding
        ' Streamed transfer with MTOM encoding suits the binary PDF that the service returns.
        httpFunct.TransferMode = TransferMode.Streamed
        httpFunct.MessageEncoding = WSMessageEncoding.Mtom
        ' Transport security means the endpoint address must use https.
        httpFunct.Security.Mode = BasicHttpSecurityMode.Transport
        ' One minute and thirty seconds, so 90 seconds are allowed to send the request.
        httpFunct.SendTimeout = New TimeSpan(0, 1, 30)

        Dim myEndpointaddress As EndpointAddress

        Try
            ' An address string that isn't a valid URI throws here; the message is shown and
            ' nothing is sent.
            myEndpointaddress = New EndpointAddress(sTestEndpointPDF)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        objectWsRicevutaPdf730 = New Standard.WsRicevutaPdf730.RicevutaPdf730Client(myBinding, myEndpointaddress)
        ' The behaviour is added before the call, so the request carries the credentials.
        objectWsRicevutaPdf730.Endpoint.Behaviors.Add(New Standard.ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))

        Dim objectOutput As Standard.WsRicevutaPdf730.datiOutput = New Standard.WsRicevutaPdf730.datiOutput
        objectInput = New Standard.WsRicevutaPdf730.datiInput

        objectInput.protocollo = TextBox28.Text

        ' qui potete caricare TUTTI i certificati CRL che vi fornisce il vostro referente Sanitel
        ' durante le prove in attesa della messa in produzione del prodotto.
        ' Si ricorda che i CRL caricati i programmi gestionali lato utente sono le clienti che effettuano le richieste verso il WS AdE
        '-----------------------------------------------------------------------------------------------------------------------------
        System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidaCertificato)

        ' The callback set just above is process-wide, so it affects every later HTTPS connection
        ' and not only this client.
        Try
            ' "CRITTA" il PINCODE  passaggio obbligatorio prima di poter utilizzare il WS
            ' utilizzando il certificato fornito dall'Agenzia delle Entrate
            objectInput.pinCode = CifraPinCode(PinCodeP)
            ' chiamata per l'invio della richiesta all'area di test sanitel
            objectOutput = objectWsRicevutaPdf730.RicevutaPdf(objectInput)

            ' An esitoChiamata of 0 is the only case that reads the PDF; any other value shows a
            ' generic error.
            If (objectOutput.esitoChiamata = 0) Then
                ' recupero il file
                Dim pdfByte() As Byte = objectOutput.esitiPositivi.dettagliEsito.pdf

                ' generazione del file su disco
                Dim fs As New FileStream(Application.StartupPath & "\SistemaTS\Ric_" & TextBox28.Text & ".pdf", FileMode.Create)
                ' FileMode.Create overwrites an earlier PDF with the same protocol. FileStream
                ' does not create the SistemaTS folder, so a missing folder throws and lands in
                ' the outer Catch.
                fs.Write(pdfByte, 0, pdfByte.Length)
                fs.Close()

                ' lancio il pdf 
                Try
                    ' The file opens with whatever program the shell associates with PDF files.
                    System.Diagnostics.Process.Start(Application.StartupPath & "\SistemaTS\Ric_" & TextBox28.Text & ".pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            Else
                MessageBox.Show("Errore durante lo scaricamento del file!", ".::Informazione::.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        Catch ex As Exception
            ' Failures from encrypting the pin, calling the service or writing the file all end up
            ' here as a single message.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Encrypts the trimmed pin code with the RSA public key of the certificate file in the startup
    ''' folder and returns it as Base64. With no As clause, the declared return type is Object.
    ''' </summary>
    Private Function CifraPinCode(ByVal PinCodeInChiaro As String)

        Dim rsaKey As RSACryptoServiceProvider = New RSACryptoServiceProvider()

        Dim ClearByteArray As Byte()

        Dim CriptatoByteArray As Byte()

        Dim Certificate As X509Certificate2 = New X509Certificate2(Application.StartupPath & "\SanitelCF.cer")

        ' The cast needs the certificate's key to be an RSA provider; otherwise it throws, and
        ' RichiediDPF's Catch reports it.
        rsaKey = CType(Certificate.PublicKey.Key, RSACryptoServiceProvider)

        ' ASCII encoding turns any non-ASCII character into a question mark before encryption.
        ClearByteArray = System.Text.Encoding.ASCII.GetBytes(PinCodeInChiaro.Trim())

        ' False selects PKCS#1 v1.5 padding. The output is as long as the key, for example 256
        ' bytes for a 2048-bit key, which Base64 makes 344 characters.
        CriptatoByteArray = rsaKey.Encrypt(ClearByteArray, False)

        Return Convert.ToBase64String(CriptatoByteArray)

    End Function

    ''' <summary>
    ''' State shared between ValidateXML and ValidationEventHandler; ValidateXML resets both before
    ''' each validation.
    ''' </summary>
    Private bReturn As Boolean
    Private sErrori As String

    Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)

        ' Errors and warnings both mark the document as invalid, and each message is followed by a
        ' blank line.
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
    ''' Loads the file, attaches schema.xsd and validates the whole document. The handler collects
    ''' every message, and any message turns the result to False and shows the collected list.
    ''' </summary>
    Private Function ValidateXML(FilePath As String) As Boolean
        sErrori = ""
        bReturn = True

        Dim oXmlDoc As New XmlDocument()
        ' With no resolver, external resources referenced by the document are not fetched during
        ' Load.
        oXmlDoc.XmlResolver = Nothing
        oXmlDoc.Load(FilePath)
        oXmlDoc.Schemas.Add("", Application.StartupPath & "\schema.xsd")

        Dim eventHandle As ValidationEventHandler = New ValidationEventHandler(AddressOf ValidationEventHandler)
        ' Because a handler is passed, validation problems reach ValidationEventHandler instead of
        ' throwing, so every message is collected.
        oXmlDoc.Validate(eventHandle)

        If bReturn = False Then
            MsgBox(sErrori & ".::Convalida File::.", MsgBoxStyle.Critical)
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' Maps the description to a one-letter code; "Nessuna" and "Invio" both give "I". Any other
    ''' text leaves Operazione unchanged.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        Select Case TextBox4.Text
            Case "Nessuna" : Operazione = "I"
            Case "Invio" : Operazione = "I"
            Case "Variazione" : Operazione = "V"
            Case "Cancellazione" : Operazione = "C"
            Case "Rimborso" : Operazione = "R"
        End Select
    End Sub

    ''' <summary>
    ''' The checks run in sequence, so a later match overrides an earlier one: text containing both
    ''' W and E ends as "NON Accolto". Text matching no rule leaves TextBox35 as it was.
    ''' </summary>
    Private Sub TextBox32_TextChanged(sender As Object, e As EventArgs) Handles TextBox32.TextChanged
        If TextBox32.Text = "" Then
            TextBox35.Text = ""
        End If

        If TextBox32.Text = "000" Then
            TextBox35.Text = "Controllo Superato"
        End If

        If TextBox32.Text.Contains("W") Then
            TextBox35.Text = "Accolto con Segnalazione"
        End If

        If TextBox32.Text.Contains("E") Then
            TextBox35.Text = "NON Accolto"
        End If

        If TextBox32.Text.Contains("S") Then
            TextBox35.Text = "NON Accolto"
        End If
    End Sub

    ''' <summary>
    ''' Only shows an informational message; no state changes.
    ''' </summary>
    Private Sub PictureBox6_Click(sender As Object, e As EventArgs) Handles PictureBox6.Click
        Dim Riepilogo As String = "Avviso Importante:" & vbNewLine
        Riepilogo = Riepilogo & "Windows XP non è più supportato da Microsoft e non può essere aggiornato al Framework 4.5" & vbNewLine
        Riepilogo = Riepilogo & "Per questo motivo l'operazione di Invio Dati richiederà un passaggio MANUALE di compressione file." & vbNewLine
        Riepilogo = Riepilogo & vbNewLine
        Riepilogo = Riepilogo & "Si suggerisce, quando sarà richiesto, di premere con il tasto destro del mouse sul file da comprimere ed utilizzare il programma di compressione installato sul proprio PC (WinRar o simili)." & vbNewLine
        Riepilogo = Riepilogo & vbNewLine
        Riepilogo = Riepilogo & "Nelle versioni di Windows successive ad XP aggiornabili al Framework 4.5 questo passaggio non sarà necessario." & vbNewLine

        MsgBox(Riepilogo, MsgBoxStyle.Information, "XP non più supportato da Microsoft")
    End Sub

    ''' <summary>
    ''' Help text for the cash number field, shown on demand.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        Dim Riepilogo As String = ""
        Riepilogo = Riepilogo & "Per 'N° Cassa' si intende il numero del dispositivo (registratore di cassa) che emette lo scontrino. (Ultime 3 cifre)" & vbNewLine
        Riepilogo = Riepilogo & vbNewLine
        Riepilogo = Riepilogo & "Quando lo scontrino è associato ad una fattura o ad una ricevuta fiscale il campo assume valore '1'." & vbNewLine
        Riepilogo = Riepilogo & vbNewLine

        MsgBox(Riepilogo, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Yes exports electronic invoices; No exports the classic ones through EsportaFattureXLS.
    ''' </summary>
    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        If MsgBox("Selezionare le Fatture Elettroniche?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            StampaElencoFattureElettroniche()
        Else
            StampaElencoFattureClassiche()
        End If
    End Sub

    ''' <summary>
    ''' Both flags are reset at the start of each export. FattSoloAD = 1 drops rows whose amount is
    ''' not greater than zero.
    ''' </summary>
    Private FattSoloAD, FattAGGAD As Integer
    ''' <summary>
    ''' The second question is asked only when the first is answered No, so FattAGGAD stays 0
    ''' whenever FattSoloAD is 1.
    ''' </summary>
    Private Sub StampaElencoFattureElettroniche()
        If DataGridView1.RowCount > 0 Then
            FattSoloAD = 0
            FattAGGAD = 0

            If MsgBox("Esportare solo le fatture con importi AD?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                FattSoloAD = 1
            Else
                FattSoloAD = 0

                If MsgBox("Considerare tutte le righe come AD?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    FattAGGAD = 1
                Else
                    FattAGGAD = 0
                End If
            End If

            EsportaFattureElettronicheXLS()
        Else
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Builds a header line plus one tab-separated line per qualifying grid row, then writes
    ''' everything to a timestamped .xls file in the chosen folder.
    ''' </summary>
    Private Sub EsportaFattureElettronicheXLS()
        Dim Fornitore As String = "NumeroDocumento" & vbTab & "DataDocumento" & vbTab & "Importo" & vbTab & "Nominativo" & vbTab & "CodiceFiscale" & vbNewLine
        Dim ContaFatture As Integer = 0

        Dim RitornaFornitore As String = ""
        Dim RitornaData As String = ""
        Dim RitornaImporto As String = ""
        Dim RitornaNominativo As String = ""
        Dim RitornaCodiceFiscale As String = ""
        Dim OK As Boolean = True

        ' The dialog result is not checked; the export goes ahead only when SelectedPath names an
        ' existing folder.
        FolderBrowserDialog1.ShowDialog()

        'Controllo Vuoto-----------------------------------------------------
        If System.IO.Directory.Exists(FolderBrowserDialog1.SelectedPath) = True Then
            Try
                'Preparo il File-------------------------------------------------------------------------------
                For a As Integer = 0 To DataGridView1.RowCount - 1
                    ' A row qualifies only when column 3 is "Fattura Elettronica" and column 7 is
                    ' "Nessuna"; the checks below can still reject it.
                    If (DataGridView1.Item(3, a).Value = "Fattura Elettronica" And DataGridView1.Item(7, a).Value = "Nessuna") Then
                        OK = True
                    Else
                        OK = False
                    End If

                    RitornaFornitore = DataGridView1.Item(4, a).Value
                    RitornaData = DataGridView1.Item(5, a).Value
                    ' The amount is not read from the grid; it is computed by
                    ' RicavaTotaleFatturaElettronica from column 1.
                    RitornaImporto = RicavaTotaleFatturaElettronica(DataGridView1.Item(1, a).Value)
                    RitornaNominativo = DataGridView1.Item(2, a).Value

                    'Controllo codice fiscale------------------------------
                    If RitornaNominativo = Nothing Then
                        ' The column 2 value must be exactly 16 characters long, or the row is
                        ' skipped.
                        OK = False
                    ElseIf RitornaNominativo.Length <> 16 Then
                        OK = False
                    End If
                    '------------------------------------------------------

                    'Controllo importo--------------------------------------
                    If IsNumeric(RitornaImporto.ToString.Replace(",", "")) = False Then
                        ' Commas are removed before the numeric test, so "1,50" is tested as "150"
                        ' and passes.
                        OK = False
                    End If
                    '-------------------------------------------------------

                    Dim miadata As Date = RitornaData.Substring(0, 2) & "/" & RitornaData.Substring(3, 2) & "/" & RitornaData.Substring(6, 4)
                    ' The date above is built from characters 0–1, 3–4 and 6–9 of column 5.
                    ' Amounts above zero are always written; zero or negative amounts only when
                    ' FattSoloAD is 0. Each line starts with a space, and the column 2 value goes
                    ' under CodiceFiscale with "---" under Nominativo.
                    If OK = True Then
                        If RitornaImporto > 0 Then
                            Fornitore = Fornitore & " " & RitornaFornitore.ToString & vbTab & miadata.ToString.Substring(0, 10) & vbTab & Principale.ControlloDecimali(RitornaImporto).ToString & vbTab & "---" & vbTab & RitornaNominativo.ToString & vbNewLine
                        Else
                            If FattSoloAD = 0 Then
                                Fornitore = Fornitore & " " & RitornaFornitore.ToString & vbTab & miadata.ToString.Substring(0, 10) & vbTab & Principale.ControlloDecimali(RitornaImporto).ToString & vbTab & "---" & vbTab & RitornaNominativo.ToString & vbNewLine
                            End If
                        End If
                        ContaFatture = ContaFatture + 1
                    End If
                Next
                '----------------------------------------------------------------------------------------------

                'Creazione del file---------------------------------------------------------------------------
                Dim NomeMese As String = ""
                Dim NomeGiorno As String = ""
                Dim NomeOra As String = ""
                Dim NomeMinuto As String = ""
                Dim NomeSecondo As String = ""

                ' Each part shorter than two digits gets a leading zero: hour 9, minute 5, second
                ' 30 become 09, 05, 30, giving a name such as FileXLS_yyyyMMdd090530.xls.
                If Date.Today.Month < 10 Then
                    NomeMese = "0"
                End If

                If Date.Today.Day < 10 Then
                    NomeGiorno = "0"
                End If

                If Date.Now.Hour < 10 Then
                    NomeOra = "0"
                End If

                If Date.Now.Minute < 10 Then
                    NomeMinuto = "0"
                End If

                If Date.Now.Second < 10 Then
                    NomeSecondo = "0"
                End If

                Dim NomePercorso As String
                NomePercorso = FolderBrowserDialog1.SelectedPath & "\FileXLS_" & Date.Today.Year & NomeMese & Date.Today.Month & NomeGiorno & Date.Today.Day & NomeOra & Date.Now.Hour & NomeMinuto & Date.Now.Minute & NomeSecondo & Date.Now.Second & ".xls"
                ' AppendAllText creates the file. Two exports within the same second share a name,
                ' and the second one is appended to the first.
                File.AppendAllText(NomePercorso, Fornitore)

                MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)
                '-------------------------------------------------------------------------------------------------
            Catch ex As Exception
                ' The full exception text is shown, including the stack trace.
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks the same two questions as the electronic export, then hands off to EsportaFattureXLS.
    ''' </summary>
    Private Sub StampaElencoFattureClassiche()
        If DataGridView1.RowCount > 0 Then
            FattSoloAD = 0
            FattAGGAD = 0

            If MsgBox("Esportare solo le fatture con importi AD?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                FattSoloAD = 1
            Else
                FattSoloAD = 0

                If MsgBox("Considerare tutte le righe come AD?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    FattAGGAD = 1
                Else
                    FattAGGAD = 0
                End If
            End If

            EsportaFattureXLS()
        Else
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)
        End If
    End Sub


    ''' <summary>
    ''' Accepts a server certificate only when there are no SSL policy errors, so the standard chain
    ''' and name checks still decide.
    ''' </summary>
    Private Function ValidaCertificato(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class
