' Sends one e-mail (subject, body, optional attachment, priority) to each client, employee,
' supplier and agent in the Access database that has an address, for the categories that are
' ticked. The sender comes from the DatiMail table and the SMTP host from the SMTP table, both
' read when the form loads. Button1 starts the background worker, which hands inviamail back to
' the form's thread. inviamail checks the sender and the connection, then walks each ticked table
' and calls invia_messaggio once per address. invia_messaggio tallies failures in two fields that
' inviamail reports and then resets. Every method shares objConnection, opening it only if it is
' closed and closing it again when done.
Imports System.Data.OleDb

Public Class ScriviMailM
    ''' <summary>
    ''' Count of sends that failed during the current run. invia_messaggio raises it and inviamail
    ''' sets it back to zero after reporting.
    ''' </summary>
    Dim ImpossibileMail As Integer = 0
    Dim DestimatariImpossibili As String = ""
    ''' <summary>
    ''' SMTP host name, set once by caricaSMTP on load and used for every SmtpClient.
    ''' </summary>
    Dim SMTP As String
    ''' <summary>
    ''' Flags returned by InternetGetConnectedState through its ByRef argument, also printed in the
    ''' error messages.
    ''' </summary>
    Dim StatoInternet As Integer
    ''' <summary>
    ''' Boolean result of the same call; inviamail needs both it and the flags.
    ''' </summary>
    Dim Connessione As Boolean
    ''' <summary>
    ''' The connection string is built when the form is created, from the path in Principale at
    ''' that moment. Later edits there do not reach this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' wininet call: it returns whether the machine is connected and fills Description with a flag
    ''' set.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean

    ''' <summary>
    ''' Refreshes Connessione and StatoInternet just before a send, so the check reflects the state
    ''' at that moment and not at load.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim ret As Integer
        Connessione = InternetGetConnectedState(ret, 0)
        StatoInternet = ret
    End Sub

    ''' <summary>
    ''' Order on load: sender fields first, then the second priority item, then the SMTP host, then
    ''' focus on the subject. Priority is later matched by the combo's text, so text other than
    ''' Alta/Normale/Bassa leaves the message at its default priority.
    ''' </summary>
    Private Sub ScriviMailM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicampimittente()
        ComboBox1.SelectedIndex = 1
        caricaSMTP()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Counts DatiMail rows with ID=0 before reading them, and fills the fields only when there is
    ''' exactly one. With zero or several rows both fields show "Non Specificato", which has no "@",
    ''' so inviamail refuses to send until the sender data is set. TextBox1 takes column 2 and
    ''' TextBox2 takes column 1; TextBox2 is the address used as sender.
    ''' </summary>
    Private Sub riempicampimittente()
        Dim sSQL As String
        Dim cmd As OleDbCommand
        Dim dt As OleDbDataReader
        Dim Conta As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sSQL = "SELECT count(*) FROM DatiMail WHERE ID=0"
        cmd = New OleDbCommand(sSQL, objConnection)
        dt = cmd.ExecuteReader
        dt.Read()
        Conta = dt(0)
        dt.Close()
        If Conta = 1 Then
            ' estraggo i dati
            sSQL = "SELECT * FROM DatiMail WHERE ID=0"
            Dim cmd2 As New OleDbCommand(sSQL, objConnection)
            Dim dt3 As OleDbDataReader
            dt3 = cmd2.ExecuteReader
            dt3.Read()
            TextBox1.Text = dt3(2).ToString
            TextBox2.Text = dt3(1).ToString
            dt3.Close()
        Else
            TextBox1.Text = "Non Specificato"
            TextBox2.Text = "Non Specificato"
        End If
        ' Closes the shared connection so the next method finds it closed and opens it itself.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox3.Text = ""
    End Sub

    ''' <summary>
    ''' IsBusy stops a second run from starting while one is under way. Because DoWork waits for
    ''' inviamail to finish, the worker stays busy for the whole send.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If BackgroundWorker1.IsBusy = False Then
            BackgroundWorker1.RunWorkerAsync()
        Else
            MsgBox("Il processo di invio e-mail è in esecuzione.", MsgBoxStyle.Information)

        End If
    End Sub

    ''' <summary>
    ''' Copies the controls into locals once, then sends to each ticked category in a fixed order:
    ''' Clienti, Dipendenti, Fornitori, Rappresentanti. It logs one entry in Operazioni and shows a
    ''' summary based on NumMailTOT and ImpossibileMail.
    ''' </summary>
    Private Sub inviamail()
        Dim NumMailTOT As Integer = 0
        Dim destinatario As String = ""
        Dim Mittente As String = TextBox2.Text
        Dim FileAllegato As String = TextBox7.Text
        Dim oggetto As String = TextBox6.Text
        Dim corpo As String = TextBox3.Text
        Dim sSQL As String
        ' Unless at least one category is ticked, nothing is checked or sent and only the message
        ' at the end appears.
        If CheckBox2.Checked = True Or CheckBox3.Checked = True Or CheckBox4.Checked = True Or CheckBox5.Checked = True Then
            Dim Tipo As String = ""
            ' The only check on the sender is the presence of "@"; the From address itself is
            ' parsed by MailAddress, and a failure there is counted per recipient.
            If Mittente.ToString.IndexOf("@") = -1 Then
                MsgBox("La mail specificata per il mittente" & vbCr & "non è conforme al formato degli indirizzi di posta elettronica." & vbCr & "Impossibile procedere!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ConnessioneInternet()
            ' A modem, LAN or proxy flag in the state counts as online. Any other value, or a false return,
            ' leads to the error messages below.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                ' Each category block counts the rows first and adds them to NumMailTOT, then
                ' takes one away for each row with no address. Example: 10 clients, 2 without any
                ' address and 1 failed send give NumMailTOT 8 and the message "Inviate 7 su 8".
                ' Conta2 is a String that VB converts for the sum, the comparison and the loop
                ' bound.
                If CheckBox2.Checked = True Then
                    Tipo = "Clienti "
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    sSQL = "SELECT count(*) FROM Anagrafica WHERE 1"
                    Dim cmd2 As New OleDbCommand(sSQL, objConnection)
                    Dim dt2 As OleDbDataReader
                    Dim Conta2 As String
                    dt2 = cmd2.ExecuteReader
                    dt2.Read()
                    Conta2 = dt2(0)
                    dt2.Close()
                    NumMailTOT = NumMailTOT + Conta2
                    If Conta2 > 0 Then
                        sSQL = "SELECT Mail1,Mail2 FROM Anagrafica WHERE 1"
                        Dim cmd3 As New OleDbCommand(sSQL, objConnection)
                        Dim dt3 As OleDbDataReader
                        dt3 = cmd3.ExecuteReader
                        ' The loop stops at the counted number or when the reader runs out,
                        ' whichever comes first, so rows removed between the count and the read do
                        ' not cause a read past the end.
                        For t As Integer = 0 To Conta2 - 1
                            If Not dt3.Read() Then Exit For
                            ' Mail1 is preferred and Mail2 is used only when Mail1 is empty; a
                            ' null field reads as an empty string through ToString.
                            destinatario = dt3(0).ToString
                            If destinatario = "" Then
                                destinatario = dt3(1).ToString
                            End If
                            If destinatario <> "" Then
                                Call invia_messaggio(destinatario, Mittente, FileAllegato, oggetto, corpo)
                            Else
                                ' Rows with neither address are neither sent nor counted in the
                                ' total.
                                NumMailTOT = NumMailTOT - 1
                            End If
                        Next
                        dt3.Close()
                    End If
                    ' The connection is closed after each category, and the next block opens it
                    ' again.
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End If

                ' Same pattern for Dipendenti; Tipo collects the ticked category names, each
                ' followed by a space, e.g. "Clienti Dipendenti ".
                If CheckBox3.Checked = True Then
                    Tipo = Tipo & "Dipendenti "
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    sSQL = "SELECT count(*) FROM Dipendenti WHERE 1"
                    Dim cmd2 As New OleDbCommand(sSQL, objConnection)
                    Dim dt2 As OleDbDataReader
                    Dim Conta2 As String
                    dt2 = cmd2.ExecuteReader
                    dt2.Read()
                    Conta2 = dt2(0)
                    dt2.Close()
                    NumMailTOT = NumMailTOT + Conta2
                    If Conta2 > 0 Then
                        sSQL = "SELECT Mail1,Mail2 FROM Dipendenti WHERE 1"
                        Dim cmd3 As New OleDbCommand(sSQL, objConnection)
                        Dim dt3 As OleDbDataReader
                        dt3 = cmd3.ExecuteReader
                        For t As Integer = 0 To Conta2 - 1
                            If Not dt3.Read() Then Exit For
                            destinatario = dt3(0).ToString
                            If destinatario = "" Then
                                destinatario = dt3(1).ToString
                            End If
                            If destinatario <> "" Then
                                Call invia_messaggio(destinatario, Mittente, FileAllegato, oggetto, corpo)
                            Else
                                NumMailTOT = NumMailTOT - 1
                            End If
                        Next
                        dt3.Close()
                    End If
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End If
                ' Same pattern for Fornitori.
                If CheckBox4.Checked = True Then
                    Tipo = Tipo & "Fornitori "
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    sSQL = "SELECT count(*) FROM Fornitori WHERE 1"
                    Dim cmd2 As New OleDbCommand(sSQL, objConnection)
                    Dim dt2 As OleDbDataReader
                    Dim Conta2 As String
                    dt2 = cmd2.ExecuteReader
                    dt2.Read()
                    Conta2 = dt2(0)
                    dt2.Close()
                    NumMailTOT = NumMailTOT + Conta2
                    If Conta2 > 0 Then
                        sSQL = "SELECT Mail1,Mail2 FROM Fornitori WHERE 1"
                        Dim cmd3 As New OleDbCommand(sSQL, objConnection)

                        Dim dt3 As OleDbDataReader
                        dt3 = cmd3.ExecuteReader
                        For t As Integer = 0 To Conta2 - 1
                            If Not dt3.Read() Then Exit For
                            destinatario = dt3(0).ToString
                            If destinatario = "" Then
                                destinatario = dt3(1).ToString
                            End If
                            If destinatario <> "" Then
                                Call invia_messaggio(destinatario, Mittente, FileAllegato, oggetto, corpo)
                            Else
                                NumMailTOT = NumMailTOT - 1
                            End If
                        Next
                        dt3.Close()
                    End If
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()

                    End If
                End If
                ' Same pattern for Rappresentanti.
                If CheckBox5.Checked = True Then
                    Tipo = Tipo & "Rappresentanti "
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    sSQL = "SELECT count(*) FROM Rappresentanti WHERE 1"
                    Dim cmd2 As New OleDbCommand(sSQL, objConnection)
                    Dim dt2 As OleDbDataReader
                    Dim Conta2 As String
                    dt2 = cmd2.ExecuteReader
                    dt2.Read()
                    Conta2 = dt2(0)
                    dt2.Close()
                    NumMailTOT = NumMailTOT + Conta2
                    If Conta2 > 0 Then
                        sSQL = "SELECT Mail1,Mail2 FROM Rappresentanti WHERE 1"
                        Dim cmd3 As New OleDbCommand(sSQL, objConnection)
                        Dim dt3 As OleDbDataReader
                        dt3 = cmd3.ExecuteReader
                        For t As Integer = 0 To Conta2 - 1
                            If Not dt3.Read() Then Exit For
                            destinatario = dt3(0).ToString
                            If destinatario = "" Then
                                destinatario = dt3(1).ToString
                            End If
                            If destinatario <> "" Then
                                Call invia_messaggio(destinatario, Mittente, FileAllegato, oggetto, corpo)
                            Else
                                NumMailTOT = NumMailTOT - 1
                            End If
                        Next
                        dt3.Close()
                    End If
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End If
                'Registrazione dell'operazione
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                ' The operator name comes from Principale at the moment of sending.
                Dim Utente As String = Principale.TextBox6.Text
                TextBox1.Text = TextBox1.Text.Replace("'", "''")
                TextBox2.Text = TextBox2.Text.Replace("'", "''")
                sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
                Dim cmdOPERAZIONE As New OleDbCommand(sSQL, objConnection)
                ' Date and time are stored as text; the time is hour and minute without padding,
                ' so 9:05 is written "9:5".
                cmdOPERAZIONE.Parameters.AddWithValue("@Data", CStr(Now.Date))
                cmdOPERAZIONE.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
                cmdOPERAZIONE.Parameters.AddWithValue("@Testo", "Inviata Mail a Tutti i" & Tipo)
                cmdOPERAZIONE.Parameters.AddWithValue("@Utente", Utente)
                Dim dtOPERAZIONE As OleDbDataAdapter = cmdOPERAZIONE.ExecuteScalar
                TextBox1.Text = TextBox1.Text.Replace("''", "'")
                TextBox2.Text = TextBox2.Text.Replace("''", "'")
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                ' Failures are reported with the list of addresses and then cleared, so the next
                ' run starts from zero. With no failures nothing needs resetting.
                If ImpossibileMail > 0 Then
                    MsgBox("Inviate " & NumMailTOT - ImpossibileMail & " su " & NumMailTOT & " e-mail." & vbCr & "Impossibile inoltrare l'e-mail a " & DestimatariImpossibili & "." & vbCr & "Riprovare in seguito.", MsgBoxStyle.Critical)
                    ImpossibileMail = 0
                    DestimatariImpossibili = ""
                Else
                    MsgBox("Inviate Correttamente tutte le " & NumMailTOT & " e-mail.", MsgBoxStyle.Information)
                End If
            Else
                ' Reached when the call returned false or none of the three low flags is set. A
                ' true result with a state other than the two listed values gets the local-network
                ' message; a false result, or either listed value, gets the not-connected message.
                If Connessione = True And (StatoInternet <> &H51 And StatoInternet <> 18) Then
                    MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & "Il computer è collegato ad una rete locale" & vbCr & "ma non ha acesso ad Internet." & vbCr & vbCr & "Stato Rete: " & StatoInternet, MsgBoxStyle.Critical)
                Else
                    MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & "Il computer non risulta collegato ad Internet." & vbCr & vbCr & "Stato rete: " & StatoInternet, MsgBoxStyle.Critical)
                End If
            End If
        Else
            MsgBox("Selezionare almeno una delle categorie a cui inviare le mail", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Counts SMTP rows with ID=0. Any positive count reads the SMTP column of the first such row;
    ''' otherwise a fixed default host is used. Unlike riempicampimittente, several rows are
    ''' accepted here.
    ''' </summary>
    Private Sub caricaSMTP()
        Dim sSQL As String
        Dim cmd As OleDbCommand
        Dim dt As OleDbDataReader
        Dim Conta As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sSQL = "SELECT count(*) FROM SMTP WHERE ID=0"
        cmd = New OleDbCommand(sSQL, objConnection)
        dt = cmd.ExecuteReader
        dt.Read()
        Conta = dt(0)
        dt.Close()
        If Conta > 0 Then
            sSQL = "SELECT SMTP FROM SMTP WHERE ID=0"
            Dim cmd2 As New OleDbCommand(sSQL, objConnection)
            Dim dt2 As OleDbDataReader
            dt2 = cmd2.ExecuteReader
            dt2.Read()
            SMTP = dt2(0)
            dt2.Close()
        Else
            SMTP = "out.alice.it"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
    End Sub

    ''' <summary>
    ''' Parameters are untyped, so they arrive as Object. One MailMessage and one SmtpClient are
    ''' built per recipient, and any exception in building or sending only adds that address to the
    ''' failure tally, so the remaining recipients still get the mail.
    ''' </summary>
    Private Sub invia_messaggio(ByVal indirizzoDestinatario, ByVal indirizzoMittente, ByVal fileAllegato, ByVal mailOggetto, ByVal mailCorpo)
        'Codice per inviare messaggi
        Dim email As New System.Net.Mail.MailMessage()
        Dim server As System.Net.Mail.SmtpClient = Nothing
        ' Failures while building or sending the message are caught and counted.
        Try
            email.From = New System.Net.Mail.MailAddress(indirizzoMittente)
            email.To.Add(indirizzoDestinatario)
            Select Case ComboBox1.Text
                Case "Alta"
                    email.Priority = System.Net.Mail.MailPriority.High
                Case "Normale"
                    email.Priority = System.Net.Mail.MailPriority.Normal

                Case "Bassa"
                    email.Priority = System.Net.Mail.MailPriority.Low
            End Select
            email.Subject = mailOggetto

            email.Body = mailCorpo
            ' The attachment is added only when a path is given and the file exists; a missing
            ' file sends the mail without it and counts no failure.
            If fileAllegato <> "" Then
                If IO.File.Exists(fileAllegato) Then
                    Dim at As New System.Net.Mail.Attachment(fileAllegato)
                    email.Attachments.Add(at)
                End If
            End If
            ' The client uses the host loaded by caricaSMTP with its default port and no
            ' credentials set here.
            server = New System.Net.Mail.SmtpClient(SMTP)

            server.Send(email)
        Catch ex As Exception
            ImpossibileMail = ImpossibileMail + 1
            DestimatariImpossibili = DestimatariImpossibili & " " & indirizzoDestinatario & ";"
        Finally
            ' The message is disposed here together with its attachments. server is still Nothing
            ' if the failure came before it was created, and in that case TryCast yields Nothing
            ' and the client dispose is skipped.
            email.Dispose()
            Dim d As IDisposable = TryCast(server, IDisposable)
            If d IsNot Nothing Then d.Dispose()
        End Try

    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox7.Text = ""
    End Sub

    ''' <summary>
    ''' Picks the attachment path; Button6 clears it.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Tutti(*.*)|*.*"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            TextBox7.Text = OpenFileDialog1.FileName

        End If
    End Sub

    ''' <summary>
    ''' Swallows typed characters, so the priority can only be chosen from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When the body is exactly 30000 characters, every key except backspace (code 8) is refused,
    ''' with a red label and a beep.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If TextBox3.TextLength = 30000 And Asc(e.KeyChar) <> 8 Then
            Label8.ForeColor = Color.Red
            Label8.Text = "(" & TextBox3.TextLength & "/30000) Limite massimo!!!"
            Beep()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the counter label current, in orange at exactly 30000 and in black otherwise.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If TextBox3.TextLength = 30000 Then
            Label8.ForeColor = Color.Orange
        Else
            Label8.ForeColor = Color.Black
        End If
        Label8.Text = "(" & TextBox3.TextLength & "/30000)"
    End Sub

    ''' <summary>
    ''' Closing DatiMail before Show makes it open anew as an MDI child of Principale.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        DatiMail.Close()
        DatiMail.MdiParent = Principale
        DatiMail.Show()
    End Sub

    ''' <summary>
    ''' Re-reads the sender fields from DatiMail, e.g. after they have been edited in the DatiMail
    ''' form.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempicampimittente()
    End Sub

    ''' <summary>
    ''' The worker started by Button1 runs inviamail on the form's thread, since it reads and writes the controls.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Invoke blocks the worker thread until inviamail returns on the form's thread.
        Me.Invoke(New MethodInvoker(AddressOf inviamail))
    End Sub
End Class
