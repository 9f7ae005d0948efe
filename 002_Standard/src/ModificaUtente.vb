' Lets a user edit their own record in a Jet database over OLE DB. The form lists the active
' users. The user picks a name and types the current password, and Button2_Click checks it and
' loads that row into the edit fields. Button1_Click validates the edits, writes them back by the
' loaded ID and appends a line to the Operazioni table. Every database routine opens the shared
' connection when it is closed and closes it before a normal return. Passwords are stored after
' each character passes through Codifica, and Decodifica reverses this when a row is loaded.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb

Public Class ModificaUtente
    ''' <summary>
    ''' The one connection used by the whole form. Its database path is read from
    ''' Principale.TextBox5 when the form instance is built, so that path must be set before the
    ''' form is created; changing it later does not affect this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Fills the user list first, then the role list, and then disables the save button so nothing
    ''' can be saved until a user has been verified through Button2_Click.
    ''' </summary>
    Private Sub ModificaUtente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With On Error GoTo, any runtime error jumps to ERRORI. On success, execution also falls
        ' through to that label, but Err.Number is 0 there, so the handler does nothing.
        On Error GoTo ERRORI
        riempicombobox()
        TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
        riempiruolo()
        ComboBox2.Focus()
        Button1.Enabled = False
ERRORI:
        If Err.Number <> 0 Then
            Dim STRINGAERRORE As String
            ' The handler shows a message and appends one line to Error.log in the application
            ' folder, for example "5/3/2024 Ora:9:7 - Error Number: 91 ...". Day, month, hour and
            ' minute are not zero-padded.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            STRINGAERRORE = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(STRINGAERRORE, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Puts the name of every active user (Attivo='SI') into ComboBox2 and then shows the
    ''' placeholder prompt as its text.
    ''' </summary>
    Private Sub riempicombobox()
        On Error GoTo ERRORI
        Dim objDataReaderTEXTBOX8 As OleDbDataReader
        Dim objCommandTEXTBOX8 As OleDbCommand
        Dim num As Integer
        Dim i As Integer
        Dim objDataReader As OleDbDataReader
        Dim objCommand As OleDbCommand
        Dim objCommandTESTO As OleDbCommand = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommandTESTO.Connection = objConnection
        ' The count is read first because the loop below calls Read exactly that many times. Both
        ' queries use the same filter so that the counts agree. If the second query returned fewer
        ' rows, reading a field after a failed Read would raise an error and go to the handler.
        Dim SQL As String = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        objCommandTEXTBOX8 = New Data.OleDb.OleDbCommand(SQL, objConnection)
        objDataReaderTEXTBOX8 = objCommandTEXTBOX8.ExecuteReader()
        objDataReaderTEXTBOX8.Read()
        num = objDataReaderTEXTBOX8(0)
        objDataReaderTEXTBOX8.Close()
        SQL = "SELECT Nome FROM Utente WHERE Attivo='SI'"
        objCommand = New Data.OleDb.OleDbCommand(SQL, objConnection)
        objDataReader = objCommand.ExecuteReader()
        For i = 0 To num - 1
            objDataReader.Read()
            ComboBox2.Items.Add(objDataReader(0))
        Next
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' This placeholder text is compared literally in the TextBox9 and TextBox10 handlers, so
        ' it must stay identical there.
        ComboBox2.Text = "Seleziona l'utente"
