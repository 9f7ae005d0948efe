' Composes and sends an email to a supplier, then logs the send in the MySQL Operazioni table. On
' load, the sender fields come from the DatiMail row with ID 0. The recipient comes from the
' supplier card form or, failing that, from the order form, which also fills in the subject and a
' text body built from the order grids. The SMTP host is read last. Sending hides the form and
' runs InvioAsync on a BackgroundWorker, which reaches the controls only through Leggi and Scrivi,
' and closes the form on success. Each method opens objConnection if it is closed and closes it
' again.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Data.OleDb

Public Class zScriviMail2

    ''' <summary>
    ''' Win32 call that returns whether any connection exists and writes the connection-type flag
    ''' bits into Description.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    Dim SMTP As String
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    Dim Utente As String
    ''' <summary>
    ''' The two delegates let Leggi and Scrivi call themselves again on the thread that owns a
    ''' control.
    ''' </summary>
    Private Delegate Function LeggiDelegate(ByVal c As Control) As String
    Private Delegate Sub ScriviDelegate(ByVal c As Control, ByVal t As String)
    ''' <summary>
    ''' Both connection strings are built from Principale's text boxes when this form instance is
    ''' constructed, so later edits to those boxes do not reach an already created instance.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Private Sub ConnessioneInternet()
        Dim Descrizione As Integer
        ' The return value goes to Connessione and the raw flags go to StatoInternet; InvioAsync
        ' reads both right after this call.
        Connessione = InternetGetConnectedState(Descrizione, 0)
        StatoInternet = Descrizione
    End Sub

    Private Sub ScriviMail2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sender fields must be filled first, because riempiDAordinazione copies TextBox1 into the
        ' subject.
        riempicampimittente()
        If zSchedaFornitore.Visible = True Then
            riempicampidestinatario()
        Else
            riempiDAordinazione()
        End If
        ' Preselects the item at index 1 of the priority list, whose text invia_messaggio maps to
        ' a MailPriority.
        ComboBox1.SelectedIndex = 1
        caricaSMTP()
        TextBox6.Focus()
    End Sub

    Private Sub riempicampimittente()
        ' The count query runs before the row is read, so a missing ID 0 row gives placeholder
        ' text instead of reading an empty reader.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String = "SELECT count(*) FROM DatiMail WHERE ID=0"
        Dim Comando As New MySqlCommand(Sql, objConnection)
        Dim RECORD As MySqlDataReader = Comando.ExecuteReader
        RECORD.Read()
        Dim Rec As Integer = RECORD.Item(0)
        RECORD.Close()
        ' Only a count of exactly 1 loads the row. Column 2 becomes the displayed sender name, and
        ' column 1 becomes the From address that InvioAsync checks for "@".
        If Rec = 1 Then
            Sql = "SELECT * FROM DatiMail WHERE ID=0"
            Dim Comando1 As New MySqlCommand(Sql, objConnection)
            Dim RECORD1 As MySqlDataReader = Comando1.ExecuteReader
            RECORD1.Read()
            TextBox1.Text = (RECORD1.Item(2)).ToString
            TextBox2.Text = (RECORD1.Item(1)).ToString
            RECORD1.Close()
        Else
            TextBox1.Text = "Non Specificato"
            TextBox2.Text = "Non Specificato"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub riempicampidestinatario()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Looks up the supplier whose ID sits in the supplier card form. Column 18 is the
        ' recipient address, with column 19 used when column 18 is empty.
        Dim Sql As String = "SELECT * FROM Fornitori WHERE ID=@ID"
        Dim Comando As New MySqlCommand(Sql, objConnection)
        Comando.Parameters.AddWithValue("@ID", zSchedaFornitore.TextBox35.Text)
        Dim RECORD As MySqlDataReader = Comando.ExecuteReader
        RECORD.Read()
        TextBox4.Text = (RECORD.Item(18)).ToString
        If TextBox4.Text = "" Then
            TextBox4.Text = (RECORD.Item(19)).ToString
        End If
        ' Display name is column 1 followed by columns 2 and 3 in parentheses with no space before
        ' them, e.g. "A(B C)".
        TextBox5.Text = (RECORD.Item(1)).ToString & "(" & (RECORD.Item(2)).ToString & " " & (RECORD.Item(3)).ToString & ")"
        RECORD.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    'Riempie il campo destinatario, oggetto e campi TESTO automaticamente se la scrittura della mail è generata da un ordinazione
    Private Sub riempiDAordinazione()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Same supplier lookup as riempicampidestinatario, keyed by the order form's TextBox1, but
        ' the display name is column 1 only.
        Dim Sql As String = "SELECT * FROM Fornitori WHERE ID=@ID"
        Dim Comando As New MySqlCommand(Sql, objConnection)
        Comando.Parameters.AddWithValue("@ID", zVisualOrdinazione.TextBox1.Text)
        Dim RECORD As MySqlDataReader = Comando.ExecuteReader
        RECORD.Read()
        TextBox4.Text = (RECORD.Item(18)).ToString
        If TextBox4.Text = "" Then
            TextBox4.Text = (RECORD.Item(19)).ToString
        End If
        TextBox5.Text = (RECORD.Item(1)).ToString
        RECORD.Close()
        ' The subject and body are built only when the order grid has rows; otherwise they stay as
        ' they are and the connection is left open for caricaSMTP, which opens it only when it is
        ' closed.
        If zVisualOrdinazione.DataGridView1.RowCount > 0 Then
            ' The day of the order comes from the database, while month and year come from the
            ' order form's combo boxes; the three are joined with "/" in the heading.
            Dim Sql1 As String = "SELECT Giorno FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
            Dim Comando1 As New MySqlCommand(Sql1, objConnection)
            Comando1.Parameters.AddWithValue("@Numero", zVisualOrdinazione.ComboBox7.Text)
            Comando1.Parameters.AddWithValue("@Anno", zVisualOrdinazione.ComboBox1.Text)
            Dim RECORD1 As MySqlDataReader = Comando1.ExecuteReader
            RECORD1.Read()
            Dim giorno As Integer = RECORD1.Item(0)
            RECORD1.Close()

            TextBox6.Text = TextBox1.Text & " - Ordinazione"

            Dim i As Integer, Q As Integer

            ' Only the first DatiOrdinazione row is read. Its columns 1 to 9 form the header
            ' block: name, street with number, CAP and place, VAT and fiscal codes, then one more
            ' line.
            Sql1 = "Select * FROM DatiOrdinazione"
            Dim COMANDOCLI As New MySqlCommand(Sql1, objConnection)
            Dim RECORD2 As MySqlDataReader = COMANDOCLI.ExecuteReader
            RECORD2.Read()
            TextBox3.Text = (RECORD2.Item(1)).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & (RECORD2.Item(2)).ToString & "   N° " & (RECORD2.Item(3)).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & "CAP " & (RECORD2.Item(4)).ToString & " - " & (RECORD2.Item(5)).ToString & " - " & (RECORD2.Item(6)).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & "Piva " & (RECORD2.Item(7)).ToString & " - CF " & (RECORD2.Item(8)).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & (RECORD2.Item(9)).ToString & vbCrLf & vbCrLf
            TextBox3.Text = TextBox3.Text & "            ORDINAZIONE DEL " & giorno & "/" & zVisualOrdinazione.ComboBox9.Text & "/" & zVisualOrdinazione.ComboBox1.Text & vbCrLf & vbCrLf
            RECORD2.Close()

            ' Writes one body line per order grid row. Columns 0 and 1 are joined with no
            ' separator between them.
            For i = 0 To zVisualOrdinazione.DataGridView1.RowCount - 1 Step 1
                TextBox3.Text = TextBox3.Text & zVisualOrdinazione.DataGridView1.Item(0, i).Value
                TextBox3.Text = TextBox3.Text & zVisualOrdinazione.DataGridView1.Item(1, i).Value & " "
                ' The code part is written only when column 2 is not empty.
                If zVisualOrdinazione.DataGridView1.Item(2, i).Value <> "" Then
                    TextBox3.Text = TextBox3.Text & "COD:" & zVisualOrdinazione.DataGridView1.Item(2, i).Value & " - "
                End If
                TextBox3.Text = TextBox3.Text & zVisualOrdinazione.DataGridView1.Item(3, i).Value & " - "

                TextBox3.Text = TextBox3.Text & "Prezzo Un. €" & zVisualOrdinazione.DataGridView1.Item(4, i).Value & " "
                TextBox3.Text = TextBox3.Text & "Imponibile €" & zVisualOrdinazione.DataGridView1.Item(5, i).Value & " "
                TextBox3.Text = TextBox3.Text & "iva al " & zVisualOrdinazione.DataGridView1.Item(6, i).Value & "% "
                ' The discount is compared as text against the comma-decimal "0,00", so only that
                ' exact text hides it.
                If zVisualOrdinazione.DataGridView1.Item(7, i).Value <> "0,00" Then
                    TextBox3.Text = TextBox3.Text & "Sconto €" & zVisualOrdinazione.DataGridView1.Item(7, i).Value & " "
                End If
                TextBox3.Text = TextBox3.Text & "Totale €" & zVisualOrdinazione.DataGridView1.Item(8, i).Value & vbCrLf
            Next

            TextBox3.Text = TextBox3.Text & vbCrLf

            ' Reads exactly rows 0 to 3 of the second grid as totals lines. That grid must
            ' therefore have at least four rows.
            For Q = 0 To 3 Step 1
                TextBox3.Text = TextBox3.Text & "Totale Imp € " & zVisualOrdinazione.DataGridView2.Item(0, Q).Value
                TextBox3.Text = TextBox3.Text & "con iva " & zVisualOrdinazione.DataGridView2.Item(1, Q).Value & "% "
                If zVisualOrdinazione.DataGridView2.Item(2, Q).Value <> "0,00" Then
                    TextBox3.Text = TextBox3.Text & "Totale Sconto € " & zVisualOrdinazione.DataGridView2.Item(2, Q).Value
                End If
                TextBox3.Text = TextBox3.Text & "Totale € " & zVisualOrdinazione.DataGridView2.Item(3, Q).Value & vbCrLf
            Next
            TextBox3.Text = TextBox3.Text & vbCrLf

            ' The grand total is cell (1, 0) of the third grid, and the chosen payment type ends
            ' the body.
            TextBox3.Text = TextBox3.Text & "Totale Ordinazione € " & zVisualOrdinazione.DataGridView3.Item(1, 0).Value & vbCrLf
            TextBox3.Text = TextBox3.Text & vbCrLf
            TextBox3.Text = TextBox3.Text & "Tipo di Pagamento Previsto " & zVisualOrdinazione.ComboBox4.Text

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox3.Text = ""
    End Sub


    ''' <summary>
    ''' The user name is captured here on the UI thread before the worker starts. The form stays
    ''' hidden until RunWorkerCompleted shows it again, and this message appears at once, not when
    ''' sending ends.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If BackgroundWorker1.IsBusy <> True Then
            Utente = Principale.TextBox6.Text
            Me.Hide()
            BackgroundWorker1.RunWorkerAsync()
            MsgBox("Inoltro mail..." + Chr(13) + "Attendere il messaggio di completamento.", MsgBoxStyle.Information)
        Else
            MsgBox("Invio mail già in esecuzione...", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so every control is read and written through Leggi and Scrivi.
    ''' The sender check only looks for an "@" anywhere in the text.
    ''' </summary>
    Private Sub InvioAsync()
        If Leggi(TextBox2).IndexOf("@") = -1 Then
            MsgBox("La mail specificata per il mittente" + Chr(13) + "non è conforme al formato degli indirizzi di posta elettronica." + Chr(13) + "Impossibile procedere!", MsgBoxStyle.Exclamation)
        Else
            ConnessioneInternet()
            ' A modem, LAN or proxy connection among the flags counts as online. Any other
            ' combination goes to an error message.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                ' If sending throws, the exception leaves InvioAsync, so the log insert and the
                ' close are skipped and RunWorkerCompleted reports e.Error.
                invia_messaggio()
                MsgBox("L'e-mail è stata inoltrata al server.", MsgBoxStyle.Information)
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim Mess As String = Utente
                ' Single quotes in the sender boxes are doubled here and halved again after the
                ' insert, so the boxes end with their original text.
                Scrivi(TextBox1, Leggi(TextBox1).Replace("'", "''"))
                Scrivi(TextBox2, Leggi(TextBox2).Replace("'", "''"))

                ' Data and Ora come from Principale.DataMySql with format "D". The time parts are
                ' not zero padded, e.g. 9:5:3. Text and user are passed as parameters.
                Dim sql As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
                Dim COMANDOCLIENTI As New MySqlCommand(sql, objConnection)
                COMANDOCLIENTI.Parameters.AddWithValue("@Testo", "Inviata Mail a " & Leggi(TextBox4))
                COMANDOCLIENTI.Parameters.AddWithValue("@Utente", Mess)
                Dim RECORD As MySqlDataAdapter = COMANDOCLIENTI.ExecuteScalar

                Scrivi(TextBox1, Leggi(TextBox1).Replace("''", "'"))
                Scrivi(TextBox2, Leggi(TextBox2).Replace("''", "'"))
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                ' Close must run on the UI thread. Closing disposes the form, so
                ' RunWorkerCompleted's IsDisposed check then skips Show.
                Me.Invoke(New MethodInvoker(AddressOf Me.Close))
            ElseIf Connessione = True And StatoInternet <> 81 And StatoInternet <> 18 Then
                MsgBox("Impossibile inoltrare l'e-mail al server." + Chr(13) + "Il computer è collegato ad una rete locale" + Chr(13) + "ma non ha acesso ad Internet." + Chr(13) + Chr(13) + "Stato Rete: " & StatoInternet, MsgBoxStyle.Critical)
            Else
                MsgBox("Impossibile inoltrare l'e-mail al server." + Chr(13) + "Il computer non risulta collegato ad Internet." + Chr(13) + Chr(13) + "Stato rete: " & StatoInternet, MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    'VEDIAMO QUALE SMTP è ACCESO PER L'INVIO MESSAGGIO
    Private Sub caricaSMTP()
        ' Sets the SMTP field that invia_messaggio passes to SmtpClient, so it must run before any
        ' send.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String = "SELECT count(*) FROM SMTP WHERE ID=0"
        Dim Comando As New MySqlCommand(Sql, objConnection)
        Dim RECORD As MySqlDataReader = Comando.ExecuteReader
        RECORD.Read()
        Dim Rec As Integer = RECORD.Item(0)
        RECORD.Close()
        ' Any count above zero reads the ID 0 row; with no row, a fixed default host is used.
        If Rec > 0 Then
            Sql = "SELECT SMTP FROM SMTP WHERE ID=0"
            Dim Comando1 As New MySqlCommand(Sql, objConnection)
            Dim RECORD1 As MySqlDataReader = Comando1.ExecuteReader
            RECORD1.Read()
            SMTP = (RECORD1.Item(0))
            RECORD1.Close()
        Else
            SMTP = "out.alice.it"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub invia_messaggio()
        Dim Email As New MailMessage()
        ' Both addresses are parsed by MailAddress and the recipient collection, which throw on
        ' malformed text. The exception then reaches RunWorkerCompleted.
        Email.From = New MailAddress(Leggi(TextBox2))
        Email.To.Add(Leggi(TextBox4))
        ' Text outside the three names leaves the message at its default normal priority.
        Select Case Leggi(ComboBox1)
            Case "Alta"
                Email.Priority = MailPriority.High
            Case "Normale"
                Email.Priority = MailPriority.Normal
            Case "Bassa"
                Email.Priority = MailPriority.Low
        End Select
        Email.Subject = Leggi(TextBox6)
        Email.Body = Leggi(TextBox3)
        ' An attachment is added only when the path is not empty and the file exists; otherwise
        ' the mail goes out without one and without a warning.
        If Leggi(TextBox7) <> "" Then
            If System.IO.File.Exists(Leggi(TextBox7)) Then
                Dim Allegato1 As New Attachment(Leggi(TextBox7))
                Email.Attachments.Add(Allegato1)
            End If
        End If
        ' The client gets only the host name, so the library's configured or default port and
        ' credentials apply.
        Dim ClientSmtp As New SmtpClient(SMTP)
        Try
            ClientSmtp.Send(Email)
        Finally
            ClientSmtp.Dispose()
            Email.Dispose()
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox7.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Clearing the name stops the dialog from suggesting the previous choice; only an OK
        ' result replaces the attachment path.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Tutti(*.*)|*.*"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox7.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Rejects every typed character, so the priority can only be picked from the list.
        e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' At exactly 30000 characters every key except backspace (code 8) is swallowed with a beep
        ' and a red warning.
        If TextBox3.TextLength = 30000 And Asc(e.KeyChar) <> 8 Then
            Label8.ForeColor = Color.Red
            Label8.Text = "(" & TextBox3.TextLength & "/30000) Limite massimo!!!"
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        ' Updates the length counter on every change and turns it orange at the limit, black
        ' otherwise.
        If TextBox3.TextLength = 30000 Then
            Label8.ForeColor = Color.Orange
        Else
            Label8.ForeColor = Color.Black
        End If
        Label8.Text = "(" & TextBox3.TextLength & "/30000)"
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closes any open DatiMail default instance and shows it again as an MDI child of
        ' Principale.
        DatiMail.Close()
        DatiMail.MdiParent = Principale
        DatiMail.Show()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Reloads the sender fields from DatiMail, e.g. after its data has been changed.
        riempicampimittente()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs on a thread-pool thread; exceptions thrown here arrive as e.Error in
        ' RunWorkerCompleted.
        InvioAsync()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Runs after DoWork on the thread that started the worker, so it can show messages and
        ' touch the form directly.
        If e.Error IsNot Nothing Then
            MsgBox("Errore durante l'invio della mail:" + Chr(13) + e.Error.Message, MsgBoxStyle.Critical)
        End If
        ' Shows the form again when the send did not close it.
        If Not Me.IsDisposed Then
            Me.Show()
        End If
    End Sub

    Private Function Leggi(ByVal c As Control) As String
        ' From another thread, the function calls itself through Invoke on the control's owner
        ' thread. There InvokeRequired is false and Text is returned to the waiting caller.
        If c.InvokeRequired Then
            Return CStr(c.Invoke(New LeggiDelegate(AddressOf Leggi), c))
        End If
        Return c.Text
    End Function

    Private Sub Scrivi(ByVal c As Control, ByVal t As String)
        ' Same pattern as Leggi; Invoke blocks until the text has been set on the owner thread.
        If c.InvokeRequired Then
            c.Invoke(New ScriviDelegate(AddressOf Scrivi), c, t)
        Else
            c.Text = t
        End If
    End Sub
End Class
