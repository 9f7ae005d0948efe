' Lets an active user be picked, checked against the password typed for it, loaded into editable
' fields and saved back to the Utente table of an Access database reached through OleDb. On load
' the form fills the user list and the role list. The verify button (Button2) must succeed before
' the save button (Button1) is enabled, and it stores the record's ID in TextBox10, which the
' save's UPDATE uses as its WHERE key. Passwords are stored in the shifted form made by Codifica,
' one character at a time, and turned back with Decodifica when a record is loaded. All methods
' share one connection field, opening it when it is closed and closing it on their normal paths,
' and each database method sends failures to a label that shows a message and appends a line to
' Error.log.
Imports System.Data.OleDb
Public Class ModificaUtente
    ''' <summary>
    ''' The data source path is read from Principale.TextBox5 once, when this form instance is
    ''' created, so a later change in that box does not alter this connection string.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Fills both combo boxes and shows the required-fields hint, with saving disabled until a user
    ''' has been verified through Button2.
    ''' </summary>
    Private Sub ModificaUtente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Metodo per gestione degli errori e segnalazione
        On Error GoTo Errore
        riempicombobox()
        TextBox8.Text = "Inserire i campi obbligatori contrassegnati(" & "*" & ")"
        riempiruolo()

        ComboBox2.Focus()
        Button1.Enabled = False

        ''Codice da utilizzare da adesso in poi per la segnalazione Del Errore
        'Salvataggio Dell'errore in un file Txt chiamato Error.log
        Exit Sub
' Any runtime error in the steps above jumps here: the user gets a message with the error number,
' and a line with day/month/year, hour:minute, number, Err.Erl and description is appended to
' Error.log in the application folder.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Adds the Nome of every user whose Attivo is 'SI' to ComboBox2. The count is read first and
    ''' used as the number of Read calls on the second reader, so both queries must keep the same
    ''' WHERE clause. With a count of 0 the loop body never runs and only the placeholder text is
    ''' set.
    ''' </summary>
    Private Sub riempicombobox()
        'Metodo per gestione degli errori e segnalazione
        On Error GoTo Errore
        'Definisco la stringa di connessione Al Database
        Dim objCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim mycommand1 As New OleDbCommand(strSQL, objConnection)
        Dim myreader1 As OleDbDataReader = mycommand1.ExecuteReader
        myreader1.Read()
        Dim record2 As Integer = myreader1(0)
        myreader1.Close()

        strSQL = "SELECT Nome FROM Utente WHERE Attivo='SI'"
        Dim mycommand As New OleDbCommand(strSQL, objConnection)
        Dim myreader As OleDbDataReader = mycommand.ExecuteReader
        Dim i As Integer
        For i = 0 To record2 - 1
            myreader.Read()
            ComboBox2.Items.Add(myreader(0))
        Next
        myreader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' This placeholder is the exact string TextBox9_TextChanged compares against to keep
        ' Button2 disabled until a real name is chosen.
        ComboBox2.Text = "Seleziona l'utente"
        Exit Sub
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the roles offered in ComboBox1 from the total number of users, active or not. With
    ''' an empty Utente table only 'Amministratore' is offered and preselected; otherwise the three
    ''' other roles are listed with none selected, so ComboBox1.Text stays empty until a role is
    ''' picked or Button2 loads one.
    ''' </summary>
    Private Sub riempiruolo()
        'Metodo per gestione degli errori e segnalazione
        On Error GoTo Errore
        'Definisco la stringa di connessione Al Database
        Dim objCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Utente"
        Dim mycommand1 As New OleDbCommand(strSQL, objConnection)
        Dim myreader1 As OleDbDataReader = mycommand1.ExecuteReader
        myreader1.Read()
        Dim record2 As Integer = myreader1(0)
        myreader1.Close()
        If record2 = 0 Then
            Button1.Enabled = False
            ComboBox1.Items.Add("Amministratore")
            ComboBox1.Text = "Amministratore"
        Else
            ComboBox1.Items.Add("Socio")
            ComboBox1.Items.Add("Collaboratore")
            ComboBox1.Items.Add("Dipendente")
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Validates the edited fields, writes them back to the Utente row whose ID Button2 put in
    ''' TextBox10, then records the change in Operazioni. Checks run in this order, each closing the
    ''' connection and leaving early on failure: the new name must not belong to another user, the
    ''' password must have at least 8 characters, and the two password boxes must match.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Metodo per gestione degli errori e segnalazione
        On Error GoTo Errore

        'Definisco la stringa di connessione Al Database
        Dim objCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim MyCommand As OleDbCommand
        Dim MyDataAdapter As OleDbDataAdapter
        Dim NomeSalvato As String
        Dim myreader2 As OleDbDataReader

        ' Single quotes are doubled so the name can sit inside the SQL string literal. They are
        ' undone right after the command is built so the box shows the original text again, and
        ' the same double-then-restore pattern is used for every value put into SQL below.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        Dim strSQL As String = "SELECT Count(*) FROM Utente WHERE Nome='" & TextBox1.Text & "'"
        Dim mycommand2 As New OleDbCommand(strSQL, objConnection)
        myreader2 = mycommand2.ExecuteReader
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        myreader2.Read()
        Dim record As String = myreader2(0)
        myreader2.Close()
        ' A name already present is accepted when it equals the selected user's own name, so
        ' saving without renaming does not report a duplicate. Example: editing 'U1' and keeping
        ' 'U1' gives a count of 1, but it passes because TextBox1 equals ComboBox2.
        If record <> 0 And TextBox1.Text <> ComboBox2.Text Then
            MsgBox("Il Nome Dell'utente è già presente")
            objConnection.Close()
            Exit Sub
        End If
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
            objConnection.Close()
            Exit Sub
        End If

        ' Reads Nome from row ID 1 of Utente2. When that stored name is the user being edited and
        ' the passwords match, that row is renamed to the new name too, keeping it in step with
        ' Utente; this happens before the password-mismatch check below. The value read here is
        ' also written as the Utente column of the log entry.
        strSQL = "SELECT Nome FROM Utente2 WHERE ID=" & 1
        Dim mycommand3 As New OleDbCommand(strSQL, objConnection)
        Dim myreader As OleDbDataReader = mycommand3.ExecuteReader
        myreader.Read()
        NomeSalvato = myreader(0)
        myreader.Close()
        If NomeSalvato = ComboBox2.Text And TextBox3.Text = TextBox4.Text Then
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            strSQL = "UPDATE Utente2 SET Nome='" & TextBox1.Text & "' WHERE ID=" & 1
            MyCommand = New OleDbCommand(strSQL, objConnection)
            MyDataAdapter = MyCommand.ExecuteScalar()
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
        End If

        'Controllo che le password coincidano 
        If TextBox3.Text <> TextBox4.Text Then
            ' Both boxes are cleared on mismatch, and clearing them fires their TextChanged
            ' handlers, which disable Button1 through CONTROLLABOTTONE.
            TextBox8.Text = "Controllare la Password"
            TextBox3.Text = ""
            TextBox4.Text = ""
            objConnection.Close()
            Exit Sub
        End If

        ' Optional fields left empty are saved as '-', and the boxes keep showing '-' afterwards.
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
        ' Encodes the plain password one character at a time: Asc gives the character's code,
        ' which is passed as text to Codifica, and Codifica returns the shifted character.
        ' Example: 'a' (97) becomes 'e' (101), so 'abcdefgh' is stored as 'efghijkl'.
        Dim myPassword As String
        myPassword = ""
        Dim i As Integer
        For i = 0 To TextBox3.Text.Length - 1
            myPassword = myPassword & Codifica(Asc(TextBox3.Text.Substring(i, 1)).ToString)
        Next i

        ' Aggiorno l'utente
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        TextBox5.Text = TextBox5.Text.Replace("'", "''")
        TextBox6.Text = TextBox6.Text.Replace("'", "''")
        TextBox7.Text = TextBox7.Text.Replace("'", "''")
        ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
        ' The password column gets the encoded string rather than TextBox3, Attivo is set to 'SI',
        ' and the row is picked by the ID that Button2 placed in TextBox10.
        strSQL = _
                "UPDATE Utente SET Nome='" & TextBox1.Text & _
                "',Cognome='" & TextBox2.Text & _
                "',[Password]='" & myPassword.Replace("'", "''") & _
                "',Ruolo='" & ComboBox1.Text & _
                "',Indirizzo='" & TextBox5.Text & _
                "',Telefono='" & TextBox6.Text & _
                "',Cellulare='" & TextBox7.Text & _
                "',Attivo='" & "SI" & _
                "' WHERE ID = " & TextBox10.Text

        MyCommand = New OleDbCommand(strSQL, objConnection)
        MyDataAdapter = MyCommand.ExecuteScalar()
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        TextBox5.Text = TextBox5.Text.Replace("''", "'")
        TextBox6.Text = TextBox6.Text.Replace("''", "'")
        TextBox7.Text = TextBox7.Text.Replace("''", "'")
        ComboBox1.Text = ComboBox1.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim utente As String
        utente = Principale.TextBox6.Text
        utente = utente.Replace("'", "''")
        ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' The log row stores today's date, an hour:minute without zero padding (9:05 is written as
        ' 9:5), a text naming the old name from ComboBox2, the new name and the role, and as
        ' author the name read earlier from Utente2.
        Dim strSQLScrittura As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificato l''Utente: " & ComboBox2.Text.Replace("'", "''") & " in " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text & "','" & NomeSalvato.Replace("'", "''") & "');"
        Dim MyCommand9 As New OleDbCommand(strSQLScrittura, objConnection)
        Dim MyDataAdapter9 As OleDbDataAdapter = MyCommand9.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        ComboBox1.Text = ComboBox1.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' After saving, the selector shows the new name and TextBox9 holds the new plain password,
        ' so the verify fields agree with the saved record.
        ComboBox2.Text = TextBox1.Text
        TextBox9.Text = TextBox3.Text
        TextBox8.Text = "Dati Modificati"

        Exit Sub
Errore:
        ' This handler closes the shared connection before reporting, so the connection is not
        ' left open after a failed save.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Shifts a character code up by 4 and returns the character with the new code. carattere
    ''' arrives as the decimal text from Asc and is used in arithmetic through late binding. A
    ''' shifted value that would pass 255 wraps to the bottom: 253 becomes 253-255+4 = 2, while 251
    ''' gives 255 and does not wrap.
    ''' </summary>
    Public Function Codifica(ByVal carattere)
        Dim Stringa As String
        Dim ValoreCarattere As Integer
        Stringa = ""
        ValoreCarattere = 0
        ValoreCarattere = 4
        If carattere + ValoreCarattere > 255 Then
            carattere = carattere - 255
        End If

        Stringa = Chr(carattere + ValoreCarattere).ToString
        Return Stringa
    End Function

    ''' <summary>
    ''' Applies the opposite shift to Codifica: it subtracts 4, and when the result would fall below
    ''' 1 it adds 255 first. So 2 turns back into 2+255-4 = 253, and 255 into 251. Codes above 337
    ''' that appear in the list below are first replaced by their paired smaller value; any other
    ''' code above 337 is shifted as it is.
    ''' </summary>
    Public Function Decodifica(ByVal carattere)
        Dim Stringa As String
        Dim ValoreCarattere As Integer
        Stringa = ""
        ValoreCarattere = 0
        ValoreCarattere = 4
        If carattere > 337 Then
            If carattere = 8364 Then : carattere = 128 : End If
            If carattere = 8218 Then : carattere = 130 : End If
            If carattere = 402 Then : carattere = 131 : End If
            If carattere = 8222 Then : carattere = 132 : End If
            If carattere = 8230 Then : carattere = 133 : End If
            If carattere = 8224 Then : carattere = 134 : End If
            If carattere = 8225 Then : carattere = 135 : End If
            If carattere = 710 Then : carattere = 135 : End If
            If carattere = 8240 Then : carattere = 137 : End If
            If carattere = 352 Then : carattere = 138 : End If
            If carattere = 8249 Then : carattere = 139 : End If
            If carattere = 338 Then : carattere = 140 : End If
            If carattere = 381 Then : carattere = 142 : End If
            If carattere = 8216 Then : carattere = 145 : End If
            If carattere = 8217 Then : carattere = 146 : End If
            If carattere = 8220 Then : carattere = 147 : End If
            If carattere = 8221 Then : carattere = 148 : End If
            If carattere = 8226 Then : carattere = 149 : End If
            If carattere = 8211 Then : carattere = 150 : End If
            If carattere = 8212 Then : carattere = 151 : End If
            If carattere = 732 Then : carattere = 152 : End If
            If carattere = 8482 Then : carattere = 153 : End If
            If carattere = 353 Then : carattere = 154 : End If
            If carattere = 8250 Then : carattere = 155 : End If
            If carattere = 339 Then : carattere = 156 : End If
            If carattere = 382 Then : carattere = 158 : End If
            If carattere = 376 Then : carattere = 159 : End If
        End If
        If carattere - ValoreCarattere < 1 Then
            carattere = carattere + 255
        End If

        Stringa = Chr(carattere - ValoreCarattere).ToString

        Return Stringa
    End Function

    ''' <summary>
    ''' Each change to a required field (name, password, confirmation, role) reruns
    ''' CONTROLLABOTTONE, so Button1 follows the state of those fields.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        CONTROLLABOTTONE()
    End Sub
    ''' <summary>
    ''' Only shows the length hint when focus leaves; the 8-character rule is checked again in
    ''' Button1_Click.
    ''' </summary>
    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        CONTROLLABOTTONE()
    End Sub
    ''' <summary>
    ''' Enables Button1 and clears the hint only when name, password, confirmation and role are all
    ''' non-empty; if any is empty it disables Button1 and shows the required-fields hint. The two
    ''' tests are complementary, so exactly one branch runs on each call.
    ''' </summary>
    Private Sub CONTROLLABOTTONE()
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(" & "*" & ")"
            Button1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Tests TextBox3's length, not TextBox4's, so leaving the confirmation box repeats the hint
    ''' about the main password.
    ''' </summary>
    Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        CONTROLLABOTTONE()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Verifies the selected user against the password typed in TextBox9 and, on success, unlocks
    ''' the edit fields and loads that user's record. The typed password is encoded with Codifica
    ''' and compared with the stored encoded value by counting active rows with that name and
    ''' password. Zero rows resets the selector and password box and exits.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Metodo per gestione degli errori e segnalazione
        On Error GoTo Errore
        'Definisco la stringa di connessione Al Database
        Dim objCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim myPassword As String
        myPassword = ""
        Dim i As Integer
        For i = 0 To TextBox9.Text.Length - 1
            myPassword = myPassword & Codifica(Asc(TextBox9.Text.Substring(i, 1)).ToString)
        Next i

        Dim strSQL As String
        ComboBox2.Text = ComboBox2.Text.Replace("'", "''")
        strSQL = "SELECT Count(*) FROM Utente WHERE Nome='" & ComboBox2.Text & "' AND Password='" & myPassword.Replace("'", "''") & "' AND Attivo='" & "SI" & "'"
        Dim mycommand As New OleDbCommand(strSQL, objConnection)
        Dim myreader As OleDbDataReader = mycommand.ExecuteReader
        ComboBox2.Text = ComboBox2.Text.Replace("''", "'")
        myreader.Read()
        Dim record As Integer = myreader(0)
        myreader.Close()
        If record = 0 Then
            ComboBox2.Text = "Seleziona l'utente"
            TextBox9.Text = ""
            objConnection.Close()
            Exit Sub
        End If
        ' From here the selector and its password box are locked, so the loaded record cannot
        ' change under the edit fields, and saving is allowed.
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        ComboBox1.Enabled = True
        TextBox9.Enabled = False
        ComboBox2.Enabled = False
        Button2.Enabled = False
        Button1.Enabled = True
        ComboBox2.Text = ComboBox2.Text.Replace("'", "''")
        TextBox9.Text = TextBox9.Text.Replace("'", "''")
        ' Reads the same row again with SELECT * and maps fields by column position: 0 ID into
        ' TextBox10, 1 name, 2 surname, 3 encoded password, 4 role, 5 address, 6 phone, 7 mobile.
        ' A change in the column order of Utente would put these values in the wrong boxes.
        strSQL = "SELECT * FROM Utente WHERE Nome='" & ComboBox2.Text & "' AND Password='" & myPassword.Replace("'", "''") & "' AND Attivo='" & "SI" & "'"
        Dim mycommand2 As New OleDbCommand(strSQL, objConnection)
        Dim myreader2 As OleDbDataReader = mycommand2.ExecuteReader
        TextBox9.Text = TextBox9.Text.Replace("''", "'")
        ComboBox2.Text = ComboBox2.Text.Replace("''", "'")
        myreader2.Read()
        TextBox10.Text = myreader2(0)
        TextBox1.Text = myreader2(1)
        TextBox2.Text = myreader2(2)
        TextBox3.Text = myreader2(3)
        myPassword = ""
        Dim i1 As Integer
        ' Decodes the stored password character by character and puts the plain text in both
        ' password boxes, so the confirmation already matches and a save that leaves the password
        ' alone keeps it.
        For i1 = 0 To TextBox3.Text.Length - 1
            myPassword = myPassword & Decodifica(Asc(TextBox3.Text.Substring(i1, 1)).ToString)
        Next i1
        TextBox3.Text = myPassword
        TextBox4.Text = myPassword
        TextBox5.Text = myreader2(5)
        TextBox6.Text = myreader2(6)
        TextBox7.Text = myreader2(7)
        ComboBox1.Text = myreader2(4)
        ' The role can be changed only when Principale.TextBox1 holds 'Amministratore'; otherwise
        ' the loaded role is shown but locked.
        If Principale.TextBox1.Text = "Amministratore" Then
            ComboBox1.Enabled = True
        Else
            ComboBox1.Enabled = False
        End If
        myreader2.Close()

        Button2.Enabled = False
        Button1.Enabled = True
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errore:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ComboBox2.Text <> "Seleziona l'utente" And TextBox9.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Button2 is usable only once a real user is chosen, meaning the text is not the placeholder,
    ''' and a password has been typed.
    ''' </summary>
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If ComboBox2.Text <> "Seleziona l'utente" And TextBox9.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub
End Class
