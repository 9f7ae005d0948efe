' Handles part of the main form's startup and menu logic. It decides whether the program runs
' against the local database or a networked one, prepares the tables and files the SMS feature
' needs, and launches the remote-support tool. Most methods open their own Jet OLEDB connection to
' an .mdb file and close it before returning. TextBox5 carries the path of the active database
' between methods: controlloCLIENT sets it, and the support logger, DBonlineSMS and TabSMS read
' it. A database path stored in Table19 is kept with each character code shifted by three, the
' same kind of shift Decodifica applies.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Launches the external remote-support program and records that event in the Operazioni table
    ''' of the database whose path TextBox5 holds.
    ''' </summary>
    Private Sub AssistenzaRemotaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssistenzaRemotaToolStripMenuItem.Click
        Audio("Click")
        ' Without the executable the method stops here, so nothing is launched and nothing is
        ' logged.
        If File.Exists(Application.StartupPath & "/TORVALIOAssistenza.exe") = False Then
            MsgBox("Il supporto per l'assistenza remota non è stato installato." _
                        & vbCr & vbCr & _
                        "Scaricare il supporto dal link http://assistenza.example/servizi/assistenzaremota/TORVALIOAssistenza.exe" _
                        & vbCr & vbCr & _
                        "Oppure contattare il fornitore al numero telefonico 000/1111111 o via e-mail all'indirizzo di posta elettronica info@assistenza.example", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' A missing Internet connection only triggers a warning; the support program is still
        ' started below.
        If InternetCheck = 0 Then
            MsgBox("Il Supporto per l'Assistenza Remota sarà aperto" & vbNewLine & _
                   "ma non risulta nessuna connesisone Internet.", MsgBoxStyle.Critical)
        End If
        ' The second argument passes the word "open" to the program as its command-line arguments.
        System.Diagnostics.Process.Start(Application.StartupPath & "/TORVALIOAssistenza.exe", "open")
        ' The shared objConnection is opened here and closed at the end of the method, so it is
        ' always closed on return, whatever its state on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query As String
        ' A separate connection is opened to the database at TextBox5's path, because the log row
        ' must go to the active database and not to a fixed file.
        Dim objConnectionPartenza As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                               & "Data Source=" & TextBox5.Text _
                                               & ";Persist Security Info=False")
        If objConnectionPartenza.State = ConnectionState.Closed Then
            objConnectionPartenza.Open()
        End If

        Dim comDatabasePartenza As OleDbCommand
        Dim dataReaderDatabasePartenza As OleDbDataAdapter

        Dim Testo As String = TextBox6.Text
        ' Doubling single quotes keeps a quote in the user name from ending the SQL literal early.
        Testo = Testo.Replace("'", "''")
        ' The time is built from Hour and Minute without padding, so 9:05 is stored as "9:5". The
        ' date is the current date converted to text in the current culture.
        Query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) " & _
                "VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Avviato il procedimento per l''assistenza remota','" & Testo & "');"
        comDatabasePartenza = New OleDbCommand(Query, objConnectionPartenza)
        dataReaderDatabasePartenza = comDatabasePartenza.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnectionPartenza.State = ConnectionState.Open Then
            objConnectionPartenza.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs each module check in a fixed sequence; each one presumably sets the visibility of its
    ''' own menu entries.
    ''' </summary>
    Private Sub controlloMODULI()
        ModuloFidelity()
        ModuloPrimaNota()
        ModuloFatturePlus()
        ModuloRicercaOnLine()
        ModuloFattureOnLine()
        ModuloSMS()
        ModuloMarketing()
        ModuloBuste()
        ModuloMerceOrdinata()
    End Sub
    ''' <summary>
    ''' Prepares the database copy used by the online SMS feature, so that its Anagrafica table
    ''' always starts empty.
    ''' </summary>
    Private Sub DBonlineSMS()
        If File.Exists(Application.StartupPath & "\SMSonLine\Database.mdb") = False Then
            ' On first use, the copy is made from the active database at TextBox5's path. Rows are
            ' then removed from the copy, while the source file keeps its data.
            File.Copy(TextBox5.Text, Application.StartupPath & "\SMSonLine\Database.mdb")
            Dim objConnectionDEST As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                                  & "Data Source=" & Application.StartupPath & "\SMSonLine\Database.mdb;Persist Security Info=False")
            Dim Query As String = ""

            If objConnectionDEST.State = ConnectionState.Closed Then
                objConnectionDEST.Open()
            End If

            Dim comDatabaseDest As OleDbCommand
            Dim dataReaderDatabaseDest As OleDbDataAdapter
            Query = "DELETE * FROM Anagrafica"
            comDatabaseDest = New OleDbCommand(Query, objConnectionDEST)
            dataReaderDatabaseDest = comDatabaseDest.ExecuteScalar()

            Dim comDatabaseDest2 As OleDbCommand
            Dim dataReaderDatabaseDest2 As OleDbDataAdapter
            ' This ALTER is wrapped in a Try with an empty Catch, so a failure leaves the copy as
            ' it is and does not stop the method.
            Query = "Alter Table Anagrafica Customer MODIFY Addr int"
            comDatabaseDest2 = New OleDbCommand(Query, objConnectionDEST)
            Try
                dataReaderDatabaseDest2 = comDatabaseDest2.ExecuteScalar()
            Catch ex As Exception
            End Try

            If objConnectionDEST.State = ConnectionState.Open Then
                objConnectionDEST.Close()
            End If
        Else
            ' When the copy already exists, it is reused as is and only emptied again, without
            ' copying or altering it.
            Dim objConnectionDEST As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                                  & "Data Source=" & Application.StartupPath & "\SMSonLine\Database.mdb;Persist Security Info=False")
            Dim Query As String = ""

            If objConnectionDEST.State = ConnectionState.Closed Then
                objConnectionDEST.Open()
            End If

            Dim comDatabaseDest As OleDbCommand
            Dim dataReaderDatabaseDest As OleDbDataAdapter
            Query = "DELETE * FROM Anagrafica"
            comDatabaseDest = New OleDbCommand(Query, objConnectionDEST)
            dataReaderDatabaseDest = comDatabaseDest.ExecuteScalar()

            If objConnectionDEST.State = ConnectionState.Open Then
                objConnectionDEST.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the local Database.mdb has an SMS table whose row with ID 0 holds the active
    ''' database path from TextBox5.
    ''' </summary>
    Public Sub TabSMS()
        Dim objConnectionTRF As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                                  & "Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim Query As String

            If objConnectionTRF.State = ConnectionState.Closed Then
                objConnectionTRF.Open()
            End If

            ' The count is used only as a probe. If the SMS table does not exist, this call throws
            ' and control moves to the Catch block, which creates the table.
            Query = "SELECT count(*) FROM SMS"
            Dim comTRF As New OleDbCommand(Query, objConnectionTRF)
            Dim dataReaderTRF As OleDbDataReader
            dataReaderTRF = comTRF.ExecuteReader
            dataReaderTRF.Read()
            Dim NUM = dataReaderTRF(0)
            dataReaderTRF.Close()

            ' The UPDATE affects only row ID 0. If the table exists but that row is missing, zero
            ' rows change and no error is raised.
            Query = "UPDATE SMS SET Percorso=? WHERE ID=0"
            Dim TRF As OleDbCommand
            Dim dataReaderTRF2 As OleDbDataAdapter
            TRF = New OleDbCommand(Query, objConnectionTRF)
            TRF.Parameters.AddWithValue("@Percorso", TextBox5.Text)
            dataReaderTRF2 = TRF.ExecuteScalar()

            If objConnectionTRF.State = ConnectionState.Open Then
                objConnectionTRF.Close()
            End If
        Catch ex As Exception
            Dim Query As String
            If objConnectionTRF.State = ConnectionState.Closed Then
                objConnectionTRF.Open()
            End If
            ' Reached on any exception in the Try block. It creates the table with ID as primary
            ' key and a memo column for the path, then inserts row 0.
            Query = "create table SMS (ID int primary key, Percorso memo)"
            Dim TRF0 As OleDbCommand
            Dim dataReaderTRF0 As OleDbDataAdapter
            TRF0 = New OleDbCommand(Query, objConnectionTRF)
            dataReaderTRF0 = TRF0.ExecuteScalar()

            Query = "INSERT INTO SMS (ID, Percorso) VALUES (0,?)"
            Dim TRF As OleDbCommand
            Dim dataReaderTRF As OleDbDataAdapter
            TRF = New OleDbCommand(Query, objConnectionTRF)
            TRF.Parameters.AddWithValue("@Percorso", TextBox5.Text)
            dataReaderTRF = TRF.ExecuteScalar()

            If objConnectionTRF.State = ConnectionState.Open Then
                objConnectionTRF.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Points row 0 of the SMS table at the SMSonLine copy instead of the active database. It
    ''' depends on that row already existing, which TabSMS guarantees.
    ''' </summary>
    Public Sub PreparaPerSMSOnLine()

        Dim objConnectionTRF As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                                  & "Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Dim Query As String = ""

        If objConnectionTRF.State = ConnectionState.Closed Then
            objConnectionTRF.Open()
        End If

        Query = "UPDATE SMS SET Percorso=? WHERE ID=0"
        Dim TRF As OleDbCommand
        Dim dataReaderTRF As OleDbDataAdapter
        TRF = New OleDbCommand(Query, objConnectionTRF)
        TRF.Parameters.AddWithValue("@Percorso", Application.StartupPath & "\SMSonLine\Database.mdb")
        dataReaderTRF = TRF.ExecuteScalar()

        If objConnectionTRF.State = ConnectionState.Open Then
            objConnectionTRF.Close()
        End If
    End Sub

    ''' <summary>
    ''' Checks three files the SMS feature needs, in a fixed order, and downloads each missing one
    ''' synchronously when a connection is detected. The function has no declared type, so callers
    ''' receive a boxed Boolean.
    ''' </summary>
    Public Function ControllaFileSMS()

        Try

            If File.Exists(Application.StartupPath & "\Sms_Pub.exe") = False Then
                ' ConnessioneInternet is called again before each download, so every check reads
                ' fresh values of Connessione and StatoInternet.
                ConnessioneInternet()
                ' A download starts only when Connessione is True and StatoInternet has a modem,
                ' LAN or proxy flag; both are read right after ConnessioneInternet is called.
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    downloadSMS1()
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & vbCr & _
                            "Impossibile trovare il file Sms_Pub.exe" & vbCr & _
                            "Il menu SMS sarà inattivo." & vbCr & vbCr & _
                            "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                            "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Sms_Pub.exe.config") = False Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    downloadSMS2()
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & vbCr & _
                            "Impossibile trovare il file Sms_Pub.exe.config" & vbCr & _
                            "Il menu SMS sarà inattivo." & vbCr & vbCr & _
                            "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                            "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Dati_SMS.mdb") = False Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    downloadSMS3()
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & vbCr & _
                            "Impossibile trovare il file Dati_SMS.mdb" & vbCr & _
                            "Il menu SMS sarà inattivo." & vbCr & vbCr & _
                            "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                            "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            ' Reaching here means no check failed. It does not prove that every file exists,
            ' because a download may not have finished or may have failed silently.
            Return True
        Catch ex As Exception
            ' Any exception, including one thrown by a download routine, makes the whole check
            ' fail.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Works like ControllaFileSMS, but hands each download to a BackgroundWorker. It returns True
    ''' straight away without waiting for those downloads to finish.
    ''' </summary>
    Public Function ControllaFileSMSIniziale()

        Try

            If File.Exists(Application.StartupPath & "\Sms_Pub.exe") = False Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    ' A worker that is already running is not restarted, so repeated calls do not
                    ' queue a second download of the same file.
                    If BackgroundWorker4.IsBusy <> True Then
                        ' Start the asynchronous operation.
                        BackgroundWorker4.RunWorkerAsync()
                    End If
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & vbCr & _
                            "Impossibile trovare il file Sms_Pub.exe" & vbCr & _
                            "Il menu SMS sarà inattivo." & vbCr & vbCr & _
                            "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                            "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Sms_Pub.exe.config") = False Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    If BackgroundWorker5.IsBusy <> True Then
                        ' Start the asynchronous operation.
                        BackgroundWorker5.RunWorkerAsync()
                    End If
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & vbCr & _
                            "Impossibile trovare il file Sms_Pub.exe.config" & vbCr & _
                            "Il menu SMS sarà inattivo." & vbCr & vbCr & _
                            "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                            "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Dati_SMS.mdb") = False Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    If BackgroundWorker6.IsBusy <> True Then
                        ' Start the asynchronous operation.
                        BackgroundWorker6.RunWorkerAsync()
                    End If
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & vbCr & _
                            "Impossibile trovare il file Dati_SMS.mdb" & vbCr & _
                            "Il menu SMS sarà inattivo." & vbCr & vbCr & _
                            "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                            "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows the menu entry only before a fixed cutoff date.
    ''' </summary>
    Private Sub ModuloPreventivi()
        Dim data1 As Date = Date.Today.Date
        Dim data2 As Date
        ' TryParse reads the text with the current culture. If parsing fails, data2 stays
        ' Date.MinValue, the comparison is never below zero, and the entry is hidden.
        Date.TryParse("15/10/2010", data2)
        If (Date.Compare(data1, data2) < 0) Then
            ToolStripMenuItem5.Visible = True
        Else
            ToolStripMenuItem5.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same cutoff rule as ModuloPreventivi, for the orders menu entry.
    ''' </summary>
    Private Sub ModuloOrdinazioni()
        Dim data1 As Date = Date.Today.Date
        Dim data2 As Date
        Date.TryParse("15/10/2010", data2)
        If (Date.Compare(data1, data2) < 0) Then
            OrdinazioniToolStripMenuItem.Visible = True
        Else
            OrdinazioniToolStripMenuItem.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Shifts every character code of testo by numero using Asc and Chr. A negative numero reverses
    ''' a positive shift, and an empty string returns an empty string.
    ''' </summary>
    Function Decodifica(ByVal testo As String, ByVal numero As Integer)

        Dim testo2 As String = ""
        Dim i As Integer
        For i = 0 To testo.Length - 1
            testo2 = testo2 & Chr(Asc(testo.Substring(i, 1)) + numero)
        Next
        Return testo2
    End Function


    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click

    End Sub
    ''' <summary>
    ''' Decides between client and server mode from the Table19 row whose CODICE is 'NET', and sets
    ''' TextBox5 to the database path that the rest of the form will use.
    ''' </summary>
    Private Sub controlloCLIENT()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query As String
        Dim NUMCLIENT As Integer
        Dim CAMPOA10 As String
        ' With no NET row, the method goes straight to server mode on the local Database.mdb in
        ' the final Else branch.
        Query = "SELECT count(*) FROM Table19 WHERE CODICE='NET'"
        Dim comClient As New OleDbCommand(Query, objConnection)
        Dim dataReaderClient As OleDbDataReader
        dataReaderClient = comClient.ExecuteReader
        dataReaderClient.Read()
        NUMCLIENT = dataReaderClient(0)
        dataReaderClient.Close()
        If NUMCLIENT > 0 Then
            ' A NULL Clan fails the <>'' test just as an empty one does, so both lead to the
            ' password prompt below.
            Query = "SELECT count(*) FROM Table19 WHERE CODICE='NET' AND Clan<>''"
            Dim comClient2 As New OleDbCommand(Query, objConnection)
            Dim dataReaderClient2 As OleDbDataReader
            dataReaderClient2 = comClient2.ExecuteReader
            dataReaderClient2.Read()
            Dim numpercorso As Integer = dataReaderClient2(0)
            dataReaderClient2.Close()
            If numpercorso > 0 Then
                Dim Percorso As String
                ' Only the first NET row returned is read, even if several exist.
                Query = "SELECT Clan,CampoA10 FROM Table19 WHERE CODICE='NET'"
                Dim comClient3 As New OleDbCommand(Query, objConnection)
                Dim dataReaderClient3 As OleDbDataReader
                dataReaderClient3 = comClient3.ExecuteReader
                dataReaderClient3.Read()
                Percorso = dataReaderClient3(0)
                CAMPOA10 = dataReaderClient3(1).ToString
                dataReaderClient3.Close()
                ' The array has Length+1 slots because a VB array bound is an upper index; the
                ' last slot is never filled.
                Dim percorso2(Percorso.Length) As String
                Dim k As Integer
                For k = 0 To Percorso.Length - 1
                    ' Stored paths are undone by subtracting 3 from each character code, so a
                    ' stored "F" (70) becomes "C" (67). This is the reverse of the +3 applied when
                    ' saving below.
                    percorso2(k) = Chr(Asc(Percorso.Substring(k, 1)) - 3)
                Next
                TextBox5.Text = ""
                Dim l As Integer
                For l = 0 To Percorso.Length - 1
                    TextBox5.Text = TextBox5.Text & percorso2(l)
                Next
                ' Any CampoA10 value other than exactly "Si", including NULL turned into an empty
                ' string by ToString, yields "No".
                If CAMPOA10 = "Si" Then
                    EscluseFatture.Text = "Si"
                Else
                    EscluseFatture.Text = "No"
                End If
                ' Client mode is kept only if the decoded database file exists. Otherwise TextBox5
                ' falls back to the local database.
                If File.Exists(TextBox5.Text) Then
                    MsgBox("Client Collegato.", MsgBoxStyle.Information)
                    Me.Text = "TORVALIO Ottica - modalità Client"
                Else
                    MsgBox("Impossibile trovare il Database del Server remoto." _
                            & vbCr & _
                            "Il software sarà avviato in modalità Server.", MsgBoxStyle.Critical)
                    TextBox5.Text = Application.StartupPath & "\Database.mdb"
                    Me.Text = "TORVALIO Ottica - modalità Server"
                End If
            Else
                Dim StringTranslation As String = InputBox("", "Inserire la password", "")
                ' The expected password changes daily, because it is built from the current month
                ' and day without leading zeros.
                Dim passwordGiusta As String = "27" & Date.Today.Month & "1676" & Date.Today.Day
                If StringTranslation = passwordGiusta Then
                    OpenFileDialog1.InitialDirectory = "C:\"
                    OpenFileDialog1.Filter = "Text Files (*.mdb)|*.mdb"
                    OpenFileDialog1.ShowDialog()
                    ' A cancelled dialog leaves FileName empty, which fails the "Database" test
                    ' and leads to the cancellation message.
                    If OpenFileDialog1.CheckFileExists = True And OpenFileDialog1.FileName.Contains("Database") Then
                        If MsgBox("ATTENZIONE !!!" & vbCr & "Si sta per impostare il percorso di rete del cliente." & vbCr & "PROCEDERE?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Dim PercorsoCodificato As String = ""
                            Dim i As Integer
                            TextBox5.Text = OpenFileDialog1.FileName
                            For i = 0 To OpenFileDialog1.FileName.Length - 1
                                ' Each character code is shifted up by 3 before storing, matching
                                ' the -3 decoding used at startup.
                                PercorsoCodificato = PercorsoCodificato & Chr(Asc(OpenFileDialog1.FileName.Substring(i, 1)) + 3)
                            Next
                            Query = "UPDATE Table19 SET Clan=? WHERE CODICE='NET'"
                            Dim com33Client As OleDbCommand
                            Dim dataReaderClient33 As OleDbDataAdapter
                            com33Client = New OleDbCommand(Query, objConnection)
                            com33Client.Parameters.AddWithValue("@Clan", PercorsoCodificato)
                            dataReaderClient33 = com33Client.ExecuteScalar()
                            MsgBox("Client Collegato.", MsgBoxStyle.Information)
                            Me.Text = "TORVALIO Ottica - modalità Client"
                        Else
                            MsgBox("Operazione annullata!" & vbCr & _
                                   "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                            TextBox5.Text = Application.StartupPath & "\Database.mdb"
                            Me.Text = "TORVALIO Ottica - modalità Server"
                        End If
                    Else
                        MsgBox("Operazione Annullata!" & vbCr & _
                                "Collegamento non effettuato." & vbCr & vbCr & _
                                "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                        TextBox5.Text = Application.StartupPath & "\Database.mdb"
                        Me.Text = "TORVALIO Ottica - modalità Server"
                    End If
                Else
                    MsgBox("Password Errata!" & vbCr & _
                           "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                    TextBox5.Text = Application.StartupPath & "\Database.mdb"
                    Me.Text = "TORVALIO Ottica - modalità Server"
                End If
            End If
        Else
            TextBox5.Text = Application.StartupPath & "\Database.mdb"
            Me.Text = "TORVALIO Ottica - modalità Server"
        End If
        ' The shared connection is always left closed, whichever branch ran.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' The server/client setup is refused when TextBoxiSystem is "1"; otherwise Client_Server is
    ''' called.
    ''' </summary>
    Private Sub ServerClientToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerClientToolStripMenuItem.Click
        Audio("Click")
        If TextBoxiSystem.Text = "1" Then
            MsgBox("Impossibile accedere alle funzioni Server/Clinet." & vbNewLine & "Il Prodotto è in modalità Server Remoto.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Client_Server()
    End Sub


End Class
