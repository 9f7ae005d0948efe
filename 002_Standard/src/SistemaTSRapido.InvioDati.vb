' Saves a sale's lines to the local OleDb history, sends the sale's XML as a zipped attachment to
' the WsScontrino730 web service, and records the outcome, the operation and any refund link.
' InvioDati writes TestoXML to a file, validates and zips it, posts it with basic authentication,
' then stores the returned receipt in SistemaTSEsito and returns that row's first column, or 0 on
' any failure. SalvaVendita assigns the form-level NewIDL as the next list ID, and SalvaOperazione
' looks it up again by receipt number, date and register. The three Presenza functions find the
' original document a refund points to, and they expect objConnection to be open already.
Imports Standard.WsScontrino730

Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

    'Variabili Web Service
    Dim UsernameP As String
    ''' <summary>
    ''' The credentials and PIN are read only by InvioDati, which sends them as basic-authentication
    ''' data and as the encrypted PIN in the request.
    ''' </summary>
    Dim PasswordP As String
    Dim PinCodeP As String
    'Variabili Autorizzazione WebService
    Dim CodER As String
    ''' <summary>
    ''' CodER and DesER are read by InvioDati after RecuperaDettaglioErrore runs; on the manual-zip
    ''' path it sets them itself. An empty CodER makes the stored description "Invio Dati Accolto".
    ''' </summary>
    Dim DesER As String
    'Variabili locali
    Dim EsitoID As Integer
    ''' <summary>
    ''' Holds the protocol from the last successful send, unescaped; UnZipSystem uses it to build
    ''' the name of the .cvs file it deletes before extracting.
    ''' </summary>
    Dim sProtocollo As String
    ''' <summary>
    ''' Read twice in InvioDati: above 5 it uses ZipSystem and RecuperaDettaglioErrore, at 5 or
    ''' below it falls back to a manual zip and a fixed error code.
    ''' </summary>
    Dim OSVersion As Integer

    Private Sub SalvaVendita()
        'Scorre tutta la lista della vendita ed inserisce ciò che serve nella tabella dello storico
        Dim LeggiQuestoCliente As OleDb.OleDbCommand
        Dim CeprotocolloSTL As OleDb.OleDbCommand
        Dim CodCHmerce As String = ""
        Dim ReadAllCliente As OleDb.OleDbDataReader
        Dim LeggiTuttiEventistorici As OleDb.OleDbDataReader
        Dim PosizioneContrib As Integer
        Dim IVAmerce As String = ""
        PosizioneContrib = 0
        Dim wStoricoL As Object
        Dim Querystring As String = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Counting first means that reading ID below never hits an empty reader. An unknown fiscal
        ' code in TextBox20 leaves PosizioneContrib at 0, which is then stored as IDCliente.
        Querystring = "SELECT count(*) FROM Anagrafica WHERE CodiceFiscale='" & TextBox20.Text.Replace("'", "''") & "'"
        LeggiQuestoCliente = New OleDb.OleDbCommand(Querystring, objConnection)
        ReadAllCliente = LeggiQuestoCliente.ExecuteReader()
        ReadAllCliente.Read()
        wStoricoL = ReadAllCliente(0)
        ReadAllCliente.Close()
        If wStoricoL > 0 Then
            Querystring = "SELECT ID FROM Anagrafica WHERE CodiceFiscale='" & TextBox20.Text.Replace("'", "''") & "'"
            Dim LeggiQuestoCliente2 As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim ReadAllCliente2 As OleDb.OleDbDataReader = LeggiQuestoCliente2.ExecuteReader()
            ReadAllCliente2.Read()
            PosizioneContrib = ReadAllCliente2(0)
            ReadAllCliente2.Close()
        Else
            PosizioneContrib = 0
        End If
        Querystring = "SELECT count(*) FROM StoricoListaVendite"
        CeprotocolloSTL = New OleDb.OleDbCommand(Querystring, objConnection)
        LeggiTuttiEventistorici = CeprotocolloSTL.ExecuteReader()
        LeggiTuttiEventistorici.Read()
        Dim wStorico As Object = LeggiTuttiEventistorici(0)
        LeggiTuttiEventistorici.Close()
        ' On an empty history NewIDL keeps the value it already had, since nothing here assigns
        ' it. Otherwise it is the highest IDLista plus one; with a maximum of 41, every row of
        ' this sale gets 42.
        If wStorico > 0 Then
            Querystring = "SELECT max(IDLista) FROM StoricoListaVendite"
            Dim LeggiTuttiEventistorici2 As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim ReadAllStorico2 As OleDb.OleDbDataReader = LeggiTuttiEventistorici2.ExecuteReader()
            ReadAllStorico2.Read()
            NewIDL = ReadAllStorico2(0) + 1
            ReadAllStorico2.Close()
        End If

        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            ' Each row's goods ID is in grid column 5. A row with no goods, or whose goods have no
            ' Materiale row, is saved with code 00000 and VAT 0.
            CodCHmerce = "00000"
            IVAmerce = "0"
            ' This compares strings, not numbers: an empty cell or "0" fails the test and keeps
            ' the 00000 defaults, while "12" passes because "1" sorts after "0".
            If ("" & DataGridView2.Item(5, i).Value) > "0" Then
                Querystring = "SELECT CodInterno,IVAconsigliata FROM Materiale WHERE Merce=?"
                Dim LeggiCH As New OleDb.OleDbCommand(Querystring, objConnection)
                LeggiCH.Parameters.AddWithValue("?", "" & DataGridView2.Item(5, i).Value)
                Dim ReadCH As OleDb.OleDbDataReader = LeggiCH.ExecuteReader()
                If ReadCH.Read() Then
                    CodCHmerce = ReadCH(0)
                    IVAmerce = ReadCH(1)
                End If
                ReadCH.Close()
            End If
            Querystring = "INSERT INTO StoricoListaVendite (IDLista,IDMerce,Descrizione,"
            Querystring = Querystring & "Qta,PrezzoUnitario,CodiceInterno,"
            Querystring = Querystring & "CH,IVA,DataLista,ModPag,"
            Querystring = Querystring & "NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES "
            ' Descrizione, PrezzoUnitario, TipoSpesa and the text boxes are inlined with quotes
            ' doubled. IDMerce and Qta stay as ? placeholders, filled from grid columns 5 and 2.
            Querystring = Querystring & "(" & NewIDL & ",?,'" & DataGridView2.Item(1, i).Value.ToString.Replace("'", "''") & "',"
            Querystring = Querystring & "?,'" & ("" & DataGridView2.Item(3, i).Value).Replace("'", "''") & "','" & CodCHmerce.Replace("'", "''") & "',"
            ' CH is always 'S' and ModPag always 'Contanti'. DataLista is the first 10 characters
            ' of the picker's date text, so its format follows the machine's culture.
            Querystring = Querystring & "'S','" & IVAmerce & "','" & Me.DateTimePicker1.Value.Date.ToString.Substring(0, 10) & "','Contanti',"
            Querystring = Querystring & "'" & TextBox23.Text.Replace("'", "''") & "'," & PosizioneContrib & ",'" & TextBox20.Text.Replace("'", "''") & "','" & ("" & DataGridView2.Item(4, i).Value).Replace("'", "''") & "','" & TextBox21.Text.Replace("'", "''") & "')"
            Dim InsdalWebStorico As New OleDb.OleDbCommand(Querystring, objConnection)
            ' OleDb binds ? markers by position, not by name, so these two AddWithValue calls must
            ' stay in the order IDMerce, then Qta, as in the SQL.
            InsdalWebStorico.Parameters.AddWithValue("?", "" & DataGridView2.Item(5, i).Value)
            InsdalWebStorico.Parameters.AddWithValue("?", DataGridView2.Item(2, i).Value)
            Dim EsegueInsdalWebStorico As OleDb.OleDbDataAdapter = InsdalWebStorico.ExecuteScalar
        Next
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub SalvaOperazione(ByVal EsitoID)
        Dim CercaFattura As Integer
        Dim CercaRicevuta As Integer
        Dim CercaScontrino As Integer
        Dim InTipoRimborso As String = ""
        Dim DocumentoIndividuato As Integer = 0
        ' Quotes are doubled because the Presenza functions paste this number straight into their
        ' SQL. The refund insert below binds the raw TextBox11 text as a parameter instead.
        Dim InNumScontrino As String = TextBox11.Text.Replace("'", "''")
        Dim Aperto As String = "NO"
        Dim Querystring
        If CheckBox1.Checked = True Then
            Aperto = "SI"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            ' The Access date literal between # signs is built as month/day/year, so it doesn't
            ' depend on the culture used when the row was saved.
            Dim strData As String = Me.DateTimePicker1.Value.Month & "/" & Me.DateTimePicker1.Value.Day & "/" & Me.DateTimePicker1.Value.Year
            Dim Query = "SELECT IDLista FROM StoricoListaVendite WHERE NumScontrino='" & TextBox23.Text.Replace("'", "''") & "' AND DataLista=#" & strData & "# AND NumeroCassa='" & TextBox21.Text.Replace("'", "''") & "' "
            Dim LeggiNewIDL As New OleDb.OleDbCommand(Query, objConnection)
            Dim LeggiTuttiNewIDL As OleDb.OleDbDataReader = LeggiNewIDL.ExecuteReader()
            ' If no history row matches, reading column 0 throws; the outer Catch then sets NewIDL
            ' to 0, so the operation is still saved, linked to document 0.
            Try
                LeggiTuttiNewIDL.Read()
                NewIDL = LeggiTuttiNewIDL(0)
            Finally
                LeggiTuttiNewIDL.Close()
            End Try
        Catch ex As Exception
            NewIDL = 0
        End Try

        'Salva l'operazione nella tabella Sistema TS
        Querystring = "INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,TipoDocumento,IDDocumento,PagAnticipato,IDEsito,DataPagamento)"
        Querystring = Querystring & " VALUES "
        ' Aperto is "SI" only when CheckBox1 is ticked. DataOperazione and DataPagamento come from
        ' DateTimePicker1 and DateTimePicker3, each cut to its first 10 characters.
        Querystring = Querystring & "('" & Operazione & "','" & Me.DateTimePicker1.Value.ToString.Substring(0, 10) & "','" & TextBox20.Text.Replace("'", "''") & "','Scontrino'," & NewIDL & ",'" & Aperto & "'," & EsitoID & ",'" & Me.DateTimePicker3.Value.ToString.Substring(0, 10) & "')"
        Dim InsdalWeb450 As New OleDb.OleDbCommand(Querystring, objConnection)
        Dim EsegueInsdalWeb450 As OleDb.OleDbDataAdapter = InsdalWeb450.ExecuteScalar

        ' Only operation "R" also writes a SistemaTSRimborso row, which links the operation just
        ' saved to the document found for the receipt number in TextBox11.
        If Operazione = "R" Then
            ' This reads back the IDDocumento just inserted, so IDDocumentoNuovo equals NewIDL. If
            ' no row matched, Read returns False and reading column 0 throws out of the method.
            Querystring = "SELECT IDDocumento FROM SistemaTSGestione WHERE TipoDocumento='Scontrino' AND IDDocumento=" & NewIDL
            Dim LeggiNewIDL As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim LeggiTuttiNewIDL As OleDb.OleDbDataReader = LeggiNewIDL.ExecuteReader()
            LeggiTuttiNewIDL.Read()
            Dim IDDocumentoNuovo As Integer
            IDDocumentoNuovo = LeggiTuttiNewIDL(0)
            LeggiTuttiNewIDL.Close()
            ' The search order is invoice, then receipt, then till receipt, and the first nonzero
            ' result wins. The unsearched counters keep their default 0, so the later tests still
            ' hold. If all three return 0, the type is "Sconosciuto" and the document ID is 0.
            CercaFattura = PresenzaFattura(InNumScontrino)
            If CercaFattura <> 0 Then
                InTipoRimborso = "Fattura"
                DocumentoIndividuato = CercaFattura
            End If
            If CercaFattura = 0 Then
                CercaRicevuta = PresenzaRicevuta(InNumScontrino)
                If CercaRicevuta <> 0 Then
                    InTipoRimborso = "RicevutaFiscale"
                    DocumentoIndividuato = CercaRicevuta
                End If
            End If
            If CercaFattura = 0 And CercaRicevuta = 0 Then
                CercaScontrino = PresenzaScontrino(InNumScontrino)
                If CercaScontrino <> 0 Then
                    InTipoRimborso = "Scontrino"
                    DocumentoIndividuato = CercaScontrino
                End If
            End If
            If CercaFattura = 0 And CercaRicevuta = 0 And CercaScontrino = 0 Then
                InTipoRimborso = "Sconosciuto"
                DocumentoIndividuato = 0
            End If
            Querystring = "INSERT INTO SistemaTSRimborso (IDDocInvio,IDDocRimborso,TipoDocRimborso,"
            Querystring = Querystring & "DataRimborso,NumCassaRimborso,NumDocRimborso,Piva)"
            Querystring = Querystring & " VALUES "
            Querystring = Querystring & "(" & IDDocumentoNuovo & "," & DocumentoIndividuato & ",'" & InTipoRimborso & "',"
            ' DataRimborso comes from DateTimePicker2, NumCassaRimborso from TextBox9 and Piva
            ' from TextBox13. The single ? is NumDocRimborso, bound from TextBox11 below.
            Querystring = Querystring & "'" & Me.DateTimePicker2.Value.Date.ToString.Substring(0, 10) & "','" & TextBox9.Text.Replace("'", "''") & "',?,'" & TextBox13.Text.Replace("'", "''") & "')"
            Dim InsdalWebGestione As New OleDb.OleDbCommand(Querystring, objConnection)
            InsdalWebGestione.Parameters.AddWithValue("?", TextBox11.Text)
            Dim EsegueInsdalWebGestione As OleDb.OleDbDataAdapter = InsdalWebGestione.ExecuteScalar
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the CampoA1 value of the first Table01 row whose CampoA2 equals the number and whose
    ''' CampoA1 is not empty, converted to Integer, or 0 when none matches. A stored value of 0
    ''' reads the same as no match. The count is taken first so that the second reader always has a
    ''' row.
    ''' </summary>
    Public Function PresenzaFattura(ByVal NumScontrino As String) As Integer
        Dim BensearchAPI As OleDb.OleDbCommand
        Dim conto As OleDb.OleDbDataReader
        Dim Querystring As Object
        Querystring = "SELECT Count(*) FROM Table01 WHERE CampoA2='" & NumScontrino & "' And CampoA1<>''"
        BensearchAPI = New OleDb.OleDbCommand(Querystring, objConnection)
        conto = BensearchAPI.ExecuteReader()
        conto.Read()
        If conto(0) > 0 Then
            conto.Close()
            Querystring = "SELECT CampoA1 FROM Table01 WHERE CampoA2='" & NumScontrino & "' And CampoA1<>''"
            Dim BensearchAPI2 As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim conto2 As OleDb.OleDbDataReader = BensearchAPI2.ExecuteReader()
            conto2.Read()
            Dim CodProtInv As Integer
            CodProtInv = conto2(0)
            conto2.Close()
            Return CodProtInv
        Else
            conto.Close()
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same two-step lookup as PresenzaFattura but on the CampoA8/CampoA7 pair: it matches on
    ''' CampoA8 and returns CampoA7 as an Integer, or 0 when no row has a non-empty CampoA7.
    ''' </summary>
    Public Function PresenzaRicevuta(ByVal NumScontrino As String) As Integer
        Dim BensearchAPI As OleDb.OleDbCommand
        Dim conto As OleDb.OleDbDataReader
        Dim Querystring As Object
        Querystring = "SELECT Count(*) FROM Table01 WHERE CampoA8='" & NumScontrino & "' And CampoA7<>''"
        BensearchAPI = New OleDb.OleDbCommand(Querystring, objConnection)
        conto = BensearchAPI.ExecuteReader()
        conto.Read()
        If conto(0) > 0 Then
            conto.Close()
            Querystring = "SELECT CampoA7 FROM Table01 WHERE CampoA8='" & NumScontrino & "' And CampoA7<>''"
            Dim BensearchAPI2 As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim conto2 As OleDb.OleDbDataReader = BensearchAPI2.ExecuteReader()
            conto2.Read()
            Dim CodProtInv As Integer
            CodProtInv = conto2(0)
            conto2.Close()
            Return CodProtInv
        Else
            conto.Close()
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the ID of the first StoricoListaVendite row with this receipt number, or 0. Every
    ''' line of a sale shares the number, so several rows can match and only the first one read
    ''' counts.
    ''' </summary>
    Public Function PresenzaScontrino(ByVal NumScontrino As String) As Integer
        Dim ContoSCO As OleDb.OleDbCommand
        Dim ReadContoSCO As OleDb.OleDbDataReader
        Dim Querystring As Object
        Querystring = "SELECT Count(*) FROM StoricoListaVendite WHERE NumScontrino='" & NumScontrino & "'"
        ContoSCO = New OleDb.OleDbCommand(Querystring, objConnection)
        ReadContoSCO = ContoSCO.ExecuteReader()
        ReadContoSCO.Read()
        If ReadContoSCO(0) > 0 Then
            ReadContoSCO.Close()
            Querystring = "SELECT ID FROM StoricoListaVendite WHERE NumScontrino='" & NumScontrino & "'"
            Dim BensearchAPI2 As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim conto2 As OleDb.OleDbDataReader = BensearchAPI2.ExecuteReader()
            conto2.Read()
            Dim CodProtInv As Integer
            CodProtInv = conto2(0)
            conto2.Close()
            Return CodProtInv
        Else
            ReadContoSCO.Close()
            Return 0
        End If
    End Function

    ''' <summary>
    ''' ZipFile.CreateFromDirectory throws when the target archive already exists, hence the delete
    ''' before it. The archive holds everything in SistemaSTzip, and the XML always goes in under
    ''' the fixed name file.xml, replacing the previous copy.
    ''' </summary>
    Private Sub ZipSystem(ByVal FileXML As String)
        If Not IO.Directory.Exists(Application.StartupPath & "\SistemaSTzip\") Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaSTzip\")
        End If
        If IO.File.Exists(Application.StartupPath & "\SistemaSTzip\file.xml") Then
            IO.File.Delete(Application.StartupPath & "\SistemaSTzip\file.xml")
        End If
        IO.File.Copy(FileXML, Application.StartupPath & "\SistemaSTzip\file.xml")
        Dim UnZippedDir As String = Application.StartupPath & "\SistemaSTzip\"
        Dim ZippedObject As String = Application.StartupPath & "\SistemaTS\scontrinoXML.zip"
        If IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
            IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
        End If
        System.IO.Compression.ZipFile.CreateFromDirectory(UnZippedDir, ZippedObject)
    End Sub

    ''' <summary>
    ''' ExtractToDirectory throws if an entry would overwrite an existing file, so the .cvs named
    ''' after sProtocollo is removed first. Any other name in the archive that already exists in
    ''' SistemaTS still makes it fail.
    ''' </summary>
    Private Sub UnZipSystem(ByVal FileXML As String)
        Dim ZippedDir As String
        Dim UnZippedObject As String = FileXML
        ZippedDir = Application.StartupPath & "\SistemaTS\"
        If IO.File.Exists(Application.StartupPath & "\SistemaTS\" & sProtocollo & ".cvs") Then
            IO.File.Delete(Application.StartupPath & "\SistemaTS\" & sProtocollo & ".cvs")
        End If
        System.IO.Compression.ZipFile.ExtractToDirectory(UnZippedObject, ZippedDir)
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object. The result is the first column of the
    ''' saved SistemaTSEsito row, or 0 on validation failure, user cancellation or any exception.
    ''' </summary>
    Public Function InvioDati()
        Dim intIDerr As Integer = 0
        Dim Proprietario As New proprietario
        Dim RicevutaInvio As New ricevutaInvio
        ' The endpoint address comes from Principale.EndPointInvio. The Finally block aborts this
        ' client on every exit path, including the early Return 0 statements.
        Dim objws As New InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", Principale.EndPointInvio)
        Dim testObj As New inviaFileMtomRequest

        'variabili locali
        Dim objectResponse As New inviaFileMtomResponse
        Dim Querystring
        Try
            'carica parametri autenticazione
            Proprietario.cfProprietario = CodFiscP
            Proprietario.codiceAsl = CodASL
            Proprietario.codiceRegione = CodRegione
            Proprietario.codiceSSA = CodSSA

            'carica dati utente
            testObj.datiProprietario = Proprietario
            testObj.nomeFileAllegato = "scontrinoXML.zip"
            testObj.opzionale1 = ""
            testObj.opzionale2 = ""
            testObj.opzionale3 = ""

            'scrivi informazioni su file XML allegato
            Dim Sfile As String = Application.StartupPath & "\SistemaTS\" & (TextBox20.Text & "_" & Operazione & "_" & TextBox23.Text & "_" & TextBox21.Text & "_" & Me.DateTimePicker1.Value.ToString.Substring(0, 10) & ".xml").Replace("/", "-")
            If IO.File.Exists(Sfile) Then
                IO.File.Delete(Sfile)
            End If
            ' The old file was just deleted, so AppendAllText leaves the file holding only
            ' TestoXML.
            IO.File.AppendAllText(Sfile, TestoXML)

            'Creare un file zip del file xml
            'ValidazioneXMLinvio
            If ValidateXML(Sfile) = False Then
                ' Nothing is sent or stored when validation fails; the caller simply gets 0.
                Return 0
            End If
            If OSVersion > 5 Then
                ZipSystem(Sfile)
            Else
                'Compressione manuale forzata se win XP
                If Not IO.Directory.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\") Then
                    IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\CompressionTemp\")
                End If
                If IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml") Then
                    IO.File.Delete(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml")
                End If
                If IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip") Then
                    IO.File.Delete(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip")
                End If
                IO.File.Copy(Sfile, Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml")
                MsgBox("Ora si aprirà una cartella." & vbCrLf & vbCrLf & "Comprimere MANUALMENTE in formato Zip il file ScontrinoTemp.xml presente nella cartella" & vbCrLf & vbCrLf & "(da 'ScontrinoTemp.xml' generare 'ScontrinoTemp.zip').", vbInformation, "Windows XP non supportato.")
                'Creazione dello Zip
                For i As Integer = 0 To 5
                    Process.Start(Application.StartupPath & "\SistemaTS\CompressionTemp\")
                    If MsgBox("Cliccare OK SOLO dopo aver ultimato MANUALMENTE la compressione.", vbOKCancel, "Windows XP non supportato.") = vbCancel Then
                        MsgBox("Operazione interrotta dall'utente", vbInformation)
                        Return 0
                    Else
                        If IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip") Then
                            If IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
                                IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
                            End If
                            ' The manually made ScontrinoTemp.zip is copied to the same
                            ' SistemaTS\scontrinoXML.zip path that ZipSystem writes, so the code
                            ' below reads one fixed file on both paths.
                            IO.File.Copy(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip", Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
                            Exit For
                        Else
                            If MsgBox("Attenzione! Non è presente il file ScontrinoTemp.zip" & vbCrLf & "Riprovare?", vbYesNo) = vbNo Then
                                MsgBox("Operazione interrotta dall'utente", vbInformation)
                                Return 0
                            End If
                            i = 0
                        End If
                    End If
                Next
            End If
            testObj.documento = IO.File.ReadAllBytes(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
            ' The attachment is sent as raw bytes of the zip, matching nomeFileAllegato set above.
            testObj.pincodeInvianteCifrato = CifraPinCode(PinCodeP)

            'invia richiesta
            objws.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
            objws.ClientCredentials.UserName.UserName = UsernameP
            objws.ClientCredentials.UserName.Password = PasswordP
            ' This callback is set on the process-wide ServicePointManager, so it applies to every
            ' HTTPS connection the program makes from now on, not only this client.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf Validation_CallBack
            objectResponse = objws.inviaFileMtom(testObj)
            RicevutaInvio = objectResponse.return
            MsgBox("ESITO:" & RicevutaInvio.codiceEsito & " " & RicevutaInvio.descrizioneEsito _
                   & " IDERR. " & RicevutaInvio.idErrore & vbCrLf & "DATA ACC. " & RicevutaInvio.dataAccoglienza & " PROT." & RicevutaInvio.protocollo & " " & RicevutaInvio.nomeFileAllegato, vbInformation)
            ' These copies have quotes doubled for the INSERT below. sProtocollo keeps the raw
            ' protocol for file names.
            Dim EsitoCod As String = RicevutaInvio.codiceEsito.ToString.Replace("'", "''")
            Dim EsitoDesc As String = RicevutaInvio.descrizioneEsito.ToString.Replace("'", "''")
            Dim ErrID As String = RicevutaInvio.idErrore.ToString.Replace("'", "''")
            Dim DataAcc As String = RicevutaInvio.dataAccoglienza.ToString.Replace("'", "''")
            Dim Protocollo As String = RicevutaInvio.protocollo.ToString.Replace("'", "''")
            Dim NomeFilAlleg As String = RicevutaInvio.nomeFileAllegato.ToString.Replace("'", "''")
            sProtocollo = RicevutaInvio.protocollo
            Button4.Visible = True
            If OSVersion > 5 Then
                RecuperaDettaglioErrore(sProtocollo)
            Else
                CodER = "XP non supportato"
                DesER = ""
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'salvataggio esito
            If CodER = "" Then
                EsitoDesc = "Invio Dati Accolto"
            End If
            Querystring = "INSERT INTO SistemaTSEsito (Protocollo,Descrizione,DataEsito,"
            Querystring = Querystring & "CodiceEsito,CodiceErrore,FileAllegato,CodER,DesER)"
            Querystring = Querystring & " VALUES "
            ' DataAcc goes into an Access # literal as the service returned it, so its format must
            ' be one Access can read as a date.
            Querystring = Querystring & " ('" & Protocollo & "','" & EsitoDesc & "',#" & DataAcc & "#,"
            Querystring = Querystring & "'" & EsitoCod & "','" & ErrID & "','" & NomeFilAlleg & "','" & CodER.Replace("'", "''") & "','" & DesER.Replace("'", "''") & "')"
            Dim InsdalWeb55 As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim EsegueInsdalWeb55 As OleDb.OleDbDataAdapter = InsdalWeb55.ExecuteScalar
            ' The row is found again by protocol, and column 0 of SELECT * is returned. If an
            ' earlier row has the same protocol, the first one read is used.
            Querystring = "SELECT * FROM SistemaTSEsito WHERE Protocollo='" & Protocollo & "'"
            Dim LeggiEsito3 As New OleDb.OleDbCommand(Querystring, objConnection)
            Dim LeggiTuttiEsito3 As OleDb.OleDbDataReader = LeggiEsito3.ExecuteReader()
            LeggiTuttiEsito3.Read()
            intIDerr = LeggiTuttiEsito3(0)
            LeggiTuttiEsito3.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Return intIDerr
        Catch exception As Exception
            MsgBox(exception.Message.ToString(), vbCritical)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Return 0
        Finally
            objws.Abort()
        End Try

    End Function



    ''' <summary>
    ''' A server certificate is accepted only when the TLS check reported no policy errors at all.
    ''' </summary>
    Private Function Validation_CallBack(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class
