' A form that registers a new user in the MySQL table Utente. On load it counts existing users to
' choose which roles the combo box offers, and every edit of a required field calls AttivaSAVE to
' switch the save button on or off. Button1_Click rejects a name or encoded password that is
' already used, inserts the row, and writes an entry to Operazioni. When the first administrator
' is created, it also stores that name in the Access table Utente2. It then refreshes the main
' form's menus through ControlloUtenti and closes, and the closing handler brings
' Controllo_Amministratore back.
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types

Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Public Class zInsUtente

    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False") 'Apro il database contenente i Dati LOCALI
    ''' <summary>
    ''' Built once when the form is created, from the server fields on Principale, and shared by
    ''' every method here; each method opens it only if it is closed and closes it before leaving,
    ''' including in its error handler.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Access database Database.mdb in the program folder, holding Utente2; only Button1_Click uses
    ''' it, opening and closing it around each group of commands.
    ''' </summary>
    Dim objConnection2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")   'Apro il database contenente i dati logger.

    Private Sub InsUtente_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Runs on every close, both the Me.Close after a successful save and a user close, so the
    ''' administrator form always reappears inside Principale.
    ''' </summary>
    Private Sub InsUtente_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Controllo_Amministratore.MdiParent = Principale
        Controllo_Amministratore.Show()
    End Sub

    ''' <summary>
    ''' Save stays disabled until AttivaSAVE sees every required field filled; the role list is
    ''' loaded last.
    ''' </summary>
    Private Sub InsUtente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
        Button1.Enabled = False
        Call riempiruolo()
    End Sub

    ''' <summary>
    ''' Fills the role list from the current user count. With an empty Utente table the only choice
    ''' is Amministratore, already selected, so the first registered user is always an
    ''' administrator. Items are appended without clearing, so this relies on being called once,
    ''' from Load.
    ''' </summary>
    Private Sub riempiruolo()
        On Error GoTo dserr
        'Comando di Input/Aggiornamento/Cancellazione Dati
        Dim objComando As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim contaUtenti As Integer
        Dim sqlRead As String

        'Comando di Input/Aggiornamento/Cancellazione Dati
        Dim objComando_input As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objComando_input.Connection = objConnection

        'Controllo se e' il primo utente
        sqlRead = "SELECT count(*) FROM Utente"
        objComando = New MySqlCommand(sqlRead, objConnection)
        objDataReader = objComando.ExecuteReader
        objDataReader.Read()
        ' The scalar COUNT comes back from the reader as an Object and is converted implicitly to
        ' Integer.
        contaUtenti = objDataReader(0)
        objDataReader.Close()

        ' Zero users means initial setup: a single preselected role; any other count offers all
        ' seven roles.
        If contaUtenti = 0 Then
            Button1.Enabled = False
            ComboBox1.Items.Add("Amministratore")
            ComboBox1.Text = ("Amministratore")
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
        Exit Sub
