' Stand-in for Sms_Pub.exe, the SMS program that the shop program starts from its folder (a separate
' program, not rebuilt; it can't be had): no SMS leaves, each message is stored instead.
' Use: Sms_Pub.exe [Singolo=ID|ID|...]
' It finds the shop's database as the real one does, in row 0 of table SMS of the Database.mdb beside
' it (the program writes its path there), and lists the clients whose IDs it is given, or every client
' with a mobile number when it is given none. The text written in its window is "sent" with Invia:
' one row per client with a mobile number, in table Inviati of Dati_SMS.mdb beside it.
' The .mdb files are SQLite files here, as the program's own are.

Imports System.IO
Imports Mono.Data.Sqlite

Module Programma

    Sub Main(ByVal args As String())
        Dim cartella As String = AppDomain.CurrentDomain.BaseDirectory
        Dim percorso As String = Leggi(Path.Combine(cartella, "Database.mdb"), "SELECT Percorso FROM SMS WHERE ID=0").Rows(0)(0).ToString
        Dim sql As String = "SELECT ID,Cognome,Nome,Cell1 FROM Anagrafica WHERE Cell1<>''"
        Dim singolo As String = args.Select(Function(a) a.Trim).FirstOrDefault(Function(a) a.StartsWith("Singolo="))
        If singolo IsNot Nothing Then
            Dim id As Integer
            Dim elenco As String() = singolo.Substring(8).Split("|"c).Where(Function(s) Integer.TryParse(s, id)).ToArray()
            sql = "SELECT ID,Cognome,Nome,Cell1 FROM Anagrafica WHERE ID IN (" & If(elenco.Length = 0, "0", String.Join(",", elenco)) & ")"
        End If
        Dim clienti As DataTable = Leggi(percorso.Replace("\"c, Path.DirectorySeparatorChar), sql)

        Dim finestra As New Form With {.Text = "Invio SMS", .ClientSize = New Size(420, 300), .StartPosition = FormStartPosition.CenterScreen}
        Dim elencoClienti As New ListBox With {.Location = New Point(12, 30), .Size = New Size(396, 160)}
        For Each r As DataRow In clienti.Rows
            elencoClienti.Items.Add(r(1).ToString & " " & r(2).ToString & " - " & r(3).ToString)
        Next
        Dim testo As New TextBox With {.Location = New Point(12, 220), .Size = New Size(396, 20), .MaxLength = 160}
        Dim invia As New Button With {.Text = "Invia", .Location = New Point(333, 256), .Size = New Size(75, 30)}
        finestra.Controls.AddRange({New Label With {.Text = "Destinatari (" & clienti.Rows.Count & ")", .Location = New Point(12, 10), .AutoSize = True},
                                    elencoClienti, New Label With {.Text = "Testo (max 160 caratteri)", .Location = New Point(12, 200), .AutoSize = True}, testo, invia})
        finestra.AcceptButton = invia
        finestra.ActiveControl = testo
        AddHandler invia.Click, Sub()
                                    If testo.Text.Trim = "" Then Exit Sub
                                    Salva(Path.Combine(cartella, "Dati_SMS.mdb"), clienti, testo.Text)
                                    finestra.Close()
                                End Sub
        Application.Run(finestra)
    End Sub

    ' The rows that sql returns from the SQLite file db.
    Private Function Leggi(ByVal db As String, ByVal sql As String) As DataTable
        Leggi = New DataTable
        Using cn As New SqliteConnection("Data Source=" & db)
            cn.Open()
            Using lettore As SqliteDataReader = New SqliteCommand(sql, cn).ExecuteReader()
                Leggi.Load(lettore)
            End Using
        End Using
    End Function

    ' One message for each client with a mobile number, stored as sent.
    Private Sub Salva(ByVal db As String, ByVal clienti As DataTable, ByVal testo As String)
        Using cn As New SqliteConnection("Data Source=" & db)
            cn.Open()
            Dim transazione As SqliteTransaction = cn.BeginTransaction()
            Call New SqliteCommand("CREATE TABLE IF NOT EXISTS Inviati (ID INTEGER PRIMARY KEY AUTOINCREMENT, Data TEXT, IDCliente INTEGER, Nome TEXT, Numero TEXT, Testo TEXT)", cn).ExecuteNonQuery()
            For Each r As DataRow In clienti.Rows
                If r(3).ToString = "" Then Continue For
                Dim cmd As New SqliteCommand("INSERT INTO Inviati (Data,IDCliente,Nome,Numero,Testo) VALUES (@Data,@IDCliente,@Nome,@Numero,@Testo)", cn)
                cmd.Parameters.AddWithValue("@Data", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@IDCliente", r(0))
                cmd.Parameters.AddWithValue("@Nome", r(1).ToString & " " & r(2).ToString)
                cmd.Parameters.AddWithValue("@Numero", r(3).ToString)
                cmd.Parameters.AddWithValue("@Testo", testo)
                cmd.ExecuteNonQuery()
            Next
            transazione.Commit()
        End Using
    End Sub

End Module
