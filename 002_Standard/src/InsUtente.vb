' Registers a new user in the Utente table of the database whose path is in Principale.TextBox5,
' and records the addition in the Operazioni table. On load the role list is filled, offering only
' Amministratore while Utente is empty, and the TextChanged handlers enable the save button once
' name, password, confirmation and role are all filled. Salva checks the name and the encoded
' password against existing rows, then inserts the user. When the local Database.mdb holds no
' Utente2 row and the new user is an Amministratore, that user is also stored there and made
' current in Principale. After saving, Principale's menus are updated and the form closes, which
' reopens Controllo_Amministratore.
Imports System.Data.OleDb
Public Class InsUtente
    ''' <summary>
    ''' Built when the form instance is created, so Principale.TextBox5 must already hold the
    ''' database path by then; later edits to that box do not affect this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Separate database in the executable's folder, used only for the Utente2 table in Salva.
    ''' </summary>
    Dim objConnection2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
    Private Sub InsUtente_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    ''' <summary>
    ''' Runs on every close, including the Me.Close at the end of Salva, and brings
    ''' Controllo_Amministratore back as a child of Principale.
    ''' </summary>
    Private Sub InsUtente_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Controllo_Amministratore.MdiParent = Principale
        Controllo_Amministratore.Show()
    End Sub
    ''' <summary>
    ''' The save button stays disabled until AttivaSAVE sees every required field filled.
    ''' </summary>
    Private Sub InsUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
        Button1.Enabled = False
        riempiruolo()
    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with the allowed roles; items are added without clearing, so this relies on
    ''' being called only once, from Load.
    ''' </summary>
    Private Sub riempiruolo()
        On Error GoTo errorHandler
        Dim objcommand As OleDbCommand = New OleDbCommand
        Dim DR As OleDbDataReader
        Dim objcommand1 As OleDbCommand
        Dim ricontrollo As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand.Connection = objConnection
        Dim Utente1 As String
        Utente1 = "SELECT count(*) FROM Utente"
        objcommand1 = New OleDbCommand(Utente1, objConnection)
        DR = objcommand1.ExecuteReader
        DR.Read()
        ricontrollo = DR(0)
        DR.Close()
        ' An empty Utente table means the first user is being created, so Amministratore is the
        ' only role offered and it is preselected; the user then only has to fill the name and
        ' both password boxes.
        If ricontrollo = 0 Then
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
' Reached on the normal path too; Err.Number is zero then, so nothing is shown or logged.
errorHandler:
        If (Err.Number) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logsub As String
            logsub = Application.StartupPath & "\Error.log"
            Dim logerr As String(), riempilog As String()
            ReDim logerr(17)
            ' Eighteen pieces, indexes 0 to 17, which is why logerr is sized 17 and the copy takes
            ' 18 items; they are joined and appended as one line to Error.log in the startup
            ' folder.
            riempilog = {System.DateTime.Now.Day.ToString(), "/", System.DateTime.Now.Month.ToString(), "/", System.DateTime.Now.Year.ToString(), " Ora:", System.DateTime.Now.Hour, ":", System.DateTime.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            Array.ConstrainedCopy(riempilog, 0, logerr, 0, 18)
            IO.File.AppendAllText(logsub, String.Concat(logerr))
        Else
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Salva()
    End Sub
    ''' <summary>
    ''' Validates the form, inserts the user, logs the operation and handles first-administrator
    ''' setup, then refreshes Principale's menus and closes the form.
    ''' </summary>
    Private Sub Salva()
        On Error GoTo errorHandler
        Dim objcommand As OleDbCommand = New OleDbCommand
        Dim objcommand2 As OleDbCommand
        Dim objcommand3 As OleDbCommand
        Dim ricontrollo As Integer
        Dim ricontrollo2 As Integer
        Dim DR2 As OleDbDataAdapter
        Dim DR3 As OleDbDataAdapter
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand.Connection = objConnection
        ' Quotes are doubled only while the SQL text is built and restored right after the query,
        ' so the box keeps what was typed; for example O'Neil is sent as O''Neil.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        Dim Utente1 As String
        Utente1 = "SELECT Count(*) FROM Utente WHERE Nome='" & TextBox1.Text & "'"
        Dim objcommand1 As OleDbCommand = New OleDbCommand(Utente1, objConnection)
        Dim DR1 As OleDbDataReader
        DR1 = objcommand1.ExecuteReader
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        DR1.Read()
        ricontrollo = DR1(0)
        DR1.Close()
        ' A nonzero count means the name is already taken; the connection is closed before
        ' leaving, because the error handler below is skipped on Exit Sub.
        If ricontrollo <> 0 Then
            MsgBox("Il nome " & TextBox1.Text & " è già stato usato." & Chr(13) & "Cambiare Username.")
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        End If
        ' Clearing both boxes fires their TextChanged handlers, so AttivaSAVE disables the save
        ' button and writes its own message to TextBox8; the next line then overwrites that
        ' message.
        If TextBox3.Text <> TextBox4.Text Then
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox8.Text = "Controllare la Password"
            objConnection.Close()
            TextBox3.Focus()
            Exit Sub
        End If
        Dim password As String
        password = ""
        Dim i As Integer
        ' Each character code goes through Codifica; for example "ab" gives 97+4 and 98+4, that is
        ' "ef". The stored Password column holds this encoded form.
        For i = 0 To TextBox3.Text.Length - 1
            password = password & Codifica(Asc(TextBox3.Text.Substring(i, 1)).ToString(), i)
        Next
        password = password.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        ' Compares against the encoded passwords already stored, so any existing user with the
        ' same password stops the save.
        Utente1 = "SELECT Count(*) FROM Utente WHERE [Password]='" & password & "'"
        Dim objcommand6 As OleDbCommand
        objcommand6 = New OleDbCommand(Utente1, objConnection)
        Dim DR6 As OleDbDataReader
        DR6 = objcommand6.ExecuteReader
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        DR6.Read()
        ricontrollo2 = DR6(0)
        DR6.Close()
        If ricontrollo2 <> 0 Then
            MsgBox("La Password non è valida." & Chr(13) & "Cambiare Password.")
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        End If
        ' Optional fields that are left empty are stored as "-".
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
        ' Rebuilt from TextBox3, which now again holds the typed text, so the value matches the
        ' one checked above.
        password = ""
        For i = 0 To TextBox3.Text.Length - 1
            password = password & Codifica(Asc(TextBox3.Text.Substring(i, 1)).ToString(), i)
        Next
        password = password.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        TextBox5.Text = TextBox5.Text.Replace("'", "''")
        TextBox6.Text = TextBox6.Text.Replace("'", "''")
        TextBox7.Text = TextBox7.Text.Replace("'", "''")
        ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Every new user is created active, with Attivo set to 'SI'.
        Utente1 = "INSERT INTO Utente (Nome,Cognome,[Password],Ruolo,Indirizzo,Telefono,Cellulare,Attivo) Values ('" & TextBox1.Text & "','" & TextBox2.Text & "','" & password & "','" & ComboBox1.Text & "','" & TextBox5.Text & "','" & TextBox6.Text & "','" & TextBox7.Text & "','SI')"
        objcommand2 = New OleDbCommand(Utente1, objConnection)
        DR3 = objcommand2.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        TextBox5.Text = TextBox5.Text.Replace("''", "'")
        TextBox6.Text = TextBox6.Text.Replace("''", "'")
        TextBox7.Text = TextBox7.Text.Replace("''", "'")
        ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        ' From here on, ricontrollo holds the number of rows in Utente2 rather than the
        ' duplicate-name count.
        Utente1 = "SELECT count(*) FROM Utente2 WHERE 1"
        Dim objcommand7 As OleDbCommand
        objcommand7 = New OleDbCommand(Utente1, objConnection2)
        Dim DR7 As OleDbDataReader
        DR7 = objcommand7.ExecuteReader
        DR7.Read()
        ricontrollo = DR7(0)
        DR7.Close()
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        Dim Recupero As String
        ' When Utente2 already has a row, the addition is logged with the current session user
        ' from Principale.TextBox6 as author.
        If ricontrollo <> 0 Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Recupero = Principale.TextBox6.Text
            Recupero = Recupero.Replace("'", "''")
            ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            Utente1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Aggiunto l''Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text & "','" & Recupero & "');"
            objcommand3 = New OleDbCommand(Utente1, objConnection)
            DR2 = objcommand3.ExecuteScalar
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")
            ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
        End If
        ' First-administrator setup, done only while Utente2 is empty and the chosen role is
        ' Amministratore.
        If ComboBox1.Text = "Amministratore" AndAlso ricontrollo = 0 Then
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            Utente1 = "SELECT * FROM Utente WHERE (Nome='" & TextBox1.Text & "' AND [Password]='" & password & "')"
            Dim objcommand8 As OleDbCommand
            objcommand8 = New OleDbCommand(Utente1, objConnection)
            Dim DR8 As OleDbDataReader
            DR8 = objcommand8.ExecuteReader
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            DR8.Read()
            Dim Usernameapp As String
            ' Takes the second column of the row just inserted, located by name and encoded
            ' password.
            Usernameapp = DR8(1)
            DR8.Close()
            Usernameapp = Usernameapp.Replace("'", "''")
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' The ID is always written as 1.
            Utente1 = "INSERT INTO Utente2 (ID,NOME) VALUES (1 ,'" & Usernameapp & "')"
            Dim objcommand9 As OleDbCommand
            objcommand9 = New OleDbCommand(Utente1, objConnection2)
            Dim dr9 As OleDbDataAdapter
            dr9 = objcommand9.ExecuteScalar
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            Usernameapp = Usernameapp.Replace("''", "'")
            ' The new administrator becomes Principale's current user and role; ControlloUtenti
            ' reads Principale.TextBox1 to decide whether the server/client menu is shown.
            Principale.TextBox6.Text = Usernameapp
            Principale.TextBox1.Text = ComboBox1.Text
            Dim Recupero1 As String
            Recupero1 = Principale.TextBox6.Text
            Recupero1 = Recupero1.Replace("'", "''")
            ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            ' Same log entry as above, but authored by the new administrator, since no session
            ' user existed before.
            Utente1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Aggiunto l''Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text & "','" & Recupero1 & "');"
            Dim objcommand10 As OleDbCommand
            objcommand10 = New OleDbCommand(Utente1, objConnection)
            Dim drop As OleDbDataAdapter
            drop = objcommand10.ExecuteScalar
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")
            ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
        End If
        Utente1 = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim objcommand11 As OleDbCommand
        objcommand11 = New OleDbCommand(Utente1, objConnection)
        Dim DR11 As OleDbDataReader
        DR11 = objcommand11.ExecuteReader
        DR11.Read()
        ricontrollo2 = DR11(0)
        DR11.Close()
        If ricontrollo2 > 1 Then
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Run before closing so Principale's menus match the updated number of active users.
        ControlloUtenti()
        Me.Close()
errorHandler:
        If (Err.Number) Then
            ' Both connections are closed first, so a failure partway through does not leave
            ' either open.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logsub As String
            logsub = Application.StartupPath & "\Error.log"
            Dim logerr As String(), riempilog As String()
            ReDim logerr(17)
            riempilog = {System.DateTime.Now.Day.ToString(), "/", System.DateTime.Now.Month.ToString(), "/", System.DateTime.Now.Year.ToString(), " Ora:", System.DateTime.Now.Hour, ":", System.DateTime.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            Array.ConstrainedCopy(riempilog, 0, logerr, 0, 18)
            IO.File.AppendAllText(logsub, String.Concat(logerr))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Shifts a character code up by 4; carattere arrives as the decimal text of the code and is
    ''' converted to a number for the arithmetic. For example code 65 ("A") gives Chr(69), "E".
    ''' </summary>
    Function Codifica(ByVal carattere, ByVal posizione)
        Dim app As Integer = 0
        Dim car As String = ""
        Dim modulobase As Integer = 0
        modulobase = 4
        ' Codes that would go past 255 are brought down first; for example 253 becomes 253-255 =
        ' -2, and -2+4 gives Chr(2).
        If carattere + modulobase > 255 Then
            carattere = carattere - 255
        End If
        car = Chr(carattere + modulobase).ToString()
        Return car
    End Function

    ''' <summary>
    ''' Sets Principale's menu items from the number of active users and from the current role.
    ''' </summary>
    Private Sub ControlloUtenti()
        On Error GoTo errorHandler
        Dim objcommand As OleDbCommand = New OleDbCommand
        Dim DR As OleDbDataReader
        Dim objcommand1 As OleDbCommand
        Dim ricontrollo As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand.Connection = objConnection
        Dim Utente1 As String
        Utente1 = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        objcommand1 = New OleDbCommand(Utente1, objConnection)
        DR = objcommand1.ExecuteReader
        DR.Read()
        ricontrollo = DR(0)
        DR.Close()
        ' With exactly one active user, edit, delete and user-list printing are disabled and
        ' insert and user management stay enabled; with any other count, these items are left as
        ' they are.
        If ricontrollo = 1 Then
            Principale.ToolStripMenuItem46.Enabled = True 'ATTIVA ESCI
            Principale.ToolStripMenuItem47.Enabled = False
            Principale.ToolStripMenuItem48.Enabled = True 'ATTIVA INSERISCI nUTENTE
            Principale.ToolStripMenuItem51.Enabled = False 'DISATTIVA MODIFICA UTENTE
            Principale.ToolStripMenuItem52.Enabled = False 'DISATTIVA ELIMINA UTENTE
            Principale.ToolStripMenuItem53.Enabled = True 'ATTIVA GESTIONE UTENTI
            Principale.ElencoUtentiToolStripMenuItem.Enabled = False 'DISATTIVA STAMPA UTENTI
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The server/client entry and its separator are visible only while Principale's current
        ' role is Amministratore.
        If Principale.TextBox1.Text = "Amministratore" Then
            Principale.ServerClientToolStripMenuItem.Visible = True
            Principale.ToolStripSeparator11.Visible = True
        Else
            Principale.ServerClientToolStripMenuItem.Visible = False
            Principale.ToolStripSeparator11.Visible = False
        End If