' Any runtime error jumps here: the user sees the error number, a line with day/month/year,
' hour:minute, number and description is appended to Error.log, and the shared connection is
' closed so the next method can reopen it.
dserr:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the new user. Checks run in a fixed order (unique name, matching passwords, unused
    ''' encoded password), and each failure closes the connection and exits before anything is
    ''' written. After the insert it logs the operation, records the first administrator locally if
    ''' needed, refreshes the menus and closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo dserr
        'Comando di Input/Aggiornamento/Cancellazione Dati
        Dim objComando_input As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim sqlRead As String
        Dim cmdCount As Integer
        Dim PasswordEncode As String
        Dim PasswordEncode2 As String
        Dim cmdCountU As Integer
        Dim objComando As OleDbCommand
        Dim objDataReader_U As OleDbDataReader
        Dim objAdapter_U As MySqlDataAdapter
        Dim Password As String
        Dim Password_U As String

        Dim iNum As Integer

        Dim NomeAmministratore As String
        Dim objAdapter As MySqlDataAdapter
        Dim objComando_U As MySqlCommand
        Dim objDataReader_S As MySqlDataReader
        Dim objComando2 As MySqlCommand
        Dim Comando_Amministratore As MySqlCommand
        Dim objDataReader_A As MySqlDataReader
        Dim cmdCountA As Integer
        Dim objAdapter_A As OleDbDataAdapter

        Dim NomeUtente As String
        Dim Utente_2 As String
        Dim objAdapter_r As MySqlDataAdapter
        Dim ScriviOp As String

        Dim numUtenti As Integer
        Dim contaUtenti As Integer

        'Comando di Input/Aggiornamento/Cancellazione Dati
        Dim objComando_input2 As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objComando_input2.Connection = objConnection

        ' Any existing row with the same name aborts the save, so names stay unique as far as this
        ' form is concerned.
        sqlRead = "SELECT Count(*) FROM Utente WHERE Nome=@Nome"
        objComando_input = New MySqlCommand(sqlRead, objConnection)
        objComando_input.Parameters.AddWithValue("@Nome", TextBox1.Text)
        objDataReader = objComando_input.ExecuteReader

        objDataReader.Read()
        cmdCount = objDataReader(0)
        objDataReader.Close()

        If Not cmdCount = 0 Then
            MsgBox("Il nome " & TextBox1.Text & " è già stato usato." & Chr(13) & "Cambiare Username.")
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        End If

        ' On a mismatch both password boxes are cleared; their TextChanged events run AttivaSAVE,
        ' which disables the save button again until both are retyped.
        If Not TextBox3.Text = TextBox4.Text Then
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox8.Text = "Controllare la Password"
            objConnection.Close()
            TextBox3.Focus()
            Exit Sub
        End If

        'Cicla ogni carattere della stringa
        PasswordEncode = ""
        ' Encodes the password one character at a time through Codifica, e.g. "ab" (97, 98)
        ' becomes "ef" (101, 102); the stored and compared values are always this encoded form.
        For iNum = 0 To Len(TextBox3.Text) - 1
            PasswordEncode = PasswordEncode & Codifica(Asc(TextBox3.Text.Substring(iNum, 1)), iNum)
        Next iNum

        ' The encoded password must not belong to any other user, so two users can never share a
        ' password.
        sqlRead = "SELECT Count(*) FROM Utente WHERE Password=@Password"
        objComando_input2 = New MySqlCommand(sqlRead, objConnection)
        objComando_input2.Parameters.AddWithValue("@Password", PasswordEncode)
        objDataReader = objComando_input2.ExecuteReader

        objDataReader.Read()
        cmdCount = objDataReader(0)
        objDataReader.Close()

        If Not cmdCount = 0 Then
            MsgBox("La Password non è valida." & Chr(13) & "Cambiare Password.")
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        End If

        ' Empty optional fields are saved as "-" instead of an empty string; the text boxes
        ' themselves are changed too.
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

        'Aggiornamento Database locale
        Password = ""
        ' Produces the same encoded string as PasswordEncode; this value is the one inserted and
        ' later used to find the new row again.
        For iNum = 0 To Len(TextBox3.Text) - 1
            Password = Password & Codifica(Asc(TextBox3.Text.Substring(iNum, 1)), iNum)
        Next iNum

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Every user created here starts active (Attivo='SI'), which the active-user counts below
        ' depend on.
        sqlRead = "INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) Values (@Nome,@Cognome,@Password,@Ruolo,@Indirizzo,@Telefono,@Cellulare,'SI')"
        'Comando di Input/Aggiornamento/Cancellazione Dati
        objComando_input = New MySqlCommand(sqlRead, objConnection)
        objComando_input.Parameters.AddWithValue("@Nome", TextBox1.Text)
        objComando_input.Parameters.AddWithValue("@Cognome", TextBox2.Text)
        objComando_input.Parameters.AddWithValue("@Password", Password)
        objComando_input.Parameters.AddWithValue("@Ruolo", ComboBox1.Text)
        objComando_input.Parameters.AddWithValue("@Indirizzo", TextBox5.Text)
        objComando_input.Parameters.AddWithValue("@Telefono", TextBox6.Text)
        objComando_input.Parameters.AddWithValue("@Cellulare", TextBox7.Text)
        objAdapter = objComando_input.ExecuteScalar

        'AGGIORNAMENTO DATABASE AMMINISTRATORE
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        ' Counts the rows in Utente2; zero means no administrator has been recorded locally yet,
        ' and that decides which of the two blocks below runs.
        sqlRead = "SELECT count(*) FROM Utente2 WHERE 1"
        objComando = New OleDbCommand(sqlRead, objConnection2)
        objDataReader_U = objComando.ExecuteReader
        objDataReader_U.Read()

        cmdCountU = objDataReader_U(0)
        objDataReader_U.Close()

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

        'Salvataggio delle operazioni effettuate
        If Not cmdCountU = 0 Then

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            NomeUtente = Principale.TextBox6.Text

            ' Ora joins the date from DataMySql with unpadded hour, minute and second, e.g.
            ' 9:05:03 becomes "9:5:3".
            sqlRead = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim objComando_I As New MySqlCommand(sqlRead, objConnection)
            objComando_I.Parameters.AddWithValue("@Testo", "Aggiunto l'Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
            objComando_I.Parameters.AddWithValue("@Utente", NomeUtente)
            objAdapter_r = objComando_I.ExecuteScalar
        End If

        ' First-administrator path: runs only when the new role is Amministratore and Utente2 was
        ' empty.
        If ComboBox1.Text = "Amministratore" AndAlso cmdCountU = 0 Then
            'Aggiornamento Database amministratore
            sqlRead = "SELECT * FROM Utente WHERE (Nome=@Nome AND Password=@Password)"
            Comando_Amministratore = New MySqlCommand(sqlRead, objConnection)
            Comando_Amministratore.Parameters.AddWithValue("@Nome", TextBox1.Text)
            Comando_Amministratore.Parameters.AddWithValue("@Password", Password)
            objDataReader_A = Comando_Amministratore.ExecuteReader

            objDataReader_A.Read()
            NomeAmministratore = objDataReader_A(1)
            objDataReader_A.Close()

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' Makes sure Utente2 holds that name at ID 1, updating the row if it exists and
            ' inserting it otherwise.
            sqlRead = "SELECT count(*) FROM Utente2 WHERE ID=1"
            objComando = New OleDbCommand(sqlRead, objConnection2)
            objDataReader_U = objComando.ExecuteReader
            objDataReader_U.Read()
            cmdCountA = objDataReader_U(0)
            objDataReader_U.Close()

            If cmdCountA > 0 Then
                sqlRead = "UPDATE Utente2 SET NOME=? WHERE ID=1"
            Else
                sqlRead = "INSERT INTO Utente2 (ID,NOME) VALUES (1 ,?)"
            End If
            Dim objComando_A As New OleDbCommand(sqlRead, objConnection2)
            ' OleDb binds ? placeholders by position, so the parameter name given here does not
            ' matter; only its order does.
            objComando_A.Parameters.AddWithValue("?", NomeAmministratore)
            objAdapter_A = objComando_A.ExecuteScalar
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            ' Sets the new administrator as the current user and role on the main form, so the log
            ' entry below is attributed to them and ControlloUtenti then sees the role
            ' Amministratore.
            Principale.TextBox6.Text = NomeAmministratore
            Principale.TextBox1.Text = ComboBox1.Text

            Utente_2 = Principale.TextBox6.Text

            sqlRead = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim objComando_U2 As New MySqlCommand(sqlRead, objConnection)
            objComando_U2.Parameters.AddWithValue("@Testo", "Aggiunto l'Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
            objComando_U2.Parameters.AddWithValue("@Utente", Utente_2)
            objAdapter_r = objComando_U2.ExecuteScalar
        End If

        'Controlla se ci sono utenti registrati
        sqlRead = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        objComando2 = New MySqlCommand(sqlRead, objConnection)
        objDataReader = objComando2.ExecuteReader
        objDataReader.Read()
        contaUtenti = objDataReader(0)
        objDataReader.Close()

        If contaUtenti > 1 Then

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Called after the connection is closed; ControlloUtenti reopens it for its own query.
        Call ControlloUtenti()

        ' Closing raises FormClosing, which shows Controllo_Amministratore again.
        Me.Close()

        Exit Sub
' Same handling as in riempiruolo, and it also closes the Access connection in case the error
' happened while it was open.
dserr:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
    End Sub

    ''' <summary>
    ''' Shifts a character code up by 4. When code + 4 would exceed 255, it first subtracts 255, so
    ''' 97 gives Chr(101) "e", while 253 becomes -2 and then Chr(2). The arguments are untyped, so
    ''' they arrive as Object and the arithmetic is resolved at run time.
    ''' </summary>
    Public Function Codifica(ByVal carattere, ByVal posizione)
        'Dichiarazione variabili
        Dim valore As Integer = 0
        Dim risultato As String = ""
        Dim incremento As Integer = 0

        incremento = 4 'Valore fisso da aggiungere al codice del carattere     

        If carattere + incremento > 255 Then      'Se la somma del codice ascii e incremento supera 255                               
            carattere = carattere - 255  'Sottrae 255 al codice ascii
        End If

        risultato = (Chr(carattere + incremento)).ToString   'Conserva nella variabile risultato il carattere ottenuto dalla codifica di carattere
        Return risultato
    End Function

    ''' <summary>
    ''' Adjusts the main form's menus from the user state: the item set changes only when exactly
    ''' one active user exists, and the server/client entry follows the role held in
    ''' Principale.TextBox1.
    ''' </summary>
    Private Sub ControlloUtenti()

        On Error GoTo dserr
        'Comando di Input/Aggiornamento/Cancellazione Dati
        Dim objComando_input2 As New MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim contaUtenti As Integer
        Dim sqlRead As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objComando_input2.Connection = objConnection

        'Controlla se ci sono utenti registrati
        sqlRead = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim Utente_read As New MySqlCommand(sqlRead, objConnection)
        objDataReader = Utente_read.ExecuteReader
        objDataReader.Read()
        contaUtenti = objDataReader(0)
        objDataReader.Close()

        ' Exactly one active user means the first one was just created; those menu items are
        ' switched to match that state, and every other count leaves them unchanged.
        If contaUtenti = 1 Then
            'SE c'è il primo utente abilito il comando per togliere il primo utente
            Principale.ToolStripMenuItem46.Enabled = True
            Principale.ToolStripMenuItem47.Enabled = False
            Principale.ToolStripMenuItem48.Enabled = True

            'Nuovo per prevenire gli errori
            Principale.ToolStripMenuItem51.Enabled = False
            Principale.ToolStripMenuItem52.Enabled = False
            Principale.ToolStripMenuItem53.Enabled = True
            Principale.ElencoUtentiToolStripMenuItem.Enabled = False
        End If

        ' Closed before the role check, which reads only main-form controls and needs no database.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'Controlla se e l'amministratore
        If Principale.TextBox1.Text = "Amministratore" Then
            Principale.ServerClientToolStripMenuItem.Visible = True
            Principale.ToolStripSeparator11.Visible = True
        Else
            Principale.ServerClientToolStripMenuItem.Visible = False
            Principale.ToolStripSeparator11.Visible = False
        End If

        Exit Sub
dserr:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Call AttivaSAVE()
    End Sub

    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        Call AttivaSAVE()
    End Sub

    ''' <summary>
    ''' The two tests are exact complements, so each call either clears the hint and enables save,
    ''' or shows the hint and disables save. Required fields are the name, both password boxes and
    ''' the role; whether the two passwords match is checked only on click.
    ''' </summary>
    Private Sub AttivaSAVE()

        If Not TextBox1.Text = "" And Not TextBox3.Text = "" And Not TextBox4.Text = "" And Not ComboBox1.Text = "" Then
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
        Call AttivaSAVE()
    End Sub

    ''' <summary>
    ''' Discarding every keystroke means a role can only be picked from the list, never typed, so
    ''' Ruolo always holds one of the offered values.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Call AttivaSAVE()
    End Sub

End Class
