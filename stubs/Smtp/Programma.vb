' Stand-in for the mail server the program sends through (a separate program, not part of the
' program's build): an SMTP server on 127.0.0.1 that stores each message it receives, as sent, in
' a .eml file of the folder given, so that it can be read back. It takes any sender and
' recipient; AUTH LOGIN/PLAIN credentials are accepted as given. No STARTTLS: a client that asks
' for SSL (the certified-mail send) goes on in clear, as Mono's mail clients do with such a server.
' Use: mono Smtp.exe [port] [folder]   (defaults: 2525, posta)

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Programma

    Dim Cartella As String = "posta"
    Dim Contatore As Integer
    ' Latin-1 keeps every byte as it came (8-bit bodies included).
    ReadOnly Byte8 As Encoding = Encoding.GetEncoding(28591)

    Sub Main(ByVal args As String())
        Dim porta As Integer = 2525
        If args.Length > 0 Then porta = CInt(args(0))
        If args.Length > 1 Then Cartella = args(1)
        Directory.CreateDirectory(Cartella)
        Dim ascolto As New TcpListener(IPAddress.Loopback, porta)
        ascolto.Start()
        Console.WriteLine("SMTP (sostituto) su 127.0.0.1:" & porta & ", messaggi in " & Path.GetFullPath(Cartella))
        Do
            Dim cliente As TcpClient = ascolto.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Servi(cliente))
        Loop
    End Sub

    Private Sub Servi(ByVal cliente As TcpClient)
        Try
            Using cliente
                Dim flusso As NetworkStream = cliente.GetStream()
                Dim lettore As New StreamReader(flusso, Byte8)
                Dim scrivi = Sub(s As String)
                                 Dim b As Byte() = Encoding.ASCII.GetBytes(s & vbCrLf)
                                 flusso.Write(b, 0, b.Length)
                                 flusso.Flush()
                             End Sub
                Dim mittente As String = Nothing
                Dim destinatari As New List(Of String)
                scrivi("220 localhost SMTP sostituto pronto")
                Do
                    Dim riga As String = lettore.ReadLine()
                    If riga Is Nothing Then Exit Do
                    Dim comando As String = riga.Split(" "c)(0).ToUpperInvariant
                    Select Case comando
                        Case "EHLO"
                            scrivi("250-localhost")
                            scrivi("250-AUTH LOGIN PLAIN")
                            scrivi("250 8BITMIME")
                        Case "HELO"
                            scrivi("250 localhost")
                        Case "AUTH"
                            ' The credentials are read and accepted as given.
                            Dim parti As String() = riga.Split(" "c)
                            If parti.Length > 1 AndAlso parti(1).ToUpperInvariant = "LOGIN" Then
                                If parti.Length < 3 Then
                                    scrivi("334 VXNlcm5hbWU6")
                                    lettore.ReadLine()
                                End If
                                scrivi("334 UGFzc3dvcmQ6")
                                lettore.ReadLine()
                                scrivi("235 Autenticazione riuscita")
                            ElseIf parti.Length > 1 AndAlso parti(1).ToUpperInvariant = "PLAIN" Then
                                If parti.Length < 3 Then
                                    scrivi("334 ")
                                    lettore.ReadLine()
                                End If
                                scrivi("235 Autenticazione riuscita")
                            Else
                                scrivi("504 Meccanismo non supportato")
                            End If
                        Case "MAIL"
                            mittente = Indirizzo(riga)
                            destinatari.Clear()
                            scrivi("250 OK")
                        Case "RCPT"
                            If mittente Is Nothing Then
                                scrivi("503 Prima MAIL FROM")
                            Else
                                destinatari.Add(Indirizzo(riga))
                                scrivi("250 OK")
                            End If
                        Case "DATA"
                            If destinatari.Count = 0 Then
                                scrivi("503 Prima RCPT TO")
                            Else
                                scrivi("354 Terminare con <CRLF>.<CRLF>")
                                Dim messaggio As New StringBuilder
                                Do
                                    Dim r As String = lettore.ReadLine()
                                    ' A connection that closes before the lone "." still gets its
                                    ' lines saved, whereas a real SMTP server drops an
                                    ' unterminated message.
                                    If r Is Nothing OrElse r = "." Then Exit Do
                                    messaggio.Append(If(r.StartsWith(".."), r.Substring(1), r) & vbCrLf)
                                Loop
                                Dim nome As String = Path.Combine(Cartella, Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Interlocked.Increment(Contatore) & ".eml")
                                ' The file holds only the DATA lines, dot-unstuffed, as one file
                                ' for all recipients. Unlike a real server, no Received or
                                ' Return-Path line is added, and the envelope sender and
                                ' recipients appear only on the console.
                                File.WriteAllText(nome, messaggio.ToString, Byte8)
                                Console.WriteLine(Now.ToString("HH:mm:ss") & " da " & mittente & " a " & String.Join(", ", destinatari) & " -> " & nome)
                                scrivi("250 OK messaggio salvato")
                                mittente = Nothing
                                destinatari.Clear()
                            End If
                        Case "RSET"
                            mittente = Nothing
                            destinatari.Clear()
                            scrivi("250 OK")
                        Case "NOOP"
                            scrivi("250 OK")
                        Case "QUIT"
                            scrivi("221 Arrivederci")
                            Exit Do
                        Case Else
                            scrivi("502 Comando non riconosciuto")
                    End Select
                Loop
            End Using
        Catch ex As Exception
            Console.WriteLine("Errore: " & ex.Message)
        End Try
    End Sub

    ' The address between < and > of MAIL FROM / RCPT TO.
    Private Function Indirizzo(ByVal riga As String) As String
        Dim i As Integer = riga.IndexOf("<"c)
        Dim j As Integer = riga.IndexOf(">"c)
        If i >= 0 AndAlso j > i Then Return riga.Substring(i + 1, j - i - 1)
        Return riga.Substring(riga.IndexOf(":"c) + 1).Trim
    End Function

End Module
