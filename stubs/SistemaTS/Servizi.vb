' Stand-in for the Sistema TS web services: the three operations, their checks and the archive.
' Every upload that passes the checks of the request gets a protocol number and a folder
' <archive>\<protocol>\ holding the zip received, the outcome (invio.txt) and the error details
' of its documents (<protocol>.csv, fields: 0 owner's fiscal code ... 9 error code, 10 description).
' The details and the PDF receipt are answered from that folder.

Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Linq
Imports System.Text
Imports System.Xml

''' <summary>
''' Each upload is checked and its error details and outcome are written while the sender waits for
''' the answer, so the details and the PDF receipt can be asked for at once; the real services
''' accept the file first and make its outcome available only after processing it later.
''' </summary>
Module Servizi

    Const NsInvio As String = "http://ejb.invioTelematicoSS730p.sanita.finanze.it/"
    Const NsDettaglio As String = "http://dettaglioerrori730.sanita.finanze.it/"
    Const NsPdf As String = "http://ricevutapdf730.sanita.finanze.it/"
    ReadOnly Blocco As New Object

    Private Function Testo(ByVal padre As XmlNode, ByVal percorso As String) As String
        Dim nodo As XmlNode = padre
        For Each nome As String In percorso.Split("/"c)
            nodo = nodo.SelectSingleNode("*[local-name()='" & nome & "']")
            If nodo Is Nothing Then Return ""
        Next
        Return nodo.InnerText.Trim
    End Function

    Private Function Base64Valido(ByVal valore As String) As Boolean
        If valore = "" Then Return False
        Try
            Convert.FromBase64String(valore)
            Return True
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ' The text that the program encrypted with SanitelCF.cer (RSA, PKCS#1 v1.5, base64), decrypted with
    ' the stand-in's private key; "" when it is missing or was not encrypted with that key.
    Public Function Decifra(ByVal valore As String) As String
        If Not Base64Valido(valore) OrElse Programma.Sanitel Is Nothing Then Return ""
        Try
            Return Encoding.ASCII.GetString(Programma.Sanitel.Decrypt(Convert.FromBase64String(valore), False))
        Catch ex As Security.Cryptography.CryptographicException
            Return ""
        End Try
    End Function

    Private Function DataValida(ByVal valore As String) As Boolean
        Dim d As Date
        Return Date.TryParseExact(valore, New String() {"yyyy-MM-dd", "yyyy-M-d"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function

    Private Function CartellaProtocollo(ByVal protocollo As String) As String
        If protocollo = "" OrElse Not protocollo.All(AddressOf Char.IsDigit) Then Return ""
        Dim c As String = Path.Combine(Programma.Cartella, protocollo)
        Return If(File.Exists(Path.Combine(c, "invio.txt")), c, "")
    End Function

    ' ---------------------------------------------------------------- InvioTelematicoSS730pMtom
    Public Sub InviaFile(ByVal richiesta As XmlElement, ByVal r As Risposta)
        Dim nomeFile As String = Testo(richiesta, "nomeFileAllegato")
        Dim cf As String = Testo(richiesta, "datiProprietario/cfProprietario").ToUpper
        Dim regione As String = Testo(richiesta, "datiProprietario/codiceRegione")
        Dim asl As String = Testo(richiesta, "datiProprietario/codiceAsl")
        Dim ssa As String = Testo(richiesta, "datiProprietario/codiceSSA")
        Dim documento As Byte() = Nothing
        Dim xml As XmlDocument = Nothing
        Dim idErrore As String = ""
        Dim descrizione As String = ""

        ' Any value that decrypts with the key is taken as the PIN, whatever it says; the real
        ' services reject a PIN that does not belong to the authenticated sender.
        If Decifra(Testo(richiesta, "pincodeInvianteCifrato")) = "" Then
            idErrore = "E01" : descrizione = "pincodeInvianteCifrato mancante o non cifrato con SanitelCF"
        ElseIf Not (cf.Length = 16 OrElse (cf.Length = 11 AndAlso cf.All(AddressOf Char.IsDigit))) OrElse Not cf.All(AddressOf Char.IsLetterOrDigit) Then
            idErrore = "E02" : descrizione = "datiProprietario: cfProprietario mancante o non valido"
        ElseIf regione = "" OrElse asl = "" OrElse ssa = "" Then
            idErrore = "E02" : descrizione = "datiProprietario: codiceRegione, codiceAsl e codiceSSA sono obbligatori"
        ElseIf Not nomeFile.ToLower.EndsWith(".zip") OrElse nomeFile.IndexOfAny(Path.GetInvalidFileNameChars) >= 0 Then
            idErrore = "E03" : descrizione = "nomeFileAllegato mancante o non .zip"
        ElseIf Not Base64Valido(Testo(richiesta, "documento")) Then
            idErrore = "E03" : descrizione = "documento mancante"
        Else
            documento = Convert.FromBase64String(Testo(richiesta, "documento"))
            Try
                Using za As New ZipArchive(New MemoryStream(documento))
                    Dim voci = za.Entries.Where(Function(v) v.FullName.ToLower.EndsWith(".xml")).ToList
                    If voci.Count <> 1 Then Throw New InvalidDataException("lo zip deve contenere un solo file XML")
                    xml = New XmlDocument
                    Using s As Stream = voci(0).Open()
                        xml.Load(s)
                    End Using
                End Using
                ' Only the root name, the owner block, at least one documentoSpesa and the
                ' per-document fields below are checked; the real services validate the whole file
                ' against their XML schema and reject it on any mismatch.
                If xml.DocumentElement.LocalName <> "precompilata" Then Throw New InvalidDataException("elemento radice diverso da precompilata")
                Dim p As XmlNode = xml.DocumentElement.SelectSingleNode("*[local-name()='proprietario']")
                If p Is Nothing OrElse Decifra(Testo(p, "cfProprietario")).ToUpper <> cf Then Throw New InvalidDataException("proprietario o cfProprietario (cifrato) mancante o diverso da datiProprietario nel file")
                If Testo(p, "codiceRegione") <> regione OrElse Testo(p, "codiceAsl") <> asl OrElse Testo(p, "codiceSSA") <> ssa Then
                    Throw New InvalidDataException("proprietario del file diverso da datiProprietario")
                End If
                If xml.DocumentElement.SelectNodes("*[local-name()='documentoSpesa']").Count = 0 Then Throw New InvalidDataException("nessun documentoSpesa")
            Catch ex As Exception When TypeOf ex Is InvalidDataException OrElse TypeOf ex Is XmlException
                idErrore = "E04" : descrizione = "file non valido: " & ex.Message
            End Try
        End If

        Dim dataAccoglienza As String = Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim protocollo As String = ""
        If idErrore = "" Then
            ' Document checks: one CSV row for each error found.
            Dim csv As New StringBuilder("cfProprietario;protocollo;pIva;dataEmissione;dispositivo;numDocumento;flagOperazione;progressivo;tipo;codiceErrore;descrizioneErrore" & vbCrLf)
            Dim documenti As Integer = 0
            Dim scartati As Integer = 0
            SyncLock Blocco
                protocollo = Now.ToString("yyMMddHHmmss") & "0001"
                Do While Directory.Exists(Path.Combine(Programma.Cartella, protocollo))
                    protocollo = (CLng(protocollo) + 1).ToString
                Loop
                Directory.CreateDirectory(Path.Combine(Programma.Cartella, protocollo))
            End SyncLock
            For Each d As XmlNode In xml.DocumentElement.SelectNodes("*[local-name()='documentoSpesa']")
                documenti += 1
                Dim errori As New List(Of String)
                Dim piva As String = Testo(d, "idSpesa/pIva")
                If Not (piva.Length = 11 AndAlso piva.All(AddressOf Char.IsDigit)) Then errori.Add("E101;idSpesa/pIva mancante o non di 11 cifre")
                If Not DataValida(Testo(d, "idSpesa/dataEmissione")) Then errori.Add("E102;idSpesa/dataEmissione mancante o non valida (aaaa-mm-gg)")
                If Testo(d, "idSpesa/numDocumentoFiscale/dispositivo") = "" Then errori.Add("E103;idSpesa/numDocumentoFiscale/dispositivo mancante")
                If Testo(d, "idSpesa/numDocumentoFiscale/numDocumento") = "" Then errori.Add("E104;idSpesa/numDocumentoFiscale/numDocumento mancante")
                If Not DataValida(Testo(d, "dataPagamento")) Then errori.Add("E105;dataPagamento mancante o non valida (aaaa-mm-gg)")
                If Not {"I", "V", "R", "C"}.Contains(Testo(d, "flagOperazione")) Then errori.Add("E106;flagOperazione diverso da I, V, R, C")
                If Testo(d, "cfCittadino") <> "" AndAlso Decifra(Testo(d, "cfCittadino")).Length <> 16 Then errori.Add("E110;cfCittadino non cifrato con SanitelCF o non di 16 caratteri")
                Dim voci As XmlNodeList = d.SelectNodes("*[local-name()='voceSpesa']")
                If voci.Count = 0 Then errori.Add("E107;nessuna voceSpesa")
                For Each v As XmlNode In voci
                    Dim importo As Decimal
                    If Testo(v, "tipoSpesa") = "" Then errori.Add("E108;voceSpesa/tipoSpesa mancante")
                    If Not Decimal.TryParse(Testo(v, "importo"), NumberStyles.AllowDecimalPoint Or NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, importo) Then
                        errori.Add("E109;voceSpesa/importo mancante o non numerico: " & Testo(v, "importo"))
                    End If
                Next
                If errori.Count > 0 Then scartati += 1
                For Each e As String In errori
                    csv.Append(String.Join(";", cf, protocollo, piva, Testo(d, "idSpesa/dataEmissione"), Testo(d, "idSpesa/numDocumentoFiscale/dispositivo"),
                                           Testo(d, "idSpesa/numDocumentoFiscale/numDocumento"), Testo(d, "flagOperazione"), documenti, "E", e) & vbCrLf)
                Next
            Next
            Dim cartella As String = Path.Combine(Programma.Cartella, protocollo)
            File.WriteAllBytes(Path.Combine(cartella, nomeFile), documento)
            File.WriteAllText(Path.Combine(cartella, protocollo & ".csv"), csv.ToString)
            File.WriteAllLines(Path.Combine(cartella, "invio.txt"), {
                "protocollo=" & protocollo, "dataAccoglienza=" & dataAccoglienza, "cfProprietario=" & cf,
                "codiceRegione=" & regione, "codiceAsl=" & asl, "codiceSSA=" & ssa, "nomeFileAllegato=" & nomeFile,
                "documenti=" & documenti, "scartati=" & scartati})
        End If

        r.Xml.Append("<i:inviaFileMtomResponse xmlns:i=""" & NsInvio & """><return>")
        r.Elemento("codiceEsito", If(idErrore = "", "000", "001"))
        r.Elemento("dataAccoglienza", dataAccoglienza)
        r.Elemento("descrizioneEsito", If(idErrore = "", "Invio accolto", "Invio scartato: " & descrizione))
        r.Elemento("idErrore", idErrore)
        r.Elemento("nomeFileAllegato", nomeFile)
        r.Elemento("protocollo", protocollo)
        r.Xml.Append("</return></i:inviaFileMtomResponse>")
    End Sub

    ' ---------------------------------------------------------------- DettaglioErrori730
    Public Sub DettaglioErrori(ByVal richiesta As XmlElement, ByVal r As Risposta)
        Dim protocollo As String = Testo(richiesta, "protocollo")
        Dim cartella As String = CartellaProtocollo(protocollo)
        r.Xml.Append("<d:DatiOutputRichiesta xmlns:d=""" & NsDettaglio & """>")
        If Decifra(Testo(richiesta, "pinCode")) = "" Then
            Negativo(r, "1", "PIN01", "pinCode mancante o non cifrato con SanitelCF")
        ElseIf cartella = "" Then
            Negativo(r, "1", "PR01", "Protocollo " & protocollo & " non trovato")
        Else
            Dim zip As New MemoryStream
            Using za As New ZipArchive(zip, ZipArchiveMode.Create, True)
                Using s As Stream = za.CreateEntry(protocollo & ".csv").Open()
                    Dim b As Byte() = File.ReadAllBytes(Path.Combine(cartella, protocollo & ".csv"))
                    s.Write(b, 0, b.Length)
                End Using
            End Using
            r.Elemento("esitoChiamata", "0")
            r.Xml.Append("<esitiPositivi><dettagliEsito>")
            r.Binario("csv", zip.ToArray)
            r.Xml.Append("</dettagliEsito></esitiPositivi>")
        End If
        r.Xml.Append("</d:DatiOutputRichiesta>")
    End Sub

    Private Sub Negativo(ByVal r As Risposta, ByVal esito As String, ByVal codice As String, ByVal descrizione As String)
        r.Elemento("esitoChiamata", esito)
        r.Xml.Append("<esitiNegativi><dettaglioEsito>")
        r.Elemento("codice", codice)
        r.Elemento("descrizione", descrizione)
        r.Xml.Append("</dettaglioEsito></esitiNegativi>")
    End Sub

    ' ---------------------------------------------------------------- RicevutaPdf730
    Public Sub RicevutaPdf(ByVal richiesta As XmlElement, ByVal r As Risposta)
        Dim protocollo As String = Testo(richiesta, "DatiInput/protocollo")
        Dim cartella As String = CartellaProtocollo(protocollo)
        r.Xml.Append("<p:RicevutaPdfResponse xmlns:p=""" & NsPdf & """><p:DatiOutput>")
        If Decifra(Testo(richiesta, "DatiInput/pinCode")) = "" Then
            Negativo(r, "1", "PIN01", "pinCode mancante o non cifrato con SanitelCF")
        ElseIf cartella = "" Then
            Negativo(r, "1", "PR01", "Protocollo " & protocollo & " non trovato")
        Else
            Dim dati As New Dictionary(Of String, String)
            For Each riga As String In File.ReadAllLines(Path.Combine(cartella, "invio.txt"))
                Dim kv As String() = riga.Split(New Char() {"="c}, 2)
                If kv.Length = 2 Then dati(kv(0)) = kv(1)
            Next
            Dim righe As New List(Of String) From {
                "Sistema TS - Ricevuta di invio dati spese sanitarie (730 precompilato)",
                "",
                "Protocollo: " & dati("protocollo"),
                "Data accoglienza: " & dati("dataAccoglienza"),
                "Codice fiscale proprietario: " & dati("cfProprietario"),
                "Regione / ASL / SSA: " & dati("codiceRegione") & " / " & dati("codiceAsl") & " / " & dati("codiceSSA"),
                "File: " & dati("nomeFileAllegato"),
                "Documenti ricevuti: " & dati("documenti"),
                "Documenti accolti: " & (CInt(dati("documenti")) - CInt(dati("scartati"))),
                "Documenti scartati: " & dati("scartati")}
            Dim csv As String() = File.ReadAllLines(Path.Combine(cartella, protocollo & ".csv"))
            If csv.Length > 1 Then righe.AddRange({"", "Errori:"})
            For Each riga As String In csv.Skip(1)
                Dim c As String() = riga.Split(";"c)
                righe.Add("Documento " & c(7) & " (" & c(5) & " del " & c(3) & "): " & c(9) & " " & c(10))
            Next
            r.Elemento("esitoChiamata", "0")
            r.Xml.Append("<esitiPositivi><dettagliEsito>")
            r.Binario("pdf", Pdf(righe))
            r.Xml.Append("</dettagliEsito></esitiPositivi>")
        End If
        r.Xml.Append("</p:DatiOutput></p:RicevutaPdfResponse>")
    End Sub

    ' A one-page PDF (Helvetica, WinAnsi) with one line of text for each string.
    Private Function Pdf(ByVal righe As List(Of String)) As Byte()
        Dim contenuto As New StringBuilder("BT /F1 11 Tf 50 790 Td 16 TL" & vbLf)
        For Each riga As String In righe
            contenuto.Append("(" & riga.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") '" & vbLf)
        Next
        contenuto.Append("ET")
        Dim latino As Encoding = Encoding.GetEncoding(28591)
        Dim oggetti As String() = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
            "<< /Length " & latino.GetByteCount(contenuto.ToString) & " >>" & vbLf & "stream" & vbLf & contenuto.ToString & vbLf & "endstream"}
        Dim ms As New MemoryStream
        Dim scrivi = Sub(s As String)
                         Dim b As Byte() = latino.GetBytes(s)
                         ms.Write(b, 0, b.Length)
                     End Sub
        scrivi("%PDF-1.4" & vbLf)
        Dim posizioni As New List(Of Long)
        For i As Integer = 0 To oggetti.Length - 1
            posizioni.Add(ms.Position)
            scrivi((i + 1) & " 0 obj" & vbLf & oggetti(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Long = ms.Position
        scrivi("xref" & vbLf & "0 " & (oggetti.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each p As Long In posizioni
            scrivi(p.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        scrivi("trailer" & vbLf & "<< /Size " & (oggetti.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Return ms.ToArray
    End Function

End Module