ERRORI:
        If Err.Number <> 0 Then
            Dim STRINGAERRORE As String
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            STRINGAERRORE = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(STRINGAERRORE, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Chooses which roles are offered, based on how many rows exist in Utente, whether they are
    ''' active or not.
    ''' </summary>
    Private Sub riempiruolo()
        On Error GoTo ERRORI
        Dim objDataReaderTEXTBOX8 As OleDbDataReader
        Dim objCommandTEXTBOX8 As OleDbCommand
        Dim objCommandTESTO As OleDbCommand = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommandTESTO.Connection = objConnection
        Dim SQL As String = "SELECT count(*) FROM Utente"
        objCommandTEXTBOX8 = New Data.OleDb.OleDbCommand(SQL, objConnection)
        objDataReaderTEXTBOX8 = objCommandTEXTBOX8.ExecuteReader()
        objDataReaderTEXTBOX8.Read()
        Dim num As Integer
        num = objDataReaderTEXTBOX8(0)
        objDataReaderTEXTBOX8.Close()
        ' With an empty table, only the administrator role is offered and it is preselected; save
        ' stays disabled. Otherwise three non-administrator roles are listed. A role loaded from
        ' the row can still appear as ComboBox1's text even if it is not among these items.
        If num = 0 Then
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
ERRORI:
        If Err.Number <> 0 Then
            Dim STRINGAERRORE As String
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            STRINGAERRORE = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(STRINGAERRORE, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited fields for the row whose ID Button2_Click put in TextBox10. It runs several
    ''' checks in order and leaves early on a duplicate name, a short password or mismatched
    ''' passwords, closing the connection each time.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        On Error GoTo ERRORI
        Dim objDataReaderNome As OleDbDataReader
        Dim objCommandNome As OleDbCommand
        Dim objCommandNOME2 As OleDbCommand = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommandNOME2.Connection = objConnection
        Dim NomeUTENTE As String
        Dim SQL As String
        Dim NOMEUTENTE2 As String
        ' Single quotes are doubled only while the SQL text is built, then restored, so the box
        ' shows the name as typed. The same double-then-restore pattern is used for every value
        ' placed in SQL below.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        SQL = "SELECT Count(*) FROM Utente WHERE Nome='" & TextBox1.Text & "'"
        Dim objCommandNomeINUTILIZZO As OleDbCommand = New Data.OleDb.OleDbCommand(SQL, objConnection)
        Dim objDataReaderNomeINUTILIZZO As OleDbDataReader
        objDataReaderNomeINUTILIZZO = objCommandNomeINUTILIZZO.ExecuteReader()
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        objDataReaderNomeINUTILIZZO.Read()
        NOMEUTENTE2 = objDataReaderNomeINUTILIZZO(0)
        objDataReaderNomeINUTILIZZO.Close()
        ' A duplicate name is rejected only when the new name differs from the one being edited.
        ' For example, if "Rossi" exists once and ComboBox2 shows "Rossi", keeping "Rossi" passes
        ' (count 1, names equal). Renaming "Bianchi" to "Rossi" fails.
        If (NOMEUTENTE2 = 0) = False And TextBox1.Text = ComboBox2.Text = False Then
            MsgBox("Il Nome Dell'utente è già presente")
            objConnection.Close()
            Exit Sub
        End If
        ' This is the check that actually blocks saving a short password; the Leave handlers only
        ' show the warning.
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
            objConnection.Close()
            Exit Sub
        End If
        ' If the user being edited is the one named in row 1 of Utente2 and both password entries
        ' agree, that row is renamed as well, so it keeps matching the renamed user in Utente.
        SQL = "SELECT Nome FROM Utente2 WHERE ID=1"
        objCommandNome = New Data.OleDb.OleDbCommand(SQL, objConnection)
        objDataReaderNome = objCommandNome.ExecuteReader()
        objDataReaderNome.Read()
        NomeUTENTE = objDataReaderNome(0)
        objDataReaderNome.Close()
        If NomeUTENTE = ComboBox2.Text = True And TextBox3.Text = TextBox4.Text Then
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            SQL = "UPDATE Utente2 SET Nome='" & TextBox1.Text & "' WHERE ID=1"
            objCommandnome2 = New OleDbCommand(SQL, objConnection)
            Dim drnome2 As OleDbDataAdapter
            drnome2 = objCommandnome2.ExecuteScalar
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
        End If
        If TextBox3.Text = TextBox4.Text = False Then
            TextBox8.Text = "Controllare la Password"
            TextBox3.Text = ""
            TextBox4.Text = ""
            objConnection.Close()
            Exit Sub
        End If
        ' Empty optional fields are stored as "-" and remain shown that way after saving.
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
        Dim CODICECHAR As String
        Dim CODICECHAR_1 As Integer
        CODICECHAR = ""
        ' Encodes the new password one character at a time: Asc gives the character code, and its
        ' decimal text is passed to Codifica. The stored value is the joined result, before quote
        ' doubling.
        For CODICECHAR_1 = 0 To TextBox3.Text.Length - 1
            CODICECHAR = CODICECHAR & Me.Codifica((Asc(TextBox3.Text.Substring(CODICECHAR_1, 1))).ToString)
        Next
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        TextBox5.Text = TextBox5.Text.Replace("'", "''")
        TextBox6.Text = TextBox6.Text.Replace("'", "''")
        TextBox7.Text = TextBox7.Text.Replace("'", "''")
        ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
        ' The WHERE clause uses the ID loaded by Button2_Click. Saving also sets the user active
        ' again. Role and all text fields are written from the boxes with their quotes doubled.
        SQL = "UPDATE Utente SET Nome='" & TextBox1.Text & "',Cognome='" & TextBox2.Text & "',[Password]='" & CODICECHAR.Replace("'", "''") & "',Ruolo='" & ComboBox1.Text & "',Indirizzo='" & TextBox5.Text & "',Telefono='" & TextBox6.Text & "',Cellulare='" & TextBox7.Text & "',Attivo='SI' WHERE ID = " & TextBox10.Text
        Dim objCommand1 As New OleDbCommand(SQL, objConnection)
        Dim dr As OleDbDataAdapter
        dr = objCommand1.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        TextBox5.Text = TextBox5.Text.Replace("''", "'")
        TextBox6.Text = TextBox6.Text.Replace("''", "'")
        TextBox7.Text = TextBox7.Text.Replace("''", "'")
        ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
        ' Closes and reopens the connection before the audit insert, so the update and the insert
        ' run as two separate statements on a fresh open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim UTENZA As String
        UTENZA = Principale.TextBox6.Text
        UTENZA = UTENZA.Replace("'", "''")
        ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' The audit line stores today's date, the time as unpadded hour:minute, a text naming the
        ' old name (ComboBox2), the new name and the role, and the acting user taken from
        ' Principale.TextBox6.
        SQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificato l''Utente: " & ComboBox2.Text.Replace("'", "''") & " in " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text & "','" & UTENZA & "');"
        Dim objCommand2 As New OleDbCommand(SQL, objConnection)
        Dim dr2 As OleDbDataAdapter
        dr2 = objCommand2.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The selection and the verification password box now hold the saved name and password, so
        ' the row is identified by its new values after the save.
        ComboBox2.Text = TextBox1.Text
        TextBox9.Text = TextBox3.Text
        TextBox8.Text = "Dati Modificati"
ERRORI:
        ' Unlike the load-time handlers, this one also closes the connection, because the error
        ' may occur while it is open.
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            Dim STRINGAERRORE As String
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            STRINGAERRORE = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(STRINGAERRORE, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Shifts a character code up by 4 and returns it as a one-character string. The argument
    ''' arrives as numeric text and late-bound arithmetic treats it as a number. Example: 65 gives
    ''' 69. Near the top, 253 + 4 exceeds 255, so 255 is subtracted first, giving -2 + 4 = 2.
    ''' </summary>
    Public Function Codifica(ByVal carattere) As Object
        Dim q As String = ""
        Dim spostamento As Integer = 0
        spostamento = 4
        If carattere + spostamento > 255 Then
            carattere = carattere - 255
        End If
        Dim conversione As Integer = carattere + spostamento
        q = Chr(conversione).ToString
        Codifica = q
    End Function

    ''' <summary>
    ''' Reverses Codifica by shifting down by 4. Results below 1 are first lifted by 255. Example: 2
    ''' - 4 &lt; 1, so 2 + 255 = 257, and 257 - 4 = 253, which undoes the wrap shown in Codifica.
    ''' </summary>
    Public Function Decodifica(ByVal carattere) As Object
        Dim q As String = ""
        Dim spostamento As Integer = 0
        spostamento = 4
        ' Before the shift, codes above 337 that match an entry in this list are replaced by the
        ' paired value in the 128–159 range, so that the subtraction works on that range. Codes
        ' not in the list pass through unchanged.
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
        If carattere - spostamento < 1 Then
            carattere = carattere + 255
        End If
        Dim conversione As Integer = carattere - spostamento
        q = Chr(conversione).ToString
        Decodifica = q
    End Function

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Only shows a warning when focus leaves the password box; saving is still refused in
    ''' Button1_Click.
    ''' </summary>
    Private Sub TextBox3_Leave(sender As Object, e As EventArgs) Handles TextBox3.Leave
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Keeps the save button in step with the required fields: name, password, confirmation and
    ''' role. The two conditions are exact opposites, so exactly one branch runs. It either clears
    ''' the status text and enables saving, or shows the required-fields prompt and disables it.
    ''' </summary>
    Private Sub CONTROLLABOTTONE()
        If TextBox1.Text = "" = False And TextBox3.Text = "" = False And TextBox4.Text = "" = False And ComboBox1.Text = "" = False Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" = True Or TextBox3.Text = "" = True Or TextBox4.Text = "" = True Or ComboBox1.Text = "" = True Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox4_Leave(sender As Object, e As EventArgs) Handles TextBox4.Leave
        If TextBox3.TextLength < 8 Then
            TextBox8.Text = "La Password deve essere composta da almeno 8 caratteri."
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        CONTROLLABOTTONE()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        CONTROLLABOTTONE()
    End Sub

    ''' <summary>
    ''' Checks the selected user and typed password, then unlocks the form for editing. The password
    ''' is encoded with Codifica in the same way Button1_Click stores it, so a match on Nome,
    ''' encoded Password and Attivo='SI' proves the password was correct.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error GoTo ERRORI
        Dim objDataReader2 As OleDbDataReader
        Dim objCommand2 As OleDbCommand
        Dim objCommand2NRCASELLELLA As OleDbCommand = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand2NRCASELLELLA.Connection = objConnection
        Dim PASSWORD As String
        Dim PASSWORD_1 As Integer
        Dim valrisultato As Integer
        PASSWORD = ""
        For PASSWORD_1 = 0 To TextBox9.Text.Length - 1
            PASSWORD = PASSWORD & Me.Codifica((Asc(TextBox9.Text.Substring(PASSWORD_1, 1))).ToString)
        Next
        ComboBox2.Text = ComboBox2.Text.Replace("'", "''")
        Dim SQL As String = "SELECT Count(*) FROM Utente WHERE Nome='" & ComboBox2.Text & "' AND Password='" & PASSWORD.Replace("'", "''") & "' AND Attivo='SI'"
        Dim objCommand2NR As OleDbCommand = New Data.OleDb.OleDbCommand(SQL, objConnection)
        Dim objDataReader2NR As OleDbDataReader
        objDataReader2NR = objCommand2NR.ExecuteReader()
        ComboBox2.Text = ComboBox2.Text.Replace("''", "'")
        objDataReader2NR.Read()
        valrisultato = objDataReader2NR(0)
        objDataReader2NR.Close()
        ' A count of 0 means a wrong name or password. The selection is reset to the placeholder
        ' and the password box is cleared; this also disables Button2 through the TextBox9
        ' handler.
        If valrisultato = 0 Then
            ComboBox2.Text = "Seleziona l'utente"
            TextBox9.Text = ""
            objConnection.Close()
            Exit Sub
        Else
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
            ' The row is read by column position: 0 is the ID, 1 to 3 are name, surname and stored
            ' password, 4 is the role, 5 to 7 are address, phone and mobile. A change to the
            ' Utente column order would break this mapping.
            SQL = "SELECT * FROM Utente WHERE Nome='" & ComboBox2.Text & "' AND Password='" & PASSWORD.Replace("'", "''") & "' AND Attivo='SI'"
            objCommand2 = New Data.OleDb.OleDbCommand(SQL, objConnection)
            objDataReader2 = objCommand2.ExecuteReader()
            TextBox9.Text = TextBox9.Text.Replace("''", "'")
            ComboBox2.Text = ComboBox2.Text.Replace("''", "'")
            objDataReader2.Read()
            TextBox10.Text = objDataReader2(0)
            TextBox1.Text = objDataReader2(1)
            TextBox2.Text = objDataReader2(2)
            TextBox3.Text = objDataReader2(3)
            Dim CODICECHAR As String
            Dim CODICECHAR_1 As Integer
            CODICECHAR = ""
            ' The stored password is decoded character by character and placed in both password
            ' boxes, so the confirmation matches from the start.
            For CODICECHAR_1 = 0 To TextBox3.Text.Length - 1
                CODICECHAR = CODICECHAR & Me.Decodifica((Asc(TextBox3.Text.Substring(CODICECHAR_1, 1))).ToString)
            Next
            TextBox3.Text = CODICECHAR
            TextBox4.Text = CODICECHAR
            TextBox5.Text = objDataReader2(5)
            TextBox6.Text = objDataReader2(6)
            TextBox7.Text = objDataReader2(7)
            ComboBox1.Text = objDataReader2(4)
            ' Only when the logged-in user's role in Principale is the administrator role can the
            ' role be changed; any other user keeps the loaded role.
            If Principale.TextBox1.Text = "Amministratore" Then
                ComboBox1.Enabled = True
            Else
                ComboBox1.Enabled = False
            End If
            objDataReader2.Close()
            ' These repeat the settings above because assigning TextBox10 re-enables Button2
            ' through its TextChanged handler. Assigning the name before the password boxes can
            ' also make CONTROLLABOTTONE disable Button1 for a moment.
            Button2.Enabled = False
            Button1.Enabled = True
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ERRORI:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            Dim STRINGAERRORE As String
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            STRINGAERRORE = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(STRINGAERRORE, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Enables verification only when a real user is selected (not the placeholder) and a password
    ''' has been typed. TextBox9 shares the same rule.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged
        If ComboBox2.Text = "Seleziona l'utente" = False And TextBox9.Text = "" = False Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged
        If ComboBox2.Text = "Seleziona l'utente" = False And TextBox9.Text = "" = False Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub

End Class
