' Sends a prepared expense XML document to the 730 telematic web service and records the outcome
' in the local OleDb database. InvioDati writes TestoXML to a file named from the form fields,
' validates and zips it, and uploads the zip. The zipping is automatic, or a manual step when
' OSVersion is 5 or less. It then stores the returned receipt in SistemaTSEsito and returns that
' row's first column, or 0 on failure or cancellation. Between upload and storage it calls
' RecuperaDettaglioErrore, which downloads the error report for the protocol and fills the shared
' CodER and DesER fields that the stored row carries. SalvaOperazione logs the operation in
' SistemaTSGestione against a given outcome ID and, for refunds, links the refund to a fattura,
' ricevuta or scontrino found by the three Presenza lookups.
Imports System.Data.OleDb
Imports System.Xml.XPath
Imports System.Xml
Imports System.IO.Compression
Imports System.ServiceModel


Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CodER and DesER are written by RecuperaDettaglioErrore, or directly on the manual path, and
    ''' read by InvioDati when it stores the outcome; an empty CodER is taken to mean no error rows
    ''' were found.
    ''' </summary>
    Dim CodER As String
    Dim DesER As String
    ''' <summary>
    ''' XML text that InvioDati writes to disk and validates; it must be filled before InvioDati
    ''' runs.
    ''' </summary>
    Dim TestoXML As String
    Dim opzionale1 As String
    Dim opzionale2 As String
    Dim opzionale3 As String
    ''' <summary>
    ''' Operation code placed in the XML file name and in SistemaTSGestione; SalvaOperazione treats
    ''' "R" as a refund.
    ''' </summary>
    Dim Operazione As String
    Dim EsitoID As Integer
    ''' <summary>
    ''' Values above 5 use automatic zipping and error-report retrieval; 5 or less takes the manual
    ''' compression path that the dialogs label as Windows XP.
    ''' </summary>
    Dim OSVersion As Integer

    ''' <summary>
    ''' Refund fields read by SalvaOperazione, which stores TextBox12 as DataRimborso, TextBox14 as
    ''' NumCassaRimborso, TextBox13 as NumDocRimborso and TextBox11 as Piva.
    ''' </summary>
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns 0 when validation fails, when the user abandons the manual zip, or when any
    ''' exception is caught, after showing its message. Declared without a return type, so the
    ''' result is an Object.
    ''' </summary>
    Public Function InvioDati()
        Dim objXMLFile, objXMLOutFile, Percorso As String
        Dim ris As Integer = 0
        Dim proprietario As New WsScontrino730.proprietario ' oggetto <proprietario>
        Dim ricevutaInvio As New WsScontrino730.ricevutaInvio 'oggetto <ricevutaInvio>
        ' The client is created before the Try so the Finally block can abort it on every exit,
        ' including the early returns.
        Dim port As New WsScontrino730.InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", Principale.EndPointInvio)
        Dim request As New WsScontrino730.inviaFileMtomRequest
        Dim response As New WsScontrino730.inviaFileMtomResponse

        Try
            proprietario.cfProprietario = CodFiscP
            proprietario.codiceAsl = CodASL
            proprietario.codiceRegione = CodRegione
            proprietario.codiceSSA = CodSSA

            request.datiProprietario = proprietario
            ' The attachment name matches the zip later read from the SistemaTS folder.
            request.nomeFileAllegato = "scontrinoXML.zip"
            request.opzionale1 = ""
            request.opzionale2 = ""
            request.opzionale3 = ""

            ' Name parts are TextBox20, Operazione, TextBox23, TextBox21 and the first ten
            ' characters of the date picker's formatted value, joined by underscores. Replace
            ' applies only to the parenthesized name, turning a "dd/MM/yyyy" date part into
            ' "dd-MM-yyyy" since slashes can't appear in file names. The SistemaTS folder must
            ' already exist.
            objXMLFile = Application.StartupPath & "\SistemaTS\" & (Me.TextBox20.Text & "_" & Operazione & "_" & Me.TextBox23.Text & "_" & Me.TextBox21.Text & "_" & Me.DateTimePicker1.Value.ToString.Substring(0, 10) & ".xml").Replace("/", "-")

            ' Deleting first makes AppendAllText produce a file holding only TestoXML rather than
            ' appending to an earlier run's content.
            If System.IO.File.Exists(objXMLFile) Then
                System.IO.File.Delete(objXMLFile)
            End If


            System.IO.File.AppendAllText(objXMLFile, TestoXML)

            ' Nothing is sent when validation fails; this method shows no message of its own here.
            If ValidateXML(objXMLFile) = False Then
                Return 0
            End If

            '------------------------------------
            'Zippo il file XML
            'ed ottengo il file scontrinoXML.zip
            '------------------------------------

            If OSVersion > 5 Then
                ' The upload below reads SistemaTS\scontrinoXML.zip, so this branch relies on that
                ' file being present afterwards.
                ZipSystem(objXMLFile)
            Else
                ' Stale ScontrinoTemp.xml and ScontrinoTemp.zip are removed so an old archive
                ' can't be taken for the one the user is about to make.
                If System.IO.Directory.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\") = False Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\CompressionTemp\")
                End If

                If System.IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml") Then
                    System.IO.File.Delete(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml")
                End If

                If System.IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip") Then
                    System.IO.File.Delete(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip")
                End If

                System.IO.File.Copy(objXMLFile, Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml")

                MsgBox("Ora si aprirà una cartella." & vbNewLine & vbNewLine & "Comprimere MANUALMENTE in formato Zip il file ScontrinoTemp.xml presente nella cartella" & vbNewLine & vbNewLine & "(da 'ScontrinoTemp.xml' generare 'ScontrinoTemp.zip').", MsgBoxStyle.Information, "Windows XP non supportato.")

                ' loopA is reset to 0 at the end of every pass, so the bound of 5 is never
                ' reached. The loop repeats, reopening the folder each time, until the zip is
                ' found or the user cancels or declines to retry.
                For loopA As Integer = 0 To 5
                    Process.Start(Application.StartupPath & "\SistemaTS\CompressionTemp\")
                    If MsgBox("Cliccare OK SOLO dopo aver ultimato MANUALMENTE la compressione.", MsgBoxStyle.OkCancel, "Windows XP non supportato.") = MsgBoxResult.Cancel Then
                        MsgBox("Operazione interrotta dall'utente", MsgBoxStyle.Information)
                        Return 0
                    Else
                        If System.IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip") Then
                            If System.IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
                                System.IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
                            End If

                            ' The user's archive is copied to the fixed name scontrinoXML.zip,
                            ' replacing any earlier one, so both paths leave the upload in the
                            ' same place.
                            System.IO.File.Copy(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip", Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
                            Exit For
                        Else
                            If MsgBox("Attenzione! Non è presente il file ScontrinoTemp.zip" & vbNewLine & "Riprovare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                MsgBox("Operazione interrotta dall'utente", MsgBoxStyle.Information)
                                Return 0
                            End If
                        End If
                    End If

                    loopA = 0
                Next

            End If

            request.documento = System.IO.File.ReadAllBytes(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")

            ' The PIN is sent encrypted through CifraPinCode; username and password are supplied
            ' both through the basic-auth behavior and through the WCF client credentials.
            request.pincodeInvianteCifrato = CifraPinCode(PinCodeP)

            port.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))

            port.ClientCredentials.UserName.UserName = UsernameP
            port.ClientCredentials.UserName.Password = PasswordP

            'GESTIONE SSL PER CERTIFICATO: VALIDAZIONE STANDARD DI SISTEMA
            System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing

            ' Synchronous call; a fault or network error goes to the Catch, which returns 0
            ' without writing to the database.
            response = port.inviaFileMtom(request)

            ricevutaInvio = response.return
            'Mostro il protocollo
            MsgBox("ESITO:" & ricevutaInvio.codiceEsito & " " & ricevutaInvio.descrizioneEsito & " IDERR. " & ricevutaInvio.idErrore & vbNewLine & "DATA ACC. " & ricevutaInvio.dataAccoglienza & " PROT." & ricevutaInvio.protocollo & " " & ricevutaInvio.nomeFileAllegato, MsgBoxStyle.Information)

            'Assegno le variabili che intendo salvare a DB
            Dim CodiceEsito As String = ricevutaInvio.codiceEsito.ToString
            Dim DescrizioneEsito As String = ricevutaInvio.descrizioneEsito.ToString
            Dim IDErrore As String = ricevutaInvio.idErrore.ToString
            ' This value is concatenated into the SQL text between # delimiters rather than bound
            ' as a parameter, so single quotes are doubled here; the other values use parameters.
            Dim DataAccoglienza As String = ricevutaInvio.dataAccoglienza.ToString.Replace("'", "''")
            Dim Protocollo As String = ricevutaInvio.protocollo.ToString
            Dim FileAllegato As String = ricevutaInvio.nomeFileAllegato.ToString

            'Inizio registrazione in DB

            sProtocollo = ricevutaInvio.protocollo

            ' sProtocollo must already be set because RecuperaDettaglioErrore opens the
            ' decompressed CSV by that field, not by its argument.
            If OSVersion > 5 Then
                RecuperaDettaglioErrore(sProtocollo)
            Else
                ' No error report is fetched on this path, so DesER is cleared
                ' here.
                CodER = "XP non supportato"
                DesER = ""
            End If

            ' Replaces the service's description only when no error code was gathered. For
            ' example, an error CSV with no rows for CodFiscP leaves CodER empty and the row is
            ' stored as "Invio Dati Accolto". The manual path's fixed CodER text never gets this
            ' description.
            If CodER = "" Then DescrizioneEsito = "Invio Dati Accolto"

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            'SQL per salvare le variabili a DB
            Dim sql As Object = "INSERT INTO SistemaTSEsito (Protocollo,Descrizione,DataEsito,"
            ' DataEsito is inlined as an Access #date# literal, so the statement has seven
            ' placeholders for eight columns.
            sql = sql & "CodiceEsito,CodiceErrore,FileAllegato,CodER,DesER)"
            sql = sql & " VALUES "
            sql = sql & " (?,?,#" & DataAccoglienza & "#,"
            sql = sql & "?,?,?,?,?)"

            Dim etyComm As New OleDbCommand(sql, objConnection)
            ' OleDb binds ? placeholders by position, not by name, so these calls must stay in
            ' column order: Protocollo, Descrizione, CodiceEsito, CodiceErrore, FileAllegato,
            ' CodER, DesER.
            etyComm.Parameters.AddWithValue("?", Protocollo)
            etyComm.Parameters.AddWithValue("?", DescrizioneEsito)
            etyComm.Parameters.AddWithValue("?", CodiceEsito)
            etyComm.Parameters.AddWithValue("?", IDErrore)
            etyComm.Parameters.AddWithValue("?", FileAllegato)
            etyComm.Parameters.AddWithValue("?", CodER)
            etyComm.Parameters.AddWithValue("?", DesER)
            ' ExecuteScalar only runs the insert here; its result is not used.
            Dim etyDatAdp As OleDbDataAdapter = etyComm.ExecuteScalar

            'Recupero ultimo ID salvato su SistemaTSEsito
            sql = "SELECT * FROM SistemaTSEsito WHERE Protocollo=?"
            ' Reads the row back by protocol to get its ID. With several rows for one protocol,
            ' the first one the reader returns is used. With none, rtvRead(0) throws and the
            ' method returns 0 through the Catch.
            Dim rtvCmd As New OleDbCommand(sql, objConnection)
            rtvCmd.Parameters.AddWithValue("?", Protocollo)
            Dim rtvRead As OleDbDataReader = rtvCmd.ExecuteReader

            rtvRead.Read()
            ' Column 0 of SELECT * is taken as the ID, so this depends on the table's column
            ' order.
            ris = rtvRead(0)
            rtvRead.Close()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            Return ris


        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical)
            Return 0
        Finally
            ' Runs on every exit and closes the channel immediately rather than gracefully.
            port.Abort()
        End Try

    End Function

    ''' <summary>
    ''' Turns the service's error report for a protocol into CodER and DesER. On a successful call
    ''' it saves the returned bytes as a zip, extracts them and collects codes from CSV rows for
    ''' CodFiscP. On a negative call it uses the first negative result, and any exception's text
    ''' goes into both fields. Each branch and handler assigns both fields.
    ''' </summary>
    Private Sub RecuperaDettaglioErrore(ByVal nroProtocollo As String)
        Dim strEndPointDettaglioErrori As String
        Dim ws As WsDettaglioErrori.DettaglioErrori730Client = Nothing
        Try

            strEndPointDettaglioErrori = Principale.EndPointDettaglioErrori

            ' Same authentication setup as the upload client: basic-auth behavior, client
            ' credentials and default certificate validation.
            ws = New WsDettaglioErrori.DettaglioErrori730Client("DettaglioErrori730Port", strEndPointDettaglioErrori)
            ws.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))

            ws.ClientCredentials.UserName.UserName = UsernameP
            ws.ClientCredentials.UserName.Password = PasswordP
            System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing

            Dim richiesta As New WsDettaglioErrori.datiInput
            richiesta.pinCode = CifraPinCode(PinCodeP)
            richiesta.protocollo = nroProtocollo

            Dim request730 As New WsDettaglioErrori.DettaglioErroriRequest
            request730.DatiInputRichiesta = richiesta

            Dim response730 As New WsDettaglioErrori.DettaglioErroriResponse
            response730 = ws.WsDettaglioErrori_DettaglioErrori730_DettaglioErrori(request730)

            Dim datiOutput As New WsDettaglioErrori.datiOutput
            datiOutput = response730.DatiOutputRichiesta
            ' An esitoChiamata of 0 marks a successful call; any other value takes the negative
            ' branch.
            If datiOutput.esitoChiamata = 0 Then

                ' Despite the name, these bytes are written out as a .zip archive and decompressed
                ' below.
                Dim csv() As Byte = response730.DatiOutputRichiesta.esitiPositivi.dettagliEsito.csv

                Dim UnicodeName As Byte() = csv

                ' Create a file stream for writing binary data.
                Dim OutputFile1 As New System.IO.FileStream(Application.StartupPath & "\SistemaTS\Errore-730MEF-prot." & nroProtocollo & ".zip", System.IO.FileMode.Create, System.IO.FileAccess.Write)

                OutputFile1.Write(UnicodeName, 0, UnicodeName.Length)

                ' Close file
                OutputFile1.Close()

                ' Removes a CSV left by an earlier run for this protocol before extraction.
                If IO.File.Exists(Application.StartupPath & "\SistemaTS\" & nroProtocollo & ".csv") Then
                    IO.File.Delete(Application.StartupPath & "\SistemaTS\" & nroProtocollo & ".csv")
                End If
                ' The reader below opens SistemaTS\<sProtocollo>.csv, so it relies on the archive
                ' yielding a CSV of that name; a missing file raises an exception caught by the
                ' inner handler.
                UnZipSystem(Application.StartupPath & "\SistemaTS\Errore-730MEF-prot." & nroProtocollo & ".zip")

                '------------------------------------------------------------------------------------
                'Leggo il csv appena decompresso
                '------------------------------------------------------------------------------------
                CodER = ""
                ' Both fields start empty so only this owner's rows contribute; with no matching
                ' row CodER stays empty, which InvioDati reads as accepted.
                DesER = ""

                ' FreeFile supplies an unused file number that must be released with FileClose on
                ' both the normal and the error path, as done below.
                Dim NumFileInput As Integer = FreeFile()
                Try
                    Dim LineTot As String
                    Dim Campi() As String

                    FileOpen(NumFileInput, Application.StartupPath & "\SistemaTS\" & sProtocollo & ".csv", OpenMode.Input, OpenAccess.Default)

                    While Not EOF(NumFileInput)
                        LineTot = LineInput(NumFileInput).ToString
                        ' Fields are split on semicolons: column 0 is compared with CodFiscP,
                        ' column 9 is the error code and column 10 its description. A matching
                        ' line with fewer than 11 fields throws into the inner handler, while
                        ' non-matching short lines are harmless.
                        Campi = LineTot.Split(";")
                        ' Separators go before every match after the first. Matches with codes A
                        ' and B give CodER "A - B", and DesER "A: descA", two line breaks, then
                        ' "B: descB".
                        If CodER <> "" AndAlso Campi(0) = CodFiscP Then
                            CodER = CodER & " - "
                            DesER = DesER & vbNewLine & vbNewLine
                        End If
                        If Campi(0) = CodFiscP Then
                            CodER = CodER & Campi(9).ToString
                            DesER = DesER & Campi(9).ToString & ": " & Campi(10).ToString
                        End If
                    End While

                    FileClose(NumFileInput)

                Catch ey As Exception
                    ' The file is closed before reporting; CodER then holds the full exception
                    ' text and DesER its message.
                    FileClose(NumFileInput)

                    CodER = ey.ToString
                    DesER = ey.Message.ToString
                    MessageBox.Show(ey.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try
                '------------------------------------------------------------------------------------

            Else

                '------------------------------------------------------------------------------------
                'Esito negativo: esco con messaggio d'errore
                '------------------------------------------------------------------------------------
                Dim msgDialog As New Text.StringBuilder

                ' Only the first negative result is used; an empty array makes index 0 throw,
                ' which the generic handler catches.
                Dim datiOutputNEGATIVO() As WsDettaglioErrori.dettaglioEsitoNegativo
                datiOutputNEGATIVO = datiOutput.esitiNegativi

                ' DesER receives the whole dialog text, header lines included, while CodER gets
                ' just the code.
                CodER = datiOutputNEGATIVO(0).codice

                msgDialog.AppendLine("Il file CSV non è disponibile")
                msgDialog.AppendLine("==================================")
                msgDialog.AppendLine("CODICE: " & datiOutputNEGATIVO(0).codice)
                msgDialog.AppendLine("DESCRIZIONE: " & datiOutputNEGATIVO(0).descrizione)

                DesER = msgDialog.ToString

                MessageBox.Show(msgDialog.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        Catch ex As ServiceModel.EndpointNotFoundException
            ' EndpointNotFoundException derives from CommunicationException, so this handler must
            ' precede that one or it would never run.
            CodER = ex.ToString
            DesER = ex.Message.ToString
            'CATTURO ECCEZIONE SE SERVER DISATTIVATO 
            Dim msgDialog As New Text.StringBuilder

            msgDialog.AppendLine("Controllare la connessione internet")
            msgDialog.AppendLine("")
            msgDialog.AppendLine("ERRORE: " & ex.Message)
            If ex.InnerException IsNot Nothing Then
                msgDialog.AppendLine("INNER EXCEPTION: " & ex.InnerException.Message)
            End If

            MessageBox.Show(msgDialog.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As ServiceModel.CommunicationException
            ' Covers the remaining communication failures, storing the full exception text as
            ' CodER and its message as DesER.
            CodER = ex.ToString
            DesER = ex.Message.ToString
            Dim msgDialog As New Text.StringBuilder

            msgDialog.AppendLine("Errore di connessione")
            msgDialog.AppendLine("")
            msgDialog.AppendLine("ERRORE: " & ex.Message)
            If ex.InnerException IsNot Nothing Then
                msgDialog.AppendLine("INNER EXCEPTION: " & ex.InnerException.Message)
            End If

            MessageBox.Show(msgDialog.ToString, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ey As Exception
            CodER = ey.ToString
            DesER = ey.Message.ToString
            'ERRORE GENERICO
            MessageBox.Show(ey.Message, "Messaggio di errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' ws is still Nothing when the failure happened before the client was built, hence the
            ' check.
            If ws IsNot Nothing Then ws.Abort()
        End Try

    End Sub

    ''' <summary>
    ''' Records the operation with outcome ID EsitoID, and for operation "R" also records which
    ''' document the refund refers to. The untyped parameter hides the field of the same name. With
    ''' no exception handler here, database errors propagate to the caller.
    ''' </summary>
    Private Sub SalvaOperazione(ByVal EsitoID)
        Dim rtvIDDoc As Integer = 0
        Dim rtvTipoDoc As String = ""
        Dim tmpNumScontrino As String = Me.TextBox23.Text
        Dim rtvTipoIDDoc As String
        Dim NumFattura As Integer
        Dim NumRicevuta As Integer
        Dim NumScontrino As Integer
        Dim rtvID As Integer
        ' The "SI" or "NO" taken from CheckBox9 is stored in PagAnticipato.
        Dim chkSpare As String = "NO"

        'Verifico se in fase di invio ho impostato la spunta in Spare  
        If Me.CheckBox9.Checked = True Then chkSpare = "SI"

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'SQL per salvare le variabili a DB
        Dim sql As Object = "INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,"
        sql = sql & "TipoDocumento,IDDocumento,PagAnticipato,IDEsito,DataPagamento)"
        sql = sql & " VALUES "
        sql = sql & "(?,?,?,"
        sql = sql & "?,?,?,?,?)"

        Dim etyComm As New OleDbCommand(sql, objConnection)
        ' Positional binding in column order: TipoDiOperazione, DataOperazione, CodiceFiscale,
        ' TipoDocumento, IDDocumento, PagAnticipato, IDEsito, DataPagamento. Both dates are the
        ' first ten characters of the pickers' formatted values.
        etyComm.Parameters.AddWithValue("?", Operazione)
        etyComm.Parameters.AddWithValue("?", Me.DateTimePicker1.Value.ToString.Substring(0, 10))
        etyComm.Parameters.AddWithValue("?", Me.TextBox20.Text)
        etyComm.Parameters.AddWithValue("?", Me.TextBox2.Text)
        etyComm.Parameters.AddWithValue("?", Me.TextBox6.Text)
        etyComm.Parameters.AddWithValue("?", chkSpare)
        etyComm.Parameters.AddWithValue("?", EsitoID)
        etyComm.Parameters.AddWithValue("?", Me.DateTimePicker2.Value.ToString.Substring(0, 10))
        Dim etyDatAdp As OleDbDataAdapter = etyComm.ExecuteScalar

        '-----------------------------------------------------------------------------------
        ' Se l'operazione è un rimborso (R):
        ' recupero il documento di origine su SistemaTSGestione
        ' e cerco il documento di rimborso (fattura, ricevuta o scontrino)
        '-----------------------------------------------------------------------------------
        If Operazione = "R" Then

            'Devo recuperare l'IDDoc di SistemaTSGestione collegato all'IDDocumento
            'per formare la coppia origine-rimborso
            '------------------------------------------------------------------------------------
            sql = "SELECT IDDocumento FROM SistemaTSGestione WHERE TipoDocumento=? AND IDDocumento=?"
            ' The row inserted just above has the same TipoDocumento and IDDocumento, so it
            ' matches. The value read back is IDDocumento itself converted to Integer, which must
            ' therefore be numeric.
            Dim rtvIDDocSistTS As New OleDbCommand(sql, objConnection)
            rtvIDDocSistTS.Parameters.AddWithValue("?", Me.TextBox2.Text)
            rtvIDDocSistTS.Parameters.AddWithValue("?", Me.TextBox6.Text)
            Dim rtvReadIDDocSistTS As OleDbDataReader = rtvIDDocSistTS.ExecuteReader
            Dim rtvIDDocOrigine As Integer
            rtvReadIDDocSistTS.Read()
            rtvIDDocOrigine = rtvReadIDDocSistTS(0)
            rtvReadIDDocSistTS.Close()

            'Sono un rimborso quindi cerco il documento collegato.
            '------------------------------------------------------------------------------------
            NumFattura = PresenzaFattura(tmpNumScontrino)
            ' Lookups run in priority order fattura, ricevuta, scontrino, each only when the
            ' earlier ones returned 0, and all search by TextBox23. A number found both as a
            ' ricevuta and in StoricoListaVendite is recorded as RicevutaFiscale.
            If NumFattura <> 0 Then
                rtvTipoDoc = "Fattura"
                rtvIDDoc = NumFattura
            End If

            If NumFattura = 0 Then
                NumRicevuta = PresenzaRicevuta(tmpNumScontrino)
                If NumRicevuta <> 0 Then
                    rtvTipoDoc = "RicevutaFiscale"
                    rtvIDDoc = NumRicevuta
                End If
            End If

            If NumFattura = 0 And NumRicevuta = 0 Then
                NumScontrino = PresenzaScontrino(tmpNumScontrino)
                If NumScontrino <> 0 Then
                    rtvTipoDoc = "Scontrino"
                    rtvIDDoc = NumScontrino
                End If
            End If

            ' When nothing is found the refund is stored with type "Sconosciuto" and document ID
            ' 0.
            If NumFattura = 0 And NumRicevuta = 0 And NumScontrino = 0 Then
                rtvTipoDoc = "Sconosciuto"
                rtvIDDoc = 0
            End If

            '------------------------------------------------------------------------------------
            'Ora inserisco il rimborso in SistemaTSRimborso
            '------------------------------------------------------------------------------------
            sql = "INSERT INTO SistemaTSRimborso (IDDocInvio,IDDocRimborso,TipoDocRimborso,"
            sql = sql & "DataRimborso,NumCassaRimborso,NumDocRimborso,Piva)"
            sql = sql & " VALUES "
            sql = sql & "(?,?,?,"
            sql = sql & "?,?,?,?)"

            Dim rmbComm As New OleDbCommand(sql, objConnection)
            ' Positional binding: origin ID, found document ID and type, then TextBox12,
            ' TextBox14, TextBox13 and TextBox11 in the statement's column order.
            rmbComm.Parameters.AddWithValue("?", rtvIDDocOrigine)
            rmbComm.Parameters.AddWithValue("?", rtvIDDoc)
            rmbComm.Parameters.AddWithValue("?", rtvTipoDoc)
            rmbComm.Parameters.AddWithValue("?", Me.TextBox12.Text)
            rmbComm.Parameters.AddWithValue("?", Me.TextBox14.Text)
            rmbComm.Parameters.AddWithValue("?", Me.TextBox13.Text)
            rmbComm.Parameters.AddWithValue("?", Me.TextBox11.Text)
            Dim rmbDatAdp As OleDbDataAdapter = rmbComm.ExecuteScalar

        End If

        ' Reached only after every insert succeeds; an exception earlier skips both the close and
        ' the confirmation.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Invio Eseguito.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Returns CampoA1, converted to Integer, from a Table01 row whose CampoA2 equals the number
    ''' and whose CampoA1 is not empty, or 0 if there is none. A count query decides first, then a
    ''' second query reads the first matching row.
    ''' </summary>
    Function PresenzaFattura(ByVal NumScontrino As String) As Integer

        Dim objComm As OleDbCommand, sql As Object
        Dim Presenza As Integer = 0

        sql = "SELECT Count(*) FROM Table01 WHERE CampoA2=? And CampoA1<>''"

        objComm = New OleDbCommand(sql, objConnection)
        objComm.Parameters.AddWithValue("?", NumScontrino)

        ' Uses the shared connection, which must already be open; SalvaOperazione opens it before
        ' calling.
        Dim objRead As OleDbDataReader = objComm.ExecuteReader()

        objRead.Read()

        Dim TotV As Integer = 0

        If objRead(0) > 0 Then

            ' The count reader is closed before the second command because the connection serves
            ' only one open reader at a time.
            objRead.Close()

            sql = "SELECT CampoA1 FROM Table01 WHERE CampoA2=? And CampoA1<>''"

            Dim objComm2 As New OleDbCommand(sql, objConnection)
            objComm2.Parameters.AddWithValue("?", NumScontrino)

            Dim objRead2 As OleDbDataReader = objComm2.ExecuteReader()

            objRead2.Read()

            ' A non-numeric CampoA1 makes this conversion throw, and the exception goes to the
            ' caller.
            Presenza = objRead2(0)

            objRead2.Close()

            Return Presenza

        Else

            objRead.Close()

            Return 0

        End If

    End Function

    ''' <summary>
    ''' Same two-step lookup as PresenzaFattura, but matching CampoA8 and returning CampoA7.
    ''' </summary>
    Function PresenzaRicevuta(ByVal NumScontrino As String) As Integer

        Dim objComm As OleDbCommand, sql As Object
        Dim Presenza As Integer = 0

        sql = "SELECT Count(*) FROM Table01 WHERE CampoA8=? And CampoA7<>''"

        objComm = New OleDbCommand(sql, objConnection)
        objComm.Parameters.AddWithValue("?", NumScontrino)

        Dim objRead As OleDbDataReader = objComm.ExecuteReader()

        objRead.Read()

        Dim TotV As Integer = 0

        If objRead(0) > 0 Then

            objRead.Close()

            sql = "SELECT CampoA7 FROM Table01 WHERE CampoA8=? And CampoA7<>''"

            Dim objComm2 As New OleDbCommand(sql, objConnection)
            objComm2.Parameters.AddWithValue("?", NumScontrino)

            Dim objRead2 As OleDbDataReader = objComm2.ExecuteReader()

            objRead2.Read()

            Presenza = objRead2(0)

            objRead2.Close()

            Return Presenza

        Else

            objRead.Close()

            Return 0

        End If

    End Function

    ''' <summary>
    ''' Same two-step pattern against StoricoListaVendite: counts sales with this NumScontrino and
    ''' returns the ID of the first one read, or 0.
    ''' </summary>
    Function PresenzaScontrino(ByVal NumScontrino As String) As Integer

        Dim objComm As OleDbCommand, sql As Object
        Dim Presenza As Integer = 0

        sql = "SELECT Count(*) FROM StoricoListaVendite WHERE NumScontrino=?"

        objComm = New OleDbCommand(sql, objConnection)
        objComm.Parameters.AddWithValue("?", NumScontrino)

        Dim objRead As OleDbDataReader = objComm.ExecuteReader()

        objRead.Read()

        Dim TotV As Integer = 0

        ' Unlike the Table01 lookups, no non-empty condition is applied, so any row with this
        ' number counts.
        If objRead(0) > 0 Then

            objRead.Close()

            sql = "SELECT ID FROM StoricoListaVendite WHERE NumScontrino=?"

            Dim objComm2 As New OleDbCommand(sql, objConnection)
            objComm2.Parameters.AddWithValue("?", NumScontrino)

            Dim objRead2 As OleDbDataReader = objComm2.ExecuteReader()

            objRead2.Read()

            Presenza = objRead2(0)

            objRead2.Close()

            Return Presenza

        Else

            objRead.Close()

            Return 0

        End If

    End Function

End Class
