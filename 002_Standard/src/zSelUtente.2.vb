' Handles a login dialog. OK_Click checks the typed user name and a character-shifted form of the
' password against the Utente table over a MySQL connection. A failed attempt is written to a
' hidden local log. A successful one is recorded in Operazioni, and the main form Principale is
' then set up for that user. The role read from the user row is kept in RUOLO and copied to
' Principale.TextBox1, which later steps read back to choose menu rights. Codifica supplies the
' shift applied before the query, Decodifica reverses it, and compleanni shows today's birthdays
' from Anagrafica once per session after login.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Public Class zSelUtente
    ''' <summary>
    ''' Role text from column 4 of the matched user row; it is set only after a successful login and
    ''' is compared with "Amministratore" to pick menu rights.
    ''' </summary>
    Private RUOLO As String
    ''' <summary>
    ''' Connection string built when the form instance is created, with the Jet data source path
    ''' taken from Principale.TextBox5 at that moment.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")

    ''' <summary>
    ''' Built from Principale's server, database, user and password boxes when the form is created,
    ''' so later edits to those boxes take effect only in a new instance of this form. OK_Click and
    ''' compleanni share it and open and close it around their queries.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + ";Database=" + Principale.TextBoxiDatabase.Text + ";User=" + Principale.TextBoxiUser.Text + ";Password=" + Principale.TextBoxiPassword.Text + ";Connect Timeout=30;")


    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        ' Any runtime error in the handler jumps to Errore, which closes the connection and writes
        ' Error.log.
        On Error GoTo Errore
        Dim objCommand As New MySqlCommand

        ' Opened before the input checks, so each of the three checks below closes it again before
        ' exiting.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ' The three checks cover a missing name, a missing password and both missing, and each
        ' shows its own message.
        If UsernameTextBox.Text = "" And Not PasswordTextBox.Text = "" Then
            MsgBox("Bisogna inserire un nome Utente")

            objConnection.Close()
            Exit Sub
        End If


        If Not UsernameTextBox.Text = "" And PasswordTextBox.Text = "" Then
            MsgBox("Bisogna inserire la Password")

            objConnection.Close()
            Exit Sub
        End If

        If UsernameTextBox.Text = "" And PasswordTextBox.Text = "" Then
            MsgBox("Bisogna inserire i dati per l'Accesso Utente")

            objConnection.Close()
            Exit Sub
        End If


        Dim x As Integer
        Dim apice As String

        apice = ""
        ' Each password character is replaced by Codifica applied to its Asc code, so the stored
        ' password must hold the shifted text; for example "AB" (65, 66) becomes "EF" (69, 70).
        For x = 0 To PasswordTextBox.Text.Length - 1


            ' The Asc result is passed as its decimal text; the late-bound addition inside
            ' Codifica turns it back into a number.
            apice = apice & Codifica(Asc(PasswordTextBox.Text.Substring(x, 1)).ToString)
        Next

        Dim selectcmd As String
        ' Counts only rows flagged Attivo='SI', so a zero covers both wrong credentials and a
        ' disabled user, which is why one message is shown for both.
        selectcmd = "SELECT count(*) FROM Utente WHERE Nome=@Nome AND Password=@Password AND Attivo='SI'"
        Dim cmd As New MySqlCommand(selectcmd, objConnection)
        cmd.Parameters.AddWithValue("@Nome", UsernameTextBox.Text)
        cmd.Parameters.AddWithValue("@Password", apice)
        Dim reader As MySqlDataReader = cmd.ExecuteReader

        reader.Read()
        ' count(*) yields a single row, so one Read is enough.
        Dim cont As Integer = reader(0)
        reader.Close()

        If cont = 0 Then
            Dim Orario As Date = Date.Now
            ' Failed-attempt log: it is created and marked hidden on first use and appended to
            ' afterwards, one line per attempt with the time and the typed name.
            If Not File.Exists(Application.StartupPath + "\" + "Ottica.log") Then
                Dim fsException As StreamWriter = File.CreateText(Application.StartupPath + "\" + "Ottica.log")
                File.SetAttributes(Application.StartupPath + "\" + "Ottica.log", FileAttributes.Hidden)
                fsException.WriteLine(Orario & " Utente inserito : " + UsernameTextBox.Text)
                fsException.Flush()
                fsException.Close()
            Else
                Dim fsException As StreamWriter = File.AppendText(Application.StartupPath + "\" + "Ottica.log")
                fsException.WriteLine(Orario & " Utente inserito : " + UsernameTextBox.Text)
                fsException.Flush()
                fsException.Close()
            End If
            MsgBox("Utente Disattivato o" + Chr(13) + "Dati Incorretti!" + Chr(13) + "Accesso Negato.")
            UsernameTextBox.Text = ""
            PasswordTextBox.Text = ""
            ' Clearing TextBox1 removes any role left there by an earlier login.
            Principale.TextBox1.Text = ""

        Else

            Dim selectcmd2 As String
            ' Reads the matching row by position (column 0 id, 1 user name, 4 role), and only the
            ' first returned row is read.
            selectcmd2 = "SELECT * FROM Utente WHERE Nome=@Nome AND Password=@Password"
            Dim cmdb As New MySqlCommand(selectcmd2, objConnection)
            cmdb.Parameters.AddWithValue("@Nome", UsernameTextBox.Text)
            cmdb.Parameters.AddWithValue("@Password", apice)
            Dim readerb As MySqlDataReader = cmdb.ExecuteReader

            readerb.Read()
            Dim idUtente As Integer = readerb(0)
            Dim Username As String = readerb(1)
            RUOLO = readerb(4)
            Principale.TextBox1.Text = RUOLO

            readerb.Close()
            MsgBox("Benvenuto " + Username)
            ' TextBox6 holds the logged-in user name and is read back below as the operator for
            ' the audit row.
            Principale.TextBox6.Text = Username


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim operatore As String = Principale.TextBox6.Text

            Dim updatecmd As String
            ' Data and Ora come from the current date formatted by Principale.DataMySql, plus
            ' hour, minute and second without zero padding, so 9, 5 and 3 give "9:5:3"; the text
            ' and the user go in as parameters.
            updatecmd = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" + Principale.DataMySql(Now.Date, "D") + "','" + Principale.DataMySql(Now.Date, "D") + " " + Now.Hour.ToString + ":" + Now.Minute.ToString + ":" + Now.Second.ToString + "',@Testo,@Utente);"

            Dim updatecmd2 As New MySqlCommand(updatecmd, objConnection)
            updatecmd2.Parameters.AddWithValue("@Testo", "L'Utente con username: " + UsernameTextBox.Text + " ha effettuato l'accesso")
            updatecmd2.Parameters.AddWithValue("@Utente", operatore)
            Dim sqldataadapterb As MySqlDataAdapter = updatecmd2.ExecuteScalar()


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If


            'Parametrizzazione delle voci del MENU'

            Principale.ClientiToolStripMenuItem.Enabled = True
            ' Base set for every logged-in user: all listed items are enabled and
            ' ToolStripMenuItem47 is disabled, and the role branch below only adjusts part of this
            ' set.
            Principale.MerceToolStripMenuItem.Enabled = True
            Principale.MagazzinoToolStripMenuItem.Enabled = True
            Principale.OrdinazioniToolStripMenuItem.Enabled = True
            Principale.ToolStripMenuItem5.Enabled = True
            Principale.FatturazioneToolStripMenuItem1.Enabled = True

            Principale.DatiInterniToolStripMenuItem.Enabled = True
            Principale.ToolStripMenuItem54.Enabled = True
            Principale.ScadenzarioToolStripMenuItem1.Enabled = True
            Principale.ToolStripMenuItem46.Enabled = True
            Principale.ToolStripMenuItem48.Enabled = True
            Principale.ToolStripMenuItem49.Enabled = True
            Principale.ToolStripMenuItem50.Enabled = True
            Principale.ToolStripMenuItem51.Enabled = True
            Principale.ToolStripMenuItem52.Enabled = True
            Principale.ToolStripMenuItem53.Enabled = True
            Principale.ToolStripMenuItem57.Enabled = True
            Principale.ElencoUtentiToolStripMenuItem.Enabled = True
            Principale.ToolStripMenuItem47.Enabled = False
            ' The administrator branch repeats the base settings unchanged. Any other role
            ' disables items 47, 49, 51, 52, 53, 57 and ElencoUtenti, while items not named in the
            ' Else branch keep the enabled state set above.
            If RUOLO = "Amministratore" Then
                Principale.ClientiToolStripMenuItem.Enabled = True
                Principale.MerceToolStripMenuItem.Enabled = True
                Principale.MagazzinoToolStripMenuItem.Enabled = True
                Principale.OrdinazioniToolStripMenuItem.Enabled = True
                Principale.ToolStripMenuItem5.Enabled = True
                Principale.FatturazioneToolStripMenuItem1.Enabled = True

                Principale.DatiInterniToolStripMenuItem.Enabled = True
                Principale.ToolStripMenuItem54.Enabled = True
                Principale.ScadenzarioToolStripMenuItem1.Enabled = True
                Principale.ToolStripMenuItem46.Enabled = True
                Principale.ToolStripMenuItem48.Enabled = True
                Principale.ToolStripMenuItem49.Enabled = True
                Principale.ToolStripMenuItem50.Enabled = True
                Principale.ToolStripMenuItem51.Enabled = True
                Principale.ToolStripMenuItem52.Enabled = True
                Principale.ToolStripMenuItem53.Enabled = True
                Principale.ToolStripMenuItem57.Enabled = True
                Principale.ElencoUtentiToolStripMenuItem.Enabled = True
                Principale.ToolStripMenuItem47.Enabled = False

            Else
                Principale.ToolStripMenuItem46.Enabled = True
                Principale.ToolStripMenuItem47.Enabled = False
                Principale.ToolStripMenuItem48.Enabled = True
                Principale.ToolStripMenuItem49.Enabled = False
                Principale.ToolStripMenuItem50.Enabled = True
                Principale.ToolStripMenuItem51.Enabled = False
                Principale.ToolStripMenuItem52.Enabled = False
                Principale.ToolStripMenuItem53.Enabled = False
                Principale.ToolStripMenuItem57.Enabled = False
                Principale.ElencoUtentiToolStripMenuItem.Enabled = False

            End If

            ' TextBox1 was set to RUOLO above, so this is the same role check; it shows the
            ' server/client item and its separator only to administrators.
            If Principale.TextBox1.Text = "Amministratore" Then
                Principale.ServerClientToolStripMenuItem.Visible = True
                Principale.ToolStripSeparator11.Visible = True
            Else
                Principale.ServerClientToolStripMenuItem.Visible = False
                Principale.ToolStripSeparator11.Visible = False
            End If

            If Principale.ClientiToolStripMenuItem.Enabled = True Then
                ' TextCompleanni acts as a once-per-session flag: "0" means the birthday notice
                ' has not been shown yet, and it becomes "1" after compleanni runs.
                If Principale.TextCompleanni.Text = "0" Then
                    compleanni()
                    Principale.TextCompleanni.Text = "1"
                End If
            End If

            ' Flips CheckBox1 on every successful login whatever its current state, so its Checked
            ' value changes each time.
            If Principale.CheckBox1.Checked Then Principale.CheckBox1.Checked = False Else Principale.CheckBox1.Checked = True

            Me.Close()
        End If

        Exit Sub

Errore:

        ' Reached only through On Error; the connection is closed first so the next attempt can
        ' reopen it.
        If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath + "\" + "Error.log"

            ' Each error line holds day/month/year and hour:minute without padding, then the error
            ' number, Err.Erl and the description.
            System.IO.File.AppendAllText(FILE_NAME, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description + vbCrLf)

        End If
    End Sub
    ''' <summary>
    ''' Shifts a character code up by the offset and returns the character for the result. Codes
    ''' that would pass 255 wrap by subtracting 255 first, so 253 gives 253-255+4 = 2. The argument
    ''' is untyped and late-bound, so numeric text such as "65" also works and gives Chr(69), "E".
    ''' </summary>
    Public Function Codifica(ByVal carattere)
        'cifra in ingresso e restituisce un carattere criptato
        Dim offset As Integer
        Dim y As String
        y = ""
        offset = 0
        offset = 4 '*** OFFSET ***

        If carattere + offset > 255 Then carattere = carattere - 255 'riparte dal codice ascii 1
        y = Chr(carattere + offset).ToString
        Return y
    End Function
    ''' <summary>
    ''' Inverse of Codifica: it subtracts the offset, and if the result would fall below 1 it adds
    ''' 255 first. So 2 gives 2+255-4 = 253, undoing Codifica's wrap.
    ''' </summary>
    Public Function Decodifica(ByVal carattere)
        Dim y As String
        y = ""


        Dim offset As Integer
        offset = 4 '*** OFFSET ***


        ' The table below first maps codes above 337 back to values between 128 and 159, so code
        ' 8364 is treated as 128 and decodes to Chr(124). Codes matching no entry are shifted as
        ' they are.
        If carattere > 337 Then
            If carattere = 8364 Then carattere = 128
            If carattere = 8218 Then carattere = 130
            If carattere = 402 Then carattere = 131
            If carattere = 8222 Then carattere = 132
            If carattere = 8230 Then carattere = 133
            If carattere = 8224 Then carattere = 134
            If carattere = 8225 Then carattere = 135
            If carattere = 710 Then carattere = 136
            If carattere = 8240 Then carattere = 137
            If carattere = 352 Then carattere = 138
            If carattere = 8249 Then carattere = 139
            If carattere = 338 Then carattere = 140
            If carattere = 381 Then carattere = 142
            If carattere = 8216 Then carattere = 145
            If carattere = 8217 Then carattere = 146
            If carattere = 8220 Then carattere = 147
            If carattere = 8221 Then carattere = 148
            If carattere = 8226 Then carattere = 149
            If carattere = 8211 Then carattere = 150
            If carattere = 8212 Then carattere = 151
            If carattere = 732 Then carattere = 152
            If carattere = 8482 Then carattere = 153
            If carattere = 353 Then carattere = 154
            If carattere = 8250 Then carattere = 155
            If carattere = 339 Then carattere = 156
            If carattere = 382 Then carattere = 158
            If carattere = 376 Then carattere = 159
        End If


        If carattere - offset < 1 Then carattere = carattere + 255
        y = Chr(carattere - offset).ToString
        Return y
    End Function


    ''' <summary>
    ''' Closes the dialog without logging in, leaving Principale as it was.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub SelUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Shows one message listing Anagrafica rows whose column 5 date matches today's month and day,
    ''' whatever the year; no message appears when nothing matches.
    ''' </summary>
    Private Sub compleanni()

        Dim oggi As Date = Date.Now.Date

        Dim data As Date
        Dim data2 As Date

        Dim Giorno As Integer
        Dim Mese As Integer

        ' The header uses the first ten characters of the current date-and-time string in the
        ' current culture, and its length is kept to tell later whether any name was added.
        Dim avviso As String = "Compleanni di oggi " + Date.Now.ToString().Substring(0, 10) + " :" + Chr(13) + Chr(13)
        Dim intestazione As Integer = avviso.Length

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim selectcmd1 As Object

        selectcmd1 = "SELECT Count(*) FROM Anagrafica"

        Dim cmd1 As New MySqlCommand(selectcmd1, objConnection)
        Dim reader1 As MySqlDataReader = cmd1.ExecuteReader

        reader1.Read()
        ' The row count bounds the loop below, and the Read check still stops early if fewer rows
        ' come back.
        Dim totale As Integer = reader1(0)
        reader1.Close()

        If totale > 0 Then
            selectcmd1 = "SELECT * FROM Anagrafica ORDER BY Cognome"

            Dim cmd2 As New MySqlCommand(selectcmd1, objConnection)
            Dim reader2 As MySqlDataReader = cmd2.ExecuteReader

            For x As Integer = 0 To totale - 1
                If Not reader2.Read() Then Exit For
                ' Rows with no date in column 5 are skipped.
                If IsDBNull(reader2(5)) Then Continue For

                data = reader2(5)
                If System.DateTime.TryParse(data.Month.ToString & "/" & data.Day.ToString & "/" & data.Year.ToString, data2) Then
                    Mese = data.Month
                    Giorno = data.Day
                Else
                    Mese = data.Month
                    Giorno = data.Day
                End If
                If oggi.Month = Mese And oggi.Day = Giorno Then
                    ' When column 1 has non-blank text it is shown in brackets before columns 2
                    ' and 3; otherwise only columns 2 and 3 appear, one entry per line.
                    If reader2(1).ToString().TrimEnd(" ").Length > 0 Then
                        avviso += "(" + reader2(1).ToString() + ")" + reader2(2).ToString + " " + reader2(3).ToString + Chr(13)
                    Else
                        avviso += reader2(2).ToString + " " + reader2(3).ToString + Chr(13)
                    End If
                End If
            Next
            ' Decided before the closing greeting is appended, because that line would always make
            ' the text longer than the header.
            Dim trovati As Boolean = avviso.Length > intestazione
            avviso += Chr(13) + "Tanti Auguri anche da TORVALIO!"
            If trovati Then
                MsgBox(avviso, MsgBoxStyle.Information, "Avviso Compleanni")
            End If

            reader2.Close()

        End If


        ' OK_Click closed the connection before calling this method, so closing it here leaves it
        ' closed as it was found.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If




    End Sub

End Class
