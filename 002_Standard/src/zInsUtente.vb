' Adds a user through a form backed by a MySQL database and a local Access file. On load, the
' number of rows in Utente decides which roles the combo box offers. The save button is enabled
' only while the required fields are filled. On save, the form rejects a name already in use, a
' mismatched confirmation, or a password whose encoding matches an existing one. It fills blank
' optional fields with "-", stores the user with a shifted-character encoding of the password, and
' writes to Operazioni. When the local Utente2 table is empty and the role is Amministratore, the
' new user is written to Utente2 row ID 1 and becomes the main form's current user.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO

Public Class zInsUtente
    ''' <summary>
    ''' The connection string is built once, when the form is created, from text boxes on
    ''' Principale, so later edits to those boxes do not reach this instance.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' MySQL connection built from the server, database and credential boxes on Principale. Each
    ''' routine opens it on demand and closes it before leaving.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Local Access file Database.mdb in the application folder, whose Utente2 table tells whether
    ''' a current user has already been recorded.
    ''' </summary>
    Dim objConnection2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")

    Private Sub zInsUtente_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Closing this form, by any route, shows the administrator control form again as an MDI child
    ''' of Principale.
    ''' </summary>
    Private Sub zInsUtente_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Controllo_Amministratore.MdiParent = Principale
        Controllo_Amministratore.Show()
    End Sub

    ''' <summary>
    ''' The save button starts disabled and stays so until AttivaSAVE sees all required fields
    ''' filled.
    ''' </summary>
    Private Sub zInsUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
        Button1.Enabled = False
        riempiruolo()
    End Sub
    ''' <summary>
    ''' Fills the role list from the number of existing users. With an empty Utente table only
    ''' Amministratore is offered and preselected, so the first account created is always an
    ''' administrator.
    ''' </summary>
    Private Sub riempiruolo()
        'Corpo nella sub
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim oCmd As New MySqlCommand
        oCmd.Connection = objConnection

        Dim strSQLUtente As String = "SELECT count(*) FROM Utente"
        Dim objMySQLUtente As MySqlCommand = New MySqlCommand(strSQLUtente, objConnection)
        Dim objReaderUtente As MySqlDataReader = objMySQLUtente.ExecuteReader
        Dim intUtente As Integer
        objReaderUtente.Read()
        ' Count(*) returns a single row with one column, so one Read followed by column 0 is
        ' enough.
        intUtente = objReaderUtente(0)
        objReaderUtente.Close()

        If intUtente = 0 Then
            Button1.Enabled = False
            ComboBox1.Items.Add("Amministratore")
            ComboBox1.Text = "Amministratore"
        Else
            ComboBox1.Items.Add("Amministratore")
            ComboBox1.Items.Add("Socio")
            ComboBox1.Items.Add("Collaboratore")
            ComboBox1.Items.Add("Dirigente")
            ComboBox1.Items.Add("Responsabile")
            ComboBox1.Items.Add("Dipendente")
            ComboBox1.Items.Add("Esterno")
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


L0:
        If Err.Number <> 0 Then
            ' On error the user sees the error number, and a line is appended to Error.log in the
            ' application folder. The line carries an unpadded day/month/year and hour:minute, the
            ' error number, Err.Erl and the description.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Exit Sub
        Else

        End If
    End Sub

    ''' <summary>
    ''' Validates the entries, inserts the user, logs the operation and refreshes the main menu.
    ''' Every early exit closes the MySQL connection first, so the next routine starts from a closed
    ''' state.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Corpo nella sub
        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim oCmd As New MySqlCommand
        oCmd.Connection = objConnection

        ''''''''''''''''''''''''' Password e Codifica''''''''''''''''''''''''''''''''''''''''''''''
        Dim strPassw As String
        Dim strPasswDec As String
        Dim intcaratt As Integer

        '''''Controllo nome utente e Pass''''''''

        Dim strSQLUtente As String = "SELECT Count(*) FROM Utente WHERE Nome=@Nome"
        Dim objMySQLUtente As MySqlCommand = New MySqlCommand(strSQLUtente, objConnection)
        ' The name is matched exactly through a parameter. Any existing row with that name stops
        ' the save before anything is written.
        objMySQLUtente.Parameters.AddWithValue("@Nome", TextBox1.Text)
        Dim objReaderUtente As MySqlDataReader = objMySQLUtente.ExecuteReader
        Dim intUtente As Integer
        objReaderUtente.Read()
        intUtente = objReaderUtente(0)
        objReaderUtente.Close()
        If intUtente <> 0 Then
            MsgBox("Il nome " & TextBox1.Text & " è già stato usato." & Chr(13) & "Cambiare Username.")
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        Else

        End If
        ' A confirmation mismatch clears both password boxes and puts the focus back. The emptied
        ' boxes then make AttivaSAVE disable the button again.
        If TextBox3.Text <> TextBox4.Text Then
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox8.Text = "Controllare la Password"
            objConnection.Close()
            TextBox3.Focus()
            Exit Sub
        Else

        End If

        strPassw = ""

        ' Encodes the password one character at a time: each character code goes to Codifica and
        ' the results are concatenated. For example "AB" becomes "EF".
        For intValLop As Integer = 0 To TextBox3.Text.Length - 1
            strPassw = strPassw & Codifica(Asc(TextBox3.Text.Substring(intValLop, 1)).ToString, intValLop)
        Next
        Dim strSQLPass As String = "SELECT Count(*) FROM Utente WHERE Password=@Password"
        ' The doubled quotes are reverted right after the query, so the box shows the typed text
        ' again before it is encoded a second time.
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        Dim objMySQLPass As MySqlCommand = New MySqlCommand(strSQLPass, objConnection)
        objMySQLPass.Parameters.AddWithValue("@Password", strPassw)
        Dim objReaderPass As MySqlDataReader = objMySQLPass.ExecuteReader
        Dim intPass As Integer
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        objReaderPass.Read()
        intPass = objReaderPass(0)
        objReaderPass.Close()
        ' A new password is refused if its encoded form equals the stored password of any existing
        ' user.
        If intPass <> 0 Then
            MsgBox("La Password non è valida." & Chr(13) & "Cambiare Password.")
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        Else

        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''''''''''''''''Salvo''''''''''''''''''''
        If TextBox2.Text = "" Then
            TextBox2.Text = "-"
        End If

        If TextBox5.Text = "" Then
            TextBox5.Text = "-"
        End If

        If TextBox6.Text = "" Then
            TextBox6.Text = "-"
        End If

        If TextBox7.Text = "" Then
            TextBox7.Text = "-"
        End If

        '''''Codifico Campo e Pass prima di salvare'''''
        strPasswDec = ""
        ' Repeats the same encoding used for the uniqueness check, so the stored value matches
        ' what that check compared.
        For intValLop As Integer = 0 To TextBox3.Text.Length - 1
            strPasswDec = strPasswDec & Codifica(Asc(TextBox3.Text.Substring(intValLop, 1)).ToString, intValLop)
        Next
        TextBox3.Text = TextBox3.Text.Replace("'", "''")

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Attivo is always written as 'SI', so the new user counts as active for the Attivo='SI'
        ' queries below.
        strSQLUtente = "INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) Values (@Nome,@Cognome,@Password,@Ruolo,@Indirizzo,@Telefono,@Cellulare,'SI')"
        Dim oCmdUtente As New MySqlCommand(strSQLUtente, objConnection)
        oCmdUtente.Parameters.AddWithValue("@Nome", TextBox1.Text)
        oCmdUtente.Parameters.AddWithValue("@Cognome", TextBox2.Text)
        oCmdUtente.Parameters.AddWithValue("@Password", strPasswDec)
        oCmdUtente.Parameters.AddWithValue("@Ruolo", ComboBox1.Text)
        oCmdUtente.Parameters.AddWithValue("@Indirizzo", TextBox5.Text)
        oCmdUtente.Parameters.AddWithValue("@Telefono", TextBox6.Text)
        oCmdUtente.Parameters.AddWithValue("@Cellulare", TextBox7.Text)
        ' ExecuteScalar is used only to run the insert.
        Dim sdrUtente As MySqlDataAdapter = oCmdUtente.ExecuteScalar
        TextBox3.Text = TextBox3.Text.Replace("''", "'")

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        ' Counts every row of the local Utente2 table. A nonzero count means a current user is
        ' already recorded, and the insert is logged under that user's name from Principale.
        Dim strSQLUtente2 As String = "SELECT count(*) FROM Utente2 WHERE 1"
        Dim objMySQLUtente2 As OleDbCommand = New OleDbCommand(strSQLUtente2, objConnection2)
        Dim objReaderUtente2 As OleDbDataReader = objMySQLUtente2.ExecuteReader
        Dim intUtente2 As Integer
        objReaderUtente2.Read()
        intUtente2 = objReaderUtente2(0)
        objReaderUtente2.Close()
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

        If intUtente2 <> 0 Then
            '''''''''Nel caso venga inserito da un Collaboratore o altro'''''''''''
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim strUserLog As String = Principale.TextBox6.Text

            ' Data takes the formatted date. Ora joins the same date with an unpadded
            ' hour:minute:second, for example 9:5:3. Only the text and user go in as parameters.
            strSQLUtente = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim oCmdUtente2 As New MySqlCommand(strSQLUtente, objConnection)
            oCmdUtente2.Parameters.AddWithValue("@Testo", "Aggiunto l'Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
            oCmdUtente2.Parameters.AddWithValue("@Utente", strUserLog)
            Dim sdrUtente2 As MySqlDataAdapter = oCmdUtente2.ExecuteScalar

        End If

        ' Runs only for an administrator created while Utente2 is empty. In that case the step
        ' above wrote no log, and this block both records the current user and writes the log. A
        ' non-administrator created while Utente2 is empty is not logged.
        If ComboBox1.Text = "Amministratore" AndAlso intUtente2 = 0 Then

            Dim strPassReal As String
            TextBox3.Text = TextBox3.Text.Replace("'", "''")

            ' Reads back the row just inserted by name and encoded password, and takes its second
            ' column as the value to store locally.
            Dim strSQLAmmin As String = "SELECT * FROM Utente WHERE (Nome=@Nome AND Password=@Password)"
            Dim objMySQLAmmin As MySqlCommand = New MySqlCommand(strSQLAmmin, objConnection)
            objMySQLAmmin.Parameters.AddWithValue("@Nome", TextBox1.Text)
            objMySQLAmmin.Parameters.AddWithValue("@Password", strPasswDec)
            Dim objReaderAmmin As MySqlDataReader = objMySQLAmmin.ExecuteReader
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            objReaderAmmin.Read()
            strPassReal = objReaderAmmin(1)
            objReaderAmmin.Close()

            ''''''Salvo ad Access con nuovo Amministratore''''''''''

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            ' Row ID 1 is the single slot for the current user: it is updated if present and
            ' inserted otherwise.
            Dim strSQLUtente3 As String = "SELECT count(*) FROM Utente2 WHERE (ID=1)"
            Dim oCmdUtente3 As OleDbCommand = New OleDbCommand(strSQLUtente3, objConnection2)
            Dim sdrUtente3 As OleDbDataReader = oCmdUtente3.ExecuteReader
            Dim intUtente3 As Integer
            sdrUtente3.Read()
            intUtente3 = sdrUtente3(0)
            sdrUtente3.Close()

            If intUtente3 > 0 Then
                strSQLUtente = "UPDATE Utente2 SET NOME=? WHERE ID=1"
            Else
                strSQLUtente = "INSERT INTO Utente2 (ID,NOME) VALUES (1 ,?)"
            End If

            Dim oCmd3 As New OleDbCommand(strSQLUtente, objConnection2)
            ' OleDb binds parameters by position, so this value fills the single ? in either
            ' statement.
            oCmd3.Parameters.AddWithValue("@NOME", strPassReal)
            Dim sdrUtente10 As OleDbDataAdapter = oCmd3.ExecuteScalar
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            ' Makes the new administrator the current user on the main form. The role placed in
            ' Principale.TextBox1 is what ControlloUtenti later tests.
            Principale.TextBox6.Text = strPassReal
            Principale.TextBox1.Text = ComboBox1.Text

            ''''''Salvo su Operazioni l'Amministratore'''''

            Dim strUserLog As String = Principale.TextBox6.Text

            strSQLUtente = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim oCmdUtente2 As New MySqlCommand(strSQLUtente, objConnection)
            oCmdUtente2.Parameters.AddWithValue("@Testo", "Aggiunto l'Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
            oCmdUtente2.Parameters.AddWithValue("@Utente", strUserLog)
            Dim sdrUtente2 As MySqlDataAdapter = oCmdUtente2.ExecuteScalar
        End If

        '''''''''Riempio Form 

        Dim intContUtenteAtt As Integer
        ' Counts the active users after the insert, in the same way ControlloUtenti does.
        Dim strSQLUtenteAtt As String = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim objMySQLUtenteAtt As MySqlCommand = New MySqlCommand(strSQLUtenteAtt, objConnection)
        Dim objReaderUtenteAtt As MySqlDataReader = objMySQLUtenteAtt.ExecuteReader
        objReaderUtenteAtt.Read()
        intContUtenteAtt = objReaderUtenteAtt(0)
        objReaderUtenteAtt.Close()
        If intContUtenteAtt > 1 Then

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        ' ControlloUtenti opens its own connection, so it runs after this routine has closed the
        ' MySQL connection.
        ControlloUtenti()
        Me.Close()

L0:
        If Err.Number <> 0 Then
            ' Closes both connections before reporting, so an error raised mid-sequence does not
            ' leave either one open for the next call.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Shifts a character code up by 4 and returns the matching character. Codes whose shifted
    ''' value would pass 255 are first reduced by 255: 65 ("A") gives 69 ("E"), while 253 becomes -2
    ''' and gives Chr(2). The caller passes the code as a string, which the + with an integer turns
    ''' into a number.
    ''' </summary>
    Public Function Codifica(ByVal carattere, ByVal posizione) As Object
        Dim intPadd As Integer = 0
        Dim strcodificato As String = ""
        Dim Incremento As Integer = 0

        Incremento = 4

        ''Se il valore ottenuto dalla somma di carattere piu incremento e > valore massimo(255),allora sottraggo 255 al valore di carattere.

        If carattere + Incremento > 255 Then

            carattere = carattere - 255
        Else
        End If

        '''' aggiungo il carattere incrementato alla stringa
        strcodificato = Chr(carattere + Incremento).ToString

        ''''Ritorno al chiamante della funzione,della stringa codificata

        Return strcodificato

    End Function
    ''' <summary>
    ''' Updates the main form's menus for the current state. With exactly one active user, a fixed
    ''' set of menu items is enabled or disabled. The server/client item and its separator are shown
    ''' only when the current role in Principale.TextBox1 is Amministratore.
    ''' </summary>
    Private Sub ControlloUtenti()
        On Error GoTo L0
        Dim intContUtenteAtt As Integer
        Dim oCmd As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        oCmd.Connection = objConnection
        Dim strSQLUtenteAtt As String = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim objMySQLUtenteAtt As MySqlCommand = New MySqlCommand(strSQLUtenteAtt, objConnection)
        Dim objReaderUtenteAtt As MySqlDataReader = objMySQLUtenteAtt.ExecuteReader
        objReaderUtenteAtt.Read()
        intContUtenteAtt = objReaderUtenteAtt(0)
        objReaderUtenteAtt.Close()
        If intContUtenteAtt = 1 Then
            Principale.ToolStripMenuItem46.Enabled = True
            Principale.ToolStripMenuItem47.Enabled = False
            Principale.ToolStripMenuItem48.Enabled = True
            Principale.ToolStripMenuItem51.Enabled = False
            Principale.ToolStripMenuItem52.Enabled = False
            Principale.ToolStripMenuItem53.Enabled = True
            Principale.ElencoUtentiToolStripMenuItem.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' This check runs after the connection closes and does not depend on the query, so it
        ' applies for any number of active users.
        If Principale.TextBox1.Text = "Amministratore" Then
            Principale.ServerClientToolStripMenuItem.Visible = True
            Principale.ToolStripSeparator11.Visible = True
        Else
            Principale.ServerClientToolStripMenuItem.Visible = False
            Principale.ToolStripSeparator11.Visible = False
        End If

L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
            Exit Sub
        Else

        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        AttivaSAVE()
    End Sub

    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        AttivaSAVE()
    End Sub
    ''' <summary>
    ''' Enables saving only while name, password, confirmation and role are all non-empty, and
    ''' restores the prompt text whenever any of them is empty.
    ''' </summary>
    Private Sub AttivaSAVE()
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        AttivaSAVE()
    End Sub

    ''' <summary>
    ''' Swallowing every key press stops typing in the combo box, so the role can only come from the
    ''' listed items.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Choosing a role also rechecks the required fields.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        AttivaSAVE()
    End Sub


End Class
