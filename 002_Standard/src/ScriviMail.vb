' Sends one e-mail to the client whose card is open and logs it. On load, riempicampimittente
' fills the sender name and address from the DatiMail row with ID 0. The load handler then reads
' the recipient and name from that client's Anagrafica row and the SMTP host from the SMTP table.
' Button1 checks the sender address and the network state, sends through that host, writes an
' Operazioni row and closes the form. All queries share one connection, which each step opens only
' if it is closed and closes again when done.
Imports System.Net.Mail

''' <summary>
''' An e-mail to the client of the card, as ScriviMail2 writes one to a supplier: the sender is the
''' shop's (DatiMail), the recipient the client's Mail1 (Mail2 when it is empty), the server that of
''' the SMTP table.
''' </summary>
Public Class ScriviMail

    ' The client card that opened the form (zSchedaCliente on the MySQL server).
    Private ReadOnly SchedaCliente As SchedaCliente = Global.Standard.SchedaCliente.Aperta
    ''' <summary>
    ''' The connection is taken from the card once, when the form is created.
    ''' </summary>
    Dim objConnection As Common.DbConnection = SchedaCliente.Connessione()
    Dim SMTP As String

    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean

    Private Sub ScriviMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicampimittente()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando = NuovoComando(objConnection, "SELECT * FROM Anagrafica WHERE ID=?")
        ' CInt throws an exception when the card's ID box is empty or not numeric.
        Comando.Parameters.AddWithValue("?", CInt(SchedaCliente.TextBox35.Text))
        Dim Lettore As Common.DbDataReader = Comando.ExecuteReader()
        Lettore.Read()
        ' Columns are read by position in SELECT *: 18 then 19 give the address, and 2 and 3,
        ' joined with a space, give the name.
        TextBox4.Text = Lettore(18).ToString
        If TextBox4.Text = "" Then TextBox4.Text = Lettore(19).ToString
        TextBox5.Text = Lettore(2).ToString & " " & Lettore(3).ToString
        Lettore.Close()
        Dim Server As Object = NuovoComando(objConnection, "SELECT SMTP FROM SMTP WHERE ID=0").ExecuteScalar()
        ' ExecuteScalar returns Nothing when no row has ID 0, and then a fixed host is used.
        SMTP = If(Server Is Nothing, "out.alice.it", Server.ToString)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ComboBox1.SelectedIndex = 1
        TextBox6.Focus()
    End Sub

    ' The shop's name and address, from DatiMail (ID 0).
    Private Sub riempicampimittente()
        ' The "Non Specificato" text on an empty result fails the '@' check in Button1, so no send
        ' happens until DatiMail is filled.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Lettore As Common.DbDataReader = NuovoComando(objConnection, "SELECT * FROM DatiMail WHERE ID=0").ExecuteReader()
        If Lettore.Read() Then
            TextBox1.Text = Lettore(2).ToString
            TextBox2.Text = Lettore(1).ToString
        Else
            TextBox1.Text = "Non Specificato"
            TextBox2.Text = "Non Specificato"
        End If
        Lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox2.Text.IndexOf("@") = -1 Then
            MsgBox("La mail specificata per il mittente" & vbCr & "non è conforme al formato degli indirizzi di posta elettronica." & vbCr & "Impossibile procedere!", vbExclamation)
            Exit Sub
        End If
        Dim Stato As Integer
        ' Only the return value decides here. The flags written into Stato are not read.
        If Not InternetGetConnectedState(Stato, 0) Then
            MsgBox("Impossibile inoltrare l'e-mail al server." & vbCr & "Il computer non risulta collegato ad Internet.", 16)
            Exit Sub
        End If
        Dim Mail As New MailMessage(New MailAddress(TextBox2.Text, TextBox1.Text), New MailAddress(TextBox4.Text))
        ' "Alta" maps to high and "Bassa" to low. Any other text gives normal priority.
        Mail.Priority = If(ComboBox1.Text = "Alta", MailPriority.High, If(ComboBox1.Text = "Bassa", MailPriority.Low, MailPriority.Normal))
        Mail.Subject = TextBox6.Text
        Mail.Body = TextBox3.Text
        ' An empty or missing path sends the mail without an attachment and shows no message.
        If TextBox7.Text <> "" AndAlso IO.File.Exists(TextBox7.Text) Then Mail.Attachments.Add(New Attachment(TextBox7.Text))
        Call New SmtpClient(SMTP).Send(Mail)
        ' Disposing the message also releases the attached file.
        Mail.Dispose()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando = NuovoComando(objConnection, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)")
        Comando.Parameters.AddWithValue("?", Now.Date)
        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        Comando.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        Comando.Parameters.AddWithValue("?", "Inviata Mail a " & TextBox4.Text)
        Comando.Parameters.AddWithValue("?", Principale.TextBox6.Text)
        Comando.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("L'e-mail è stata inoltrata al server.", 64)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox3.Text = ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closing the default instance first makes the next reference create a new one.
        DatiMail.Close()
        DatiMail.MdiParent = Principale
        DatiMail.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Tutti(*.*)|*.*"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then TextBox7.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox7.Text = ""
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        ' This only updates the counter. The 30000 shown is not enforced in this handler.
        Label9.Text = "(" & TextBox3.TextLength & "/30000)"
    End Sub

    ' DatiMail ticks and unticks the box when the shop's mail changes.
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The sender fields reload on both ticking and unticking.
        riempicampimittente()
    End Sub

End Class
