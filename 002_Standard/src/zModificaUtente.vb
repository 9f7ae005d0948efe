' Lets a user edit their own record in the MySQL Utente table, but only after proving their
' identity with the stored password, and then logs the change to Operazioni. On load, the form
' fills the user list and the role list. Button2 checks the chosen user's password, loads the
' record into the edit boxes and unlocks them. CONTROLLABOTTONE, fired by the TextChanged events,
' enables Button1 only while the required fields are valid. Button1 validates, writes the update
' and may also rename the owner kept in the local Access file. Passwords are stored and compared
' in Codifica form, and Decodifica turns the stored text back into plain text for display.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient

Public Class zModificaUtente
    ''' <summary>
    ''' The connection string is built when the form is constructed, so the Principale boxes must
    ''' already hold the Access file path before this form is created.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' This is built the same way from Principale's server, database and credential boxes, and is
    ''' shared by every handler below, each of which opens it if it is closed and closes it before
    ''' leaving.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")


    ''' <summary>
    ''' Button1 starts disabled so that nothing can be saved until Button2 has verified the password
    ''' and loaded the record.
    ''' </summary>
    Private Sub zModificaUtente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorForm
        Call riempicombobox()
        TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
        riempiruolo()
        ComboBox2.Focus()
        Button1.Enabled = False
        Exit Sub
' The shared error path used by every handler: it shows a message and appends a dated entry
' (day/month/year, unpadded) with the error number, form name and description to Error.log in the
' application folder.
ErrorForm:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub


    ''' <summary>
    ''' Fills ComboBox2 with the names of active users (Attivo='SI'), using a COUNT query to decide
    ''' how many rows to read from the second query.
    ''' </summary>
    Private Sub riempicombobox()
        On Error GoTo ErrorForm
        Dim objCommand As New MySqlCommand
        Dim objDataReader As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim SQL2 As String = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim objCommand2 As New MySqlCommand(SQL2, objConnection)
        Dim myReader3 As MySqlDataReader = objCommand2.ExecuteReader()

        myReader3.Read()
        Dim Righe As Integer = myReader3(0)
        ' The count reader must be closed before the next command runs, because a MySqlConnection
        ' allows only one open DataReader at a time.
        myReader3.Close()
        Dim SQL As String = "SELECT Nome FROM Utente WHERE Attivo='SI'"
        Dim objCommand3 As New MySqlCommand(SQL, objConnection)
        Dim myReader As MySqlDataReader = objCommand3.ExecuteReader()
        ' The loop runs exactly Righe times, so an empty table adds no items and leaves only the
        ' placeholder text.
        For i = 0 To Righe - 1
            myReader.Read()
            ComboBox2.Items.Add(myReader(0))
        Next
        myReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ComboBox2.Text = "Seleziona l'utente"
        Exit Sub
ErrorForm:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub

    ''' <summary>
    ''' Chooses the roles offered in ComboBox1 from the total number of users, counting inactive
    ''' ones too.
    ''' </summary>
    Private Sub riempiruolo()
        On Error GoTo ErrorForm
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim SQL2 As String = "SELECT count(*) FROM Utente"
        Dim objCommand2 As New MySqlCommand(SQL2, objConnection)
        Dim myReader3 As MySqlDataReader = objCommand2.ExecuteReader()

        myReader3.Read()
        Dim Righe As Integer = myReader3(0)
        myReader3.Close()
        ' With no users at all, only Amministratore is offered and preselected; once any user
        ' exists, only Socio, Collaboratore and Dipendente are listed.
        If Righe = 0 Then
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
ErrorForm:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub

    ''' <summary>
    ''' Saves the edited record. In order, it checks the new name for duplicates, may rename the
    ''' local owner, requires matching passwords, then updates Utente and writes an Operazioni log
    ''' row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo ErrorForm
        Dim objCommand As New MySqlCommand
        Dim myData As MySqlDataAdapter
        Dim stringa As String
        Dim NOMEORI As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim Sql1 As String = "SELECT Count(*) FROM Utente WHERE Nome=@Nome"
        Dim objCmd1 As New MySqlCommand(Sql1, objConnection)
        objCmd1.Parameters.AddWithValue("@Nome", TextBox1.Text)
        Dim myReader1 As MySqlDataReader = objCmd1.ExecuteReader()
        myReader1.Read()
        ' The count is held as a string and compared with 0 through implicit conversion.
        Dim ConteggioNome As String = myReader1(0)
        myReader1.Close()
        ' A name that already exists is rejected only if it differs from the user being edited.
        ' For example, keeping "Mario" as "Mario" passes with a count of 1, but renaming "Mario"
        ' to an existing "Luca" stops here.
        If ConteggioNome <> 0 And TextBox1.Text <> ComboBox2.Text Then
            MsgBox("Il Nome Dell'utente è già presente")
            objConnection.Close()
            Exit Sub
        End If
        ' The station's owner is kept in the Access file, where the users' forms write it.
        Sql1 = "SELECT Nome FROM Utente2 WHERE ID=1"
        NOMEORI = LeggiValore(objConnectionLOC, Sql1)
        ' The Access owner name is changed only when the user being edited is that owner and both
        ' password boxes agree.
        If NOMEORI = ComboBox2.Text And TextBox3.Text = TextBox4.Text Then
            Sql1 = "UPDATE Utente2 SET Nome=@Nome WHERE ID=1"
            EseguiComando(objConnectionLOC, Sql1, TextBox1.Text)
        End If
        If TextBox3.Text <> TextBox4.Text Then
            TextBox8.Text = "Controllare la Password"
            ' Clearing both boxes fires their TextChanged handlers, so CONTROLLABOTTONE disables
            ' Button1 until the password is typed again.
            TextBox3.Text = ""
            TextBox4.Text = ""
            objConnection.Close()
            Exit Sub
        End If
        ' Blank optional fields are written as "-". The boxes themselves are changed, so the user
        ' sees the dash afterwards.
        If TextBox2.Text = "" Then TextBox2.Text = "-"
        If TextBox5.Text = "" Then TextBox5.Text = "-"
        If TextBox6.Text = "" Then TextBox6.Text = "-"
        If TextBox7.Text = "" Then TextBox7.Text = "-"
        stringa = ""
        ' Encodes the password one character at a time with Codifica, so "abc" (97, 98, 99)
        ' becomes "efg" (101, 102, 103).
        For i = 0 To TextBox3.Text.Length - 1
            stringa = stringa & Codifica(Asc(TextBox3.Text.Substring(i, 1)).ToString)
        Next


        ' The row is matched by its name before the edit (ComboBox2.Text), and the update also
        ' marks it active.
        Sql1 = "UPDATE Utente SET Nome=@Nome,Cognome=@Cognome,Password=@Password,Ruolo=@Ruolo,Indirizzo=@Indirizzo,Telefono=@Telefono,Cellulare=@Cellulare,Attivo='SI' WHERE NOME = @NomeOri"
        Dim objCmd23 As New MySqlCommand(Sql1, objConnection)
        objCmd23.Parameters.AddWithValue("@Nome", TextBox1.Text)
        objCmd23.Parameters.AddWithValue("@Cognome", TextBox2.Text)
        objCmd23.Parameters.AddWithValue("@Password", stringa)
        objCmd23.Parameters.AddWithValue("@Ruolo", ComboBox1.Text)
        objCmd23.Parameters.AddWithValue("@Indirizzo", TextBox5.Text)
        objCmd23.Parameters.AddWithValue("@Telefono", TextBox6.Text)
        objCmd23.Parameters.AddWithValue("@Cellulare", TextBox7.Text)
        objCmd23.Parameters.AddWithValue("@NomeOri", ComboBox2.Text)
        myData = objCmd23.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim UTENTE As String = Principale.TextBox6.Text
        UTENTE = UTENTE.Replace("'", "''")

        ' The Ora value is the date followed by hour, minute and second without zero padding, for
        ' example "… 9:5:3".
        Sql1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim objCmd3 As New MySqlCommand(Sql1, objConnection)
        objCmd3.Parameters.AddWithValue("@Testo", "Modificato l'Utente: " & ComboBox2.Text & " in " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
        objCmd3.Parameters.AddWithValue("@Utente", Principale.TextBox6.Text)
        Dim myData1 As MySqlDataAdapter = objCmd3.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Showing the new name in ComboBox2 makes a second save in the same session match the
        ' renamed row through @NomeOri.
        ComboBox2.Text = TextBox1.Text
        TextBox8.Text = "Dati Modificati"
        Exit Sub
ErrorForm:
        ' Closes the connection on the error path as well, so the next handler starts from a
        ' closed connection.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub

    ''' <summary>
    ''' Shifts one character code up by 4, with wrap-around above 255. The argument arrives as digit
    ''' text and is converted by late-bound arithmetic. For example, 65 becomes Chr(69), while 253
    ''' becomes 253 - 255 = -2, then -2 + 4 = 2, giving Chr(2).
    ''' </summary>
    Public Function Codifica(ByVal carattere)
        Dim codificato As String = ""
        Dim KEY As Integer = 0
        KEY = 4
        If carattere + KEY > 255 Then
            carattere = carattere - 255
        End If
        codificato = Chr(carattere + KEY).ToString
        Return codificato
    End Function

    ''' <summary>
    ''' Reverses Codifica by shifting the code down by 4. Results below 1 wrap back up by 255, so 2
    ''' gives 2 - 4 = -2, which becomes 257, then 257 - 4 = 253, restoring the original value.
    ''' </summary>
    Public Function Decodifica(ByVal carattere)
        Dim codificato As String = ""
        Dim KEY As Integer = 0
        KEY = 4
        ' Codes above 337 are first remapped through this fixed table to values in the 128–159
        ' range before the shift is undone.
        If carattere > 337 Then
            If carattere = 8364 Then carattere = 128
            If carattere = 8218 Then carattere = 130
            If carattere = 402 Then carattere = 131
            If carattere = 8222 Then carattere = 132
            If carattere = 8230 Then carattere = 133
            If carattere = 8224 Then carattere = 134
            If carattere = 8225 Then carattere = 135
            If carattere = 710 Then carattere = 135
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

        If carattere - KEY < 1 Then
            carattere = carattere + 255
        End If
        codificato = Chr(carattere - KEY).ToString
        Return codificato
    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        CONTROLLABOTTONE()
    End Sub

    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave
        ' Only a warning is shown here; the length rule is actually enforced by CONTROLLABOTTONE,
        ' which keeps Button1 disabled.
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        CONTROLLABOTTONE()
    End Sub
    ''' <summary>
    ''' Gates Button1: the name, password, confirmation and role must all be non-empty, and the
    ''' password must have at least 8 characters. Whether the two passwords match is checked only at
    ''' save time.
    ''' </summary>
    Private Sub CONTROLLABOTTONE()
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" And TextBox3.TextLength > 7 Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If

        ' This runs after the enabling check, so when any condition fails it always leaves Button1
        ' disabled. For example, a 7-character password fails here.
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Or TextBox3.TextLength < 8 Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub


    Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        CONTROLLABOTTONE()
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Verifies the password typed in TextBox9 for the user chosen in ComboBox2, then loads that
    ''' user's record and switches the form from selection mode to edit mode.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo ErrorForm
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ' The typed password is encoded the same way as at save time, so it can be compared
        ' directly with the stored text.
        Dim stringa As String = ""
        For i = 0 To TextBox9.Text.Length - 1
            stringa = stringa & Codifica(Asc(TextBox9.Text.Substring(i, 1)).ToString)
        Next

        Dim SQL As String = "SELECT Count(*) FROM Utente WHERE Nome=@Nome AND Password=@Password AND Attivo='SI'"
        Dim objCommand1 As New MySqlCommand(SQL, objConnection)
        objCommand1.Parameters.AddWithValue("@Nome", ComboBox2.Text)
        objCommand1.Parameters.AddWithValue("@Password", stringa)
        Dim myReader1 As MySqlDataReader = objCommand1.ExecuteReader()
        myReader1.Read()
        Dim X As Integer = myReader1(0)
        myReader1.Close()
        ' On a wrong password or an inactive user, the selection and password are reset and the
        ' fields stay locked.
        If X = 0 Then
            ComboBox2.Text = "Seleziona l'utente"
            TextBox9.Text = ""
            objConnection.Close()
            Exit Sub
        End If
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

        TextBox9.Text = TextBox9.Text.Replace("'", "''")
        SQL = "SELECT * FROM Utente WHERE Nome=@Nome AND Password=@Password AND Attivo='SI'"
        Dim objCommand2 As New MySqlCommand(SQL, objConnection)
        objCommand2.Parameters.AddWithValue("@Nome", ComboBox2.Text)
        objCommand2.Parameters.AddWithValue("@Password", stringa)
        Dim myReader As MySqlDataReader = objCommand2.ExecuteReader()
        TextBox9.Text = TextBox9.Text.Replace("''", "'")

        ' Columns are read by position, 1 through 7: name, surname, password, role, address, phone
        ' and mobile. Column 0 is not used, so any change in the table's column order would put
        ' values into the wrong boxes.
        myReader.Read()
        TextBox1.Text = myReader(1)
        TextBox2.Text = myReader(2)
        TextBox3.Text = myReader(3)
        stringa = ""
        For i = 0 To TextBox3.Text.Length - 1
            stringa = stringa & Decodifica(Asc(TextBox3.Text.Substring(i, 1)).ToString)
        Next
        ' The decoded password goes into both boxes, so the match and length checks pass unless
        ' the user edits them.
        TextBox3.Text = stringa
        TextBox4.Text = stringa
        TextBox5.Text = myReader(5)
        TextBox6.Text = myReader(6)
        TextBox7.Text = myReader(7)

        ComboBox1.Text = myReader(4)
        ' An Amministratore record keeps its role fixed, because the role cannot be changed once
        ' it is loaded.
        If ComboBox1.Text = "Amministratore" Then ComboBox1.Enabled = False
        myReader.Close()
        Button2.Enabled = False
        Button1.Enabled = True
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ErrorForm:
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub


    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ComboBox2.Text <> "Seleziona l'utente" And TextBox9.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        ' Button2 is enabled only when a real user is selected (not the placeholder text) and a
        ' password has been typed.
        If ComboBox2.Text <> "Seleziona l'utente" And TextBox9.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub
End Class