errorHandler:
        If (Err.Number) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logsub As String
            logsub = Application.StartupPath & "\Error.log"
            Dim logerr As String(), riempilog As String()
            ReDim logerr(17)
            riempilog = {System.DateTime.Now.Day.ToString(), "/", System.DateTime.Now.Month.ToString(), "/", System.DateTime.Now.Year.ToString(), " Ora:", System.DateTime.Now.Hour, ":", System.DateTime.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            Array.ConstrainedCopy(riempilog, 0, logerr, 0, 18)
            IO.File.AppendAllText(logsub, String.Concat(logerr))
        Else
        End If
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        AttivaSAVE()
    End Sub
    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        AttivaSAVE()
    End Sub
    ''' <summary>
    ''' The two conditions are complements, so exactly one branch runs. TextBox2 and the optional
    ''' fields play no part; only name, password, confirmation and role are required.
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
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        AttivaSAVE()
    End Sub
    ''' <summary>
    ''' Swallowing every key means a role can only be chosen from the list, so ComboBox1.Text is
    ''' always one of the roles added by riempiruolo.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        AttivaSAVE()
    End Sub

    ''' <summary>
    ''' Puts the cursor on the name field once the form is visible.
    ''' </summary>
    Private Sub InsUtente_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        TextBox1.Focus()
        TextBox1.Focus()
    End Sub
End Class
