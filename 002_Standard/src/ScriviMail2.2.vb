' Prepares and sends a supplier email from this form. On load it fills the sender from the
' DatiMail table and the recipient from the Fornitori table. When opened from the order view, it
' also writes a plain-text order summary into the body, then reads the SMTP host. Button1 starts
' BackgroundWorker1, whose DoWork runs InvioAsync; that checks the sender address and the
' connection state, calls invia_messaggio and then logs a row in Operazioni. All database methods
' share the single objConnection, each opening it when it is closed, so they are meant to run one
' after another.
Imports System.Data.OleDb
Imports System.Web.Mail.MailMessage
Imports System.Net.Mail

Public Class ScriviMail2
    ''' <summary>
    ''' Returns True when the system reports a connection and writes its connection flags into
    ''' Description; ConnessioneInternet copies both results into the fields below.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, _
                                                                     ByVal ReservedValue As Integer) As Boolean

    'Dichiarazioni delle variabili di stato
    Dim SMTP As String
    ''' <summary>
    ''' Raw flag value from the last InternetGetConnectedState call; InvioAsync masks it to choose a
    ''' branch and shows it in its error messages.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean

    ''' <summary>
    ''' Built when the form instance is created, so the database path is whatever
    ''' Principale.TextBox5 holds at that moment; later edits to that box are not picked up by this
    ''' instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Refreshes Connessione and StatoInternet; InvioAsync calls it right before deciding whether
    ''' to send.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim state As Integer
        Connessione = InternetGetConnectedState(state, 0)
        StatoInternet = state
    End Sub

    ''' <summary>
    ''' The sender must be filled first because riempiDAordinazione builds the subject from
    ''' TextBox1. A visible SchedaFornitore selects the supplier-card path; otherwise the recipient
    ''' and body come from VisualOrdinazione.
    ''' </summary>
    Private Sub ScriviMail2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicampimittente()
        If SchedaFornitore.Visible = True Then
            riempicampidestinatario()
        Else
            riempiDAordinazione()
        End If
        ' Index 1 picks the second priority entry; invia_messaggio maps the combo text Alta,
        ' Normale or Bassa to a MailPriority.
        ComboBox1.SelectedIndex = 1
        caricaSMTP()
        TextBox6.Focus()
    End Sub

    Private Sub riempicampimittente()
        Dim strSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The sender rows with ID 0 are counted first, so a missing record leads to placeholders
        ' instead of reading from an empty reader.
        strSQL = "SELECT count(*) FROM DatiMail WHERE ID=0"
        Dim objCommand0 As OleDbCommand
        Dim objReader0 As OleDbDataReader
        Dim UtentiEsiste As Integer
        objCommand0 = New OleDbCommand(strSQL, objConnection)
        objReader0 = objCommand0.ExecuteReader()
        objReader0.Read()

        UtentiEsiste = objReader0(0)

        objReader0.Close()

        ' Only a count of exactly 1 loads the record; a count of 0, or of more than 1, shows "Non
        ' Specificato" in both boxes.
        If UtentiEsiste = 1 Then
            strSQL = "SELECT * FROM DatiMail WHERE ID=0"
            Dim objCommand As New OleDbCommand(strSQL, objConnection)
            Dim objReader As OleDbDataReader
            objReader = objCommand.ExecuteReader()
            objReader.Read()

            ' Column 2 fills TextBox1, which later starts the subject, and column 1 fills
            ' TextBox2, which becomes the From address.
            TextBox1.Text = objReader(2).ToString
            TextBox2.Text = objReader(1).ToString

            objReader.Close()
        Else
            TextBox1.Text = "Non Specificato"
            TextBox2.Text = "Non Specificato"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub riempicampidestinatario()
        Dim strSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Looks up the supplier by the ID shown on the supplier card.
        strSQL = "SELECT * FROM Fornitori WHERE ID=?"
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        objCommand = New OleDbCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@ID", SchedaFornitore.TextBox35.Text)
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        ' Column 18 is preferred as the recipient address. If it is empty, column 19 is used; for
        ' example, an empty column 18 and a filled column 19 put the column 19 value into
        ' TextBox4.
        TextBox4.Text = objReader(18).ToString
        If TextBox4.Text = "" Then
            TextBox4.Text = objReader(19).ToString
        Else
        End If
        ' Display text is column 1 followed by columns 2 and 3 in parentheses, separated by a
        ' space.
        TextBox5.Text = objReader(1).ToString & "(" & objReader(2).ToString & " " & objReader(3).ToString & ")"

        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same recipient lookup as riempicampidestinatario, keyed by the order view's supplier ID.
    ''' When the order grid has rows, it also builds the subject and the order text in the body.
    ''' </summary>
    Private Sub riempiDAordinazione()
        Dim strSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strSQL = "SELECT * FROM Fornitori WHERE ID=?"
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        objCommand = New OleDbCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@ID", VisualOrdinazione.TextBox1.Text)
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        TextBox4.Text = objReader(18).ToString
        If TextBox4.Text = "" Then
            TextBox4.Text = objReader(19).ToString
        Else
        End If
        ' Unlike the supplier-card path, only column 1 is shown here.
        TextBox5.Text = objReader(1).ToString
        objReader.Close()

        ' With no order rows, no subject or body text is generated.
        If VisualOrdinazione.DataGridView1.RowCount > 0 Then

            'VISUALIZZAZIONE DELL'ORDINAZIONE SUL MODULO DI INVIO MAIL
            Dim strSQL3 As String = "SELECT Giorno FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
            Dim objCommand3 As OleDbCommand
            Dim objReader3 As OleDbDataReader
            objCommand3 = New OleDbCommand(strSQL3, objConnection)
            objCommand3.Parameters.AddWithValue("@Numero", VisualOrdinazione.ComboBox7.Text)
            objCommand3.Parameters.AddWithValue("@Anno", VisualOrdinazione.ComboBox1.Text)
            objReader3 = objCommand3.ExecuteReader()
            objReader3.Read()
            ' The day comes from the Ordinazioni row that matches the order number and year; the
            ' month and year in the date line below come from the order view's combos.
            Dim giornoOrdine As Integer = objReader3(0)
            objReader3.Close()

            TextBox6.Text = TextBox1.Text + " - " + "Ordinazione"

            ' Only the first DatiOrdinazione row is read; its columns 1 to 9 form the heading
            ' lines with the N°, CAP, Piva and CF labels.
            strSQL = "Select * FROM DatiOrdinazione"
            Dim objCommand2 As OleDbCommand
            Dim objReader2 As OleDbDataReader
            objCommand2 = New OleDbCommand(strSQL, objConnection)
            objReader2 = objCommand2.ExecuteReader()
            objReader2.Read()
            TextBox3.Text = objReader2(1).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & objReader2(2).ToString & "   N° " & _
            objReader2(3).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & "CAP " & objReader2(4).ToString & " - " & _
            objReader2(5).ToString & " - " & objReader2(6).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & "Piva " & objReader2(7).ToString & " - CF " & _
            objReader2(8).ToString & vbCrLf
            TextBox3.Text = TextBox3.Text & objReader2(9).ToString & vbCrLf & vbCrLf

            ' The date is assembled as day/month/year, with the day from the query and the other
            ' two parts taken as the combo texts stand.
            TextBox3.Text = TextBox3.Text & "            ORDINAZIONE DEL " & giornoOrdine & _
            "/" & VisualOrdinazione.ComboBox9.Text & "/" & VisualOrdinazione.ComboBox1.Text & vbCrLf & vbCrLf
            objReader2.Close()
            Dim f As Integer
            ' One body line per order row from grid columns 0 to 8. The COD part appears only when
            ' column 2 is non-empty, and the Sconto part only when column 7 differs from the text
            ' "0,00", so a row whose discount reads 0,00 omits it.
            For f = 0 To VisualOrdinazione.DataGridView1.RowCount - 1
                TextBox3.Text = TextBox3.Text & VisualOrdinazione.DataGridView1.Item(0, f).Value
                TextBox3.Text = TextBox3.Text & VisualOrdinazione.DataGridView1.Item(1, f).Value & " "
                If VisualOrdinazione.DataGridView1.Item(2, f).Value <> "" Then
                    TextBox3.Text = TextBox3.Text & "COD:" & VisualOrdinazione.DataGridView1.Item(2, f).Value & " - "
                Else
                End If
                TextBox3.Text = TextBox3.Text & VisualOrdinazione.DataGridView1.Item(3, f).Value & " - "
                TextBox3.Text = TextBox3.Text & "Prezzo Un. €" & VisualOrdinazione.DataGridView1.Item(4, f).Value & " "
                TextBox3.Text = TextBox3.Text & "Imponibile €" & VisualOrdinazione.DataGridView1.Item(5, f).Value & " "
                TextBox3.Text = TextBox3.Text & "iva al " & VisualOrdinazione.DataGridView1.Item(6, f).Value & "% "
                If VisualOrdinazione.DataGridView1.Item(7, f).Value <> "0,00" Then
                    TextBox3.Text = TextBox3.Text & "Sconto €" & VisualOrdinazione.DataGridView1.Item(7, f).Value & " "
                Else
                End If
                TextBox3.Text = TextBox3.Text & "Totale €" & VisualOrdinazione.DataGridView1.Item(8, f).Value & vbCrLf
            Next
            TextBox3.Text = TextBox3.Text & vbCrLf

            ' Exactly four rows of DataGridView2 are read, so that grid needs at least four rows;
            ' each adds one VAT summary line, with the discount shown only when it is not "0,00".
            For i As Integer = 0 To 3
                TextBox3.Text = TextBox3.Text & "Totale Imp € " & VisualOrdinazione.DataGridView2.Item(0, i).Value
                TextBox3.Text = TextBox3.Text & "con iva " & VisualOrdinazione.DataGridView2.Item(1, i).Value & "% "
                If VisualOrdinazione.DataGridView2.Item(2, i).Value <> "0,00" Then
                    TextBox3.Text = TextBox3.Text & "Totale Sconto € " & VisualOrdinazione.DataGridView2.Item(2, i).Value
                Else
                End If
                TextBox3.Text = TextBox3.Text & "Totale € " & VisualOrdinazione.DataGridView2.Item(3, i).Value & vbCrLf
            Next
            TextBox3.Text = TextBox3.Text & vbCrLf
            ' The grand total is read from the first row, second column of DataGridView3.
            TextBox3.Text = TextBox3.Text & "Totale Ordinazione € " & VisualOrdinazione.DataGridView3.Item(1, 0).Value & vbCrLf
            TextBox3.Text = TextBox3.Text & vbCrLf
            TextBox3.Text = TextBox3.Text + "Tipo di Pagamento Previsto " + VisualOrdinazione.ComboBox4.Text
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox3.Text = ""
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If BackgroundWorker1.IsBusy <> True Then
            ' Start the asynchronous operation.
            BackgroundWorker1.RunWorkerAsync()
            ' MsgBox is modal, so the form is hidden only after the user dismisses this notice.
            ' It is closed when the worker completes.
            MsgBox("Inoltro mail..." & Chr(13) & "Attendere il messaggio di completamento.", MsgBoxStyle.Information)
            Me.Hide()
        Else
            ' The BackgroundWorker is already running.
            MsgBox("Invio mail già in esecuzione...", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread via DoWork. An exception thrown here, such as one from the SMTP
    ''' send, ends the worker and reaches RunWorkerCompleted through e.Error, so the success notice
    ''' and the log row follow only a send that returned normally.
    ''' </summary>
    Private Sub InvioAsync()
        Dim strSQL As String
        ' The only address check is for an '@'; a sender such as "abc" stops here with a warning
        ' and nothing is sent.
        If TextBox2.Text.ToString.IndexOf("@") = -1 Then
            MsgBox("La mail specificata per il mittente" & Chr(13) & _
                   "non è conforme al formato degli indirizzi di posta elettronica." & Chr(13) & _
                   "Impossibile procedere!", MsgBoxStyle.Exclamation)
        Else
            ConnessioneInternet()
            ' The mail is sent only when a connection is reported and the returned flags include
            ' a modem, LAN or proxy connection. Any other value falls to one of the two messages
            ' below, which show the raw value to the user.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                invia_messaggio()
                MsgBox("L'e-mail è stata inoltrata al server.", MsgBoxStyle.Information)
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim testoblocco As String
                testoblocco = Principale.TextBox6.Text
                Dim Instruction = testoblocco
                ' Quotes are doubled here and restored after the insert; the insert itself uses
                ' parameters and does not read these two boxes.
                TextBox1.Text = TextBox1.Text.Replace("'", "''")
                TextBox2.Text = TextBox2.Text.Replace("'", "''")
                strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"

                Dim objCommand As OleDbCommand
                objCommand = New OleDbCommand(strSQL, objConnection)
                ' Date is stored as the text of today's date, and time as hour:minute without
                ' padding, so 9:05 is written as "9:5".
                objCommand.Parameters.AddWithValue("@Data", CStr(Now.Date))
                objCommand.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
                objCommand.Parameters.AddWithValue("@Testo", "Inviata Mail a " & TextBox4.Text)
                ' The user column takes whatever text Principale.TextBox6 holds.
                objCommand.Parameters.AddWithValue("@Utente", Instruction)
                Dim objReader As OleDbDataAdapter
                objReader = objCommand.ExecuteScalar
                TextBox1.Text = TextBox1.Text.Replace("''", "'")
                TextBox2.Text = TextBox2.Text.Replace("''", "'")
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            ElseIf Connessione = True And StatoInternet <> 81 And StatoInternet <> 18 Then
                MsgBox("Impossibile inoltrare l'e-mail al server." & Chr(13) & _
                "Il computer è collegato ad una rete locale" & Chr(13) & _
                "ma non ha acesso ad Internet." & Chr(13) & Chr(13) & _
                "Stato Rete: " & StatoInternet, MsgBoxStyle.Critical)
            Else
                MsgBox("Impossibile inoltrare l'e-mail al server." & Chr(13) & _
                    "Il computer non risulta collegato ad Internet." & Chr(13) & Chr(13) & _
                    "Stato rete: " & StatoInternet, MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the host name that invia_messaggio passes to SmtpClient into the SMTP field.
    ''' </summary>
    Private Sub caricaSMTP()
        Dim strSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strSQL = "SELECT count(*) FROM SMTP WHERE ID=0"
        Dim objCommand0 As OleDbCommand
        Dim objReader0 As OleDbDataReader
        Dim UtentiEsiste As Integer
        objCommand0 = New OleDbCommand(strSQL, objConnection)
        objReader0 = objCommand0.ExecuteReader()
        objReader0.Read()

        UtentiEsiste = objReader0(0)

        objReader0.Close()

        ' Any count above zero reads the stored host; with no row, a built-in default host is
        ' used.
        If UtentiEsiste > 0 Then
            strSQL = "SELECT SMTP FROM SMTP WHERE ID=0"
            Dim objCommand As New OleDbCommand(strSQL, objConnection)
            Dim objReader As OleDbDataReader
            objReader = objCommand.ExecuteReader()
            objReader.Read()

            SMTP = objReader(0)

            objReader.Close()
        Else
            SMTP = "out.alice.it"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the message from the form fields and sends it synchronously on the calling thread,
    ''' which is the worker thread when it is reached through InvioAsync.
    ''' </summary>
    Private Sub invia_messaggio()
        Dim email As New MailMessage()
        'From determina diritti che altri ha di risposta.
        email.From = New MailAddress(TextBox2.Text)
        'Chiunque si metta in To riceve un lettera a tuo nome
        email.To.Add((TextBox4.Text))
        ' Text other than the three cases leaves the priority at its default.
        Select Case (ComboBox1.Text)
            Case "Alta"
                email.Priority = Net.Mail.MailPriority.High
            Case "Normale"
                email.Priority = Net.Mail.MailPriority.Normal
            Case "Bassa"
                email.Priority = Net.Mail.MailPriority.Low
        End Select
        email.Subject = TextBox6.Text
        email.Body = TextBox3.Text
        'Allegato
        If TextBox7.Text <> "" Then
            ' A path that no longer exists is skipped without notice, and the mail is sent without
            ' an attachment.
            If IO.File.Exists(TextBox7.Text) Then
                Dim objAllegato As New System.Net.Mail.Attachment(TextBox7.Text)
                email.Attachments.Add(objAllegato)
            Else
            End If
        Else
        End If
        'String che determina il mio provider 
        Dim SMTP1 As New Net.Mail.SmtpClient(SMTP)
        ' Finally disposes the client and the message, and with it the attachment, even when Send
        ' throws; the exception still propagates to InvioAsync and then to the worker.
        Try
            SMTP1.Send(email)
        Finally
            SMTP1.Dispose()
            email.Dispose()
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox7.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'Pulisco OpenFileDialog
        OpenFileDialog1.FileName = ""
        'Setto le tipologie di file utente по autorizzati ad inserire
        OpenFileDialog1.Filter = "Tutti(*.*)|*.*"
        'Apro la finestra di OpenFileDialog
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox7.Text = OpenFileDialog1.FileName
        Else
        End If
    End Sub

    ''' <summary>
    ''' Swallows every typed key, so the priority can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        'KEYPRESS COMBO BOX PRIORITA MAIL
        e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' At exactly 30000 characters, any key other than backspace (character code 8) is blocked,
        ' the counter turns red and a beep sounds.
        If TextBox3.TextLength = 30000 And Asc(e.KeyChar) <> 8 Then
            Label8.ForeColor = Color.Red
            Label8.Text = "(" & TextBox3.TextLength & "/30000) Limite massimo!!!"
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

        ' Orange at the limit and black otherwise; the counter text is rewritten on every change,
        ' for example "(120/30000)".
        If TextBox3.TextLength = 30000 Then
            Label8.ForeColor = Color.Orange
        Else
            Label8.ForeColor = Color.Black
        End If
        Label8.Text = "(" & TextBox3.TextLength & "/30000)"
    End Sub

    ''' <summary>
    ''' Closing DatiMail first and then showing it again as an MDI child of Principale brings it up
    ''' freshly loaded.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'PULSANTE MODIFICA E-MAIL MITTENTE
        DatiMail.Close()
        DatiMail.MdiParent = Principale
        DatiMail.Show()
    End Sub

    ''' <summary>
    ''' Re-reads the sender fields each time the checkbox toggles, in either direction, so edits
    ''' made in DatiMail show up here.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        'Aggiorna Dati Sul form mail in tempo reale dopo la modifica
        riempicampimittente()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        InvioAsync()
    End Sub

    ''' <summary>
    ''' Runs after DoWork ends. Any error thrown during the send is shown here, and then the form,
    ''' hidden by Button1, is closed unless it is already disposed.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MsgBox("Impossibile inoltrare l'e-mail al server." & Chr(13) & e.Error.Message, MsgBoxStyle.Critical)
        End If
        If Not Me.IsDisposed Then
            Me.Close()
        End If
    End Sub
End Class
