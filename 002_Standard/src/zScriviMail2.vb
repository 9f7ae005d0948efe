' Composes and sends an e-mail to a supplier. On load it reads the sender's details and the SMTP
' host from MySQL and fills the recipient from a Fornitori row, taken from the supplier card or
' from the order view. From the order view it also writes the whole order as the body text.
' Button1 starts BackgroundWorker1, whose InvioAsync checks the sender address and the wininet
' connection state, sends through invia_messaggio, then logs the send in Operazioni. Each database
' method opens the shared objConnection when it is closed. The order body reuses TextBox1, so
' riempicampimittente must run before riempiDAordinazione.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail

Public Class zScriviMail2

    ''' <summary>
    ''' Host name handed to SmtpClient; caricaSMTP sets it during Load, either from the SMTP table
    ''' or from the fixed fallback.
    ''' </summary>
    Dim SMTP As String
    ''' <summary>
    ''' Returns True when a connection exists and writes the wininet connection flags into
    ''' Description, where modem, LAN and proxy are the bits 1, 2 and 4.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    ''' <summary>
    ''' StatoInternet and Connessione are filled together by ConnessioneInternet just before
    ''' InvioAsync tests them.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    ' The user is read from Principale on the form's thread: BackgroundWorker1's thread has a
    ' Principale of its own.
    Dim Utente As String
    ''' <summary>
    ''' Both connection strings are built once, when the form instance is created, from Principale's
    ''' text boxes as they stand then; later edits there do not reach this instance.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Nothing passed as the reserved argument becomes 0.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim var As Integer
        Connessione = InternetGetConnectedState(var, Nothing)
        StatoInternet = var
    End Sub

    ''' <summary>
    ''' The sender is loaded first because riempiDAordinazione copies TextBox1 into the subject. The
    ''' recipient comes from the supplier card when it is visible, otherwise from the order view.
    ''' </summary>
    Private Sub zScriviMail2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        riempicampimittente()
        If zSchedaFornitore.Visible = True Then
            riempicampidestinatario()
        Else
            riempiDAordinazione()
        End If
        ' Index 1 selects the second priority entry; ComboBox1_KeyPress blocks typing, so only
        ' list texts reach the Select Case in invia_messaggio.
        ComboBox1.SelectedIndex = 1
        caricaSMTP()
        TextBox6.Focus()

    End Sub

    Private Sub riempicampimittente()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        Dim maxid As Integer
        sql = "SELECT count(*) FROM DatiMail WHERE ID=0"
        Dim cmd = New MySqlCommand(sql, objConnection)
        Dim count_reader As MySqlDataReader = cmd.ExecuteReader()
        count_reader.Read()
        maxid = CInt(count_reader(0))
        count_reader.Close()

        ' Only exactly one row with ID 0 fills the fields; zero or duplicate rows both give "Non
        ' Specificato", unlike caricaSMTP, which accepts any positive count.
        If maxid = 1 Then
            sql = "SELECT * FROM DatiMail WHERE ID=0"
            Dim cmd1 = New MySqlCommand(sql, objConnection)
            Dim reader As MySqlDataReader = cmd1.ExecuteReader()
            reader.Read()

            ' Column 2 goes to TextBox1 and column 1 to TextBox2, the address that InvioAsync
            ' checks for '@' and invia_messaggio uses as From.
            TextBox1.Text = reader(2).ToString
            TextBox2.Text = reader(1).ToString

            reader.Close()
        Else
            TextBox1.Text = "Non Specificato"
            TextBox2.Text = "Non Specificato"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Recipient lookup keyed on the supplier card's TextBox35.
    ''' </summary>
    Private Sub riempicampidestinatario()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String
        sql = "SELECT * FROM Fornitori WHERE ID=@id"
        Dim cmd3 = New MySqlCommand(sql, objConnection)
        cmd3.Parameters.AddWithValue("@id", zSchedaFornitore.TextBox35.Text)
        Dim reader3 As MySqlDataReader = cmd3.ExecuteReader()
        reader3.Read()

        ' Column 18 is the preferred address; column 19 is used only when 18 is empty.
        TextBox4.Text = reader3(18).ToString
        If TextBox4.Text = "" Then
            TextBox4.Text = reader3(19).ToString
        End If
        ' No space before the bracket: columns "X", "Y", "Z" give "X(Y Z)".
        TextBox5.Text = reader3(1).ToString & "(" & reader3(2).ToString & " " & reader3(3).ToString & ")"

        reader3.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same recipient lookup keyed on the order view's TextBox1, with only column 1 as the display
    ''' name; the body is built only when the order grid has rows.
    ''' </summary>
    Private Sub riempiDAordinazione()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String

        sql = "SELECT * FROM Fornitori WHERE ID=@id"
        Dim cmd3 = New MySqlCommand(sql, objConnection)
        cmd3.Parameters.AddWithValue("@id", zVisualOrdinazione.TextBox1.Text)
        Dim reader3 As MySqlDataReader = cmd3.ExecuteReader()
        reader3.Read()

        TextBox4.Text = reader3(18).ToString
        If TextBox4.Text = "" Then
            TextBox4.Text = reader3(19).ToString
        End If
        TextBox5.Text = reader3(1).ToString

        reader3.Close()

        If zVisualOrdinazione.DataGridView1.RowCount > 0 Then

            Dim nord As Integer

            ' Reads Giorno for the order picked by number (ComboBox7) and year (ComboBox1); the
            ' title line joins it with ComboBox9 and the year, separated by slashes.
            sql = "SELECT Giorno FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"
            Dim cmnd4 = New MySqlCommand(sql, objConnection)
            cmnd4.Parameters.AddWithValue("@numero", zVisualOrdinazione.ComboBox7.Text)
            cmnd4.Parameters.AddWithValue("@anno", zVisualOrdinazione.ComboBox1.Text)
            Dim reader4 As MySqlDataReader = cmnd4.ExecuteReader()
            reader4.Read()
            nord = reader4(0)
            reader4.Close()


            ' Subject is the sender text from riempicampimittente plus " - Ordinazione".
            TextBox6.Text = TextBox1.Text + " - Ordinazione"

            ' Only the first DatiOrdinazione row is read; its columns 1 to 9 form the heading
            ' block above the title.
            sql = "Select * FROM DatiOrdinazione"
            Dim cmd1 = New MySqlCommand(sql, objConnection)
            Dim reader1 As MySqlDataReader = cmd1.ExecuteReader()
            reader1.Read()

            TextBox3.Text = (reader1(1).ToString) & vbCrLf

            TextBox3.Text += reader1(2).ToString & "   N° " & reader1(3).ToString & vbCrLf
            TextBox3.Text += "CAP " & reader1(4).ToString & " - " & reader1(5).ToString & " - " & reader1(6).ToString & vbCrLf
            TextBox3.Text += "Piva " & reader1(7).ToString & " - CF " & reader1(8).ToString & vbCrLf
            TextBox3.Text += reader1(9).ToString & vbCrLf & vbCrLf
            TextBox3.Text += "            ORDINAZIONE DEL " & nord & "/" & zVisualOrdinazione.ComboBox9.Text & "/" & zVisualOrdinazione.ComboBox1.Text & vbCrLf & vbCrLf

            reader1.Close()
            Dim x As Integer

            ' One line per order row. Cells 0 and 1 are joined with no separator. COD appears only
            ' when cell 2 is non-empty, and Sconto only when cell 7 is not the text "0,00", so a
            ' discount shown in another format still prints.
            For x = 0 To zVisualOrdinazione.DataGridView1.RowCount - 1
                TextBox3.Text &= zVisualOrdinazione.DataGridView1.Item(0, x).Value
                TextBox3.Text &= zVisualOrdinazione.DataGridView1.Item(1, x).Value & " "

                If zVisualOrdinazione.DataGridView1.Item(2, x).Value <> "" Then
                    TextBox3.Text &= "COD:" & zVisualOrdinazione.DataGridView1.Item(2, x).Value & " - "
                End If

                TextBox3.Text &= zVisualOrdinazione.DataGridView1.Item(3, x).Value & " - "
                TextBox3.Text &= "Prezzo Un. €" & zVisualOrdinazione.DataGridView1.Item(4, x).Value & " "
                TextBox3.Text &= "Imponibile €" & zVisualOrdinazione.DataGridView1.Item(5, x).Value & " "
                TextBox3.Text &= "iva al " & zVisualOrdinazione.DataGridView1.Item(6, x).Value & "% "
                If zVisualOrdinazione.DataGridView1.Item(7, x).Value <> "0,00" Then
                    TextBox3.Text &= "Sconto €" & zVisualOrdinazione.DataGridView1.Item(7, x).Value & " "
                End If
                TextBox3.Text &= "Totale €" & zVisualOrdinazione.DataGridView1.Item(8, x).Value & vbCrLf
            Next

            TextBox3.Text += vbCrLf

            Dim i As Integer
            i = 0
            ' Do … Loop Until i = 4 runs for rows 0 to 3, so exactly four summary lines are
            ' written and DataGridView2 must hold at least four rows.
            Do
                TextBox3.Text &= "Totale Imp € " & zVisualOrdinazione.DataGridView2.Item(0, i).Value
                TextBox3.Text &= "con iva " & zVisualOrdinazione.DataGridView2.Item(1, i).Value & "% "
                If zVisualOrdinazione.DataGridView2.Item(2, i).Value <> "0,00" Then
                    TextBox3.Text &= "Totale Sconto € " & zVisualOrdinazione.DataGridView2.Item(2, i).Value
                End If
                TextBox3.Text &= "Totale € " & zVisualOrdinazione.DataGridView2.Item(3, i).Value & vbCrLf
                i = i + 1
            Loop Until i = 4

            TextBox3.Text += vbCrLf
            ' The grand total comes from cell (1, 0) of DataGridView3.
            TextBox3.Text &= "Totale Ordinazione € " & zVisualOrdinazione.DataGridView3.Item(1, 0).Value & vbCrLf

            TextBox3.Text += vbCrLf

            TextBox3.Text += "Tipo di Pagamento Previsto " & zVisualOrdinazione.ComboBox4.Text

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End If

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Clears only the body; subject, recipient and attachment stay.
        TextBox3.Text = ""
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' IsBusy keeps a second send from starting while one runs. The form is hidden after the
        ' notice and closed when the worker completes, which also reports a failed send.
        If BackgroundWorker1.IsBusy <> True Then

            Utente = Principale.TextBox6.Text
            BackgroundWorker1.RunWorkerAsync()
            MsgBox("Inoltro mail..." & (Chr(13)) & "Attendere il messaggio di completamento.", MsgBoxStyle.Information)
            Me.Hide()
        Else
            MsgBox("Invio mail già in esecuzione...", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Every path that returns without throwing lets RunWorkerCompleted
    ''' close the form, including the '@' rejection, which sends nothing.
    ''' </summary>
    Private Sub InvioAsync()

        ' Only the presence of an '@' is checked here; the MailAddress built in invia_messaggio
        ' parses the address fully and throws on a bad format.
        If TextBox2.Text.ToString.IndexOf("@") = -1 Then
            MsgBox("La mail specificata per il mittente" & vbCr & "non è conforme al formato degli indirizzi di posta elettronica." & vbCr & "Impossibile procedere!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ConnessioneInternet()

        ' Sending needs a modem, LAN or proxy connection among the state flags; any other value
        ' with a connection present gets the local-network message.
        If Connessione And (StatoInternet And &H7) <> 0 Then
            ' When invia_messaggio throws, the success message and the log insert are skipped, and
            ' the exception reaches RunWorkerCompleted as e.Error.
            invia_messaggio()
            MsgBox("L'e-mail è stata inoltrata al server.", MsgBoxStyle.Information)
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim risultato
            Dim Txt_SQL As String
            Dim cmd As MySqlCommand
            Dim dbm As MySqlDataAdapter
            Txt_SQL = Utente
            ' Quotes are doubled here and halved again after the insert, so "l'ufficio" becomes
            ' "l''ufficio" and then "l'ufficio" again.
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")

            risultato = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
            cmd = New MySqlCommand(risultato, objConnection)
            ' Both values use Principale.DataMySql with "D". The time parts are not zero-padded,
            ' so 9:05:03 is written as "9:5:3".
            cmd.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
            cmd.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            ' The log text names the recipient address from TextBox4.
            cmd.Parameters.AddWithValue("@testo", "Inviata Mail a " & TextBox4.Text)
            cmd.Parameters.AddWithValue("@utente", Txt_SQL)
            dbm = cmd.ExecuteScalar

            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        ElseIf Connessione And (StatoInternet <> 81 And StatoInternet <> 18) Then

            MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & "Il computer è collegato ad una rete locale" & vbCr & "ma non ha acesso ad Internet." & vbCr & vbCr & "Stato Rete: " & StatoInternet, MsgBoxStyle.Critical)

        Else
            ' Connessione is False, whatever the flags say.
            MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & _
            "Il computer non risulta collegato ad Internet." & vbCr & vbCr & _
            "Stato rete: " & StatoInternet, MsgBoxStyle.Critical)
        End If


    End Sub

    ''' <summary>
    ''' Loads the SMTP host from the first row with ID 0 when at least one such row exists.
    ''' </summary>
    Private Sub caricaSMTP()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        Dim maxid As Integer
        sql = "SELECT count(*) FROM SMTP WHERE ID=0"
        Dim cmd = New MySqlCommand(sql, objConnection)
        Dim count_reader As MySqlDataReader = cmd.ExecuteReader()
        count_reader.Read()
        maxid = CInt(count_reader(0))
        count_reader.Close()

        If maxid > 0 Then
            sql = "SELECT SMTP FROM SMTP WHERE ID=0"
            Dim cmd1 = New MySqlCommand(sql, objConnection)
            Dim reader As MySqlDataReader = cmd1.ExecuteReader()
            reader.Read()

            SMTP = (reader(0))
            reader.Close()
        Else
            ' Fallback host used when the SMTP table has no ID 0 row.
            SMTP = "out.alice.it"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds and sends the message synchronously on the caller's thread, with the sender from
    ''' TextBox2, the recipient from TextBox4, the subject from TextBox6 and the body from TextBox3.
    ''' </summary>
    Private Sub invia_messaggio()

        Dim Email As New MailMessage()
        Email.From = New MailAddress(TextBox2.Text) 'da
        ' MailAddressCollection.Add accepts several comma-separated addresses in one string.
        Email.To.Add(TextBox4.Text) 'a
        ' Any other text leaves MailMessage's default Normal priority.
        Select Case ComboBox1.Text 'proprieta della EMAIL, priorità
            Case "Alta" : Email.Priority = MailPriority.High
            Case "Normale" : Email.Priority = MailPriority.Normal
            Case "Bassa" : Email.Priority = MailPriority.Low
        End Select
        Email.Subject = TextBox6.Text 'oggetto

        Email.Body = TextBox3.Text

        ' An empty TextBox7 means no attachment.
        If TextBox7.Text = "" Then


            'NESSUN ALLEGATO ALLA MAIL
            'corpo in questo caso testo normale
        Else
            ' in questo caso c'è l'allegato
            ' The attachment is added only if the chosen path still exists at send time.
            If System.IO.File.Exists(TextBox7.Text) Then
                Dim allegato As New System.Net.Mail.Attachment(TextBox7.Text) ' percorso completo dell'allegato con il nome del file
                Email.Attachments.Add(allegato)
            End If
        End If

        'proprieta client SMTP indichiamo SERVER DA USARE PER INOLTRARE LA MAIL
        Dim Invio As New SmtpClient(SMTP)

        ' Finally disposes the client and the message, which also releases the attachment's file,
        ' even when Send throws; the exception still propagates to the worker.
        Try
            Invio.Send(Email)
        Finally
            Invio.Dispose()
            Email.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Removes the chosen attachment path.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        TextBox7.Text = ""
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' Clears the previous choice before the dialog opens; the filter allows any file type.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Tutti(*.*)|*.*"
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            TextBox7.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Marks every key as handled, so the priority cannot be typed.
        e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' At exactly 30000 characters every key except backspace (8) is swallowed and the counter
        ' turns red.
        If TextBox3.TextLength = 30000 And Asc(e.KeyChar) <> 8 Then
            Label8.ForeColor = Color.Red
            Label8.Text = "(" & TextBox3.TextLength & "/30000) Limite massimo!!!"
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged
        ' Orange marks the exact limit; the label always shows the current length against 30000.
        If TextBox3.TextLength = 30000 Then
            Label8.ForeColor = Color.Orange
        Else
            Label8.ForeColor = Color.Black
        End If
        Label8.Text = "(" & TextBox3.TextLength & "/30000)"
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Closing first makes the DatiMail default instance open afresh as an MDI child of
        ' Principale.
        DatiMail.Close()
        DatiMail.MdiParent = Principale
        DatiMail.Show()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Re-reads the sender fields, for example after they were changed in DatiMail.
        riempicampimittente()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Any exception from InvioAsync ends the work and is delivered to RunWorkerCompleted.
        InvioAsync()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & e.Error.Message, MsgBoxStyle.Critical)
        End If
        ' The form was hidden by Button1_Click; IsDisposed guards against closing an instance that
        ' is already gone.
        If Not Me.IsDisposed Then Me.Close()
    End Sub
End Class
