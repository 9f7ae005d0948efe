' Signs a user in against the MySQL Utente table and then sets up the main form Principale for
' that user. OK_Click checks the inputs, shifts each password character with Codifica and compares
' the result with the stored value. A failed attempt is appended to a hidden Ottica.log file. A
' successful one records an Operazioni row, enables menus according to the role and may call
' compleanni once per session. All queries share the one objConnection field, which each step
' opens if it is closed and closes when done.
Imports System.IO

Public Class zSelUtente
    ''' <summary>
    ''' Role text read from the fifth column of the matched Utente row, and also copied to
    ''' Principale.TextBox1.
    ''' </summary>
    Dim RUOLO As String
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Built from Principale's text boxes when this form instance is created, so later edits to
    ''' those boxes do not change this instance's connection.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        ' From here on, any runtime error jumps to Errore. That label is also reached by falling
        ' through after both the failure and success branches, where Err.Number is 0, so only the
        ' connection close runs.
        On Error GoTo Errore
        ' Each of the three empty-field cases closes the connection opened above before leaving,
        ' because Exit Sub skips the Errore block.
        If UsernameTextBox.Text = "" And PasswordTextBox.Text <> "" Then
            MsgBox("Bisogna inserire un nome Utente")
            objConnection.Close()
            Exit Sub
        ElseIf UsernameTextBox.Text <> "" And PasswordTextBox.Text = "" Then
            MsgBox("Bisogna inserire la Password")
            objConnection.Close()
            Exit Sub
        ElseIf UsernameTextBox.Text = "" And PasswordTextBox.Text = "" Then
            MsgBox("Bisogna inserire i dati per l'Accesso Utente")
            objConnection.Close()
            Exit Sub
        End If
        ' Builds the encoded password one character at a time, e.g. "A" (code 65) becomes "E"
        ' (code 69). The stored Password column must hold values encoded the same way for the
        ' comparison to match.
        Dim pippo As String = ""
        For iM As Integer = 0 To PasswordTextBox.Text.Length - 1
            pippo = pippo & Codifica(Asc(PasswordTextBox.Text.Substring(iM, 1)).ToString)
        Next
        ' Counting first, with the Attivo='SI' filter, decides between rejection and login. A
        ' disabled account with correct credentials therefore counts as 0 and is rejected.
        Dim Sql As String = "SELECT count(*) FROM Utente WHERE Nome=@Nome AND Password=@Password AND Attivo='SI'"
        Dim oCmd As New MySql.Data.MySqlClient.MySqlCommand(Sql, objConnection)
        oCmd.Parameters.AddWithValue("@Nome", UsernameTextBox.Text)
        oCmd.Parameters.AddWithValue("@Password", pippo)
        Dim lettore1 As MySql.Data.MySqlClient.MySqlDataReader = oCmd.ExecuteReader
        lettore1.Read()
        Dim rec As Integer = lettore1.Item(0)
        lettore1.Close()
        ' Zero matches covers an unknown name, a wrong password and an inactive user alike. All
        ' three get the same message and log entry.
        If rec = 0 Then
            Dim adesso As DateTime = DateTime.Now
            ' The first failed attempt creates the log and marks it hidden. Later attempts only
            ' append, so the hidden attribute is set just once.
            If Not File.Exists(Application.StartupPath & "\Ottica.log") Then
                Dim sw As StreamWriter = File.CreateText(Application.StartupPath & "\Ottica.log")
                File.SetAttributes(Application.StartupPath & "\Ottica.log", FileAttributes.Hidden)
                sw.WriteLine(adesso & " Utente inserito : " & UsernameTextBox.Text)
                sw.Flush()
                sw.Close()
            Else
                Dim sw As StreamWriter = File.AppendText(Application.StartupPath & "\Ottica.log")
                sw.WriteLine(adesso & " Utente inserito : " & UsernameTextBox.Text)
                sw.Flush()
                sw.Close()
            End If
            MsgBox("Utente Disattivato o" & vbCr & "Dati Incorretti!" & vbCr & "Accesso Negato.")
            UsernameTextBox.Text = ""
            PasswordTextBox.Text = ""
            ' Clearing the role box on Principale also resets the value that later decides whether
            ' ServerClientToolStripMenuItem is visible.
            Principale.TextBox1.Text = ""
        Else        'QUA
            ' No Attivo filter is needed here because the count above already required an active
            ' match. Only the first returned row is read.
            Sql = "SELECT * FROM Utente WHERE Nome=@Nome AND Password=@Password"
            Dim oCmd1 As New MySql.Data.MySqlClient.MySqlCommand(Sql, objConnection)
            oCmd1.Parameters.AddWithValue("@Nome", UsernameTextBox.Text)
            oCmd1.Parameters.AddWithValue("@Password", pippo)
            Dim lettore As MySql.Data.MySqlClient.MySqlDataReader = oCmd1.ExecuteReader
            Dim NomeCompleto As String
            lettore.Read()
            ' Columns are read by position: 0 is the id, 1 is the full name shown in the greeting
            ' and stored in Principale.TextBox6, and 4 is the role.
            Dim ID As Integer = lettore.Item(0)
            NomeCompleto = lettore.Item(1)
            RUOLO = lettore.Item(4)
            Principale.TextBox1.Text = RUOLO
            lettore.Close()
            MsgBox("Benvenuto " & NomeCompleto)
            Principale.TextBox6.Text = NomeCompleto
            ' The connection is closed and reopened between the reader and the insert. The
            ' connection is then in the Open state for the insert command.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim Op As String = Principale.TextBox6.Text
            ' Date and time go into the SQL as literals through Principale.DataMySql, with the
            ' time parts unpadded (for example 9:5:3). The message text and user name are passed
            ' as parameters.
            Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim cmdx As New MySql.Data.MySqlClient.MySqlCommand(Sql, objConnection)
            cmdx.Parameters.AddWithValue("@Testo", "L'Utente con username: " & UsernameTextBox.Text & " ha effettuato l'accesso")
            cmdx.Parameters.AddWithValue("@Utente", Op)
            Dim x = cmdx.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' These assignments are the baseline for any role. The Amministratore branch below
            ' sets the same values again, and the other branch turns a subset back off.
            Principale.ClientiToolStripMenuItem.Enabled = True
            Principale.MerceToolStripMenuItem.Enabled = True
            Principale.MagazzinoToolStripMenuItem.Enabled = True
            Principale.OrdinazioniToolStripMenuItem.Enabled = True      'Ordini db e file
            Principale.ToolStripMenuItem5.Enabled = True        'Fat File
            Principale.FatturazioneToolStripMenuItem1.Enabled = True        'Fatt Db
            Principale.DatiInterniToolStripMenuItem.Enabled = True      'M/M/G
            Principale.ToolStripMenuItem54.Enabled = True       'Fatture da evadere
            Principale.ScadenzarioToolStripMenuItem1.Enabled = True     'Fatturato
            Principale.ToolStripMenuItem46.Enabled = True       'Tabelle
            Principale.ToolStripMenuItem48.Enabled = True       'Statistiche
            Principale.ToolStripMenuItem49.Enabled = True       'Report
            Principale.ToolStripMenuItem50.Enabled = True       'Statistiche
            Principale.ToolStripMenuItem51.Enabled = True
            Principale.ToolStripMenuItem52.Enabled = True
            Principale.ToolStripMenuItem53.Enabled = True
            Principale.ToolStripMenuItem57.Enabled = True       'Invio Email
            Principale.ElencoUtentiToolStripMenuItem.Enabled = True        'Utenti
            Principale.ToolStripMenuItem47.Enabled = False      'Report
            If RUOLO = "Amministratore" Then
                Principale.ClientiToolStripMenuItem.Enabled = True
                Principale.MerceToolStripMenuItem.Enabled = True
                Principale.MagazzinoToolStripMenuItem.Enabled = True
                Principale.OrdinazioniToolStripMenuItem.Enabled = True      'Ordini db e file
                Principale.ToolStripMenuItem5.Enabled = True        'Fat File
                Principale.FatturazioneToolStripMenuItem1.Enabled = True        'Fatt Db
                Principale.DatiInterniToolStripMenuItem.Enabled = True      'M/M/G
                Principale.ToolStripMenuItem54.Enabled = True       'Fatture da evadere
                Principale.ScadenzarioToolStripMenuItem1.Enabled = True     'Fatturato
                Principale.ToolStripMenuItem46.Enabled = True       'Tabelle
                Principale.ToolStripMenuItem48.Enabled = True       'Statistiche
                Principale.ToolStripMenuItem49.Enabled = True       'Report
                Principale.ToolStripMenuItem50.Enabled = True       'Statistiche
                Principale.ToolStripMenuItem51.Enabled = True
                Principale.ToolStripMenuItem52.Enabled = True
                Principale.ToolStripMenuItem53.Enabled = True
                Principale.ToolStripMenuItem57.Enabled = True       'Invio Email
                Principale.ElencoUtentiToolStripMenuItem.Enabled = True        'Utenti
                Principale.ToolStripMenuItem47.Enabled = False      'Report
            Else
                ' Non-administrators keep tables and both statistics entries. They lose the
                ' report, load, conditions, email and user-list entries.
                Principale.ToolStripMenuItem46.Enabled = True       'Tabelle
                Principale.ToolStripMenuItem47.Enabled = False      'Report
                Principale.ToolStripMenuItem48.Enabled = True       'Statistiche
                Principale.ToolStripMenuItem49.Enabled = False      'Report
                Principale.ToolStripMenuItem50.Enabled = True       'Statistiche
                Principale.ToolStripMenuItem51.Enabled = False      'Form Carichi 
                Principale.ToolStripMenuItem52.Enabled = False      'Elenco Carichi
                Principale.ToolStripMenuItem53.Enabled = False      'Condizioni
                Principale.ToolStripMenuItem57.Enabled = False      'Invio Email
                Principale.ElencoUtentiToolStripMenuItem.Enabled = False        'Utenti
            End If
            ' Visibility uses the role copied to TextBox1 rather than RUOLO. The two always hold
            ' the same value at this point.
            If Principale.TextBox1.Text = "Amministratore" Then
                Principale.ServerClientToolStripMenuItem.Visible = True
                Principale.ToolStripSeparator11.Visible = True
            Else
                Principale.ServerClientToolStripMenuItem.Visible = False
                Principale.ToolStripSeparator11.Visible = False
            End If
            ' TextCompleanni acts as a once-per-session flag. Birthdays are shown only on the
            ' first successful login while it is "0", and only when the Clienti menu is enabled,
            ' which it always is after the settings above.
            If Principale.ClientiToolStripMenuItem.Enabled = True Then
                If Principale.TextCompleanni.Text = "0" Then
                    compleanni()
                    Principale.TextCompleanni.Text = "1"
                End If
            End If
            ' Toggling instead of setting a fixed value means the checked state changes on every
            ' successful login, whatever it was before.
            If Principale.CheckBox1.Checked = True Then
                Principale.CheckBox1.Checked = False
            Else
                Principale.CheckBox1.Checked = True
            End If
            ' Closing the form still lets execution continue to Errore, which closes the
            ' connection.
            Me.Close()
        End If
Errore:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        ' When an error occurred, the user is shown its number and a line is appended to
        ' Error.log. The line holds the day/month/year and hour:minute, the error number and the
        ' technical description.
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            File.AppendAllText(sLogFile, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & _
                                   System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Shifts a character code up by 4, wrapping at 255. For example 65 gives Chr(69), while 253
    ''' exceeds 255 after the shift, becomes -2 and yields Chr(2).
    ''' </summary>
    Function Codifica(ByVal carattere)
        Dim Codice As String = "" : Dim j As Integer = 0
        j = 4
        If carattere + j > 255 Then carattere = carattere - 255
        Codice = Chr(carattere + j).ToString
        Return Codice
    End Function
    ''' <summary>
    ''' Reverses Codifica by shifting down by 4 and wrapping below 1 by adding 255. For example 69
    ''' gives Chr(65), and 2 becomes 257, giving Chr(253).
    ''' </summary>
    Function Decodifica(ByVal carattere)
        Dim Codice As String = "" : Dim j As Integer = 4
        ' Values above 337 listed here are first remapped to codes in the 128–159 range before the
        ' shift. Any other large value passes through unchanged.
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
        If carattere - j < 1 Then carattere = carattere + 255
        Codice = Chr(carattere - j).ToString
        Return Codice
    End Function
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub zSelUtente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub


    ''' <summary>
    ''' Shows a message box listing the Anagrafica people whose stored date in column 5 falls on
    ''' today's month and day, ordered by Cognome.
    ''' </summary>
    Private Sub compleanni()
        Dim CMD As MySql.Data.MySqlClient.MySqlCommand
        Dim Compiler As Date = DateTime.Now.Date
        Dim DataCompleanni, Data As Date
        Dim sWhere As String
        Dim lettore As MySql.Data.MySqlClient.MySqlDataReader
        Dim Giorno, Mese, NumRec As Integer
        ' The header takes the first 10 characters of the current date-time text, so its exact
        ' look depends on the machine's culture settings.
        Dim Messaggio As String = "Compleanni di oggi " + DateTime.Now.ToString.Substring(0, 10) + " :" & vbCr & vbCr
        Dim Intestazione As Integer = Messaggio.Length
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sWhere = "SELECT Count(*) FROM Anagrafica"
        CMD = New MySql.Data.MySqlClient.MySqlCommand(sWhere, objConnection)
        lettore = CMD.ExecuteReader
        lettore.Read()
        NumRec = lettore.Item(0)
        lettore.Close()
        ' The initial count bounds the read loop. The loop also stops early if the reader runs out
        ' of rows first.
        If NumRec > 0 Then
            sWhere = "SELECT * FROM Anagrafica ORDER BY Cognome"
            Dim oCmd As New MySql.Data.MySqlClient.MySqlCommand(sWhere, objConnection)
            Dim lettore2 As MySql.Data.MySqlClient.MySqlDataReader = oCmd.ExecuteReader
            For Item As Integer = 0 To NumRec - 1
                If Not lettore2.Read() Then Exit For
                ' Rows without a date are skipped rather than converted, since assigning DBNull to
                ' a Date would raise an error.
                If IsDBNull(lettore2.Item(5)) Then Continue For
                DataCompleanni = lettore2.Item(5)
                Dim Y1 As String = DataCompleanni.Month.ToString & "/" & DataCompleanni.Day.ToString & "/" & DataCompleanni.Year.ToString
                If DateTime.TryParse(Y1, Data) = True Then
                    Mese = DataCompleanni.Month
                    Giorno = DataCompleanni.Day
                Else
                    Giorno = DataCompleanni.Month
                    Mese = DataCompleanni.Day
                End If
                ' Only month and day are compared, so the year of birth is ignored.
                If Compiler.Month = DataCompleanni.Month And Compiler.Day = DataCompleanni.Day Then
                    ' When column 1 is not blank after trimming trailing spaces, it is shown in
                    ' parentheses before columns 2 and 3. Otherwise only columns 2 and 3 are
                    ' listed.
                    If lettore2.Item(1).ToString.TrimEnd(" ").Length > 0 Then
                        Messaggio = Messaggio & "(" & lettore2.Item(1).ToString & ")" & lettore2.Item(2).ToString & " " & lettore2.Item(3).ToString & vbCr
                    Else
                        Messaggio = Messaggio & lettore2.Item(2).ToString & " " & lettore2.Item(3).ToString & vbCr
                    End If
                End If
            Next
            ' The message only grows past the header when at least one name was added. The box is
            ' therefore shown only when someone has a birthday today.
            Dim ConNomi As Boolean = Messaggio.Length > Intestazione
            Messaggio = Messaggio & vbCr & "Tanti Auguri anche da TORVALIO!"
            If ConNomi Then
                MsgBox(Messaggio, MsgBoxStyle.Information, "Avviso Compleanni")
            End If
            lettore2.Close()
        End If
        ' The connection is closed here even when the table is empty, so the caller's later code
        ' finds it closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
