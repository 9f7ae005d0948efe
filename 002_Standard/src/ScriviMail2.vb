' Composes and sends an e-mail to a supplier, prefilling the sender, the recipient and, when
' opened from an order view, a text summary of that order, all read from an Access database
' through Jet OLE DB. Load fills the sender from DatiMail, the recipient from Fornitori, and the
' SMTP host from the SMTP table. The supplier ID comes from whichever of SchedaFornitore or
' VisualOrdinazione applies. Sending runs on BackgroundWorker1: the click handler captures the
' user, hides the form and starts the worker, which checks connectivity, sends the mail and logs
' it in Operazioni. The completion handler reports any error and closes the form.
Imports System.Data
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Math


Public Class ScriviMail2
    ''' <summary>
    ''' Host name passed to SmtpClient; caricaSMTP sets it once during Load, and invia_messaggio
    ''' reads it later on the worker thread.
    ''' </summary>
    Dim SMTP As String
    ''' <summary>
    ''' Flags value written by ConnessioneInternet; InvioAsync tests it and shows it in its failure
    ''' messages.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    ' The user is read from Principale on the form's thread: BackgroundWorker1's thread has a
    ' Principale of its own.
    Dim Utente As String
    ''' <summary>
    ''' Every query method shares this connection, opening it only if closed and closing it at its
    ''' end. The database path in Principale.TextBox5 is read once, when the form is created.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")


    ''' <summary>
    ''' Win32 call that returns whether the machine has a connection and fills Description with
    ''' connection-type flags.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean

    ''' <summary>
    ''' Must run before InvioAsync reads Connessione and StatoInternet; both fields hold only the
    ''' latest check.
    ''' </summary>
    Private Sub ConnessioneInternet()

        Dim Stato As Integer

        Connessione = InternetGetConnectedState(Stato, 0)
        StatoInternet = Stato

    End Sub

    Private Sub ScriviMail2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The sender must be filled first, because riempiDAordinazione builds the subject from
        ' TextBox1.
        riempicampimittente()

        ' A visible supplier card decides where the supplier ID is read; otherwise it comes from
        ' VisualOrdinazione, which must then hold an order.
        If (SchedaFornitore.Visible) Then
            riempicampidestinatario()
        Else
            riempiDAordinazione()
        End If

        ComboBox1.SelectedIndex = 1

        caricaSMTP()

        TextBox6.Focus()

    End Sub

    ''' <summary>
    ''' Counts the DatiMail rows with ID 0 first, so a missing row shows placeholders instead of
    ''' failing on Read. Only a count of exactly 1 loads values; zero rows or several rows both give
    ''' "Non Specificato". TextBox2 takes column 1 and becomes the From address that InvioAsync
    ''' checks for "@".
    ''' </summary>
    Private Sub riempicampimittente()

        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()

        Dim conta As Integer
        Dim Query As String
        Dim SQLconta As OleDb.OleDbCommand
        Dim objDataReader As OleDb.OleDbDataReader

        Query = "SELECT count(*) FROM DatiMail WHERE ID=" + "0"
        SQLconta = New OleDb.OleDbCommand(Query, objConnection)
        objDataReader = SQLconta.ExecuteReader()
        objDataReader.Read()
        conta = objDataReader.Item(0)
        objDataReader.Close()

        If conta = 1 Then

            Query = "SELECT * FROM DatiMail WHERE ID=0"
            Dim SQL As New OleDb.OleDbCommand(Query, objConnection)
            Dim objDataReader1 As OleDb.OleDbDataReader = SQL.ExecuteReader()
            objDataReader1.Read()
            Me.TextBox1.Text = objDataReader1.Item(2).ToString
            Me.TextBox2.Text = objDataReader1.Item(1).ToString
            objDataReader1.Close()

        Else

            Me.TextBox1.Text = "Non Specificato"
            Me.TextBox2.Text = "Non Specificato"

        End If


        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()


    End Sub

    ''' <summary>
    ''' Reads the supplier whose ID is in SchedaFornitore.TextBox35, and CInt throws if that box is
    ''' not a whole number. Column 18 supplies the recipient address, with column 19 used only when
    ''' column 18 is empty. The display name joins columns 1, 2 and 3, so values "A", "B" and "C"
    ''' give "A(B C)".
    ''' </summary>
    Private Sub riempicampidestinatario()

        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()

        Dim Query As String
        Dim SQLUltimoFR As OleDb.OleDbCommand
        Dim objDataReader2 As OleDb.OleDbDataReader

        Query = "SELECT * FROM Fornitori WHERE ID=?"
        SQLUltimoFR = New OleDb.OleDbCommand(Query, objConnection)
        SQLUltimoFR.Parameters.AddWithValue("?", CInt(SchedaFornitore.TextBox35.Text))
        objDataReader2 = SQLUltimoFR.ExecuteReader()
        objDataReader2.Read()


        Me.TextBox4.Text = objDataReader2.Item(18).ToString

        If Me.TextBox4.Text = "" Then
            Me.TextBox4.Text = objDataReader2.Item(19).ToString
        End If

        Me.TextBox5.Text = objDataReader2.Item(1).ToString + "(" + objDataReader2.Item(2).ToString + " " + objDataReader2.Item(3).ToString + ")"
        objDataReader2.Close()

        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()


    End Sub

    ''' <summary>
    ''' Uses the same recipient lookup as riempicampidestinatario, keyed by
    ''' VisualOrdinazione.TextBox1 and showing only column 1. When the order grid has rows, it also
    ''' writes the subject and a plain-text body: a company header, the order date, one line per
    ''' item, totals per VAT rate, the grand total and the payment type.
    ''' </summary>
    Private Sub riempiDAordinazione()

        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()


        Dim Query As String
        Dim SQLUltimoFR As OleDb.OleDbCommand
        Dim objDataReader2 As OleDb.OleDbDataReader

        Query = "SELECT * FROM Fornitori WHERE ID=?"
        SQLUltimoFR = New OleDb.OleDbCommand(Query, objConnection)
        SQLUltimoFR.Parameters.AddWithValue("?", CInt(VisualOrdinazione.TextBox1.Text))
        objDataReader2 = SQLUltimoFR.ExecuteReader()
        objDataReader2.Read()

        Me.TextBox4.Text = objDataReader2.Item(18).ToString

        If Me.TextBox4.Text = "" Then
            Me.TextBox4.Text = objDataReader2.Item(19).ToString
        End If

        Me.TextBox5.Text = objDataReader2.Item(1).ToString
        objDataReader2.Close()

        If VisualOrdinazione.DataGridView1.RowCount > 0 Then

            Dim z As Integer
            ' Only the day of the order is read from the table; the month and year for the date
            ' line come from VisualOrdinazione combo boxes.
            Query = "SELECT Giorno FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
            Dim SQLoraordinazione As New OleDb.OleDbCommand(Query, objConnection)
            SQLoraordinazione.Parameters.AddWithValue("?", CInt(VisualOrdinazione.ComboBox7.Text))
            SQLoraordinazione.Parameters.AddWithValue("?", CInt(VisualOrdinazione.ComboBox1.Text))
            Dim objDataReaderora As OleDb.OleDbDataReader = SQLoraordinazione.ExecuteReader()
            objDataReaderora.Read()
            ' z holds the day only until the date line below is written; the summary loop later
            ' reuses it as a counter.
            z = objDataReaderora.Item(0)
            objDataReaderora.Close()

            Me.TextBox6.Text = Me.TextBox1.Text + " - Ordinazione"

            Query = "Select * FROM DatiOrdinazione"
            Dim SQL_DatiOr As New OleDb.OleDbCommand(Query, objConnection)
            Dim Or_dataReader As OleDb.OleDbDataReader = SQL_DatiOr.ExecuteReader()
            ' Only the first DatiOrdinazione row is read, and its columns 1 to 9 make the header
            ' lines.
            Or_dataReader.Read()
            Me.TextBox3.Text = Or_dataReader.Item(1).ToString + vbCrLf
            Me.TextBox3.Text = Me.TextBox3.Text + Or_dataReader.Item(2).ToString + "   N° " + Or_dataReader.Item(3).ToString + vbCrLf
            Me.TextBox3.Text = Me.TextBox3.Text + "CAP " + Or_dataReader.Item(4).ToString + " - " + Or_dataReader.Item(5).ToString + " - " + Or_dataReader.Item(6).ToString + vbCrLf
            Me.TextBox3.Text = Me.TextBox3.Text + "Piva " + Or_dataReader.Item(7).ToString + " - CF " + Or_dataReader.Item(8).ToString + vbCrLf
            Me.TextBox3.Text = Me.TextBox3.Text + Or_dataReader.Item(9).ToString + vbCrLf + vbCrLf
            Me.TextBox3.Text = Me.TextBox3.Text & "            ORDINAZIONE DEL " & z & "/" & VisualOrdinazione.ComboBox9.Text & "/" & VisualOrdinazione.ComboBox1.Text & vbCrLf & vbCrLf
            Or_dataReader.Close()


            ' Each grid row prints columns 0 to 8 in order. Column 2 appears as "COD:x - " only
            ' when not empty, and the discount in column 7 is left out when it is exactly "0,00".
            ' A row with an empty code and a "0,00" discount therefore shows only quantity,
            ' description, unit, price, taxable amount, rate and total.
            For i As Integer = 0 To VisualOrdinazione.DataGridView1.RowCount - 1

                Me.TextBox3.Text = Me.TextBox3.Text & VisualOrdinazione.DataGridView1.Item(0, i).Value
                Me.TextBox3.Text = Me.TextBox3.Text & VisualOrdinazione.DataGridView1.Item(1, i).Value & " "


                If VisualOrdinazione.DataGridView1.Item(2, i).Value <> "" Then

                    Me.TextBox3.Text = Me.TextBox3.Text & "COD:" & VisualOrdinazione.DataGridView1.Item(2, i).Value & " - "

                End If

                Me.TextBox3.Text = Me.TextBox3.Text & VisualOrdinazione.DataGridView1.Item(3, i).Value & " - "
                Me.TextBox3.Text = Me.TextBox3.Text & "Prezzo Un. €" & VisualOrdinazione.DataGridView1.Item(4, i).Value & " "  ' Prezzo unitario
                Me.TextBox3.Text = Me.TextBox3.Text & "Imponibile €" & VisualOrdinazione.DataGridView1.Item(5, i).Value & " " ' Imponibile
                Me.TextBox3.Text = Me.TextBox3.Text & "iva al " & VisualOrdinazione.DataGridView1.Item(6, i).Value & "% " ' iva
                If VisualOrdinazione.DataGridView1.Item(7, i).Value <> "0,00" Then
                    Me.TextBox3.Text = Me.TextBox3.Text & "Sconto €" & VisualOrdinazione.DataGridView1.Item(7, i).Value & " " ' sconto
                End If

                Me.TextBox3.Text = Me.TextBox3.Text & "Totale €" & VisualOrdinazione.DataGridView1.Item(8, i).Value & vbCrLf

            Next

            Me.TextBox3.Text = Me.TextBox3.Text + vbCrLf

            ' Reads exactly four rows of DataGridView2, indexes 0 to 3, one summary line each; a
            ' "0,00" discount is omitted, as in the item lines.
            For z = 0 To 3

                Me.TextBox3.Text = Me.TextBox3.Text & "Totale Imp € " & VisualOrdinazione.DataGridView2.Item(0, z).Value

                Me.TextBox3.Text = Me.TextBox3.Text & "con iva " & VisualOrdinazione.DataGridView2.Item(1, z).Value & "% " ' iva

                If VisualOrdinazione.DataGridView2.Item(2, z).Value <> "0,00" Then
                    Me.TextBox3.Text = Me.TextBox3.Text & "Totale Sconto € " & VisualOrdinazione.DataGridView2.Item(2, z).Value
                End If
                Me.TextBox3.Text = Me.TextBox3.Text & "Totale € " & VisualOrdinazione.DataGridView2.Item(3, z).Value & vbCrLf

            Next

            Me.TextBox3.Text = Me.TextBox3.Text + vbCrLf
            ' The grand total is taken from cell (1, 0) of DataGridView3.
            Me.TextBox3.Text = Me.TextBox3.Text & "Totale Ordinazione € " & VisualOrdinazione.DataGridView3.Item(1, 0).Value & vbCrLf
            Me.TextBox3.Text = Me.TextBox3.Text + vbCrLf

            Me.TextBox3.Text = Me.TextBox3.Text + "Tipo di Pagamento Previsto " + VisualOrdinazione.ComboBox4.Text


            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.TextBox3.Text = ""
    End Sub

    ''' <summary>
    ''' The IsBusy check blocks a second send while one is running. The form is only hidden, not
    ''' closed, so the worker can still read its text boxes; RunWorkerCompleted closes it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Not (Me.BackgroundWorker1.IsBusy) Then
            Utente = Principale.TextBox6.Text
            Me.BackgroundWorker1.RunWorkerAsync()
            MsgBox("Inoltro mail..." & vbCr & "Attendere il messaggio di completamento.", vbInformation)
            Me.Hide()
        Else
            MsgBox("Invio mail già in esecuzione...", vbInformation)
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Any exception thrown here, whether from Send or from the log
    ''' insert, ends the worker and reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub InvioAsync()

        ' A sender with no "@" stops the send, but the worker still completes normally, so the
        ' form closes after this message.
        If Me.TextBox2.Text.ToString.IndexOf("@") = -1 Then
            MsgBox("La mail specificata per il mittente" + vbCr + "non è conforme al formato degli indirizzi di posta elettronica." + vbCr + "Impossibile procedere!", vbExclamation)
            Exit Sub
        End If

        'verifico che sia presente una connessione ad internet.
        ConnessioneInternet()

        ' Sending needs a modem, LAN or proxy connection among the state flags. Any other value
        ' with a connection reported gets the local-network message.
        If Connessione = True And (StatoInternet And &H7) <> 0 Then

            ' The success message and the log entry follow only if Send returned; a thrown
            ' exception skips both.
            Call invia_messaggio()
            ' e-mail inoltrata all'SMTP di competenza
            MsgBox("L'e-mail è stata inoltrata al server.", 64)

            If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()

            Dim strqueryins As String
            Dim oledbcomandinsert As OleDbCommand
            Dim adoinsert As OleDb.OleDbDataAdapter

            strqueryins = Utente
            ' Quotes are doubled so they stay literal inside the SQL string; "l'ufficio" becomes
            ' "l''ufficio".
            strqueryins = strqueryins.Replace("'", "''")

            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")

            ' Date and time are written as text, and minutes are not zero-padded, so 9:05 is
            ' logged as "9:5".
            Dim strsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & "Inviata Mail a " & TextBox4.Text.Replace("'", "''") & "','" & strqueryins & "');"

            oledbcomandinsert = New OleDb.OleDbCommand(strsql, objConnection)
            adoinsert = oledbcomandinsert.ExecuteScalar

            ' Undoes the doubling applied above, so the form shows the values as they were before
            ' the insert.
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")

            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()

        ElseIf Connessione = True And (StatoInternet <> 81 And StatoInternet <> 18) Then

            MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & "Il computer è collegato ad una rete locale" & vbCr & "ma non ha acesso ad Internet." & vbCr & vbCr & "Stato Rete: " & StatoInternet, 16)

        Else

            MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & "Il computer non risulta collegato ad Internet." & vbCr & vbCr & "Stato rete: " & StatoInternet, 16)

        End If

    End Sub

    ''' <summary>
    ''' Loads the host from the SMTP table row with ID 0, falling back to a fixed default host when
    ''' no such row exists. If several rows have ID 0, the reader takes the first.
    ''' </summary>
    Private Sub caricaSMTP()

        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()

        Dim conta As Integer
        Dim Query As String
        Dim SQLconta As OleDb.OleDbCommand
        Dim objDataReader As OleDb.OleDbDataReader

        Query = "SELECT count(*) FROM SMTP WHERE ID=0"

        SQLconta = New OleDb.OleDbCommand(Query, objConnection)
        objDataReader = SQLconta.ExecuteReader()
        objDataReader.Read()
        conta = objDataReader.Item(0)
        objDataReader.Close()

        If conta > 0 Then

            Query = "SELECT SMTP FROM SMTP WHERE ID=0"

            Dim SQL As New OleDb.OleDbCommand(Query, objConnection)
            Dim objDataReader1 As OleDb.OleDbDataReader = SQL.ExecuteReader()
            objDataReader1.Read()
            Me.SMTP = objDataReader1.Item(0)
            objDataReader1.Close()

        Else

            Me.SMTP = "out.alice.it"

        End If


        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Builds the message and sends it synchronously on the worker thread. MailAddress and To.Add
    ''' throw FormatException for malformed addresses, which then arrives as e.Error.
    ''' </summary>
    Private Sub invia_messaggio()

        ' INOLTRO MAIL

        Dim Mail As New MailMessage

        Dim Indirizzo As New MailAddress(Me.TextBox2.Text)
        Mail.From = Indirizzo

        Mail.To.Add(Me.TextBox4.Text)

        ' A value that matches none of the cases leaves the MailMessage default priority, Normal.
        Select Case Me.ComboBox1.Text
            Case "Alta"
                Mail.Priority = MailPriority.High
            Case "Normale"
                Mail.Priority = MailPriority.Normal
            Case "Bassa"
                Mail.Priority = MailPriority.Low
        End Select

        Mail.Subject = Me.TextBox6.Text
        Mail.Body = Me.TextBox3.Text

        ' A path to a missing file is skipped silently, and the mail goes out without an
        ' attachment.
        If Me.TextBox7.Text <> "" Then
            Dim AllegatoMail As Attachment
            If System.IO.File.Exists(Me.TextBox7.Text) Then
                AllegatoMail = New Attachment(Me.TextBox7.Text)
                Mail.Attachments.Add(AllegatoMail)
            End If
        End If

        ' Only the host is passed; port and other settings stay at the SmtpClient defaults.
        Dim Spedizione As New SmtpClient(SMTP)

        Try
            Spedizione.Send(Mail)
        Finally
            Spedizione.Dispose()
            Mail.Dispose()
        End Try

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox7.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Tutti(*.*)|*.*"

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Me.TextBox7.Text = OpenFileDialog1.FileName

        End If

    End Sub

    ''' <summary>
    ''' Swallowing every key limits ComboBox1 to its list items, so the priority Select Case sees
    ''' known text.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Only a length of exactly 30000 is tested. At 29999 a key is still accepted and brings the
    ''' text to the limit; after that, every key except Backspace is rejected.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        If Me.TextBox3.TextLength = 30000 And Asc(e.KeyChar) <> Keys.Back Then
            Me.Label8.ForeColor = Color.Red
            Me.Label8.Text = "(" & Me.TextBox3.TextLength & "/30000) Limite massimo!!!"
            Beep()
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Keeps the counter label in step with every change, including text written by code during
    ''' Load. The label turns orange at exactly 30000 and black otherwise.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If Me.TextBox3.TextLength = 30000 Then
            Me.Label8.ForeColor = Color.Orange
        Else
            Me.Label8.ForeColor = Color.Black
        End If
        Me.Label8.Text = "(" & Me.TextBox3.TextLength & "/30000)"

    End Sub

    ''' <summary>
    ''' Closing DatiMail before showing it opens it anew as an MDI child of Principale. After
    ''' editing there, toggling CheckBox1 reloads the sender here.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        DatiMail.Close()

        DatiMail.MdiParent = Principale

        DatiMail.Show()
    End Sub

    ''' <summary>
    ''' A toggle in either direction rereads the sender from DatiMail.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempicampimittente()

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        InvioAsync()
    End Sub

    ''' <summary>
    ''' Runs back on the form's thread. e.Error holds any exception left unhandled in InvioAsync,
    ''' and the form, hidden since the click, is closed in every case unless it is already disposed.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & e.Error.Message, 16)
        End If
        If Not Me.IsDisposed Then Me.Close()
    End Sub
End Class
