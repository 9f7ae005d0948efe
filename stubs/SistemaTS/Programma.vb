' Stand-in for the Sistema TS web services that the program calls (a separate program, not part of
' the program's build). It listens on the loopback address (HTTPS when a certificate is given, as the real
' services) and serves the three paths the program's WCF clients use:
'   /InvioTelematicoSS730pMtom  receives the zip of the expense XML, checks it, stores it under a
'                               protocol number it assigns and answers with the receipt;
'   /DettaglioErrori730         answers with the error details (zipped CSV) of a stored protocol;
'   /RicevutaPdf730             answers with a PDF receipt made from a stored protocol.
' SOAP 1.1, text or MTOM as the request comes. The Basic authorization header must be present; its
' credentials are accepted as given. The PIN and the fiscal codes in the files come encrypted with
' SanitelCF.cer: they must decrypt with its private key (sanitelcf.pfx, which "setup" makes).
' Use: mono SistemaTS.exe [folder] [port] [certificate.pfx] [sanitelcf.pfx]
'      (defaults: SistemaTS-archivio, 8730, plain HTTP, sanitelcf.pfx beside the certificate)
' The program's clients use transport security: give the certificate that "setup" in this folder makes
' for localhost (and has Mono trust), and point the program's Sistema TS endpoints at https://localhost:port/...

Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Linq
Imports System.Text
Imports System.Threading
Imports System.Xml

''' <summary>
''' Runs a small HTTP/1.1 server on the loopback addresses for the three Sistema TS paths. Main
''' first sets the module fields: the archive folder, the port, the TLS certificate and, when its
''' file exists, the RSA key for the encrypted fields. Only then does it start one accepting thread
''' per listener, and each connection is handed to the thread pool. Servi wraps the stream in TLS
''' 1.2 when a certificate is loaded, reads exactly one request with RichiestaHttp, writes the
''' answer and closes the connection. Gestisci turns away requests that are not POST or lack a Basic
''' header with plain-text replies. It then unpacks the SOAP body, with MTOM parts put back inline
''' as base64 by LeggiBustaSoap, and checks the first body element against the path before calling
''' the matching Servizi handler. That handler fills a Risposta that keeps the request's text or
''' MTOM form, and Chiudi turns it into bytes before it is sent.
''' </summary>
Module Programma

    Public Cartella As String = "SistemaTS-archivio"
    Dim Certificato As X509Certificate2
    Public Sanitel As System.Security.Cryptography.RSACryptoServiceProvider

    Sub Main(ByVal args As String())
        Dim porta As Integer = 8730
        If args.Length > 0 Then Cartella = args(0)
        If args.Length > 1 Then porta = CInt(args(1))
        If args.Length > 2 Then Certificato = New X509Certificate2(args(2), "")
        Dim chiave As String = If(args.Length > 3, args(3), If(args.Length > 2, Path.Combine(Path.GetDirectoryName(Path.GetFullPath(args(2))), "sanitelcf.pfx"), ""))
        If File.Exists(chiave) Then Sanitel = CType(New X509Certificate2(chiave, "", X509KeyStorageFlags.Exportable).PrivateKey, System.Security.Cryptography.RSACryptoServiceProvider)
        Directory.CreateDirectory(Cartella)

        ' Loopback only; IPv6 too where the machine has it, since "localhost" may resolve to ::1.
        Dim ascolti As New List(Of TcpListener)
        For Each indirizzo As IPAddress In {IPAddress.Loopback, IPAddress.IPv6Loopback}
            Try
                Dim ascolto As New TcpListener(indirizzo, porta)
                ascolto.Start()
                ascolti.Add(ascolto)
            Catch ex As SocketException
                If indirizzo Is IPAddress.Loopback Then Throw
            End Try
        Next
        Console.WriteLine("Sistema TS (sostituto) su " & If(Certificato Is Nothing, "http", "https") & "://localhost:" & porta & "/, archivio " & Path.GetFullPath(Cartella))
        For Each ascolto As TcpListener In ascolti
            Dim a As TcpListener = ascolto
            Dim t As New Thread(Sub() Accetta(a))
            t.Start()
        Next
    End Sub

    Private Sub Accetta(ByVal ascolto As TcpListener)
        Do
            Dim cliente As TcpClient = ascolto.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Servi(cliente))
        Loop
    End Sub

    Private Sub Servi(ByVal cliente As TcpClient)
        Try
            Using cliente
                Dim flusso As Stream = cliente.GetStream()
                If Certificato IsNot Nothing Then
                    Dim ssl As New SslStream(flusso)
                    ssl.AuthenticateAsServer(Certificato, False, System.Security.Authentication.SslProtocols.Tls12, False)
                    flusso = ssl
                End If
                Dim richiesta As New RichiestaHttp
                If Not richiesta.Leggi(flusso) Then Exit Sub
                Dim risposta As Risposta = Gestisci(richiesta)
                Dim intestazioni As String = "HTTP/1.1 " & risposta.Stato & vbCrLf &
                    "Content-Type: " & risposta.TipoContenuto & vbCrLf &
                    "Content-Length: " & risposta.Corpo.Length & vbCrLf &
                    "Connection: close" & vbCrLf & vbCrLf
                Dim b As Byte() = Encoding.ASCII.GetBytes(intestazioni)
                flusso.Write(b, 0, b.Length)
                flusso.Write(risposta.Corpo, 0, risposta.Corpo.Length)
                flusso.Flush()
                Console.WriteLine(Now.ToString("HH:mm:ss") & " " & richiesta.Percorso & " -> " & risposta.Stato)
            End Using
        Catch ex As Exception
            Console.WriteLine("Errore: " & ex.Message)
        End Try
    End Sub

    Private Function Gestisci(ByVal richiesta As RichiestaHttp) As Risposta
        Dim mtom As Boolean = richiesta.Intestazione("Content-Type").ToLower.Contains("multipart/related")
        If richiesta.Metodo <> "POST" Then Return Risposta.Semplice("405 Method Not Allowed", "Solo POST")
        If Not richiesta.Intestazione("Authorization").StartsWith("Basic ") Then Return Risposta.Semplice("401 Unauthorized", "Autenticazione Basic mancante")

        Dim corpo As XmlElement
        Try
            corpo = LeggiBustaSoap(richiesta, mtom)
        Catch ex As Exception
            Return Risposta.Errore(mtom, "soap:Client", "Richiesta non valida: " & ex.Message)
        End Try

        Dim servizio As String = richiesta.Percorso.Split("?"c)(0).TrimEnd("/"c)
        Dim r As New Risposta(mtom)
        Select Case servizio
            Case "/InvioTelematicoSS730pMtom"
                If corpo.LocalName <> "inviaFileMtom" Then Return Risposta.Errore(mtom, "soap:Client", "Operazione sconosciuta: " & corpo.LocalName)
                Servizi.InviaFile(corpo, r)
            Case "/DettaglioErrori730"
                If corpo.LocalName <> "DatiInputRichiesta" Then Return Risposta.Errore(mtom, "soap:Client", "Operazione sconosciuta: " & corpo.LocalName)
                Servizi.DettaglioErrori(corpo, r)
            Case "/RicevutaPdf730"
                If corpo.LocalName <> "RicevutaPdf" Then Return Risposta.Errore(mtom, "soap:Client", "Operazione sconosciuta: " & corpo.LocalName)
                Servizi.RicevutaPdf(corpo, r)
            Case Else
                Return Risposta.Semplice("404 Not Found", "Servizio sconosciuto: " & servizio)
        End Select
        r.Chiudi()
        Return r
    End Function

    ' Returns the first element of the SOAP body, with every xop:Include replaced by the base64
    ' text of the MIME part it points at.
    Private Function LeggiBustaSoap(ByVal richiesta As RichiestaHttp, ByVal mtom As Boolean) As XmlElement
        Dim doc As New XmlDocument
        If Not mtom Then
            doc.Load(New MemoryStream(richiesta.Corpo))
        Else
            Dim dati As Byte() = richiesta.Corpo
            Dim tipo As String = richiesta.Intestazione("Content-Type")
            Dim inizio As Integer = 0
            If Parametro(tipo, "boundary") = "" Then
                ' The MIME headers can come at the top of the body instead of in the HTTP header.
                Dim fine As Integer = Cerca(dati, Encoding.ASCII.GetBytes(vbCrLf & vbCrLf), 0)
                If fine < 0 Then Throw New Exception("MIME senza intestazioni")
                For Each riga As String In Encoding.ASCII.GetString(dati, 0, fine).Split(New String() {vbCrLf}, StringSplitOptions.None)
                    If riga.ToLower.StartsWith("content-type:") Then tipo = riga.Substring(13).Trim
                Next
                inizio = fine + 4
            End If
            Dim confine As Byte() = Encoding.ASCII.GetBytes("--" & Parametro(tipo, "boundary"))
            If confine.Length = 2 Then Throw New Exception("MIME senza boundary")
            Dim parti As New Dictionary(Of String, Byte())
            Dim radice As Byte() = Nothing
            Dim p As Integer = Cerca(dati, confine, inizio)
            Do While p >= 0
                Dim testa As Integer = p + confine.Length
                If testa + 1 < dati.Length AndAlso dati(testa) = 45 AndAlso dati(testa + 1) = 45 Then Exit Do
                Dim fineTesta As Integer = Cerca(dati, Encoding.ASCII.GetBytes(vbCrLf & vbCrLf), testa)
                Dim prossimo As Integer = Cerca(dati, Encoding.ASCII.GetBytes(vbCrLf).Concat(confine).ToArray, fineTesta)
                If fineTesta < 0 OrElse prossimo < 0 Then Throw New Exception("MIME troncato")
                Dim id As String = ""
                For Each riga As String In Encoding.ASCII.GetString(dati, testa, fineTesta - testa).Split(New String() {vbCrLf}, StringSplitOptions.None)
                    If riga.ToLower.StartsWith("content-id:") Then id = riga.Substring(11).Trim.Trim("<"c, ">"c)
                Next
                Dim contenuto(prossimo - fineTesta - 5) As Byte
                Array.Copy(dati, fineTesta + 4, contenuto, 0, contenuto.Length)
                If radice Is Nothing AndAlso (Parametro(tipo, "start") = "" OrElse Parametro(tipo, "start").Trim("<"c, ">"c) = id) Then
                    radice = contenuto
                Else
                    parti(id) = contenuto
                End If
                p = prossimo + 2
            Loop
            If radice Is Nothing Then Throw New Exception("parte radice MIME mancante")
            doc.Load(New MemoryStream(radice))
            For Each incluso As XmlElement In doc.GetElementsByTagName("Include", "http://www.w3.org/2004/08/xop/include").Cast(Of XmlElement).ToList
                Dim rif As String = Uri.UnescapeDataString(incluso.GetAttribute("href").Replace("cid:", ""))
                If Not parti.ContainsKey(rif) Then Throw New Exception("allegato MTOM mancante: " & rif)
                incluso.ParentNode.ReplaceChild(doc.CreateTextNode(Convert.ToBase64String(parti(rif))), incluso)
            Next
        End If
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("s", "http://schemas.xmlsoap.org/soap/envelope/")
        Dim primo As XmlElement = CType(doc.SelectSingleNode("/s:Envelope/s:Body/*", ns), XmlElement)
        If primo Is Nothing Then Throw New Exception("busta SOAP 1.1 senza corpo")
        Return primo
    End Function

    Private Function Parametro(ByVal intestazione As String, ByVal nome As String) As String
        For Each pezzo As String In intestazione.Split(";"c)
            Dim kv As String() = pezzo.Split(New Char() {"="c}, 2)
            If kv.Length = 2 AndAlso kv(0).Trim.ToLower = nome Then Return kv(1).Trim.Trim(""""c)
        Next
        Return ""
    End Function

    Private Function Cerca(ByVal dati As Byte(), ByVal cosa As Byte(), ByVal da As Integer) As Integer
        If da < 0 Then Return -1
        For i As Integer = da To dati.Length - cosa.Length
            Dim j As Integer = 0
            Do While j < cosa.Length AndAlso dati(i + j) = cosa(j)
                j += 1
            Loop
            If j = cosa.Length Then Return i
        Next
        Return -1
    End Function

End Module

' One HTTP/1.1 request: headers, then the body by Content-Length or chunked.
Class RichiestaHttp
    Public Metodo As String = ""
    Public Percorso As String = ""
    Public Corpo As Byte() = New Byte() {}
    Dim intestazioni As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Function Intestazione(ByVal nome As String) As String
        Return If(intestazioni.ContainsKey(nome), intestazioni(nome), "")
    End Function

    Public Function Leggi(ByVal flusso As Stream) As Boolean
        Dim riga As String = LeggiRiga(flusso)
        If riga Is Nothing OrElse riga = "" Then Return False
        Dim parti As String() = riga.Split(" "c)
        Metodo = parti(0)
        Percorso = If(parti.Length > 1, parti(1), "/")
        Do
            riga = LeggiRiga(flusso)
            If riga Is Nothing OrElse riga = "" Then Exit Do
            Dim i As Integer = riga.IndexOf(":"c)
            If i > 0 Then intestazioni(riga.Substring(0, i).Trim) = riga.Substring(i + 1).Trim
        Loop
        If Intestazione("Expect").ToLower = "100-continue" Then
            Dim b As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            flusso.Write(b, 0, b.Length)
            flusso.Flush()
        End If
        Dim ms As New MemoryStream
        If Intestazione("Transfer-Encoding").ToLower.Contains("chunked") Then
            Do
                Dim dimensione As Integer = Convert.ToInt32(LeggiRiga(flusso).Split(";"c)(0).Trim, 16)
                If dimensione = 0 Then
                    Do While LeggiRiga(flusso) <> ""
                    Loop
                    Exit Do
                End If
                Copia(flusso, ms, dimensione)
                LeggiRiga(flusso)
            Loop
        ElseIf Intestazione("Content-Length") <> "" Then
            Copia(flusso, ms, CInt(Intestazione("Content-Length")))
        End If
        Corpo = ms.ToArray
        Return True
    End Function

    Private Shared Sub Copia(ByVal da As Stream, ByVal a As Stream, ByVal quanti As Integer)
        Dim buffer(8191) As Byte
        Do While quanti > 0
            Dim n As Integer = da.Read(buffer, 0, Math.Min(buffer.Length, quanti))
            If n <= 0 Then Throw New IOException("connessione chiusa")
            a.Write(buffer, 0, n)
            quanti -= n
        Loop
    End Sub

    Private Shared Function LeggiRiga(ByVal flusso As Stream) As String
        Dim sb As New StringBuilder
        Do
            Dim c As Integer = flusso.ReadByte()
            If c < 0 Then Return If(sb.Length = 0, Nothing, sb.ToString)
            If c = 10 Then Return sb.ToString.TrimEnd(ChrW(13))
            sb.Append(ChrW(c))
        Loop
    End Function
End Class

' A SOAP 1.1 answer, text or MTOM like the request; binary values go as MTOM attachments.
Class Risposta
    Public Stato As String = "200 OK"
    Public TipoContenuto As String = "text/xml; charset=utf-8"
    Public Corpo As Byte()
    Public Xml As New StringBuilder
    Dim mtom As Boolean
    Dim allegati As New List(Of Byte())
    Const Confine As String = "uuid:sistemats-sostituto"

    Public Sub New(ByVal mtom As Boolean)
        Me.mtom = mtom
    End Sub

    Public Sub Elemento(ByVal nome As String, ByVal valore As String)
        Xml.Append("<" & nome & ">" & System.Security.SecurityElement.Escape(valore) & "</" & nome & ">")
    End Sub

    Public Sub Binario(ByVal nome As String, ByVal valore As Byte())
        If mtom Then
            allegati.Add(valore)
            Xml.Append("<" & nome & "><xop:Include xmlns:xop=""http://www.w3.org/2004/08/xop/include"" href=""cid:" & allegati.Count & "@sistemats""/></" & nome & ">")
        Else
            Xml.Append("<" & nome & ">" & Convert.ToBase64String(valore) & "</" & nome & ">")
        End If
    End Sub

    Public Sub Chiudi()
        Dim busta As String = "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & Xml.ToString & "</soap:Body></soap:Envelope>"
        If Not mtom Then
            Corpo = Encoding.UTF8.GetBytes(busta)
            Exit Sub
        End If
        TipoContenuto = "multipart/related; type=""application/xop+xml""; boundary=""" & Confine & """; start=""<root@sistemats>""; start-info=""text/xml"""
        Dim ms As New MemoryStream
        Dim scrivi = Sub(s As String)
                         Dim b As Byte() = Encoding.UTF8.GetBytes(s)
                         ms.Write(b, 0, b.Length)
                     End Sub
        scrivi("--" & Confine & vbCrLf & "Content-ID: <root@sistemats>" & vbCrLf & "Content-Transfer-Encoding: 8bit" & vbCrLf &
               "Content-Type: application/xop+xml; charset=utf-8; type=""text/xml""" & vbCrLf & vbCrLf & busta)
        For i As Integer = 1 To allegati.Count
            scrivi(vbCrLf & "--" & Confine & vbCrLf & "Content-ID: <" & i & "@sistemats>" & vbCrLf & "Content-Transfer-Encoding: binary" & vbCrLf &
                   "Content-Type: application/octet-stream" & vbCrLf & vbCrLf)
            ms.Write(allegati(i - 1), 0, allegati(i - 1).Length)
        Next
        scrivi(vbCrLf & "--" & Confine & "--" & vbCrLf)
        Corpo = ms.ToArray
    End Sub

    Public Shared Function Errore(ByVal mtom As Boolean, ByVal codice As String, ByVal testo As String) As Risposta
        Dim r As New Risposta(mtom)
        r.Stato = "500 Internal Server Error"
        r.Xml.Append("<soap:Fault><faultcode>" & codice & "</faultcode>")
        r.Elemento("faultstring", testo)
        r.Xml.Append("</soap:Fault>")
        r.Chiudi()
        Return r
    End Function

    Public Shared Function Semplice(ByVal stato As String, ByVal testo As String) As Risposta
        Dim r As New Risposta(False)
        r.Stato = stato
        r.TipoContenuto = "text/plain; charset=utf-8"
        r.Corpo = Encoding.UTF8.GetBytes(testo)
        Return r
    End Function
End Class
